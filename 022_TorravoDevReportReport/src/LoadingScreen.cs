/*
 * Shows a small fixed dialog with no close button while a report renders, and updates it from the
 * report's Rendering and EndRender events. SetRenderEvents must be called to attach both handlers.
 * Each Rendering event raises the page count and shows it, and EndRender detaches the handlers,
 * shows a completion message and closes the window. Updates are posted with BeginInvoke, so the
 * form's handle must exist before rendering begins.
 */
namespace Torravo.DevReport.Report
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using Stimulsoft.Report;

    /// <summary>
    /// Progress window shown on its own thread while the report renders; it follows the report's render events and
    /// closes itself when rendering ends.
    /// </summary>
    internal class LoadingScreen : Form
    {
        private readonly StiReport _report;
        private readonly PictureBox _picture;
        private readonly Label _message;
        private int _pages;

        public LoadingScreen(StiReport report)
        {
            _report = report;

            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(320, 72);
            Text = "Relatório";

            _picture = new PictureBox { Location = new Point(12, 20), Size = new Size(32, 32), SizeMode = PictureBoxSizeMode.Zoom, Image = Properties.Resources.loading };
            _message = new Label { Location = new Point(56, 20), Size = new Size(252, 32), TextAlign = ContentAlignment.MiddleLeft, Text = "Carregando o relatório..." };
            Controls.Add(_picture);
            Controls.Add(_message);
        }

        public void SetRenderEvents()
        {
            _report.Rendering += Report_Rendering;
            _report.EndRender += Report_EndRender;
        }

        private void Report_Rendering(object sender, EventArgs e)
        {
            // The count is one per Rendering event: the third event shows "página 3".
            _pages++;
            Show(Properties.Resources.executing, "Gerando o relatório... página " + _pages);
        }

        private void Report_EndRender(object sender, EventArgs e)
        {
            // Detaching here keeps a later render of the same report from posting to a closed
            // window.
            _report.Rendering -= Report_Rendering;
            _report.EndRender -= Report_EndRender;
            Show(Properties.Resources.ok, "Relatório gerado.");
            // Close is posted after the final update, so the completion message is applied before
            // the window closes on its own thread.
            BeginInvoke(new Action(Close));
        }

        /// <summary>The render events come from the rendering thread; the window belongs to its own.</summary>
        private void Show(Image image, string message)
        {
            BeginInvoke(new Action(() =>
            {
                _picture.Image = image;
                _message.Text = message;
            }));
        }
    }
}
