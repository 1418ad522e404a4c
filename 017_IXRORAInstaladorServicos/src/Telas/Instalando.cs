using System.ComponentModel;
using System.Windows.Forms;
using IXRORA.Instalador.Servicos;

namespace IXRORA.Instalador.Telas
{
    /// <summary>
    /// The wizard's "Instalando" screen: its worker runs InstalandoServico.Instalar, shows each step
    /// and, when done, puts InstalacaoConcluida or ErroInstalacao in the wizard's panel.
    /// </summary>
    public class Instalando : UserControl
    {
        public BackgroundWorker bgWorkerInstalacao;
        private readonly ProgressBar pbInstalacao;
        private readonly Label lblMensagem;

        public Instalando()
        {
            Name = "Instalando";
            pbInstalacao = new ProgressBar { Dock = DockStyle.Top };
            lblMensagem = new Label { Dock = DockStyle.Top, AutoSize = false };
            Controls.Add(lblMensagem);
            Controls.Add(pbInstalacao);

            bgWorkerInstalacao = new BackgroundWorker { WorkerReportsProgress = true };
            bgWorkerInstalacao.DoWork += (sender, e) =>
                new InstalandoServico().Instalar(new ConfiguracaoDeInstalacaoComunicacao { CaminhoRegistro = ControleServico.Servico.CaminhoDoRegistro }, (BackgroundWorker)sender);
            bgWorkerInstalacao.ProgressChanged += (sender, e) =>
            {
                pbInstalacao.Value = e.ProgressPercentage;
                lblMensagem.Text = (string)e.UserState;
            };
            bgWorkerInstalacao.RunWorkerCompleted += (sender, e) =>
                Concluir(this, ControleServico.Servico.InstalacaoCancelada ? "ErroInstalacao" : "InstalacaoConcluida");
        }

        /// <summary>
        /// Replaces the working screen with the one named, with Continue ("Fechar") as the only way on.
        /// </summary>
        internal static void Concluir(UserControl tela, string proximaTela)
        {
            var servico = ControleServico.Servico;
            servico.PainelTelas.Controls.Remove(tela);
            servico.PainelTelas.Controls.Add(servico.BuscarTela(proximaTela));
            servico.BuscarBotao("btContinuar").Text = "Fechar";
            servico.BuscarBotao("btContinuar").Enabled = true;
        }
    }
}
