/*
 * Loads the stored configuration into the controls on Load and, on Salvar, writes every field back
 * through Configuracao, with the ignore list held in _ignorados rather than in a control. The
 * radio buttons and the authentication checkbox turn their credential fields on and off. The form
 * can also make desktop shortcuts that start this executable with a target program as argument,
 * and it creates or removes the scheduled Execucao task through Agendamento. It can clear
 * installer dates and start a synchronization, and it reports results in a banner that timMensagem
 * hides again.
 */
using System;
using System.Text;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;

namespace Torravo.Susinc {
    internal partial class FrmConfiguracao : Form {
        #region Construtor
        public FrmConfiguracao() {
            InitializeComponent();
        }
        #endregion

        #region Privados
        /// <summary>
        /// Semicolon-separated list of files to ignore. It is filled from cfg.Ignorar in Load,
        /// rewritten by the list editor, and persisted only when Salvar runs.
        /// </summary>
        private string _ignorados;

        /// <summary>
        /// Enables the administrator user and password fields only for Admin. Each radio's handler
        /// passes its own mode, whether its event came from being checked or unchecked.
        /// </summary>
        private void ModoOperacaoChanged(ModoOperacao modo)
        {
            bool credenciais = (modo == ModoOperacao.Admin);
            lblUsuario.Enabled = credenciais;
            txtUsuario.Enabled = credenciais;
            lblSenha.Enabled = credenciais;
            txtSenha.Enabled = credenciais;
        }

        /// <summary>
        /// Loads the stored configuration first so that settings this form does not show keep their
        /// values, then overwrites the shown ones. Folder paths are trimmed; user names and
        /// passwords are stored exactly as typed.
        /// </summary>
        private void Salvar()
        {
            Util.SetSecurity();

            Configuracao cfg = Configuracao.Carregar();
            // The mode is Admin whenever optNormal is not checked, including when neither radio is
            // checked.
            cfg.Modo = optNormal.Checked ? ModoOperacao.Normal : ModoOperacao.Admin;
            cfg.Usuario = txtUsuario.Text;
            cfg.Senha = txtSenha.Text;
            cfg.PastaLocal = txtPastaLocal.Text.Trim();
            cfg.PastaServidor = txtPastaServidor.Text.Trim();
            cfg.PastaInstaladores = txtPastaInstaladores.Text.Trim();
            cfg.Autenticar = chkAutenticar.Checked;
            cfg.UsuarioServidor = txtUsuarioServidor.Text;
            cfg.SenhaServidor = txtSenhaServidor.Text;
            cfg.Ignorar = _ignorados;
            cfg.ExcluirAntigos = chkExcluirAntigos.Checked;
            cfg.Salvar();
            Mensagem("Configuração salva");
        }

        /// <summary>
        /// Shows the banner and starts the timer; timMensagem_Tick hides it after the 2000 ms
        /// interval set for the timer.
        /// </summary>
        private void Mensagem(string msg)
        {
            lblMensagem.Text = msg;
            lblMensagem.Visible = true;
            timMensagem.Start();
        }

        /// <summary>
        /// Runs on Load and after every schedule toggle, so the picker and button always match the
        /// scheduler. While an Execucao task exists, the picker shows its time and is locked, and
        /// the button switches to removal.
        /// </summary>
        private void ControlaCamposAgendamento() {
            Agendamento ag = Agendamento.Criar();
            bool agendado = ag.Existe(TipoAgendamento.Execucao);
            if (agendado) {
                dtpAgendamento.Value = ag.HoraAgendada(TipoAgendamento.Execucao);
            }
            dtpAgendamento.Enabled = !agendado;
            btnAgendamento.Text = agendado ? "Remover Agendamento" : "Agendar Atualização";
        }
        #endregion

