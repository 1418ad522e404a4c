/*
 * Drives a WinForms installer wizard whose screens and buttons are registered by name and swapped
 * in and out of a panel named "painelTelas". Proximo and Anterior read the Name of the first
 * control in that panel to pick the next screen, so each registered screen's Name must match the
 * strings in their switch statements. ConfigurarTelaPrincipal checks a registry key to label the
 * choice as install or remove. The Configurador screen's fields are read into a
 * ConfiguracaoDeInstalacaoComunicacao for saving, and refilled from one loaded from the app
 * config. Screens and buttons must be registered before navigation starts, since lookups throw on
 * unknown names.
 */
namespace IXRORA.Instalador.Servicos
{
    using Foundation.Core.Security;
    using Microsoft.Win32;
    using IXRORA.Instalador.Telas;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Windows.Forms;

    public abstract class ControleContextoServico
    {
        /// <summary>
        /// Static, so one lock is shared by every instance and by the ControleServico singleton
        /// getter.
        /// </summary>
        protected static object _lock = new object();

        /// <summary>
        /// Screens keyed by their Name, looked up with the same strings used in Proximo and
        /// Anterior.
        /// </summary>
        private Dictionary<string, UserControl> Telas;
        /// <summary>
        /// Buttons keyed by Name; btContinuar, btVoltar and btCancelar must be present before
        /// navigation or ConfigurarTelaPrincipal runs.
        /// </summary>
        private Dictionary<string, Button> Botoes;

        public ControleContextoServico()
        {
            this.Telas = new Dictionary<string, UserControl>();
            Botoes = new Dictionary<string, Button>();
        }

        public void AdicionaTelas(UserControl telaBase)
        {
            lock (_lock)
            {
                // Dictionary.Add throws ArgumentException if a screen with the same Name was
                // already registered.
                this.Telas.Add(telaBase.Name, telaBase);
                this.Telas.OrderBy(x => x.Key).ToDictionary(p => p.Key, p => p.Value);
            }
        }

        public void AdicionaBotoes(Button botao)
        {
            lock (_lock)
            {
                // As with screens, a duplicate button Name throws ArgumentException.
                Botoes.Add(botao.Name, botao);
            }
        }

        /// <summary>
        /// HKEY_LOCAL_MACHINE subkey whose presence ConfigurarTelaPrincipal uses to decide whether
        /// the service counts as installed.
        /// </summary>
        public string CaminhoDoRegistro
        {
            get
            {
                return @"SOFTWARE\TORRAVO\PCIntegracaoSAJ";
            }
        }

        public bool InstalacaoCancelada { get; set; }
        public System.Exception Erro { get; set; }
        /// <summary>
        /// Set in Proximo to the live screen panel just before the uninstall worker starts.
        /// </summary>
        public Panel PainelTelas { get; set; }

        /// <summary>
        /// Throws KeyNotFoundException when no screen was registered under the name.
        /// </summary>
        public Control BuscarTela(string nome)
        {
            lock (_lock)
            {
                return Telas[nome];
            }
        }

        public Control BuscarBotao(string nome)
        {
            lock (_lock)
            {
                return Botoes[nome];
            }
        }

        private DirectoryInfo DiretorioProcessador
        {
            get
            {
                return new DirectoryInfo(@"C:\TORRAVO\PC\Processador Integracao SAJ");
            }
        }

