// Stand-in for Stimulsoft Reports' global StiOptions; only the settings the project sets. The
// stand-in has no page cache, no message boxes and no save prompt, so they are only stored.
namespace Stimulsoft.Report {
    public static class StiOptions {
        public static class Engine {
            /// <summary>When true the engine shows no message boxes.</summary>
            public static bool HideMessages { get; set; }

            public static class ReportCache {
                public static int AmountOfProcessedPagesForStartGCCollect { get; set; }
                public static int AmountOfQuickAccessPages { get; set; }
            }
        }

        public static class Designer {
            /// <summary>When true the designer does not ask to save the report on closing.</summary>
            public static bool DontAskSaveReport { get; set; }
        }
    }
}
