// Stand-in for Microsoft.InteropFormTools (the Interop Forms Toolkit), written for this project: the registration and ActiveX
// helpers that MyInterop.FenriBexComm calls, handing on to the framework's registry and colour translator.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Microsoft.InteropFormTools
{
    public static class ComRegistration
    {
        // Called at COM registration time: marks the registered class as an ActiveX control, or takes the mark away.
        public static void RegisterControl(Type t)
        {
            Registry.ClassesRoot.CreateSubKey(@"CLSID\" + t.GUID.ToString("B") + @"\Control").Close();
        }

        public static void UnregisterControl(Type t)
        {
            Registry.ClassesRoot.DeleteSubKey(@"CLSID\" + t.GUID.ToString("B") + @"\Control", false);
        }
    }

    public static class ActiveXControlHelpers
    {
        public static int GetOleColorFromColor(Color color) => ColorTranslator.ToOle(color);

        public static Color GetColorFromOleColor(int oleColor) => ColorTranslator.FromOle(oleColor);

        // Hands the loss of focus of a child control, and of the children it gets later, to the user control's handler.
        public static void WireUpHandlers(Control control, EventHandler handler)
        {
            control.LostFocus += handler;
            control.ControlAdded += (sender, e) => WireUpHandlers(e.Control, handler);
            foreach (Control child in control.Controls)
                WireUpHandlers(child, handler);
        }

        // Focus hand-over to an ActiveX host; with no such host here there is nothing to hand over.
        public static void HandleFocus(UserControl control) { }
    }
}
