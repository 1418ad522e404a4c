/*
 * Launches external programs and raises Finished when each run ends. AbreSistema starts a program
 * on the caller's thread and signals right after it starts. Instala runs Executa on a new thread
 * with "/S" and signals only after the installer exits. RunAs starts a program on its own thread,
 * optionally under another account, and waits for it to exit. Executa reads the shared fields _exe
 * and _ehInstalador, so a later AbreSistema or Instala call that runs before a started thread
 * reads them replaces the values that thread uses.
 */
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;
using System.Security;
using System.ComponentModel;
using System;

namespace Torravo.Susinc
{
    class Executor
    {
        /// <summary>
        /// Comando a ser executado
        /// </summary>
        private string _exe;
        /// <summary>
        /// Indica se o processo a ser executado é uma instalação(necessário aguardar).
        /// </summary>
        private bool _ehInstalador;

        /// <summary>
        /// Raised on the thread that did the work, after success or a failed start. For Instala and
        /// RunAs this is a background thread.
        /// </summary>
        public event EventHandler Finished;

        public void AbreSistema(string executavel)
        {
            _exe = executavel;
            _ehInstalador = false;
            Executa();
        }

        public void Instala(string instalador)
        {
            _exe = instalador;
            _ehInstalador = true;
            // The caller returns at once while Executa waits on the installer in the background.
            System.Threading.Thread thread = new System.Threading.Thread(Executa);
            thread.Start();
        }

        private void Executa()
        {
            string args = string.Empty;
            if (_ehInstalador)
                args = "/S"; //"Silent" - Parametro para que instalação rode aouto executável
            Process proc = new Process
            {
                StartInfo = new ProcessStartInfo
                {
                    FileName = _exe,
                    Arguments = args,
                    CreateNoWindow = true,
                    ErrorDialog = false,
                    UseShellExecute = true
                }
            };
            try
            {
                proc.Start();
            }
            catch (Win32Exception ex)
            {
                MessageBox.Show(
                    string.Format("Não foi possível executar o arquivo: \"{0}\"\r\nMensagem: {1}", _exe, ex.Message),
                    "Erro ao executar", MessageBoxButtons.OK, MessageBoxIcon.Error);
                Log.Print(ex.Message);
                // The process is disposed before Finished is raised, so listeners still learn that
                // the run ended after a start failure.
                proc.Dispose();
                OnFinished();
                return;
            }

            // Only installers are awaited. A plain program keeps running and Finished fires right
            // after it starts.
            if (_ehInstalador)
            {
                proc.WaitForExit();
            }

            proc.Dispose();
            OnFinished();
        }

        private void OnFinished()
        {
            if (Finished != null)
            {
                Finished(this, EventArgs.Empty);
            }
        }

        private static SecureString MakeSecureString(string text)
        {
            SecureString secure = new SecureString();
            foreach (char c in text)
            {
                secure.AppendChar(c);
            }
            return secure;
        }

        public void RunAs(string path, string args, string username, string password)
        {
            System.Threading.Thread thread = new System.Threading.Thread(() =>
            {
                string user = username;
                string domain = "";
                int pos = username.IndexOf('\\');
                if (pos > -1)
                {
                    domain = username.Substring(0, pos);
                    user = username.Substring(pos + 1);
                }
                ProcessStartInfo info = new ProcessStartInfo(path, args);
                // Passing credentials requires UseShellExecute to be false. An empty user leaves
                // the defaults and runs under the current account.
                if (!string.IsNullOrEmpty(user))
                {
                    info.UseShellExecute = false;
                    info.UserName = user;
                    info.Password = MakeSecureString(password);
                    if (!string.IsNullOrEmpty(domain))
                    {
                        info.Domain = domain;
                    }
                    info.WorkingDirectory = Path.GetDirectoryName(path);
                }

                try
                {
                    // Blocks this thread until the program exits, and the using block disposes the
                    // process afterwards.
                    using (Process p = Process.Start(info)) p.WaitForExit();
                }
                catch (Exception ex)
                {
                    MessageBox.Show(
                        string.Format("Não foi possível executar o arquivo: \"{0}\"\r\nMensagem: {1}", path, ex.Message),
                        "Erro ao executar", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    Log.Print(ex.Message);
                    OnFinished();
                    return;
                }
                OnFinished();
            });
            thread.Start();
        }
    }
}
