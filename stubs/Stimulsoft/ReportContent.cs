// Part of the Stimulsoft Reports stand-in: the content every output lists, as styled lines.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Text;
using Stimulsoft.Report.Dictionary;

namespace Stimulsoft.Report {
    /// <summary>
    /// Stimulsoft renders the pages that a loaded template designs, but this stub never reads the
    /// template and instead builds a fixed listing of styled lines. The listing holds a title, each
    /// variable, and then each registered table's rows, counted and numbered without deleted rows,
    /// with DataSet entries expanded table by table. Null or DBNull values become empty or "null"
    /// according to ConvertNulls.
    /// </summary>
    internal enum ReportLineKind {
        Title,
        Heading,
        Subheading,
        Text
    }

    internal sealed class ReportLine {
        public ReportLine(ReportLineKind kind, string text) {
            Kind = kind;
            Text = text;
        }

        public ReportLineKind Kind { get; }
        public string Text { get; }
    }

    internal static class ReportContent {
        /// <summary>
        /// The template name, then each variable as "name = value", then for every registered
        /// table a heading and one numbered line per row ("column: value; ...").
        /// </summary>
        public static List<ReportLine> Build(StiReport report) {
            List<ReportLine> lines = new List<ReportLine>();
            lines.Add(new ReportLine(ReportLineKind.Title, "Report: " + report.DisplayName));

            lines.Add(new ReportLine(ReportLineKind.Heading, "Variables"));
            IList<StiVariable> variables = report.Dictionary.Variables.Items;
            if (variables.Count == 0)
                lines.Add(new ReportLine(ReportLineKind.Text, "(none)"));
            foreach (StiVariable variable in variables)
                lines.Add(new ReportLine(ReportLineKind.Text, variable.Name + " = " + Format(variable.Value, report.ConvertNulls)));

            lines.Add(new ReportLine(ReportLineKind.Heading, "Data"));
            if (report.DataStore.Count == 0)
                lines.Add(new ReportLine(ReportLineKind.Text, "(none)"));
            foreach (KeyValuePair<string, object> entry in report.DataStore) {
                if (entry.Value is DataSet set) {
                    if (set.Tables.Count == 0)
                        lines.Add(new ReportLine(ReportLineKind.Subheading, entry.Key + ": no tables"));
                    foreach (DataTable table in set.Tables)
                        AddTable(lines, entry.Key + "." + table.TableName, table, report.ConvertNulls);
                } else if (entry.Value is DataTable table) {
                    AddTable(lines, entry.Key, table, report.ConvertNulls);
                }
            }
            return lines;
        }

        private static void AddTable(List<ReportLine> lines, string name, DataTable table, bool convertNulls) {
            int count = 0;
            foreach (DataRow row in table.Rows) {
                if (row.RowState != DataRowState.Deleted)
                    count++;
            }
            lines.Add(new ReportLine(ReportLineKind.Subheading,
                string.Format(CultureInfo.InvariantCulture, "{0} ({1} {2})", name, count, count == 1 ? "row" : "rows")));
            int number = 0;
            foreach (DataRow row in table.Rows) {
                if (row.RowState == DataRowState.Deleted)
                    continue;
                number++;
                StringBuilder text = new StringBuilder();
                text.Append(number.ToString(CultureInfo.InvariantCulture)).Append(". ");
                for (int i = 0; i < table.Columns.Count; i++) {
                    if (i > 0)
                        text.Append("; ");
                    text.Append(table.Columns[i].ColumnName).Append(": ").Append(Format(row[i], convertNulls));
                }
                lines.Add(new ReportLine(ReportLineKind.Text, text.ToString()));
            }
        }

        private static string Format(object value, bool convertNulls) {
            if (value == null || value is DBNull)
                return convertNulls ? "" : "null";
            if (value is IFormattable formattable)
                return formattable.ToString(null, CultureInfo.CurrentCulture);
            return value.ToString();
        }
    }
}
