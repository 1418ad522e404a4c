<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametros
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametros))
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlSistemas = New PrilaLio.SUImageList()
        Me.imlSistemas_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.tabParametros = New PrilaLio.SUTab()
        Me.tabParametros_TabPage0 = New System.Windows.Forms.TabPage()
        Me.fraEventos = New PrilaLio.SUFrame()
        Me.chkInUtilizacaoLog = New PrilaLio.SUCheckBox()
        Me.chkInLimpezaAutomatica = New PrilaLio.SUCheckBox()
        Me.mskNrDias = New PrilaLio.BravoVex()
        Me.lblNrDias = New PrilaLio.SULabel()
        Me.fraOpcoesGerais = New PrilaLio.SUFrame()
        Me.chkInBloqueioDocumentoFD = New PrilaLio.SUCheckBox()
        Me.fraAcessoSistema = New PrilaLio.SUFrame()
        Me.chkInIntegradoGPExclusivo = New PrilaLio.SUCheckBox()
        Me.chkInIntegradoADExclusivo = New PrilaLio.SUCheckBox()
        Me.chkNrTamanhoSenha = New PrilaLio.SUCheckBox()
        Me.chkInSenhaForte = New PrilaLio.SUCheckBox()
        Me.chkInIntegradoAD = New PrilaLio.SUCheckBox()
        Me.chkInIntegradoGP = New PrilaLio.SUCheckBox()
        Me.chkInAcessoEstendido = New PrilaLio.SUCheckBox()
        Me.chkNrTentativasBloqueio = New PrilaLio.SUCheckBox()
        Me.chkNrTentativasAcesso = New PrilaLio.SUCheckBox()
        Me.chkInAcessoIntegrado = New PrilaLio.SUCheckBox()
        Me.mskNrTentativasAcesso = New PrilaLio.BravoVex()
        Me.mskNrTentativasBloqueio = New PrilaLio.BravoVex()
        Me.mskNrTamanhoSenha = New PrilaLio.BravoVex()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.tabParametros_TabPage1 = New System.Windows.Forms.TabPage()
        Me.fraOpcoesUsuario = New PrilaLio.SUFrame()
        Me.chkInSubstituiArquivo = New PrilaLio.SUCheckBox()
        Me.chkEnterComoTab = New PrilaLio.SUCheckBox()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.mskTempoProtecaoTela = New PrilaLio.BravoVex()
        Me.Label1 = New PrilaLio.SULabel()
        Me.fraPlanilhaEletronica = New PrilaLio.SUFrame()
        Me.optOpenOffice = New PrilaLio.SUOptionButton()
        Me.optMicrosoftExcel = New PrilaLio.SUOptionButton()
        Me.fraTipoConsulta = New PrilaLio.SUFrame()
        Me.optInTipoConsulta_000 = New PrilaLio.SUOptionButton()
        Me.optInTipoConsulta_001 = New PrilaLio.SUOptionButton()
        Me.tabParametros_TabPage2 = New System.Windows.Forms.TabPage()
        Me.fraDadosConexao = New PrilaLio.SUFrame()
        Me.optInPersonalizada_001 = New PrilaLio.SUOptionButton()
        Me.optInPersonalizada_000 = New PrilaLio.SUOptionButton()
        Me.chkInDesativada = New PrilaLio.SUCheckBox()
        Me.cmdAplica = New PrilaLio.SUCommandButton()
        Me.cboDSN = New PrilaLio.SUComboBox()
        Me.cboDriver = New PrilaLio.SUComboBox()
        Me.cmdTestaConexao = New PrilaLio.SUCommandButton()
        Me.mskServer = New PrilaLio.BravoVex()
        Me.mskDatabase = New PrilaLio.BravoVex()
        Me.mskUID = New PrilaLio.BravoVex()
        Me.mskPWD = New PrilaLio.BravoVex()
        Me.lblDSN = New PrilaLio.SULabel()
        Me.lblDriver = New PrilaLio.SULabel()
        Me.fraSistemas = New PrilaLio.SUFrame()
        Me.tvwSistemas = New PrilaLio.SUTreeView()
        Me.tabParametros_TabPage3 = New System.Windows.Forms.TabPage()
        Me.fraAutenticacaoGD = New PrilaLio.SUFrame()
        Me.mskEntidadeTenant = New PrilaLio.BravoVex()
        Me.mskMunicipioTenant = New PrilaLio.BravoVex()
        Me.mskSegredoAuth = New PrilaLio.BravoVex()
        Me.mskServidorAuth = New PrilaLio.BravoVex()
        Me.fraConfiguracaoGD = New PrilaLio.SUFrame()
        Me.SuLabel1 = New PrilaLio.SULabel()
        Me.mskTimerNotificacaoGD = New PrilaLio.BravoVex()
        Me.mskURLProvedorGD = New PrilaLio.BravoVex()
        Me.mskProvedorGD = New PrilaLio.BravoVex()
        Me.mskCategoriaAssuntoGD = New PrilaLio.BravoVex()
        Me.mskTokenAdministradorGD = New PrilaLio.BravoVex()
        Me.chkIntegradoGD = New PrilaLio.SUCheckBox()
        Me.mskServidorGD = New PrilaLio.BravoVex()
        Me.chkInAutenticacaoCPF = New PrilaLio.SUCheckBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.imlSistemas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabParametros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabParametros.SuspendLayout()
        Me.tabParametros_TabPage0.SuspendLayout()
        Me.fraEventos.SuspendLayout()
        CType(Me.mskNrDias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOpcoesGerais.SuspendLayout()
        Me.fraAcessoSistema.SuspendLayout()
        CType(Me.mskNrTentativasAcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrTentativasBloqueio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrTamanhoSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabParametros_TabPage1.SuspendLayout()
        Me.fraOpcoesUsuario.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.mskTempoProtecaoTela, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPlanilhaEletronica.SuspendLayout()
        Me.fraTipoConsulta.SuspendLayout()
        Me.tabParametros_TabPage2.SuspendLayout()
        Me.fraDadosConexao.SuspendLayout()
        CType(Me.mskServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPWD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSistemas.SuspendLayout()
        Me.tabParametros_TabPage3.SuspendLayout()
        Me.fraAutenticacaoGD.SuspendLayout()
        CType(Me.mskEntidadeTenant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskMunicipioTenant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSegredoAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskServidorAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraConfiguracaoGD.SuspendLayout()
        CType(Me.mskTimerNotificacaoGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskURLProvedorGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProvedorGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCategoriaAssuntoGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTokenAdministradorGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskServidorGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlSistemas
        '
        Me.imlSistemas.ImageList = Me.imlSistemas_Control
        Me.imlSistemas.MaskColor = System.Drawing.Color.Magenta
        Me.imlSistemas.Name = "imlSistemas"
        Me.imlSistemas.Name6 = "imlSistemas"
        Me.imlSistemas.ParentForm = Me
        '
        'imlSistemas_Control
        '
        Me.imlSistemas_Control.ImageStream = CType(resources.GetObject("imlSistemas_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlSistemas_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlSistemas_Control.Images.SetKeyName(0, "")
        Me.imlSistemas_Control.Images.SetKeyName(1, "")
        Me.imlSistemas_Control.Images.SetKeyName(2, "")
        '
        'tabParametros
        '
        Me.tabParametros.Controls.Add(Me.tabParametros_TabPage0)
        Me.tabParametros.Controls.Add(Me.tabParametros_TabPage1)
        Me.tabParametros.Controls.Add(Me.tabParametros_TabPage2)
        Me.tabParametros.Controls.Add(Me.tabParametros_TabPage3)
        Me.tabParametros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabParametros.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabParametros.Location = New System.Drawing.Point(5, 43)
        Me.tabParametros.Multiline = True
        Me.tabParametros.Name = "tabParametros"
        Me.tabParametros.SelectedIndex = 0
        Me.tabParametros.ShowToolTips = True
        Me.tabParametros.Size = New System.Drawing.Size(510, 419)
        Me.tabParametros.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabParametros.Tab = 0
        Me.tabParametros.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabParametros.TabIndex = 0
        Me.tabParametros.TabMaxWidth = 0!
        Me.tabParametros.TabStop = False
        '
        'tabParametros_TabPage0
        '
        Me.tabParametros_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabParametros_TabPage0.Controls.Add(Me.fraEventos)
        Me.tabParametros_TabPage0.Controls.Add(Me.fraOpcoesGerais)
        Me.tabParametros_TabPage0.Controls.Add(Me.fraAcessoSistema)
        Me.tabParametros_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabParametros_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabParametros_TabPage0.Name = "tabParametros_TabPage0"
        Me.tabParametros_TabPage0.Size = New System.Drawing.Size(502, 391)
        Me.tabParametros_TabPage0.TabIndex = 0
        Me.tabParametros_TabPage0.Text = "Gerais"
        '
        'fraEventos
        '
        Me.fraEventos.BackColor = System.Drawing.SystemColors.Control
        Me.fraEventos.Controls.Add(Me.chkInUtilizacaoLog)
        Me.fraEventos.Controls.Add(Me.chkInLimpezaAutomatica)
        Me.fraEventos.Controls.Add(Me.mskNrDias)
        Me.fraEventos.Controls.Add(Me.lblNrDias)
        Me.fraEventos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEventos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraEventos.Location = New System.Drawing.Point(12, 12)
        Me.fraEventos.Name = "fraEventos"
        Me.fraEventos.Size = New System.Drawing.Size(481, 69)
        Me.fraEventos.TabIndex = 1
        Me.fraEventos.TabStop = False
        Me.fraEventos.Text = "Eventos"
        '
        'chkInUtilizacaoLog
        '
        Me.chkInUtilizacaoLog.BackColor = System.Drawing.SystemColors.Control
        Me.chkInUtilizacaoLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInUtilizacaoLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInUtilizacaoLog.HelpContextID = 991010000
        Me.chkInUtilizacaoLog.Location = New System.Drawing.Point(12, 20)
        Me.chkInUtilizacaoLog.Name = "chkInUtilizacaoLog"
        Me.chkInUtilizacaoLog.Size = New System.Drawing.Size(155, 18)
        Me.chkInUtilizacaoLog.TabIndex = 1
        Me.chkInUtilizacaoLog.Text = "Utiliza histórico de eventos"
        Me.chkInUtilizacaoLog.UseVisualStyleBackColor = False
        '
        'chkInLimpezaAutomatica
        '
        Me.chkInLimpezaAutomatica.BackColor = System.Drawing.SystemColors.Control
        Me.chkInLimpezaAutomatica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInLimpezaAutomatica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInLimpezaAutomatica.HelpContextID = 991010000
        Me.chkInLimpezaAutomatica.Location = New System.Drawing.Point(12, 44)
        Me.chkInLimpezaAutomatica.Name = "chkInLimpezaAutomatica"
        Me.chkInLimpezaAutomatica.Size = New System.Drawing.Size(229, 18)
        Me.chkInLimpezaAutomatica.TabIndex = 2
        Me.chkInLimpezaAutomatica.Text = "Limpeza automática de eventos (preservar"
        Me.chkInLimpezaAutomatica.UseVisualStyleBackColor = False
        '
        'mskNrDias
        '
        Me.mskNrDias.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrDias.ConsiderNullAsZero = False
        Me.mskNrDias.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskNrDias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDias.HelpContextID = 991010000
        Me.mskNrDias.KeyPreview = True
        Me.mskNrDias.Location = New System.Drawing.Point(242, 43)
        Me.mskNrDias.Mask = "##0"
        Me.mskNrDias.Name = "mskNrDias"
        Me.mskNrDias.Required = True
        Me.mskNrDias.Size = New System.Drawing.Size(29, 20)
        Me.mskNrDias.TabIndex = 3
        '
        'lblNrDias
        '
        Me.lblNrDias.BackColor = System.Drawing.SystemColors.Control
        Me.lblNrDias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDias.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrDias.Location = New System.Drawing.Point(282, 45)
        Me.lblNrDias.Name = "lblNrDias"
        Me.lblNrDias.Size = New System.Drawing.Size(45, 18)
        Me.lblNrDias.TabIndex = 39
        Me.lblNrDias.Text = "dia[s])"
        '
        'fraOpcoesGerais
        '
        Me.fraOpcoesGerais.BackColor = System.Drawing.SystemColors.Control
        Me.fraOpcoesGerais.Controls.Add(Me.chkInBloqueioDocumentoFD)
        Me.fraOpcoesGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOpcoesGerais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOpcoesGerais.Location = New System.Drawing.Point(12, 88)
        Me.fraOpcoesGerais.Name = "fraOpcoesGerais"
        Me.fraOpcoesGerais.Size = New System.Drawing.Size(481, 45)
        Me.fraOpcoesGerais.TabIndex = 4
        Me.fraOpcoesGerais.TabStop = False
        Me.fraOpcoesGerais.Text = "Opções"
        '
        'chkInBloqueioDocumentoFD
        '
        Me.chkInBloqueioDocumentoFD.BackColor = System.Drawing.SystemColors.Control
        Me.chkInBloqueioDocumentoFD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInBloqueioDocumentoFD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInBloqueioDocumentoFD.HelpContextID = 991010000
        Me.chkInBloqueioDocumentoFD.Location = New System.Drawing.Point(12, 20)
        Me.chkInBloqueioDocumentoFD.Name = "chkInBloqueioDocumentoFD"
        Me.chkInBloqueioDocumentoFD.Size = New System.Drawing.Size(281, 18)
        Me.chkInBloqueioDocumentoFD.TabIndex = 4
        Me.chkInBloqueioDocumentoFD.Text = "Bloqueia a edição de documentos após sua geração"
        Me.chkInBloqueioDocumentoFD.UseVisualStyleBackColor = False
        '
        'fraAcessoSistema
        '
        Me.fraAcessoSistema.BackColor = System.Drawing.SystemColors.Control
        Me.fraAcessoSistema.Controls.Add(Me.chkInAutenticacaoCPF)
        Me.fraAcessoSistema.Controls.Add(Me.chkInIntegradoGPExclusivo)
        Me.fraAcessoSistema.Controls.Add(Me.chkInIntegradoADExclusivo)
        Me.fraAcessoSistema.Controls.Add(Me.chkNrTamanhoSenha)
        Me.fraAcessoSistema.Controls.Add(Me.chkInSenhaForte)
        Me.fraAcessoSistema.Controls.Add(Me.chkInIntegradoAD)
        Me.fraAcessoSistema.Controls.Add(Me.chkInIntegradoGP)
        Me.fraAcessoSistema.Controls.Add(Me.chkInAcessoEstendido)
        Me.fraAcessoSistema.Controls.Add(Me.chkNrTentativasBloqueio)
        Me.fraAcessoSistema.Controls.Add(Me.chkNrTentativasAcesso)
        Me.fraAcessoSistema.Controls.Add(Me.chkInAcessoIntegrado)
        Me.fraAcessoSistema.Controls.Add(Me.mskNrTentativasAcesso)
        Me.fraAcessoSistema.Controls.Add(Me.mskNrTentativasBloqueio)
        Me.fraAcessoSistema.Controls.Add(Me.mskNrTamanhoSenha)
        Me.fraAcessoSistema.Controls.Add(Me.Label3)
        Me.fraAcessoSistema.Controls.Add(Me.Label4)
        Me.fraAcessoSistema.Controls.Add(Me.Label2)
        Me.fraAcessoSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAcessoSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAcessoSistema.Location = New System.Drawing.Point(12, 140)
        Me.fraAcessoSistema.Name = "fraAcessoSistema"
        Me.fraAcessoSistema.Size = New System.Drawing.Size(481, 242)
        Me.fraAcessoSistema.TabIndex = 5
        Me.fraAcessoSistema.TabStop = False
        Me.fraAcessoSistema.Text = "Acesso ao sistema"
        '
        'chkInIntegradoGPExclusivo
        '
        Me.chkInIntegradoGPExclusivo.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoGPExclusivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoGPExclusivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoGPExclusivo.HelpContextID = 990260013
        Me.chkInIntegradoGPExclusivo.Location = New System.Drawing.Point(275, 68)
        Me.chkInIntegradoGPExclusivo.Name = "chkInIntegradoGPExclusivo"
        Me.chkInIntegradoGPExclusivo.Size = New System.Drawing.Size(113, 18)
        Me.chkInIntegradoGPExclusivo.TabIndex = 9
        Me.chkInIntegradoGPExclusivo.Text = "Exclusivamente"
        Me.chkInIntegradoGPExclusivo.UseVisualStyleBackColor = False
        '
        'chkInIntegradoADExclusivo
        '
        Me.chkInIntegradoADExclusivo.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoADExclusivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoADExclusivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoADExclusivo.HelpContextID = 990260013
        Me.chkInIntegradoADExclusivo.Location = New System.Drawing.Point(275, 44)
        Me.chkInIntegradoADExclusivo.Name = "chkInIntegradoADExclusivo"
        Me.chkInIntegradoADExclusivo.Size = New System.Drawing.Size(113, 18)
        Me.chkInIntegradoADExclusivo.TabIndex = 7
        Me.chkInIntegradoADExclusivo.Text = "Exclusivamente"
        Me.chkInIntegradoADExclusivo.UseVisualStyleBackColor = False
        '
        'chkNrTamanhoSenha
        '
        Me.chkNrTamanhoSenha.BackColor = System.Drawing.SystemColors.Control
        Me.chkNrTamanhoSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNrTamanhoSenha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNrTamanhoSenha.HelpContextID = 991010000
        Me.chkNrTamanhoSenha.Location = New System.Drawing.Point(12, 140)
        Me.chkNrTamanhoSenha.Name = "chkNrTamanhoSenha"
        Me.chkNrTamanhoSenha.Size = New System.Drawing.Size(225, 18)
        Me.chkNrTamanhoSenha.TabIndex = 14
        Me.chkNrTamanhoSenha.Text = "Exige que a senha contenha pelo menos"
        Me.chkNrTamanhoSenha.UseVisualStyleBackColor = False
        '
        'chkInSenhaForte
        '
        Me.chkInSenhaForte.BackColor = System.Drawing.SystemColors.Control
        Me.chkInSenhaForte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInSenhaForte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInSenhaForte.HelpContextID = 991010000
        Me.chkInSenhaForte.Location = New System.Drawing.Point(12, 164)
        Me.chkInSenhaForte.Name = "chkInSenhaForte"
        Me.chkInSenhaForte.Size = New System.Drawing.Size(181, 18)
        Me.chkInSenhaForte.TabIndex = 16
        Me.chkInSenhaForte.Text = "Utiliza a política de senha forte"
        Me.chkInSenhaForte.UseVisualStyleBackColor = False
        '
        'chkInIntegradoAD
        '
        Me.chkInIntegradoAD.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoAD.HelpContextID = 990260013
        Me.chkInIntegradoAD.Location = New System.Drawing.Point(12, 44)
        Me.chkInIntegradoAD.Name = "chkInIntegradoAD"
        Me.chkInIntegradoAD.Size = New System.Drawing.Size(259, 18)
        Me.chkInIntegradoAD.TabIndex = 6
        Me.chkInIntegradoAD.Text = "Utiliza a integração com o Active Directory"
        Me.chkInIntegradoAD.UseVisualStyleBackColor = False
        '
        'chkInIntegradoGP
        '
        Me.chkInIntegradoGP.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoGP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoGP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoGP.HelpContextID = 990260013
        Me.chkInIntegradoGP.Location = New System.Drawing.Point(12, 68)
        Me.chkInIntegradoGP.Name = "chkInIntegradoGP"
        Me.chkInIntegradoGP.Size = New System.Drawing.Size(259, 18)
        Me.chkInIntegradoGP.TabIndex = 8
        Me.chkInIntegradoGP.Text = "Utiliza a integração com o sistema GARMETIX GP"
        Me.chkInIntegradoGP.UseVisualStyleBackColor = False
        '
        'chkInAcessoEstendido
        '
        Me.chkInAcessoEstendido.BackColor = System.Drawing.SystemColors.Control
        Me.chkInAcessoEstendido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInAcessoEstendido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInAcessoEstendido.HelpContextID = 991010000
        Me.chkInAcessoEstendido.Location = New System.Drawing.Point(12, 188)
        Me.chkInAcessoEstendido.Name = "chkInAcessoEstendido"
        Me.chkInAcessoEstendido.Size = New System.Drawing.Size(217, 18)
        Me.chkInAcessoEstendido.TabIndex = 17
        Me.chkInAcessoEstendido.Text = "Utiliza o controle de acesso estendido"
        Me.chkInAcessoEstendido.UseVisualStyleBackColor = False
        '
        'chkInAutenticacaoCPF
        '
        Me.chkInAutenticacaoCPF.BackColor = System.Drawing.SystemColors.Control
        Me.chkInAutenticacaoCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInAutenticacaoCPF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInAutenticacaoCPF.Location = New System.Drawing.Point(12, 212)
        Me.chkInAutenticacaoCPF.Name = "chkInAutenticacaoCPF"
        Me.chkInAutenticacaoCPF.Size = New System.Drawing.Size(267, 18)
        Me.chkInAutenticacaoCPF.TabIndex = 18
        Me.chkInAutenticacaoCPF.Text = "Utiliza a autenticação do usuário pelo CPF"
        Me.chkInAutenticacaoCPF.UseVisualStyleBackColor = False
        '
        'chkNrTentativasBloqueio
        '
        Me.chkNrTentativasBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.chkNrTentativasBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNrTentativasBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNrTentativasBloqueio.HelpContextID = 991010000
        Me.chkNrTentativasBloqueio.Location = New System.Drawing.Point(12, 116)
        Me.chkNrTentativasBloqueio.Name = "chkNrTentativasBloqueio"
        Me.chkNrTentativasBloqueio.Size = New System.Drawing.Size(185, 18)
        Me.chkNrTentativasBloqueio.TabIndex = 12
        Me.chkNrTentativasBloqueio.Text = "Bloqueia o usuário após exceder"
        Me.chkNrTentativasBloqueio.UseVisualStyleBackColor = False
        '
        'chkNrTentativasAcesso
        '
        Me.chkNrTentativasAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.chkNrTentativasAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNrTentativasAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNrTentativasAcesso.HelpContextID = 991010000
        Me.chkNrTentativasAcesso.Location = New System.Drawing.Point(12, 92)
        Me.chkNrTentativasAcesso.Name = "chkNrTentativasAcesso"
        Me.chkNrTentativasAcesso.Size = New System.Drawing.Size(229, 18)
        Me.chkNrTentativasAcesso.TabIndex = 10
        Me.chkNrTentativasAcesso.Text = "Aborta o acesso ao sistema após exceder"
        Me.chkNrTentativasAcesso.UseVisualStyleBackColor = False
        '
        'chkInAcessoIntegrado
        '
        Me.chkInAcessoIntegrado.BackColor = System.Drawing.SystemColors.Control
        Me.chkInAcessoIntegrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInAcessoIntegrado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInAcessoIntegrado.HelpContextID = 991010000
        Me.chkInAcessoIntegrado.Location = New System.Drawing.Point(12, 20)
        Me.chkInAcessoIntegrado.Name = "chkInAcessoIntegrado"
        Me.chkInAcessoIntegrado.Size = New System.Drawing.Size(281, 18)
        Me.chkInAcessoIntegrado.TabIndex = 5
        Me.chkInAcessoIntegrado.Text = "Utiliza autenticação integrada no acesso ao sistema"
        Me.chkInAcessoIntegrado.UseVisualStyleBackColor = False
        '
        'mskNrTentativasAcesso
        '
        Me.mskNrTentativasAcesso.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrTentativasAcesso.ConsiderNullAsZero = False
        Me.mskNrTentativasAcesso.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskNrTentativasAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrTentativasAcesso.HelpContextID = 991010000
        Me.mskNrTentativasAcesso.KeyPreview = True
        Me.mskNrTentativasAcesso.Location = New System.Drawing.Point(242, 92)
        Me.mskNrTentativasAcesso.Mask = "#0"
        Me.mskNrTentativasAcesso.Name = "mskNrTentativasAcesso"
        Me.mskNrTentativasAcesso.Required = True
        Me.mskNrTentativasAcesso.Size = New System.Drawing.Size(25, 20)
        Me.mskNrTentativasAcesso.TabIndex = 11
        '
        'mskNrTentativasBloqueio
        '
        Me.mskNrTentativasBloqueio.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrTentativasBloqueio.ConsiderNullAsZero = False
        Me.mskNrTentativasBloqueio.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskNrTentativasBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrTentativasBloqueio.HelpContextID = 991010000
        Me.mskNrTentativasBloqueio.KeyPreview = True
        Me.mskNrTentativasBloqueio.Location = New System.Drawing.Point(198, 116)
        Me.mskNrTentativasBloqueio.Mask = "#0"
        Me.mskNrTentativasBloqueio.Name = "mskNrTentativasBloqueio"
        Me.mskNrTentativasBloqueio.Required = True
        Me.mskNrTentativasBloqueio.Size = New System.Drawing.Size(25, 20)
        Me.mskNrTentativasBloqueio.TabIndex = 13
        '
        'mskNrTamanhoSenha
        '
        Me.mskNrTamanhoSenha.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrTamanhoSenha.ConsiderNullAsZero = False
        Me.mskNrTamanhoSenha.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskNrTamanhoSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrTamanhoSenha.HelpContextID = 991010000
        Me.mskNrTamanhoSenha.KeyPreview = True
        Me.mskNrTamanhoSenha.Location = New System.Drawing.Point(238, 140)
        Me.mskNrTamanhoSenha.Mask = "#0"
        Me.mskNrTamanhoSenha.Name = "mskNrTamanhoSenha"
        Me.mskNrTamanhoSenha.Required = True
        Me.mskNrTamanhoSenha.Size = New System.Drawing.Size(25, 20)
        Me.mskNrTamanhoSenha.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(276, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 18)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "caracter(es)"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(236, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 18)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "tentativa(s) de acesso"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(280, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 18)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "tentativa(s)"
        '
        'tabParametros_TabPage1
        '
        Me.tabParametros_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabParametros_TabPage1.Controls.Add(Me.fraOpcoesUsuario)
        Me.tabParametros_TabPage1.Controls.Add(Me.Frame3)
        Me.tabParametros_TabPage1.Controls.Add(Me.fraPlanilhaEletronica)
        Me.tabParametros_TabPage1.Controls.Add(Me.fraTipoConsulta)
        Me.tabParametros_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabParametros_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabParametros_TabPage1.Name = "tabParametros_TabPage1"
        Me.tabParametros_TabPage1.Size = New System.Drawing.Size(502, 391)
        Me.tabParametros_TabPage1.TabIndex = 1
        Me.tabParametros_TabPage1.Text = "Usuário"
        '
        'fraOpcoesUsuario
        '
        Me.fraOpcoesUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.fraOpcoesUsuario.Controls.Add(Me.chkInSubstituiArquivo)
        Me.fraOpcoesUsuario.Controls.Add(Me.chkEnterComoTab)
        Me.fraOpcoesUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOpcoesUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOpcoesUsuario.Location = New System.Drawing.Point(12, 72)
        Me.fraOpcoesUsuario.Name = "fraOpcoesUsuario"
        Me.fraOpcoesUsuario.Size = New System.Drawing.Size(481, 89)
        Me.fraOpcoesUsuario.TabIndex = 19
        Me.fraOpcoesUsuario.TabStop = False
        Me.fraOpcoesUsuario.Text = "Opções"
        '
        'chkInSubstituiArquivo
        '
        Me.chkInSubstituiArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.chkInSubstituiArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInSubstituiArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInSubstituiArquivo.HelpContextID = 991010000
        Me.chkInSubstituiArquivo.Location = New System.Drawing.Point(12, 52)
        Me.chkInSubstituiArquivo.Name = "chkInSubstituiArquivo"
        Me.chkInSubstituiArquivo.Size = New System.Drawing.Size(305, 18)
        Me.chkInSubstituiArquivo.TabIndex = 20
        Me.chkInSubstituiArquivo.Text = "Substituir automaticamente o arquivo de relatório existente"
        Me.chkInSubstituiArquivo.UseVisualStyleBackColor = False
        '
        'chkEnterComoTab
        '
        Me.chkEnterComoTab.BackColor = System.Drawing.SystemColors.Control
        Me.chkEnterComoTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnterComoTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEnterComoTab.HelpContextID = 991010000
        Me.chkEnterComoTab.Location = New System.Drawing.Point(12, 24)
        Me.chkEnterComoTab.Name = "chkEnterComoTab"
        Me.chkEnterComoTab.Size = New System.Drawing.Size(241, 18)
        Me.chkEnterComoTab.TabIndex = 19
        Me.chkEnterComoTab.Text = "Enter com o mesmo comportamento do TAB "
        Me.chkEnterComoTab.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.mskTempoProtecaoTela)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(481, 53)
        Me.Frame3.TabIndex = 18
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Tempo para ativação da proteção de tela"
        '
        'mskTempoProtecaoTela
        '
        Me.mskTempoProtecaoTela.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTempoProtecaoTela.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskTempoProtecaoTela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTempoProtecaoTela.HelpContextID = 991010000
        Me.mskTempoProtecaoTela.KeyPreview = True
        Me.mskTempoProtecaoTela.Location = New System.Drawing.Point(12, 20)
        Me.mskTempoProtecaoTela.Mask = "#0"
        Me.mskTempoProtecaoTela.Name = "mskTempoProtecaoTela"
        Me.mskTempoProtecaoTela.Required = True
        Me.mskTempoProtecaoTela.Size = New System.Drawing.Size(29, 20)
        Me.mskTempoProtecaoTela.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(48, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 18)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "minutos (0-30)"
        '
        'fraPlanilhaEletronica
        '
        Me.fraPlanilhaEletronica.BackColor = System.Drawing.SystemColors.Control
        Me.fraPlanilhaEletronica.Controls.Add(Me.optOpenOffice)
        Me.fraPlanilhaEletronica.Controls.Add(Me.optMicrosoftExcel)
        Me.fraPlanilhaEletronica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPlanilhaEletronica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPlanilhaEletronica.Location = New System.Drawing.Point(12, 168)
        Me.fraPlanilhaEletronica.Name = "fraPlanilhaEletronica"
        Me.fraPlanilhaEletronica.Size = New System.Drawing.Size(161, 69)
        Me.fraPlanilhaEletronica.TabIndex = 21
        Me.fraPlanilhaEletronica.TabStop = False
        Me.fraPlanilhaEletronica.Text = "Planilha eletrônica"
        '
        'optOpenOffice
        '
        Me.optOpenOffice.BackColor = System.Drawing.SystemColors.Control
        Me.optOpenOffice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOpenOffice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOpenOffice.HelpContextID = 991010000
        Me.optOpenOffice.Location = New System.Drawing.Point(12, 43)
        Me.optOpenOffice.Name = "optOpenOffice"
        Me.optOpenOffice.Size = New System.Drawing.Size(101, 18)
        Me.optOpenOffice.TabIndex = 22
        Me.optOpenOffice.TabStop = True
        Me.optOpenOffice.Text = "LibreOffice"
        Me.optOpenOffice.UseVisualStyleBackColor = False
        '
        'optMicrosoftExcel
        '
        Me.optMicrosoftExcel.BackColor = System.Drawing.SystemColors.Control
        Me.optMicrosoftExcel.Checked = True
        Me.optMicrosoftExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMicrosoftExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMicrosoftExcel.HelpContextID = 991010000
        Me.optMicrosoftExcel.Location = New System.Drawing.Point(12, 20)
        Me.optMicrosoftExcel.Name = "optMicrosoftExcel"
        Me.optMicrosoftExcel.Size = New System.Drawing.Size(109, 18)
        Me.optMicrosoftExcel.TabIndex = 21
        Me.optMicrosoftExcel.TabStop = True
        Me.optMicrosoftExcel.Text = "Microsoft Excel"
        Me.optMicrosoftExcel.UseVisualStyleBackColor = False
        '
        'fraTipoConsulta
        '
        Me.fraTipoConsulta.BackColor = System.Drawing.SystemColors.Control
        Me.fraTipoConsulta.Controls.Add(Me.optInTipoConsulta_000)
        Me.fraTipoConsulta.Controls.Add(Me.optInTipoConsulta_001)
        Me.fraTipoConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTipoConsulta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTipoConsulta.Location = New System.Drawing.Point(188, 168)
        Me.fraTipoConsulta.Name = "fraTipoConsulta"
        Me.fraTipoConsulta.Size = New System.Drawing.Size(165, 69)
        Me.fraTipoConsulta.TabIndex = 23
        Me.fraTipoConsulta.TabStop = False
        Me.fraTipoConsulta.Text = "Tipo de consulta"
        '
        'optInTipoConsulta_000
        '
        Me.optInTipoConsulta_000.BackColor = System.Drawing.SystemColors.Control
        Me.optInTipoConsulta_000.Checked = True
        Me.optInTipoConsulta_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInTipoConsulta_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInTipoConsulta_000.HelpContextID = 991010000
        Me.optInTipoConsulta_000.Location = New System.Drawing.Point(12, 20)
        Me.optInTipoConsulta_000.Name = "optInTipoConsulta_000"
        Me.optInTipoConsulta_000.Size = New System.Drawing.Size(109, 18)
        Me.optInTipoConsulta_000.TabIndex = 23
        Me.optInTipoConsulta_000.TabStop = True
        Me.optInTipoConsulta_000.Text = "Padrão"
        Me.optInTipoConsulta_000.UseVisualStyleBackColor = False
        '
        'optInTipoConsulta_001
        '
        Me.optInTipoConsulta_001.BackColor = System.Drawing.SystemColors.Control
        Me.optInTipoConsulta_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInTipoConsulta_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInTipoConsulta_001.HelpContextID = 991010000
        Me.optInTipoConsulta_001.Location = New System.Drawing.Point(12, 43)
        Me.optInTipoConsulta_001.Name = "optInTipoConsulta_001"
        Me.optInTipoConsulta_001.Size = New System.Drawing.Size(101, 18)
        Me.optInTipoConsulta_001.TabIndex = 24
        Me.optInTipoConsulta_001.TabStop = True
        Me.optInTipoConsulta_001.Text = "Estendida"
        Me.optInTipoConsulta_001.UseVisualStyleBackColor = False
        '
        'tabParametros_TabPage2
        '
        Me.tabParametros_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabParametros_TabPage2.Controls.Add(Me.fraDadosConexao)
        Me.tabParametros_TabPage2.Controls.Add(Me.fraSistemas)
        Me.tabParametros_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabParametros_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabParametros_TabPage2.Name = "tabParametros_TabPage2"
        Me.tabParametros_TabPage2.Size = New System.Drawing.Size(502, 391)
        Me.tabParametros_TabPage2.TabIndex = 2
        Me.tabParametros_TabPage2.Text = "Conexões"
        '
        'fraDadosConexao
        '
        Me.fraDadosConexao.BackColor = System.Drawing.SystemColors.Control
        Me.fraDadosConexao.Controls.Add(Me.optInPersonalizada_001)
        Me.fraDadosConexao.Controls.Add(Me.optInPersonalizada_000)
        Me.fraDadosConexao.Controls.Add(Me.chkInDesativada)
        Me.fraDadosConexao.Controls.Add(Me.cmdAplica)
        Me.fraDadosConexao.Controls.Add(Me.cboDSN)
        Me.fraDadosConexao.Controls.Add(Me.cboDriver)
        Me.fraDadosConexao.Controls.Add(Me.cmdTestaConexao)
        Me.fraDadosConexao.Controls.Add(Me.mskServer)
        Me.fraDadosConexao.Controls.Add(Me.mskDatabase)
        Me.fraDadosConexao.Controls.Add(Me.mskUID)
        Me.fraDadosConexao.Controls.Add(Me.mskPWD)
        Me.fraDadosConexao.Controls.Add(Me.lblDSN)
        Me.fraDadosConexao.Controls.Add(Me.lblDriver)
        Me.fraDadosConexao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDadosConexao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDadosConexao.Location = New System.Drawing.Point(184, 12)
        Me.fraDadosConexao.Name = "fraDadosConexao"
        Me.fraDadosConexao.Size = New System.Drawing.Size(309, 289)
        Me.fraDadosConexao.TabIndex = 26
        Me.fraDadosConexao.TabStop = False
        Me.fraDadosConexao.Text = "Dados da conexão"
        '
        'optInPersonalizada_001
        '
        Me.optInPersonalizada_001.BackColor = System.Drawing.SystemColors.Control
        Me.optInPersonalizada_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInPersonalizada_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInPersonalizada_001.Location = New System.Drawing.Point(12, 60)
        Me.optInPersonalizada_001.Name = "optInPersonalizada_001"
        Me.optInPersonalizada_001.Size = New System.Drawing.Size(281, 18)
        Me.optInPersonalizada_001.TabIndex = 28
        Me.optInPersonalizada_001.TabStop = True
        Me.optInPersonalizada_001.Text = "Utiliza configuração personalizada"
        Me.optInPersonalizada_001.UseVisualStyleBackColor = False
        '
        'optInPersonalizada_000
        '
        Me.optInPersonalizada_000.BackColor = System.Drawing.SystemColors.Control
        Me.optInPersonalizada_000.Checked = True
        Me.optInPersonalizada_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInPersonalizada_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInPersonalizada_000.Location = New System.Drawing.Point(12, 40)
        Me.optInPersonalizada_000.Name = "optInPersonalizada_000"
        Me.optInPersonalizada_000.Size = New System.Drawing.Size(281, 18)
        Me.optInPersonalizada_000.TabIndex = 27
        Me.optInPersonalizada_000.TabStop = True
        Me.optInPersonalizada_000.Text = "Utiliza a mesma configuração do sistema corrente"
        Me.optInPersonalizada_000.UseVisualStyleBackColor = False
        '
        'chkInDesativada
        '
        Me.chkInDesativada.BackColor = System.Drawing.SystemColors.Control
        Me.chkInDesativada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInDesativada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInDesativada.HelpContextID = 990260013
        Me.chkInDesativada.Location = New System.Drawing.Point(12, 20)
        Me.chkInDesativada.Name = "chkInDesativada"
        Me.chkInDesativada.Size = New System.Drawing.Size(289, 18)
        Me.chkInDesativada.TabIndex = 26
        Me.chkInDesativada.Text = "Conexão desativada"
        Me.chkInDesativada.UseVisualStyleBackColor = False
        '
        'cmdAplica
        '
        Me.cmdAplica.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAplica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAplica.Location = New System.Drawing.Point(216, 240)
        Me.cmdAplica.Name = "cmdAplica"
        Me.cmdAplica.Size = New System.Drawing.Size(77, 25)
        Me.cmdAplica.TabIndex = 36
        Me.cmdAplica.Text = "&Aplica"
        Me.cmdAplica.UseVisualStyleBackColor = False
        '
        'cboDSN
        '
        Me.cboDSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDSN.Location = New System.Drawing.Point(104, 84)
        Me.cboDSN.Name = "cboDSN"
        Me.cboDSN.Size = New System.Drawing.Size(189, 21)
        Me.cboDSN.Sorted = True
        Me.cboDSN.TabIndex = 29
        Me.cboDSN.Text = "cboDSN"
        '
        'cboDriver
        '
        Me.cboDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDriver.ItemDataValues = "SQL\ Server\r0"
        Me.cboDriver.Location = New System.Drawing.Point(104, 112)
        Me.cboDriver.Name = "cboDriver"
        Me.cboDriver.Size = New System.Drawing.Size(189, 21)
        Me.cboDriver.Sorted = True
        Me.cboDriver.TabIndex = 30
        Me.cboDriver.Text = "cboDriver"
        '
        'cmdTestaConexao
        '
        Me.cmdTestaConexao.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTestaConexao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestaConexao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTestaConexao.Location = New System.Drawing.Point(116, 240)
        Me.cmdTestaConexao.Name = "cmdTestaConexao"
        Me.cmdTestaConexao.Size = New System.Drawing.Size(93, 25)
        Me.cmdTestaConexao.TabIndex = 35
        Me.cmdTestaConexao.Text = "&Testa Conexão"
        Me.cmdTestaConexao.UseVisualStyleBackColor = False
        '
        'mskServer
        '
        Me.mskServer.Caption = "Servidor:"
        Me.mskServer.ConsiderNullAsZero = False
        Me.mskServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskServer.KeyPreview = True
        Me.mskServer.Location = New System.Drawing.Point(52, 140)
        Me.mskServer.MaxLength = 40
        Me.mskServer.Name = "mskServer"
        Me.mskServer.Size = New System.Drawing.Size(241, 20)
        Me.mskServer.TabIndex = 31
        '
        'mskDatabase
        '
        Me.mskDatabase.Caption = "Banco de dados:"
        Me.mskDatabase.ConsiderNullAsZero = False
        Me.mskDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDatabase.KeyPreview = True
        Me.mskDatabase.Location = New System.Drawing.Point(12, 212)
        Me.mskDatabase.MaxLength = 40
        Me.mskDatabase.Name = "mskDatabase"
        Me.mskDatabase.Size = New System.Drawing.Size(281, 20)
        Me.mskDatabase.TabIndex = 34
        '
        'mskUID
        '
        Me.mskUID.Caption = "Usuário:"
        Me.mskUID.ConsiderNullAsZero = False
        Me.mskUID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUID.KeyPreview = True
        Me.mskUID.Location = New System.Drawing.Point(56, 164)
        Me.mskUID.MaxLength = 40
        Me.mskUID.Name = "mskUID"
        Me.mskUID.Size = New System.Drawing.Size(237, 20)
        Me.mskUID.TabIndex = 32
        '
        'mskPWD
        '
        Me.mskPWD.Caption = "Senha:"
        Me.mskPWD.ConsiderNullAsZero = False
        Me.mskPWD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPWD.KeyPreview = True
        Me.mskPWD.Location = New System.Drawing.Point(60, 188)
        Me.mskPWD.MaxLength = 30
        Me.mskPWD.Name = "mskPWD"
        Me.mskPWD.PasswordChar = "*"
        Me.mskPWD.Size = New System.Drawing.Size(233, 20)
        Me.mskPWD.TabIndex = 33
        '
        'lblDSN
        '
        Me.lblDSN.BackColor = System.Drawing.SystemColors.Control
        Me.lblDSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDSN.Location = New System.Drawing.Point(52, 88)
        Me.lblDSN.Name = "lblDSN"
        Me.lblDSN.Size = New System.Drawing.Size(45, 17)
        Me.lblDSN.TabIndex = 52
        Me.lblDSN.Text = "DSN:"
        Me.lblDSN.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDriver
        '
        Me.lblDriver.BackColor = System.Drawing.SystemColors.Control
        Me.lblDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDriver.Location = New System.Drawing.Point(52, 116)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(45, 17)
        Me.lblDriver.TabIndex = 50
        Me.lblDriver.Text = "Driver:"
        Me.lblDriver.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraSistemas
        '
        Me.fraSistemas.BackColor = System.Drawing.SystemColors.Control
        Me.fraSistemas.Controls.Add(Me.tvwSistemas)
        Me.fraSistemas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSistemas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSistemas.Location = New System.Drawing.Point(12, 12)
        Me.fraSistemas.Name = "fraSistemas"
        Me.fraSistemas.Size = New System.Drawing.Size(165, 289)
        Me.fraSistemas.TabIndex = 25
        Me.fraSistemas.TabStop = False
        Me.fraSistemas.Text = "Sistemas"
        '
        'tvwSistemas
        '
        Me.tvwSistemas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwSistemas.HideSelection = False
        Me.tvwSistemas.ImageIndex = 0
        Me.tvwSistemas.ImageList = Me.imlSistemas
        Me.tvwSistemas.Indent = 20
        Me.tvwSistemas.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwSistemas.Location = New System.Drawing.Point(8, 20)
        Me.tvwSistemas.Name = "tvwSistemas"
        Me.tvwSistemas.SelectedImageIndex = 0
        Me.tvwSistemas.ShowRootLines = False
        Me.tvwSistemas.Size = New System.Drawing.Size(149, 257)
        Me.tvwSistemas.TabIndex = 25
        '
        'tabParametros_TabPage3
        '
        Me.tabParametros_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.tabParametros_TabPage3.Controls.Add(Me.fraAutenticacaoGD)
        Me.tabParametros_TabPage3.Controls.Add(Me.fraConfiguracaoGD)
        Me.tabParametros_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.tabParametros_TabPage3.Name = "tabParametros_TabPage3"
        Me.tabParametros_TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.tabParametros_TabPage3.Size = New System.Drawing.Size(502, 391)
        Me.tabParametros_TabPage3.TabIndex = 3
        Me.tabParametros_TabPage3.Text = "Processo Digital"
        '
        'fraAutenticacaoGD
        '
        Me.fraAutenticacaoGD.Controls.Add(Me.mskEntidadeTenant)
        Me.fraAutenticacaoGD.Controls.Add(Me.mskMunicipioTenant)
        Me.fraAutenticacaoGD.Controls.Add(Me.mskSegredoAuth)
        Me.fraAutenticacaoGD.Controls.Add(Me.mskServidorAuth)
        Me.fraAutenticacaoGD.Location = New System.Drawing.Point(12, 230)
        Me.fraAutenticacaoGD.Name = "fraAutenticacaoGD"
        Me.fraAutenticacaoGD.Size = New System.Drawing.Size(479, 127)
        Me.fraAutenticacaoGD.TabIndex = 1
        Me.fraAutenticacaoGD.TabStop = False
        Me.fraAutenticacaoGD.Text = "Autenticação"
        '
        'mskEntidadeTenant
        '
        Me.mskEntidadeTenant.Caption = "Entidade:"
        Me.mskEntidadeTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskEntidadeTenant.KeyPreview = True
        Me.mskEntidadeTenant.Location = New System.Drawing.Point(50, 97)
        Me.mskEntidadeTenant.MaxLength = 100
        Me.mskEntidadeTenant.Name = "mskEntidadeTenant"
        Me.mskEntidadeTenant.Size = New System.Drawing.Size(235, 20)
        Me.mskEntidadeTenant.TabIndex = 3
        '
        'mskMunicipioTenant
        '
        Me.mskMunicipioTenant.Caption = "Município:"
        Me.mskMunicipioTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskMunicipioTenant.KeyPreview = True
        Me.mskMunicipioTenant.Location = New System.Drawing.Point(46, 71)
        Me.mskMunicipioTenant.MaxLength = 100
        Me.mskMunicipioTenant.Name = "mskMunicipioTenant"
        Me.mskMunicipioTenant.Size = New System.Drawing.Size(239, 20)
        Me.mskMunicipioTenant.TabIndex = 2
        '
        'mskSegredoAuth
        '
        Me.mskSegredoAuth.Caption = "Segredo:"
        Me.mskSegredoAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSegredoAuth.KeyPreview = True
        Me.mskSegredoAuth.Location = New System.Drawing.Point(54, 45)
        Me.mskSegredoAuth.MaxLength = 2000
        Me.mskSegredoAuth.Name = "mskSegredoAuth"
        Me.mskSegredoAuth.Size = New System.Drawing.Size(408, 20)
        Me.mskSegredoAuth.TabIndex = 1
        '
        'mskServidorAuth
        '
        Me.mskServidorAuth.Caption = "Servidor:"
        Me.mskServidorAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskServidorAuth.KeyPreview = True
        Me.mskServidorAuth.Location = New System.Drawing.Point(54, 19)
        Me.mskServidorAuth.MaxLength = 2000
        Me.mskServidorAuth.Name = "mskServidorAuth"
        Me.mskServidorAuth.Size = New System.Drawing.Size(408, 20)
        Me.mskServidorAuth.TabIndex = 0
        '
        'fraConfiguracaoGD
        '
        Me.fraConfiguracaoGD.Controls.Add(Me.SuLabel1)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskTimerNotificacaoGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskURLProvedorGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskProvedorGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskCategoriaAssuntoGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskTokenAdministradorGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.chkIntegradoGD)
        Me.fraConfiguracaoGD.Controls.Add(Me.mskServidorGD)
        Me.fraConfiguracaoGD.Location = New System.Drawing.Point(12, 12)
        Me.fraConfiguracaoGD.Name = "fraConfiguracaoGD"
        Me.fraConfiguracaoGD.Size = New System.Drawing.Size(479, 212)
        Me.fraConfiguracaoGD.TabIndex = 0
        Me.fraConfiguracaoGD.TabStop = False
        Me.fraConfiguracaoGD.Text = "Configurações"
        '
        'SuLabel1
        '
        Me.SuLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.SuLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuLabel1.Location = New System.Drawing.Point(136, 181)
        Me.SuLabel1.Name = "SuLabel1"
        Me.SuLabel1.Size = New System.Drawing.Size(81, 18)
        Me.SuLabel1.TabIndex = 43
        Me.SuLabel1.Text = "minutos (3-60)"
        '
        'mskTimerNotificacaoGD
        '
        Me.mskTimerNotificacaoGD.Caption = "Notificação:"
        Me.mskTimerNotificacaoGD.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskTimerNotificacaoGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTimerNotificacaoGD.KeyPreview = True
        Me.mskTimerNotificacaoGD.Location = New System.Drawing.Point(34, 179)
        Me.mskTimerNotificacaoGD.Mask = "#0"
        Me.mskTimerNotificacaoGD.Name = "mskTimerNotificacaoGD"
        Me.mskTimerNotificacaoGD.Size = New System.Drawing.Size(96, 20)
        Me.mskTimerNotificacaoGD.TabIndex = 6
        '
        'mskURLProvedorGD
        '
        Me.mskURLProvedorGD.Caption = "URL Provedor:"
        Me.mskURLProvedorGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskURLProvedorGD.KeyPreview = True
        Me.mskURLProvedorGD.Location = New System.Drawing.Point(26, 153)
        Me.mskURLProvedorGD.MaxLength = 2000
        Me.mskURLProvedorGD.Name = "mskURLProvedorGD"
        Me.mskURLProvedorGD.Size = New System.Drawing.Size(436, 20)
        Me.mskURLProvedorGD.TabIndex = 5
        '
        'mskProvedorGD
        '
        Me.mskProvedorGD.Caption = "Provedor:"
        Me.mskProvedorGD.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskProvedorGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProvedorGD.KeyPreview = True
        Me.mskProvedorGD.Location = New System.Drawing.Point(50, 49)
        Me.mskProvedorGD.Mask = "#"
        Me.mskProvedorGD.Name = "mskProvedorGD"
        Me.mskProvedorGD.Size = New System.Drawing.Size(76, 20)
        Me.mskProvedorGD.TabIndex = 1
        '
        'mskCategoriaAssuntoGD
        '
        Me.mskCategoriaAssuntoGD.Caption = "Categoria assunto:"
        Me.mskCategoriaAssuntoGD.DataType = PrilaLio.BravoVexDataType.Number
        Me.mskCategoriaAssuntoGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCategoriaAssuntoGD.KeyPreview = True
        Me.mskCategoriaAssuntoGD.Location = New System.Drawing.Point(10, 127)
        Me.mskCategoriaAssuntoGD.Mask = "#####"
        Me.mskCategoriaAssuntoGD.Name = "mskCategoriaAssuntoGD"
        Me.mskCategoriaAssuntoGD.Size = New System.Drawing.Size(145, 20)
        Me.mskCategoriaAssuntoGD.TabIndex = 4
        '
        'mskTokenAdministradorGD
        '
        Me.mskTokenAdministradorGD.Caption = "Token:"
        Me.mskTokenAdministradorGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTokenAdministradorGD.KeyPreview = True
        Me.mskTokenAdministradorGD.Location = New System.Drawing.Point(62, 101)
        Me.mskTokenAdministradorGD.MaxLength = 2000
        Me.mskTokenAdministradorGD.Name = "mskTokenAdministradorGD"
        Me.mskTokenAdministradorGD.Size = New System.Drawing.Size(400, 20)
        Me.mskTokenAdministradorGD.TabIndex = 3
        '
        'chkIntegradoGD
        '
        Me.chkIntegradoGD.Location = New System.Drawing.Point(12, 20)
        Me.chkIntegradoGD.Name = "chkIntegradoGD"
        Me.chkIntegradoGD.Size = New System.Drawing.Size(252, 18)
        Me.chkIntegradoGD.TabIndex = 0
        Me.chkIntegradoGD.Text = "Utiliza a integração com o Processo Digital"
        Me.chkIntegradoGD.UseVisualStyleBackColor = True
        '
        'mskServidorGD
        '
        Me.mskServidorGD.Caption = "Servidor:"
        Me.mskServidorGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskServidorGD.KeyPreview = True
        Me.mskServidorGD.Location = New System.Drawing.Point(54, 75)
        Me.mskServidorGD.MaxLength = 2000
        Me.mskServidorGD.Name = "mskServidorGD"
        Me.mskServidorGD.Size = New System.Drawing.Size(408, 20)
        Me.mskServidorGD.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(519, 39)
        Me.sbbButtonBar.TabIndex = 37
        '
        'frmParametros
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(519, 467)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabParametros)
        Me.HelpContextID = 991010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(423, 236)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Parâmetros"
        CType(Me.imlSistemas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabParametros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabParametros.ResumeLayout(False)
        Me.tabParametros_TabPage0.ResumeLayout(False)
        Me.fraEventos.ResumeLayout(False)
        CType(Me.mskNrDias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOpcoesGerais.ResumeLayout(False)
        Me.fraAcessoSistema.ResumeLayout(False)
        CType(Me.mskNrTentativasAcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrTentativasBloqueio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrTamanhoSenha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabParametros_TabPage1.ResumeLayout(False)
        Me.fraOpcoesUsuario.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        CType(Me.mskTempoProtecaoTela, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPlanilhaEletronica.ResumeLayout(False)
        Me.fraTipoConsulta.ResumeLayout(False)
        Me.tabParametros_TabPage2.ResumeLayout(False)
        Me.fraDadosConexao.ResumeLayout(False)
        CType(Me.mskServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPWD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSistemas.ResumeLayout(False)
        Me.tabParametros_TabPage3.ResumeLayout(False)
        Me.fraAutenticacaoGD.ResumeLayout(False)
        CType(Me.mskEntidadeTenant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskMunicipioTenant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSegredoAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskServidorAuth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraConfiguracaoGD.ResumeLayout(False)
        CType(Me.mskTimerNotificacaoGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskURLProvedorGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProvedorGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCategoriaAssuntoGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTokenAdministradorGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskServidorGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents imlSistemas As PrilaLio.SUImageList
    Public WithEvents tabParametros As PrilaLio.SUTab
    Public WithEvents tabParametros_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents fraEventos As PrilaLio.SUFrame
    Public WithEvents chkInUtilizacaoLog As PrilaLio.SUCheckBox
    Public WithEvents chkInLimpezaAutomatica As PrilaLio.SUCheckBox
    Public WithEvents mskNrDias As PrilaLio.BravoVex
    Public WithEvents lblNrDias As PrilaLio.SULabel
    Public WithEvents fraOpcoesGerais As PrilaLio.SUFrame
    Public WithEvents chkInBloqueioDocumentoFD As PrilaLio.SUCheckBox
    Public WithEvents fraAcessoSistema As PrilaLio.SUFrame
    Public WithEvents chkInIntegradoGPExclusivo As PrilaLio.SUCheckBox
    Public WithEvents chkInIntegradoADExclusivo As PrilaLio.SUCheckBox
    Public WithEvents chkNrTamanhoSenha As PrilaLio.SUCheckBox
    Public WithEvents chkInSenhaForte As PrilaLio.SUCheckBox
    Public WithEvents chkInIntegradoAD As PrilaLio.SUCheckBox
    Public WithEvents chkInIntegradoGP As PrilaLio.SUCheckBox
    Public WithEvents chkInAcessoEstendido As PrilaLio.SUCheckBox
    Public WithEvents chkNrTentativasBloqueio As PrilaLio.SUCheckBox
    Public WithEvents chkNrTentativasAcesso As PrilaLio.SUCheckBox
    Public WithEvents chkInAcessoIntegrado As PrilaLio.SUCheckBox
    Public WithEvents mskNrTentativasAcesso As PrilaLio.BravoVex
    Public WithEvents mskNrTentativasBloqueio As PrilaLio.BravoVex
    Public WithEvents mskNrTamanhoSenha As PrilaLio.BravoVex
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents tabParametros_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents fraOpcoesUsuario As PrilaLio.SUFrame
    Public WithEvents chkInSubstituiArquivo As PrilaLio.SUCheckBox
    Public WithEvents chkEnterComoTab As PrilaLio.SUCheckBox
    Public WithEvents Frame3 As PrilaLio.SUFrame
    Public WithEvents mskTempoProtecaoTela As PrilaLio.BravoVex
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents fraPlanilhaEletronica As PrilaLio.SUFrame
    Public WithEvents optOpenOffice As PrilaLio.SUOptionButton
    Public WithEvents optMicrosoftExcel As PrilaLio.SUOptionButton
    Public WithEvents fraTipoConsulta As PrilaLio.SUFrame
    Public WithEvents optInTipoConsulta_000 As PrilaLio.SUOptionButton
    Public WithEvents optInTipoConsulta_001 As PrilaLio.SUOptionButton
    Public WithEvents tabParametros_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents fraDadosConexao As PrilaLio.SUFrame
    Public WithEvents optInPersonalizada_001 As PrilaLio.SUOptionButton
    Public WithEvents optInPersonalizada_000 As PrilaLio.SUOptionButton
    Public WithEvents chkInDesativada As PrilaLio.SUCheckBox
    Public WithEvents cmdAplica As PrilaLio.SUCommandButton
    Public WithEvents cboDSN As PrilaLio.SUComboBox
    Public WithEvents cboDriver As PrilaLio.SUComboBox
    Public WithEvents cmdTestaConexao As PrilaLio.SUCommandButton
    Public WithEvents mskServer As PrilaLio.BravoVex
    Public WithEvents mskDatabase As PrilaLio.BravoVex
    Public WithEvents mskUID As PrilaLio.BravoVex
    Public WithEvents mskPWD As PrilaLio.BravoVex
    Public WithEvents lblDSN As PrilaLio.SULabel
    Public WithEvents lblDriver As PrilaLio.SULabel
    Public WithEvents fraSistemas As PrilaLio.SUFrame
    Public WithEvents tvwSistemas As PrilaLio.SUTreeView
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents imlSistemas_Control As System.Windows.Forms.ImageList
    Public WithEvents tabParametros_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents fraConfiguracaoGD As PrilaLio.SUFrame
    Public WithEvents fraAutenticacaoGD As PrilaLio.SUFrame
    Public WithEvents mskSegredoAuth As PrilaLio.BravoVex
    Public WithEvents mskServidorAuth As PrilaLio.BravoVex
    Public WithEvents mskTokenAdministradorGD As PrilaLio.BravoVex
    Public WithEvents chkIntegradoGD As PrilaLio.SUCheckBox
    Public WithEvents mskServidorGD As PrilaLio.BravoVex
    Public WithEvents mskMunicipioTenant As PrilaLio.BravoVex
    Public WithEvents mskEntidadeTenant As PrilaLio.BravoVex
    Public WithEvents mskCategoriaAssuntoGD As PrilaLio.BravoVex
    Public WithEvents mskProvedorGD As PrilaLio.BravoVex
    Public WithEvents mskURLProvedorGD As PrilaLio.BravoVex
    Public WithEvents SuLabel1 As PrilaLio.SULabel
    Public WithEvents mskTimerNotificacaoGD As PrilaLio.BravoVex
    Public WithEvents chkInAutenticacaoCPF As PrilaLio.SUCheckBox
End Class
