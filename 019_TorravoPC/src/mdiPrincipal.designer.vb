Partial Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiPrincipal))
        Dim SuStatusBarPanel1 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel2 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel3 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel4 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel5 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel6 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel7 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuStatusBarPanel8 As PrilaLio.SUStatusBarPanel = New PrilaLio.SUStatusBarPanel
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton10 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton13 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton14 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton15 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.imlIcone16 = New PrilaLio.SUImageList
        Me.imlIcone16_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.stbMDI = New PrilaLio.SUStatusBar
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.MenuStrip1 = New PrilaLio.SUMainMenu
        Me.mnuArqTabelas = New PrilaLio.SUMenu
        Me.mnuArqTabArea = New PrilaLio.SUMenu
        Me.mnuArqTabTipo = New PrilaLio.SUMenu
        Me.mnuArqTabAssunto = New PrilaLio.SUMenu
        Me.mnuhifen7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArqTabOrgao = New PrilaLio.SUMenu
        Me.mnuArqTabVara = New PrilaLio.SUMenu
        Me.mnuArqTabNivelSigilo = New PrilaLio.SUMenu
        Me.mnuhifen8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArqTabFases = New PrilaLio.SUMenu
        Me.mnuArqTabCustas = New PrilaLio.SUMenu
        Me.mnuTipoPessoa = New PrilaLio.SUMenu
        Me.mnuTipoArquivo = New PrilaLio.SUMenu
        Me.mnuTipoCompromisso = New PrilaLio.SUMenu
        Me.mnuTipoPrefixoPasta = New PrilaLio.SUMenu
        Me.mnuhifenFundamentoLegal = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArqTabLocUF = New PrilaLio.SUMenu
        Me.mnuArqTabLocMunicipio = New PrilaLio.SUMenu
        Me.mnuArqTabLocTPLograd = New PrilaLio.SUMenu
        Me.mnuArqTabLocBairro = New PrilaLio.SUMenu
        Me.mnuArqTabLocLogradouro = New PrilaLio.SUMenu
        Me.mnuArqTraço = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArqSaida = New PrilaLio.SUMenu
        Me.mnuManutencao = New PrilaLio.SUMenu
        Me.mnuManProcessos = New PrilaLio.SUMenu
        Me.mnuManCustasProcesso = New PrilaLio.SUMenu
        Me.mnuManAndamento = New PrilaLio.SUMenu
        Me.mnuManJulgamento = New PrilaLio.SUMenu
        Me.mnuManAnexaDocumentos = New PrilaLio.SUMenu
        Me.mnuDistribProcessos = New PrilaLio.SUMenu
        Me.mnuJuntadaProcessos = New PrilaLio.SUMenu
        Me.hifen11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuManPessoas = New PrilaLio.SUMenu
        Me.mnuSubstituicaoPessoas = New PrilaLio.SUMenu
        Me.mnuManAgenda = New PrilaLio.SUMenu
        Me.VB6Menu1 = New PrilaLio.SUMenu
        Me.mnuConsulta = New PrilaLio.SUMenu
        Me.mnuConProcesso = New PrilaLio.SUMenu
        Me.mnuConsultaCDA = New PrilaLio.SUMenu
        Me.mnuConArrecadacao = New PrilaLio.SUMenu
        Me.hifen3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConCompromissos = New PrilaLio.SUMenu
        Me.mnuImportacaoCDA = New PrilaLio.SUMenu
        Me.mnuRelatorios = New PrilaLio.SUMenu
        Me.mnuRelProcessos = New PrilaLio.SUMenu
        Me.mnuRelAndamProcessuais = New PrilaLio.SUMenu
        Me.mnuRelProcAdvogado = New PrilaLio.SUMenu
        Me.mnuRelCustasProcesso = New PrilaLio.SUMenu
        Me.mnuRelProcEnviadosTJ = New PrilaLio.SUMenu
        Me.mnuRelProntuarioProcesso = New PrilaLio.SUMenu
        Me.mnuhifen6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRelCerAjuizadas = New PrilaLio.SUMenu
        Me.hifen7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRelPessoas = New PrilaLio.SUMenu
        Me.mnuRelProntuarioPessoas = New PrilaLio.SUMenu
        Me.hifen12 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRelPrecatorios = New PrilaLio.SUMenu
        Me.hifen10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRelTabelas = New PrilaLio.SUMenu
        Me.mnuRelTabGerais = New PrilaLio.SUMenu
        Me.mnuRelTabLocalizacao = New PrilaLio.SUMenu
        Me.mnuGraficos = New PrilaLio.SUMenu
        Me.mnuProcessosPorArea = New PrilaLio.SUMenu
        Me.mnuProcessosPorTipoAcao = New PrilaLio.SUMenu
        Me.mnuProcessosporAssunto = New PrilaLio.SUMenu
        Me.mnuSucumbPrevistaXRealizada = New PrilaLio.SUMenu
        Me.mnuIntegracoes = New PrilaLio.SUMenu
        Me.mnuSistArrecadacao = New PrilaLio.SUMenu
        Me.mnuIntegImpLocalizacao = New PrilaLio.SUMenu
        Me.mnuAtualizaMovArqAR = New PrilaLio.SUMenu
        Me.mnuImportaPeticoes = New PrilaLio.SUMenu
        Me.mnuSincronizaCDA = New PrilaLio.SUMenu
        Me.mnuTgalnovioJustEstado = New PrilaLio.SUMenu
        Me.mnuIntegGeraProcessos = New PrilaLio.SUMenu
        Me.mnuIntegAtualizaProcessos = New PrilaLio.SUMenu
        Me.mnuIntegReenviaProcessosTJ = New PrilaLio.SUMenu
        Me.mnuIntegAtualizaAndamento = New PrilaLio.SUMenu
        Me.mnuhifenTJ = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGeraCustaTaxaTJ = New PrilaLio.SUMenu
        Me.mnuhifenTJ2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuIntegraProcessosSAJ = New PrilaLio.SUMenu
        Me.mnuConProcessoTJ = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConsultaErrosIntegracao = New PrilaLio.SUMenu
        Me.mnuTpDiversaPetIntermediaria = New PrilaLio.SUMenu
        Me.mnuhifen3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuIntegEmiteDoctos = New PrilaLio.SUMenu
        Me.mnuSuporte = New PrilaLio.SUMenu
        Me.mnuGruposUsuarios = New PrilaLio.SUMenu
        Me.mnuAutTemporaria = New PrilaLio.SUMenu
        Me.mnuTrocaUsuario = New PrilaLio.SUMenu
        Me.mnuEventos = New PrilaLio.SUMenu
        Me.mnuHifenEventos = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLicencaUso = New PrilaLio.SUMenu
        Me.mnuSupTraco = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDefinicaoRelatorio = New PrilaLio.SUMenu
        Me.mnuEquivalenciaFontes = New PrilaLio.SUMenu
        Me.mnuVisualizacaoRelatorio = New PrilaLio.SUMenu
        Me.mnuVisualizacaoRelatorioXLS = New PrilaLio.SUMenu
        Me.mnuRelatoriosCustomizados = New PrilaLio.SUMenu
        Me.hifen9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArqForCadastramento = New PrilaLio.SUMenu
        Me.mnuArqForImpressao = New PrilaLio.SUMenu
        Me.hifen8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuProgramasExternos = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_000 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_001 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuProgramaExterno_002 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_003 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_004 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_005 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_006 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_007 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_008 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_009 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_010 = New PrilaLio.SUMenu
        Me.mnuProgramaExterno_011 = New PrilaLio.SUMenu
        Me.mnuHifenProgramasExternos = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConexaoServidorDados = New PrilaLio.SUMenu
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuParametros = New PrilaLio.SUMenu
        Me.mnuParametrosPC = New PrilaLio.SUMenu
        Me.mnuArqParCustomizacao = New PrilaLio.SUMenu
        Me.mnuArqParCustomizacaoAgenda = New PrilaLio.SUMenu
        Me.mnuArqParPessoaUsuario = New PrilaLio.SUMenu
        Me.mnuHifenSuporte05 = New System.Windows.Forms.ToolStripSeparator
        Me.nmuConversaoPeticao = New PrilaLio.SUMenu
        Me.nmuConversaoCDA = New PrilaLio.SUMenu
        Me.mnuAjuda = New PrilaLio.SUMenu
        Me.mnuAjudaPCcetil = New PrilaLio.SUMenu
        Me.mnuSuporteTraco3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNovidades = New PrilaLio.SUMenu
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSobre = New PrilaLio.SUMenu
        CType(Me.imlIcone16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stbMDI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlIcone16
        '
        Me.imlIcone16.ImageList = Me.imlIcone16_Control
        Me.imlIcone16.MaskColor = System.Drawing.Color.Silver
        Me.imlIcone16.Name = "imlIcone16"
        Me.imlIcone16.Name6 = "imlIcone16"
        Me.imlIcone16.ParentForm = Me
        '
        'imlIcone16_Control
        '
        Me.imlIcone16_Control.ImageStream = CType(resources.GetObject("imlIcone16_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcone16_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcone16_Control.Images.SetKeyName(0, "")
        '
        'stbMDI
        '
        Me.stbMDI.Align = VBLibrary.VBRUN.AlignConstants.vbAlignBottom
        Me.stbMDI.AutoRedraw = True
        Me.stbMDI.BackColor = System.Drawing.SystemColors.Control
        Me.stbMDI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.stbMDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbMDI.Location = New System.Drawing.Point(0, 231)
        Me.stbMDI.Name = "stbMDI"
        SuStatusBarPanel1.HasBorder = False
        SuStatusBarPanel1.Name = "Logomarca"
        SuStatusBarPanel1.Visible = False
        SuStatusBarPanel1.Width = 1230
        SuStatusBarPanel2.HasBorder = False
        SuStatusBarPanel2.Name = "Descrição"
        SuStatusBarPanel2.Width = 3000
        SuStatusBarPanel3.AutoSize = True
        SuStatusBarPanel3.Name = "Usuário"
        SuStatusBarPanel3.Picture = CType(resources.GetObject("SuStatusBarPanel3.Picture"), System.Drawing.Image)
        SuStatusBarPanel3.RightOriented = True
        SuStatusBarPanel3.Width = 106
        SuStatusBarPanel4.AutoSize = True
        SuStatusBarPanel4.Name = "Enter+Tab"
        SuStatusBarPanel4.Picture = CType(resources.GetObject("SuStatusBarPanel4.Picture"), System.Drawing.Image)
        SuStatusBarPanel4.RightOriented = True
        SuStatusBarPanel4.Text = "Enter+Tab"
        SuStatusBarPanel4.Width = 103
        SuStatusBarPanel5.AutoSize = True
        SuStatusBarPanel5.Name = "Plataforma"
        SuStatusBarPanel5.Picture = CType(resources.GetObject("SuStatusBarPanel5.Picture"), System.Drawing.Image)
        SuStatusBarPanel5.RightOriented = True
        SuStatusBarPanel5.Width = 106
        SuStatusBarPanel6.AutoSize = True
        SuStatusBarPanel6.Name = "Versão"
        SuStatusBarPanel6.Picture = CType(resources.GetObject("SuStatusBarPanel6.Picture"), System.Drawing.Image)
        SuStatusBarPanel6.RightOriented = True
        SuStatusBarPanel6.Width = 106
        SuStatusBarPanel7.AutoSize = True
        SuStatusBarPanel7.Name = "Dorsabex"
        SuStatusBarPanel7.Picture = CType(resources.GetObject("SuStatusBarPanel7.Picture"), System.Drawing.Image)
        SuStatusBarPanel7.RightOriented = True
        SuStatusBarPanel7.ToolTipText = "Versão Dorsabex"
        SuStatusBarPanel7.Width = 106
        SuStatusBarPanel8.AutoSize = True
        SuStatusBarPanel8.Name = "Executavel"
        SuStatusBarPanel8.Picture = CType(resources.GetObject("SuStatusBarPanel8.Picture"), System.Drawing.Image)
        SuStatusBarPanel8.RightOriented = True
        SuStatusBarPanel8.ToolTipText = "Data do executável"
        SuStatusBarPanel8.Width = 106
        Me.stbMDI.Panels.Add(SuStatusBarPanel1)
        Me.stbMDI.Panels.Add(SuStatusBarPanel2)
        Me.stbMDI.Panels.Add(SuStatusBarPanel3)
        Me.stbMDI.Panels.Add(SuStatusBarPanel4)
        Me.stbMDI.Panels.Add(SuStatusBarPanel5)
        Me.stbMDI.Panels.Add(SuStatusBarPanel6)
        Me.stbMDI.Panels.Add(SuStatusBarPanel7)
        Me.stbMDI.Panels.Add(SuStatusBarPanel8)
        Me.stbMDI.Size = New System.Drawing.Size(1067, 21)
        Me.stbMDI.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.Picture = My.Resources.Resources.SuButtonBarButton1_Picture
        SuButtonBarButton1.Tag = "015100022000"
        SuButtonBarButton1.Text = "Processo"
        SuButtonBarButton2.Picture = My.Resources.Resources.SuButtonBarButton2_Picture
        SuButtonBarButton2.Tag = "016100064000"
        SuButtonBarButton2.Text = "Custas do Processo"
        SuButtonBarButton3.Picture = My.Resources.Resources.SuButtonBarButton3_Picture
        SuButtonBarButton3.Tag = "017100023000"
        SuButtonBarButton3.Text = "Andamento do Processo"
        SuButtonBarButton4.Picture = My.Resources.Resources.SuButtonBarButton4_Picture
        SuButtonBarButton4.SeparatorAfter = True
        SuButtonBarButton4.Tag = "018100024000"
        SuButtonBarButton4.Text = "Anexação de Documentos"
        SuButtonBarButton5.Picture = My.Resources.Resources.SuButtonBarButton5_Picture
        SuButtonBarButton5.Tag = "019100025000"
        SuButtonBarButton5.Text = "Pessoa"
        SuButtonBarButton6.Picture = My.Resources.Resources.SuButtonBarButton6_Picture
        SuButtonBarButton6.SeparatorAfter = True
        SuButtonBarButton6.Tag = "020100026000"
        SuButtonBarButton6.Text = "Agenda"
        SuButtonBarButton9.Picture = My.Resources.Resources.SuButtonBarButton9_Picture
        SuButtonBarButton9.Tag = "023100030000"
        SuButtonBarButton9.Text = "Consulta de Processos"
        SuButtonBarButton10.Picture = My.Resources.Resources.SuButtonBarButton10_Picture
        SuButtonBarButton10.Tag = "024991060000"
        SuButtonBarButton10.Text = "Consulta de Certidão de Dívida Ativa"
        SuButtonBarButton11.Picture = My.Resources.Resources.SuButtonBarButton11_Picture
        SuButtonBarButton11.SeparatorAfter = True
        SuButtonBarButton11.Tag = "026100075000"
        SuButtonBarButton11.Text = "GOVBR AR - Módulo Consulta"
        SuButtonBarButton12.Picture = My.Resources.Resources.SuButtonBarButton12_Picture
        SuButtonBarButton12.Tag = "010990060000"
        SuButtonBarButton12.Text = "Visualização de Relatórios"
        SuButtonBarButton13.Picture = My.Resources.Resources.SuButtonBarButton13_Picture
        SuButtonBarButton13.Tag = "025990060000"
        SuButtonBarButton13.Text = "Visualização de Planilhas"
        SuButtonBarButton14.Picture = My.Resources.Resources.SuButtonBarButton14_Picture
        SuButtonBarButton14.SeparatorAfter = True
        SuButtonBarButton14.Tag = "011990070000"
        SuButtonBarButton14.Text = "Troca de Usuário"
        SuButtonBarButton15.Picture = My.Resources.Resources.SuButtonBarButton15_Picture
        SuButtonBarButton15.Tag = "009990210000"
        SuButtonBarButton15.Text = "Sobre"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton13)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton14)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton15)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(1067, 33)
        Me.sbbButtonBar.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArqTabelas, Me.mnuManutencao, Me.mnuConsulta, Me.mnuRelatorios, Me.mnuGraficos, Me.mnuIntegracoes, Me.mnuSuporte, Me.mnuAjuda})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1067, 24)
        Me.MenuStrip1.TabIndex = 2
        '
        'mnuArqTabelas
        '
        Me.mnuArqTabelas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArqTabArea, Me.mnuArqTabTipo, Me.mnuArqTabAssunto, Me.mnuhifen7, Me.mnuArqTabOrgao, Me.mnuArqTabVara, Me.mnuArqTabNivelSigilo, Me.mnuhifen8, Me.mnuArqTabFases, Me.mnuArqTabCustas, Me.mnuTipoPessoa, Me.mnuTipoArquivo, Me.mnuTipoCompromisso, Me.mnuTipoPrefixoPasta, Me.mnuhifenFundamentoLegal, Me.mnuArqTabLocUF, Me.mnuArqTabLocMunicipio, Me.mnuArqTabLocTPLograd, Me.mnuArqTabLocBairro, Me.mnuArqTabLocLogradouro, Me.mnuArqTraço, Me.mnuArqSaida})
        Me.mnuArqTabelas.HelpContextID = 100002000
        Me.mnuArqTabelas.Name = "mnuArqTabelas"
        Me.mnuArqTabelas.Size = New System.Drawing.Size(57, 20)
        Me.mnuArqTabelas.Tag = "100002000"
        Me.mnuArqTabelas.Text = "&Tabelas"
        '
        'mnuArqTabArea
        '
        Me.mnuArqTabArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabArea.HelpContextID = 100003000
        Me.mnuArqTabArea.Name = "mnuArqTabArea"
        Me.mnuArqTabArea.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabArea.Tag = "100003000"
        Me.mnuArqTabArea.Text = "Á&rea"
        '
        'mnuArqTabTipo
        '
        Me.mnuArqTabTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabTipo.HelpContextID = 100004000
        Me.mnuArqTabTipo.Name = "mnuArqTabTipo"
        Me.mnuArqTabTipo.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabTipo.Tag = "100004000"
        Me.mnuArqTabTipo.Text = "&Tipo de Ação"
        '
        'mnuArqTabAssunto
        '
        Me.mnuArqTabAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabAssunto.HelpContextID = 100005000
        Me.mnuArqTabAssunto.Name = "mnuArqTabAssunto"
        Me.mnuArqTabAssunto.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabAssunto.Tag = "100005000"
        Me.mnuArqTabAssunto.Text = "&Assunto"
        '
        'mnuhifen7
        '
        Me.mnuhifen7.Name = "mnuhifen7"
        Me.mnuhifen7.Size = New System.Drawing.Size(187, 6)
        '
        'mnuArqTabOrgao
        '
        Me.mnuArqTabOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabOrgao.HelpContextID = 100006000
        Me.mnuArqTabOrgao.Name = "mnuArqTabOrgao"
        Me.mnuArqTabOrgao.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabOrgao.Tag = "100006000"
        Me.mnuArqTabOrgao.Text = "Órgã&o"
        '
        'mnuArqTabVara
        '
        Me.mnuArqTabVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabVara.HelpContextID = 100007000
        Me.mnuArqTabVara.Name = "mnuArqTabVara"
        Me.mnuArqTabVara.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabVara.Tag = "100007000"
        Me.mnuArqTabVara.Text = "&Vara"
        '
        'mnuArqTabNivelSigilo
        '
        Me.mnuArqTabNivelSigilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabNivelSigilo.HelpContextID = 100096000
        Me.mnuArqTabNivelSigilo.Name = "mnuArqTabNivelSigilo"
        Me.mnuArqTabNivelSigilo.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabNivelSigilo.Tag = "100096000"
        Me.mnuArqTabNivelSigilo.Text = "&Nível Sigilo"
        '
        'mnuhifen8
        '
        Me.mnuhifen8.Name = "mnuhifen8"
        Me.mnuhifen8.Size = New System.Drawing.Size(187, 6)
        '
        'mnuArqTabFases
        '
        Me.mnuArqTabFases.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabFases.HelpContextID = 100008000
        Me.mnuArqTabFases.Name = "mnuArqTabFases"
        Me.mnuArqTabFases.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabFases.Tag = "100008000"
        Me.mnuArqTabFases.Text = "&Fase do Processo"
        '
        'mnuArqTabCustas
        '
        Me.mnuArqTabCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabCustas.HelpContextID = 100009000
        Me.mnuArqTabCustas.Name = "mnuArqTabCustas"
        Me.mnuArqTabCustas.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabCustas.Tag = "100009000"
        Me.mnuArqTabCustas.Text = "Tipo de C&ustas"
        '
        'mnuTipoPessoa
        '
        Me.mnuTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTipoPessoa.HelpContextID = 100083000
        Me.mnuTipoPessoa.Name = "mnuTipoPessoa"
        Me.mnuTipoPessoa.Size = New System.Drawing.Size(190, 22)
        Me.mnuTipoPessoa.Tag = "100083000"
        Me.mnuTipoPessoa.Text = "Tipo de P&essoa"
        '
        'mnuTipoArquivo
        '
        Me.mnuTipoArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTipoArquivo.HelpContextID = 100084000
        Me.mnuTipoArquivo.Name = "mnuTipoArquivo"
        Me.mnuTipoArquivo.Size = New System.Drawing.Size(190, 22)
        Me.mnuTipoArquivo.Tag = "100084000"
        Me.mnuTipoArquivo.Text = "Tipo de Ar&quivo"
        '
        'mnuTipoCompromisso
        '
        Me.mnuTipoCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTipoCompromisso.HelpContextID = 100086000
        Me.mnuTipoCompromisso.Name = "mnuTipoCompromisso"
        Me.mnuTipoCompromisso.Size = New System.Drawing.Size(190, 22)
        Me.mnuTipoCompromisso.Tag = "100086000"
        Me.mnuTipoCompromisso.Text = "Tipo de &Compromisso"
        '
        'mnuTipoPrefixoPasta
        '
        Me.mnuTipoPrefixoPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTipoPrefixoPasta.HelpContextID = 100087000
        Me.mnuTipoPrefixoPasta.Name = "mnuTipoPrefixoPasta"
        Me.mnuTipoPrefixoPasta.Size = New System.Drawing.Size(190, 22)
        Me.mnuTipoPrefixoPasta.Tag = "100087000"
        Me.mnuTipoPrefixoPasta.Text = "Tipo de Pre&fixo de Pasta"
        '
        'mnuhifenFundamentoLegal
        '
        Me.mnuhifenFundamentoLegal.Name = "mnuhifenFundamentoLegal"
        Me.mnuhifenFundamentoLegal.Size = New System.Drawing.Size(187, 6)
        '
        'mnuArqTabLocUF
        '
        Me.mnuArqTabLocUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabLocUF.HelpContextID = 100011000
        Me.mnuArqTabLocUF.Name = "mnuArqTabLocUF"
        Me.mnuArqTabLocUF.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabLocUF.Tag = "100011000"
        Me.mnuArqTabLocUF.Text = "U&nidade da Federação"
        '
        'mnuArqTabLocMunicipio
        '
        Me.mnuArqTabLocMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabLocMunicipio.HelpContextID = 100012000
        Me.mnuArqTabLocMunicipio.Name = "mnuArqTabLocMunicipio"
        Me.mnuArqTabLocMunicipio.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabLocMunicipio.Tag = "100012000"
        Me.mnuArqTabLocMunicipio.Text = "&Município"
        '
        'mnuArqTabLocTPLograd
        '
        Me.mnuArqTabLocTPLograd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabLocTPLograd.HelpContextID = 100013000
        Me.mnuArqTabLocTPLograd.Name = "mnuArqTabLocTPLograd"
        Me.mnuArqTabLocTPLograd.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabLocTPLograd.Tag = "100013000"
        Me.mnuArqTabLocTPLograd.Text = "Tipo de Lo&gradouro"
        '
        'mnuArqTabLocBairro
        '
        Me.mnuArqTabLocBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabLocBairro.HelpContextID = 100014000
        Me.mnuArqTabLocBairro.Name = "mnuArqTabLocBairro"
        Me.mnuArqTabLocBairro.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabLocBairro.Tag = "100014000"
        Me.mnuArqTabLocBairro.Text = "&Bairro"
        '
        'mnuArqTabLocLogradouro
        '
        Me.mnuArqTabLocLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqTabLocLogradouro.HelpContextID = 100015000
        Me.mnuArqTabLocLogradouro.Name = "mnuArqTabLocLogradouro"
        Me.mnuArqTabLocLogradouro.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqTabLocLogradouro.Tag = "100015000"
        Me.mnuArqTabLocLogradouro.Text = "&Logradouro"
        '
        'mnuArqTraço
        '
        Me.mnuArqTraço.Name = "mnuArqTraço"
        Me.mnuArqTraço.Size = New System.Drawing.Size(187, 6)
        '
        'mnuArqSaida
        '
        Me.mnuArqSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqSaida.HelpContextID = 100020000
        Me.mnuArqSaida.Name = "mnuArqSaida"
        Me.mnuArqSaida.Size = New System.Drawing.Size(190, 22)
        Me.mnuArqSaida.Tag = "100020000"
        Me.mnuArqSaida.Text = "&Saída"
        '
        'mnuManutencao
        '
        Me.mnuManutencao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuManProcessos, Me.mnuManCustasProcesso, Me.mnuManAndamento, Me.mnuManJulgamento, Me.mnuManAnexaDocumentos, Me.mnuDistribProcessos, Me.mnuJuntadaProcessos, Me.hifen11, Me.mnuManPessoas, Me.mnuSubstituicaoPessoas, Me.mnuManAgenda, Me.VB6Menu1})
        Me.mnuManutencao.HelpContextID = 100021000
        Me.mnuManutencao.Name = "mnuManutencao"
        Me.mnuManutencao.Size = New System.Drawing.Size(84, 20)
        Me.mnuManutencao.Tag = "100021000"
        Me.mnuManutencao.Text = "&Manutenções"
        '
        'mnuManProcessos
        '
        Me.mnuManProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManProcessos.HelpContextID = 100022000
        Me.mnuManProcessos.Name = "mnuManProcessos"
        Me.mnuManProcessos.Size = New System.Drawing.Size(223, 22)
        Me.mnuManProcessos.Tag = "100022000"
        Me.mnuManProcessos.Text = "&Processo"
        '
        'mnuManCustasProcesso
        '
        Me.mnuManCustasProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManCustasProcesso.HelpContextID = 100064000
        Me.mnuManCustasProcesso.Name = "mnuManCustasProcesso"
        Me.mnuManCustasProcesso.Size = New System.Drawing.Size(223, 22)
        Me.mnuManCustasProcesso.Tag = "100064000"
        Me.mnuManCustasProcesso.Text = "C&ustas do Processo"
        '
        'mnuManAndamento
        '
        Me.mnuManAndamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManAndamento.HelpContextID = 100023000
        Me.mnuManAndamento.Name = "mnuManAndamento"
        Me.mnuManAndamento.Size = New System.Drawing.Size(223, 22)
        Me.mnuManAndamento.Tag = "100023000"
        Me.mnuManAndamento.Text = "&Andamento do Processo"
        '
        'mnuManJulgamento
        '
        Me.mnuManJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManJulgamento.HelpContextID = 100085000
        Me.mnuManJulgamento.Name = "mnuManJulgamento"
        Me.mnuManJulgamento.Size = New System.Drawing.Size(223, 22)
        Me.mnuManJulgamento.Tag = "100085000"
        Me.mnuManJulgamento.Text = "&Julgamento"
        '
        'mnuManAnexaDocumentos
        '
        Me.mnuManAnexaDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManAnexaDocumentos.HelpContextID = 100024000
        Me.mnuManAnexaDocumentos.Name = "mnuManAnexaDocumentos"
        Me.mnuManAnexaDocumentos.Size = New System.Drawing.Size(223, 22)
        Me.mnuManAnexaDocumentos.Tag = "100024000"
        Me.mnuManAnexaDocumentos.Text = "Ane&xação de Documentos"
        '
        'mnuDistribProcessos
        '
        Me.mnuDistribProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDistribProcessos.HelpContextID = 100089000
        Me.mnuDistribProcessos.Name = "mnuDistribProcessos"
        Me.mnuDistribProcessos.Size = New System.Drawing.Size(223, 22)
        Me.mnuDistribProcessos.Tag = "100089000"
        Me.mnuDistribProcessos.Text = "Di&stribuição de Processos"
        '
        'mnuJuntadaProcessos
        '
        Me.mnuJuntadaProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuJuntadaProcessos.HelpContextID = 100091000
        Me.mnuJuntadaProcessos.Name = "mnuJuntadaProcessos"
        Me.mnuJuntadaProcessos.Size = New System.Drawing.Size(223, 22)
        Me.mnuJuntadaProcessos.Tag = "100091000"
        Me.mnuJuntadaProcessos.Text = "Juntada de P&rocessos"
        '
        'hifen11
        '
        Me.hifen11.Name = "hifen11"
        Me.hifen11.Size = New System.Drawing.Size(220, 6)
        '
        'mnuManPessoas
        '
        Me.mnuManPessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManPessoas.HelpContextID = 100025000
        Me.mnuManPessoas.Name = "mnuManPessoas"
        Me.mnuManPessoas.Size = New System.Drawing.Size(223, 22)
        Me.mnuManPessoas.Tag = "100025000"
        Me.mnuManPessoas.Text = "P&essoa"
        '
        'mnuSubstituicaoPessoas
        '
        Me.mnuSubstituicaoPessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSubstituicaoPessoas.HelpContextID = 100092000
        Me.mnuSubstituicaoPessoas.Name = "mnuSubstituicaoPessoas"
        Me.mnuSubstituicaoPessoas.Size = New System.Drawing.Size(223, 22)
        Me.mnuSubstituicaoPessoas.Tag = "100092000"
        Me.mnuSubstituicaoPessoas.Text = "Su&bstituição de Pessoas"
        '
        'mnuManAgenda
        '
        Me.mnuManAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManAgenda.HelpContextID = 100026000
        Me.mnuManAgenda.Name = "mnuManAgenda"
        Me.mnuManAgenda.Size = New System.Drawing.Size(223, 22)
        Me.mnuManAgenda.Tag = "100026000"
        Me.mnuManAgenda.Text = "Age&nda"
        '
        'VB6Menu1
        '
        Me.VB6Menu1.HelpContextID = 100065000
        Me.VB6Menu1.Name = "VB6Menu1"
        Me.VB6Menu1.Size = New System.Drawing.Size(223, 22)
        Me.VB6Menu1.Tag = "100065000"
        Me.VB6Menu1.Text = "Gera Processo em Lote (oculto)"
        Me.VB6Menu1.Visible = False
        '
        'mnuConsulta
        '
        Me.mnuConsulta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConProcesso, Me.mnuConsultaCDA, Me.mnuConArrecadacao, Me.hifen3, Me.mnuConCompromissos, Me.mnuImportacaoCDA})
        Me.mnuConsulta.HelpContextID = 100029000
        Me.mnuConsulta.Name = "mnuConsulta"
        Me.mnuConsulta.Size = New System.Drawing.Size(65, 20)
        Me.mnuConsulta.Tag = "100029000"
        Me.mnuConsulta.Text = "C&onsultas"
        '
        'mnuConProcesso
        '
        Me.mnuConProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConProcesso.HelpContextID = 100030000
        Me.mnuConProcesso.Name = "mnuConProcesso"
        Me.mnuConProcesso.Size = New System.Drawing.Size(239, 22)
        Me.mnuConProcesso.Tag = "100030000"
        Me.mnuConProcesso.Text = "Consulta de &Processos"
        '
        'mnuConsultaCDA
        '
        Me.mnuConsultaCDA.HelpContextID = 991060000
        Me.mnuConsultaCDA.Name = "mnuConsultaCDA"
        Me.mnuConsultaCDA.Size = New System.Drawing.Size(239, 22)
        Me.mnuConsultaCDA.Tag = "991060000"
        Me.mnuConsultaCDA.Text = "&Consulta Certidões de Dívida Ativa"
        '
        'mnuConArrecadacao
        '
        Me.mnuConArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConArrecadacao.HelpContextID = 100075000
        Me.mnuConArrecadacao.Name = "mnuConArrecadacao"
        Me.mnuConArrecadacao.Size = New System.Drawing.Size(239, 22)
        Me.mnuConArrecadacao.Tag = "100075000"
        Me.mnuConArrecadacao.Text = "GOVBR &AR - Módulo Consulta"
        '
        'hifen3
        '
        Me.hifen3.Name = "hifen3"
        Me.hifen3.Size = New System.Drawing.Size(236, 6)
        '
        'mnuConCompromissos
        '
        Me.mnuConCompromissos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConCompromissos.HelpContextID = 100073000
        Me.mnuConCompromissos.Name = "mnuConCompromissos"
        Me.mnuConCompromissos.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuConCompromissos.Size = New System.Drawing.Size(239, 22)
        Me.mnuConCompromissos.Tag = "100073000"
        Me.mnuConCompromissos.Text = "Co&mpromissos"
        '
        'mnuImportacaoCDA
        '
        Me.mnuImportacaoCDA.HelpContextID = 991050000
        Me.mnuImportacaoCDA.Name = "mnuImportacaoCDA"
        Me.mnuImportacaoCDA.Size = New System.Drawing.Size(239, 22)
        Me.mnuImportacaoCDA.Tag = "991050000"
        Me.mnuImportacaoCDA.Text = "&Importação CDA (oculto)"
        Me.mnuImportacaoCDA.Visible = False
        '
        'mnuRelatorios
        '
        Me.mnuRelatorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRelProcessos, Me.mnuRelAndamProcessuais, Me.mnuRelProcAdvogado, Me.mnuRelCustasProcesso, Me.mnuRelProcEnviadosTJ, Me.mnuRelProntuarioProcesso, Me.mnuhifen6, Me.mnuRelCerAjuizadas, Me.hifen7, Me.mnuRelPessoas, Me.mnuRelProntuarioPessoas, Me.hifen12, Me.mnuRelPrecatorios, Me.hifen10, Me.mnuRelTabelas})
        Me.mnuRelatorios.HelpContextID = 100034000
        Me.mnuRelatorios.Name = "mnuRelatorios"
        Me.mnuRelatorios.Size = New System.Drawing.Size(66, 20)
        Me.mnuRelatorios.Tag = "100034000"
        Me.mnuRelatorios.Text = "&Relatórios"
        '
        'mnuRelProcessos
        '
        Me.mnuRelProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelProcessos.HelpContextID = 100035000
        Me.mnuRelProcessos.Name = "mnuRelProcessos"
        Me.mnuRelProcessos.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelProcessos.Tag = "100035000"
        Me.mnuRelProcessos.Text = "Relação de &Processos"
        '
        'mnuRelAndamProcessuais
        '
        Me.mnuRelAndamProcessuais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelAndamProcessuais.HelpContextID = 100088000
        Me.mnuRelAndamProcessuais.Name = "mnuRelAndamProcessuais"
        Me.mnuRelAndamProcessuais.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelAndamProcessuais.Tag = "100088000"
        Me.mnuRelAndamProcessuais.Text = "A&ndamentos Processuais"
        '
        'mnuRelProcAdvogado
        '
        Me.mnuRelProcAdvogado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelProcAdvogado.HelpContextID = 100037000
        Me.mnuRelProcAdvogado.Name = "mnuRelProcAdvogado"
        Me.mnuRelProcAdvogado.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelProcAdvogado.Tag = "100037000"
        Me.mnuRelProcAdvogado.Text = "Processos por &Advogado"
        '
        'mnuRelCustasProcesso
        '
        Me.mnuRelCustasProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelCustasProcesso.HelpContextID = 100039000
        Me.mnuRelCustasProcesso.Name = "mnuRelCustasProcesso"
        Me.mnuRelCustasProcesso.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelCustasProcesso.Tag = "100039000"
        Me.mnuRelCustasProcesso.Text = "&Custas por Processo"
        '
        'mnuRelProcEnviadosTJ
        '
        Me.mnuRelProcEnviadosTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelProcEnviadosTJ.HelpContextID = 100067000
        Me.mnuRelProcEnviadosTJ.Name = "mnuRelProcEnviadosTJ"
        Me.mnuRelProcEnviadosTJ.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelProcEnviadosTJ.Tag = "100067000"
        Me.mnuRelProcEnviadosTJ.Text = "Relação de Processos Enviados ao T&J"
        '
        'mnuRelProntuarioProcesso
        '
        Me.mnuRelProntuarioProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelProntuarioProcesso.HelpContextID = 100036000
        Me.mnuRelProntuarioProcesso.Name = "mnuRelProntuarioProcesso"
        Me.mnuRelProntuarioProcesso.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelProntuarioProcesso.Tag = "100036000"
        Me.mnuRelProntuarioProcesso.Text = "Prontuário &do Processo"
        '
        'mnuhifen6
        '
        Me.mnuhifen6.Name = "mnuhifen6"
        Me.mnuhifen6.Size = New System.Drawing.Size(255, 6)
        Me.mnuhifen6.Visible = False
        '
        'mnuRelCerAjuizadas
        '
        Me.mnuRelCerAjuizadas.Enabled = False
        Me.mnuRelCerAjuizadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelCerAjuizadas.HelpContextID = 100046000
        Me.mnuRelCerAjuizadas.Name = "mnuRelCerAjuizadas"
        Me.mnuRelCerAjuizadas.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelCerAjuizadas.Tag = "100046000"
        Me.mnuRelCerAjuizadas.Text = "Re&lação de Certidões"
        Me.mnuRelCerAjuizadas.Visible = False
        '
        'hifen7
        '
        Me.hifen7.Name = "hifen7"
        Me.hifen7.Size = New System.Drawing.Size(255, 6)
        '
        'mnuRelPessoas
        '
        Me.mnuRelPessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelPessoas.HelpContextID = 100041000
        Me.mnuRelPessoas.Name = "mnuRelPessoas"
        Me.mnuRelPessoas.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelPessoas.Tag = "100041000"
        Me.mnuRelPessoas.Text = "Relação de Pe&ssoas"
        '
        'mnuRelProntuarioPessoas
        '
        Me.mnuRelProntuarioPessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelProntuarioPessoas.HelpContextID = 100042000
        Me.mnuRelProntuarioPessoas.Name = "mnuRelProntuarioPessoas"
        Me.mnuRelProntuarioPessoas.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelProntuarioPessoas.Tag = "100042000"
        Me.mnuRelProntuarioPessoas.Text = "Prontuário da P&essoa"
        '
        'hifen12
        '
        Me.hifen12.Name = "hifen12"
        Me.hifen12.Size = New System.Drawing.Size(255, 6)
        '
        'mnuRelPrecatorios
        '
        Me.mnuRelPrecatorios.HelpContextID = 100041500
        Me.mnuRelPrecatorios.Name = "mnuRelPrecatorios"
        Me.mnuRelPrecatorios.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelPrecatorios.Tag = "100041500"
        Me.mnuRelPrecatorios.Text = "&Relação Consolidada de Precatórios"
        '
        'hifen10
        '
        Me.hifen10.Name = "hifen10"
        Me.hifen10.Size = New System.Drawing.Size(255, 6)
        '
        'mnuRelTabelas
        '
        Me.mnuRelTabelas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRelTabGerais, Me.mnuRelTabLocalizacao})
        Me.mnuRelTabelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelTabelas.HelpContextID = 100048000
        Me.mnuRelTabelas.Name = "mnuRelTabelas"
        Me.mnuRelTabelas.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelTabelas.Tag = "100048000"
        Me.mnuRelTabelas.Text = "&Tabelas"
        '
        'mnuRelTabGerais
        '
        Me.mnuRelTabGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelTabGerais.HelpContextID = 100069000
        Me.mnuRelTabGerais.Name = "mnuRelTabGerais"
        Me.mnuRelTabGerais.Size = New System.Drawing.Size(131, 22)
        Me.mnuRelTabGerais.Tag = "100069000"
        Me.mnuRelTabGerais.Text = "&Gerais"
        '
        'mnuRelTabLocalizacao
        '
        Me.mnuRelTabLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelTabLocalizacao.HelpContextID = 100070000
        Me.mnuRelTabLocalizacao.Name = "mnuRelTabLocalizacao"
        Me.mnuRelTabLocalizacao.Size = New System.Drawing.Size(131, 22)
        Me.mnuRelTabLocalizacao.Tag = "100070000"
        Me.mnuRelTabLocalizacao.Text = "&Localização"
        '
        'mnuGraficos
        '
        Me.mnuGraficos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProcessosPorArea, Me.mnuProcessosPorTipoAcao, Me.mnuProcessosporAssunto, Me.mnuSucumbPrevistaXRealizada})
        Me.mnuGraficos.HelpContextID = 100049000
        Me.mnuGraficos.Name = "mnuGraficos"
        Me.mnuGraficos.Size = New System.Drawing.Size(58, 20)
        Me.mnuGraficos.Tag = "100049000"
        Me.mnuGraficos.Text = "Grá&ficos"
        '
        'mnuProcessosPorArea
        '
        Me.mnuProcessosPorArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProcessosPorArea.HelpContextID = 100051000
        Me.mnuProcessosPorArea.Name = "mnuProcessosPorArea"
        Me.mnuProcessosPorArea.Size = New System.Drawing.Size(240, 22)
        Me.mnuProcessosPorArea.Tag = "100051000"
        Me.mnuProcessosPorArea.Text = "Processos por Áre&a "
        '
        'mnuProcessosPorTipoAcao
        '
        Me.mnuProcessosPorTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProcessosPorTipoAcao.HelpContextID = 100052000
        Me.mnuProcessosPorTipoAcao.Name = "mnuProcessosPorTipoAcao"
        Me.mnuProcessosPorTipoAcao.Size = New System.Drawing.Size(240, 22)
        Me.mnuProcessosPorTipoAcao.Tag = "100052000"
        Me.mnuProcessosPorTipoAcao.Text = "Processos por &Tipo de Ação"
        '
        'mnuProcessosporAssunto
        '
        Me.mnuProcessosporAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProcessosporAssunto.HelpContextID = 100053000
        Me.mnuProcessosporAssunto.Name = "mnuProcessosporAssunto"
        Me.mnuProcessosporAssunto.Size = New System.Drawing.Size(240, 22)
        Me.mnuProcessosporAssunto.Tag = "100053000"
        Me.mnuProcessosporAssunto.Text = "Processos por Ass&unto"
        '
        'mnuSucumbPrevistaXRealizada
        '
        Me.mnuSucumbPrevistaXRealizada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSucumbPrevistaXRealizada.HelpContextID = 100050000
        Me.mnuSucumbPrevistaXRealizada.Name = "mnuSucumbPrevistaXRealizada"
        Me.mnuSucumbPrevistaXRealizada.Size = New System.Drawing.Size(240, 22)
        Me.mnuSucumbPrevistaXRealizada.Tag = "100050000"
        Me.mnuSucumbPrevistaXRealizada.Text = "&Sucumbência Prevista X Realizada"
        '
        'mnuIntegracoes
        '
        Me.mnuIntegracoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSistArrecadacao, Me.mnuTgalnovioJustEstado, Me.mnuhifen3, Me.mnuIntegEmiteDoctos})
        Me.mnuIntegracoes.HelpContextID = 100054000
        Me.mnuIntegracoes.Name = "mnuIntegracoes"
        Me.mnuIntegracoes.Size = New System.Drawing.Size(75, 20)
        Me.mnuIntegracoes.Tag = "100054000"
        Me.mnuIntegracoes.Text = "I&ntegrações"
        '
        'mnuSistArrecadacao
        '
        Me.mnuSistArrecadacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIntegImpLocalizacao, Me.mnuAtualizaMovArqAR, Me.mnuImportaPeticoes, Me.mnuSincronizaCDA})
        Me.mnuSistArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSistArrecadacao.HelpContextID = 100081000
        Me.mnuSistArrecadacao.Name = "mnuSistArrecadacao"
        Me.mnuSistArrecadacao.Size = New System.Drawing.Size(214, 22)
        Me.mnuSistArrecadacao.Tag = "100081000"
        Me.mnuSistArrecadacao.Text = "&Sistema de Arrecadação"
        '
        'mnuIntegImpLocalizacao
        '
        Me.mnuIntegImpLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegImpLocalizacao.HelpContextID = 100055000
        Me.mnuIntegImpLocalizacao.Name = "mnuIntegImpLocalizacao"
        Me.mnuIntegImpLocalizacao.Size = New System.Drawing.Size(280, 22)
        Me.mnuIntegImpLocalizacao.Tag = "100055000"
        Me.mnuIntegImpLocalizacao.Text = "Importa &Tabelas Acessórias"
        '
        'mnuAtualizaMovArqAR
        '
        Me.mnuAtualizaMovArqAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAtualizaMovArqAR.HelpContextID = 100078000
        Me.mnuAtualizaMovArqAR.Name = "mnuAtualizaMovArqAR"
        Me.mnuAtualizaMovArqAR.Size = New System.Drawing.Size(280, 22)
        Me.mnuAtualizaMovArqAR.Tag = "100078000"
        Me.mnuAtualizaMovArqAR.Text = "&Atualiza Movimentos da Arrecadação"
        '
        'mnuImportaPeticoes
        '
        Me.mnuImportaPeticoes.Name = "mnuImportaPeticoes"
        Me.mnuImportaPeticoes.Size = New System.Drawing.Size(280, 22)
        Me.mnuImportaPeticoes.Text = "Importar &Petições"
        '
        'mnuSincronizaCDA
        '
        Me.mnuSincronizaCDA.HelpContextID = 991061000
        Me.mnuSincronizaCDA.Name = "mnuSincronizaCDA"
        Me.mnuSincronizaCDA.Size = New System.Drawing.Size(280, 22)
        Me.mnuSincronizaCDA.Tag = "991061000"
        Me.mnuSincronizaCDA.Text = "&Sincronização de Certidões de Dívida Ativa"
        '
        'mnuTgalnovioJustEstado
        '
        Me.mnuTgalnovioJustEstado.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIntegGeraProcessos, Me.mnuIntegAtualizaProcessos, Me.mnuIntegReenviaProcessosTJ, Me.mnuIntegAtualizaAndamento, Me.mnuhifenTJ, Me.mnuGeraCustaTaxaTJ, Me.mnuhifenTJ2, Me.mnuIntegraProcessosSAJ, Me.mnuConProcessoTJ, Me.mnuConsultaErrosIntegracao, Me.mnuTpDiversaPetIntermediaria})
        Me.mnuTgalnovioJustEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTgalnovioJustEstado.HelpContextID = 100082000
        Me.mnuTgalnovioJustEstado.Name = "mnuTgalnovioJustEstado"
        Me.mnuTgalnovioJustEstado.Size = New System.Drawing.Size(214, 22)
        Me.mnuTgalnovioJustEstado.Tag = "100082000"
        Me.mnuTgalnovioJustEstado.Text = "&Tgalnovio de Justiça do Estado"
        '
        'mnuIntegGeraProcessos
        '
        Me.mnuIntegGeraProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegGeraProcessos.HelpContextID = 100057000
        Me.mnuIntegGeraProcessos.Name = "mnuIntegGeraProcessos"
        Me.mnuIntegGeraProcessos.Size = New System.Drawing.Size(252, 22)
        Me.mnuIntegGeraProcessos.Tag = "100057000"
        Me.mnuIntegGeraProcessos.Text = "&Gera Movimento para TJ"
        Me.mnuIntegGeraProcessos.Visible = False
        '
        'mnuIntegAtualizaProcessos
        '
        Me.mnuIntegAtualizaProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegAtualizaProcessos.HelpContextID = 100058000
        Me.mnuIntegAtualizaProcessos.Name = "mnuIntegAtualizaProcessos"
        Me.mnuIntegAtualizaProcessos.Size = New System.Drawing.Size(252, 22)
        Me.mnuIntegAtualizaProcessos.Tag = "100058000"
        Me.mnuIntegAtualizaProcessos.Text = "Atualiza &Entradas do TJ"
        Me.mnuIntegAtualizaProcessos.Visible = False
        '
        'mnuIntegReenviaProcessosTJ
        '
        Me.mnuIntegReenviaProcessosTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegReenviaProcessosTJ.HelpContextID = 100068000
        Me.mnuIntegReenviaProcessosTJ.Name = "mnuIntegReenviaProcessosTJ"
        Me.mnuIntegReenviaProcessosTJ.Size = New System.Drawing.Size(252, 22)
        Me.mnuIntegReenviaProcessosTJ.Tag = "100068000"
        Me.mnuIntegReenviaProcessosTJ.Text = "&Libera Processos para Reenvio ao TJ"
        Me.mnuIntegReenviaProcessosTJ.Visible = False
        '
        'mnuIntegAtualizaAndamento
        '
        Me.mnuIntegAtualizaAndamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegAtualizaAndamento.HelpContextID = 100059000
        Me.mnuIntegAtualizaAndamento.Name = "mnuIntegAtualizaAndamento"
        Me.mnuIntegAtualizaAndamento.Size = New System.Drawing.Size(252, 22)
        Me.mnuIntegAtualizaAndamento.Tag = "100059000"
        Me.mnuIntegAtualizaAndamento.Text = "Atualiza &Andamentos do TJ"
        Me.mnuIntegAtualizaAndamento.Visible = False
        '
        'mnuhifenTJ
        '
        Me.mnuhifenTJ.Name = "mnuhifenTJ"
        Me.mnuhifenTJ.Size = New System.Drawing.Size(249, 6)
        Me.mnuhifenTJ.Visible = False
        '
        'mnuGeraCustaTaxaTJ
        '
        Me.mnuGeraCustaTaxaTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuGeraCustaTaxaTJ.HelpContextID = 100090000
        Me.mnuGeraCustaTaxaTJ.Name = "mnuGeraCustaTaxaTJ"
        Me.mnuGeraCustaTaxaTJ.Size = New System.Drawing.Size(252, 22)
        Me.mnuGeraCustaTaxaTJ.Tag = "100090000"
        Me.mnuGeraCustaTaxaTJ.Text = "Gera &Custas e Taxas pagas ao TJ"
        Me.mnuGeraCustaTaxaTJ.Visible = False
        '
        'mnuhifenTJ2
        '
        Me.mnuhifenTJ2.Name = "mnuhifenTJ2"
        Me.mnuhifenTJ2.Size = New System.Drawing.Size(249, 6)
        Me.mnuhifenTJ2.Visible = False
        '
        'mnuIntegraProcessosSAJ
        '
        Me.mnuIntegraProcessosSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegraProcessosSAJ.HelpContextID = 100094000
        Me.mnuIntegraProcessosSAJ.Name = "mnuIntegraProcessosSAJ"
        Me.mnuIntegraProcessosSAJ.Size = New System.Drawing.Size(252, 22)
        Me.mnuIntegraProcessosSAJ.Tag = "100094000"
        Me.mnuIntegraProcessosSAJ.Text = "&Integra Processos SAJ"
        '
        'mnuConProcessoTJ
        '
        Me.mnuConProcessoTJ.Name = "mnuConProcessoTJ"
        Me.mnuConProcessoTJ.Size = New System.Drawing.Size(252, 22)
        Me.mnuConProcessoTJ.Text = "Consulta Processos TJE"
        Me.mnuConProcessoTJ.Visible = False
        '
        'mnuConsultaErrosIntegracao
        '
        Me.mnuConsultaErrosIntegracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConsultaErrosIntegracao.HelpContextID = 100093000
        Me.mnuConsultaErrosIntegracao.Name = "mnuConsultaErrosIntegracao"
        Me.mnuConsultaErrosIntegracao.Size = New System.Drawing.Size(252, 22)
        Me.mnuConsultaErrosIntegracao.Tag = "100093000"
        Me.mnuConsultaErrosIntegracao.Text = "Consulta E&rros de Integração"
        '
        'mnuTpDiversaPetIntermediaria
        '
        Me.mnuTpDiversaPetIntermediaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTpDiversaPetIntermediaria.HelpContextID = 100095000
        Me.mnuTpDiversaPetIntermediaria.Name = "mnuTpDiversaPetIntermediaria"
        Me.mnuTpDiversaPetIntermediaria.Size = New System.Drawing.Size(252, 22)
        Me.mnuTpDiversaPetIntermediaria.Tag = "100095000"
        Me.mnuTpDiversaPetIntermediaria.Text = "Tipos Diversas - &Petição Intermediária"
        '
        'mnuhifen3
        '
        Me.mnuhifen3.Name = "mnuhifen3"
        Me.mnuhifen3.Size = New System.Drawing.Size(211, 6)
        '
        'mnuIntegEmiteDoctos
        '
        Me.mnuIntegEmiteDoctos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuIntegEmiteDoctos.HelpContextID = 100060000
        Me.mnuIntegEmiteDoctos.Name = "mnuIntegEmiteDoctos"
        Me.mnuIntegEmiteDoctos.Size = New System.Drawing.Size(214, 22)
        Me.mnuIntegEmiteDoctos.Tag = "100060000"
        Me.mnuIntegEmiteDoctos.Text = "Emite &Documentos Iniciais"
        '
        'mnuSuporte
        '
        Me.mnuSuporte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGruposUsuarios, Me.mnuAutTemporaria, Me.mnuTrocaUsuario, Me.mnuEventos, Me.mnuHifenEventos, Me.mnuLicencaUso, Me.mnuSupTraco, Me.mnuDefinicaoRelatorio, Me.mnuEquivalenciaFontes, Me.mnuVisualizacaoRelatorio, Me.mnuVisualizacaoRelatorioXLS, Me.mnuRelatoriosCustomizados, Me.hifen9, Me.mnuArqForCadastramento, Me.mnuArqForImpressao, Me.hifen8, Me.mnuProgramasExternos, Me.mnuHifenProgramasExternos, Me.mnuConexaoServidorDados, Me.ToolStripSeparator2, Me.mnuParametros, Me.mnuParametrosPC, Me.mnuHifenSuporte05, Me.nmuConversaoPeticao, Me.nmuConversaoCDA})
        Me.mnuSuporte.HelpContextID = 900000000
        Me.mnuSuporte.Name = "mnuSuporte"
        Me.mnuSuporte.Size = New System.Drawing.Size(56, 20)
        Me.mnuSuporte.Tag = "900000000"
        Me.mnuSuporte.Text = "&Suporte"
        '
        'mnuGruposUsuarios
        '
        Me.mnuGruposUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuGruposUsuarios.HelpContextID = 990260000
        Me.mnuGruposUsuarios.Name = "mnuGruposUsuarios"
        Me.mnuGruposUsuarios.Size = New System.Drawing.Size(258, 22)
        Me.mnuGruposUsuarios.Tag = "GruposUsuarios"
        Me.mnuGruposUsuarios.Text = "Grupos de &Usuários"
        '
        'mnuAutTemporaria
        '
        Me.mnuAutTemporaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAutTemporaria.HelpContextID = 990260015
        Me.mnuAutTemporaria.Name = "mnuAutTemporaria"
        Me.mnuAutTemporaria.Size = New System.Drawing.Size(258, 22)
        Me.mnuAutTemporaria.Tag = "mnuAutTemporaria"
        Me.mnuAutTemporaria.Text = "Autori&zação Temporária"
        Me.mnuAutTemporaria.Visible = False
        '
        'mnuTrocaUsuario
        '
        Me.mnuTrocaUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTrocaUsuario.HelpContextID = 990100000
        Me.mnuTrocaUsuario.Name = "mnuTrocaUsuario"
        Me.mnuTrocaUsuario.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuTrocaUsuario.Size = New System.Drawing.Size(258, 22)
        Me.mnuTrocaUsuario.Tag = "800000000"
        Me.mnuTrocaUsuario.Text = "&Troca de Usuário"
        '
        'mnuEventos
        '
        Me.mnuEventos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEventos.HelpContextID = 991000000
        Me.mnuEventos.Name = "mnuEventos"
        Me.mnuEventos.Size = New System.Drawing.Size(258, 22)
        Me.mnuEventos.Tag = "Eventos"
        Me.mnuEventos.Text = "Eve&ntos"
        '
        'mnuHifenEventos
        '
        Me.mnuHifenEventos.Name = "mnuHifenEventos"
        Me.mnuHifenEventos.Size = New System.Drawing.Size(255, 6)
        '
        'mnuLicencaUso
        '
        Me.mnuLicencaUso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLicencaUso.HelpContextID = 990300000
        Me.mnuLicencaUso.Name = "mnuLicencaUso"
        Me.mnuLicencaUso.Size = New System.Drawing.Size(258, 22)
        Me.mnuLicencaUso.Tag = "990040000"
        Me.mnuLicencaUso.Text = "&Licença de Uso"
        '
        'mnuSupTraco
        '
        Me.mnuSupTraco.Name = "mnuSupTraco"
        Me.mnuSupTraco.Size = New System.Drawing.Size(255, 6)
        '
        'mnuDefinicaoRelatorio
        '
        Me.mnuDefinicaoRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDefinicaoRelatorio.HelpContextID = 990070000
        Me.mnuDefinicaoRelatorio.Name = "mnuDefinicaoRelatorio"
        Me.mnuDefinicaoRelatorio.Size = New System.Drawing.Size(258, 22)
        Me.mnuDefinicaoRelatorio.Tag = "990070000"
        Me.mnuDefinicaoRelatorio.Text = "&Definição de Relatórios"
        '
        'mnuEquivalenciaFontes
        '
        Me.mnuEquivalenciaFontes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEquivalenciaFontes.HelpContextID = 990080000
        Me.mnuEquivalenciaFontes.Name = "mnuEquivalenciaFontes"
        Me.mnuEquivalenciaFontes.Size = New System.Drawing.Size(258, 22)
        Me.mnuEquivalenciaFontes.Tag = "990080000"
        Me.mnuEquivalenciaFontes.Text = "&Equivalência de Fontes"
        '
        'mnuVisualizacaoRelatorio
        '
        Me.mnuVisualizacaoRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuVisualizacaoRelatorio.HelpContextID = 990230000
        Me.mnuVisualizacaoRelatorio.Name = "mnuVisualizacaoRelatorio"
        Me.mnuVisualizacaoRelatorio.Size = New System.Drawing.Size(258, 22)
        Me.mnuVisualizacaoRelatorio.Tag = "990060000"
        Me.mnuVisualizacaoRelatorio.Text = "&Visualização de Relatórios"
        '
        'mnuVisualizacaoRelatorioXLS
        '
        Me.mnuVisualizacaoRelatorioXLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuVisualizacaoRelatorioXLS.HelpContextID = 100066000
        Me.mnuVisualizacaoRelatorioXLS.Name = "mnuVisualizacaoRelatorioXLS"
        Me.mnuVisualizacaoRelatorioXLS.Size = New System.Drawing.Size(258, 22)
        Me.mnuVisualizacaoRelatorioXLS.Tag = "100066000"
        Me.mnuVisualizacaoRelatorioXLS.Text = "Visualização de Planil&has"
        '
        'mnuRelatoriosCustomizados
        '
        Me.mnuRelatoriosCustomizados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelatoriosCustomizados.Name = "mnuRelatoriosCustomizados"
        Me.mnuRelatoriosCustomizados.Size = New System.Drawing.Size(258, 22)
        Me.mnuRelatoriosCustomizados.Tag = "100066500"
        Me.mnuRelatoriosCustomizados.Text = "Relatórios &Customizados"
        '
        'hifen9
        '
        Me.hifen9.Name = "hifen9"
        Me.hifen9.Size = New System.Drawing.Size(255, 6)
        '
        'mnuArqForCadastramento
        '
        Me.mnuArqForCadastramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqForCadastramento.HelpContextID = 990130000
        Me.mnuArqForCadastramento.Name = "mnuArqForCadastramento"
        Me.mnuArqForCadastramento.Size = New System.Drawing.Size(258, 22)
        Me.mnuArqForCadastramento.Tag = "990130000"
        Me.mnuArqForCadastramento.Text = "&Formatação de Documentos"
        '
        'mnuArqForImpressao
        '
        Me.mnuArqForImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqForImpressao.HelpContextID = 100019000
        Me.mnuArqForImpressao.Name = "mnuArqForImpressao"
        Me.mnuArqForImpressao.Size = New System.Drawing.Size(258, 22)
        Me.mnuArqForImpressao.Tag = "100019000"
        Me.mnuArqForImpressao.Text = "&Impressão de Documentos Formatados"
        '
        'hifen8
        '
        Me.hifen8.Name = "hifen8"
        Me.hifen8.Size = New System.Drawing.Size(255, 6)
        '
        'mnuProgramasExternos
        '
        Me.mnuProgramasExternos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgramaExterno_000, Me.mnuProgramaExterno_001, Me.mnuProgramaExterno_002, Me.mnuProgramaExterno_003, Me.mnuProgramaExterno_004, Me.mnuProgramaExterno_005, Me.mnuProgramaExterno_006, Me.mnuProgramaExterno_007, Me.mnuProgramaExterno_008, Me.mnuProgramaExterno_009, Me.mnuProgramaExterno_010, Me.mnuProgramaExterno_011})
        Me.mnuProgramasExternos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramasExternos.HelpContextID = 990250000
        Me.mnuProgramasExternos.Name = "mnuProgramasExternos"
        Me.mnuProgramasExternos.Size = New System.Drawing.Size(258, 22)
        Me.mnuProgramasExternos.Tag = "ProgramasExternos"
        Me.mnuProgramasExternos.Text = "Programas E&xternos"
        '
        'mnuProgramaExterno_000
        '
        Me.mnuProgramaExterno_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_000.HelpContextID = 990250000
        Me.mnuProgramaExterno_000.Name = "mnuProgramaExterno_000"
        Me.mnuProgramaExterno_000.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_000.Tag = "AdicionarPrograma"
        Me.mnuProgramaExterno_000.Text = "&Adicionar Programa"
        '
        'mnuProgramaExterno_001
        '
        Me.mnuProgramaExterno_001.Name = "mnuProgramaExterno_001"
        Me.mnuProgramaExterno_001.Size = New System.Drawing.Size(163, 6)
        '
        'mnuProgramaExterno_002
        '
        Me.mnuProgramaExterno_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_002.HelpContextID = 990250000
        Me.mnuProgramaExterno_002.Name = "mnuProgramaExterno_002"
        Me.mnuProgramaExterno_002.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_002.Tag = "ProgramaExterno1"
        Me.mnuProgramaExterno_002.Text = "&1"
        Me.mnuProgramaExterno_002.Visible = False
        '
        'mnuProgramaExterno_003
        '
        Me.mnuProgramaExterno_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_003.HelpContextID = 990250000
        Me.mnuProgramaExterno_003.Name = "mnuProgramaExterno_003"
        Me.mnuProgramaExterno_003.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_003.Tag = "ProgramaExterno2"
        Me.mnuProgramaExterno_003.Text = "&2"
        Me.mnuProgramaExterno_003.Visible = False
        '
        'mnuProgramaExterno_004
        '
        Me.mnuProgramaExterno_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_004.HelpContextID = 990250000
        Me.mnuProgramaExterno_004.Name = "mnuProgramaExterno_004"
        Me.mnuProgramaExterno_004.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_004.Tag = "ProgramaExterno3"
        Me.mnuProgramaExterno_004.Text = "&3"
        Me.mnuProgramaExterno_004.Visible = False
        '
        'mnuProgramaExterno_005
        '
        Me.mnuProgramaExterno_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_005.HelpContextID = 990250000
        Me.mnuProgramaExterno_005.Name = "mnuProgramaExterno_005"
        Me.mnuProgramaExterno_005.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_005.Tag = "ProgramaExterno4"
        Me.mnuProgramaExterno_005.Text = "&4"
        Me.mnuProgramaExterno_005.Visible = False
        '
        'mnuProgramaExterno_006
        '
        Me.mnuProgramaExterno_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_006.HelpContextID = 990250000
        Me.mnuProgramaExterno_006.Name = "mnuProgramaExterno_006"
        Me.mnuProgramaExterno_006.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_006.Tag = "ProgramaExterno5"
        Me.mnuProgramaExterno_006.Text = "&5"
        Me.mnuProgramaExterno_006.Visible = False
        '
        'mnuProgramaExterno_007
        '
        Me.mnuProgramaExterno_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_007.HelpContextID = 990250000
        Me.mnuProgramaExterno_007.Name = "mnuProgramaExterno_007"
        Me.mnuProgramaExterno_007.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_007.Tag = "ProgramaExterno6"
        Me.mnuProgramaExterno_007.Text = "&6"
        Me.mnuProgramaExterno_007.Visible = False
        '
        'mnuProgramaExterno_008
        '
        Me.mnuProgramaExterno_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_008.HelpContextID = 990250000
        Me.mnuProgramaExterno_008.Name = "mnuProgramaExterno_008"
        Me.mnuProgramaExterno_008.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_008.Tag = "ProgramaExterno7"
        Me.mnuProgramaExterno_008.Text = "&7"
        Me.mnuProgramaExterno_008.Visible = False
        '
        'mnuProgramaExterno_009
        '
        Me.mnuProgramaExterno_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_009.HelpContextID = 990250000
        Me.mnuProgramaExterno_009.Name = "mnuProgramaExterno_009"
        Me.mnuProgramaExterno_009.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_009.Tag = "ProgramaExterno8"
        Me.mnuProgramaExterno_009.Text = "&8"
        Me.mnuProgramaExterno_009.Visible = False
        '
        'mnuProgramaExterno_010
        '
        Me.mnuProgramaExterno_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_010.HelpContextID = 990250000
        Me.mnuProgramaExterno_010.Name = "mnuProgramaExterno_010"
        Me.mnuProgramaExterno_010.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_010.Tag = "ProgramaExterno9"
        Me.mnuProgramaExterno_010.Text = "&9"
        Me.mnuProgramaExterno_010.Visible = False
        '
        'mnuProgramaExterno_011
        '
        Me.mnuProgramaExterno_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProgramaExterno_011.HelpContextID = 990250000
        Me.mnuProgramaExterno_011.Name = "mnuProgramaExterno_011"
        Me.mnuProgramaExterno_011.Size = New System.Drawing.Size(166, 22)
        Me.mnuProgramaExterno_011.Tag = "MaisProgramas"
        Me.mnuProgramaExterno_011.Text = "&Mais Programas..."
        Me.mnuProgramaExterno_011.Visible = False
        '
        'mnuHifenProgramasExternos
        '
        Me.mnuHifenProgramasExternos.Name = "mnuHifenProgramasExternos"
        Me.mnuHifenProgramasExternos.Size = New System.Drawing.Size(255, 6)
        '
        'mnuConexaoServidorDados
        '
        Me.mnuConexaoServidorDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConexaoServidorDados.HelpContextID = 990260018
        Me.mnuConexaoServidorDados.Name = "mnuConexaoServidorDados"
        Me.mnuConexaoServidorDados.Size = New System.Drawing.Size(258, 22)
        Me.mnuConexaoServidorDados.Tag = "mnuConServDad"
        Me.mnuConexaoServidorDados.Text = "Conexões &ao Servidor de Dados"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(255, 6)
        '
        'mnuParametros
        '
        Me.mnuParametros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuParametros.HelpContextID = 991010000
        Me.mnuParametros.Name = "mnuParametros"
        Me.mnuParametros.Size = New System.Drawing.Size(258, 22)
        Me.mnuParametros.Tag = "Parametros"
        Me.mnuParametros.Text = "&Parâmetros"
        '
        'mnuParametrosPC
        '
        Me.mnuParametrosPC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArqParCustomizacao, Me.mnuArqParCustomizacaoAgenda, Me.mnuArqParPessoaUsuario})
        Me.mnuParametrosPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuParametrosPC.HelpContextID = 100016000
        Me.mnuParametrosPC.Name = "mnuParametrosPC"
        Me.mnuParametrosPC.Size = New System.Drawing.Size(258, 22)
        Me.mnuParametrosPC.Tag = "100016000"
        Me.mnuParametrosPC.Text = "Pa&râmetros do PC"
        '
        'mnuArqParCustomizacao
        '
        Me.mnuArqParCustomizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqParCustomizacao.HelpContextID = 100017000
        Me.mnuArqParCustomizacao.Name = "mnuArqParCustomizacao"
        Me.mnuArqParCustomizacao.Size = New System.Drawing.Size(196, 22)
        Me.mnuArqParCustomizacao.Tag = "100017000"
        Me.mnuArqParCustomizacao.Text = "&Customização do Sistema"
        '
        'mnuArqParCustomizacaoAgenda
        '
        Me.mnuArqParCustomizacaoAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqParCustomizacaoAgenda.HelpContextID = 100072000
        Me.mnuArqParCustomizacaoAgenda.Name = "mnuArqParCustomizacaoAgenda"
        Me.mnuArqParCustomizacaoAgenda.Size = New System.Drawing.Size(196, 22)
        Me.mnuArqParCustomizacaoAgenda.Tag = "100072000"
        Me.mnuArqParCustomizacaoAgenda.Text = "Customização da &Agenda"
        '
        'mnuArqParPessoaUsuario
        '
        Me.mnuArqParPessoaUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuArqParPessoaUsuario.HelpContextID = 100071000
        Me.mnuArqParPessoaUsuario.Name = "mnuArqParPessoaUsuario"
        Me.mnuArqParPessoaUsuario.Size = New System.Drawing.Size(196, 22)
        Me.mnuArqParPessoaUsuario.Tag = "100071000"
        Me.mnuArqParPessoaUsuario.Text = "&Vincula Pessoa X Usuário"
        '
        'mnuHifenSuporte05
        '
        Me.mnuHifenSuporte05.Name = "mnuHifenSuporte05"
        Me.mnuHifenSuporte05.Size = New System.Drawing.Size(255, 6)
        '
        'nmuConversaoPeticao
        '
        Me.nmuConversaoPeticao.HelpContextID = 991090000
        Me.nmuConversaoPeticao.Name = "nmuConversaoPeticao"
        Me.nmuConversaoPeticao.Size = New System.Drawing.Size(258, 22)
        Me.nmuConversaoPeticao.Tag = "991090000"
        Me.nmuConversaoPeticao.Text = "C&onverter Processo"
        '
        'nmuConversaoCDA
        '
        Me.nmuConversaoCDA.HelpContextID = 991070000
        Me.nmuConversaoCDA.Name = "nmuConversaoCDA"
        Me.nmuConversaoCDA.Size = New System.Drawing.Size(258, 22)
        Me.nmuConversaoCDA.Tag = "991070000"
        Me.nmuConversaoCDA.Text = "C&onverter Certidões de Dívida Ativa"
        '
        'mnuAjuda
        '
        Me.mnuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAjudaPCcetil, Me.mnuSuporteTraco3, Me.mnuNovidades, Me.ToolStripSeparator1, Me.mnuSobre})
        Me.mnuAjuda.HelpContextID = 100061000
        Me.mnuAjuda.Name = "mnuAjuda"
        Me.mnuAjuda.Size = New System.Drawing.Size(46, 20)
        Me.mnuAjuda.Tag = "100061000"
        Me.mnuAjuda.Text = "A&juda"
        '
        'mnuAjudaPCcetil
        '
        Me.mnuAjudaPCcetil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAjudaPCcetil.Name = "mnuAjudaPCcetil"
        Me.mnuAjudaPCcetil.Size = New System.Drawing.Size(133, 22)
        Me.mnuAjudaPCcetil.Tag = "100062000"
        Me.mnuAjudaPCcetil.Text = "&Ajuda do PC"
        '
        'mnuSuporteTraco3
        '
        Me.mnuSuporteTraco3.Name = "mnuSuporteTraco3"
        Me.mnuSuporteTraco3.Size = New System.Drawing.Size(130, 6)
        '
        'mnuNovidades
        '
        Me.mnuNovidades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovidades.Name = "mnuNovidades"
        Me.mnuNovidades.Size = New System.Drawing.Size(133, 22)
        Me.mnuNovidades.Tag = "Novidades"
        Me.mnuNovidades.Text = "&Novidades"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(130, 6)
        '
        'mnuSobre
        '
        Me.mnuSobre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSobre.HelpContextID = 991040000
        Me.mnuSobre.Name = "mnuSobre"
        Me.mnuSobre.Size = New System.Drawing.Size(133, 22)
        Me.mnuSobre.Tag = "990210000"
        Me.mnuSobre.Text = "&Sobre"
        '
        'mdiPrincipal
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(1067, 252)
        Me.Controls.Add(Me.stbMDI)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LinkMode = 1
        Me.LinkTopic = "MDIForm1"
        Me.Location = New System.Drawing.Point(181, 154)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "mdiPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "999999999"
        Me.Text = "Procuradoria [Menu Principal]"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.Controls.SetChildIndex(Me.stbMDI, 0)
        CType(Me.imlIcone16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stbMDI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
