/*
 * Dialog that edits the ignore list as free text. Editar loads the given text, shows the form
 * modally and returns the edited text only when OK closes it. No conversion is done between the
 * ";" separators described on Configuracao.Ignorar and the one-per-line layout shown here: the
 * text goes in and out as given.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Torravo.Susinc
{
    /// <summary>
    /// Edição da lista de arquivos e pastas ignorados na sincronia, um por linha
    /// </summary>
    internal class FrmIgnorar : Form
    {
        private readonly TextBox txtLista;

        public FrmIgnorar()
        {
            var lblLista = new Label
            {
                Text = "Arquivos ou caminhos completos ignorados, um por linha:",
                Location = new Point(12, 9),
                AutoSize = true
            };
            // WordWrap off keeps each long path on one visual line, and AcceptsReturn lets Enter
            // insert a line break instead of acting on the form.
            txtLista = new TextBox
            {
                Multiline = true,
                ScrollBars = ScrollBars.Both,
                WordWrap = false,
                AcceptsReturn = true,
                Location = new Point(12, 28),
                Size = new Size(360, 190)
            };
            // A button's DialogResult closes the modal form with that result, so the buttons need
            // no click handlers.
            var btnOk = new Button { Text = "&OK", DialogResult = DialogResult.OK, Location = new Point(216, 226), Size = new Size(75, 23) };
            var btnCancelar = new Button { Text = "&Cancelar", DialogResult = DialogResult.Cancel, Location = new Point(297, 226), Size = new Size(75, 23) };
            Controls.Add(lblLista);
            Controls.Add(txtLista);
            Controls.Add(btnOk);
            Controls.Add(btnCancelar);
            CancelButton = btnCancelar;
            ClientSize = new Size(384, 261);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Lista de ignorados";
        }

        /// <summary>
        /// Mostra a lista para edição; devolve o texto editado, ou o original se a edição for cancelada
        /// </summary>
        public string Editar(string texto)
        {
            txtLista.Text = texto;
            // Cancel, Esc and the window's close box all return something other than OK, so the
            // caller gets its own text back unchanged.
            return ShowDialog() == DialogResult.OK ? txtLista.Text : texto;
        }
    }
}
