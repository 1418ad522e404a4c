<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGruposUsuarios
    Inherits PrilaLio.SUForm

#Region " Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCodeAttribute()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents imlGrupoUsuarios As PrilaLio.SUImageList
    Public WithEvents imlIcones As PrilaLio.SUImageList
    Public WithEvents timPopUp As PrilaLio.SUTimer
    Public WithEvents dlgArquivo As PrilaLio.SUCommonDialog
    Public WithEvents timDragDrop As PrilaLio.SUTimer
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents tvwGruposUsuarios As PrilaLio.SUTreeView
    Public WithEvents mskFiltro As PrilaLio.BravoVex
    Public WithEvents fraPropriedades As PrilaLio.SUFrame
    Public WithEvents fraUsuario As PrilaLio.SUFrameNoBorder
    Public WithEvents fraAcessoIntegrado As PrilaLio.SUFrame
    Public WithEvents cmdSincronizaAD As PrilaLio.SUCommandButton
    Public WithEvents chkInAcessoIntegrado As PrilaLio.SUCheckBox
    Public WithEvents chkInIntegradoAD As PrilaLio.SUCheckBox
    Public WithEvents mskNmUsuarioAcessoIntegrado As PrilaLio.BravoVex
    Public WithEvents framImagem As PrilaLio.SUFrame
    Public WithEvents cmdSelecionaImagem As PrilaLio.SUFocusButton
    Public WithEvents picImagem As PrilaLio.SUPictureBox
    Public WithEvents cmdLimpaImagem As PrilaLio.SUFocusButton
    Public WithEvents cmdSenha As PrilaLio.SUCommandButton
    Public WithEvents fraExpiracao As PrilaLio.SUFrame
    Public WithEvents chkBloqueiaAcesso As PrilaLio.SUCheckBox
    Public WithEvents chkExpirada As PrilaLio.SUCheckBox
    Public WithEvents optExpiraEm As PrilaLio.SUOptionButton
    Public WithEvents optNuncaExpira As PrilaLio.SUOptionButton
    Public WithEvents mskNrDiasExpiracao As PrilaLio.BravoVex
    Public WithEvents lblNrDias As PrilaLio.SULabel
    Public WithEvents mskNmUsuario As PrilaLio.BravoVex
    Public WithEvents fraIdentificacao As PrilaLio.SUFrame
    Public WithEvents cmdSincronizaGP As PrilaLio.SUCommandButton
    Public WithEvents chkInIntegradoGP As PrilaLio.SUCheckBox
    Public WithEvents mskNmCompletoUsuario As PrilaLio.BravoVex
    Public WithEvents mskNrMatricula As PrilaLio.BravoVex
    Public WithEvents mskNrCNPJCPF As PrilaLio.BravoVex
    Public WithEvents mskFuncionarioGP As PrilaLio.BravoVex
    Public WithEvents mskDsEmail As PrilaLio.BravoVex
    Public WithEvents mskNrCelular As PrilaLio.BravoVex
    Public WithEvents mskLocalGP As PrilaLio.BravoVex
    Public WithEvents mskDsObservacoes As PrilaLio.BravoVex
    Public WithEvents mskcdUsuario As PrilaLio.BravoVex
    Public WithEvents Label3_000 As PrilaLio.SULabel
    Public WithEvents fraGrupoUsuario As PrilaLio.SUFrameNoBorder
    Public WithEvents chkinAdministrador As PrilaLio.SUCheckBox
    Public WithEvents mskcdGrupoUsuario As PrilaLio.BravoVex
    Public WithEvents mskdsGrupoUsuario As PrilaLio.BravoVex
    Public WithEvents msknmGrupoUsuario As PrilaLio.BravoVex
    Public WithEvents Label2_000 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents mnuNovoGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents mnuNovoUsuario As PrilaLio.SUMenu
    Public WithEvents mnuDuplicarGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents mnuDuplicarUsuario As PrilaLio.SUMenu
    Public WithEvents mnuAssociarUsuarioGrupo As PrilaLio.SUMenu
    Public WithEvents mnuRemoverGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents mnuRemoverUsuario As PrilaLio.SUMenu
    Public WithEvents mnuTraco1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuAlterarSenha As PrilaLio.SUMenu
    Public WithEvents mnuTraco2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuNovoUsuarioSemNumeracaoAutomatica As PrilaLio.SUMenu
    Public WithEvents mnuImportaUsuarioAD As PrilaLio.SUMenu
    Public WithEvents mnuTraco3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPermissoes As PrilaLio.SUMenu
    Public WithEvents mnuCombinarPermissoes As PrilaLio.SUMenu
    Public WithEvents imlIcones_Control As System.Windows.Forms.ImageList
    Public WithEvents imlGrupoUsuarios_Control As System.Windows.Forms.ImageList
    Public WithEvents chkInIntegradoGD As PrilaLio.SUCheckBox
    Public WithEvents lblTermo As PrilaLio.SULabel
    Public WithEvents cmdVisualizaTermo As PrilaLio.SUFocusButton
    Public WithEvents cmdSelecionaTermo As PrilaLio.SUFocusButton
    Public WithEvents mskAutorizador As PrilaLio.BravoVex
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGruposUsuarios))
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlGrupoUsuarios = New PrilaLio.SUImageList()
        Me.imlGrupoUsuarios_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlIcones = New PrilaLio.SUImageList()
        Me.imlIcones_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.timPopUp = New PrilaLio.SUTimer(Me.components)
        Me.dlgArquivo = New PrilaLio.SUCommonDialog()
        Me.timDragDrop = New PrilaLio.SUTimer(Me.components)
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.tvwGruposUsuarios = New PrilaLio.SUTreeView()
        Me.mskFiltro = New PrilaLio.BravoVex()
        Me.fraPropriedades = New PrilaLio.SUFrame()
        Me.fraUsuario = New PrilaLio.SUFrameNoBorder()
        Me.fraAcessoIntegrado = New PrilaLio.SUFrame()
        Me.cmdSincronizaAD = New PrilaLio.SUCommandButton()
        Me.chkInAcessoIntegrado = New PrilaLio.SUCheckBox()
        Me.chkInIntegradoAD = New PrilaLio.SUCheckBox()
        Me.mskNmUsuarioAcessoIntegrado = New PrilaLio.BravoVex()
        Me.framImagem = New PrilaLio.SUFrame()
        Me.cmdSelecionaImagem = New PrilaLio.SUFocusButton()
        Me.picImagem = New PrilaLio.SUPictureBox()
        Me.cmdLimpaImagem = New PrilaLio.SUFocusButton()
        Me.cmdSenha = New PrilaLio.SUCommandButton()
        Me.fraExpiracao = New PrilaLio.SUFrame()
        Me.chkBloqueiaAcesso = New PrilaLio.SUCheckBox()
        Me.chkExpirada = New PrilaLio.SUCheckBox()
        Me.optExpiraEm = New PrilaLio.SUOptionButton()
        Me.optNuncaExpira = New PrilaLio.SUOptionButton()
        Me.mskNrDiasExpiracao = New PrilaLio.BravoVex()
        Me.lblNrDias = New PrilaLio.SULabel()
        Me.mskNmUsuario = New PrilaLio.BravoVex()
        Me.fraIdentificacao = New PrilaLio.SUFrame()
        Me.lblTermo = New PrilaLio.SULabel()
        Me.cmdVisualizaTermo = New PrilaLio.SUFocusButton()
        Me.cmdSelecionaTermo = New PrilaLio.SUFocusButton()
        Me.mskAutorizador = New PrilaLio.BravoVex()
        Me.chkInIntegradoGD = New PrilaLio.SUCheckBox()
        Me.cmdSincronizaGP = New PrilaLio.SUCommandButton()
        Me.chkInIntegradoGP = New PrilaLio.SUCheckBox()
        Me.mskNmCompletoUsuario = New PrilaLio.BravoVex()
        Me.mskNrMatricula = New PrilaLio.BravoVex()
        Me.mskNrCNPJCPF = New PrilaLio.BravoVex()
        Me.mskFuncionarioGP = New PrilaLio.BravoVex()
        Me.mskDsEmail = New PrilaLio.BravoVex()
        Me.mskNrCelular = New PrilaLio.BravoVex()
        Me.mskLocalGP = New PrilaLio.BravoVex()
        Me.mskDsObservacoes = New PrilaLio.BravoVex()
        Me.mskcdUsuario = New PrilaLio.BravoVex()
        Me.Label3_000 = New PrilaLio.SULabel()
        Me.fraGrupoUsuario = New PrilaLio.SUFrameNoBorder()
        Me.chkinAdministrador = New PrilaLio.SUCheckBox()
        Me.mskcdGrupoUsuario = New PrilaLio.BravoVex()
        Me.mskdsGrupoUsuario = New PrilaLio.BravoVex()
        Me.msknmGrupoUsuario = New PrilaLio.BravoVex()
        Me.Label2_000 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuGrupoUsuarios = New PrilaLio.SUMenu()
        Me.mnuNovoGrupoUsuarios = New PrilaLio.SUMenu()
        Me.mnuNovoUsuario = New PrilaLio.SUMenu()
        Me.mnuDuplicarGrupoUsuarios = New PrilaLio.SUMenu()
        Me.mnuDuplicarUsuario = New PrilaLio.SUMenu()
        Me.mnuAssociarUsuarioGrupo = New PrilaLio.SUMenu()
        Me.mnuRemoverGrupoUsuarios = New PrilaLio.SUMenu()
        Me.mnuRemoverUsuario = New PrilaLio.SUMenu()
        Me.mnuTraco1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAlterarSenha = New PrilaLio.SUMenu()
        Me.mnuTraco2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNovoUsuarioSemNumeracaoAutomatica = New PrilaLio.SUMenu()
        Me.mnuImportaUsuarioAD = New PrilaLio.SUMenu()
        Me.mnuTraco3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPermissoes = New PrilaLio.SUMenu()
        Me.mnuCombinarPermissoes = New PrilaLio.SUMenu()
        CType(Me.imlGrupoUsuarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlIcones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.mskFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPropriedades.SuspendLayout()
        Me.fraUsuario.SuspendLayout()
        Me.fraAcessoIntegrado.SuspendLayout()
        CType(Me.mskNmUsuarioAcessoIntegrado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framImagem.SuspendLayout()
        CType(Me.picImagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraExpiracao.SuspendLayout()
        CType(Me.mskNrDiasExpiracao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraIdentificacao.SuspendLayout()
        CType(Me.mskAutorizador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmCompletoUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCNPJCPF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFuncionarioGP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDsEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCelular, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLocalGP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDsObservacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraGrupoUsuario.SuspendLayout()
        CType(Me.mskcdGrupoUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsGrupoUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmGrupoUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlGrupoUsuarios
        '
        Me.imlGrupoUsuarios.ImageList = Me.imlGrupoUsuarios_Control
        Me.imlGrupoUsuarios.MaskColor = System.Drawing.Color.Magenta
        Me.imlGrupoUsuarios.Name = "imlGrupoUsuarios"
        Me.imlGrupoUsuarios.Name6 = "imlGrupoUsuarios"
        Me.imlGrupoUsuarios.ParentForm = Me
        '
        'imlGrupoUsuarios_Control
        '
        Me.imlGrupoUsuarios_Control.ImageStream = CType(resources.GetObject("imlGrupoUsuarios_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlGrupoUsuarios_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Administrador" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "Grupo de Usuários" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" & Global.Microsoft.VisualBasic.ChrW(13) & "Administrad" & _
            "ores" & Global.Microsoft.VisualBasic.ChrW(10) & "Key4" & Global.Microsoft.VisualBasic.ChrW(13) & "Usuário" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.imlGrupoUsuarios_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlGrupoUsuarios_Control.Images.SetKeyName(0, "Administrador")
        Me.imlGrupoUsuarios_Control.Images.SetKeyName(1, "Grupo de Usuários")
        Me.imlGrupoUsuarios_Control.Images.SetKeyName(2, "Administradores")
        Me.imlGrupoUsuarios_Control.Images.SetKeyName(3, "Usuário")
        '
        'imlIcones
        '
        Me.imlIcones.ImageList = Me.imlIcones_Control
        Me.imlIcones.MaskColor = System.Drawing.Color.Silver
        Me.imlIcones.Name = "imlIcones"
        Me.imlIcones.Name6 = "imlIcones"
        Me.imlIcones.ParentForm = Me
        '
        'imlIcones_Control
        '
        Me.imlIcones_Control.ImageStream = CType(resources.GetObject("imlIcones_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcones_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Administrador" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "Usuário" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.imlIcones_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcones_Control.Images.SetKeyName(0, "Administrador")
        Me.imlIcones_Control.Images.SetKeyName(1, "Usuário")
        '
        'timPopUp
        '
        Me.timPopUp.Enabled = False
        Me.timPopUp.Interval = 60
        Me.timPopUp.Name6 = "timPopUp"
        Me.timPopUp.ParentForm = Me
        '
        'dlgArquivo
        '
        Me.dlgArquivo.ColorDialog = Nothing
        Me.dlgArquivo.FontDialog = Nothing
        Me.dlgArquivo.FontSize = CType(8, Single)
        Me.dlgArquivo.Name = "dlgArquivo"
        Me.dlgArquivo.Name6 = "dlgArquivo"
        Me.dlgArquivo.OpenFileDialog = Nothing
        Me.dlgArquivo.ParentForm = Me
        Me.dlgArquivo.PrintDialog = Nothing
        Me.dlgArquivo.SaveFileDialog = Nothing
        '
        'timDragDrop
        '
        Me.timDragDrop.Enabled = False
        Me.timDragDrop.Interval = 100
        Me.timDragDrop.Name6 = "timDragDrop"
        Me.timDragDrop.ParentForm = Me
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = "A"
        SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
        SuButtonBarButton4.Text = "Atualiza"
        SuButtonBarButton5.AccessKey = "P"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Permissões"
        SuButtonBarButton6.AccessKey = "U"
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Text = "Autorização"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(794, 39)
        Me.sbbButtonBar.TabIndex = 39
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.tvwGruposUsuarios)
        Me.Frame2.Controls.Add(Me.mskFiltro)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 64)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(261, 538)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Grupos e Usuários"
        '
        'tvwGruposUsuarios
        '
        Me.tvwGruposUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwGruposUsuarios.HelpContextID = 990260001
        Me.tvwGruposUsuarios.HideSelection = False
        Me.tvwGruposUsuarios.ImageIndex = 0
        Me.tvwGruposUsuarios.ImageList = Me.imlGrupoUsuarios
        Me.tvwGruposUsuarios.Indent = 20
        Me.tvwGruposUsuarios.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwGruposUsuarios.Location = New System.Drawing.Point(8, 44)
        Me.tvwGruposUsuarios.Name = "tvwGruposUsuarios"
        Me.tvwGruposUsuarios.SelectedImageIndex = 0
        Me.tvwGruposUsuarios.Size = New System.Drawing.Size(245, 486)
        Me.tvwGruposUsuarios.TabIndex = 1
        '
        'mskFiltro
        '
        Me.mskFiltro.Caption = "Filtro:"
        Me.mskFiltro.ConsiderNullAsZero = False
        Me.mskFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFiltro.KeyPreview = True
        Me.mskFiltro.Location = New System.Drawing.Point(8, 20)
        Me.mskFiltro.MaxLength = 32767
        Me.mskFiltro.Name = "mskFiltro"
        Me.mskFiltro.Size = New System.Drawing.Size(245, 20)
        Me.mskFiltro.TabIndex = 41
        '
        'fraPropriedades
        '
        Me.fraPropriedades.BackColor = System.Drawing.SystemColors.Control
        Me.fraPropriedades.Controls.Add(Me.fraUsuario)
        Me.fraPropriedades.Controls.Add(Me.fraGrupoUsuario)
        Me.fraPropriedades.Controls.Add(Me.Label1)
        Me.fraPropriedades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPropriedades.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPropriedades.Location = New System.Drawing.Point(270, 64)
        Me.fraPropriedades.Name = "fraPropriedades"
        Me.fraPropriedades.Size = New System.Drawing.Size(518, 538)
        Me.fraPropriedades.TabIndex = 31
        Me.fraPropriedades.TabStop = False
        Me.fraPropriedades.Text = "Propriedades"
        '
        'fraUsuario
        '
        Me.fraUsuario.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraUsuario.Controls.Add(Me.fraAcessoIntegrado)
        Me.fraUsuario.Controls.Add(Me.framImagem)
        Me.fraUsuario.Controls.Add(Me.cmdSenha)
        Me.fraUsuario.Controls.Add(Me.fraExpiracao)
        Me.fraUsuario.Controls.Add(Me.mskNmUsuario)
        Me.fraUsuario.Controls.Add(Me.fraIdentificacao)
        Me.fraUsuario.Controls.Add(Me.mskcdUsuario)
        Me.fraUsuario.Controls.Add(Me.Label3_000)
        Me.fraUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraUsuario.Location = New System.Drawing.Point(8, 20)
        Me.fraUsuario.Name = "fraUsuario"
        Me.fraUsuario.Size = New System.Drawing.Size(503, 510)
        Me.fraUsuario.TabIndex = 7
        Me.fraUsuario.Visible = False
        '
        'fraAcessoIntegrado
        '
        Me.fraAcessoIntegrado.BackColor = System.Drawing.SystemColors.Control
        Me.fraAcessoIntegrado.Controls.Add(Me.cmdSincronizaAD)
        Me.fraAcessoIntegrado.Controls.Add(Me.chkInAcessoIntegrado)
        Me.fraAcessoIntegrado.Controls.Add(Me.chkInIntegradoAD)
        Me.fraAcessoIntegrado.Controls.Add(Me.mskNmUsuarioAcessoIntegrado)
        Me.fraAcessoIntegrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAcessoIntegrado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAcessoIntegrado.Location = New System.Drawing.Point(0, 312)
        Me.fraAcessoIntegrado.Name = "fraAcessoIntegrado"
        Me.fraAcessoIntegrado.Size = New System.Drawing.Size(501, 89)
        Me.fraAcessoIntegrado.TabIndex = 19
        Me.fraAcessoIntegrado.TabStop = False
        Me.fraAcessoIntegrado.Text = "Acesso Integrado"
        '
        'cmdSincronizaAD
        '
        Me.cmdSincronizaAD.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSincronizaAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSincronizaAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSincronizaAD.HelpContextID = 990260009
        Me.cmdSincronizaAD.Location = New System.Drawing.Point(428, 60)
        Me.cmdSincronizaAD.Name = "cmdSincronizaAD"
        Me.cmdSincronizaAD.Size = New System.Drawing.Size(61, 19)
        Me.cmdSincronizaAD.TabIndex = 43
        Me.cmdSincronizaAD.Text = "Sincroni&za"
        Me.cmdSincronizaAD.UseVisualStyleBackColor = False
        '
        'chkInAcessoIntegrado
        '
        Me.chkInAcessoIntegrado.BackColor = System.Drawing.SystemColors.Control
        Me.chkInAcessoIntegrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInAcessoIntegrado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInAcessoIntegrado.HelpContextID = 990260013
        Me.chkInAcessoIntegrado.Location = New System.Drawing.Point(12, 20)
        Me.chkInAcessoIntegrado.Name = "chkInAcessoIntegrado"
        Me.chkInAcessoIntegrado.Size = New System.Drawing.Size(377, 17)
        Me.chkInAcessoIntegrado.TabIndex = 19
        Me.chkInAcessoIntegrado.Text = "Utiliza autenticação integrada no acesso ao sistema"
        Me.chkInAcessoIntegrado.UseVisualStyleBackColor = False
        '
        'chkInIntegradoAD
        '
        Me.chkInIntegradoAD.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoAD.HelpContextID = 990260013
        Me.chkInIntegradoAD.Location = New System.Drawing.Point(12, 40)
        Me.chkInIntegradoAD.Name = "chkInIntegradoAD"
        Me.chkInIntegradoAD.Size = New System.Drawing.Size(377, 17)
        Me.chkInIntegradoAD.TabIndex = 20
        Me.chkInIntegradoAD.Text = "Utiliza a integração com o Active Directory"
        Me.chkInIntegradoAD.UseVisualStyleBackColor = False
        '
        'mskNmUsuarioAcessoIntegrado
        '
        Me.mskNmUsuarioAcessoIntegrado.Caption = "Usuário integrado:"
        Me.mskNmUsuarioAcessoIntegrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmUsuarioAcessoIntegrado.HelpContextID = 990260014
        Me.mskNmUsuarioAcessoIntegrado.KeyPreview = True
        Me.mskNmUsuarioAcessoIntegrado.Location = New System.Drawing.Point(10, 60)
        Me.mskNmUsuarioAcessoIntegrado.MaxLength = 30
        Me.mskNmUsuarioAcessoIntegrado.Name = "mskNmUsuarioAcessoIntegrado"
        Me.mskNmUsuarioAcessoIntegrado.Size = New System.Drawing.Size(413, 20)
        Me.mskNmUsuarioAcessoIntegrado.TabIndex = 21
        '
        'framImagem
        '
        Me.framImagem.BackColor = System.Drawing.SystemColors.Control
        Me.framImagem.Controls.Add(Me.cmdSelecionaImagem)
        Me.framImagem.Controls.Add(Me.picImagem)
        Me.framImagem.Controls.Add(Me.cmdLimpaImagem)
        Me.framImagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framImagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framImagem.Location = New System.Drawing.Point(376, 404)
        Me.framImagem.Name = "framImagem"
        Me.framImagem.Size = New System.Drawing.Size(125, 103)
        Me.framImagem.TabIndex = 28
        Me.framImagem.TabStop = False
        Me.framImagem.Text = "Imagem"
        '
        'cmdSelecionaImagem
        '
        Me.cmdSelecionaImagem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSelecionaImagem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelecionaImagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelecionaImagem.Image = CType(resources.GetObject("cmdSelecionaImagem.Image"), System.Drawing.Image)
        Me.cmdSelecionaImagem.Location = New System.Drawing.Point(88, 24)
        Me.cmdSelecionaImagem.Name = "cmdSelecionaImagem"
        Me.cmdSelecionaImagem.Picture = CType(resources.GetObject("cmdSelecionaImagem.Picture"), System.Drawing.Image)
        Me.cmdSelecionaImagem.Size = New System.Drawing.Size(23, 23)
        Me.cmdSelecionaImagem.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdSelecionaImagem.TabIndex = 28
        Me.cmdSelecionaImagem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSelecionaImagem, "Seleciona imagem")
        Me.cmdSelecionaImagem.UseVisualStyleBackColor = False
        '
        'picImagem
        '
        Me.picImagem.BackColor = System.Drawing.Color.White
        Me.picImagem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picImagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImagem.ForeColor = System.Drawing.SystemColors.Control
        Me.picImagem.Location = New System.Drawing.Point(16, 24)
        Me.picImagem.Name = "picImagem"
        Me.picImagem.Size = New System.Drawing.Size(64, 64)
        Me.picImagem.TabIndex = 27
        Me.picImagem.TabStop = False
        '
        'cmdLimpaImagem
        '
        Me.cmdLimpaImagem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdLimpaImagem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpaImagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpaImagem.Image = CType(resources.GetObject("cmdLimpaImagem.Image"), System.Drawing.Image)
        Me.cmdLimpaImagem.Location = New System.Drawing.Point(88, 64)
        Me.cmdLimpaImagem.Name = "cmdLimpaImagem"
        Me.cmdLimpaImagem.Picture = CType(resources.GetObject("cmdLimpaImagem.Picture"), System.Drawing.Image)
        Me.cmdLimpaImagem.Size = New System.Drawing.Size(23, 23)
        Me.cmdLimpaImagem.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdLimpaImagem.TabIndex = 29
        Me.cmdLimpaImagem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdLimpaImagem, "Limpa imagem")
        Me.cmdLimpaImagem.UseVisualStyleBackColor = False
        '
        'cmdSenha
        '
        Me.cmdSenha.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSenha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSenha.HelpContextID = 990260009
        Me.cmdSenha.Location = New System.Drawing.Point(428, 20)
        Me.cmdSenha.Name = "cmdSenha"
        Me.cmdSenha.Size = New System.Drawing.Size(61, 19)
        Me.cmdSenha.TabIndex = 8
        Me.cmdSenha.TabStop = False
        Me.cmdSenha.Text = "&Senha..."
        Me.cmdSenha.UseVisualStyleBackColor = False
        '
        'fraExpiracao
        '
        Me.fraExpiracao.BackColor = System.Drawing.SystemColors.Control
        Me.fraExpiracao.Controls.Add(Me.chkBloqueiaAcesso)
        Me.fraExpiracao.Controls.Add(Me.chkExpirada)
        Me.fraExpiracao.Controls.Add(Me.optExpiraEm)
        Me.fraExpiracao.Controls.Add(Me.optNuncaExpira)
        Me.fraExpiracao.Controls.Add(Me.mskNrDiasExpiracao)
        Me.fraExpiracao.Controls.Add(Me.lblNrDias)
        Me.fraExpiracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraExpiracao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraExpiracao.Location = New System.Drawing.Point(0, 404)
        Me.fraExpiracao.Name = "fraExpiracao"
        Me.fraExpiracao.Size = New System.Drawing.Size(371, 103)
        Me.fraExpiracao.TabIndex = 22
        Me.fraExpiracao.TabStop = False
        Me.fraExpiracao.Text = "Expiração da Senha"
        '
        'chkBloqueiaAcesso
        '
        Me.chkBloqueiaAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueiaAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueiaAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueiaAcesso.HelpContextID = 990260013
        Me.chkBloqueiaAcesso.Location = New System.Drawing.Point(12, 80)
        Me.chkBloqueiaAcesso.Name = "chkBloqueiaAcesso"
        Me.chkBloqueiaAcesso.Size = New System.Drawing.Size(209, 17)
        Me.chkBloqueiaAcesso.TabIndex = 26
        Me.chkBloqueiaAcesso.Text = "&Bloqueia o acesso após a expiração"
        Me.chkBloqueiaAcesso.UseVisualStyleBackColor = False
        '
        'chkExpirada
        '
        Me.chkExpirada.BackColor = System.Drawing.SystemColors.Control
        Me.chkExpirada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpirada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExpirada.HelpContextID = 990260013
        Me.chkExpirada.Location = New System.Drawing.Point(12, 60)
        Me.chkExpirada.Name = "chkExpirada"
        Me.chkExpirada.Size = New System.Drawing.Size(209, 17)
        Me.chkExpirada.TabIndex = 25
        Me.chkExpirada.Text = "Expi&ra na próxima entrada no sistema"
        Me.chkExpirada.UseVisualStyleBackColor = False
        '
        'optExpiraEm
        '
        Me.optExpiraEm.BackColor = System.Drawing.SystemColors.Control
        Me.optExpiraEm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExpiraEm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optExpiraEm.HelpContextID = 990260013
        Me.optExpiraEm.Location = New System.Drawing.Point(12, 40)
        Me.optExpiraEm.Name = "optExpiraEm"
        Me.optExpiraEm.Size = New System.Drawing.Size(75, 17)
        Me.optExpiraEm.TabIndex = 23
        Me.optExpiraEm.Text = "E&xpira em"
        Me.optExpiraEm.UseVisualStyleBackColor = False
        '
        'optNuncaExpira
        '
        Me.optNuncaExpira.BackColor = System.Drawing.SystemColors.Control
        Me.optNuncaExpira.Checked = True
        Me.optNuncaExpira.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNuncaExpira.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNuncaExpira.HelpContextID = 990260013
        Me.optNuncaExpira.Location = New System.Drawing.Point(12, 20)
        Me.optNuncaExpira.Name = "optNuncaExpira"
        Me.optNuncaExpira.Size = New System.Drawing.Size(90, 17)
        Me.optNuncaExpira.TabIndex = 22
        Me.optNuncaExpira.TabStop = True
        Me.optNuncaExpira.Text = "&Nunca expira"
        Me.optNuncaExpira.UseVisualStyleBackColor = False
        '
        'mskNrDiasExpiracao
        '
        Me.mskNrDiasExpiracao.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskNrDiasExpiracao.Enabled = False
        Me.mskNrDiasExpiracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDiasExpiracao.HelpContextID = 990260013
        Me.mskNrDiasExpiracao.KeyPreview = True
        Me.mskNrDiasExpiracao.Location = New System.Drawing.Point(87, 37)
        Me.mskNrDiasExpiracao.Mask = "##0"
        Me.mskNrDiasExpiracao.Name = "mskNrDiasExpiracao"
        Me.mskNrDiasExpiracao.Required = True
        Me.mskNrDiasExpiracao.Size = New System.Drawing.Size(29, 20)
        Me.mskNrDiasExpiracao.TabIndex = 24
        '
        'lblNrDias
        '
        Me.lblNrDias.BackColor = System.Drawing.SystemColors.Control
        Me.lblNrDias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDias.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrDias.Location = New System.Drawing.Point(120, 40)
        Me.lblNrDias.Name = "lblNrDias"
        Me.lblNrDias.Size = New System.Drawing.Size(41, 17)
        Me.lblNrDias.TabIndex = 38
        Me.lblNrDias.Text = "dia(s)"
        '
        'mskNmUsuario
        '
        Me.mskNmUsuario.Caption = "Nome abreviado:"
        Me.mskNmUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmUsuario.HelpContextID = 990260008
        Me.mskNmUsuario.KeyPreview = True
        Me.mskNmUsuario.Location = New System.Drawing.Point(174, 20)
        Me.mskNmUsuario.MaxLength = 30
        Me.mskNmUsuario.Name = "mskNmUsuario"
        Me.mskNmUsuario.Size = New System.Drawing.Size(249, 20)
        Me.mskNmUsuario.TabIndex = 7
        '
        'fraIdentificacao
        '
        Me.fraIdentificacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraIdentificacao.Controls.Add(Me.lblTermo)
        Me.fraIdentificacao.Controls.Add(Me.cmdVisualizaTermo)
        Me.fraIdentificacao.Controls.Add(Me.cmdSelecionaTermo)
        Me.fraIdentificacao.Controls.Add(Me.mskAutorizador)
        Me.fraIdentificacao.Controls.Add(Me.chkInIntegradoGD)
        Me.fraIdentificacao.Controls.Add(Me.cmdSincronizaGP)
        Me.fraIdentificacao.Controls.Add(Me.chkInIntegradoGP)
        Me.fraIdentificacao.Controls.Add(Me.mskNmCompletoUsuario)
        Me.fraIdentificacao.Controls.Add(Me.mskNrMatricula)
        Me.fraIdentificacao.Controls.Add(Me.mskNrCNPJCPF)
        Me.fraIdentificacao.Controls.Add(Me.mskFuncionarioGP)
        Me.fraIdentificacao.Controls.Add(Me.mskDsEmail)
        Me.fraIdentificacao.Controls.Add(Me.mskNrCelular)
        Me.fraIdentificacao.Controls.Add(Me.mskLocalGP)
        Me.fraIdentificacao.Controls.Add(Me.mskDsObservacoes)
        Me.fraIdentificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraIdentificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraIdentificacao.HelpContextID = 100
        Me.fraIdentificacao.Location = New System.Drawing.Point(0, 44)
        Me.fraIdentificacao.Name = "fraIdentificacao"
        Me.fraIdentificacao.Size = New System.Drawing.Size(501, 265)
        Me.fraIdentificacao.TabIndex = 9
        Me.fraIdentificacao.TabStop = False
        Me.fraIdentificacao.Text = "Identificação"
        '
        'lblTermo
        '
        Me.lblTermo.BackColor = System.Drawing.SystemColors.Control
        Me.lblTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTermo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTermo.Location = New System.Drawing.Point(295, 239)
        Me.lblTermo.Name = "lblTermo"
        Me.lblTermo.Size = New System.Drawing.Size(139, 18)
        Me.lblTermo.TabIndex = 20
        Me.lblTermo.Text = "Termo de responsabilidade:"
        '
        'cmdVisualizaTermo
        '
        Me.cmdVisualizaTermo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdVisualizaTermo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVisualizaTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVisualizaTermo.Image = CType(resources.GetObject("cmdVisualizaTermo.Image"), System.Drawing.Image)
        Me.cmdVisualizaTermo.Location = New System.Drawing.Point(466, 235)
        Me.cmdVisualizaTermo.Name = "cmdVisualizaTermo"
        Me.cmdVisualizaTermo.Picture = CType(resources.GetObject("cmdVisualizaTermo.Picture"), System.Drawing.Image)
        Me.cmdVisualizaTermo.Size = New System.Drawing.Size(23, 23)
        Me.cmdVisualizaTermo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdVisualizaTermo.TabIndex = 22
        Me.cmdVisualizaTermo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdVisualizaTermo, "Visualiza o termo de responsabilidade")
        Me.cmdVisualizaTermo.UseVisualStyleBackColor = False
        '
        'cmdSelecionaTermo
        '
        Me.cmdSelecionaTermo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSelecionaTermo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelecionaTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelecionaTermo.Image = CType(resources.GetObject("cmdSelecionaTermo.Image"), System.Drawing.Image)
        Me.cmdSelecionaTermo.Location = New System.Drawing.Point(437, 235)
        Me.cmdSelecionaTermo.Name = "cmdSelecionaTermo"
        Me.cmdSelecionaTermo.Picture = CType(resources.GetObject("cmdSelecionaTermo.Picture"), System.Drawing.Image)
        Me.cmdSelecionaTermo.Size = New System.Drawing.Size(23, 23)
        Me.cmdSelecionaTermo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdSelecionaTermo.TabIndex = 21
        Me.cmdSelecionaTermo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSelecionaTermo, "Seleciona o termo de responsabilidade")
        Me.cmdSelecionaTermo.UseVisualStyleBackColor = False
        '
        'mskAutorizador
        '
        Me.mskAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.mskAutorizador.Caption = "Autorizador:"
        Me.mskAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAutorizador.HelpButton = True
        Me.mskAutorizador.HelpContextID = 990260008
        Me.mskAutorizador.KeyPreview = True
        Me.mskAutorizador.Location = New System.Drawing.Point(40, 235)
        Me.mskAutorizador.Locked6 = True
        Me.mskAutorizador.MaxLength = 50
        Me.mskAutorizador.Name = "mskAutorizador"
        Me.mskAutorizador.Size = New System.Drawing.Size(249, 20)
        Me.mskAutorizador.TabIndex = 19
        '
        'chkInIntegradoGD
        '
        Me.chkInIntegradoGD.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoGD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoGD.HelpContextID = 990260013
        Me.chkInIntegradoGD.Location = New System.Drawing.Point(326, 24)
        Me.chkInIntegradoGD.Name = "chkInIntegradoGD"
        Me.chkInIntegradoGD.Size = New System.Drawing.Size(170, 17)
        Me.chkInIntegradoGD.TabIndex = 10
        Me.chkInIntegradoGD.Text = "Integrado ao Processo Digital"
        Me.chkInIntegradoGD.UseVisualStyleBackColor = False
        '
        'cmdSincronizaGP
        '
        Me.cmdSincronizaGP.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSincronizaGP.Enabled = False
        Me.cmdSincronizaGP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSincronizaGP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSincronizaGP.HelpContextID = 990260009
        Me.cmdSincronizaGP.Location = New System.Drawing.Point(420, 48)
        Me.cmdSincronizaGP.Name = "cmdSincronizaGP"
        Me.cmdSincronizaGP.Size = New System.Drawing.Size(69, 20)
        Me.cmdSincronizaGP.TabIndex = 11
        Me.cmdSincronizaGP.Text = "Sincr&oniza"
        Me.cmdSincronizaGP.UseVisualStyleBackColor = False
        '
        'chkInIntegradoGP
        '
        Me.chkInIntegradoGP.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoGP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoGP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoGP.HelpContextID = 990260013
        Me.chkInIntegradoGP.Location = New System.Drawing.Point(12, 24)
        Me.chkInIntegradoGP.Name = "chkInIntegradoGP"
        Me.chkInIntegradoGP.Size = New System.Drawing.Size(249, 17)
        Me.chkInIntegradoGP.TabIndex = 9
        Me.chkInIntegradoGP.Text = "Utiliza a integração com o sistema GARMETIX GP"
        Me.chkInIntegradoGP.UseVisualStyleBackColor = False
        '
        'mskNmCompletoUsuario
        '
        Me.mskNmCompletoUsuario.Caption = "Nome completo:"
        Me.mskNmCompletoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmCompletoUsuario.HelpContextID = 990260010
        Me.mskNmCompletoUsuario.KeyPreview = True
        Me.mskNmCompletoUsuario.Location = New System.Drawing.Point(16, 75)
        Me.mskNmCompletoUsuario.MaxLength = 50
        Me.mskNmCompletoUsuario.Name = "mskNmCompletoUsuario"
        Me.mskNmCompletoUsuario.Size = New System.Drawing.Size(472, 20)
        Me.mskNmCompletoUsuario.TabIndex = 12
        '
        'mskNrMatricula
        '
        Me.mskNrMatricula.Caption = "Matrícula:"
        Me.mskNrMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrMatricula.HelpContextID = 990260012
        Me.mskNrMatricula.KeyPreview = True
        Me.mskNrMatricula.Location = New System.Drawing.Point(295, 100)
        Me.mskNrMatricula.MaxLength = 10
        Me.mskNrMatricula.Name = "mskNrMatricula"
        Me.mskNrMatricula.Size = New System.Drawing.Size(193, 20)
        Me.mskNrMatricula.TabIndex = 14
        '
        'mskNrCNPJCPF
        '
        Me.mskNrCNPJCPF.Caption = "CPF:"
        Me.mskNrCNPJCPF.ConsiderNullAsZero = False
        Me.mskNrCNPJCPF.ConsiderNumberAsString = True
        Me.mskNrCNPJCPF.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskNrCNPJCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCNPJCPF.HelpButton = True
        Me.mskNrCNPJCPF.HelpContextID = 990260011
        Me.mskNrCNPJCPF.KeyPreview = True
        Me.mskNrCNPJCPF.Location = New System.Drawing.Point(72, 101)
        Me.mskNrCNPJCPF.Mask = "000.000.000-00"
        Me.mskNrCNPJCPF.Name = "mskNrCNPJCPF"
        Me.mskNrCNPJCPF.Size = New System.Drawing.Size(169, 20)
        Me.mskNrCNPJCPF.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.mskNrCNPJCPF, "Apenas usuarios bloqueados podem ter CPF em branco ou duplicado")
        Me.mskNrCNPJCPF.Version = PrilaLio.BravoVexButton.CPF
        '
        'mskFuncionarioGP
        '
        Me.mskFuncionarioGP.BackColor = System.Drawing.SystemColors.Control
        Me.mskFuncionarioGP.Caption = "Funcionário:"
        Me.mskFuncionarioGP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFuncionarioGP.HelpButton = True
        Me.mskFuncionarioGP.HelpContextID = 990260008
        Me.mskFuncionarioGP.KeyPreview = True
        Me.mskFuncionarioGP.Location = New System.Drawing.Point(36, 48)
        Me.mskFuncionarioGP.Locked6 = True
        Me.mskFuncionarioGP.MaxLength = 50
        Me.mskFuncionarioGP.Name = "mskFuncionarioGP"
        Me.mskFuncionarioGP.Size = New System.Drawing.Size(375, 20)
        Me.mskFuncionarioGP.TabIndex = 10
        '
        'mskDsEmail
        '
        Me.mskDsEmail.Caption = "E-Mail:"
        Me.mskDsEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDsEmail.HelpContextID = 990260014
        Me.mskDsEmail.KeyPreview = True
        Me.mskDsEmail.Location = New System.Drawing.Point(64, 127)
        Me.mskDsEmail.MaxLength = 60
        Me.mskDsEmail.Name = "mskDsEmail"
        Me.mskDsEmail.Size = New System.Drawing.Size(424, 20)
        Me.mskDsEmail.TabIndex = 15
        '
        'mskNrCelular
        '
        Me.mskNrCelular.Caption = "Celular:"
        Me.mskNrCelular.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskNrCelular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCelular.HelpContextID = 990260014
        Me.mskNrCelular.KeyPreview = True
        Me.mskNrCelular.Location = New System.Drawing.Point(60, 152)
        Me.mskNrCelular.Mask = "(00) 00000-0000"
        Me.mskNrCelular.Name = "mskNrCelular"
        Me.mskNrCelular.Size = New System.Drawing.Size(180, 20)
        Me.mskNrCelular.TabIndex = 16
        '
        'mskLocalGP
        '
        Me.mskLocalGP.BackColor = System.Drawing.SystemColors.Control
        Me.mskLocalGP.Caption = "Local:"
        Me.mskLocalGP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLocalGP.HelpContextID = 990260008
        Me.mskLocalGP.KeyPreview = True
        Me.mskLocalGP.Location = New System.Drawing.Point(255, 152)
        Me.mskLocalGP.Locked6 = True
        Me.mskLocalGP.MaxLength = 30
        Me.mskLocalGP.Name = "mskLocalGP"
        Me.mskLocalGP.Size = New System.Drawing.Size(233, 20)
        Me.mskLocalGP.TabIndex = 17
        '
        'mskDsObservacoes
        '
        Me.mskDsObservacoes.Caption = "Observações:"
        Me.mskDsObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDsObservacoes.HelpContextID = 990260010
        Me.mskDsObservacoes.KeyPreview = True
        Me.mskDsObservacoes.Location = New System.Drawing.Point(28, 178)
        Me.mskDsObservacoes.MaxLength = 500
        Me.mskDsObservacoes.MultiLine = True
        Me.mskDsObservacoes.Name = "mskDsObservacoes"
        Me.mskDsObservacoes.Size = New System.Drawing.Size(460, 51)
        Me.mskDsObservacoes.TabIndex = 18
        '
        'mskcdUsuario
        '
        Me.mskcdUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.mskcdUsuario.Caption = "Código:"
        Me.mskcdUsuario.ConsiderNullAsZero = False
        Me.mskcdUsuario.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskcdUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUsuario.HelpContextID = 990260007
        Me.mskcdUsuario.KeyPreview = True
        Me.mskcdUsuario.Location = New System.Drawing.Point(62, 20)
        Me.mskcdUsuario.Locked6 = True
        Me.mskcdUsuario.Mask = "###0"
        Me.mskcdUsuario.Name = "mskcdUsuario"
        Me.mskcdUsuario.Size = New System.Drawing.Size(87, 20)
        Me.mskcdUsuario.TabIndex = 6
        Me.mskcdUsuario.TabStop = False
        '
        'Label3_000
        '
        Me.Label3_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_000.Location = New System.Drawing.Point(0, 0)
        Me.Label3_000.Name = "Label3_000"
        Me.Label3_000.Size = New System.Drawing.Size(360, 13)
        Me.Label3_000.TabIndex = 35
        Me.Label3_000.Text = "Altere ou informe as propriedades do usuário."
        '
        'fraGrupoUsuario
        '
        Me.fraGrupoUsuario.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraGrupoUsuario.Controls.Add(Me.chkinAdministrador)
        Me.fraGrupoUsuario.Controls.Add(Me.mskcdGrupoUsuario)
        Me.fraGrupoUsuario.Controls.Add(Me.mskdsGrupoUsuario)
        Me.fraGrupoUsuario.Controls.Add(Me.msknmGrupoUsuario)
        Me.fraGrupoUsuario.Controls.Add(Me.Label2_000)
        Me.fraGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraGrupoUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraGrupoUsuario.Location = New System.Drawing.Point(8, 20)
        Me.fraGrupoUsuario.Name = "fraGrupoUsuario"
        Me.fraGrupoUsuario.Size = New System.Drawing.Size(503, 433)
        Me.fraGrupoUsuario.TabIndex = 3
        Me.fraGrupoUsuario.Text = "fasdfasdfasdf"
        Me.fraGrupoUsuario.Visible = False
        '
        'chkinAdministrador
        '
        Me.chkinAdministrador.BackColor = System.Drawing.SystemColors.Control
        Me.chkinAdministrador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinAdministrador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinAdministrador.HelpContextID = 990260005
        Me.chkinAdministrador.Location = New System.Drawing.Point(68, 160)
        Me.chkinAdministrador.Name = "chkinAdministrador"
        Me.chkinAdministrador.Size = New System.Drawing.Size(361, 21)
        Me.chkinAdministrador.TabIndex = 5
        Me.chkinAdministrador.Text = "O grupo de usuários é constituído por a&dministradores"
        Me.chkinAdministrador.UseVisualStyleBackColor = False
        '
        'mskcdGrupoUsuario
        '
        Me.mskcdGrupoUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.mskcdGrupoUsuario.Caption = "Código:"
        Me.mskcdGrupoUsuario.ConsiderNullAsZero = False
        Me.mskcdGrupoUsuario.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskcdGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdGrupoUsuario.HelpContextID = 990260002
        Me.mskcdGrupoUsuario.KeyPreview = True
        Me.mskcdGrupoUsuario.Location = New System.Drawing.Point(24, 20)
        Me.mskcdGrupoUsuario.Locked6 = True
        Me.mskcdGrupoUsuario.Mask = "###0"
        Me.mskcdGrupoUsuario.Name = "mskcdGrupoUsuario"
        Me.mskcdGrupoUsuario.Size = New System.Drawing.Size(79, 21)
        Me.mskcdGrupoUsuario.TabIndex = 2
        Me.mskcdGrupoUsuario.TabStop = False
        '
        'mskdsGrupoUsuario
        '
        Me.mskdsGrupoUsuario.Caption = "Descrição:"
        Me.mskdsGrupoUsuario.ConsiderNullAsZero = False
        Me.mskdsGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsGrupoUsuario.HelpContextID = 990260004
        Me.mskdsGrupoUsuario.KeyPreview = True
        Me.mskdsGrupoUsuario.Location = New System.Drawing.Point(8, 82)
        Me.mskdsGrupoUsuario.MaxLength = 255
        Me.mskdsGrupoUsuario.MultiLine = True
        Me.mskdsGrupoUsuario.Name = "mskdsGrupoUsuario"
        Me.mskdsGrupoUsuario.Size = New System.Drawing.Size(489, 75)
        Me.mskdsGrupoUsuario.TabIndex = 4
        '
        'msknmGrupoUsuario
        '
        Me.msknmGrupoUsuario.Caption = "Nome:"
        Me.msknmGrupoUsuario.ConsiderNullAsZero = False
        Me.msknmGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmGrupoUsuario.HelpContextID = 990260003
        Me.msknmGrupoUsuario.KeyPreview = True
        Me.msknmGrupoUsuario.Location = New System.Drawing.Point(28, 44)
        Me.msknmGrupoUsuario.MaxLength = 100
        Me.msknmGrupoUsuario.MultiLine = True
        Me.msknmGrupoUsuario.Name = "msknmGrupoUsuario"
        Me.msknmGrupoUsuario.Size = New System.Drawing.Size(469, 35)
        Me.msknmGrupoUsuario.TabIndex = 3
        '
        'Label2_000
        '
        Me.Label2_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label2_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2_000.Location = New System.Drawing.Point(0, 0)
        Me.Label2_000.Name = "Label2_000"
        Me.Label2_000.Size = New System.Drawing.Size(360, 13)
        Me.Label2_000.TabIndex = 33
        Me.Label2_000.Text = "Altere ou informe as propriedades do grupo de usuários."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 31)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Selecione um grupo ou usuário na lista ao lado, para visualizar ou alterar as suas" & _
            " propriedades."
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGrupoUsuarios})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(794, 24)
        Me.MenuStrip1.TabIndex = 40
        '
        'mnuGrupoUsuarios
        '
        Me.mnuGrupoUsuarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNovoGrupoUsuarios, Me.mnuNovoUsuario, Me.mnuDuplicarGrupoUsuarios, Me.mnuDuplicarUsuario, Me.mnuAssociarUsuarioGrupo, Me.mnuRemoverGrupoUsuarios, Me.mnuRemoverUsuario, Me.mnuTraco1, Me.mnuAlterarSenha, Me.mnuTraco2, Me.mnuNovoUsuarioSemNumeracaoAutomatica, Me.mnuImportaUsuarioAD, Me.mnuTraco3, Me.mnuPermissoes, Me.mnuCombinarPermissoes})
        Me.mnuGrupoUsuarios.Name = "mnuGrupoUsuarios"
        Me.mnuGrupoUsuarios.Size = New System.Drawing.Size(89, 20)
        Me.mnuGrupoUsuarios.Tag = "GruposUsuarios"
        Me.mnuGrupoUsuarios.Text = "GrupoUsuarios"
        Me.mnuGrupoUsuarios.Visible = False
        '
        'mnuNovoGrupoUsuarios
        '
        Me.mnuNovoGrupoUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoGrupoUsuarios.Name = "mnuNovoGrupoUsuarios"
        Me.mnuNovoGrupoUsuarios.Size = New System.Drawing.Size(279, 22)
        Me.mnuNovoGrupoUsuarios.Text = "Novo grupo de usuários"
        '
        'mnuNovoUsuario
        '
        Me.mnuNovoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoUsuario.Name = "mnuNovoUsuario"
        Me.mnuNovoUsuario.Size = New System.Drawing.Size(279, 22)
        Me.mnuNovoUsuario.Text = "Novo usuário"
        '
        'mnuDuplicarGrupoUsuarios
        '
        Me.mnuDuplicarGrupoUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDuplicarGrupoUsuarios.Name = "mnuDuplicarGrupoUsuarios"
        Me.mnuDuplicarGrupoUsuarios.Size = New System.Drawing.Size(279, 22)
        Me.mnuDuplicarGrupoUsuarios.Text = "Duplicar grupo de usuários"
        '
        'mnuDuplicarUsuario
        '
        Me.mnuDuplicarUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDuplicarUsuario.Name = "mnuDuplicarUsuario"
        Me.mnuDuplicarUsuario.Size = New System.Drawing.Size(279, 22)
        Me.mnuDuplicarUsuario.Text = "Duplicar usuário"
        '
        'mnuAssociarUsuarioGrupo
        '
        Me.mnuAssociarUsuarioGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAssociarUsuarioGrupo.Name = "mnuAssociarUsuarioGrupo"
        Me.mnuAssociarUsuarioGrupo.Size = New System.Drawing.Size(279, 22)
        Me.mnuAssociarUsuarioGrupo.Text = "Associar o usuário ao grupo..."
        '
        'mnuRemoverGrupoUsuarios
        '
        Me.mnuRemoverGrupoUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoverGrupoUsuarios.Name = "mnuRemoverGrupoUsuarios"
        Me.mnuRemoverGrupoUsuarios.Size = New System.Drawing.Size(279, 22)
        Me.mnuRemoverGrupoUsuarios.Text = "Remover grupo de usuários"
        '
        'mnuRemoverUsuario
        '
        Me.mnuRemoverUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoverUsuario.Name = "mnuRemoverUsuario"
        Me.mnuRemoverUsuario.Size = New System.Drawing.Size(279, 22)
        Me.mnuRemoverUsuario.Text = "Remover usuário"
        '
        'mnuTraco1
        '
        Me.mnuTraco1.Name = "mnuTraco1"
        Me.mnuTraco1.Size = New System.Drawing.Size(276, 6)
        '
        'mnuAlterarSenha
        '
        Me.mnuAlterarSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAlterarSenha.Name = "mnuAlterarSenha"
        Me.mnuAlterarSenha.Size = New System.Drawing.Size(279, 22)
        Me.mnuAlterarSenha.Text = "Alterar a senha..."
        '
        'mnuTraco2
        '
        Me.mnuTraco2.Name = "mnuTraco2"
        Me.mnuTraco2.Size = New System.Drawing.Size(276, 6)
        '
        'mnuNovoUsuarioSemNumeracaoAutomatica
        '
        Me.mnuNovoUsuarioSemNumeracaoAutomatica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoUsuarioSemNumeracaoAutomatica.Name = "mnuNovoUsuarioSemNumeracaoAutomatica"
        Me.mnuNovoUsuarioSemNumeracaoAutomatica.Size = New System.Drawing.Size(279, 22)
        Me.mnuNovoUsuarioSemNumeracaoAutomatica.Text = "Novo usuário sem numeração automática..."
        '
        'mnuImportaUsuarioAD
        '
        Me.mnuImportaUsuarioAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuImportaUsuarioAD.Name = "mnuImportaUsuarioAD"
        Me.mnuImportaUsuarioAD.Size = New System.Drawing.Size(279, 22)
        Me.mnuImportaUsuarioAD.Text = "Importa usuário do Active Directory..."
        '
        'mnuTraco3
        '
        Me.mnuTraco3.Name = "mnuTraco3"
        Me.mnuTraco3.Size = New System.Drawing.Size(276, 6)
        '
        'mnuPermissoes
        '
        Me.mnuPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPermissoes.Name = "mnuPermissoes"
        Me.mnuPermissoes.Size = New System.Drawing.Size(279, 22)
        Me.mnuPermissoes.Text = "Permissões..."
        '
        'mnuCombinarPermissoes
        '
        Me.mnuCombinarPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuCombinarPermissoes.Name = "mnuCombinarPermissoes"
        Me.mnuCombinarPermissoes.Size = New System.Drawing.Size(279, 22)
        Me.mnuCombinarPermissoes.Text = "Combinar permissões com..."
        '
        'frmGruposUsuarios
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(794, 606)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.fraPropriedades)
        Me.HelpContextID = 990260000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(219, 147)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmGruposUsuarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Grupos de Usuários"
        CType(Me.imlGrupoUsuarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlIcones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.mskFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPropriedades.ResumeLayout(False)
        Me.fraUsuario.ResumeLayout(False)
        Me.fraAcessoIntegrado.ResumeLayout(False)
        CType(Me.mskNmUsuarioAcessoIntegrado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framImagem.ResumeLayout(False)
        CType(Me.picImagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraExpiracao.ResumeLayout(False)
        CType(Me.mskNrDiasExpiracao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraIdentificacao.ResumeLayout(False)
        CType(Me.mskAutorizador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmCompletoUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrMatricula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCNPJCPF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFuncionarioGP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDsEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCelular, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLocalGP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDsObservacoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraGrupoUsuario.ResumeLayout(False)
        CType(Me.mskcdGrupoUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsGrupoUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmGrupoUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
