// Stand-in for Stimulsoft's WinForms designer, viewer and DotNetBar toolbar items (Stimulsoft Reports.Net is not served):
// the designer edits the definition's XML, the viewer paints the rendered pages and can save them as PDF or CSV.
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Stimulsoft.Controls.Win.DotNetBar;
using Stimulsoft.Report.Viewer;

namespace Stimulsoft.Controls.Win.DotNetBar
{
    public enum eButtonStyle { Default, ImageAndText, TextOnlyAlways }

    public class BaseItem
    {
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public event EventHandler Click;

        internal void RaiseClick()
        {
            Click?.Invoke(this, EventArgs.Empty);
        }
    }

    public class ButtonItem : BaseItem
    {
        public eButtonStyle ButtonStyle { get; set; }
        public Image Image { get; set; }
    }
}

namespace Stimulsoft.Report.Viewer
{
    public class StiToolBarItems
    {
        private readonly ToolStrip _strip;

        internal StiToolBarItems(ToolStrip strip)
        {
            _strip = strip;
        }

        public void Add(BaseItem item, int index)
        {
            var button = item as ButtonItem;
            var strip = new ToolStripButton(item.Text, button == null ? null : button.Image) { Visible = item.Visible };
            if (button != null && button.ButtonStyle == eButtonStyle.ImageAndText) strip.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            strip.Click += (s, e) => item.RaiseClick();
            _strip.Items.Insert(Math.Min(index, _strip.Items.Count), strip);
        }
    }

    public class StiToolBar
    {
        internal StiToolBar(ToolStrip strip)
        {
            Items = new StiToolBarItems(strip);
        }

        public StiToolBarItems Items { get; private set; }
    }

    public class StiViewerControl : UserControl
    {
        private readonly StiReport _report;
        private readonly Panel _pages;

        public StiViewerControl(StiReport report)
        {
            _report = report;
            var strip = new ToolStrip { Dock = DockStyle.Top };
            // The stub's viewer toolbar starts with a single save button, while the Stimulsoft
            // viewer's own toolbar also offers printing, zoom and page navigation.
            strip.Items.Add(new ToolStripButton("Salvar", null, (s, e) => Save()));
            ToolBar = new StiToolBar(strip);
            _pages = new Panel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = SystemColors.AppWorkspace };
            var canvas = new PictureBox { Location = new Point(10, 10), BackColor = SystemColors.AppWorkspace };
            canvas.Paint += (s, e) => PaintPages(e.Graphics);
            _pages.Controls.Add(canvas);
            Controls.Add(_pages);
            Controls.Add(strip);
            var pages = report.RenderedPages;
            if (pages != null && pages.Count > 0)
                canvas.Size = new Size((int)(pages[0].Width * Scale(pages[0])) + 1, pages.Sum(p => (int)(p.Height * Scale(p)) + 10));
        }

        public StiToolBar ToolBar { get; private set; }

        private static double Scale(RenderedPage page)
        {
            return page.PointsPerUnit * 96 / 72;
        }

        private void PaintPages(Graphics g)
        {
            if (_report.RenderedPages == null) return;
            var top = 0;
            foreach (var page in _report.RenderedPages)
            {
                var k = Scale(page);
                g.FillRectangle(Brushes.White, 0, top, (int)(page.Width * k), (int)(page.Height * k));
                foreach (var item in page.Items)
                    using (var font = new Font("Arial", item.Size, item.Bold ? FontStyle.Bold : FontStyle.Regular))
                    using (var brush = new SolidBrush(item.Color))
                    using (var format = new StringFormat { Alignment = item.Align == "Center" ? StringAlignment.Center : item.Align == "Right" ? StringAlignment.Far : StringAlignment.Near })
                        g.DrawString(item.Text, font, brush, new RectangleF((float)(item.X * k), (float)(top + item.Y * k), (float)(item.Width * k), (float)(item.Height * k)), format);
                top += (int)(page.Height * k) + 10;
            }
        }

        private void Save()
        {
            using (var dialog = new SaveFileDialog { Filter = "PDF (*.pdf)|*.pdf|CSV (*.csv)|*.csv", FileName = _report.ReportName })
            {
                // Only PDF and CSV can be chosen here, whereas the Stimulsoft viewer's save menu
                // lists many more export formats, such as Word, Excel and HTML.
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    _report.ExportDocument(dialog.FilterIndex == 2 ? StiExportFormat.Csv : StiExportFormat.Pdf, dialog.FileName);
            }
        }
    }
}

namespace Stimulsoft.Report.Render
{
    public class StiPreviewForm : Form
    {
        public StiPreviewForm(StiReport report)
        {
            Text = report.ReportName;
            Size = new Size(900, 700);
            StartPosition = FormStartPosition.CenterScreen;
            ViewerControl = new StiViewerControl(report) { Dock = DockStyle.Fill };
            Controls.Add(ViewerControl);
        }

        public StiViewerControl ViewerControl { get; private set; }
    }
}

namespace Stimulsoft.Report.Design
{
    /// <summary>The definition is edited as its XML; closing the window loads the edited text back into the report.</summary>
    public class StiDesigner : Form
    {
        private readonly TextBox _definition;

        public StiDesigner(StiReport report)
        {
            Report = report;
            Text = "Desenhador - " + report.ReportName;
            Size = new Size(900, 700);
            StartPosition = FormStartPosition.CenterScreen;
            // The definition appears as plain XML text in a monospace box, unlike Stimulsoft's
            // designer, which lays out report components on a visual page.
            _definition = new TextBox
            {
                Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, AcceptsTab = true, AcceptsReturn = true,
                Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9), Text = report.SaveToString()
            };
            Controls.Add(_definition);
        }

        public StiReport Report { get; private set; }

        public void ShowDialogDesigner(Form parent)
        {
            if (parent == null) ShowDialog(); else ShowDialog(parent);
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            if (_definition.Modified)
            {
                try
                {
                    Report.Load(Encoding.UTF8.GetBytes(_definition.Text));
                    _definition.Modified = false;
                }
                catch (Exception ex)
                {
                    MessageBox.Show(this, "Definição inválida: " + ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    e.Cancel = true;
                    return;
                }
            }
            base.OnFormClosing(e);
        }
    }
}
