// Stand-in for user32's MessageBox and GetForegroundWindow (no Windows API here): the Windows Forms message box, whose button,
// icon, default-button and result values are the user32 ones.
using System;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    internal static class NativeMethods
    {
        internal static IntPtr GetForegroundWindow()
        {
            var form = Form.ActiveForm;
            return form == null ? IntPtr.Zero : form.Handle;
        }

        internal static int MessageBox(IntPtr hWnd, string text, string caption, uint type)
        {
            var owner = hWnd == IntPtr.Zero ? null : Control.FromHandle(hWnd);
            var buttons = (type & 0xF) == 6 ? MessageBoxButtons.RetryCancel : (MessageBoxButtons)(type & 0xF);
            return (int)System.Windows.Forms.MessageBox.Show(owner, text, caption, buttons, (MessageBoxIcon)(type & 0xF0), (MessageBoxDefaultButton)(type & 0xF00));
        }
    }
}
