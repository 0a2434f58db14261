// Stand-in for Stimulsoft Reports' StiReport; only the members the project calls. It keeps the
// template text as loaded (it does not interpret it), the data registered with RegData and the
// dictionary variables. Its output, whether PDF, window or printout, lists the template name, the
// variables and the rows of every registered table.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using Stimulsoft.Report.Dictionary;

namespace Stimulsoft.Report {
    public class StiReport {
        private readonly List<KeyValuePair<string, object>> dataStore = new List<KeyValuePair<string, object>>();
        private string template = "";
        private string templateName = "";

        public StiReport() {
            Dictionary = new StiDictionary();
            ConvertNulls = true;
        }

        public StiDictionary Dictionary { get; }

        /// <summary>When true, null data values are shown empty; otherwise they are shown as "null".</summary>
        public bool ConvertNulls { get; set; }

        public StiReportCacheMode ReportCacheMode { get; set; }

        /// <summary>
        /// Sets the value of the variable with this name, adding a String variable if there is none.
        /// Reading returns the value, or null for an unknown name.
        /// </summary>
        public object this[string name] {
            get {
                StiVariable variable = Dictionary.Variables.Find(name);
                return variable?.Value;
            }
            set {
                StiVariable variable = Dictionary.Variables.Find(name);
                if (variable == null)
                    Dictionary.Variables.Add(new StiVariable("", name, value?.GetType() ?? typeof(string), value?.ToString(), false));
                else
                    variable.Value = value;
            }
        }

        /// <summary>Reads the template file. The variables and the registered data are kept.</summary>
        public void Load(string path) {
            string text = File.ReadAllText(path, Encoding.UTF8);
            template = text;
            templateName = Path.GetFileName(path);
        }

        /// <summary>Takes the template text, as Load does for a file.</summary>
        public void LoadFromString(string reportText) {
            if (reportText == null)
                throw new ArgumentNullException(nameof(reportText));
            template = reportText;
            templateName = "(report loaded from a string)";
        }

        /// <summary>The template text as last loaded; empty if none was.</summary>
        public string SaveToString() {
            return template;
        }

        /// <summary>Writes the template text as last loaded (UTF-8).</summary>
        public void Save(string path) {
            File.WriteAllText(path, template, new UTF8Encoding(false));
        }

        /// <summary>Registers a table under a name, replacing anything registered under it before.</summary>
        public void RegData(string name, DataTable dataTable) {
            Register(name, dataTable);
        }

        /// <summary>Registers a DataSet under a name, replacing anything registered under it before.</summary>
        public void RegData(string name, DataSet dataSet) {
            Register(name, dataSet);
        }

        /// <summary>Nothing to compile: the template is not interpreted.</summary>
        public void Compile() {
        }

        /// <summary>Nothing to render ahead: the content is read when it is output.</summary>
        public void Render() {
        }

        /// <summary>Writes the report as a PDF file.</summary>
        public void ExportDocument(StiExportFormat exportFormat, string file) {
            if (exportFormat != StiExportFormat.Pdf)
                throw new NotSupportedException("Only PDF export is supported.");
            ReportPdf.Write(ReportContent.Build(this), file);
        }

        /// <summary>Shows the report's content in a window and waits until it is closed.</summary>
        public void Show() {
            ReportWindow.ShowContent("Report - " + DisplayName, ReportContent.Build(this));
        }

        /// <summary>Shows the report's content in a designer window and waits until it is closed.</summary>
        public void Design() {
            ReportWindow.ShowContent("Report designer - " + DisplayName, ReportContent.Build(this));
        }

        /// <summary>
        /// Prints the report's content on the printer in printerSettings, after the print dialog
        /// when showPrintDialog is true (cancelling it prints nothing).
        /// </summary>
        public void Print(bool showPrintDialog, PrinterSettings printerSettings) {
            ReportPrinter.Print(DisplayName, ReportContent.Build(this), showPrintDialog, printerSettings);
        }

        internal IList<KeyValuePair<string, object>> DataStore => dataStore.AsReadOnly();

        internal string DisplayName => templateName.Length > 0 ? templateName : "(no report loaded)";

        private void Register(string name, object data) {
            if (name == null)
                throw new ArgumentNullException(nameof(name));
            if (data == null)
                throw new ArgumentNullException(nameof(data));
            for (int i = 0; i < dataStore.Count; i++) {
                if (string.Equals(dataStore[i].Key, name, StringComparison.OrdinalIgnoreCase)) {
                    dataStore[i] = new KeyValuePair<string, object>(name, data);
                    return;
                }
            }
            dataStore.Add(new KeyValuePair<string, object>(name, data));
        }
    }
}
