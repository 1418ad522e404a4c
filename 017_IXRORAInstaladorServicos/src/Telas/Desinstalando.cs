/*
 * The constructor only wires the worker. DoWork, on a thread-pool thread, hands Desinstalar a
 * configuration that carries the registry path of ControleServico.Servico, together with the
 * worker itself, through which progress comes back as a percentage and a step text. Nothing here
 * starts the worker, so it runs only once other code calls RunWorkerAsync on the public field.
 */
using System.ComponentModel;
using System.Windows.Forms;
using IXRORA.Instalador.Servicos;

namespace IXRORA.Instalador.Telas
{
    /// <summary>
    /// The wizard's "Desinstalando" screen: its worker runs InstalandoServico.Desinstalar, shows
    /// each step and, when done, puts DesinstalacaoConcluida or ErroDesinstalacao in the panel.
    /// </summary>
    public class Desinstalando : UserControl
    {
        public BackgroundWorker bgWorkerDesinstalacao;
        private readonly ProgressBar pbDesinstalacao;
        private readonly Label lblMensagem;

        public Desinstalando()
        {
            Name = "Desinstalando";
            pbDesinstalacao = new ProgressBar { Dock = DockStyle.Top };
            lblMensagem = new Label { Dock = DockStyle.Top, AutoSize = false };
            Controls.Add(lblMensagem);
            Controls.Add(pbDesinstalacao);

            bgWorkerDesinstalacao = new BackgroundWorker { WorkerReportsProgress = true };
            bgWorkerDesinstalacao.DoWork += (sender, e) =>
                new InstalandoServico().Desinstalar(new ConfiguracaoDeInstalacaoComunicacao { CaminhoRegistro = ControleServico.Servico.CaminhoDoRegistro }, (BackgroundWorker)sender);
            bgWorkerDesinstalacao.ProgressChanged += (sender, e) =>
            {
                // Value must stay within the bar's range of 0 to 100, or the assignment throws.
                pbDesinstalacao.Value = e.ProgressPercentage;
                lblMensagem.Text = (string)e.UserState;
            };
            // The next screen is picked from InstalacaoCancelada alone; e.Error is not read.
            bgWorkerDesinstalacao.RunWorkerCompleted += (sender, e) =>
                Instalando.Concluir(this, ControleServico.Servico.InstalacaoCancelada ? "ErroDesinstalacao" : "DesinstalacaoConcluida");
        }
    }
}
