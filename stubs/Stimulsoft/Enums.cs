// Stand-in for Stimulsoft Reports' enumerations StiExportFormat and StiReportCacheMode; only the
// values the project uses.
namespace Stimulsoft.Report {
    /// <summary>Export formats of StiReport.ExportDocument. Only PDF is written.</summary>
    public enum StiExportFormat {
        Pdf
    }

    /// <summary>Report cache mode. The stand-in keeps no page cache, so this is only stored.</summary>
    public enum StiReportCacheMode {
        Off,
        On
    }
}
