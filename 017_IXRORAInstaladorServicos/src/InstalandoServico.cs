/*
 * Installs, configures and removes a Windows service that runs the integration processor
 * executable. SalvarConfiguracoes validates the base path and database fields from the setup
 * screen. It then rewrites the connection string in the main integration config and the interval
 * and connection string in the processor config, and stores the base path in the machine-level
 * CaminhoPC environment variable. After that it either shows a completion screen or starts the
 * install worker. Instalar and Desinstalar run on a BackgroundWorker, register or remove the
 * service through a generated batch of sc commands, create or delete a registry key under
 * LocalMachine, and record the outcome in ControleServico.Servico, while
 * PegarValoresDoAppConfigIntegracao reads the same files back to prefill the form.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Diagnostics;
using System.Threading;
using System.ComponentModel;
using Microsoft.Win32;
using System.Windows.Forms;
using IXRORA.Instalador.Telas;

namespace IXRORA.Instalador.Servicos
{
    public class InstalandoServico
    {

        #region Propriedades
        /// <summary>
        /// Service key name passed to every sc command; install and uninstall must use the same
        /// value or the stop and delete would target a different service.
        /// </summary>
        private string NomeServicoProcessadorIntegracao
        {
            get { return "PCProcessadorIntegracaoSAJ"; }
        }
        #endregion

        /// <summary>
        /// Reports the current value first and only then advances it through the ref parameter, so
        /// with 50 and 1 the bar shows 50 and the caller's variable becomes 51 for the next step.
        /// </summary>
        private void AlteraBarraDeProgresso(BackgroundWorker worker, ref int porcentagemPorMetodo, string mensagem, int aumentoFixo)
        {
            worker.ReportProgress(porcentagemPorMetodo, mensagem);
            porcentagemPorMetodo = porcentagemPorMetodo + aumentoFixo;
        }

        private void ApagaRegistroDesinstalacao(ConfiguracaoDeInstalacaoComunicacao comunicacao, BackgroundWorker worker)
        {
            // DeleteSubKey throws when the key does not exist, and that exception is caught in
            // Desinstalar, which then marks the run as cancelled.
            Registry.LocalMachine.DeleteSubKey(comunicacao.CaminhoRegistro);
            worker.ReportProgress(100, "Desinstalação concluída!");
            // Clearing the flag signals success; the catch blocks in Instalar and Desinstalar set
            // it to true on failure.
            ControleServico.Servico.InstalacaoCancelada = false;
            // Holds the worker thread for 1.5 seconds after the 100 report before the method
            // returns.
            Thread.Sleep(1500);
        }

        /// <summary>
        /// Order matters: the environment variable is written first because
        /// InstalaProcessadorIntegracao and PegarValoresDoAppConfigIntegracao read CaminhoPC back
        /// from the machine scope rather than from the configuration object.
        /// </summary>
        private static void AtribuirValoresAppConfigIntegracao(string arquivoWebConfigInstalador, ConfiguracaoDeInstalacaoComunicacao comunicacao)
        {
            // Machine scope is stored in the registry, so a later GetEnvironmentVariable with the
            // Machine target sees the new path even within this same process.
            System.Environment.SetEnvironmentVariable("CaminhoPC", comunicacao.CaminhoPC, System.EnvironmentVariableTarget.Machine);

            AtribuirValoresAppConfigSAJ(arquivoWebConfigInstalador, comunicacao);
            AtribuirValoresAppConfigProcessador(comunicacao);
        }

        /// <summary>
        /// The processor config is optional: if the file is missing nothing is written and no error
        /// is raised.
        /// </summary>
        private static void AtribuirValoresAppConfigProcessador(ConfiguracaoDeInstalacaoComunicacao comunicacao)
        {
            string caminhoArquivoConfig = comunicacao.CaminhoPC + "\\IntegracaoSAJ\\IntegracaoSAJ.Processador\\IntegracaoSAJ.Processador.exe.config";

            if (File.Exists(caminhoArquivoConfig))
            {
                XmlDocument doc = new XmlDocument();
                // A null resolver stops the loader from fetching external DTDs or entities while
                // parsing.
                doc.XmlResolver = null;
                doc.Load(caminhoArquivoConfig);

                // Only direct children of the root are scanned, so the ConfiguracaoProcessador and
                // connectionStrings sections must sit at the top level.
                foreach (XmlNode grupoXml in doc.DocumentElement.ChildNodes)
                {
                    if (grupoXml.Name.Equals("ConfiguracaoProcessador", StringComparison.OrdinalIgnoreCase))
                    {
                        foreach (XmlNode childXml in grupoXml.ChildNodes)
                        {
                            if (childXml.NodeType == XmlNodeType.Element && childXml.Name.Equals("Intervalo", StringComparison.OrdinalIgnoreCase))
                            {
                                XmlAttribute att;

                                // Expects a valor attribute on Intervalo; without one the
                                // assignment below throws, which the caller's try block turns into
                                // a failed installation.
                                att = childXml.Attributes["valor"];
                                att.Value = comunicacao.IntervaloConsulta.ToString();
                            }
                        }
                    }
                    else if (grupoXml.Name.Equals("connectionStrings", StringComparison.OrdinalIgnoreCase))
                    {
                        foreach (XmlNode childXml in grupoXml.ChildNodes)
                        {
                            if (childXml.NodeType == XmlNodeType.Element && childXml.Name.Equals("add", StringComparison.OrdinalIgnoreCase))
                            {
                                // Every add element reached here must carry a name attribute,
                                // otherwise reading its Value throws.
                                if (childXml.Attributes["name"].Value.Equals("TorravoConnection", StringComparison.OrdinalIgnoreCase))
                                {
                                    // For example, server srv, catalog db, user u and password p
                                    // produce "Data Source=srv;Initial Catalog=db;User
                                    // Id=u;Password=p;Pooling=true; Max Pool Size=5".
                                    childXml.Attributes["connectionString"].Value = String.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3};Pooling=true; Max Pool Size=5",
                                                                                                   comunicacao.CaminhoBanco,
                                                                                                   comunicacao.NomeBanco,
                                                                                                   comunicacao.UsuarioBanco,
                                                                                                   comunicacao.SenhaBanco);
                                    // Only the first TorravoConnection entry is rewritten.
                                    break;
                                }
                            }
                        }
                    }
                }
                // The whole file is overwritten with the reindented text of the edited document.
                File.WriteAllText(caminhoArquivoConfig, FormatarStringParaIdentacaoXML(doc.InnerXml));
            }
        }

        /// <summary>
        /// No existence check here: SalvarConfiguracoes only calls this after confirming the main
        /// config file exists.
        /// </summary>
        private static void AtribuirValoresAppConfigSAJ(string arquivoWebConfigInstalador, ConfiguracaoDeInstalacaoComunicacao comunicacao)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(arquivoWebConfigInstalador);

            foreach (XmlNode grupoXml in doc.DocumentElement.ChildNodes)
            {
                if (grupoXml.Name.Equals("connectionStrings", StringComparison.OrdinalIgnoreCase))
                {
                    foreach (XmlNode childXml in grupoXml.ChildNodes)
                    {
                        if (childXml.NodeType == XmlNodeType.Element && childXml.Name.Equals("add", StringComparison.OrdinalIgnoreCase))
                        {
                            if (childXml.Attributes["name"].Value.Equals("TorravoConnection", StringComparison.OrdinalIgnoreCase))
                            {
                                childXml.Attributes["connectionString"].Value = String.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3};Pooling=true; Max Pool Size=5",
                                                                                               comunicacao.CaminhoBanco,
                                                                                               comunicacao.NomeBanco,
                                                                                               comunicacao.UsuarioBanco,
                                                                                               comunicacao.SenhaBanco);
                                // This break leaves only the loop over add elements; any later
                                // sections of the document are still visited.
                                break;
                            }
                        }
                    }
                }
            }
            File.WriteAllText(arquivoWebConfigInstalador, FormatarStringParaIdentacaoXML(doc.InnerXml));
        }

        /// <summary>
        /// Fields not found in either file stay unset, so the form gets only what the files
        /// actually contain, plus the defaults set below.
        /// </summary>
        public ConfiguracaoDeInstalacaoComunicacao PegarValoresDoAppConfigIntegracao()
        {
            // Falls back to a fixed default path when the machine variable was never set.
            string caminhoPC = System.Environment.GetEnvironmentVariable("CaminhoPC", System.EnvironmentVariableTarget.Machine) ?? "C:\\TORRAVO\\PC";

            // An interval of 1 is kept unless the processor config supplies a valor.
            ConfiguracaoDeInstalacaoComunicacao config = new ConfiguracaoDeInstalacaoComunicacao() { CaminhoPC = caminhoPC, IntervaloConsulta = 1 };

            string caminhoArquivoConfigSAJ = string.Empty;
            string caminhoArquivoConfigProcessador = string.Empty;


            DirectoryInfo diretorioCAJ = new DirectoryInfo(caminhoPC);
            if (diretorioCAJ.Exists)
            {
                caminhoArquivoConfigSAJ = Path.Combine(diretorioCAJ.FullName, "IntegracaoSAJ\\IntegracaoSAJ.exe.config");
            }

            // When the directory is missing the path stays empty, and File.Exists returns false
            // for an empty string, so the block is skipped.
            if (File.Exists(caminhoArquivoConfigSAJ))
            {
                XmlDocument xmlUpgradeIa = new XmlDocument();
                xmlUpgradeIa.XmlResolver = null;
                xmlUpgradeIa.Load(caminhoArquivoConfigSAJ);

                foreach (XmlNode grupoXml in xmlUpgradeIa.DocumentElement.ChildNodes)
                {
                    #region connectionStrings

                    if (grupoXml.Name.Equals("connectionStrings", StringComparison.OrdinalIgnoreCase))
                    {
                        foreach (XmlNode childXml in grupoXml.ChildNodes)
                        {
                            if (childXml.NodeType == XmlNodeType.Element && childXml.Name.Equals("add", StringComparison.OrdinalIgnoreCase))
                            {
                                if (childXml.Attributes["name"].Value.Equals("TorravoConnection", StringComparison.OrdinalIgnoreCase))
                                {
                                    // Splitting on ';' leaves a trailing empty item if the string
                                    // ends with ';'; it matches no key and is ignored.
                                    string[] stringConnection = childXml.Attributes["connectionString"].Value.Split(';');

                                    foreach (string item in stringConnection)
                                    {
                                        // The limit of 2 keeps any '=' inside the value, so
                                        // "Password=a=b" yields "a=b"; an item without '=' still
                                        // matches no key, so index 1 is never read.
                                        string[] parametros = item.Split(new char[] { '=' }, 2);

                                        // Keys are compared case-insensitively but not trimmed, so
                                        // " Max Pool Size" and any key with surrounding spaces
                                        // fall through unmatched.
                                        if (parametros[0].Equals("Data source", StringComparison.OrdinalIgnoreCase))
                                        {
                                            config.CaminhoBanco = parametros[1];
                                        }
                                        else if (parametros[0].Equals("Initial Catalog", StringComparison.OrdinalIgnoreCase))
                                        {
                                            config.NomeBanco = parametros[1];
                                        }
                                        else if (parametros[0].Equals("User ID", StringComparison.OrdinalIgnoreCase))
                                        {
                                            config.UsuarioBanco = parametros[1];
                                        }
                                        else if (parametros[0].Equals("Password", StringComparison.OrdinalIgnoreCase) || parametros[0].Equals("PWD", StringComparison.OrdinalIgnoreCase))
                                        {
                                            config.SenhaBanco = parametros[1];
                                        }
                                    }
                                }
                            }
                        }
                    }

                    #endregion
                }
            }

            DirectoryInfo diretorioProcessador = new DirectoryInfo(caminhoPC);
            if (diretorioProcessador.Exists)
            {
                caminhoArquivoConfigProcessador = Path.Combine(diretorioProcessador.FullName, "IntegracaoSAJ\\IntegracaoSAJ.Processador\\IntegracaoSAJ.Processador.exe.config");
            }

            if (File.Exists(caminhoArquivoConfigProcessador))
            {
                XmlDocument xmlProcessadorIntegracao = new XmlDocument();
                xmlProcessadorIntegracao.XmlResolver = null;
                xmlProcessadorIntegracao.Load(caminhoArquivoConfigProcessador);

                foreach (XmlNode grupoXml in xmlProcessadorIntegracao.DocumentElement.ChildNodes)
                {
                    #region ConfiguracaoProcessador

                    if (grupoXml.Name.Equals("ConfiguracaoProcessador", StringComparison.OrdinalIgnoreCase))
                    {
                        foreach (XmlNode childXml in grupoXml.ChildNodes)
                        {
                            if (childXml.NodeType == XmlNodeType.Element && childXml.Name.Equals("Intervalo", StringComparison.OrdinalIgnoreCase))
                            {
                                // int.Parse throws on a non-numeric valor; the break stops at the
                                // first Intervalo element.
                                config.IntervaloConsulta = int.Parse(childXml.Attributes["valor"].Value);
                                break;
                            }
                        }
                    }

                    #endregion
                }
            }

            return config;
        }

        /// <summary>
        /// Reparses the text and writes it indented into an in-memory stream so the saved files are
        /// readable.
        /// </summary>
        private static string FormatarStringParaIdentacaoXML(string xml)
        {
            MemoryStream ms = new MemoryStream();

            // The writer encodes the stream as UTF-16.
            XmlTextWriter xtw = new XmlTextWriter(ms, Encoding.Unicode);
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;

            doc.LoadXml(xml);

            xtw.Formatting = Formatting.Indented;
            // WriteContentTo emits the document's children, so any XML declaration present in the
            // input is written as well.
            doc.WriteContentTo(xtw);
            
            xtw.Flush();
            ms.Flush();

            // The stream must be rewound after writing, or the reader would start at the end and
            // return an empty string.
            ms.Position = 0;
         
            StreamReader sr = new StreamReader(ms);
            String xmlFormattedString = sr.ReadToEnd();
            
            ms.Close();
            xtw.Close();

            return xmlFormattedString;
        }

        /// <summary>
        /// Expects control to contain a child named painelTelas; screens and buttons are looked up
        /// by name through ControleServico.Servico.
        /// </summary>
        public void SalvarConfiguracoes(Control control, ConfiguracaoDeInstalacaoComunicacao configuracao)
        {
            ControleServico onibus = ControleServico.Servico;
            string mensagem = string.Empty;
            string caminhoArquivoConfigSAJ = string.Empty;

            if (string.IsNullOrEmpty(configuracao.CaminhoPC))
            {
                // Errors are collected rather than returned early, so the user sees every missing
                // or invalid field in a single message.
                mensagem += "- Caminho do PC deve ser informado. \n\r";
            }
            else
            {
                DirectoryInfo diretorio = new DirectoryInfo(configuracao.CaminhoPC);
                if (diretorio.Exists)
                {
                    // caminhoArquivoConfigSAJ is only set on this branch; if any validation fails,
                    // the empty path is never used because the write below is skipped.
                    caminhoArquivoConfigSAJ = Path.Combine(diretorio.FullName, "IntegracaoSAJ\\IntegracaoSAJ.exe.config");

                    if (!File.Exists(caminhoArquivoConfigSAJ))
                    {
                        mensagem += "- Caminho do PC inválido ou inexistente. \n\r";
                    }
                }
                else
                {
                    mensagem += "- Caminho do PC inválido ou inexistente. \n\r";
                }
            }

            if (string.IsNullOrEmpty(configuracao.CaminhoBanco))
            {
                mensagem += "- Caminho do banco deve ser informado. \n\r";
            }

            if (string.IsNullOrEmpty(configuracao.NomeBanco))
            {
                mensagem += "- Nome do banco deve ser informado. \n\r";
            }

            if (string.IsNullOrEmpty(configuracao.UsuarioBanco))
            {
                mensagem += "- Usuário do banco deve ser informado. \n\r";
            }

            if (string.IsNullOrEmpty(configuracao.SenhaBanco))
            {
                mensagem += "- Senha do banco deve ser informada. \n\r";
            }

            if (string.IsNullOrEmpty(mensagem))
            {
                // Writes both config files and the environment variable before any screen changes,
                // so the install worker started below reads the updated CaminhoPC.
                AtribuirValoresAppConfigIntegracao(caminhoArquivoConfigSAJ, configuracao);

                control.Controls["painelTelas"].Controls.Remove(onibus.BuscarTela("Configurador"));

                // The button caption decides the mode: "Salvar" means configuration only, so the
                // installation is not started and the button becomes "Fechar".
                if (onibus.BuscarBotao("btContinuar").Text == "Salvar")
                {
                    onibus.BuscarBotao("btVoltar").Enabled = true;
                    onibus.BuscarBotao("btContinuar").Enabled = true;
                    onibus.BuscarBotao("btCancelar").Enabled = false;
                    control.Controls["painelTelas"].Controls.Add(onibus.BuscarTela("ConfiguracaoConcluida"));
                    onibus.BuscarBotao("btContinuar").Text = "Fechar";
                }
                else
                {
                    onibus.BuscarBotao("btVoltar").Enabled = false;
                    onibus.BuscarBotao("btContinuar").Enabled = false;
                    onibus.BuscarBotao("btCancelar").Enabled = false;
                    control.Controls["painelTelas"].Controls.Add(onibus.BuscarTela("Instalando"));
                    // The panel reference is stored before the worker starts, ahead of the
                    // worker's run.
                    onibus.PainelTelas = (Panel)control.Controls["painelTelas"];

                    ((Instalando)ControleServico.Servico.BuscarTela("Instalando")).bgWorkerInstalacao.RunWorkerAsync();
                }
            }
            else
            {
                // The configuration files are left untouched when validation fails.
                onibus.ApresentarErroConfiguracao(mensagem);
            }
        }

        /// <summary>
        /// All failures are caught, stored in ControleServico.Servico.Erro and flagged through
        /// InstalacaoCancelada instead of being rethrown to the worker.
        /// </summary>
        public void Instalar(ConfiguracaoDeInstalacaoComunicacao comunicacao, BackgroundWorker worker)
        {
            try
            {
                #region Instalações

                // Starts at 50 and advances 1 per step, so this phase reports 50 to 53 when the
                // processor directory exists, or 50 and 51 when it does not.
                InstalaProcessadorIntegracao(comunicacao, worker, 50, 1);                

                #endregion

                #region Registra instalação

                // CreateSubKey opens the key if it already exists; no values are written, and the
                // key is closed at once.
                RegistryKey key = Registry.LocalMachine.CreateSubKey(comunicacao.CaminhoRegistro);
                key.Close();

                #endregion

                #region Termina instalação

                // Reached only if the service step and registry key creation did not throw.
                worker.ReportProgress(100, "Instalação concluída!");
                ControleServico.Servico.InstalacaoCancelada = false;
                Thread.Sleep(1500);

                #endregion


            }
            catch (Exception erro)
            {
                // Any exception from an earlier step lands here, so later steps such as the
                // registry key are skipped.
                ControleServico.Servico.InstalacaoCancelada = true;
                ControleServico.Servico.Erro = erro;
            }
        }

        /// <summary>
        /// Same error handling as Instalar: failures are stored rather than rethrown.
        /// </summary>
        public void Desinstalar(ConfiguracaoDeInstalacaoComunicacao comunicacao, BackgroundWorker worker)
        {
            try
            {
                #region Desinstalações

                // Reports 50 to 53 only when the processor directory exists; otherwise nothing is
                // reported before the registry step.
                DesinstalaProcessadorIntegracao(comunicacao, worker, 50, 1);

                #endregion

                #region Apaga o registro da instalação

                ApagaRegistroDesinstalacao(comunicacao, worker);

                #endregion


            }
            catch (Exception erro)
            {
                ControleServico.Servico.InstalacaoCancelada = true;
                ControleServico.Servico.Erro = erro;
            }
        }

        /// <summary>
        /// The comunicacao argument is not read; the service path comes from the machine CaminhoPC
        /// variable.
        /// </summary>
        public void InstalaProcessadorIntegracao(ConfiguracaoDeInstalacaoComunicacao comunicacao, BackgroundWorker worker, int porcentagemPorMetodo, int aumentoFixo)
        {
            string nomeServico = "Processador PC Integração SAJ";
            string descricaoServico = "Processador Integracao SAJ - Consulta ciencia intimacao";

            // If the variable is unset, the null concatenates as an empty string, leaving a path
            // that starts at the current drive's root.
            string caminhoPC = System.Environment.GetEnvironmentVariable("CaminhoPC", System.EnvironmentVariableTarget.Machine) + "\\IntegracaoSAJ\\IntegracaoSAJ.Processador";


            // The ref advance is local to this call because porcentagemPorMetodo arrives by value,
            // so the caller's counter is unchanged.
            AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, String.Format("Instalando {0}", nomeServico), aumentoFixo);
            // With no processor directory, the service step is skipped, yet the completion message
            // below is still reported.
            if (Directory.Exists(caminhoPC))
            {                                
                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, "Criando diretório Processador Integração SAJ", aumentoFixo);

                StringBuilder bat = new StringBuilder();

                // sc requires a space after each "=" in options, as in "binPath= ", and the
                // description string is passed as the DisplayName.
                bat.AppendLine(String.Format("sc create {0} binPath= \"{1}\\IntegracaoSAJ.Processador.exe\" DisplayName= \"{2}\" start= auto",
                                             NomeServicoProcessadorIntegracao,
                                             caminhoPC,
                                             descricaoServico));
                bat.AppendLine(String.Format("sc start {0}", NomeServicoProcessadorIntegracao));
                
                // The batch file is written inside the processor directory, so that directory must
                // be writable.
                string batPath = String.Format("{0}\\instalar.bat", caminhoPC);
                File.WriteAllText(batPath, bat.ToString());

                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, "Registrando o serviço", aumentoFixo);
                Process processo = new Process();
                processo.StartInfo.FileName = batPath;
                // Polls HasExited in a loop until the batch finishes, so the service is created
                // and started before the file is deleted.
                processo.Start();
                do
                {
                } while (!processo.HasExited);
                processo.Close();

                File.Delete(batPath);
            }

            // Reported whether or not the service was actually registered.
            AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, String.Format("Instalação {0} concluída!", nomeServico), aumentoFixo);
        }

        public void DesinstalaProcessadorIntegracao(ConfiguracaoDeInstalacaoComunicacao comunicacao, BackgroundWorker worker, int porcentagemPorMetodo, int aumentoFixo)
        {
            string nomeServico = "Processador Integração Produção";

            string caminhoPC = System.Environment.GetEnvironmentVariable("CaminhoPC", System.EnvironmentVariableTarget.Machine) + "\\IntegracaoSAJ\\IntegracaoSAJ.Processador";

            // All progress reports in this method sit inside this check, so a missing directory
            // produces no messages at all.
            if (Directory.Exists(caminhoPC))
            {
                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, String.Format("Desinstalando {0}", nomeServico), aumentoFixo);

                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, "Parando serviço", aumentoFixo);

                StringBuilder bat = new StringBuilder();

                // Stops the service before deleting it, in one batch run so that both commands
                // execute in order.
                bat.AppendLine(String.Format("sc stop {0}", NomeServicoProcessadorIntegracao));
                bat.AppendLine(String.Format("sc delete {0}", NomeServicoProcessadorIntegracao));

                // Uses a different file name from the install batch, and it is left in place after
                // running.
                string batPath = String.Format("{0}\\excluir.bat", caminhoPC);
                File.WriteAllText(batPath, bat.ToString());

                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, "Excluindo serviço", aumentoFixo);
                Process processo = new Process();
                processo.StartInfo.FileName = batPath;
                processo.Start();
                do
                {

                } while (!processo.HasExited);
                processo.Close();

                // porcentagemPorMetodo is a by-value copy, so the advances made here do not reach
                // Desinstalar.
                AlteraBarraDeProgresso(worker, ref porcentagemPorMetodo, String.Format("Desinstalação {0} concluída!", nomeServico), aumentoFixo);
            }
        }

    }
}
