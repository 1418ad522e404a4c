/*
 * Builds a fixed-size error dialog that puts the caller's message above a read-only, scrollable
 * box holding the exception's full text, with one OK button that closes it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Shows an error message with the exception's details (message and stack) below it.
    /// </summary>
    internal class ErrorWindow : Form
    {
        public ErrorWindow(string message, Exception error)
        {
            Text = "Erro";
            ClientSize = new Size(560, 320);
            MinimizeBox = false;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;

            var lblMessage = new Label { Location = new Point(12, 12), Size = new Size(536, 40), Text = message, Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right };
            // With WordWrap off, each stack frame stays on its own row and scrolls sideways; a
            // null exception leaves the box empty.
            var txtDetails = new TextBox
            {
                Location = new Point(12, 56), Size = new Size(536, 216), Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false,
                Text = error == null ? string.Empty : error.ToString(), Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right
            };
            var btnOk = new Button { Location = new Point(442, 282), Size = new Size(106, 26), Text = "&OK", DialogResult = DialogResult.OK, Anchor = AnchorStyles.Bottom | AnchorStyles.Right };

            Controls.Add(lblMessage);
            Controls.Add(txtDetails);
            Controls.Add(btnOk);
            // OK is both the accept and the cancel button, so Enter and Escape each close the
            // dialog with DialogResult.OK.
            AcceptButton = btnOk;
            CancelButton = btnOk;
        }
    }
}