        /// <summary>
        /// Advances the wizard from whichever screen is first in painelTelas; does nothing when the
        /// panel is empty and ignores screen names it does not list.
        /// </summary>
        public void Proximo(Control Context)
        {
            if (Context.Controls["painelTelas"].Controls.Count > 0)
            {
                switch (((UserControl)Context.Controls["painelTelas"].Controls[0]).Name)
                {
                    // Labels the install/remove choice from the registry before the screen is
                    // shown.
                    case "BemVindo":
                        ConfigurarTelaPrincipal();
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("BemVindo"));
                        Context.Controls["painelTelas"].Controls.Add(BuscarTela("ConfigurarRemover"));
                        break;

                    case "ConfigurarRemover":
                        var configurarRemover = BuscarTela("ConfigurarRemover");

                        var radio = (RadioButton)configurarRemover.Controls["rbRemover"];

                        // rbRemover is the option whose text ConfigurarTelaPrincipal switches
                        // between install and remove; when it is not checked, the user chose the
                        // other option.
                        bool serviceInstalado = radio.Checked;

                        if (serviceInstalado == true)
                        {
                            // The text reads "Remover serviço" only when the registry key exists,
                            // so this branch is the uninstall path.
                            if (radio.Text.Contains("Remover") == true)
                            {
                                DialogResult resultado = MessageBox.Show("Tem certeza que deseja desinstalar o serviço?", "Desinstalar", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);

                                // Answering No leaves the ConfigurarRemover screen in place with
                                // nothing changed.
                                if (resultado == DialogResult.Yes)
                                {
                                    // All buttons are disabled so the user cannot navigate away
                                    // while the uninstall runs in the background.
                                    Botoes["btContinuar"].Text = "Continuar";
                                    Botoes["btVoltar"].Enabled = false;
                                    Botoes["btContinuar"].Enabled = false;
                                    Botoes["btCancelar"].Enabled = false;
                                    Context.Controls["painelTelas"].Controls.Remove(configurarRemover);
                                    Context.Controls["painelTelas"].Controls.Add(BuscarTela("Desinstalando"));
                                    ConfiguracaoDeInstalacaoComunicacao configuracao = new ConfiguracaoDeInstalacaoComunicacao();
                                    configuracao.CaminhoRegistro = this.CaminhoDoRegistro;
                                    // The panel is stored on the controller just before the
                                    // Desinstalando screen's background worker is started on the
                                    // next line.
                                    PainelTelas = (Panel)Context.Controls["painelTelas"];
                                    ((Desinstalando)ControleServico.Servico.BuscarTela("Desinstalando")).bgWorkerDesinstalacao.RunWorkerAsync();
                                }
                            }
                            else
                            {
                                // Install path: the form is prefilled from the app config and the
                                // continue button becomes "Instalar".
                                Botoes["btContinuar"].Text = "Instalar";
                                Botoes["btVoltar"].Enabled = true;
                                Botoes["btContinuar"].Enabled = true;
                                Botoes["btCancelar"].Enabled = true;
                                Context.Controls["painelTelas"].Controls.Remove(configurarRemover);
                                Context.Controls["painelTelas"].Controls.Add(BuscarTela("Configurador"));
                                PopularTelaConfigurador(new InstalandoServico().PegarValoresDoAppConfigIntegracao());
                            }
                        }
                        else
                        {
                            // Choosing the other option leads to the same form, but the continue
                            // button reads "Salvar" for reconfiguring.
                            Botoes["btContinuar"].Text = "Salvar";
                            Botoes["btVoltar"].Enabled = true;
                            Botoes["btContinuar"].Enabled = true;
                            Botoes["btCancelar"].Enabled = true;
                            Context.Controls["painelTelas"].Controls.Remove(configurarRemover);
                            Context.Controls["painelTelas"].Controls.Add(BuscarTela("Configurador"));
                            PopularTelaConfigurador(new InstalandoServico().PegarValoresDoAppConfigIntegracao());
                        }
                        break;

                    // Reads the form into a configuration and saves it; any exception, such as
                    // Int32.Parse failing on an interval like "abc" or one beyond int range, is
                    // shown in a message box and the screen stays.
                    case "Configurador":
                        try
                        {
                            Control Configurador = BuscarTela("Configurador");

                            GroupBox gbProcuradoria = (GroupBox)Configurador.Controls["gbProcuradoria"];
                            GroupBox gbBancoDados = (GroupBox)Configurador.Controls["gbBancoDados"];
                            GroupBox gbServicoConsulta = (GroupBox)Configurador.Controls["gbServicoConsulta"];

                            InstalandoServico instalandoServico = new InstalandoServico();

                            // The user name is read first because it is also the key used to
                            // encrypt the password below.
                            string usuarioBanco = ((TextBox)gbBancoDados.Controls["txtUsuarioBanco"]).Text;

                            ConfiguracaoDeInstalacaoComunicacao configuracao = new ConfiguracaoDeInstalacaoComunicacao()
                            {
                                CaminhoBanco = ((TextBox)gbBancoDados.Controls["txtCaminhoBanco"]).Text,
                                CaminhoPC = ((TextBox)gbProcuradoria.Controls["txtCaminhoPC"]).Text,
                                IntervaloConsulta = Int32.Parse(((TextBox)gbServicoConsulta.Controls["txtIntervaloConsulta"]).Text),
                                NomeBanco = ((TextBox)gbBancoDados.Controls["txtNomeBanco"]).Text,
                                SenhaBanco = CriptografiaTORRAVO.Criptografar(((TextBox)gbBancoDados.Controls["txtSenhaBanco"]).Text, usuarioBanco),
                                UsuarioBanco = usuarioBanco
                            };

                            instalandoServico.SalvarConfiguracoes(Context, configuracao);
                        }
                        catch (Exception exception)
                        {
                            this.ApresentarErroConfiguracao(exception.Message);
                        }

                        break;

                    // Each finished or failed screen ends the installer by killing its own process
                    // when Continue is pressed.
                    case "DesinstalacaoConcluida":
                        Process.GetCurrentProcess().Kill();
                        break;

                    case "ConfiguracaoConcluida":
                        Process.GetCurrentProcess().Kill();
                        break;

                    case "InstalacaoConcluida":
                        Process.GetCurrentProcess().Kill();
                        break;

                    case "ErroInstalacao":
                        Process.GetCurrentProcess().Kill();
                        break;

                    case "ErroDesinstalacao":
                        Process.GetCurrentProcess().Kill();
                        break;
                }
            }
        }

