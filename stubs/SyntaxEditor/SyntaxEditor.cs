// Stand-in for the ActiproSoftware SyntaxEditor control, written for this project: a plain multi-line text box that keeps the
// document settings the editor forms give it; it neither highlights nor outlines.
using System.Drawing;
using System.Windows.Forms;

namespace ActiproSoftware.SyntaxEditor
{
    public enum AutomaticOutliningBehavior { None, Implicit }

    public enum OutliningMode { None, Automatic }

    public class SyntaxLanguage
    {
        public AutomaticOutliningBehavior AutomaticOutliningBehavior { get; set; }
    }

    public class OutliningManager
    {
        public OutliningMode Mode { get; set; }
    }

    public class Document
    {
        public SyntaxLanguage Language { get; set; }
        public OutliningManager Outlining { get; } = new OutliningManager();
        public bool AutoCaseCorrectEnabled { get; set; }
        public object LanguageData { get; set; }
    }

    public class SyntaxEditor : TextBox
    {
        public SyntaxEditor()
        {
            Multiline = true;
            AcceptsTab = true;
            WordWrap = false;
            ScrollBars = ScrollBars.Both;
            Font = new Font(FontFamily.GenericMonospace, 9f);
        }

        public Document Document { get; set; } = new Document();
        public bool CurrentLineHighlightingVisible { get; set; }
        public bool LineNumberMarginVisible { get; set; }
    }
}

namespace ActiproSoftware.SyntaxEditor.Addons.VB
{
    public class VBSyntaxLanguage : SyntaxLanguage { }
}