        #region Eventos
        /// <summary>
        /// Setting the radio and checkbox values below raises their CheckedChanged handlers, so the
        /// credential fields end up enabled to match the loaded values. chkAutenticar starts
        /// unchecked, so a false Autenticar raises no event, and the server fields stay disabled as
        /// they were created.
        /// </summary>
        private void FrmConfiguracao_Load(object sender, EventArgs e) {
            this.Text += " " + Application.ProductVersion;
            Configuracao cfg = Configuracao.Carregar(true);
            optNormal.Checked = cfg.Modo == ModoOperacao.Normal;
            optCredenciais.Checked = (cfg.Modo == ModoOperacao.Admin);
            txtUsuario.Text = cfg.Usuario;
            txtSenha.Text = cfg.Senha;
            txtPastaLocal.Text = cfg.PastaLocal;
            txtPastaServidor.Text = cfg.PastaServidor;
            txtPastaInstaladores.Text = cfg.PastaInstaladores;
            chkAutenticar.Checked = cfg.Autenticar;
            txtUsuarioServidor.Text = cfg.UsuarioServidor;
            txtSenhaServidor.Text = cfg.SenhaServidor;
            _ignorados = cfg.Ignorar;
            chkExcluirAntigos.Checked = cfg.ExcluirAntigos;
            ControlaCamposAgendamento();
        }

