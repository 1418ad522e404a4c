/*
 * Dialog, built in code, that edits a report's data and its Stimulsoft template and writes the
 * result to the database. Given a report, it fills the fields and keeps that report's template
 * XML; without one, it starts from a blank report's XML. The template button opens the designer on
 * that XML, and Gravar builds a Report from the fields, then calls NewReport or UpdateReport
 * according to the NewReport flag, which starts true.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Stimulsoft.Report;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Name, description, category, version and client licence of a report, and its template (Modelo, in the report
    /// designer). NewReport stores a new report (a new one or a copy, under a new id); otherwise the given report is updated.
    /// </summary>
    internal class EditReport : Form
    {
        private readonly Report _report;
        private readonly TextBox txtName;
        private readonly TextBox txtDescription;
        private readonly ComboBox cboCategory;
        private readonly NumericUpDown nudVersion;
        private readonly TextBox txtLic;
        /// <summary>
        /// The template as it will be saved: the report's XML or a blank one, replaced each time
        /// the designer's result is accepted.
        /// </summary>
        private string _xml;

        /// <summary>
        /// No report: empty fields, a blank template and a new report on save.
        /// </summary>
        public EditReport(string title, long categoryId) : this(title, categoryId, null)
        {
        }

        public EditReport(string title, long categoryId, Report report)
        {
            _report = report;
            // True even when a report is passed, which makes the save a copy under a new id and
            // creation date; to update the given report in place, NewReport must be set to false.
            NewReport = true;

            Text = title;
            ClientSize = new Size(480, 300);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            Util.SetIcon(this);

            txtName = new TextBox { Location = new Point(110, 12), Size = new Size(358, 20), MaxLength = 100, Name = "txtName" };
            txtDescription = new TextBox { Location = new Point(110, 38), Size = new Size(358, 90), MaxLength = 2000, Multiline = true, ScrollBars = ScrollBars.Vertical, Name = "txtDescription" };
            cboCategory = new ComboBox { Location = new Point(110, 134), Size = new Size(358, 21), DropDownStyle = ComboBoxStyle.DropDownList, Name = "cboCategory" };
            // Minimum stays 0 and Maximum is int.MaxValue, so the (int) cast on save cannot
            // overflow.
            nudVersion = new NumericUpDown { Location = new Point(110, 161), Size = new Size(80, 20), Maximum = int.MaxValue, Name = "nudVersion" };
            txtLic = new TextBox { Location = new Point(110, 187), Size = new Size(358, 20), Name = "txtLic" };
            var btnTemplate = new Button { Location = new Point(110, 218), Size = new Size(106, 26), Text = "&Modelo...", Name = "btnTemplate" };
            var btnOk = new Button { Location = new Point(250, 262), Size = new Size(106, 26), Text = "&Gravar", Name = "btnOk" };
            var btnCancel = new Button { Location = new Point(362, 262), Size = new Size(106, 26), Text = "&Cancelar", DialogResult = DialogResult.Cancel };

            AddLabel("Nome:", 12);
            AddLabel("Descrição:", 38);
            AddLabel("Categoria:", 134);
            AddLabel("Versão:", 161);
            AddLabel("Licença:", 187);
            Controls.AddRange(new Control[] { txtName, txtDescription, cboCategory, nudVersion, txtLic, btnTemplate, btnOk, btnCancel });
            AcceptButton = btnOk;
            CancelButton = btnCancel;
            btnTemplate.Click += btnTemplate_Click;
            btnOk.Click += btnOk_Click;

            foreach (var category in SqlUtil.DatabaseConnection.GetCategories())
            {
                var item = new Category(Convert.ToInt64(category["idCategoria"]), category["nmCategoria"]);
                cboCategory.Items.Add(item);
                // The entry whose id equals categoryId is preselected; with no match nothing is
                // selected and Gravar asks for a category.
                if (item.Id == categoryId)
                    cboCategory.SelectedItem = item;
            }

            if (report != null)
            {
                txtName.Text = report.Name;
                txtDescription.Text = report.Description;
                nudVersion.Value = report.Version;
                txtLic.Text = report.Lic;
                _xml = report.XML;
            }
            else
            {
                // Saving an empty StiReport gives the designer a template to load for a new
                // report.
                using (var blank = new StiReport())
                    _xml = blank.SaveToString();
            }
        }

        public bool NewReport { get; set; }

        public bool OkPressed { get; private set; }

        public string DefaultName
        {
            get { return txtName.Text; }
            set { txtName.Text = value; }
        }

        private void AddLabel(string text, int top)
        {
            Controls.Add(new Label { Location = new Point(12, top), Size = new Size(92, 20), Text = text, TextAlign = ContentAlignment.MiddleRight });
        }

        private void btnTemplate_Click(object sender, EventArgs e)
        {
            try
            {
                using (var stiReport = new StiReport())
                {
                    // The XML is loaded as UTF-8 bytes; when the designer's result is not accepted
                    // (Item1 false), _xml keeps its previous text.
                    stiReport.Load(Encoding.UTF8.GetBytes(_xml));
                    var result = Util.ShowDesigner(stiReport, this, false);
                    if (result.Item1)
                        _xml = result.Item2;
                }
            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao editar o modelo do relatório.", exception);
            }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Both checks return before the try, leaving the dialog open with the user's input.
            var name = txtName.Text.Trim();
            var category = cboCategory.SelectedItem as Category;
            if (name.Length == 0)
            {
                MessageBoxUtil.Warning("Informe o nome do relatório.");
                return;
            }

            if (category == null)
            {
                MessageBoxUtil.Warning("Selecione a categoria do relatório.");
                return;
            }

            try
            {
                // Id and creation date are kept only when editing an existing report with
                // NewReport false, so UpdateReport targets the same row; a copy gets a new id from
                // Util.NewGuid and the current time but keeps the source's System.
                var report = new Report(NewReport || _report == null ? Util.NewGuid() : _report.Id,
                    _report == null ? Util.SystemName : _report.System,
                    name,
                    txtDescription.Text.Trim(),
                    StringUtil.NormalizeLineBreaks(_xml),
                    NewReport || _report == null ? DateTime.Now : _report.CreationDate,
                    category,
                    (int)nudVersion.Value) { Lic = txtLic.Text.Trim() };

                if (NewReport)
                    SqlUtil.DatabaseConnection.NewReport(report);
                else
                    SqlUtil.DatabaseConnection.UpdateReport(report.Id, report);

                // Set only after the write succeeds; on an exception the error is shown and the
                // dialog stays open.
                OkPressed = true;
                Close();
            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao gravar o relatório.", exception);
            }
        }
    }
}
