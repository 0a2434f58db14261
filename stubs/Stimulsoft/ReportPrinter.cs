// Part of the Stimulsoft Reports stand-in: prints the report content through a PrintDocument.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Stimulsoft.Report {
    internal static class ReportPrinter {
        /// <summary>
        /// Unlike Stimulsoft, which prints the rendered pages of the template, this prints the
        /// listing from ReportContent, wrapped to the printer's margin bounds.
        /// </summary>
        public static void Print(string documentName, List<ReportLine> lines, bool showPrintDialog, PrinterSettings printerSettings) {
            using (PrintDocument document = new PrintDocument()) {
                document.DocumentName = documentName;
                if (printerSettings != null)
                    document.PrinterSettings = printerSettings;
                if (showPrintDialog) {
                    using (PrintDialog dialog = new PrintDialog()) {
                        dialog.Document = document;
                        dialog.UseEXDialog = true;
                        if (dialog.ShowDialog() != DialogResult.OK)
                            return;
                    }
                }
                using (Font title = new Font(FontFamily.GenericSansSerif, 16f, FontStyle.Bold))
                using (Font heading = new Font(FontFamily.GenericSansSerif, 13f, FontStyle.Bold))
                using (Font subheading = new Font(FontFamily.GenericSansSerif, 10f, FontStyle.Bold))
                using (Font body = new Font(FontFamily.GenericSansSerif, 9f)) {
                    int next = 0;          // next content line to print
                    List<string> pending = null; // wrapped parts of a line split across pages
                    document.BeginPrint += (s, e) => { next = 0; pending = null; };
                    document.PrintPage += (s, e) => {
                        Graphics g = e.Graphics;
                        // Drawn in points: Mono places and sizes text wrongly in the default
                        // Display unit, while measuring and drawing agree in points everywhere.
                        g.PageUnit = GraphicsUnit.Point;
                        Rectangle margins = e.MarginBounds; // hundredths of an inch
                        RectangleF area = new RectangleF(margins.X * 0.72f, margins.Y * 0.72f, margins.Width * 0.72f, margins.Height * 0.72f);
                        float y = area.Top;
                        while (next < lines.Count) {
                            ReportLine line = lines[next];
                            Font font = line.Kind == ReportLineKind.Title ? title
                                : line.Kind == ReportLineKind.Heading ? heading
                                : line.Kind == ReportLineKind.Subheading ? subheading : body;
                            float height = Math.Max(font.GetHeight(g), g.MeasureString("Ag", font).Height);
                            if (pending == null) {
                                pending = LineWrapper.Wrap(line.Text, area.Width, t => g.MeasureString(t, font).Width);
                                if (line.Kind != ReportLineKind.Text && y > area.Top)
                                    y += height * 0.5f;
                            }
                            while (pending.Count > 0) {
                                if (y + height > area.Bottom && y > area.Top) {
                                    e.HasMorePages = true;
                                    return;
                                }
                                g.DrawString(pending[0], font, Brushes.Black, area.Left, y);
                                pending.RemoveAt(0);
                                y += height;
                            }
                            pending = null;
                            next++;
                        }
                        e.HasMorePages = false;
                    };
                    document.Print();
                }
            }
        }
    }
}
