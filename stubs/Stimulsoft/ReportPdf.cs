// Part of the Stimulsoft Reports stand-in: writes the report content as a PDF through PDFsharp.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharp;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace Stimulsoft.Report {
    internal static class ReportPdf {
        private const double Margin = 50;

        /// <summary>Letter pages; long lines wrap at word boundaries and pages break as needed.</summary>
        public static void Write(List<ReportLine> lines, string file) {
            ReportFontResolver.Install();
            using (PdfDocument document = new PdfDocument()) {
                document.Info.Title = lines.Count > 0 ? lines[0].Text : "Report";
                document.Info.Creator = "Stimulsoft.Report stand-in";
                PdfPage page = null;
                XGraphics gfx = null;
                double y = 0;
                double width = 0;
                foreach (ReportLine line in lines) {
                    XFont font = FontFor(line.Kind);
                    double spaceBefore = line.Kind == ReportLineKind.Text ? 0 : font.Size * 0.8;
                    if (page == null) {
                        NewPage(document, ref page, ref gfx, ref y, ref width);
                        spaceBefore = 0;
                    }
                    double height = font.GetHeight();
                    y += spaceBefore;
                    foreach (string part in LineWrapper.Wrap(line.Text, width, s => gfx.MeasureString(s, font).Width)) {
                        if (y + height > page.Height.Point - Margin)
                            NewPage(document, ref page, ref gfx, ref y, ref width);
                        gfx.DrawString(part, font, XBrushes.Black, new XRect(Margin, y, width, height), XStringFormats.TopLeft);
                        y += height;
                    }
                }
                gfx?.Dispose();
                if (document.PageCount == 0)
                    document.AddPage();
                document.Save(file);
            }
        }

        private static void NewPage(PdfDocument document, ref PdfPage page, ref XGraphics gfx, ref double y, ref double width) {
            gfx?.Dispose();
            page = document.AddPage();
            // Every page is Letter with 50-point margins, whatever page size and margins the
            // template sets, while Stimulsoft takes them from the report's pages.
            page.Size = PageSize.Letter;
            gfx = XGraphics.FromPdfPage(page);
            y = Margin;
            width = page.Width.Point - 2 * Margin;
        }

        private static XFont FontFor(ReportLineKind kind) {
            switch (kind) {
                case ReportLineKind.Title:
                    return new XFont(ReportFontResolver.FamilyName, 16, XFontStyleEx.Bold);
                case ReportLineKind.Heading:
                    return new XFont(ReportFontResolver.FamilyName, 13, XFontStyleEx.Bold);
                case ReportLineKind.Subheading:
                    return new XFont(ReportFontResolver.FamilyName, 10, XFontStyleEx.Bold);
                default:
                    return new XFont(ReportFontResolver.FamilyName, 9, XFontStyleEx.Regular);
            }
        }
    }

    /// <summary>
    /// PDFsharp needs a font resolver outside Windows. This one serves one sans-serif family from
    /// the first TrueType file found: Arial in the Windows fonts folder, else DejaVu Sans,
    /// Liberation Sans or FreeSans under /usr/share/fonts. A resolver set by someone else is left
    /// in place.
    /// </summary>
    internal sealed class ReportFontResolver : IFontResolver {
        public const string FamilyName = "Report Sans";
        private static readonly object Gate = new object();
        private static bool installed;

        private static readonly string[] RegularFiles = { "arial.ttf", "DejaVuSans.ttf", "LiberationSans-Regular.ttf", "FreeSans.ttf" };
        private static readonly string[] BoldFiles = { "arialbd.ttf", "DejaVuSans-Bold.ttf", "LiberationSans-Bold.ttf", "FreeSansBold.ttf" };

        private readonly string regularPath;
        private readonly string boldPath;

        private ReportFontResolver(string regularPath, string boldPath) {
            this.regularPath = regularPath;
            this.boldPath = boldPath;
        }

        public static void Install() {
            lock (Gate) {
                if (installed)
                    return;
                if (GlobalFontSettings.FontResolver == null) {
                    string regular = FindFont(RegularFiles);
                    if (regular == null)
                        throw new InvalidOperationException("No TrueType font for the PDF was found (looked for Arial, DejaVu Sans, Liberation Sans and FreeSans).");
                    GlobalFontSettings.FontResolver = new ReportFontResolver(regular, FindFont(BoldFiles));
                }
                installed = true;
            }
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) {
            if (isBold && boldPath != null)
                return new FontResolverInfo("ReportSans#Bold", false, isItalic);
            return new FontResolverInfo("ReportSans#Regular", isBold, isItalic);
        }

        public byte[] GetFont(string faceName) {
            return File.ReadAllBytes(faceName == "ReportSans#Bold" ? boldPath : regularPath);
        }

        private static string FindFont(string[] fileNames) {
            List<string> folders = new List<string>();
            string windows = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
            if (!string.IsNullOrEmpty(windows))
                folders.Add(windows);
            folders.Add("/usr/share/fonts");
            folders.Add("/usr/local/share/fonts");
            foreach (string fileName in fileNames) {
                foreach (string folder in folders) {
                    if (!Directory.Exists(folder))
                        continue;
                    string direct = Path.Combine(folder, fileName);
                    if (File.Exists(direct))
                        return direct;
                    try {
                        string[] found = Directory.GetFiles(folder, fileName, SearchOption.AllDirectories);
                        if (found.Length > 0)
                            return found[0];
                    } catch (UnauthorizedAccessException) {
                    } catch (IOException) {
                    }
                }
            }
            return null;
        }
    }
}
