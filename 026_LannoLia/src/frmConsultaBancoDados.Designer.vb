Partial Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaBancoDados))
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton8 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton10 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton13 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlTiposCamposDisponiveis = New PrilaLio.SUImageList()
        Me.picCores = New PrilaLio.SUPictureBox()
        Me.panCor_000 = New PrilaLio.SULabel()
        Me.panCor_001 = New PrilaLio.SULabel()
        Me.panCor_002 = New PrilaLio.SULabel()
        Me.panCor_003 = New PrilaLio.SULabel()
        Me.panCor_004 = New PrilaLio.SULabel()
        Me.panCor_005 = New PrilaLio.SULabel()
        Me.panCor_006 = New PrilaLio.SULabel()
        Me.panCor_007 = New PrilaLio.SULabel()
        Me.panCor_008 = New PrilaLio.SULabel()
        Me.panCor_009 = New PrilaLio.SULabel()
        Me.panCor_010 = New PrilaLio.SULabel()
        Me.panCor_011 = New PrilaLio.SULabel()
        Me.panCor_012 = New PrilaLio.SULabel()
        Me.panCor_013 = New PrilaLio.SULabel()
        Me.panCor_023 = New PrilaLio.SULabel()
        Me.panCor_015 = New PrilaLio.SULabel()
        Me.lblTipoCor = New PrilaLio.SULabel()
        Me.picMenu = New PrilaLio.SUPictureBox()
        Me.panMenu_008 = New PrilaLio.SULabel()
        Me.panMenu_007 = New PrilaLio.SULabel()
        Me.panMenu_006 = New PrilaLio.SULabel()
        Me.panMenu_005 = New PrilaLio.SULabel()
        Me.panMenu_004 = New PrilaLio.SULabel()
        Me.panMenu_003 = New PrilaLio.SULabel()
        Me.panMenu_002 = New PrilaLio.SULabel()
        Me.panMenu_001 = New PrilaLio.SULabel()
        Me.panMenu_000 = New PrilaLio.SULabel()
        Me.panMenu_009 = New PrilaLio.SULabel()
        Me.panMenu_010 = New PrilaLio.SULabel()
        Me.picMenuLinha = New PrilaLio.SUPictureBox()
        Me.panMenuLinha_000 = New PrilaLio.SULabel()
        Me.panMenuLinha_001 = New PrilaLio.SULabel()
        Me.panMenuLinha_002 = New PrilaLio.SULabel()
        Me.panMenuLinha_003 = New PrilaLio.SULabel()
        Me.cmbConsultas = New PrilaLio.SUComboBox()
        Me.stbConsulta = New PrilaLio.SUTab()
        Me.stbConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lblColuna = New PrilaLio.SULabel()
        Me.lblValor = New PrilaLio.SULabel()
        Me.imgTipoCampoPesquisaRapida = New PrilaLio.SUImage()
        Me.mskValorPesquisaRapida = New PrilaLio.BravoVex()
        Me.trgConsulta = New PrilaLio.SUGrid()
        Me.cmbNomeCampoPesquisaRapida = New PrilaLio.SUComboBox()
        Me.cmdLocaliza = New PrilaLio.SUCommandButton()
        Me.chkInteriorPalavras = New PrilaLio.SUCheckBox()
        Me.stbConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label8 = New PrilaLio.SULabel()
        Me.lblParentesesDepoisCabecalho = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.Label12 = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        Me.Label14 = New PrilaLio.SULabel()
        Me.Label15 = New PrilaLio.SULabel()
        Me.panButtons = New PrilaLio.SUPictureBox()
        Me.cmbAgrupamento_010 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_009 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_008 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_007 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_006 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_005 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_004 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_003 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_002 = New PrilaLio.SUComboBox()
        Me.cmbAgrupamento_001 = New PrilaLio.SUComboBox()
        Me.mskValor_001 = New PrilaLio.BravoVex()
        Me.cmbNomeCampo_010 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_009 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_008 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_007 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_006 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_005 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_004 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_003 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_002 = New PrilaLio.SUComboBox()
        Me.cmbNomeCampo_001 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_010 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_009 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_008 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_007 = New PrilaLio.SUComboBox()
        Me.vsbLinhas = New PrilaLio.SUVScrollBar()
        Me.cmbCondicao_001 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_002 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_003 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_004 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_005 = New PrilaLio.SUComboBox()
        Me.cmbCondicao_006 = New PrilaLio.SUComboBox()
        Me.mskValor_002 = New PrilaLio.BravoVex()
        Me.mskValor_003 = New PrilaLio.BravoVex()
        Me.mskValor_004 = New PrilaLio.BravoVex()
        Me.mskValor_005 = New PrilaLio.BravoVex()
        Me.mskValor_006 = New PrilaLio.BravoVex()
        Me.mskValor_007 = New PrilaLio.BravoVex()
        Me.mskValor_008 = New PrilaLio.BravoVex()
        Me.mskValor_009 = New PrilaLio.BravoVex()
        Me.mskValor_010 = New PrilaLio.BravoVex()
        Me.imgTipoCampo_010 = New PrilaLio.SUImage()
        Me.imgTipoCampo_009 = New PrilaLio.SUImage()
        Me.imgTipoCampo_008 = New PrilaLio.SUImage()
        Me.imgTipoCampo_007 = New PrilaLio.SUImage()
        Me.imgTipoCampo_006 = New PrilaLio.SUImage()
        Me.imgTipoCampo_005 = New PrilaLio.SUImage()
        Me.imgTipoCampo_004 = New PrilaLio.SUImage()
        Me.imgTipoCampo_003 = New PrilaLio.SUImage()
        Me.imgTipoCampo_002 = New PrilaLio.SUImage()
        Me.imgTipoCampo_001 = New PrilaLio.SUImage()
        Me.lblParentesesDepois_010 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_009 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_008 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_006 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_007 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_005 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_004 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_003 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_002 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_010 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_009 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_008 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_007 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_006 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_005 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_004 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_003 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_002 = New PrilaLio.SULabel()
        Me.lblParentesesDepois_001 = New PrilaLio.SULabel()
        Me.lblParentesesAntes_001 = New PrilaLio.SULabel()
        Me.lblFundo_010 = New PrilaLio.SULabel()
        Me.lblFundo_009 = New PrilaLio.SULabel()
        Me.lblFundo_008 = New PrilaLio.SULabel()
        Me.lblFundo_007 = New PrilaLio.SULabel()
        Me.lblFundo_001 = New PrilaLio.SULabel()
        Me.imgBotoes_001 = New PrilaLio.SUImage()
        Me.lblFundo_002 = New PrilaLio.SULabel()
        Me.lblFundo_003 = New PrilaLio.SULabel()
        Me.lblFundo_004 = New PrilaLio.SULabel()
        Me.lblFundo_005 = New PrilaLio.SULabel()
        Me.lblFundo_006 = New PrilaLio.SULabel()
        Me.imgBotoes_002 = New PrilaLio.SUImage()
        Me.imgBotoes_003 = New PrilaLio.SUImage()
        Me.imgBotoes_004 = New PrilaLio.SUImage()
        Me.imgBotoes_005 = New PrilaLio.SUImage()
        Me.imgBotoes_006 = New PrilaLio.SUImage()
        Me.cmdAbaixo = New PrilaLio.SUCommandButton()
        Me.cmdAcima = New PrilaLio.SUCommandButton()
        Me.cmdRemove = New PrilaLio.SUCommandButton()
        Me.cmdInclui = New PrilaLio.SUCommandButton()
        Me.stbConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.lblTempoGeracao = New PrilaLio.SULabel()
        Me.lblNrRegistros = New PrilaLio.SULabel()
        Me.lblPlataforma = New PrilaLio.SULabel()
        Me.lblTecnologia = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.txtComandoSQL = New PrilaLio.SUTextBox()
        Me.txtLocalizacaoBancoDados = New PrilaLio.SUTextBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.dlgPesquisa = New PrilaLio.SUCommonDialog()
        Me.lblSelecioneConsulta = New PrilaLio.SULabel()
        Me.imlTiposCamposDisponiveis_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imlTiposCamposDisponiveis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCores.SuspendLayout()
        CType(Me.picMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMenu.SuspendLayout()
        CType(Me.picMenuLinha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMenuLinha.SuspendLayout()
        CType(Me.stbConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stbConsulta.SuspendLayout()
        Me.stbConsulta_TabPage0.SuspendLayout()
        CType(Me.imgTipoCampoPesquisaRapida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorPesquisaRapida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgConsulta.SuspendLayout()
        Me.stbConsulta_TabPage1.SuspendLayout()
        CType(Me.panButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panButtons.SuspendLayout()
        CType(Me.mskValor_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_004, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_005, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_006, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_007, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_008, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_009, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValor_010, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_010, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_009, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_008, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_007, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_006, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_005, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_004, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTipoCampo_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_004, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_005, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBotoes_006, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stbConsulta_TabPage2.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        'imlTiposCamposDisponiveis
        Me.imlTiposCamposDisponiveis.BackColor = System.Drawing.SystemColors.Window
        Me.imlTiposCamposDisponiveis.ImageList = Me.imlTiposCamposDisponiveis_Control
        Me.imlTiposCamposDisponiveis.MaskColor = System.Drawing.Color.Lime
        Me.imlTiposCamposDisponiveis.Name = "imlTiposCamposDisponiveis"
        Me.imlTiposCamposDisponiveis.Name6 = "imlTiposCamposDisponiveis"
        Me.imlTiposCamposDisponiveis.ParentForm = Me
        'imlTiposCamposDisponiveis_Control
        Me.imlTiposCamposDisponiveis_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlTiposCamposDisponiveis_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlTiposCamposDisponiveis_Control.ImageStream = CType(resources.GetObject("imlTiposCamposDisponiveis_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        'picCores
        Me.picCores.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCores.AutoSize = True
        Me.picCores.BackColor = System.Drawing.SystemColors.Control
        Me.picCores.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCores.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCores.Location = New System.Drawing.Point(512, 556)
        Me.picCores.Name = "picCores"
        Me.picCores.Picture = CType(resources.GetObject("picCores.Picture"), System.Drawing.Image)
        Me.picCores.Size = New System.Drawing.Size(85, 101)
        Me.picCores.TabIndex = 122
        Me.picCores.Visible = False
        'panCor_000
        Me.panCor_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_000.AutoSize = False
        Me.panCor_000.BackColor = System.Drawing.Color.Black
        Me.panCor_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panCor_000.Location = New System.Drawing.Point(4, 21)
        Me.panCor_000.Name = "panCor_000"
        Me.panCor_000.Size = New System.Drawing.Size(16, 16)
        Me.panCor_000.TabIndex = 123
        Me.panCor_000.Text = "Preto"
        'panCor_001
        Me.panCor_001.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_001.AutoSize = False
        Me.panCor_001.BackColor = System.Drawing.Color.Navy
        Me.panCor_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_001.ForeColor = System.Drawing.Color.Navy
        Me.panCor_001.Location = New System.Drawing.Point(24, 21)
        Me.panCor_001.Name = "panCor_001"
        Me.panCor_001.Size = New System.Drawing.Size(16, 16)
        Me.panCor_001.TabIndex = 124
        Me.panCor_001.Text = "Azul escuro"
        'panCor_002
        Me.panCor_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_002.AutoSize = False
        Me.panCor_002.BackColor = VBLibrary.VB6Support.FromOleColor6(32768)
        Me.panCor_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_002.ForeColor = VBLibrary.VB6Support.FromOleColor6(32768)
        Me.panCor_002.Location = New System.Drawing.Point(44, 21)
        Me.panCor_002.Name = "panCor_002"
        Me.panCor_002.Size = New System.Drawing.Size(16, 16)
        Me.panCor_002.TabIndex = 125
        Me.panCor_002.Text = "Verde escuro"
        'panCor_003
        Me.panCor_003.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_003.AutoSize = False
        Me.panCor_003.BackColor = System.Drawing.Color.Teal
        Me.panCor_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_003.ForeColor = System.Drawing.Color.Teal
        Me.panCor_003.Location = New System.Drawing.Point(64, 21)
        Me.panCor_003.Name = "panCor_003"
        Me.panCor_003.Size = New System.Drawing.Size(16, 16)
        Me.panCor_003.TabIndex = 126
        Me.panCor_003.Text = "Glauco"
        'panCor_004
        Me.panCor_004.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_004.AutoSize = False
        Me.panCor_004.BackColor = VBLibrary.VB6Support.FromOleColor6(128)
        Me.panCor_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_004.ForeColor = VBLibrary.VB6Support.FromOleColor6(128)
        Me.panCor_004.Location = New System.Drawing.Point(4, 40)
        Me.panCor_004.Name = "panCor_004"
        Me.panCor_004.Size = New System.Drawing.Size(16, 16)
        Me.panCor_004.TabIndex = 127
        Me.panCor_004.Text = "Vermelho escuro"
        'panCor_005
        Me.panCor_005.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_005.AutoSize = False
        Me.panCor_005.BackColor = System.Drawing.Color.Purple
        Me.panCor_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_005.ForeColor = System.Drawing.Color.Purple
        Me.panCor_005.Location = New System.Drawing.Point(24, 40)
        Me.panCor_005.Name = "panCor_005"
        Me.panCor_005.Size = New System.Drawing.Size(16, 16)
        Me.panCor_005.TabIndex = 128
        Me.panCor_005.Text = "Rosa escuro"
        'panCor_006
        Me.panCor_006.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_006.AutoSize = False
        Me.panCor_006.BackColor = VBLibrary.VB6Support.FromOleColor6(32896)
        Me.panCor_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_006.ForeColor = VBLibrary.VB6Support.FromOleColor6(32896)
        Me.panCor_006.Location = New System.Drawing.Point(44, 40)
        Me.panCor_006.Name = "panCor_006"
        Me.panCor_006.Size = New System.Drawing.Size(16, 16)
        Me.panCor_006.TabIndex = 129
        Me.panCor_006.Text = "Amarelo esverdeado"
        'panCor_007
        Me.panCor_007.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_007.AutoSize = False
        Me.panCor_007.BackColor = System.Drawing.Color.Silver
        Me.panCor_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_007.ForeColor = System.Drawing.Color.Silver
        Me.panCor_007.Location = New System.Drawing.Point(64, 40)
        Me.panCor_007.Name = "panCor_007"
        Me.panCor_007.Size = New System.Drawing.Size(16, 16)
        Me.panCor_007.TabIndex = 130
        Me.panCor_007.Text = "Cinza"
        'panCor_008
        Me.panCor_008.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_008.AutoSize = False
        Me.panCor_008.BackColor = System.Drawing.Color.Gray
        Me.panCor_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_008.ForeColor = System.Drawing.Color.Gray
        Me.panCor_008.Location = New System.Drawing.Point(4, 59)
        Me.panCor_008.Name = "panCor_008"
        Me.panCor_008.Size = New System.Drawing.Size(16, 16)
        Me.panCor_008.TabIndex = 131
        Me.panCor_008.Text = "Cinza escuro"
        'panCor_009
        Me.panCor_009.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_009.AutoSize = False
        Me.panCor_009.BackColor = System.Drawing.Color.Blue
        Me.panCor_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_009.ForeColor = System.Drawing.Color.Blue
        Me.panCor_009.Location = New System.Drawing.Point(24, 59)
        Me.panCor_009.Name = "panCor_009"
        Me.panCor_009.Size = New System.Drawing.Size(16, 16)
        Me.panCor_009.TabIndex = 132
        Me.panCor_009.Text = "Azul"
        'panCor_010
        Me.panCor_010.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_010.AutoSize = False
        Me.panCor_010.BackColor = VBLibrary.VB6Support.FromOleColor6(65280)
        Me.panCor_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_010.ForeColor = VBLibrary.VB6Support.FromOleColor6(65280)
        Me.panCor_010.Location = New System.Drawing.Point(44, 59)
        Me.panCor_010.Name = "panCor_010"
        Me.panCor_010.Size = New System.Drawing.Size(16, 16)
        Me.panCor_010.TabIndex = 133
        Me.panCor_010.Text = "Verde"
        'panCor_011
        Me.panCor_011.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_011.AutoSize = False
        Me.panCor_011.BackColor = System.Drawing.Color.Cyan
        Me.panCor_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_011.ForeColor = System.Drawing.Color.Cyan
        Me.panCor_011.Location = New System.Drawing.Point(64, 59)
        Me.panCor_011.Name = "panCor_011"
        Me.panCor_011.Size = New System.Drawing.Size(16, 16)
        Me.panCor_011.TabIndex = 134
        Me.panCor_011.Text = "Azul claro"
        'panCor_012
        Me.panCor_012.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_012.AutoSize = False
        Me.panCor_012.BackColor = VBLibrary.VB6Support.FromOleColor6(255)
        Me.panCor_012.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_012.ForeColor = VBLibrary.VB6Support.FromOleColor6(255)
        Me.panCor_012.Location = New System.Drawing.Point(4, 78)
        Me.panCor_012.Name = "panCor_012"
        Me.panCor_012.Size = New System.Drawing.Size(16, 16)
        Me.panCor_012.TabIndex = 135
        Me.panCor_012.Text = "Vermelho"
        'panCor_013
        Me.panCor_013.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_013.AutoSize = False
        Me.panCor_013.BackColor = System.Drawing.Color.Magenta
        Me.panCor_013.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_013.ForeColor = System.Drawing.Color.Magenta
        Me.panCor_013.Location = New System.Drawing.Point(24, 78)
        Me.panCor_013.Name = "panCor_013"
        Me.panCor_013.Size = New System.Drawing.Size(16, 16)
        Me.panCor_013.TabIndex = 136
        Me.panCor_013.Text = "Rosa"
        'panCor_023
        Me.panCor_023.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_023.AutoSize = False
        Me.panCor_023.BackColor = VBLibrary.VB6Support.FromOleColor6(65535)
        Me.panCor_023.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_023.ForeColor = VBLibrary.VB6Support.FromOleColor6(65535)
        Me.panCor_023.Location = New System.Drawing.Point(44, 78)
        Me.panCor_023.Name = "panCor_023"
        Me.panCor_023.Size = New System.Drawing.Size(16, 16)
        Me.panCor_023.TabIndex = 14
        Me.panCor_023.Text = "Amarelo"
        'panCor_015
        Me.panCor_015.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.panCor_015.AutoSize = False
        Me.panCor_015.BackColor = System.Drawing.Color.White
        Me.panCor_015.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCor_015.ForeColor = System.Drawing.Color.White
        Me.panCor_015.Location = New System.Drawing.Point(64, 78)
        Me.panCor_015.Name = "panCor_015"
        Me.panCor_015.Size = New System.Drawing.Size(16, 16)
        Me.panCor_015.TabIndex = 137
        Me.panCor_015.Text = "Branco"
        'lblTipoCor
        Me.lblTipoCor.AutoSize = False
        Me.lblTipoCor.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoCor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoCor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoCor.Location = New System.Drawing.Point(4, 4)
        Me.lblTipoCor.Name = "lblTipoCor"
        Me.lblTipoCor.Size = New System.Drawing.Size(73, 13)
        Me.lblTipoCor.TabIndex = 138
        Me.lblTipoCor.Text = "Preenchimento:"
        'picMenu
        Me.picMenu.AutoRedraw = True
        Me.picMenu.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picMenu.AutoSize = True
        Me.picMenu.BackColor = System.Drawing.SystemColors.Control
        Me.picMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picMenu.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMenu.Location = New System.Drawing.Point(344, 440)
        Me.picMenu.Name = "picMenu"
        Me.picMenu.Picture = CType(resources.GetObject("picMenu.Picture"), System.Drawing.Image)
        Me.picMenu.Size = New System.Drawing.Size(166, 212)
        Me.picMenu.TabIndex = 108
        Me.picMenu.Visible = False
        'panMenu_008
        Me.panMenu_008.AutoSize = False
        Me.panMenu_008.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_008.Location = New System.Drawing.Point(20, 154)
        Me.panMenu_008.Name = "panMenu_008"
        Me.panMenu_008.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_008.TabIndex = 109
        Me.panMenu_008.Text = "  Mover coluna à direita"
        'panMenu_007
        Me.panMenu_007.AutoSize = False
        Me.panMenu_007.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_007.Location = New System.Drawing.Point(20, 136)
        Me.panMenu_007.Name = "panMenu_007"
        Me.panMenu_007.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_007.TabIndex = 110
        Me.panMenu_007.Text = "  Mover coluna à esquerda"
        'panMenu_006
        Me.panMenu_006.AutoSize = False
        Me.panMenu_006.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_006.Location = New System.Drawing.Point(20, 118)
        Me.panMenu_006.Name = "panMenu_006"
        Me.panMenu_006.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_006.TabIndex = 111
        Me.panMenu_006.Text = "  Mostrar todas as colunas"
        'panMenu_005
        Me.panMenu_005.AutoSize = False
        Me.panMenu_005.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_005.Location = New System.Drawing.Point(20, 101)
        Me.panMenu_005.Name = "panMenu_005"
        Me.panMenu_005.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_005.TabIndex = 112
        Me.panMenu_005.Text = "  Esconder coluna"
        'panMenu_004
        Me.panMenu_004.AutoSize = False
        Me.panMenu_004.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_004.Location = New System.Drawing.Point(20, 78)
        Me.panMenu_004.Name = "panMenu_004"
        Me.panMenu_004.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_004.TabIndex = 113
        Me.panMenu_004.Text = "  Centralizar"
        'panMenu_003
        Me.panMenu_003.AutoSize = False
        Me.panMenu_003.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_003.Location = New System.Drawing.Point(20, 61)
        Me.panMenu_003.Name = "panMenu_003"
        Me.panMenu_003.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_003.TabIndex = 114
        Me.panMenu_003.Text = "  Alinhar à direita"
        'panMenu_002
        Me.panMenu_002.AutoSize = False
        Me.panMenu_002.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_002.Location = New System.Drawing.Point(20, 44)
        Me.panMenu_002.Name = "panMenu_002"
        Me.panMenu_002.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_002.TabIndex = 115
        Me.panMenu_002.Text = "  Alinhar à esquerda"
        'panMenu_001
        Me.panMenu_001.AutoSize = False
        Me.panMenu_001.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_001.Location = New System.Drawing.Point(20, 21)
        Me.panMenu_001.Name = "panMenu_001"
        Me.panMenu_001.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_001.TabIndex = 116
        Me.panMenu_001.Text = "  Classificação decrescente"
        'panMenu_000
        Me.panMenu_000.AutoSize = False
        Me.panMenu_000.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_000.Location = New System.Drawing.Point(20, 4)
        Me.panMenu_000.Name = "panMenu_000"
        Me.panMenu_000.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_000.TabIndex = 117
        Me.panMenu_000.Text = "  Classificação crescente"
        'panMenu_009
        Me.panMenu_009.AutoSize = False
        Me.panMenu_009.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_009.Location = New System.Drawing.Point(20, 175)
        Me.panMenu_009.Name = "panMenu_009"
        Me.panMenu_009.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_009.TabIndex = 139
        Me.panMenu_009.Text = "  Preenchimento..."
        'panMenu_010
        Me.panMenu_010.AutoSize = False
        Me.panMenu_010.BackColor = System.Drawing.SystemColors.Control
        Me.panMenu_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenu_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenu_010.Location = New System.Drawing.Point(20, 192)
        Me.panMenu_010.Name = "panMenu_010"
        Me.panMenu_010.Size = New System.Drawing.Size(141, 17)
        Me.panMenu_010.TabIndex = 140
        Me.panMenu_010.Text = "  Cor do fonte..."
        'picMenuLinha
        Me.picMenuLinha.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picMenuLinha.AutoSize = True
        Me.picMenuLinha.BackColor = System.Drawing.SystemColors.Control
        Me.picMenuLinha.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picMenuLinha.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMenuLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMenuLinha.Location = New System.Drawing.Point(512, 476)
        Me.picMenuLinha.Name = "picMenuLinha"
        Me.picMenuLinha.Picture = CType(resources.GetObject("picMenuLinha.Picture"), System.Drawing.Image)
        Me.picMenuLinha.Size = New System.Drawing.Size(155, 77)
        Me.picMenuLinha.TabIndex = 107
        Me.picMenuLinha.Visible = False
        'panMenuLinha_000
        Me.panMenuLinha_000.AutoSize = False
        Me.panMenuLinha_000.BackColor = System.Drawing.SystemColors.Control
        Me.panMenuLinha_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenuLinha_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenuLinha_000.Location = New System.Drawing.Point(24, 4)
        Me.panMenuLinha_000.Name = "panMenuLinha_000"
        Me.panMenuLinha_000.Size = New System.Drawing.Size(127, 17)
        Me.panMenuLinha_000.TabIndex = 118
        Me.panMenuLinha_000.Text = "  Marcar"
        'panMenuLinha_001
        Me.panMenuLinha_001.AutoSize = False
        Me.panMenuLinha_001.BackColor = System.Drawing.SystemColors.Control
        Me.panMenuLinha_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenuLinha_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenuLinha_001.Location = New System.Drawing.Point(24, 21)
        Me.panMenuLinha_001.Name = "panMenuLinha_001"
        Me.panMenuLinha_001.Size = New System.Drawing.Size(127, 17)
        Me.panMenuLinha_001.TabIndex = 119
        Me.panMenuLinha_001.Text = "  Próxima marcação"
        'panMenuLinha_002
        Me.panMenuLinha_002.AutoSize = False
        Me.panMenuLinha_002.BackColor = System.Drawing.SystemColors.Control
        Me.panMenuLinha_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenuLinha_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenuLinha_002.Location = New System.Drawing.Point(24, 38)
        Me.panMenuLinha_002.Name = "panMenuLinha_002"
        Me.panMenuLinha_002.Size = New System.Drawing.Size(127, 17)
        Me.panMenuLinha_002.TabIndex = 120
        Me.panMenuLinha_002.Text = "  Marcação anterior"
        'panMenuLinha_003
        Me.panMenuLinha_003.AutoSize = False
        Me.panMenuLinha_003.BackColor = System.Drawing.SystemColors.Control
        Me.panMenuLinha_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMenuLinha_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMenuLinha_003.Location = New System.Drawing.Point(24, 56)
        Me.panMenuLinha_003.Name = "panMenuLinha_003"
        Me.panMenuLinha_003.Size = New System.Drawing.Size(127, 17)
        Me.panMenuLinha_003.TabIndex = 121
        Me.panMenuLinha_003.Text = "  Eliminar as marcações"
        'cmbConsultas
        Me.cmbConsultas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbConsultas.Location = New System.Drawing.Point(108, 406)
        Me.cmbConsultas.Name = "cmbConsultas"
        Me.cmbConsultas.Size = New System.Drawing.Size(585, 21)
        Me.cmbConsultas.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbConsultas.TabIndex = 53
        Me.cmbConsultas.Visible = False
        'stbConsulta
        Me.stbConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbConsulta.Location = New System.Drawing.Point(4, 40)
        Me.stbConsulta.Multiline = True
        Me.stbConsulta.Name = "stbConsulta"
        Me.stbConsulta.ShowToolTips = True
        Me.stbConsulta.Size = New System.Drawing.Size(689, 362)
        Me.stbConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.stbConsulta.Tab = CType(0, Short)
        Me.stbConsulta.TabIndex = 0
        Me.stbConsulta.ItemSize = New System.Drawing.Size(62, 20)
        'stbConsulta_TabPage0
        Me.stbConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.stbConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbConsulta_TabPage0.Name = "stbConsulta_TabPage0"
        Me.stbConsulta_TabPage0.Text = "Resultados"
        'lblColuna
        Me.lblColuna.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblColuna.AutoSize = False
        Me.lblColuna.BackColor = System.Drawing.SystemColors.Control
        Me.lblColuna.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColuna.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColuna.Location = New System.Drawing.Point(10, 20)
        Me.lblColuna.Name = "lblColuna"
        Me.lblColuna.Size = New System.Drawing.Size(47, 13)
        Me.lblColuna.TabIndex = 104
        Me.lblColuna.Text = "Coluna:"
        'lblValor
        Me.lblValor.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblValor.AutoSize = False
        Me.lblValor.BackColor = System.Drawing.SystemColors.Control
        Me.lblValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValor.Location = New System.Drawing.Point(266, 20)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(35, 13)
        Me.lblValor.TabIndex = 105
        Me.lblValor.Text = "Valor:"
        'imgTipoCampoPesquisaRapida
        Me.ToolTip1.SetToolTip(Me.imgTipoCampoPesquisaRapida, "Tipo do campo")
        Me.imgTipoCampoPesquisaRapida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampoPesquisaRapida.Location = New System.Drawing.Point(242, 18)
        Me.imgTipoCampoPesquisaRapida.Name = "imgTipoCampoPesquisaRapida"
        Me.imgTipoCampoPesquisaRapida.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampoPesquisaRapida.Stretch = False
        'mskValorPesquisaRapida
        Me.ToolTip1.SetToolTip(Me.mskValorPesquisaRapida, "Valor")
        Me.mskValorPesquisaRapida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValorPesquisaRapida.Location = New System.Drawing.Point(308, 16)
        Me.mskValorPesquisaRapida.MaxLength = 255
        Me.mskValorPesquisaRapida.Name = "mskValorPesquisaRapida"
        Me.mskValorPesquisaRapida.Required = True
        Me.mskValorPesquisaRapida.Size = New System.Drawing.Size(155, 21)
        Me.mskValorPesquisaRapida.TabIndex = 2
        Me.mskValorPesquisaRapida.Text = ""
        'trgConsulta
        Me.trgConsulta.DataMode = PrilaLio.SUGridDataMode.DataTable
        Me.trgConsulta.ExitMode = PrilaLio.SUGridSelectionExitMode.First
        Me.trgConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgConsulta.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgConsulta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgConsulta.Layouts.Add(SuGridLayout1)
        Me.trgConsulta.LineInsertType = PrilaLio.SUGridLineInsertType.Invisible
        Me.trgConsulta.Location = New System.Drawing.Point(8, 46)
        Me.trgConsulta.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.HeaderInvisible
        Me.trgConsulta.Name = "trgConsulta"
        Me.trgConsulta.RemoveEmptyRowOnExit = True
        Me.trgConsulta.SelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.trgConsulta.SelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.trgConsulta.Size = New System.Drawing.Size(673, 286)
        Me.trgConsulta.TabIndex = 5
        Me.trgConsulta.UserLayout = False

        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn1.ColumnType = PrilaLio.SUGridColumnType.Checkbox
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Character
        SuGridColumn1.Editable = True
        SuGridColumn1.FetchAttributes = False
        SuGridColumn1.Field = ""
        SuGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.Regular
        SuGridColumn1.Header = ""
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.Regular
        SuGridColumn1.HelpButton = False
        SuGridColumn1.HelpContextID = 0
        SuGridColumn1.LeaveIfEmpty = False
        SuGridColumn1.LeaveIfZero = False
        SuGridColumn1.Length = 5
        SuGridColumn1.Mask = "&&&&&"
        SuGridColumn1.Required = False
        SuGridColumn1.VListType = PrilaLio.SUGridVListType.None
        SuGridColumn1.Visible = True
        SuGridColumn1.Width = 15
        'cmbNomeCampoPesquisaRapida
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampoPesquisaRapida, "Nome do campo")
        Me.cmbNomeCampoPesquisaRapida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampoPesquisaRapida.Location = New System.Drawing.Point(64, 16)
        Me.cmbNomeCampoPesquisaRapida.Name = "cmbNomeCampoPesquisaRapida"
        Me.cmbNomeCampoPesquisaRapida.Size = New System.Drawing.Size(169, 21)
        Me.cmbNomeCampoPesquisaRapida.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampoPesquisaRapida.TabIndex = 1
        'cmdLocaliza
        Me.cmdLocaliza.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLocaliza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLocaliza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLocaliza.Location = New System.Drawing.Point(466, 16)
        Me.cmdLocaliza.Name = "cmdLocaliza"
        Me.cmdLocaliza.Size = New System.Drawing.Size(73, 21)
        Me.cmdLocaliza.TabIndex = 3
        Me.cmdLocaliza.Text = "&Localiza"
        'chkInteriorPalavras
        Me.chkInteriorPalavras.BackColor = System.Drawing.SystemColors.Control
        Me.chkInteriorPalavras.Enabled = False
        Me.chkInteriorPalavras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInteriorPalavras.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInteriorPalavras.HelpContextID = 990200002
        Me.chkInteriorPalavras.Location = New System.Drawing.Point(550, 18)
        Me.chkInteriorPalavras.Name = "chkInteriorPalavras"
        Me.chkInteriorPalavras.Size = New System.Drawing.Size(127, 17)
        Me.chkInteriorPalavras.TabIndex = 4
        Me.chkInteriorPalavras.Text = "I&nterior das palavras"
        'stbConsulta_TabPage1
        Me.stbConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.stbConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbConsulta_TabPage1.Name = "stbConsulta_TabPage1"
        Me.stbConsulta_TabPage1.Text = "Condições"
        'Label8
        Me.Label8.AutoSize = False
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 15)
        Me.Label8.TabIndex = 97
        Me.Label8.Text = "Condição"
        'lblParentesesDepoisCabecalho
        Me.lblParentesesDepoisCabecalho.AutoSize = False
        Me.lblParentesesDepoisCabecalho.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepoisCabecalho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepoisCabecalho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepoisCabecalho.Location = New System.Drawing.Point(640, 16)
        Me.lblParentesesDepoisCabecalho.Name = "lblParentesesDepoisCabecalho"
        Me.lblParentesesDepoisCabecalho.Size = New System.Drawing.Size(19, 13)
        Me.lblParentesesDepoisCabecalho.TabIndex = 98
        Me.lblParentesesDepoisCabecalho.Text = ")"
        'Label11
        Me.Label11.AutoSize = False
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(424, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 99
        Me.Label11.Text = "Valor"
        'Label12
        Me.Label12.AutoSize = False
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(388, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 100
        Me.Label12.Text = "Tipo"
        'Label13
        Me.Label13.AutoSize = False
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(104, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 13)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "Coluna"
        'Label14
        Me.Label14.AutoSize = False
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(78, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(15, 17)
        Me.Label14.TabIndex = 102
        Me.Label14.Text = "("
        'Label15
        Me.Label15.AutoSize = False
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(312, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 103
        Me.Label15.Text = "Operador"
        'panButtons
        Me.panButtons.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panButtons.BackColor = System.Drawing.SystemColors.Control
        Me.panButtons.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panButtons.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panButtons.Location = New System.Drawing.Point(8, 36)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(673, 268)
        Me.panButtons.TabIndex = 6
        'cmbAgrupamento_010
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_010, "Agrupamento")
        Me.cmbAgrupamento_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_010.Location = New System.Drawing.Point(12, 235)
        Me.cmbAgrupamento_010.Name = "cmbAgrupamento_010"
        Me.cmbAgrupamento_010.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_010.Sorted = True
        Me.cmbAgrupamento_010.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_010.TabIndex = 43
        Me.cmbAgrupamento_010.Visible = False
        'cmbAgrupamento_009
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_009, "Agrupamento")
        Me.cmbAgrupamento_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_009.Location = New System.Drawing.Point(12, 210)
        Me.cmbAgrupamento_009.Name = "cmbAgrupamento_009"
        Me.cmbAgrupamento_009.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_009.Sorted = True
        Me.cmbAgrupamento_009.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_009.TabIndex = 39
        Me.cmbAgrupamento_009.Visible = False
        'cmbAgrupamento_008
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_008, "Agrupamento")
        Me.cmbAgrupamento_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_008.Location = New System.Drawing.Point(12, 185)
        Me.cmbAgrupamento_008.Name = "cmbAgrupamento_008"
        Me.cmbAgrupamento_008.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_008.Sorted = True
        Me.cmbAgrupamento_008.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_008.TabIndex = 35
        Me.cmbAgrupamento_008.Visible = False
        'cmbAgrupamento_007
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_007, "Agrupamento")
        Me.cmbAgrupamento_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_007.Location = New System.Drawing.Point(12, 160)
        Me.cmbAgrupamento_007.Name = "cmbAgrupamento_007"
        Me.cmbAgrupamento_007.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_007.Sorted = True
        Me.cmbAgrupamento_007.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_007.TabIndex = 31
        Me.cmbAgrupamento_007.Visible = False
        'cmbAgrupamento_006
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_006, "Agrupamento")
        Me.cmbAgrupamento_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_006.Location = New System.Drawing.Point(12, 135)
        Me.cmbAgrupamento_006.Name = "cmbAgrupamento_006"
        Me.cmbAgrupamento_006.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_006.Sorted = True
        Me.cmbAgrupamento_006.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_006.TabIndex = 27
        Me.cmbAgrupamento_006.Visible = False
        'cmbAgrupamento_005
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_005, "Agrupamento")
        Me.cmbAgrupamento_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_005.Location = New System.Drawing.Point(12, 110)
        Me.cmbAgrupamento_005.Name = "cmbAgrupamento_005"
        Me.cmbAgrupamento_005.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_005.Sorted = True
        Me.cmbAgrupamento_005.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_005.TabIndex = 23
        Me.cmbAgrupamento_005.Visible = False
        'cmbAgrupamento_004
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_004, "Agrupamento")
        Me.cmbAgrupamento_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_004.Location = New System.Drawing.Point(12, 85)
        Me.cmbAgrupamento_004.Name = "cmbAgrupamento_004"
        Me.cmbAgrupamento_004.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_004.Sorted = True
        Me.cmbAgrupamento_004.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_004.TabIndex = 19
        Me.cmbAgrupamento_004.Visible = False
        'cmbAgrupamento_003
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_003, "Agrupamento")
        Me.cmbAgrupamento_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_003.Location = New System.Drawing.Point(12, 60)
        Me.cmbAgrupamento_003.Name = "cmbAgrupamento_003"
        Me.cmbAgrupamento_003.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_003.Sorted = True
        Me.cmbAgrupamento_003.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_003.TabIndex = 15
        Me.cmbAgrupamento_003.Visible = False
        'cmbAgrupamento_002
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_002, "Agrupamento")
        Me.cmbAgrupamento_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_002.Location = New System.Drawing.Point(12, 35)
        Me.cmbAgrupamento_002.Name = "cmbAgrupamento_002"
        Me.cmbAgrupamento_002.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_002.Sorted = True
        Me.cmbAgrupamento_002.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_002.TabIndex = 10
        Me.cmbAgrupamento_002.Visible = False
        'cmbAgrupamento_001
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamento_001, "Agrupamento")
        Me.cmbAgrupamento_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgrupamento_001.Location = New System.Drawing.Point(12, 10)
        Me.cmbAgrupamento_001.Name = "cmbAgrupamento_001"
        Me.cmbAgrupamento_001.Size = New System.Drawing.Size(41, 21)
        Me.cmbAgrupamento_001.Sorted = True
        Me.cmbAgrupamento_001.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbAgrupamento_001.TabIndex = 6
        Me.cmbAgrupamento_001.Visible = False
        'mskValor_001
        Me.ToolTip1.SetToolTip(Me.mskValor_001, "Valor")
        Me.mskValor_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_001.Location = New System.Drawing.Point(412, 10)
        Me.mskValor_001.MaxLength = 255
        Me.mskValor_001.Name = "mskValor_001"
        Me.mskValor_001.Required = True
        Me.mskValor_001.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_001.TabIndex = 9
        Me.mskValor_001.Text = ""
        Me.mskValor_001.Visible = False
        'cmbNomeCampo_010
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_010, "Nome do campo")
        Me.cmbNomeCampo_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_010.Location = New System.Drawing.Point(92, 235)
        Me.cmbNomeCampo_010.Name = "cmbNomeCampo_010"
        Me.cmbNomeCampo_010.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_010.Sorted = True
        Me.cmbNomeCampo_010.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_010.TabIndex = 44
        Me.cmbNomeCampo_010.Visible = False
        'cmbNomeCampo_009
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_009, "Nome do campo")
        Me.cmbNomeCampo_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_009.Location = New System.Drawing.Point(92, 210)
        Me.cmbNomeCampo_009.Name = "cmbNomeCampo_009"
        Me.cmbNomeCampo_009.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_009.Sorted = True
        Me.cmbNomeCampo_009.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_009.TabIndex = 40
        Me.cmbNomeCampo_009.Visible = False
        'cmbNomeCampo_008
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_008, "Nome do campo")
        Me.cmbNomeCampo_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_008.Location = New System.Drawing.Point(92, 185)
        Me.cmbNomeCampo_008.Name = "cmbNomeCampo_008"
        Me.cmbNomeCampo_008.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_008.Sorted = True
        Me.cmbNomeCampo_008.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_008.TabIndex = 36
        Me.cmbNomeCampo_008.Visible = False
        'cmbNomeCampo_007
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_007, "Nome do campo")
        Me.cmbNomeCampo_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_007.Location = New System.Drawing.Point(92, 160)
        Me.cmbNomeCampo_007.Name = "cmbNomeCampo_007"
        Me.cmbNomeCampo_007.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_007.Sorted = True
        Me.cmbNomeCampo_007.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_007.TabIndex = 32
        Me.cmbNomeCampo_007.Visible = False
        'cmbNomeCampo_006
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_006, "Nome do campo")
        Me.cmbNomeCampo_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_006.Location = New System.Drawing.Point(92, 135)
        Me.cmbNomeCampo_006.Name = "cmbNomeCampo_006"
        Me.cmbNomeCampo_006.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_006.Sorted = True
        Me.cmbNomeCampo_006.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_006.TabIndex = 28
        Me.cmbNomeCampo_006.Visible = False
        'cmbNomeCampo_005
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_005, "Nome do campo")
        Me.cmbNomeCampo_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_005.Location = New System.Drawing.Point(92, 110)
        Me.cmbNomeCampo_005.Name = "cmbNomeCampo_005"
        Me.cmbNomeCampo_005.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_005.Sorted = True
        Me.cmbNomeCampo_005.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_005.TabIndex = 24
        Me.cmbNomeCampo_005.Visible = False
        'cmbNomeCampo_004
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_004, "Nome do campo")
        Me.cmbNomeCampo_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_004.Location = New System.Drawing.Point(92, 85)
        Me.cmbNomeCampo_004.Name = "cmbNomeCampo_004"
        Me.cmbNomeCampo_004.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_004.Sorted = True
        Me.cmbNomeCampo_004.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_004.TabIndex = 20
        Me.cmbNomeCampo_004.Visible = False
        'cmbNomeCampo_003
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_003, "Nome do campo")
        Me.cmbNomeCampo_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_003.Location = New System.Drawing.Point(92, 60)
        Me.cmbNomeCampo_003.Name = "cmbNomeCampo_003"
        Me.cmbNomeCampo_003.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_003.Sorted = True
        Me.cmbNomeCampo_003.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_003.TabIndex = 16
        Me.cmbNomeCampo_003.Visible = False
        'cmbNomeCampo_002
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_002, "Nome do campo")
        Me.cmbNomeCampo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_002.Location = New System.Drawing.Point(92, 35)
        Me.cmbNomeCampo_002.Name = "cmbNomeCampo_002"
        Me.cmbNomeCampo_002.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_002.Sorted = True
        Me.cmbNomeCampo_002.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_002.TabIndex = 11
        Me.cmbNomeCampo_002.Visible = False
        'cmbNomeCampo_001
        Me.ToolTip1.SetToolTip(Me.cmbNomeCampo_001, "Nome do campo")
        Me.cmbNomeCampo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNomeCampo_001.Location = New System.Drawing.Point(92, 10)
        Me.cmbNomeCampo_001.Name = "cmbNomeCampo_001"
        Me.cmbNomeCampo_001.Size = New System.Drawing.Size(197, 21)
        Me.cmbNomeCampo_001.Sorted = True
        Me.cmbNomeCampo_001.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbNomeCampo_001.TabIndex = 7
        Me.cmbNomeCampo_001.Visible = False
        'cmbCondicao_010
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_010, "Condição")
        Me.cmbCondicao_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_010.Location = New System.Drawing.Point(300, 235)
        Me.cmbCondicao_010.Name = "cmbCondicao_010"
        Me.cmbCondicao_010.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_010.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_010.TabIndex = 45
        Me.cmbCondicao_010.Visible = False
        'cmbCondicao_009
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_009, "Condição")
        Me.cmbCondicao_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_009.Location = New System.Drawing.Point(300, 210)
        Me.cmbCondicao_009.Name = "cmbCondicao_009"
        Me.cmbCondicao_009.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_009.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_009.TabIndex = 41
        Me.cmbCondicao_009.Visible = False
        'cmbCondicao_008
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_008, "Condição")
        Me.cmbCondicao_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_008.Location = New System.Drawing.Point(300, 185)
        Me.cmbCondicao_008.Name = "cmbCondicao_008"
        Me.cmbCondicao_008.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_008.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_008.TabIndex = 37
        Me.cmbCondicao_008.Visible = False
        'cmbCondicao_007
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_007, "Condição")
        Me.cmbCondicao_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_007.Location = New System.Drawing.Point(300, 160)
        Me.cmbCondicao_007.Name = "cmbCondicao_007"
        Me.cmbCondicao_007.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_007.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_007.TabIndex = 33
        Me.cmbCondicao_007.Visible = False
        'vsbLinhas
        Me.vsbLinhas.Enabled = False
        Me.vsbLinhas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vsbLinhas.LargeChange = CType(1, Short)
        Me.vsbLinhas.Location = New System.Drawing.Point(652, 2)
        Me.vsbLinhas.Max = CType(32767, Short)
        Me.vsbLinhas.Min = CType(1, Short)
        Me.vsbLinhas.Name = "vsbLinhas"
        Me.vsbLinhas.Size = New System.Drawing.Size(17, 260)
        Me.vsbLinhas.SmallChange = CType(1, Short)
        Me.vsbLinhas.TabIndex = 64
        Me.vsbLinhas.TabStop = False
        Me.vsbLinhas.Value = CType(1, Short)
        'cmbCondicao_001
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_001, "Condição")
        Me.cmbCondicao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_001.Location = New System.Drawing.Point(300, 8)
        Me.cmbCondicao_001.Name = "cmbCondicao_001"
        Me.cmbCondicao_001.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_001.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_001.TabIndex = 8
        Me.cmbCondicao_001.Visible = False
        'cmbCondicao_002
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_002, "Condição")
        Me.cmbCondicao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_002.Location = New System.Drawing.Point(300, 35)
        Me.cmbCondicao_002.Name = "cmbCondicao_002"
        Me.cmbCondicao_002.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_002.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_002.TabIndex = 12
        Me.cmbCondicao_002.Visible = False
        'cmbCondicao_003
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_003, "Condição")
        Me.cmbCondicao_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_003.Location = New System.Drawing.Point(300, 60)
        Me.cmbCondicao_003.Name = "cmbCondicao_003"
        Me.cmbCondicao_003.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_003.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_003.TabIndex = 17
        Me.cmbCondicao_003.Visible = False
        'cmbCondicao_004
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_004, "Condição")
        Me.cmbCondicao_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_004.Location = New System.Drawing.Point(300, 85)
        Me.cmbCondicao_004.Name = "cmbCondicao_004"
        Me.cmbCondicao_004.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_004.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_004.TabIndex = 21
        Me.cmbCondicao_004.Visible = False
        'cmbCondicao_005
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_005, "Condição")
        Me.cmbCondicao_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_005.Location = New System.Drawing.Point(300, 110)
        Me.cmbCondicao_005.Name = "cmbCondicao_005"
        Me.cmbCondicao_005.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_005.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_005.TabIndex = 25
        Me.cmbCondicao_005.Visible = False
        'cmbCondicao_006
        Me.ToolTip1.SetToolTip(Me.cmbCondicao_006, "Condição")
        Me.cmbCondicao_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondicao_006.Location = New System.Drawing.Point(300, 135)
        Me.cmbCondicao_006.Name = "cmbCondicao_006"
        Me.cmbCondicao_006.Size = New System.Drawing.Size(73, 21)
        Me.cmbCondicao_006.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbCondicao_006.TabIndex = 29
        Me.cmbCondicao_006.Visible = False
        'mskValor_002
        Me.ToolTip1.SetToolTip(Me.mskValor_002, "Valor")
        Me.mskValor_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_002.Location = New System.Drawing.Point(412, 35)
        Me.mskValor_002.MaxLength = 255
        Me.mskValor_002.Name = "mskValor_002"
        Me.mskValor_002.Required = True
        Me.mskValor_002.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_002.TabIndex = 13
        Me.mskValor_002.Text = ""
        Me.mskValor_002.Visible = False
        'mskValor_003
        Me.ToolTip1.SetToolTip(Me.mskValor_003, "Valor")
        Me.mskValor_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_003.Location = New System.Drawing.Point(412, 60)
        Me.mskValor_003.MaxLength = 255
        Me.mskValor_003.Name = "mskValor_003"
        Me.mskValor_003.Required = True
        Me.mskValor_003.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_003.TabIndex = 18
        Me.mskValor_003.Text = ""
        Me.mskValor_003.Visible = False
        'mskValor_004
        Me.ToolTip1.SetToolTip(Me.mskValor_004, "Valor")
        Me.mskValor_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_004.Location = New System.Drawing.Point(412, 85)
        Me.mskValor_004.MaxLength = 255
        Me.mskValor_004.Name = "mskValor_004"
        Me.mskValor_004.Required = True
        Me.mskValor_004.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_004.TabIndex = 22
        Me.mskValor_004.Text = ""
        Me.mskValor_004.Visible = False
        'mskValor_005
        Me.ToolTip1.SetToolTip(Me.mskValor_005, "Valor")
        Me.mskValor_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_005.Location = New System.Drawing.Point(412, 110)
        Me.mskValor_005.MaxLength = 255
        Me.mskValor_005.Name = "mskValor_005"
        Me.mskValor_005.Required = True
        Me.mskValor_005.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_005.TabIndex = 26
        Me.mskValor_005.Text = ""
        Me.mskValor_005.Visible = False
        'mskValor_006
        Me.ToolTip1.SetToolTip(Me.mskValor_006, "Valor")
        Me.mskValor_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_006.Location = New System.Drawing.Point(412, 135)
        Me.mskValor_006.MaxLength = 255
        Me.mskValor_006.Name = "mskValor_006"
        Me.mskValor_006.Required = True
        Me.mskValor_006.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_006.TabIndex = 30
        Me.mskValor_006.Text = ""
        Me.mskValor_006.Visible = False
        'mskValor_007
        Me.ToolTip1.SetToolTip(Me.mskValor_007, "Valor")
        Me.mskValor_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_007.Location = New System.Drawing.Point(412, 160)
        Me.mskValor_007.MaxLength = 255
        Me.mskValor_007.Name = "mskValor_007"
        Me.mskValor_007.Required = True
        Me.mskValor_007.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_007.TabIndex = 34
        Me.mskValor_007.Text = ""
        Me.mskValor_007.Visible = False
        'mskValor_008
        Me.ToolTip1.SetToolTip(Me.mskValor_008, "Valor")
        Me.mskValor_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_008.Location = New System.Drawing.Point(412, 185)
        Me.mskValor_008.MaxLength = 255
        Me.mskValor_008.Name = "mskValor_008"
        Me.mskValor_008.Required = True
        Me.mskValor_008.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_008.TabIndex = 38
        Me.mskValor_008.Text = ""
        Me.mskValor_008.Visible = False
        'mskValor_009
        Me.ToolTip1.SetToolTip(Me.mskValor_009, "Valor")
        Me.mskValor_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_009.Location = New System.Drawing.Point(412, 210)
        Me.mskValor_009.MaxLength = 255
        Me.mskValor_009.Name = "mskValor_009"
        Me.mskValor_009.Required = True
        Me.mskValor_009.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_009.TabIndex = 42
        Me.mskValor_009.Text = ""
        Me.mskValor_009.Visible = False
        'mskValor_010
        Me.ToolTip1.SetToolTip(Me.mskValor_010, "Valor")
        Me.mskValor_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValor_010.Location = New System.Drawing.Point(412, 235)
        Me.mskValor_010.MaxLength = 255
        Me.mskValor_010.Name = "mskValor_010"
        Me.mskValor_010.Required = True
        Me.mskValor_010.Size = New System.Drawing.Size(209, 21)
        Me.mskValor_010.TabIndex = 46
        Me.mskValor_010.Text = ""
        Me.mskValor_010.Visible = False
        'imgTipoCampo_010
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_010, "Tipo do campo")
        Me.imgTipoCampo_010.Enabled = False
        Me.imgTipoCampo_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_010.Location = New System.Drawing.Point(384, 237)
        Me.imgTipoCampo_010.Name = "imgTipoCampo_010"
        Me.imgTipoCampo_010.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_010.Stretch = False
        Me.imgTipoCampo_010.Visible = False
        'imgTipoCampo_009
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_009, "Tipo do campo")
        Me.imgTipoCampo_009.Enabled = False
        Me.imgTipoCampo_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_009.Location = New System.Drawing.Point(384, 212)
        Me.imgTipoCampo_009.Name = "imgTipoCampo_009"
        Me.imgTipoCampo_009.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_009.Stretch = False
        Me.imgTipoCampo_009.Visible = False
        'imgTipoCampo_008
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_008, "Tipo do campo")
        Me.imgTipoCampo_008.Enabled = False
        Me.imgTipoCampo_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_008.Location = New System.Drawing.Point(384, 187)
        Me.imgTipoCampo_008.Name = "imgTipoCampo_008"
        Me.imgTipoCampo_008.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_008.Stretch = False
        Me.imgTipoCampo_008.Visible = False
        'imgTipoCampo_007
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_007, "Tipo do campo")
        Me.imgTipoCampo_007.Enabled = False
        Me.imgTipoCampo_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_007.Location = New System.Drawing.Point(384, 164)
        Me.imgTipoCampo_007.Name = "imgTipoCampo_007"
        Me.imgTipoCampo_007.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_007.Stretch = False
        Me.imgTipoCampo_007.Visible = False
        'imgTipoCampo_006
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_006, "Tipo do campo")
        Me.imgTipoCampo_006.Enabled = False
        Me.imgTipoCampo_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_006.Location = New System.Drawing.Point(384, 137)
        Me.imgTipoCampo_006.Name = "imgTipoCampo_006"
        Me.imgTipoCampo_006.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_006.Stretch = False
        Me.imgTipoCampo_006.Visible = False
        'imgTipoCampo_005
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_005, "Tipo do campo")
        Me.imgTipoCampo_005.Enabled = False
        Me.imgTipoCampo_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_005.Location = New System.Drawing.Point(384, 112)
        Me.imgTipoCampo_005.Name = "imgTipoCampo_005"
        Me.imgTipoCampo_005.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_005.Stretch = False
        Me.imgTipoCampo_005.Visible = False
        'imgTipoCampo_004
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_004, "Tipo do campo")
        Me.imgTipoCampo_004.Enabled = False
        Me.imgTipoCampo_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_004.Location = New System.Drawing.Point(384, 87)
        Me.imgTipoCampo_004.Name = "imgTipoCampo_004"
        Me.imgTipoCampo_004.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_004.Stretch = False
        Me.imgTipoCampo_004.Visible = False
        'imgTipoCampo_003
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_003, "Tipo do campo")
        Me.imgTipoCampo_003.Enabled = False
        Me.imgTipoCampo_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_003.Location = New System.Drawing.Point(384, 64)
        Me.imgTipoCampo_003.Name = "imgTipoCampo_003"
        Me.imgTipoCampo_003.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_003.Stretch = False
        Me.imgTipoCampo_003.Visible = False
        'imgTipoCampo_002
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_002, "Tipo do campo")
        Me.imgTipoCampo_002.Enabled = False
        Me.imgTipoCampo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_002.Location = New System.Drawing.Point(384, 37)
        Me.imgTipoCampo_002.Name = "imgTipoCampo_002"
        Me.imgTipoCampo_002.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_002.Stretch = False
        Me.imgTipoCampo_002.Visible = False
        'imgTipoCampo_001
        Me.ToolTip1.SetToolTip(Me.imgTipoCampo_001, "Tipo do campo")
        Me.imgTipoCampo_001.Enabled = False
        Me.imgTipoCampo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgTipoCampo_001.Location = New System.Drawing.Point(384, 12)
        Me.imgTipoCampo_001.Name = "imgTipoCampo_001"
        Me.imgTipoCampo_001.Size = New System.Drawing.Size(16, 16)
        Me.imgTipoCampo_001.Stretch = False
        Me.imgTipoCampo_001.Visible = False
        'lblParentesesDepois_010
        Me.lblParentesesDepois_010.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_010.AutoSize = False
        Me.lblParentesesDepois_010.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_010.Location = New System.Drawing.Point(628, 237)
        Me.lblParentesesDepois_010.Name = "lblParentesesDepois_010"
        Me.lblParentesesDepois_010.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_010.TabIndex = 94
        Me.lblParentesesDepois_010.Visible = False
        'lblParentesesDepois_009
        Me.lblParentesesDepois_009.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_009.AutoSize = False
        Me.lblParentesesDepois_009.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_009.Location = New System.Drawing.Point(628, 212)
        Me.lblParentesesDepois_009.Name = "lblParentesesDepois_009"
        Me.lblParentesesDepois_009.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_009.TabIndex = 93
        Me.lblParentesesDepois_009.Visible = False
        'lblParentesesDepois_008
        Me.lblParentesesDepois_008.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_008.AutoSize = False
        Me.lblParentesesDepois_008.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_008.Location = New System.Drawing.Point(628, 187)
        Me.lblParentesesDepois_008.Name = "lblParentesesDepois_008"
        Me.lblParentesesDepois_008.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_008.TabIndex = 92
        Me.lblParentesesDepois_008.Visible = False
        'lblParentesesDepois_006
        Me.lblParentesesDepois_006.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_006.AutoSize = False
        Me.lblParentesesDepois_006.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_006.Location = New System.Drawing.Point(628, 137)
        Me.lblParentesesDepois_006.Name = "lblParentesesDepois_006"
        Me.lblParentesesDepois_006.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_006.TabIndex = 91
        Me.lblParentesesDepois_006.Visible = False
        'lblParentesesDepois_007
        Me.lblParentesesDepois_007.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_007.AutoSize = False
        Me.lblParentesesDepois_007.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_007.Location = New System.Drawing.Point(628, 162)
        Me.lblParentesesDepois_007.Name = "lblParentesesDepois_007"
        Me.lblParentesesDepois_007.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_007.TabIndex = 90
        Me.lblParentesesDepois_007.Visible = False
        'lblParentesesDepois_005
        Me.lblParentesesDepois_005.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_005.AutoSize = False
        Me.lblParentesesDepois_005.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_005.Location = New System.Drawing.Point(628, 112)
        Me.lblParentesesDepois_005.Name = "lblParentesesDepois_005"
        Me.lblParentesesDepois_005.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_005.TabIndex = 89
        Me.lblParentesesDepois_005.Visible = False
        'lblParentesesDepois_004
        Me.lblParentesesDepois_004.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_004.AutoSize = False
        Me.lblParentesesDepois_004.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_004.Location = New System.Drawing.Point(628, 87)
        Me.lblParentesesDepois_004.Name = "lblParentesesDepois_004"
        Me.lblParentesesDepois_004.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_004.TabIndex = 88
        Me.lblParentesesDepois_004.Visible = False
        'lblParentesesDepois_003
        Me.lblParentesesDepois_003.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_003.AutoSize = False
        Me.lblParentesesDepois_003.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_003.Location = New System.Drawing.Point(628, 62)
        Me.lblParentesesDepois_003.Name = "lblParentesesDepois_003"
        Me.lblParentesesDepois_003.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_003.TabIndex = 87
        Me.lblParentesesDepois_003.Visible = False
        'lblParentesesDepois_002
        Me.lblParentesesDepois_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_002.AutoSize = False
        Me.lblParentesesDepois_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_002.Location = New System.Drawing.Point(628, 37)
        Me.lblParentesesDepois_002.Name = "lblParentesesDepois_002"
        Me.lblParentesesDepois_002.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_002.TabIndex = 86
        Me.lblParentesesDepois_002.Visible = False
        'lblParentesesAntes_010
        Me.lblParentesesAntes_010.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_010.AutoSize = False
        Me.lblParentesesAntes_010.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_010.Location = New System.Drawing.Point(64, 237)
        Me.lblParentesesAntes_010.Name = "lblParentesesAntes_010"
        Me.lblParentesesAntes_010.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_010.TabIndex = 85
        Me.lblParentesesAntes_010.Visible = False
        'lblParentesesAntes_009
        Me.lblParentesesAntes_009.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_009.AutoSize = False
        Me.lblParentesesAntes_009.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_009.Location = New System.Drawing.Point(64, 212)
        Me.lblParentesesAntes_009.Name = "lblParentesesAntes_009"
        Me.lblParentesesAntes_009.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_009.TabIndex = 84
        Me.lblParentesesAntes_009.Visible = False
        'lblParentesesAntes_008
        Me.lblParentesesAntes_008.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_008.AutoSize = False
        Me.lblParentesesAntes_008.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_008.Location = New System.Drawing.Point(64, 187)
        Me.lblParentesesAntes_008.Name = "lblParentesesAntes_008"
        Me.lblParentesesAntes_008.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_008.TabIndex = 83
        Me.lblParentesesAntes_008.Visible = False
        'lblParentesesAntes_007
        Me.lblParentesesAntes_007.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_007.AutoSize = False
        Me.lblParentesesAntes_007.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_007.Location = New System.Drawing.Point(64, 162)
        Me.lblParentesesAntes_007.Name = "lblParentesesAntes_007"
        Me.lblParentesesAntes_007.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_007.TabIndex = 82
        Me.lblParentesesAntes_007.Visible = False
        'lblParentesesAntes_006
        Me.lblParentesesAntes_006.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_006.AutoSize = False
        Me.lblParentesesAntes_006.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_006.Location = New System.Drawing.Point(64, 137)
        Me.lblParentesesAntes_006.Name = "lblParentesesAntes_006"
        Me.lblParentesesAntes_006.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_006.TabIndex = 81
        Me.lblParentesesAntes_006.Visible = False
        'lblParentesesAntes_005
        Me.lblParentesesAntes_005.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_005.AutoSize = False
        Me.lblParentesesAntes_005.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_005.Location = New System.Drawing.Point(64, 112)
        Me.lblParentesesAntes_005.Name = "lblParentesesAntes_005"
        Me.lblParentesesAntes_005.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_005.TabIndex = 80
        Me.lblParentesesAntes_005.Visible = False
        'lblParentesesAntes_004
        Me.lblParentesesAntes_004.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_004.AutoSize = False
        Me.lblParentesesAntes_004.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_004.Location = New System.Drawing.Point(64, 87)
        Me.lblParentesesAntes_004.Name = "lblParentesesAntes_004"
        Me.lblParentesesAntes_004.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_004.TabIndex = 79
        Me.lblParentesesAntes_004.Visible = False
        'lblParentesesAntes_003
        Me.lblParentesesAntes_003.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_003.AutoSize = False
        Me.lblParentesesAntes_003.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_003.Location = New System.Drawing.Point(64, 62)
        Me.lblParentesesAntes_003.Name = "lblParentesesAntes_003"
        Me.lblParentesesAntes_003.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_003.TabIndex = 78
        Me.lblParentesesAntes_003.Visible = False
        'lblParentesesAntes_002
        Me.lblParentesesAntes_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_002.AutoSize = False
        Me.lblParentesesAntes_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_002.Location = New System.Drawing.Point(64, 37)
        Me.lblParentesesAntes_002.Name = "lblParentesesAntes_002"
        Me.lblParentesesAntes_002.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_002.TabIndex = 77
        Me.lblParentesesAntes_002.Visible = False
        'lblParentesesDepois_001
        Me.ToolTip1.SetToolTip(Me.lblParentesesDepois_001, "Clique para acrescentar um parêntese")
        Me.lblParentesesDepois_001.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesDepois_001.AutoSize = False
        Me.lblParentesesDepois_001.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesDepois_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesDepois_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesDepois_001.Location = New System.Drawing.Point(628, 12)
        Me.lblParentesesDepois_001.Name = "lblParentesesDepois_001"
        Me.lblParentesesDepois_001.Size = New System.Drawing.Size(13, 17)
        Me.lblParentesesDepois_001.TabIndex = 76
        Me.lblParentesesDepois_001.Visible = False
        'lblParentesesAntes_001
        Me.ToolTip1.SetToolTip(Me.lblParentesesAntes_001, "Clique para acrescentar um parêntese")
        Me.lblParentesesAntes_001.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblParentesesAntes_001.AutoSize = False
        Me.lblParentesesAntes_001.BackColor = System.Drawing.SystemColors.Control
        Me.lblParentesesAntes_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParentesesAntes_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParentesesAntes_001.Location = New System.Drawing.Point(64, 12)
        Me.lblParentesesAntes_001.Name = "lblParentesesAntes_001"
        Me.lblParentesesAntes_001.Size = New System.Drawing.Size(17, 17)
        Me.lblParentesesAntes_001.TabIndex = 75
        Me.lblParentesesAntes_001.Visible = False
        'lblFundo_010
        Me.lblFundo_010.AutoSize = False
        Me.lblFundo_010.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_010.Location = New System.Drawing.Point(8, 233)
        Me.lblFundo_010.Name = "lblFundo_010"
        Me.lblFundo_010.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_010.TabIndex = 74
        Me.lblFundo_010.Visible = False
        'lblFundo_009
        Me.lblFundo_009.AutoSize = False
        Me.lblFundo_009.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_009.Location = New System.Drawing.Point(8, 208)
        Me.lblFundo_009.Name = "lblFundo_009"
        Me.lblFundo_009.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_009.TabIndex = 73
        Me.lblFundo_009.Visible = False
        'lblFundo_008
        Me.lblFundo_008.AutoSize = False
        Me.lblFundo_008.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_008.Location = New System.Drawing.Point(8, 183)
        Me.lblFundo_008.Name = "lblFundo_008"
        Me.lblFundo_008.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_008.TabIndex = 72
        Me.lblFundo_008.Visible = False
        'lblFundo_007
        Me.lblFundo_007.AutoSize = False
        Me.lblFundo_007.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_007.Location = New System.Drawing.Point(8, 158)
        Me.lblFundo_007.Name = "lblFundo_007"
        Me.lblFundo_007.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_007.TabIndex = 71
        Me.lblFundo_007.Visible = False
        'lblFundo_001
        Me.lblFundo_001.AutoSize = False
        Me.lblFundo_001.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_001.Location = New System.Drawing.Point(8, 8)
        Me.lblFundo_001.Name = "lblFundo_001"
        Me.lblFundo_001.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_001.TabIndex = 70
        Me.lblFundo_001.Visible = False
        'imgBotoes_001
        Me.imgBotoes_001.Enabled = False
        Me.imgBotoes_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_001.Location = New System.Drawing.Point(12, 12)
        Me.imgBotoes_001.Name = "imgBotoes_001"
        Me.imgBotoes_001.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_001.Stretch = True
        Me.imgBotoes_001.Visible = False
        'lblFundo_002
        Me.lblFundo_002.AutoSize = False
        Me.lblFundo_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_002.Location = New System.Drawing.Point(8, 33)
        Me.lblFundo_002.Name = "lblFundo_002"
        Me.lblFundo_002.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_002.TabIndex = 69
        Me.lblFundo_002.Visible = False
        'lblFundo_003
        Me.lblFundo_003.AutoSize = False
        Me.lblFundo_003.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_003.Location = New System.Drawing.Point(8, 58)
        Me.lblFundo_003.Name = "lblFundo_003"
        Me.lblFundo_003.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_003.TabIndex = 68
        Me.lblFundo_003.Visible = False
        'lblFundo_004
        Me.lblFundo_004.AutoSize = False
        Me.lblFundo_004.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_004.Location = New System.Drawing.Point(8, 83)
        Me.lblFundo_004.Name = "lblFundo_004"
        Me.lblFundo_004.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_004.TabIndex = 67
        Me.lblFundo_004.Visible = False
        'lblFundo_005
        Me.lblFundo_005.AutoSize = False
        Me.lblFundo_005.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_005.Location = New System.Drawing.Point(8, 108)
        Me.lblFundo_005.Name = "lblFundo_005"
        Me.lblFundo_005.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_005.TabIndex = 66
        Me.lblFundo_005.Visible = False
        'lblFundo_006
        Me.lblFundo_006.AutoSize = False
        Me.lblFundo_006.BackColor = System.Drawing.SystemColors.Control
        Me.lblFundo_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundo_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFundo_006.Location = New System.Drawing.Point(8, 133)
        Me.lblFundo_006.Name = "lblFundo_006"
        Me.lblFundo_006.Size = New System.Drawing.Size(641, 25)
        Me.lblFundo_006.TabIndex = 65
        Me.lblFundo_006.Visible = False
        'imgBotoes_002
        Me.imgBotoes_002.Enabled = False
        Me.imgBotoes_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_002.Location = New System.Drawing.Point(12, 36)
        Me.imgBotoes_002.Name = "imgBotoes_002"
        Me.imgBotoes_002.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_002.Stretch = True
        Me.imgBotoes_002.Visible = False
        'imgBotoes_003
        Me.imgBotoes_003.Enabled = False
        Me.imgBotoes_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_003.Location = New System.Drawing.Point(12, 60)
        Me.imgBotoes_003.Name = "imgBotoes_003"
        Me.imgBotoes_003.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_003.Stretch = True
        Me.imgBotoes_003.Visible = False
        'imgBotoes_004
        Me.imgBotoes_004.Enabled = False
        Me.imgBotoes_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_004.Location = New System.Drawing.Point(12, 84)
        Me.imgBotoes_004.Name = "imgBotoes_004"
        Me.imgBotoes_004.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_004.Stretch = True
        Me.imgBotoes_004.Visible = False
        'imgBotoes_005
        Me.imgBotoes_005.Enabled = False
        Me.imgBotoes_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_005.Location = New System.Drawing.Point(12, 108)
        Me.imgBotoes_005.Name = "imgBotoes_005"
        Me.imgBotoes_005.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_005.Stretch = True
        Me.imgBotoes_005.Visible = False
        'imgBotoes_006
        Me.imgBotoes_006.Enabled = False
        Me.imgBotoes_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgBotoes_006.Location = New System.Drawing.Point(12, 132)
        Me.imgBotoes_006.Name = "imgBotoes_006"
        Me.imgBotoes_006.Size = New System.Drawing.Size(16, 16)
        Me.imgBotoes_006.Stretch = True
        Me.imgBotoes_006.Visible = False
        'cmdAbaixo
        Me.ToolTip1.SetToolTip(Me.cmdAbaixo, "Move condição para baixo")
        Me.cmdAbaixo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAbaixo.Enabled = False
        Me.cmdAbaixo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbaixo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbaixo.Location = New System.Drawing.Point(94, 310)
        Me.cmdAbaixo.Name = "cmdAbaixo"
        Me.cmdAbaixo.Picture = CType(resources.GetObject("cmdAbaixo.Picture"), System.Drawing.Image)
        Me.cmdAbaixo.Size = New System.Drawing.Size(25, 21)
        Me.cmdAbaixo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdAbaixo.TabIndex = 50
        'cmdAcima
        Me.ToolTip1.SetToolTip(Me.cmdAcima, "Move condição para cima")
        Me.cmdAcima.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAcima.Enabled = False
        Me.cmdAcima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAcima.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAcima.Location = New System.Drawing.Point(65, 310)
        Me.cmdAcima.Name = "cmdAcima"
        Me.cmdAcima.Picture = CType(resources.GetObject("cmdAcima.Picture"), System.Drawing.Image)
        Me.cmdAcima.Size = New System.Drawing.Size(25, 21)
        Me.cmdAcima.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdAcima.TabIndex = 49
        'cmdRemove
        Me.ToolTip1.SetToolTip(Me.cmdRemove, "Remove condição")
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemove.CausesValidation = False
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Location = New System.Drawing.Point(36, 310)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Picture = CType(resources.GetObject("cmdRemove.Picture"), System.Drawing.Image)
        Me.cmdRemove.Size = New System.Drawing.Size(25, 21)
        Me.cmdRemove.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdRemove.TabIndex = 48
        'cmdInclui
        Me.ToolTip1.SetToolTip(Me.cmdInclui, "Inclui condição")
        Me.cmdInclui.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInclui.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInclui.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInclui.Location = New System.Drawing.Point(7, 310)
        Me.cmdInclui.Name = "cmdInclui"
        Me.cmdInclui.Picture = CType(resources.GetObject("cmdInclui.Picture"), System.Drawing.Image)
        Me.cmdInclui.Size = New System.Drawing.Size(25, 21)
        Me.cmdInclui.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdInclui.TabIndex = 47
        'stbConsulta_TabPage2
        Me.stbConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.stbConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbConsulta_TabPage2.Name = "stbConsulta_TabPage2"
        Me.stbConsulta_TabPage2.Text = "Sumário"
        'Label1
        Me.Label1.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(281, 17)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Tecnologia utilizada para o acesso ao banco de dados:"
        'Label2
        Me.Label2.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label2.AutoSize = False
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(20, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(281, 17)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Tempo de geração da consulta:"
        'Label3
        Me.Label3.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label3.AutoSize = False
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(20, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(281, 17)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Número de registros retornados:"
        'Label4
        Me.Label4.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label4.AutoSize = False
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(281, 17)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Localização do banco de dados principal:"
        'Label5
        Me.Label5.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label5.AutoSize = False
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(20, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(281, 17)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Plataforma utilizada para o acesso:"
        'lblTempoGeracao
        Me.lblTempoGeracao.AutoSize = True
        Me.lblTempoGeracao.BackColor = System.Drawing.SystemColors.Control
        Me.lblTempoGeracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempoGeracao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTempoGeracao.Location = New System.Drawing.Point(310, 44)
        Me.lblTempoGeracao.Name = "lblTempoGeracao"
        Me.lblTempoGeracao.Size = New System.Drawing.Size(51, 13)
        Me.lblTempoGeracao.TabIndex = 59
        Me.lblTempoGeracao.Text = "0h 0min 0s"
        'lblNrRegistros
        Me.lblNrRegistros.AutoSize = True
        Me.lblNrRegistros.BackColor = System.Drawing.SystemColors.Control
        Me.lblNrRegistros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrRegistros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrRegistros.Location = New System.Drawing.Point(310, 80)
        Me.lblNrRegistros.Name = "lblNrRegistros"
        Me.lblNrRegistros.Size = New System.Drawing.Size(43, 13)
        Me.lblNrRegistros.TabIndex = 60
        Me.lblNrRegistros.Text = "0 registro"
        'lblPlataforma
        Me.lblPlataforma.AutoSize = True
        Me.lblPlataforma.BackColor = System.Drawing.SystemColors.Control
        Me.lblPlataforma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlataforma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlataforma.Location = New System.Drawing.Point(312, 152)
        Me.lblPlataforma.Name = "lblPlataforma"
        Me.lblPlataforma.Size = New System.Drawing.Size(55, 13)
        Me.lblPlataforma.TabIndex = 61
        Me.lblPlataforma.Text = "SQL Server"
        'lblTecnologia
        Me.lblTecnologia.AutoSize = True
        Me.lblTecnologia.BackColor = System.Drawing.SystemColors.Control
        Me.lblTecnologia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTecnologia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTecnologia.Location = New System.Drawing.Point(312, 188)
        Me.lblTecnologia.Name = "lblTecnologia"
        Me.lblTecnologia.Size = New System.Drawing.Size(23, 13)
        Me.lblTecnologia.TabIndex = 62
        Me.lblTecnologia.Text = "DAO"
        'Label7
        Me.Label7.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label7.AutoSize = False
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(20, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(281, 17)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Comando SQL:"
        'txtComandoSQL
        Me.txtComandoSQL.BackColor = System.Drawing.SystemColors.Control
        Me.txtComandoSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComandoSQL.Location = New System.Drawing.Point(310, 222)
        Me.txtComandoSQL.Multiline = True
        Me.txtComandoSQL.Name = "txtComandoSQL"
        Me.txtComandoSQL.ReadOnly = True
        Me.txtComandoSQL.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbVertical
        Me.txtComandoSQL.Size = New System.Drawing.Size(331, 69)
        Me.txtComandoSQL.TabIndex = 52
        'txtLocalizacaoBancoDados
        Me.txtLocalizacaoBancoDados.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalizacaoBancoDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalizacaoBancoDados.Location = New System.Drawing.Point(310, 112)
        Me.txtLocalizacaoBancoDados.Multiline = True
        Me.txtLocalizacaoBancoDados.Name = "txtLocalizacaoBancoDados"
        Me.txtLocalizacaoBancoDados.ReadOnly = True
        Me.txtLocalizacaoBancoDados.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbVertical
        Me.txtLocalizacaoBancoDados.Size = New System.Drawing.Size(331, 21)
        Me.txtLocalizacaoBancoDados.TabIndex = 51
        'sbbButtonBar
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton13)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(698, 39)
        Me.sbbButtonBar.TabIndex = 106
        SUButtonBarButton1.AccessKey = "P"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = False
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Reapresenta"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "I"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Imprime"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "W"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = False
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.Picture = CType(resources.GetObject("sbbButtonBar_B03.Picture"), System.Drawing.Image)
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Exporta para Microsoft Word"
        SUButtonBarButton3.Visible = True
        SUButtonBarButton4.AccessKey = "E"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = False
        SUButtonBarButton4.Enabled = True
        SUButtonBarButton4.Name = "sbbButtonBar_B04"
        SUButtonBarButton4.Picture = CType(resources.GetObject("sbbButtonBar_B04.Picture"), System.Drawing.Image)
        SUButtonBarButton4.SeparatorAfter = False
        SUButtonBarButton4.Tag = ""
        SUButtonBarButton4.Text = "Exporta para Microsoft Excel"
        SUButtonBarButton4.Visible = True
        SUButtonBarButton5.AccessKey = "O"
        SUButtonBarButton5.CausesValidation = False
        SUButtonBarButton5.Default = False
        SUButtonBarButton5.Enabled = True
        SUButtonBarButton5.Name = "sbbButtonBar_B05"
        SUButtonBarButton5.Picture = CType(resources.GetObject("sbbButtonBar_B05.Picture"), System.Drawing.Image)
        SUButtonBarButton5.SeparatorAfter = False
        SUButtonBarButton5.Tag = ""
        SUButtonBarButton5.Text = "Exporta para LibreOffice Writer"
        SUButtonBarButton5.Visible = True
        SUButtonBarButton6.AccessKey = "Q"
        SUButtonBarButton6.CausesValidation = False
        SUButtonBarButton6.Default = False
        SUButtonBarButton6.Enabled = True
        SUButtonBarButton6.Name = "sbbButtonBar_B06"
        SUButtonBarButton6.Picture = CType(resources.GetObject("sbbButtonBar_B06.Picture"), System.Drawing.Image)
        SUButtonBarButton6.SeparatorAfter = False
        SUButtonBarButton6.Tag = ""
        SUButtonBarButton6.Text = "Exporta para LibreOffice Calc"
        SUButtonBarButton6.Visible = True
        SUButtonBarButton7.AccessKey = "H"
        SUButtonBarButton7.CausesValidation = False
        SUButtonBarButton7.Default = False
        SUButtonBarButton7.Enabled = True
        SUButtonBarButton7.Name = "sbbButtonBar_B07"
        SUButtonBarButton7.Picture = CType(resources.GetObject("sbbButtonBar_B07.Picture"), System.Drawing.Image)
        SUButtonBarButton7.SeparatorAfter = False
        SUButtonBarButton7.Tag = ""
        SUButtonBarButton7.Text = "Exporta para HTML"
        SUButtonBarButton7.Visible = True
        SUButtonBarButton8.AccessKey = "X"
        SUButtonBarButton8.CausesValidation = False
        SUButtonBarButton8.Default = False
        SUButtonBarButton8.Enabled = True
        SUButtonBarButton8.Name = "sbbButtonBar_B08"
        SUButtonBarButton8.Picture = CType(resources.GetObject("sbbButtonBar_B08.Picture"), System.Drawing.Image)
        SUButtonBarButton8.SeparatorAfter = False
        SUButtonBarButton8.Tag = ""
        SUButtonBarButton8.Text = "Exporta para XML"
        SUButtonBarButton8.Visible = True
        SUButtonBarButton9.AccessKey = "T"
        SUButtonBarButton9.CausesValidation = False
        SUButtonBarButton9.Default = False
        SUButtonBarButton9.Enabled = True
        SUButtonBarButton9.Name = "sbbButtonBar_B09"
        SUButtonBarButton9.Picture = CType(resources.GetObject("sbbButtonBar_B09.Picture"), System.Drawing.Image)
        SUButtonBarButton9.SeparatorAfter = False
        SUButtonBarButton9.Tag = ""
        SUButtonBarButton9.Text = "Exporta para Texto"
        SUButtonBarButton9.Visible = True
        SUButtonBarButton10.AccessKey = "F"
        SUButtonBarButton10.CausesValidation = False
        SUButtonBarButton10.Default = False
        SUButtonBarButton10.Enabled = True
        SUButtonBarButton10.Name = "sbbButtonBar_B10"
        SUButtonBarButton10.Picture = CType(resources.GetObject("sbbButtonBar_B10.Picture"), System.Drawing.Image)
        SUButtonBarButton10.SeparatorAfter = False
        SUButtonBarButton10.Tag = ""
        SUButtonBarButton10.Text = "Exporta para PDF"
        SUButtonBarButton10.Visible = True
        SUButtonBarButton11.AccessKey = "V"
        SUButtonBarButton11.CausesValidation = False
        SUButtonBarButton11.Default = False
        SUButtonBarButton11.Enabled = True
        SUButtonBarButton11.Name = "sbbButtonBar_B11"
        SUButtonBarButton11.Picture = CType(resources.GetObject("sbbButtonBar_B11.Picture"), System.Drawing.Image)
        SUButtonBarButton11.SeparatorAfter = False
        SUButtonBarButton11.Tag = ""
        SUButtonBarButton11.Text = "Exporta para CSV"
        SUButtonBarButton11.Visible = True
        SUButtonBarButton12.AccessKey = "G"
        SUButtonBarButton12.CausesValidation = True
        SUButtonBarButton12.Default = False
        SUButtonBarButton12.Enabled = False
        SUButtonBarButton12.Name = "sbbButtonBar_B12"
        SUButtonBarButton12.Picture = CType(resources.GetObject("sbbButtonBar_B12.Picture"), System.Drawing.Image)
        SUButtonBarButton12.SeparatorAfter = False
        SUButtonBarButton12.Tag = ""
        SUButtonBarButton12.Text = "Grava as propriedades da consulta"
        SUButtonBarButton12.Visible = True
        SUButtonBarButton13.AccessKey = "U"
        SUButtonBarButton13.CausesValidation = False
        SUButtonBarButton13.Default = False
        SUButtonBarButton13.Enabled = False
        SUButtonBarButton13.Name = "sbbButtonBar_B13"
        SUButtonBarButton13.Picture = CType(resources.GetObject("sbbButtonBar_B13.Picture"), System.Drawing.Image)
        SUButtonBarButton13.SeparatorAfter = False
        SUButtonBarButton13.Tag = ""
        SUButtonBarButton13.Text = "Exclui as propriedades da consulta"
        SUButtonBarButton13.Visible = True
        'dlgPesquisa
        Me.dlgPesquisa.Name = "dlgPesquisa"
        Me.dlgPesquisa.Name6 = "dlgPesquisa"
        Me.dlgPesquisa.ParentForm = Me
        'lblSelecioneConsulta
        Me.lblSelecioneConsulta.AutoSize = False
        Me.lblSelecioneConsulta.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelecioneConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelecioneConsulta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelecioneConsulta.Location = New System.Drawing.Point(4, 410)
        Me.lblSelecioneConsulta.Name = "lblSelecioneConsulta"
        Me.lblSelecioneConsulta.Size = New System.Drawing.Size(105, 13)
        Me.lblSelecioneConsulta.TabIndex = 95
        Me.lblSelecioneConsulta.Text = "Selecione a consulta:"
        Me.lblSelecioneConsulta.Visible = False
        'frmConsultaBancoDados
        Me.ClientSize = New System.Drawing.Size(698, 406)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(126, 90)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmConsultaBancoDados"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Consulta"
        Me.Controls.Add(Me.picCores)
        Me.picCores.Controls.Add(Me.panCor_000)
        Me.picCores.Controls.Add(Me.panCor_001)
        Me.picCores.Controls.Add(Me.panCor_002)
        Me.picCores.Controls.Add(Me.panCor_003)
        Me.picCores.Controls.Add(Me.panCor_004)
        Me.picCores.Controls.Add(Me.panCor_005)
        Me.picCores.Controls.Add(Me.panCor_006)
        Me.picCores.Controls.Add(Me.panCor_007)
        Me.picCores.Controls.Add(Me.panCor_008)
        Me.picCores.Controls.Add(Me.panCor_009)
        Me.picCores.Controls.Add(Me.panCor_010)
        Me.picCores.Controls.Add(Me.panCor_011)
        Me.picCores.Controls.Add(Me.panCor_012)
        Me.picCores.Controls.Add(Me.panCor_013)
        Me.picCores.Controls.Add(Me.panCor_023)
        Me.picCores.Controls.Add(Me.panCor_015)
        Me.picCores.Controls.Add(Me.lblTipoCor)
        Me.Controls.Add(Me.picMenu)
        Me.picMenu.Controls.Add(Me.panMenu_008)
        Me.picMenu.Controls.Add(Me.panMenu_007)
        Me.picMenu.Controls.Add(Me.panMenu_006)
        Me.picMenu.Controls.Add(Me.panMenu_005)
        Me.picMenu.Controls.Add(Me.panMenu_004)
        Me.picMenu.Controls.Add(Me.panMenu_003)
        Me.picMenu.Controls.Add(Me.panMenu_002)
        Me.picMenu.Controls.Add(Me.panMenu_001)
        Me.picMenu.Controls.Add(Me.panMenu_000)
        Me.picMenu.Controls.Add(Me.panMenu_009)
        Me.picMenu.Controls.Add(Me.panMenu_010)
        Me.Controls.Add(Me.picMenuLinha)
        Me.picMenuLinha.Controls.Add(Me.panMenuLinha_000)
        Me.picMenuLinha.Controls.Add(Me.panMenuLinha_001)
        Me.picMenuLinha.Controls.Add(Me.panMenuLinha_002)
        Me.picMenuLinha.Controls.Add(Me.panMenuLinha_003)
        Me.Controls.Add(Me.cmbConsultas)
        Me.Controls.Add(Me.stbConsulta)
        Me.stbConsulta.Controls.Add(Me.stbConsulta_TabPage0)
        Me.stbConsulta_TabPage0.Controls.Add(Me.lblColuna)
        Me.stbConsulta_TabPage0.Controls.Add(Me.lblValor)
        Me.stbConsulta_TabPage0.Controls.Add(Me.imgTipoCampoPesquisaRapida)
        Me.stbConsulta_TabPage0.Controls.Add(Me.mskValorPesquisaRapida)
        Me.stbConsulta_TabPage0.Controls.Add(Me.trgConsulta)
        Me.stbConsulta_TabPage0.Controls.Add(Me.cmbNomeCampoPesquisaRapida)
        Me.stbConsulta_TabPage0.Controls.Add(Me.cmdLocaliza)
        Me.stbConsulta_TabPage0.Controls.Add(Me.chkInteriorPalavras)
        Me.stbConsulta.Controls.Add(Me.stbConsulta_TabPage1)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label8)
        Me.stbConsulta_TabPage1.Controls.Add(Me.lblParentesesDepoisCabecalho)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label11)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label12)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label13)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label14)
        Me.stbConsulta_TabPage1.Controls.Add(Me.Label15)
        Me.stbConsulta_TabPage1.Controls.Add(Me.panButtons)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_010)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_009)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_008)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_007)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_006)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_005)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_004)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_003)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_002)
        Me.panButtons.Controls.Add(Me.cmbAgrupamento_001)
        Me.panButtons.Controls.Add(Me.mskValor_001)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_010)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_009)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_008)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_007)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_006)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_005)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_004)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_003)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_002)
        Me.panButtons.Controls.Add(Me.cmbNomeCampo_001)
        Me.panButtons.Controls.Add(Me.cmbCondicao_010)
        Me.panButtons.Controls.Add(Me.cmbCondicao_009)
        Me.panButtons.Controls.Add(Me.cmbCondicao_008)
        Me.panButtons.Controls.Add(Me.cmbCondicao_007)
        Me.panButtons.Controls.Add(Me.vsbLinhas)
        Me.panButtons.Controls.Add(Me.cmbCondicao_001)
        Me.panButtons.Controls.Add(Me.cmbCondicao_002)
        Me.panButtons.Controls.Add(Me.cmbCondicao_003)
        Me.panButtons.Controls.Add(Me.cmbCondicao_004)
        Me.panButtons.Controls.Add(Me.cmbCondicao_005)
        Me.panButtons.Controls.Add(Me.cmbCondicao_006)
        Me.panButtons.Controls.Add(Me.mskValor_002)
        Me.panButtons.Controls.Add(Me.mskValor_003)
        Me.panButtons.Controls.Add(Me.mskValor_004)
        Me.panButtons.Controls.Add(Me.mskValor_005)
        Me.panButtons.Controls.Add(Me.mskValor_006)
        Me.panButtons.Controls.Add(Me.mskValor_007)
        Me.panButtons.Controls.Add(Me.mskValor_008)
        Me.panButtons.Controls.Add(Me.mskValor_009)
        Me.panButtons.Controls.Add(Me.mskValor_010)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_010)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_009)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_008)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_007)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_006)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_005)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_004)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_003)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_002)
        Me.panButtons.Controls.Add(Me.imgTipoCampo_001)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_010)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_009)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_008)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_006)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_007)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_005)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_004)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_003)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_002)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_010)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_009)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_008)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_007)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_006)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_005)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_004)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_003)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_002)
        Me.panButtons.Controls.Add(Me.lblParentesesDepois_001)
        Me.panButtons.Controls.Add(Me.lblParentesesAntes_001)
        Me.panButtons.Controls.Add(Me.lblFundo_010)
        Me.panButtons.Controls.Add(Me.lblFundo_009)
        Me.panButtons.Controls.Add(Me.lblFundo_008)
        Me.panButtons.Controls.Add(Me.lblFundo_007)
        Me.panButtons.Controls.Add(Me.lblFundo_001)
        Me.panButtons.Controls.Add(Me.imgBotoes_001)
        Me.panButtons.Controls.Add(Me.lblFundo_002)
        Me.panButtons.Controls.Add(Me.lblFundo_003)
        Me.panButtons.Controls.Add(Me.lblFundo_004)
        Me.panButtons.Controls.Add(Me.lblFundo_005)
        Me.panButtons.Controls.Add(Me.lblFundo_006)
        Me.panButtons.Controls.Add(Me.imgBotoes_002)
        Me.panButtons.Controls.Add(Me.imgBotoes_003)
        Me.panButtons.Controls.Add(Me.imgBotoes_004)
        Me.panButtons.Controls.Add(Me.imgBotoes_005)
        Me.panButtons.Controls.Add(Me.imgBotoes_006)
        Me.stbConsulta_TabPage1.Controls.Add(Me.cmdAbaixo)
        Me.stbConsulta_TabPage1.Controls.Add(Me.cmdAcima)
        Me.stbConsulta_TabPage1.Controls.Add(Me.cmdRemove)
        Me.stbConsulta_TabPage1.Controls.Add(Me.cmdInclui)
        Me.stbConsulta.Controls.Add(Me.stbConsulta_TabPage2)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label1)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label2)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label3)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label4)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label5)
        Me.stbConsulta_TabPage2.Controls.Add(Me.lblTempoGeracao)
        Me.stbConsulta_TabPage2.Controls.Add(Me.lblNrRegistros)
        Me.stbConsulta_TabPage2.Controls.Add(Me.lblPlataforma)
        Me.stbConsulta_TabPage2.Controls.Add(Me.lblTecnologia)
        Me.stbConsulta_TabPage2.Controls.Add(Me.Label7)
        Me.stbConsulta_TabPage2.Controls.Add(Me.txtComandoSQL)
        Me.stbConsulta_TabPage2.Controls.Add(Me.txtLocalizacaoBancoDados)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lblSelecioneConsulta)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imlTiposCamposDisponiveis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCores.ResumeLayout(False)
        CType(Me.picMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMenu.ResumeLayout(False)
        CType(Me.picMenuLinha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMenuLinha.ResumeLayout(False)
        CType(Me.stbConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stbConsulta.ResumeLayout(False)
        Me.stbConsulta_TabPage0.ResumeLayout(False)
        CType(Me.imgTipoCampoPesquisaRapida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorPesquisaRapida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgConsulta.ResumeLayout(False)
        Me.stbConsulta_TabPage1.ResumeLayout(False)
        CType(Me.panButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panButtons.ResumeLayout(False)
        CType(Me.mskValor_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_004, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_005, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_006, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_007, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_008, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_009, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValor_010, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_010, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_009, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_008, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_007, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_006, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_005, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_004, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTipoCampo_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_004, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_005, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBotoes_006, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stbConsulta_TabPage2.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
