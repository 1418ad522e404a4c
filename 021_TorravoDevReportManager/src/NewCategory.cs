/*
 * Asks for a category name in a fixed dialog and inserts it through the shared database connection
 * when Gravar is pressed. The form closes only after a successful insert. Cancel or Escape closes
 * it without writing anything. The checks run in a fixed order: the name must not be empty after
 * trimming, must not hold characters a file name can't hold, and must not already exist. The first
 * check that fails shows a warning and stops.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Asks for the name of a new category and stores it; names that are blank, hold characters a file name can't hold
    /// or already exist are refused.
    /// </summary>
    internal class NewCategory : Form
    {
        private readonly TextBox txtName;

        public NewCategory(string name)
        {
            Text = "Nova Categoria";
            ClientSize = new Size(400, 96);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            Util.SetIcon(this);

            var lblName = new Label { Location = new Point(12, 15), Size = new Size(60, 20), Text = "Nome:", TextAlign = ContentAlignment.MiddleRight };
            txtName = new TextBox { Location = new Point(78, 15), Size = new Size(310, 20), MaxLength = 100, Text = name, Name = "txtName" };
            // Gravar has no DialogResult, so Enter runs the checks instead of closing at once, and
            // the form stays open after a warning.
            var btnOk = new Button { Location = new Point(170, 58), Size = new Size(106, 26), Text = "&Gravar", Name = "btnOk" };
            var btnCancel = new Button { Location = new Point(282, 58), Size = new Size(106, 26), Text = "&Cancelar", DialogResult = DialogResult.Cancel };
            btnOk.Click += btnOk_Click;

            Controls.Add(lblName);
            Controls.Add(txtName);
            Controls.Add(btnOk);
            Controls.Add(btnCancel);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Trimming makes a name of only spaces count as empty, and the stored name carries no
            // spaces at either end.
            var name = txtName.Text.Trim();
            if (name.Length == 0)
            {
                MessageBoxUtil.Warning("Informe o nome da Categoria.");
                return;
            }

            if (Util.NotFilenameCharValid(name))
            {
                MessageBoxUtil.Warning("Nome da categoria contem caracteres inválidos.");
                return;
            }

            // The lookup and the insert share one try, so a failure in either shows the error
            // dialog and leaves the form open for another attempt.
            try
            {
                if (SqlUtil.DatabaseConnection.ExistsCategory(name))
                {
                    MessageBoxUtil.Warning("Já existe uma Categoria com este nome.");
                    return;
                }

                SqlUtil.DatabaseConnection.NewCategory(new Category(name));
                Close();
            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao inserir nova Categoria.", exception);
            }
        }
    }
}
