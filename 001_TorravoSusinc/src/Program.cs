/*
 * Program entry point. With no arguments it opens the configuration window. Otherwise the first
 * argument chooses an action: transfer, sync, configure, create a shortcut or force. Any other
 * value is taken as a system executable to launch. That launch path holds a named mutex, first
 * relaunches itself from the temp folder when it is running from the standard local folder, then
 * runs a sync in a child process behind a loading form, and finally opens the system. Exceptions
 * that escape any action are written to the log rather than shown.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Diagnostics;
using System.Reflection;
using System.Threading;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Runtime.InteropServices;

namespace Torravo.Susinc
{
    static class Program
    {
        /// <summary>
        /// A named mutex is visible to other processes. It is held only around the launch path in
        /// ProcessarArgumentos.
        /// </summary>
        static Mutex s_mutex = new Mutex(false, "SUSINC{5DCF517B-B10B-4F98-8E67-DB165A728039}");

        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            try
            {
                if (args.Length == 0)
                {
                    AbrirJanelaConfiguracao();
                }
                else
                {
                    // Start and end are both logged with args[0]. A missing "Finalizado" line
                    // means the run ended in the catch below.
                    Log.Print("Executando: {0}", args[0]);
                    ProcessarArgumentos(args);
                    Log.Print("Finalizado: {0}", args[0]);
                }
            }
            catch (Exception ex)
            {
                // Only the first inner exception is logged. Any deeper chain is dropped.
                Log.Print("Erro de execução\r\nMensagem: {0}\r\nStackTrace:\r\n{1}", ex.Message, ex.StackTrace);
                var exi = ex.InnerException;
                if (exi != null)
                {
                    Log.Print("InnerException\r\nMensagem: {0}\r\nStackTrace:\r\n{1}", exi.Message, exi.StackTrace);
                }
            }
        }

        /// <summary>
        /// Returns true when the current process should go on with the launch. Returns false after
        /// starting a copy of itself from the temp folder, in which case this process should stop.
        /// </summary>
        private static bool ExecutandoPeloTemp(string[] args)
        {
            // Se tiver com debugado anexado deixa rodar
            if (Debugger.IsAttached)
            {
                return true;
            }
            var exePath = Assembly.GetExecutingAssembly().Location;
            // Se não estiver executando em pasta local, deixa rodar.
            // Isso permite que o susinc execute na rede mesmo sendo bloqueado.
            if (!Util.LocalPadrao(exePath))
            {
                return true;
            }
            var nameExe = Path.GetFileName(exePath);
            var path = Path.GetDirectoryName(exePath);
            var tempDir = Util.GetTempPath();
            var tempPath = Path.Combine(tempDir, nameExe);

            // Once the process has been relaunched from temp, this check returns true and prevents
            // a second relaunch.
            if (String.Equals(path, tempDir, StringComparison.OrdinalIgnoreCase))
            {
                return true;
            }

            try
            {
                // Overwriting refreshes an older temp copy. If the copy fails, the start below
                // still targets whatever copy is already in temp.
                File.Copy(exePath, tempPath, true);
            }
            catch
            {
                Log.Print("Não foi possível copiar o atualizador.");
            }

            // Each argument is quoted and joined with spaces, so a value containing spaces stays
            // whole on relaunch.
            Process.Start(tempPath, string.Join(" ", args.Select(a => "\"" + a + "\"")));

            return false;
        }

        private static void AbrirJanelaConfiguracao()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FrmConfiguracao());
        }

        private static void ProcessarArgumentos(string[] args)
        {
            bool naoTransferirSistema = false;
            // Only args[0] selects the action. For example, "/c /modo:admin" runs Configura, which
            // then scans every argument, args[0] included.
            switch (args[0])
            {
                case "/t":
                case "/transfere":
                    TransfereArquivos();
                    break;
                case "/s":
                case "/sincroniza":
                    Sincroniza();
                    break;
                case "/c":
                case "/configura":
                    Configura(args);
                    break;
                case "/a":
                case "/atalho":
                    CriaAtalho(args);
                    break;
                case "/f":
                case "/forca":
                    Forca();
                    break;
                case "/n":
                case "/nulo":
                case "/null":
                    // Falls through to the launch path, so the sync still runs but ChamaSistema is
                    // skipped.
                    naoTransferirSistema = true;
                    goto default;
                default:
                    // A zero timeout returns at once. If another process holds the mutex, this run
                    // does nothing and ends.
                    if (s_mutex.WaitOne(TimeSpan.Zero, true))
                    {
                        if (!ExecutandoPeloTemp(args))
                        {
                            // The mutex is released here so the temp copy can take it.
                            s_mutex.ReleaseMutex();
                            return;
                        }

                        Application.EnableVisualStyles();
                        Application.SetCompatibleTextRenderingDefault(false);

                        // Sempre executa primeiro.
                        ChamaSincroniza();

                        // Deve fazer isso antes do susinc ser executado novamente.
                        if (!naoTransferirSistema)
                        {
                            // Receives args[0] itself, for example "app", which ChamaSistema turns
                            // into "app.exe".
                            ChamaSistema(args[0]);
                        }
                        s_mutex.ReleaseMutex();
                    }
                    break;
            }
        }

        private static void TransfereArquivos()
        {
            var conf = Configuracao.Carregar();
            DownloadArquivos.Iniciar(conf, null);
        }

        private static void Sincroniza()
        {
            // A false result means the sync reported problems, and the user is pointed to the log.
            if (!Sincronizacao.Sincroniza())
            {
                MessageBox.Show("Houveram problemas na sincronização dos arquivos do TORRAVO. Por favor entre em contato com o administrador do servidor de aplicação para avaliar a situação. Consulte o arquivo de LOG para maiores informações.", 
                    "Mensagem de advertência", 
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);
            }
        }

        private static void Configura(string[] args)
        {
            Util.SetSecurity();

            var conf = Configuracao.Carregar();
            // Later duplicates win because each match simply overwrites the field. A /modo value
            // other than "normal" or "admin" leaves Modo unchanged.
            foreach (var arg in args)
            {
                if (arg.StartsWith("/modo:"))
                {
                    var val = GetArgumentValue(arg);
                    if (val == "normal")
                    {
                        conf.Modo = ModoOperacao.Normal;
                    }
                    else if (val == "admin")
                    {
                        conf.Modo = ModoOperacao.Admin;
                    }
                }
                else if (arg.StartsWith("/usuario:"))
                {
                    conf.Usuario = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/senha:"))
                {
                    conf.Senha = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/senhax:"))
                {
                    conf.SenhaX = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/pastalocal:"))
                {
                    conf.PastaLocal = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/pastaservidor:"))
                {
                    conf.PastaServidor = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/pastainstaladores:"))
                {
                    conf.PastaInstaladores = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/autenticar:"))
                {
                    // bool.Parse accepts only "true" or "false", in any case. Any other text
                    // throws before conf.Salvar, so none of this run's settings are saved.
                    conf.Autenticar = bool.Parse(GetArgumentValue(arg));
                }
                else if (arg.StartsWith("/usuarioservidor:"))
                {
                    conf.UsuarioServidor = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/senhaservidor:"))
                {
                    conf.SenhaServidor = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/senhaservidorx:"))
                {
                    conf.SenhaServidorX = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/ignorar:"))
                {
                    conf.Ignorar = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/agendar:"))
                {
                    // Scheduling takes effect immediately and does not depend on conf.Salvar.
                    Agendar(GetArgumentValue(arg));
                }
            }

            conf.Salvar();
            // Only SenhaX is masked in the log. Senha and the server passwords are not logged at
            // all.
            Log.Print("    Modo: {0}, Autenticar: {1}, Usuario: {2}, SenhaX: {3}, PastaLocal: {4}, PastaServidor: {5}", 
                conf.Modo, conf.Autenticar, conf.Usuario, String.IsNullOrEmpty(conf.SenhaX) ? "" : "****", conf.PastaLocal, conf.PastaServidor);
        }

        private static void CriaAtalho(string[] args)
        {
            string exe = "";
            string titulo = "";
            bool nulo = false;
            // Order matters. An /exe: that appears after /n replaces exe, but nulo stays true.
            foreach (var arg in args)
            {
                if (arg.StartsWith("/exe:"))
                {
                    exe = GetArgumentValue(arg);
                }
                else if (arg.StartsWith("/titulo:"))
                {
                    titulo = GetArgumentValue(arg);
                }
                else if (arg == "/n" || arg == "/nulo" || arg == "/null")
                {
                    nulo = true;
                    exe = Assembly.GetExecutingAssembly().Location;
                }
            }

            // Valida os argumentos
            if (String.IsNullOrEmpty(exe))
                return;
            if (String.IsNullOrEmpty(titulo))
                return;
            if (!File.Exists(exe))
                return;

            // Comseção a declarar variáveis necessárias para criar o atalho
            IWshRuntimeLibrary.WshShell shell = new IWshRuntimeLibrary.WshShell();
            try
            {
                // The shortcut is placed on the current user's desktop and named after titulo.
                dynamic lnk = shell.CreateShortcut(String.Format("{0}\\{1}.lnk", Environment.GetFolderPath(Environment.SpecialFolder.Desktop), titulo));
                try
                {
                    // The shortcut always targets this program. The chosen exe supplies only the
                    // icon and, unless nulo is set, is passed as a quoted argument, so a click
                    // reaches Main's launch path with args[0] set to that path.
                    lnk.TargetPath = Application.ExecutablePath;
                    lnk.IconLocation = String.Format("{0}, 0", Path.GetFullPath(exe));
                    lnk.Arguments = nulo ? "/nulo" : String.Format("\"{0}\"", exe);
                    lnk.WorkingDirectory = Path.GetDirectoryName(Application.ExecutablePath);
                    lnk.Save();
                }
                finally
                {
                    // COM objects are released inner first: the shortcut, then the shell.
                    if (Marshal.IsComObject(lnk)) Marshal.FinalReleaseComObject(lnk);
                }
            }
            finally
            {
                if (Marshal.IsComObject(shell)) Marshal.FinalReleaseComObject(shell);
            }
            Log.Print("    {0} - {1}", exe, titulo);
        }

        private static void Agendar(string valor)
        {
            if (String.IsNullOrEmpty(valor))
                return;
            var dom = false;
            var seg = false;
            var ter = false;
            var qua = false;
            var qui = false;
            var sex = false;
            var sab = false;
            // Expects an hour followed by optional day tokens. For example, "08:30,seg,sex" sets
            // hora to "08:30" and only seg and sex to true. A bare "08:30" enables all seven days,
            // and unknown tokens are ignored.
            var partes = valor.ToLower().Split(',');
            var hora = partes[0];
            if (partes.Length > 1)
            {
                for (int i = 1; i < partes.Length; i++)
                {
                    switch (partes[i])
                    {
                        case "dom": dom = true; break;
                        case "seg": seg = true; break;
                        case "ter": ter = true; break;
                        case "qua": qua = true; break;
                        case "qui": qui = true; break;
                        case "sex": sex = true; break;
                        case "sab": sab = true; break;
                    }
                }
            }
            else
            {
                dom = seg = ter = qua = qui = sex = sab = true;
            }

            var ag = Agendamento.Criar();
            DateTime dh;
            // When the hour does not parse, for example "/agendar:nao", the existing schedule is
            // removed instead.
            if (DateTime.TryParse(hora, out dh))
            {
                // Scheduled runs pass /nulo, so they sync without opening the system.
                ag.Agendar(TipoAgendamento.Execucao, Assembly.GetExecutingAssembly().Location + " /nulo", dh, dom, seg, ter, qua, qui, sex, sab);
            }
            else
            {
                ag.Desagendar(TipoAgendamento.Execucao);
            }
        }

        private static void Forca()
        {
            var instaladores = Instaladores.Carregar();
            foreach (var instalador in instaladores.Lista.Values)
            {
                // Sets every stored date to DateTime.MinValue, the same value the Instaladores
                // constructor seeds.
                instalador.Data = DateTime.MinValue;
            }
            instaladores.Salvar();
        }

        private static string GetArgumentValue(string arg)
        {
            // Returns everything after the first colon, so "/pastalocal:C:\dir" yields "C:\dir".
            // Without a colon, IndexOf gives -1, pos becomes 0, and the whole argument is
            // returned.
            int pos = arg.IndexOf(':') + 1;
            return arg.Substring(pos);
        }

        private static void ChamaSincroniza()
        {
            var conf = Configuracao.Carregar();
            var exe = Assembly.GetExecutingAssembly().Location;
            var exec = new Executor();
            var form = new FrmLoading();
            exec.Finished += (o, args) =>
            {
                // Invoke runs Close on the form's own thread, whichever thread raises Finished.
                form.Invoke(new MethodInvoker(form.Close));
            };

            // Admin mode runs the sync child as the configured user. Otherwise empty credentials
            // are passed.
            if (conf.Modo == ModoOperacao.Admin)
            {
                exec.RunAs(exe, "/sincroniza", conf.Usuario, conf.Senha);
            }
            else
            {
                exec.RunAs(exe, "/sincroniza", "", "");
            }

            // Runs a message loop that blocks until Finished closes the loading form, which is why
            // the sync always completes before the system is opened.
            Application.Run(form);
        }

        private static void ChamaSistema(string executavel)
        {
            // Appends ".exe" unless the name already ends with it, in any letter case.
            if (!executavel.EndsWith(".exe", StringComparison.OrdinalIgnoreCase))
            {
                executavel = executavel + ".exe";
            }
            var exec = new Executor();
            exec.AbreSistema(executavel);
        }
    }
}
