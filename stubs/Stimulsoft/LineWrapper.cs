// Part of the Stimulsoft Reports stand-in: word wrapping shared by the PDF and the printout.
using System;
using System.Collections.Generic;

namespace Stimulsoft.Report {
    internal static class LineWrapper {
        /// <summary>
        /// Splits text into lines no wider than width, breaking at spaces; a word wider than a line
        /// is cut. Line breaks in the text start new lines.
        /// </summary>
        public static List<string> Wrap(string text, double width, Func<string, double> measure) {
            List<string> result = new List<string>();
            foreach (string paragraph in (text ?? "").Replace("\r\n", "\n").Split('\n')) {
                string current = "";
                foreach (string word in paragraph.Split(' ')) {
                    string candidate = current.Length == 0 ? word : current + " " + word;
                    if (measure(candidate) <= width) {
                        current = candidate;
                        continue;
                    }
                    if (current.Length > 0)
                        result.Add(current);
                    current = word;
                    while (current.Length > 1 && measure(current) > width) {
                        int fit = 1;
                        while (fit < current.Length && measure(current.Substring(0, fit + 1)) <= width)
                            fit++;
                        result.Add(current.Substring(0, fit));
                        current = current.Substring(fit);
                    }
                }
                result.Add(current);
            }
            return result;
        }
    }
}
