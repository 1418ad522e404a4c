/*
 * Dialog, built in code, that settles an imported report's category: it lists the database's
 * categories, lets the user pick one or type a name, and on OK reuses a matching category or
 * creates it. The caller reads OkPressed and ReportCategory after the dialog closes; on cancel
 * OkPressed stays false and ReportCategory null.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Asked on import when the report's category does not exist here: an existing category is picked, or the name
    /// typed (at first the report's own category) is created.
    /// </summary>
    internal class ChooseCategory : Form
    {
        private readonly ComboBox cboCategory;

        public ChooseCategory(string categoryName)
        {
            Text = "Categoria do Relatório";
            ClientSize = new Size(420, 124);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            Util.SetIcon(this);

            var lblMessage = new Label
            {
                Location = new Point(12, 9), Size = new Size(396, 34),
                Text = "A categoria \"" + categoryName + "\" não existe. Escolha uma categoria ou confirme a criação desta:"
            };
            // DropDown style lets a name that is not in the list be typed, up to 100 characters.
            cboCategory = new ComboBox { Location = new Point(12, 48), Size = new Size(396, 21), DropDownStyle = ComboBoxStyle.DropDown, MaxLength = 100 };
            foreach (var category in SqlUtil.DatabaseConnection.GetCategories())
                cboCategory.Items.Add(new Category(Convert.ToInt64(category["idCategoria"]), category["nmCategoria"]));
            // Set after the items are loaded, so the box opens on the report's own category name
            // whether or not it is listed.
            cboCategory.Text = categoryName;

            var btnOk = new Button { Location = new Point(190, 86), Size = new Size(106, 26), Text = "&OK" };
            // Only Cancel closes through its DialogResult; OK closes from its handler, which keeps
            // the dialog open when the name is rejected.
            var btnCancel = new Button { Location = new Point(302, 86), Size = new Size(106, 26), Text = "&Cancelar", DialogResult = DialogResult.Cancel };
            btnOk.Click += btnOk_Click;

            Controls.Add(lblMessage);
            Controls.Add(cboCategory);
            Controls.Add(btnOk);
            Controls.Add(btnCancel);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
        }

        public bool OkPressed { get; private set; }

        public Category ReportCategory { get; private set; }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                var name = cboCategory.Text.Trim();
                if (name.Length == 0 || Util.NotFilenameCharValid(name))
                {
                    MessageBoxUtil.Warning("Informe um nome de Categoria válido.");
                    return;
                }

                // The match ignores case: typing "vendas" while "Vendas" is listed reuses that
                // category and creates nothing.
                var existing = cboCategory.Items.Cast<Category>().FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
                if (existing == null)
                {
                    // NewCategory is given only the name, so the new id is read back by name
                    // before the category is returned.
                    SqlUtil.DatabaseConnection.NewCategory(new Category(name));
                    existing = new Category(SqlUtil.DatabaseConnection.GetCategoryId(name), name);
                }

                ReportCategory = existing;
                OkPressed = true;
                Close();
            }
            catch (Exception exception)
            {
                MessageBoxUtil.Error("Ocorreu um erro ao escolher a Categoria.", exception);
            }
        }
    }
}