        /// <summary>
        /// Both text fields must be non-blank and the executable must exist before a shortcut is
        /// written. Each failure shows a message, focuses the field and returns.
        /// </summary>
        private void btnGerar_Click(object sender, EventArgs e) {
            if (string.IsNullOrWhiteSpace(txtTitulo.Text)) {
                MessageBox.Show("Informe o titulo do atalho", "Erro", 
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                txtTitulo.Focus();
                return;
            }
            if (string.IsNullOrWhiteSpace(txtExecutavel.Text)) {
                MessageBox.Show("Informe o nome do executável.", "Erro", 
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                txtExecutavel.Focus();
                return;
            }
            string exe = txtExecutavel.Text;
            // The extension check ignores case, and ".exe" is added when missing. For example
            // "C:\TORRAVO\XX\XX" becomes "C:\TORRAVO\XX\XX.exe" before the existence check.
            if (!exe.EndsWith(".exe", true, System.Globalization.CultureInfo.CurrentCulture)) {
                exe += ".exe";
            }
            if (!File.Exists(exe)) {
                MessageBox.Show("Executável não encontrado", "Erro", 
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                txtExecutavel.SelectAll();
                txtExecutavel.Focus();
                return;
            }
            // Creates the shell object (IWshRuntimeLibrary, as Program.CriaAtalho does) and uses it
            // late-bound through dynamic. CreateShortcut and Save are resolved only at run time.
            dynamic shell = new IWshRuntimeLibrary.WshShell();
            try {
                // With title "TORRAVO XX" the shortcut is written as "<Desktop>\TORRAVO XX.lnk",
                // replacing any file of that name.
                dynamic shortcut = shell.CreateShortcut(
                    string.Format("{0}\\{1}.lnk", Environment.GetFolderPath(Environment.SpecialFolder.Desktop), 
                    txtTitulo.Text));
                try {
                    // The shortcut starts this program, not the target. The target's quoted path
                    // is its argument, its first icon (index 0) is the shortcut icon, and the
                    // working directory is this program's folder.
                    shortcut.TargetPath = Application.ExecutablePath;
                    shortcut.IconLocation = string.Format("{0}, 0", Path.GetFullPath(exe));
                    shortcut.Arguments = string.Format("\"{0}\"", exe);
                    shortcut.WorkingDirectory = Path.GetDirectoryName(Application.ExecutablePath);
                    shortcut.Save();
                }
                finally {
                    // Releases the COM shortcut even if Save throws, before the shell itself is
                    // released in the outer finally.
                    if (System.Runtime.InteropServices.Marshal.IsComObject(shortcut)) System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shortcut);
                }
            }
            finally {
                if (System.Runtime.InteropServices.Marshal.IsComObject(shell)) System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shell);
            }
            // If anything above throws, the exception propagates and the fields are left as they
            // were; they are cleared only on success.
            MessageBox.Show("Criado com sucesso", "Informação", MessageBoxButtons.OK, MessageBoxIcon.Information);
            txtTitulo.Text = string.Empty;
            txtExecutavel.Text = string.Empty;
            txtTitulo.Focus();
        }

        private void optNormal_CheckedChanged(object sender, EventArgs e) {
            ModoOperacaoChanged(ModoOperacao.Normal);
        }

        private void optCredenciais_CheckedChanged(object sender, EventArgs e) {
            ModoOperacaoChanged(ModoOperacao.Admin);
        }

        private void btnFechar_Click(object sender, EventArgs e) {
            this.Close();
        }

        private void btnPastaLocal_Click(object sender, EventArgs e)
        {
            // The three folder buttons share dlgPasta, so each browse starts at the last selected
            // path. Cancel leaves the text unchanged.
            if (dlgPasta.ShowDialog() == DialogResult.OK)
            {
                txtPastaLocal.Text = dlgPasta.SelectedPath;
            }
        }

        private void btnPastaServidor_Click(object sender, EventArgs e)
        {
            if (dlgPasta.ShowDialog() == DialogResult.OK)
            {
                txtPastaServidor.Text = dlgPasta.SelectedPath;
            }
        }

        private void btnPastaInstaladores_Click(object sender, EventArgs e)
        {
            if (dlgPasta.ShowDialog() == DialogResult.OK)
            {
                txtPastaInstaladores.Text = dlgPasta.SelectedPath;
            }
        }

        private void btnExecutavel_Click(object sender, EventArgs e)
        {
            // Clearing FileName keeps the dialog from proposing the designer default
            // "openFileDialog1".
            dlgArquivo.FileName = string.Empty;
            dlgArquivo.Filter = "Executáveis (.exe)|*.exe";
            if (dlgArquivo.ShowDialog() == DialogResult.OK)
            {
                txtExecutavel.Text = dlgArquivo.FileName;
            }
        }

        private void btnAjuda_Click(object sender, EventArgs e)
        {
            // The help uses the assembly's actual file name, so the listed commands still match if
            // the executable is renamed.
            string exe = Path.GetFileName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            StringBuilder msg = new StringBuilder();
            msg.AppendLine("Criar um atalho no desktop:");
            msg.AppendLine(exe + " /atalho /exe:\"<caminho do executável>\" /titulo:\"<título do atalho>\"");
            msg.AppendLine();
            msg.AppendLine("Aplicar uma configuração na estação:");
            msg.AppendLine(exe + " /configura <opções>");
            msg.AppendLine("opções:");
            msg.AppendLine("     /modo:[normal|admin]");
            msg.AppendLine("     /autenticar:[true|false]");
            msg.AppendLine("     /usuario:<nome do usuário administrador>");
            msg.AppendLine("     /senha:<senha do usuário administrador>");
            msg.AppendLine("     /senhax:<senha criptografada do usuário adminisrador>");
            msg.AppendLine("     /pastalocal:\"<caminho da pasta local>\"");
            msg.AppendLine("     /pastaservidor:\"<caminho da pasta no servidor>\"");
            msg.AppendLine("     /pastainstaladores:\"<caminho da pasta dos instaladores>\"");
            msg.AppendLine("     /usuarioservidor:<nome do usuário do compartilhamento>");
            msg.AppendLine("     /senhaservidor:<senha do usuário do compartilhamento>");
            msg.AppendLine("     /senhaservidorx:<senha criptografada do usuário do compartilhamento>");
            msg.AppendLine("     /ignorar:\"arquivo1.ini;arquivo2.txt;arquivo3.exe\"");
            msg.AppendLine("     /agendar:<hora>:<minuto>,dom,seg,ter,qua,qui,sex,sab");
            msg.AppendLine();
            msg.AppendLine("Forçar execução dos instaladores na próxima sincronia:");
            msg.AppendLine(exe + " /forca");
            MessageBox.Show(msg.ToString(), "Ajuda do Atualizador do TORRAVO");
        }

        private void btnForca_Click(object sender, EventArgs e)
        {
            // Resets every stored installer's date to DateTime.MinValue and saves the list. The
            // banner reports this as the installers running at the next synchronization.
            Instaladores inst = Instaladores.Carregar();
            foreach (Instalador instalador in inst.Lista.Values)
            {
                instalador.Data = DateTime.MinValue;
            }
            inst.Salvar();
            Mensagem("Instaladores serão executados na próxima sincronia");
        }

        private void btnSalvar_Click(object sender, EventArgs e)
        {
            Salvar();
        }

        private void btnSincronizar_Click(object sender, EventArgs e)
        {
            // Under a debugger the synchronization runs in this process so that it can be stepped
            // through. Otherwise a new instance is started with "/nulo", the same argument the
            // scheduled task uses, and it is not awaited.
            if (Debugger.IsAttached) {
                Sincronizacao.Sincroniza();
            }
            else {
                Process.Start(Application.ExecutablePath, "/nulo");
            }
        }

        private void btnLog_Click(object sender, EventArgs e)
        {
            if (File.Exists(Log.FileName))
            {
                // Mono 6.8 fails Process.Start of a document with "Access denied" before it tries xdg-open:
                // there the log is handed to xdg-open itself, with the path's backslashes
                // as MONO_IOMAP reads them.
                if (Environment.OSVersion.Platform == PlatformID.Unix)
                    Process.Start("xdg-open", "\"" + Log.FileName.Replace('\\', '/') + "\"");
                else
                    Process.Start(Log.FileName);
            }
        }

        private void chkAutenticar_CheckedChanged(object sender, EventArgs e)
        {
            // The server credential fields are enabled only when the box is both checked and
            // enabled.
            bool autenticar = chkAutenticar.Checked && chkAutenticar.Enabled;
            lblUsuarioServidor.Enabled = autenticar;
            txtUsuarioServidor.Enabled = autenticar;
            lblSenhaServidor.Enabled = autenticar;
            txtSenhaServidor.Enabled = autenticar;
        }

        private void btnListaIgnorados_Click(object sender, EventArgs e)
        {
            // Converts between the stored and edited forms. For example, "a.ini;b.txt" becomes two
            // lines for FrmIgnorar, and the edited lines are joined back with ";".
            string texto = _ignorados.Replace(";", Environment.NewLine);
            FrmIgnorar frmIgnorar = new FrmIgnorar();
            texto = frmIgnorar.Editar(texto);
            _ignorados = texto.Replace(Environment.NewLine, ";");
        }

        private void timMensagem_Tick(object sender, EventArgs e)
        {
            // Stopping here makes the timer fire once per Mensagem call.
            timMensagem.Stop();
            lblMensagem.Visible = false;
        }

        private void btnConfigDownload_Click(object sender, EventArgs e)
        {
            FrmDownload frmDownload = new FrmDownload();
            // Opened modeless with this form as owner, so the configuration window stays usable.
            frmDownload.Show(this);
        }

        /// <summary>
        /// Toggles the schedule. With no Execucao task it creates one that runs this assembly with
        /// "/nulo" at the picker's time on the checked days; otherwise it removes the task. It then
        /// refreshes the controls either way.
        /// </summary>
        private void btnAgendamento_Click(object sender, EventArgs e) {
            Agendamento ag = Agendamento.Criar();
            if (!ag.Existe(TipoAgendamento.Execucao)) {
                ag.Agendar(
                    TipoAgendamento.Execucao,
                    System.Reflection.Assembly.GetExecutingAssembly().Location + " /nulo",
                    dtpAgendamento.Value
                    , chkDOM.Checked
                    , chkSEG.Checked
                    , chkTER.Checked
                    , chkQUA.Checked
                    , chkQUI.Checked
                    , chkSEX.Checked
                    , chkSAB.Checked
                    );
                Mensagem("Agendamento criado para às " + dtpAgendamento.Value.ToShortTimeString() +
                    " nos dias selecionados.");
            }
            else {
                ag.Desagendar(TipoAgendamento.Execucao);
                Mensagem("Agendamento removido");
            }
            ControlaCamposAgendamento();
        }

        #endregion
    }
}
