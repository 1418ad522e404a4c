/*
 * Waiting window with a message and an endless progress bar. Without a control box the user cannot
 * dismiss it, so the code that shows it must close it.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Torravo.Susinc
{
    /// <summary>
    /// Aviso exibido enquanto a sincronia roda; quem a iniciou fecha a janela quando ela termina
    /// </summary>
    internal class FrmLoading : Form
    {
        public FrmLoading()
        {
            var lblMensagem = new Label
            {
                Text = "Atualizando os arquivos do TORRAVO, aguarde...",
                Location = new Point(12, 15),
                Size = new Size(296, 20)
            };
            // Marquee style animates on its own, so no progress values ever have to be set.
            var prgAndamento = new ProgressBar
            {
                Style = ProgressBarStyle.Marquee,
                Location = new Point(12, 42),
                Size = new Size(296, 18)
            };
            Controls.Add(lblMensagem);
            Controls.Add(prgAndamento);
            ClientSize = new Size(320, 75);
            // Removes the close box and system menu from the title bar.
            ControlBox = false;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "TORRAVO Atualizador";
        }
    }
}
