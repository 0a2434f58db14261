// Part of the Stimulsoft Reports stand-in: the viewer and designer windows, a plain Windows Forms
// window that lists the report content.
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace Stimulsoft.Report {
    internal static class ReportWindow {
        /// <summary>Shows the content read-only in a modal window and returns when it is closed.</summary>
        public static void ShowContent(string title, List<ReportLine> lines) {
            StringBuilder text = new StringBuilder();
            foreach (ReportLine line in lines) {
                if (line.Kind != ReportLineKind.Text && text.Length > 0)
                    text.Append("\r\n");
                text.Append(line.Text).Append("\r\n");
                if (line.Kind == ReportLineKind.Title || line.Kind == ReportLineKind.Heading)
                    text.Append(new string('=', line.Text.Length)).Append("\r\n");
            }
            using (Form form = new Form())
            using (TextBox box = new TextBox()) {
                form.Text = title;
                form.Size = new Size(900, 650);
                form.StartPosition = FormStartPosition.CenterScreen;
                box.Multiline = true;
                box.ReadOnly = true;
                box.ScrollBars = ScrollBars.Both;
                box.WordWrap = false;
                box.Dock = DockStyle.Fill;
                box.Font = new Font(FontFamily.GenericMonospace, 9f);
                box.Text = text.ToString();
                box.Select(0, 0);
                form.Controls.Add(box);
                form.ShowDialog();
            }
        }
    }
}
