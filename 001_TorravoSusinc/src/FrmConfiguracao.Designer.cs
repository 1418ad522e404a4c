namespace Torravo.Susinc {
    partial class FrmConfiguracao {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmConfiguracao));
            this.txtExecutavel = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnGerar = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.txtTitulo = new System.Windows.Forms.TextBox();
            this.btnFechar = new System.Windows.Forms.Button();
            this.lblSenha = new System.Windows.Forms.Label();
            this.txtSenha = new System.Windows.Forms.TextBox();
            this.optCredenciais = new System.Windows.Forms.RadioButton();
            this.lblUsuario = new System.Windows.Forms.Label();
            this.txtUsuario = new System.Windows.Forms.TextBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.optNormal = new System.Windows.Forms.RadioButton();
            this.chkAutenticar = new System.Windows.Forms.CheckBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.btnExecutavel = new System.Windows.Forms.Button();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.btnListaIgnorados = new System.Windows.Forms.Button();
            this.label6 = new System.Windows.Forms.Label();
            this.txtPastaInstaladores = new System.Windows.Forms.TextBox();
            this.btnPastaInstaladores = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.lblSenhaServidor = new System.Windows.Forms.Label();
            this.txtSenhaServidor = new System.Windows.Forms.TextBox();
            this.txtUsuarioServidor = new System.Windows.Forms.TextBox();
            this.lblUsuarioServidor = new System.Windows.Forms.Label();
            this.txtPastaServidor = new System.Windows.Forms.TextBox();
            this.btnPastaServidor = new System.Windows.Forms.Button();
            this.label4 = new System.Windows.Forms.Label();
            this.txtPastaLocal = new System.Windows.Forms.TextBox();
            this.btnPastaLocal = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.dlgPasta = new System.Windows.Forms.FolderBrowserDialog();
            this.dlgArquivo = new System.Windows.Forms.OpenFileDialog();
            this.btnAjuda = new System.Windows.Forms.Button();
            this.ttpAjuda = new System.Windows.Forms.ToolTip(this.components);
            this.btnForca = new System.Windows.Forms.Button();
            this.btnLog = new System.Windows.Forms.Button();
            this.btnConfigDownload = new System.Windows.Forms.Button();
            this.btnSalvar = new System.Windows.Forms.Button();
            this.btnSincronizar = new System.Windows.Forms.Button();
            this.dtpAgendamento = new System.Windows.Forms.DateTimePicker();
            this.btnAgendamento = new System.Windows.Forms.Button();
            this.lblMensagem = new System.Windows.Forms.Label();
            this.timMensagem = new System.Windows.Forms.Timer(this.components);
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.label8 = new System.Windows.Forms.Label();
            this.chkSAB = new System.Windows.Forms.CheckBox();
            this.chkSEX = new System.Windows.Forms.CheckBox();
            this.chkQUI = new System.Windows.Forms.CheckBox();
            this.chkQUA = new System.Windows.Forms.CheckBox();
            this.chkTER = new System.Windows.Forms.CheckBox();
            this.chkSEG = new System.Windows.Forms.CheckBox();
            this.chkDOM = new System.Windows.Forms.CheckBox();
            this.label7 = new System.Windows.Forms.Label();
            this.chkExcluirAntigos = new System.Windows.Forms.CheckBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // txtExecutavel
            // 
            this.txtExecutavel.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtExecutavel.Location = new System.Drawing.Point(108, 54);
            this.txtExecutavel.Name = "txtExecutavel";
            this.txtExecutavel.Size = new System.Drawing.Size(428, 20);
            this.txtExecutavel.TabIndex = 3;
            this.txtExecutavel.Text = "C:\\TORRAVO\\XX\\XX.EXE";
            this.ttpAjuda.SetToolTip(this.txtExecutavel, "Caminho do arquivo que será executado após a autlização");
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 57);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(63, 13);
            this.label1.TabIndex = 2;
            this.label1.Text = "Executável:";
            // 
            // btnGerar
            // 
            this.btnGerar.Location = new System.Drawing.Point(108, 80);
            this.btnGerar.Name = "btnGerar";
            this.btnGerar.Size = new System.Drawing.Size(75, 23);
            this.btnGerar.TabIndex = 5;
            this.btnGerar.Text = "&Gerar";
            this.btnGerar.UseVisualStyleBackColor = true;
            this.btnGerar.Click += new System.EventHandler(this.btnGerar_Click);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 31);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(38, 13);
            this.label2.TabIndex = 0;
            this.label2.Text = "Título:";
            // 
            // txtTitulo
            // 
            this.txtTitulo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtTitulo.Location = new System.Drawing.Point(108, 28);
            this.txtTitulo.Name = "txtTitulo";
            this.txtTitulo.Size = new System.Drawing.Size(462, 20);
            this.txtTitulo.TabIndex = 1;
            this.txtTitulo.Text = "TORRAVO XX";
            this.ttpAjuda.SetToolTip(this.txtTitulo, "Nome do atalho");
            // 
            // btnFechar
            // 
            this.btnFechar.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnFechar.Location = new System.Drawing.Point(522, 590);
            this.btnFechar.Name = "btnFechar";
            this.btnFechar.Size = new System.Drawing.Size(75, 23);
            this.btnFechar.TabIndex = 10;
            this.btnFechar.Text = "&Fechar";
            this.ttpAjuda.SetToolTip(this.btnFechar, "Fecha a janela se salvar");
            this.btnFechar.UseVisualStyleBackColor = true;
            this.btnFechar.Click += new System.EventHandler(this.btnFechar_Click);
            // 
            // lblSenha
            // 
            this.lblSenha.AutoSize = true;
            this.lblSenha.Location = new System.Drawing.Point(25, 101);
            this.lblSenha.Name = "lblSenha";
            this.lblSenha.Size = new System.Drawing.Size(41, 13);
            this.lblSenha.TabIndex = 4;
            this.lblSenha.Text = "Senha:";
            // 
            // txtSenha
            // 
            this.txtSenha.Location = new System.Drawing.Point(108, 98);
            this.txtSenha.Name = "txtSenha";
            this.txtSenha.PasswordChar = '*';
            this.txtSenha.Size = new System.Drawing.Size(210, 20);
            this.txtSenha.TabIndex = 5;
            this.ttpAjuda.SetToolTip(this.txtSenha, "Senha do usuário com permissão administrativa na máquina.");
            this.txtSenha.UseSystemPasswordChar = true;
            // 
            // optCredenciais
            // 
            this.optCredenciais.AutoSize = true;
            this.optCredenciais.Location = new System.Drawing.Point(9, 49);
            this.optCredenciais.Name = "optCredenciais";
            this.optCredenciais.Size = new System.Drawing.Size(221, 17);
            this.optCredenciais.TabIndex = 1;
            this.optCredenciais.Text = "Como administrador utilizando credênciais";
            this.ttpAjuda.SetToolTip(this.optCredenciais, "Indica que o atualizador será executado com permissão administratica específica.");
            this.optCredenciais.UseVisualStyleBackColor = true;
            this.optCredenciais.CheckedChanged += new System.EventHandler(this.optCredenciais_CheckedChanged);
            // 
            // lblUsuario
            // 
            this.lblUsuario.AutoSize = true;
            this.lblUsuario.Location = new System.Drawing.Point(25, 75);
            this.lblUsuario.Name = "lblUsuario";
            this.lblUsuario.Size = new System.Drawing.Size(46, 13);
            this.lblUsuario.TabIndex = 2;
            this.lblUsuario.Text = "Usuário:";
            // 
            // txtUsuario
            // 
            this.txtUsuario.Location = new System.Drawing.Point(108, 72);
            this.txtUsuario.Name = "txtUsuario";
            this.txtUsuario.Size = new System.Drawing.Size(210, 20);
            this.txtUsuario.TabIndex = 3;
            this.ttpAjuda.SetToolTip(this.txtUsuario, "Nome do usuário com permissão administrativa na máquina.");
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.optNormal);
            this.groupBox1.Controls.Add(this.lblSenha);
            this.groupBox1.Controls.Add(this.txtSenha);
            this.groupBox1.Controls.Add(this.optCredenciais);
            this.groupBox1.Controls.Add(this.txtUsuario);
            this.groupBox1.Controls.Add(this.lblUsuario);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(582, 134);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Modo de operação";
            // 
            // optNormal
            // 
            this.optNormal.AutoSize = true;
            this.optNormal.Location = new System.Drawing.Point(9, 24);
            this.optNormal.Name = "optNormal";
            this.optNormal.Size = new System.Drawing.Size(163, 17);
            this.optNormal.TabIndex = 0;
            this.optNormal.Text = "Sem permissão administrativa";
            this.ttpAjuda.SetToolTip(this.optNormal, "Indica que o atualização será executado sem permissão administrativa específica.");
            this.optNormal.UseVisualStyleBackColor = true;
            this.optNormal.CheckedChanged += new System.EventHandler(this.optNormal_CheckedChanged);
            // 
            // chkAutenticar
            // 
            this.chkAutenticar.AutoSize = true;
            this.chkAutenticar.Location = new System.Drawing.Point(9, 76);
            this.chkAutenticar.Name = "chkAutenticar";
            this.chkAutenticar.Size = new System.Drawing.Size(364, 17);
            this.chkAutenticar.TabIndex = 6;
            this.chkAutenticar.Text = "Autenticar-se no servidor de arquivos utilizando as seguites credenciais:";
            this.ttpAjuda.SetToolTip(this.chkAutenticar, "Indica se o servidor de arquivos precisa de autenticação.");
            this.chkAutenticar.UseVisualStyleBackColor = true;
            this.chkAutenticar.CheckedChanged += new System.EventHandler(this.chkAutenticar_CheckedChanged);
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.Controls.Add(this.btnExecutavel);
            this.groupBox2.Controls.Add(this.txtExecutavel);
            this.groupBox2.Controls.Add(this.btnGerar);
            this.groupBox2.Controls.Add(this.label2);
            this.groupBox2.Controls.Add(this.label1);
            this.groupBox2.Controls.Add(this.txtTitulo);
            this.groupBox2.Location = new System.Drawing.Point(12, 460);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(582, 116);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Geração de atalho";
            // 
            // btnExecutavel
            // 
            this.btnExecutavel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnExecutavel.Image = global::Torravo.Susinc.Properties.Resources.FileOpen;
            this.btnExecutavel.Location = new System.Drawing.Point(542, 53);
            this.btnExecutavel.Name = "btnExecutavel";
            this.btnExecutavel.Size = new System.Drawing.Size(28, 21);
            this.btnExecutavel.TabIndex = 4;
            this.ttpAjuda.SetToolTip(this.btnExecutavel, "Abre uma janela para seleção de arquivo.");
            this.btnExecutavel.UseVisualStyleBackColor = true;
            this.btnExecutavel.Click += new System.EventHandler(this.btnExecutavel_Click);
            // 
            // groupBox3
            // 
            this.groupBox3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox3.Controls.Add(this.chkExcluirAntigos);
            this.groupBox3.Controls.Add(this.btnListaIgnorados);
            this.groupBox3.Controls.Add(this.label6);
            this.groupBox3.Controls.Add(this.txtPastaInstaladores);
            this.groupBox3.Controls.Add(this.btnPastaInstaladores);
            this.groupBox3.Controls.Add(this.label5);
            this.groupBox3.Controls.Add(this.lblSenhaServidor);
            this.groupBox3.Controls.Add(this.txtSenhaServidor);
            this.groupBox3.Controls.Add(this.txtUsuarioServidor);
            this.groupBox3.Controls.Add(this.lblUsuarioServidor);
            this.groupBox3.Controls.Add(this.chkAutenticar);
            this.groupBox3.Controls.Add(this.txtPastaServidor);
            this.groupBox3.Controls.Add(this.btnPastaServidor);
            this.groupBox3.Controls.Add(this.label4);
            this.groupBox3.Controls.Add(this.txtPastaLocal);
            this.groupBox3.Controls.Add(this.btnPastaLocal);
            this.groupBox3.Controls.Add(this.label3);
            this.groupBox3.Location = new System.Drawing.Point(12, 152);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(582, 219);
            this.groupBox3.TabIndex = 1;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Arquivos";
            // 
            // btnListaIgnorados
            // 
            this.btnListaIgnorados.Location = new System.Drawing.Point(108, 188);
            this.btnListaIgnorados.Name = "btnListaIgnorados";
            this.btnListaIgnorados.Size = new System.Drawing.Size(75, 23);
            this.btnListaIgnorados.TabIndex = 15;
            this.btnListaIgnorados.Text = "Lis&ta";
            this.ttpAjuda.SetToolTip(this.btnListaIgnorados, "Abre uma janela para informar arquivos que serão ignorados pela atualização.");
            this.btnListaIgnorados.UseVisualStyleBackColor = true;
            this.btnListaIgnorados.Click += new System.EventHandler(this.btnListaIgnorados_Click);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(6, 193);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(96, 13);
            this.label6.TabIndex = 14;
            this.label6.Text = "Lista de ignorados:";
            // 
            // txtPastaInstaladores
            // 
            this.txtPastaInstaladores.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPastaInstaladores.Location = new System.Drawing.Point(108, 162);
            this.txtPastaInstaladores.Name = "txtPastaInstaladores";
            this.txtPastaInstaladores.Size = new System.Drawing.Size(428, 20);
            this.txtPastaInstaladores.TabIndex = 12;
            this.txtPastaInstaladores.Text = "C:\\TORRAVO\\Instaladores";
            this.ttpAjuda.SetToolTip(this.txtPastaInstaladores, "Pasta onde está contido os instaladores dos produtos. Esta pasta deverá conter a " +
                    "estrutura da pasta local onde cada subpasta irá conter o kit do sistema.");
            // 
            // btnPastaInstaladores
            // 
            this.btnPastaInstaladores.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPastaInstaladores.Image = global::Torravo.Susinc.Properties.Resources.FileOpen;
            this.btnPastaInstaladores.Location = new System.Drawing.Point(542, 161);
            this.btnPastaInstaladores.Name = "btnPastaInstaladores";
            this.btnPastaInstaladores.Size = new System.Drawing.Size(28, 21);
            this.btnPastaInstaladores.TabIndex = 13;
            this.ttpAjuda.SetToolTip(this.btnPastaInstaladores, "Abre a janela de seleção de pasta.");
            this.btnPastaInstaladores.UseVisualStyleBackColor = true;
            this.btnPastaInstaladores.Click += new System.EventHandler(this.btnPastaInstaladores_Click);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(6, 165);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(96, 13);
            this.label5.TabIndex = 11;
            this.label5.Text = "Pasta instaladores:";
            // 
            // lblSenhaServidor
            // 
            this.lblSenhaServidor.AutoSize = true;
            this.lblSenhaServidor.Enabled = false;
            this.lblSenhaServidor.Location = new System.Drawing.Point(25, 128);
            this.lblSenhaServidor.Name = "lblSenhaServidor";
            this.lblSenhaServidor.Size = new System.Drawing.Size(41, 13);
            this.lblSenhaServidor.TabIndex = 9;
            this.lblSenhaServidor.Text = "Senha:";
            // 
            // txtSenhaServidor
            // 
            this.txtSenhaServidor.Enabled = false;
            this.txtSenhaServidor.Location = new System.Drawing.Point(108, 125);
            this.txtSenhaServidor.Name = "txtSenhaServidor";
            this.txtSenhaServidor.PasswordChar = '*';
            this.txtSenhaServidor.Size = new System.Drawing.Size(210, 20);
            this.txtSenhaServidor.TabIndex = 10;
            this.ttpAjuda.SetToolTip(this.txtSenhaServidor, "Senha para ser usada na autenticação no servidor de arquivos.");
            this.txtSenhaServidor.UseSystemPasswordChar = true;
            // 
            // txtUsuarioServidor
            // 
            this.txtUsuarioServidor.Enabled = false;
            this.txtUsuarioServidor.Location = new System.Drawing.Point(108, 99);
            this.txtUsuarioServidor.Name = "txtUsuarioServidor";
            this.txtUsuarioServidor.Size = new System.Drawing.Size(210, 20);
            this.txtUsuarioServidor.TabIndex = 8;
            this.ttpAjuda.SetToolTip(this.txtUsuarioServidor, "Usuário para ser usado na autenticação do servidor de arquivos.");
            // 
            // lblUsuarioServidor
            // 
            this.lblUsuarioServidor.AutoSize = true;
            this.lblUsuarioServidor.Enabled = false;
            this.lblUsuarioServidor.Location = new System.Drawing.Point(25, 102);
            this.lblUsuarioServidor.Name = "lblUsuarioServidor";
            this.lblUsuarioServidor.Size = new System.Drawing.Size(46, 13);
            this.lblUsuarioServidor.TabIndex = 7;
            this.lblUsuarioServidor.Text = "Usuário:";
            // 
            // txtPastaServidor
            // 
            this.txtPastaServidor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPastaServidor.Location = new System.Drawing.Point(108, 50);
            this.txtPastaServidor.Name = "txtPastaServidor";
            this.txtPastaServidor.Size = new System.Drawing.Size(428, 20);
            this.txtPastaServidor.TabIndex = 4;
            this.ttpAjuda.SetToolTip(this.txtPastaServidor, "Pasta do servidor onde contém a origem do espelhamento. Normalmente \\\\servidor\\compa" +
                    "rtilhamento.");
            // 
            // btnPastaServidor
            // 
            this.btnPastaServidor.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPastaServidor.Image = global::Torravo.Susinc.Properties.Resources.FileOpen;
            this.btnPastaServidor.Location = new System.Drawing.Point(542, 49);
            this.btnPastaServidor.Name = "btnPastaServidor";
            this.btnPastaServidor.Size = new System.Drawing.Size(28, 21);
            this.btnPastaServidor.TabIndex = 5;
            this.ttpAjuda.SetToolTip(this.btnPastaServidor, "Abre a janela de seleção de pasta.");
            this.btnPastaServidor.UseVisualStyleBackColor = true;
            this.btnPastaServidor.Click += new System.EventHandler(this.btnPastaServidor_Click);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 53);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(77, 13);
            this.label4.TabIndex = 3;
            this.label4.Text = "Pasta servidor:";
            // 
            // txtPastaLocal
            // 
            this.txtPastaLocal.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPastaLocal.Location = new System.Drawing.Point(108, 24);
            this.txtPastaLocal.Name = "txtPastaLocal";
            this.txtPastaLocal.Size = new System.Drawing.Size(428, 20);
            this.txtPastaLocal.TabIndex = 1;
            this.txtPastaLocal.Text = "C:\\TORRAVO";
            this.ttpAjuda.SetToolTip(this.txtPastaLocal, "Pasta local onde será feito o controle de atualizações. Normalmente \"C:\\TORRAVO\"");
            // 
            // btnPastaLocal
            // 
            this.btnPastaLocal.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPastaLocal.Image = global::Torravo.Susinc.Properties.Resources.FileOpen;
            this.btnPastaLocal.Location = new System.Drawing.Point(542, 23);
            this.btnPastaLocal.Name = "btnPastaLocal";
            this.btnPastaLocal.Size = new System.Drawing.Size(28, 21);
            this.btnPastaLocal.TabIndex = 2;
            this.ttpAjuda.SetToolTip(this.btnPastaLocal, "Abre a janela de seleção de pasta.");
            this.btnPastaLocal.UseVisualStyleBackColor = true;
            this.btnPastaLocal.Click += new System.EventHandler(this.btnPastaLocal_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 27);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(62, 13);
            this.label3.TabIndex = 0;
            this.label3.Text = "Pasta local:";
            // 
            // dlgArquivo
            // 
            this.dlgArquivo.FileName = "openFileDialog1";
            // 
            // btnAjuda
            // 
            this.btnAjuda.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnAjuda.Location = new System.Drawing.Point(10, 590);
            this.btnAjuda.Name = "btnAjuda";
            this.btnAjuda.Size = new System.Drawing.Size(75, 23);
            this.btnAjuda.TabIndex = 4;
            this.btnAjuda.Text = "&Ajuda";
            this.ttpAjuda.SetToolTip(this.btnAjuda, "Exibe uma janela com as opçõe de linha de comando");
            this.btnAjuda.UseVisualStyleBackColor = true;
            this.btnAjuda.Click += new System.EventHandler(this.btnAjuda_Click);
            // 
            // btnForca
            // 
            this.btnForca.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnForca.Location = new System.Drawing.Point(89, 590);
            this.btnForca.Name = "btnForca";
            this.btnForca.Size = new System.Drawing.Size(64, 23);
            this.btnForca.TabIndex = 5;
            this.btnForca.Text = "&Forçar";
            this.ttpAjuda.SetToolTip(this.btnForca, "Força a execução dos instaladores na próxima sincronia");
            this.btnForca.UseVisualStyleBackColor = true;
            this.btnForca.Click += new System.EventHandler(this.btnForca_Click);
            // 
            // btnLog
            // 
            this.btnLog.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnLog.Location = new System.Drawing.Point(237, 590);
            this.btnLog.Name = "btnLog";
            this.btnLog.Size = new System.Drawing.Size(63, 23);
            this.btnLog.TabIndex = 7;
            this.btnLog.Text = "&Log";
            this.ttpAjuda.SetToolTip(this.btnLog, "Exibe o log de execução");
            this.btnLog.UseVisualStyleBackColor = true;
            this.btnLog.Click += new System.EventHandler(this.btnLog_Click);
            // 
            // btnConfigDownload
            // 
            this.btnConfigDownload.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnConfigDownload.Location = new System.Drawing.Point(304, 590);
            this.btnConfigDownload.Name = "btnConfigDownload";
            this.btnConfigDownload.Size = new System.Drawing.Size(136, 23);
            this.btnConfigDownload.TabIndex = 8;
            this.btnConfigDownload.Text = "&Configuração Download";
            this.ttpAjuda.SetToolTip(this.btnConfigDownload, "Exibe a janela de configuração de download");
            this.btnConfigDownload.UseVisualStyleBackColor = true;
            this.btnConfigDownload.Click += new System.EventHandler(this.btnConfigDownload_Click);
            // 
            // btnSalvar
            // 
            this.btnSalvar.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSalvar.Location = new System.Drawing.Point(444, 590);
            this.btnSalvar.Name = "btnSalvar";
            this.btnSalvar.Size = new System.Drawing.Size(75, 23);
            this.btnSalvar.TabIndex = 9;
            this.btnSalvar.Text = "&Salvar";
            this.ttpAjuda.SetToolTip(this.btnSalvar, "Salva as configurações");
            this.btnSalvar.UseVisualStyleBackColor = true;
            this.btnSalvar.Click += new System.EventHandler(this.btnSalvar_Click);
            // 
            // btnSincronizar
            // 
            this.btnSincronizar.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSincronizar.Location = new System.Drawing.Point(158, 590);
            this.btnSincronizar.Name = "btnSincronizar";
            this.btnSincronizar.Size = new System.Drawing.Size(75, 23);
            this.btnSincronizar.TabIndex = 6;
            this.btnSincronizar.Text = "S&incronizar";
            this.ttpAjuda.SetToolTip(this.btnSincronizar, "Executa o processo de sincronização (atualização)");
            this.btnSincronizar.UseVisualStyleBackColor = true;
            this.btnSincronizar.Click += new System.EventHandler(this.btnSincronizar_Click);
            // 
            // dtpAgendamento
            // 
            this.dtpAgendamento.CustomFormat = "HH:mm";
            this.dtpAgendamento.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtpAgendamento.Location = new System.Drawing.Point(108, 44);
            this.dtpAgendamento.Name = "dtpAgendamento";
            this.dtpAgendamento.ShowUpDown = true;
            this.dtpAgendamento.Size = new System.Drawing.Size(54, 20);
            this.dtpAgendamento.TabIndex = 9;
            this.ttpAjuda.SetToolTip(this.dtpAgendamento, "Hora que será feita a atualização");
            // 
            // btnAgendamento
            // 
            this.btnAgendamento.Location = new System.Drawing.Point(168, 41);
            this.btnAgendamento.Name = "btnAgendamento";
            this.btnAgendamento.Size = new System.Drawing.Size(130, 25);
            this.btnAgendamento.TabIndex = 10;
            this.btnAgendamento.Text = "Agendar Atualização";
            this.ttpAjuda.SetToolTip(this.btnAgendamento, "Agenda ou desagenda uma atualização");
            this.btnAgendamento.UseVisualStyleBackColor = true;
            this.btnAgendamento.Click += new System.EventHandler(this.btnAgendamento_Click);
            // 
            // lblMensagem
            // 
            this.lblMensagem.BackColor = System.Drawing.SystemColors.Info;
            this.lblMensagem.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblMensagem.Location = new System.Drawing.Point(0, 0);
            this.lblMensagem.Name = "lblMensagem";
            this.lblMensagem.Size = new System.Drawing.Size(606, 19);
            this.lblMensagem.TabIndex = 9;
            this.lblMensagem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblMensagem.Visible = false;
            // 
            // timMensagem
            // 
            this.timMensagem.Interval = 2000;
            this.timMensagem.Tick += new System.EventHandler(this.timMensagem_Tick);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.label8);
            this.groupBox4.Controls.Add(this.chkSAB);
            this.groupBox4.Controls.Add(this.chkSEX);
            this.groupBox4.Controls.Add(this.chkQUI);
            this.groupBox4.Controls.Add(this.chkQUA);
            this.groupBox4.Controls.Add(this.chkTER);
            this.groupBox4.Controls.Add(this.chkSEG);
            this.groupBox4.Controls.Add(this.chkDOM);
            this.groupBox4.Controls.Add(this.label7);
            this.groupBox4.Controls.Add(this.dtpAgendamento);
            this.groupBox4.Controls.Add(this.btnAgendamento);
            this.groupBox4.Location = new System.Drawing.Point(12, 378);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(582, 76);
            this.groupBox4.TabIndex = 2;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Agendamento da atualização dos produtos";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(25, 20);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(31, 13);
            this.label8.TabIndex = 0;
            this.label8.Text = "Dias:";
            // 
            // chkSAB
            // 
            this.chkSAB.AutoSize = true;
            this.chkSAB.Checked = true;
            this.chkSAB.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkSAB.Location = new System.Drawing.Point(505, 19);
            this.chkSAB.Name = "chkSAB";
            this.chkSAB.Size = new System.Drawing.Size(63, 17);
            this.chkSAB.TabIndex = 7;
            this.chkSAB.Text = "Sábado";
            this.chkSAB.UseVisualStyleBackColor = true;
            // 
            // chkSEX
            // 
            this.chkSEX.AutoSize = true;
            this.chkSEX.Checked = true;
            this.chkSEX.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkSEX.Location = new System.Drawing.Point(446, 19);
            this.chkSEX.Name = "chkSEX";
            this.chkSEX.Size = new System.Drawing.Size(53, 17);
            this.chkSEX.TabIndex = 6;
            this.chkSEX.Text = "Sexta";
            this.chkSEX.UseVisualStyleBackColor = true;
            // 
            // chkQUI
            // 
            this.chkQUI.AutoSize = true;
            this.chkQUI.Checked = true;
            this.chkQUI.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkQUI.Location = new System.Drawing.Point(383, 19);
            this.chkQUI.Name = "chkQUI";
            this.chkQUI.Size = new System.Drawing.Size(57, 17);
            this.chkQUI.TabIndex = 5;
            this.chkQUI.Text = "Quinta";
            this.chkQUI.UseVisualStyleBackColor = true;
            // 
            // chkQUA
            // 
            this.chkQUA.AutoSize = true;
            this.chkQUA.Checked = true;
            this.chkQUA.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkQUA.Location = new System.Drawing.Point(319, 19);
            this.chkQUA.Name = "chkQUA";
            this.chkQUA.Size = new System.Drawing.Size(58, 17);
            this.chkQUA.TabIndex = 4;
            this.chkQUA.Text = "Quarta";
            this.chkQUA.UseVisualStyleBackColor = true;
            // 
            // chkTER
            // 
            this.chkTER.AutoSize = true;
            this.chkTER.Checked = true;
            this.chkTER.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkTER.Location = new System.Drawing.Point(259, 19);
            this.chkTER.Name = "chkTER";
            this.chkTER.Size = new System.Drawing.Size(54, 17);
            this.chkTER.TabIndex = 3;
            this.chkTER.Text = "Terça";
            this.chkTER.UseVisualStyleBackColor = true;
            // 
            // chkSEG
            // 
            this.chkSEG.AutoSize = true;
            this.chkSEG.Checked = true;
            this.chkSEG.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkSEG.Location = new System.Drawing.Point(184, 19);
            this.chkSEG.Name = "chkSEG";
            this.chkSEG.Size = new System.Drawing.Size(69, 17);
            this.chkSEG.TabIndex = 2;
            this.chkSEG.Text = "Segunda";
            this.chkSEG.UseVisualStyleBackColor = true;
            // 
            // chkDOM
            // 
            this.chkDOM.AutoSize = true;
            this.chkDOM.Checked = true;
            this.chkDOM.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkDOM.Location = new System.Drawing.Point(110, 19);
            this.chkDOM.Name = "chkDOM";
            this.chkDOM.Size = new System.Drawing.Size(68, 17);
            this.chkDOM.TabIndex = 1;
            this.chkDOM.Text = "Domingo";
            this.chkDOM.UseVisualStyleBackColor = true;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(25, 47);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(44, 13);
            this.label7.TabIndex = 8;
            this.label7.Text = "Horario:";
            // 
            // chkExcluirAntigos
            // 
            this.chkExcluirAntigos.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.chkExcluirAntigos.AutoSize = true;
            this.chkExcluirAntigos.Location = new System.Drawing.Point(194, 192);
            this.chkExcluirAntigos.Name = "chkExcluirAntigos";
            this.chkExcluirAntigos.Size = new System.Drawing.Size(211, 17);
            this.chkExcluirAntigos.TabIndex = 16;
            this.chkExcluirAntigos.Text = "Excluir instaladores anteriores a 30 dias";
            this.chkExcluirAntigos.UseVisualStyleBackColor = true;
            // 
            // FrmConfiguracao
            // 
            this.AcceptButton = this.btnGerar;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(606, 623);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.btnConfigDownload);
            this.Controls.Add(this.lblMensagem);
            this.Controls.Add(this.btnFechar);
            this.Controls.Add(this.btnSalvar);
            this.Controls.Add(this.btnLog);
            this.Controls.Add(this.btnSincronizar);
            this.Controls.Add(this.btnForca);
            this.Controls.Add(this.btnAjuda);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmConfiguracao";
            this.ShowIcon = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "TORRAVO Atualizador";
            this.Load += new System.EventHandler(this.FrmConfiguracao_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TextBox txtExecutavel;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnGerar;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txtTitulo;
        private System.Windows.Forms.Button btnFechar;
        private System.Windows.Forms.Label lblSenha;
        private System.Windows.Forms.TextBox txtSenha;
        private System.Windows.Forms.RadioButton optCredenciais;
        private System.Windows.Forms.Label lblUsuario;
        private System.Windows.Forms.TextBox txtUsuario;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton optNormal;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.TextBox txtPastaServidor;
        private System.Windows.Forms.Button btnPastaServidor;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtPastaLocal;
        private System.Windows.Forms.Button btnPastaLocal;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnExecutavel;
        private System.Windows.Forms.FolderBrowserDialog dlgPasta;
        private System.Windows.Forms.OpenFileDialog dlgArquivo;
        private System.Windows.Forms.Button btnAjuda;
        private System.Windows.Forms.ToolTip ttpAjuda;
        private System.Windows.Forms.Button btnForca;
        private System.Windows.Forms.Button btnSalvar;
        private System.Windows.Forms.Button btnSincronizar;
        private System.Windows.Forms.Button btnLog;
        private System.Windows.Forms.CheckBox chkAutenticar;
        private System.Windows.Forms.Label lblSenhaServidor;
        private System.Windows.Forms.TextBox txtSenhaServidor;
        private System.Windows.Forms.TextBox txtUsuarioServidor;
        private System.Windows.Forms.Label lblUsuarioServidor;
        private System.Windows.Forms.TextBox txtPastaInstaladores;
        private System.Windows.Forms.Button btnPastaInstaladores;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Button btnListaIgnorados;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label lblMensagem;
        private System.Windows.Forms.Timer timMensagem;
        private System.Windows.Forms.Button btnConfigDownload;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.DateTimePicker dtpAgendamento;
        private System.Windows.Forms.Button btnAgendamento;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.CheckBox chkSAB;
        private System.Windows.Forms.CheckBox chkSEX;
        private System.Windows.Forms.CheckBox chkQUI;
        private System.Windows.Forms.CheckBox chkQUA;
        private System.Windows.Forms.CheckBox chkTER;
        private System.Windows.Forms.CheckBox chkSEG;
        private System.Windows.Forms.CheckBox chkDOM;
        private System.Windows.Forms.CheckBox chkExcluirAntigos;
    }
}