        /// <summary>
        /// Goes back by removing the current screen if its name is listed, then resetting the
        /// buttons and showing ConfigurarRemover, so every back step returns to the install/remove
        /// choice.
        /// </summary>
        public void Anterior(Control Context)
        {
            if (Context.Controls["painelTelas"].Controls.Count > 0)
            {
                switch (((UserControl)Context.Controls["painelTelas"].Controls[0]).Name)
                {
                    // ConfigurarRemover is removed here and re-added below, which refreshes its
                    // labels; ConfigurarTelaPrincipal disables btVoltar again.
                    case "ConfigurarRemover":
                        Botoes["btVoltar"].Enabled = false;
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("ConfigurarRemover"));
                        break;

                    case "InstalacaoConcluida":
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("InstalacaoConcluida"));
                        Botoes["btContinuar"].Text = "Continuar";
                        break;

                    case "DesinstalacaoConcluida":
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("DesinstalacaoConcluida"));
                        break;

                    case "ConfiguracaoConcluida":
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("ConfiguracaoConcluida"));
                        break;

                    case "Configurador":
                        Context.Controls["painelTelas"].Controls.Remove(BuscarTela("Configurador"));
                        break;
                }
                // Also runs for names not listed, such as Desinstalando, in which case the current
                // screen stays first and ConfigurarRemover is added after it.
                this.ConfigurarTelaPrincipal();
                Context.Controls["painelTelas"].Controls.Add(BuscarTela("ConfigurarRemover"));
            }
        }

        /// <summary>
        /// Sets the option text from whether the registry key exists and resets all three buttons
        /// to their starting state.
        /// </summary>
        public void ConfigurarTelaPrincipal()
        {
            // OpenSubKey returns null when the key is absent; the key is opened read-only and
            // closed once checked.
            RegistryKey RegCPU = Registry.LocalMachine.OpenSubKey(ControleServico.Servico.CaminhoDoRegistro);
            RadioButton radio = (RadioButton)this.BuscarTela("ConfigurarRemover").Controls["rbRemover"];
            TextBox txtRemover = (TextBox)this.BuscarTela("ConfigurarRemover").Controls["txtRemover"];

            if (RegCPU == null)
            {
                radio.Text = "Instalar serviço";
                txtRemover.Text = "Para instalar o serviço \"Consulta ciência intimação\" no computador.";
            }
            else
            {
                radio.Text = "Remover serviço";
                txtRemover.Text = "Para remover o serviço \"Consulta ciência intimação\" do computador.";
                RegCPU.Close();
            }

            // Back is disabled because ConfigurarRemover is the first screen the wizard returns
            // to.
            Botoes["btContinuar"].Text = "Continuar";
            Botoes["btVoltar"].Enabled = false;
            Botoes["btCancelar"].Enabled = true;
            Botoes["btContinuar"].Enabled = true;
        }

        /// <summary>
        /// Used for failures while saving from the Configurador screen.
        /// </summary>
        public void ApresentarErroConfiguracao(string mensagem)
        {
            MessageBox.Show(mensagem, "Erro ao salvar configurações", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Fills the Configurador form from a configuration, the reverse of the save step in
        /// Proximo; the password is decrypted with UsuarioBanco as key, so it reads back correctly
        /// only if it was encrypted with that same user name.
        /// </summary>
        public void PopularTelaConfigurador(ConfiguracaoDeInstalacaoComunicacao configuracaoDeInstalacaoComunicacao)
        {
            Control Configurador = BuscarTela("Configurador");

            GroupBox gbProcuradoria = (GroupBox)Configurador.Controls["gbProcuradoria"];
            GroupBox gbBancoDados = (GroupBox)Configurador.Controls["gbBancoDados"];
            GroupBox gbServicoConsulta = (GroupBox)Configurador.Controls["gbServicoConsulta"];

            ((TextBox)gbBancoDados.Controls["txtCaminhoBanco"]).Text = configuracaoDeInstalacaoComunicacao.CaminhoBanco;
            ((TextBox)gbProcuradoria.Controls["txtCaminhoPC"]).Text = configuracaoDeInstalacaoComunicacao.CaminhoPC;
            ((TextBox)gbServicoConsulta.Controls["txtIntervaloConsulta"]).Text = configuracaoDeInstalacaoComunicacao.IntervaloConsulta.ToString();
            ((TextBox)gbBancoDados.Controls["txtNomeBanco"]).Text = configuracaoDeInstalacaoComunicacao.NomeBanco;
            ((TextBox)gbBancoDados.Controls["txtSenhaBanco"]).Text = CriptografiaTORRAVO.Descriptografar(configuracaoDeInstalacaoComunicacao.SenhaBanco, configuracaoDeInstalacaoComunicacao.UsuarioBanco);
            ((TextBox)gbBancoDados.Controls["txtUsuarioBanco"]).Text = configuracaoDeInstalacaoComunicacao.UsuarioBanco;
        }
    }
}
