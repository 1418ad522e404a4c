Partial Class frmDefinicaoRelatorio
    Inherits PrilaLio.SUForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem9 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem10 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem11 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem12 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefinicaoRelatorio))
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.panMacros = New PrilaLio.SUPictureBox()
        Me.cmdFecha = New PrilaLio.SUCommandButton()
        Me.lstMacros = New PrilaLio.SUListBox()
        Me.Label33 = New PrilaLio.SULabel()
        Me.mskDescricao = New PrilaLio.BravoVex()
        Me.mskCodigo = New PrilaLio.BravoVex()
        Me.tabDefinicao = New PrilaLio.SUTab()
        Me.tabDefinicao_TabPage0 = New System.Windows.Forms.TabPage()
        Me.ocxContainer1_000 = New PrilaLio.SUFrameNoBorder()
        Me.cboAlinhamento3 = New PrilaLio.SUComboBox()
        Me.cboAlinhamento2 = New PrilaLio.SUComboBox()
        Me.cboAlinhamento1 = New PrilaLio.SUComboBox()
        Me.mskPular3 = New PrilaLio.BravoVex()
        Me.mskTamFonte3 = New PrilaLio.BravoVex()
        Me.mskFonte3 = New PrilaLio.BravoVex()
        Me.mskPos3 = New PrilaLio.BravoVex()
        Me.mskTitulo3 = New PrilaLio.BravoVex()
        Me.mskPos2 = New PrilaLio.BravoVex()
        Me.mskTitulo2 = New PrilaLio.BravoVex()
        Me.mskPular2 = New PrilaLio.BravoVex()
        Me.mskTamFonte2 = New PrilaLio.BravoVex()
        Me.mskFonte2 = New PrilaLio.BravoVex()
        Me.mskPular1 = New PrilaLio.BravoVex()
        Me.mskTamFonte1 = New PrilaLio.BravoVex()
        Me.mskFonte1 = New PrilaLio.BravoVex()
        Me.mskPos1 = New PrilaLio.BravoVex()
        Me.mskTitulo1 = New PrilaLio.BravoVex()
        Me.Label37 = New PrilaLio.SULabel()
        Me.Label36 = New PrilaLio.SULabel()
        Me.Label35 = New PrilaLio.SULabel()
        Me.Label14 = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.Label12 = New PrilaLio.SULabel()
        Me.Label10 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label30 = New PrilaLio.SULabel()
        Me.Label31 = New PrilaLio.SULabel()
        Me.Label32 = New PrilaLio.SULabel()
        Me.tabDefinicao_TabPage1 = New System.Windows.Forms.TabPage()
        Me.ocxContainer1_001 = New PrilaLio.SUFrameNoBorder()
        Me.fraTrueGrid = New PrilaLio.SUFrame()
        Me.chkUsaTrueGrid = New PrilaLio.SUCheckBox()
        Me.chkImprimeGrade = New PrilaLio.SUCheckBox()
        Me.fraConfiguracoesAdicionais = New PrilaLio.SUFrame()
        Me.mskTpDocumentoGD = New PrilaLio.BravoVex()
        Me.chkInIntegradoGD = New PrilaLio.SUCheckBox()
        Me.optSaiPdf = New PrilaLio.SUOptionButton()
        Me.cboTamanhoPapel = New PrilaLio.SUComboBox()
        Me.chkinUtilizaAssinatura = New PrilaLio.SUCheckBox()
        Me.cboOrientacao = New PrilaLio.SUComboBox()
        Me.chkImprimeRodape = New PrilaLio.SUCheckBox()
        Me.optSaiDsk = New PrilaLio.SUOptionButton()
        Me.optSaiImp = New PrilaLio.SUOptionButton()
        Me.chkinSaidaCriptografada = New PrilaLio.SUCheckBox()
        Me.chkImprimeAcentuacao = New PrilaLio.SUCheckBox()
        Me.mskNomeArquivo = New PrilaLio.BravoVex()
        Me.mskNrCopias = New PrilaLio.BravoVex()
        Me.mskMargemSuperior = New PrilaLio.BravoVex()
        Me.mskMargemEsquerda = New PrilaLio.BravoVex()
        Me.mskLinPag = New PrilaLio.BravoVex()
        Me.Label16 = New PrilaLio.SULabel()
        Me.Label15 = New PrilaLio.SULabel()
        Me.Label18 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.fraLinhaDados = New PrilaLio.SUFrame()
        Me.mskTamFonDados = New PrilaLio.BravoVex()
        Me.mskFonteDados = New PrilaLio.BravoVex()
        Me.txtTextoFinal = New PrilaLio.SUTextBox()
        Me.Label19 = New PrilaLio.SULabel()
        Me.tabDefinicao_TabPage2 = New System.Windows.Forms.TabPage()
        Me.ocxContainer1_002 = New PrilaLio.SUFrameNoBorder()
        Me.cmdDelCol = New PrilaLio.SUCommandButton()
        Me.cmdInsCol = New PrilaLio.SUCommandButton()
        Me.cmdMoveProximo = New PrilaLio.SUCommandButton()
        Me.cmdMoveAnterior = New PrilaLio.SUCommandButton()
        Me.fraAlinhamento = New PrilaLio.SUFrame()
        Me.cboAlinTitCol = New PrilaLio.SUComboBox()
        Me.cboAlinDadCol = New PrilaLio.SUComboBox()
        Me.Label23 = New PrilaLio.SULabel()
        Me.Label25 = New PrilaLio.SULabel()
        Me.cmdAnula = New PrilaLio.SUCommandButton()
        Me.chkColunaVisivel = New PrilaLio.SUCheckBox()
        Me.chkTraduzValores = New PrilaLio.SUCheckBox()
        Me.trgColunas = New PrilaLio.SUGrid()
        Me.mskTituloCol = New PrilaLio.BravoVex()
        Me.mskTamCol = New PrilaLio.BravoVex()
        Me.mskMascara = New PrilaLio.BravoVex()
        Me.tabDefinicao_TabPage3 = New System.Windows.Forms.TabPage()
        Me.ocxContainer1_003 = New PrilaLio.SUFrameNoBorder()
        Me.trgSequenciaPCL = New PrilaLio.SUGrid()
        Me.Label20 = New PrilaLio.SULabel()
        Me.Label21 = New PrilaLio.SULabel()
        Me.Label27 = New PrilaLio.SULabel()
        Me.Label28 = New PrilaLio.SULabel()
        Me.Label29 = New PrilaLio.SULabel()
        Me.tabDefinicao_TabPage4 = New System.Windows.Forms.TabPage()
        Me.ocxContainer1_004 = New PrilaLio.SUFrameNoBorder()
        Me.chkImprimePanoFundo = New PrilaLio.SUCheckBox()
        Me.fraFigura = New PrilaLio.SUFrame()
        Me.cmdLimpaFigura = New PrilaLio.SUCommandButton()
        Me.cmdProcura = New PrilaLio.SUCommandButton()
        Me.imgFigura = New PrilaLio.SUPictureBox()
        Me.Label38 = New PrilaLio.SULabel()
        Me.fraDimensoes = New PrilaLio.SUFrame()
        Me.mskAlturaFigura = New PrilaLio.BravoVex()
        Me.mskComprimentoFigura = New PrilaLio.BravoVex()
        Me.fraReplicacao = New PrilaLio.SUFrame()
        Me.cmdCarregaRelatorios = New PrilaLio.SUCommandButton()
        Me.lstRelatorios = New PrilaLio.SUListBox()
        Me.Label41 = New PrilaLio.SULabel()
        Me.fraPosicionamento = New PrilaLio.SUFrame()
        Me.mskCoordenadaXFigura = New PrilaLio.BravoVex()
        Me.mskCoordenadaYFigura = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.dlgConfPrn = New PrilaLio.SUCommonDialog()
        CType(Me.panMacros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMacros.SuspendLayout()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDefinicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDefinicao.SuspendLayout()
        Me.tabDefinicao_TabPage0.SuspendLayout()
        Me.ocxContainer1_000.SuspendLayout()
        CType(Me.mskPular3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTamFonte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFonte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPos3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTitulo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPos2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTitulo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPular2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTamFonte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFonte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPular1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTamFonte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFonte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPos1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTitulo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDefinicao_TabPage1.SuspendLayout()
        Me.ocxContainer1_001.SuspendLayout()
        Me.fraTrueGrid.SuspendLayout()
        Me.fraConfiguracoesAdicionais.SuspendLayout()
        CType(Me.mskTpDocumentoGD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNomeArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskMargemSuperior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskMargemEsquerda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLinPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraLinhaDados.SuspendLayout()
        CType(Me.mskTamFonDados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFonteDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDefinicao_TabPage2.SuspendLayout()
        Me.ocxContainer1_002.SuspendLayout()
        Me.fraAlinhamento.SuspendLayout()
        CType(Me.trgColunas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTituloCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTamCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskMascara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDefinicao_TabPage3.SuspendLayout()
        Me.ocxContainer1_003.SuspendLayout()
        CType(Me.trgSequenciaPCL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDefinicao_TabPage4.SuspendLayout()
        Me.ocxContainer1_004.SuspendLayout()
        Me.fraFigura.SuspendLayout()
        CType(Me.imgFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDimensoes.SuspendLayout()
        CType(Me.mskAlturaFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskComprimentoFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraReplicacao.SuspendLayout()
        Me.fraPosicionamento.SuspendLayout()
        CType(Me.mskCoordenadaXFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCoordenadaYFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panMacros
        '
        Me.panMacros.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.panMacros.BackColor = System.Drawing.SystemColors.Control
        Me.panMacros.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panMacros.Controls.Add(Me.cmdFecha)
        Me.panMacros.Controls.Add(Me.lstMacros)
        Me.panMacros.Controls.Add(Me.Label33)
        Me.panMacros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMacros.ForeColor = System.Drawing.SystemColors.WindowText
        Me.panMacros.Location = New System.Drawing.Point(372, 445)
        Me.panMacros.Name = "panMacros"
        Me.panMacros.Size = New System.Drawing.Size(233, 273)
        Me.panMacros.TabIndex = 65
        Me.panMacros.Visible = False
        '
        'cmdFecha
        '
        Me.cmdFecha.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFecha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFecha.Location = New System.Drawing.Point(157, 7)
        Me.cmdFecha.Name = "cmdFecha"
        Me.cmdFecha.Size = New System.Drawing.Size(69, 21)
        Me.cmdFecha.TabIndex = 112
        Me.cmdFecha.TabStop = False
        Me.cmdFecha.Text = "Fecha"
        Me.cmdFecha.UseVisualStyleBackColor = False
        '
        'lstMacros
        '
        Me.lstMacros.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMacros.HelpContextID = 990070029
        Me.lstMacros.ItemHeight = 14
        Me.lstMacros.Location = New System.Drawing.Point(8, 35)
        Me.lstMacros.Name = "lstMacros"
        Me.lstMacros.Size = New System.Drawing.Size(217, 228)
        Me.lstMacros.TabIndex = 66
        Me.lstMacros.TabStop = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(8, 9)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(72, 13)
        Me.Label33.TabIndex = 64
        Me.Label33.Text = "Incluir macros"
        '
        'mskDescricao
        '
        Me.mskDescricao.Caption = "Nome:"
        Me.mskDescricao.ConsiderNullAsZero = False
        Me.mskDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDescricao.HelpContextID = 990070003
        Me.mskDescricao.KeyPreview = True
        Me.mskDescricao.Location = New System.Drawing.Point(132, 40)
        Me.mskDescricao.MaxLength = 40
        Me.mskDescricao.Name = "mskDescricao"
        Me.mskDescricao.Size = New System.Drawing.Size(516, 20)
        Me.mskDescricao.TabIndex = 1
        '
        'mskCodigo
        '
        Me.mskCodigo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCodigo.Caption = "Código:"
        Me.mskCodigo.ConsiderNullAsZero = False
        Me.mskCodigo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCodigo.HelpButton = True
        Me.mskCodigo.HelpContextID = 990070002
        Me.mskCodigo.KeyPreview = True
        Me.mskCodigo.Location = New System.Drawing.Point(8, 40)
        Me.mskCodigo.Mask = "#####"
        Me.mskCodigo.Name = "mskCodigo"
        Me.mskCodigo.Size = New System.Drawing.Size(109, 20)
        Me.mskCodigo.TabIndex = 0
        '
        'tabDefinicao
        '
        Me.tabDefinicao.Controls.Add(Me.tabDefinicao_TabPage0)
        Me.tabDefinicao.Controls.Add(Me.tabDefinicao_TabPage1)
        Me.tabDefinicao.Controls.Add(Me.tabDefinicao_TabPage2)
        Me.tabDefinicao.Controls.Add(Me.tabDefinicao_TabPage3)
        Me.tabDefinicao.Controls.Add(Me.tabDefinicao_TabPage4)
        Me.tabDefinicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDefinicao.Location = New System.Drawing.Point(5, 63)
        Me.tabDefinicao.Multiline = True
        Me.tabDefinicao.Name = "tabDefinicao"
        Me.tabDefinicao.SelectedIndex = 0
        Me.tabDefinicao.ShowToolTips = True
        Me.tabDefinicao.Size = New System.Drawing.Size(647, 352)
        Me.tabDefinicao.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDefinicao.Tab = CType(0, Short)
        Me.tabDefinicao.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDefinicao.TabIndex = 2
        Me.tabDefinicao.TabMaxWidth = 0!
        Me.tabDefinicao.TabStop = False
        '
        'tabDefinicao_TabPage0
        '
        Me.tabDefinicao_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDefinicao_TabPage0.Controls.Add(Me.ocxContainer1_000)
        Me.tabDefinicao_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDefinicao_TabPage0.Name = "tabDefinicao_TabPage0"
        Me.tabDefinicao_TabPage0.Size = New System.Drawing.Size(639, 324)
        Me.tabDefinicao_TabPage0.TabIndex = 0
        Me.tabDefinicao_TabPage0.Text = "Cabeçalho"
        '
        'ocxContainer1_000
        '
        Me.ocxContainer1_000.BackColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1_000.Controls.Add(Me.cboAlinhamento3)
        Me.ocxContainer1_000.Controls.Add(Me.cboAlinhamento2)
        Me.ocxContainer1_000.Controls.Add(Me.cboAlinhamento1)
        Me.ocxContainer1_000.Controls.Add(Me.mskPular3)
        Me.ocxContainer1_000.Controls.Add(Me.mskTamFonte3)
        Me.ocxContainer1_000.Controls.Add(Me.mskFonte3)
        Me.ocxContainer1_000.Controls.Add(Me.mskPos3)
        Me.ocxContainer1_000.Controls.Add(Me.mskTitulo3)
        Me.ocxContainer1_000.Controls.Add(Me.mskPos2)
        Me.ocxContainer1_000.Controls.Add(Me.mskTitulo2)
        Me.ocxContainer1_000.Controls.Add(Me.mskPular2)
        Me.ocxContainer1_000.Controls.Add(Me.mskTamFonte2)
        Me.ocxContainer1_000.Controls.Add(Me.mskFonte2)
        Me.ocxContainer1_000.Controls.Add(Me.mskPular1)
        Me.ocxContainer1_000.Controls.Add(Me.mskTamFonte1)
        Me.ocxContainer1_000.Controls.Add(Me.mskFonte1)
        Me.ocxContainer1_000.Controls.Add(Me.mskPos1)
        Me.ocxContainer1_000.Controls.Add(Me.mskTitulo1)
        Me.ocxContainer1_000.Controls.Add(Me.Label37)
        Me.ocxContainer1_000.Controls.Add(Me.Label36)
        Me.ocxContainer1_000.Controls.Add(Me.Label35)
        Me.ocxContainer1_000.Controls.Add(Me.Label14)
        Me.ocxContainer1_000.Controls.Add(Me.Label11)
        Me.ocxContainer1_000.Controls.Add(Me.Label13)
        Me.ocxContainer1_000.Controls.Add(Me.Label5)
        Me.ocxContainer1_000.Controls.Add(Me.Label12)
        Me.ocxContainer1_000.Controls.Add(Me.Label10)
        Me.ocxContainer1_000.Controls.Add(Me.Label9)
        Me.ocxContainer1_000.Controls.Add(Me.Label8)
        Me.ocxContainer1_000.Controls.Add(Me.Label7)
        Me.ocxContainer1_000.Controls.Add(Me.Label6)
        Me.ocxContainer1_000.Controls.Add(Me.Label4)
        Me.ocxContainer1_000.Controls.Add(Me.Label3)
        Me.ocxContainer1_000.Controls.Add(Me.Label30)
        Me.ocxContainer1_000.Controls.Add(Me.Label31)
        Me.ocxContainer1_000.Controls.Add(Me.Label32)
        Me.ocxContainer1_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxContainer1_000.Location = New System.Drawing.Point(14, 15)
        Me.ocxContainer1_000.Name = "ocxContainer1_000"
        Me.ocxContainer1_000.Size = New System.Drawing.Size(616, 253)
        Me.ocxContainer1_000.TabIndex = 3
        '
        'cboAlinhamento3
        '
        Me.cboAlinhamento3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlinhamento3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlinhamento3.HelpContextID = 990070014
        Me.cboAlinhamento3.Location = New System.Drawing.Point(419, 220)
        Me.cboAlinhamento3.Name = "cboAlinhamento3"
        Me.cboAlinhamento3.Size = New System.Drawing.Size(119, 21)
        Me.cboAlinhamento3.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlinhamento3.TabIndex = 19
        '
        'cboAlinhamento2
        '
        Me.cboAlinhamento2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlinhamento2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlinhamento2.HelpContextID = 990070010
        Me.cboAlinhamento2.Location = New System.Drawing.Point(419, 135)
        Me.cboAlinhamento2.Name = "cboAlinhamento2"
        Me.cboAlinhamento2.Size = New System.Drawing.Size(119, 21)
        Me.cboAlinhamento2.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlinhamento2.TabIndex = 13
        '
        'cboAlinhamento1
        '
        Me.cboAlinhamento1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlinhamento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlinhamento1.HelpContextID = 990070006
        Me.cboAlinhamento1.Location = New System.Drawing.Point(419, 50)
        Me.cboAlinhamento1.Name = "cboAlinhamento1"
        Me.cboAlinhamento1.Size = New System.Drawing.Size(119, 21)
        Me.cboAlinhamento1.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlinhamento1.TabIndex = 7
        '
        'mskPular3
        '
        Me.mskPular3.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPular3.ConsiderNullAsZero = False
        Me.mskPular3.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPular3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPular3.HelpContextID = 990070015
        Me.mskPular3.KeyPreview = True
        Me.mskPular3.Location = New System.Drawing.Point(592, 220)
        Me.mskPular3.Mask = "##"
        Me.mskPular3.Name = "mskPular3"
        Me.mskPular3.Required = True
        Me.mskPular3.Size = New System.Drawing.Size(23, 20)
        Me.mskPular3.TabIndex = 20
        '
        'mskTamFonte3
        '
        Me.mskTamFonte3.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTamFonte3.BackColor = System.Drawing.SystemColors.Control
        Me.mskTamFonte3.ConsiderNullAsZero = False
        Me.mskTamFonte3.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTamFonte3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTamFonte3.KeyPreview = True
        Me.mskTamFonte3.Location = New System.Drawing.Point(357, 220)
        Me.mskTamFonte3.Locked6 = True
        Me.mskTamFonte3.Mask = "#####"
        Me.mskTamFonte3.Name = "mskTamFonte3"
        Me.mskTamFonte3.Required = True
        Me.mskTamFonte3.Size = New System.Drawing.Size(45, 20)
        Me.mskTamFonte3.TabIndex = 18
        Me.mskTamFonte3.TabStop = False
        '
        'mskFonte3
        '
        Me.mskFonte3.BackColor = System.Drawing.SystemColors.Control
        Me.mskFonte3.ConsiderNullAsZero = False
        Me.mskFonte3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFonte3.HelpButton = True
        Me.mskFonte3.HelpContextID = 990070013
        Me.mskFonte3.KeyPreview = True
        Me.mskFonte3.Location = New System.Drawing.Point(1, 220)
        Me.mskFonte3.Locked6 = True
        Me.mskFonte3.MaxLength = 40
        Me.mskFonte3.Name = "mskFonte3"
        Me.mskFonte3.Required = True
        Me.mskFonte3.Size = New System.Drawing.Size(344, 20)
        Me.mskFonte3.TabIndex = 17
        Me.mskFonte3.Version = PrilaLio.BravoVexButton.Workflow
        '
        'mskPos3
        '
        Me.mskPos3.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPos3.BackColor = System.Drawing.SystemColors.Control
        Me.mskPos3.ConsiderNullAsZero = False
        Me.mskPos3.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPos3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPos3.KeyPreview = True
        Me.mskPos3.Location = New System.Drawing.Point(580, 183)
        Me.mskPos3.Locked6 = True
        Me.mskPos3.Mask = "####"
        Me.mskPos3.Name = "mskPos3"
        Me.mskPos3.Required = True
        Me.mskPos3.Size = New System.Drawing.Size(35, 20)
        Me.mskPos3.TabIndex = 16
        Me.mskPos3.TabStop = False
        '
        'mskTitulo3
        '
        Me.mskTitulo3.ConsiderNullAsZero = False
        Me.mskTitulo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTitulo3.HelpButton = True
        Me.mskTitulo3.HelpContextID = 990070012
        Me.mskTitulo3.KeyPreview = True
        Me.mskTitulo3.Location = New System.Drawing.Point(1, 183)
        Me.mskTitulo3.MaxLength = 1000
        Me.mskTitulo3.Name = "mskTitulo3"
        Me.mskTitulo3.Required = True
        Me.mskTitulo3.SelectionMode = PrilaLio.BravoVexSelectionMode.None
        Me.mskTitulo3.Size = New System.Drawing.Size(556, 20)
        Me.mskTitulo3.TabIndex = 15
        Me.mskTitulo3.Version = PrilaLio.BravoVexButton.[Shared]
        '
        'mskPos2
        '
        Me.mskPos2.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPos2.BackColor = System.Drawing.SystemColors.Control
        Me.mskPos2.ConsiderNullAsZero = False
        Me.mskPos2.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPos2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPos2.KeyPreview = True
        Me.mskPos2.Location = New System.Drawing.Point(580, 98)
        Me.mskPos2.Locked6 = True
        Me.mskPos2.Mask = "####"
        Me.mskPos2.Name = "mskPos2"
        Me.mskPos2.Required = True
        Me.mskPos2.Size = New System.Drawing.Size(35, 20)
        Me.mskPos2.TabIndex = 10
        Me.mskPos2.TabStop = False
        '
        'mskTitulo2
        '
        Me.mskTitulo2.ConsiderNullAsZero = False
        Me.mskTitulo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTitulo2.HelpButton = True
        Me.mskTitulo2.HelpContextID = 990070008
        Me.mskTitulo2.KeyPreview = True
        Me.mskTitulo2.Location = New System.Drawing.Point(1, 98)
        Me.mskTitulo2.MaxLength = 1000
        Me.mskTitulo2.Name = "mskTitulo2"
        Me.mskTitulo2.Required = True
        Me.mskTitulo2.SelectionMode = PrilaLio.BravoVexSelectionMode.None
        Me.mskTitulo2.Size = New System.Drawing.Size(556, 20)
        Me.mskTitulo2.TabIndex = 9
        Me.mskTitulo2.Version = PrilaLio.BravoVexButton.[Shared]
        '
        'mskPular2
        '
        Me.mskPular2.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPular2.ConsiderNullAsZero = False
        Me.mskPular2.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPular2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPular2.HelpContextID = 990070011
        Me.mskPular2.KeyPreview = True
        Me.mskPular2.Location = New System.Drawing.Point(592, 136)
        Me.mskPular2.Mask = "##"
        Me.mskPular2.Name = "mskPular2"
        Me.mskPular2.Required = True
        Me.mskPular2.Size = New System.Drawing.Size(23, 20)
        Me.mskPular2.TabIndex = 14
        '
        'mskTamFonte2
        '
        Me.mskTamFonte2.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTamFonte2.BackColor = System.Drawing.SystemColors.Control
        Me.mskTamFonte2.ConsiderNullAsZero = False
        Me.mskTamFonte2.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTamFonte2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTamFonte2.KeyPreview = True
        Me.mskTamFonte2.Location = New System.Drawing.Point(357, 135)
        Me.mskTamFonte2.Locked6 = True
        Me.mskTamFonte2.Mask = "#####"
        Me.mskTamFonte2.Name = "mskTamFonte2"
        Me.mskTamFonte2.Required = True
        Me.mskTamFonte2.Size = New System.Drawing.Size(45, 20)
        Me.mskTamFonte2.TabIndex = 12
        Me.mskTamFonte2.TabStop = False
        '
        'mskFonte2
        '
        Me.mskFonte2.BackColor = System.Drawing.SystemColors.Control
        Me.mskFonte2.ConsiderNullAsZero = False
        Me.mskFonte2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFonte2.HelpButton = True
        Me.mskFonte2.HelpContextID = 990070009
        Me.mskFonte2.KeyPreview = True
        Me.mskFonte2.Location = New System.Drawing.Point(1, 135)
        Me.mskFonte2.Locked6 = True
        Me.mskFonte2.MaxLength = 40
        Me.mskFonte2.Name = "mskFonte2"
        Me.mskFonte2.Required = True
        Me.mskFonte2.Size = New System.Drawing.Size(344, 20)
        Me.mskFonte2.TabIndex = 11
        Me.mskFonte2.Version = PrilaLio.BravoVexButton.Workflow
        '
        'mskPular1
        '
        Me.mskPular1.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPular1.ConsiderNullAsZero = False
        Me.mskPular1.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPular1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPular1.HelpContextID = 990070007
        Me.mskPular1.KeyPreview = True
        Me.mskPular1.Location = New System.Drawing.Point(592, 51)
        Me.mskPular1.Mask = "##"
        Me.mskPular1.Name = "mskPular1"
        Me.mskPular1.Required = True
        Me.mskPular1.Size = New System.Drawing.Size(23, 20)
        Me.mskPular1.TabIndex = 8
        '
        'mskTamFonte1
        '
        Me.mskTamFonte1.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTamFonte1.BackColor = System.Drawing.SystemColors.Control
        Me.mskTamFonte1.ConsiderNullAsZero = False
        Me.mskTamFonte1.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTamFonte1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTamFonte1.KeyPreview = True
        Me.mskTamFonte1.Location = New System.Drawing.Point(356, 51)
        Me.mskTamFonte1.Locked6 = True
        Me.mskTamFonte1.Mask = "#####"
        Me.mskTamFonte1.Name = "mskTamFonte1"
        Me.mskTamFonte1.Required = True
        Me.mskTamFonte1.Size = New System.Drawing.Size(45, 20)
        Me.mskTamFonte1.TabIndex = 6
        Me.mskTamFonte1.TabStop = False
        '
        'mskFonte1
        '
        Me.mskFonte1.BackColor = System.Drawing.SystemColors.Control
        Me.mskFonte1.ConsiderNullAsZero = False
        Me.mskFonte1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFonte1.HelpButton = True
        Me.mskFonte1.HelpContextID = 990070005
        Me.mskFonte1.KeyPreview = True
        Me.mskFonte1.Location = New System.Drawing.Point(1, 51)
        Me.mskFonte1.Locked6 = True
        Me.mskFonte1.MaxLength = 40
        Me.mskFonte1.Name = "mskFonte1"
        Me.mskFonte1.Required = True
        Me.mskFonte1.Size = New System.Drawing.Size(344, 20)
        Me.mskFonte1.TabIndex = 5
        Me.mskFonte1.Version = PrilaLio.BravoVexButton.Workflow
        '
        'mskPos1
        '
        Me.mskPos1.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPos1.BackColor = System.Drawing.SystemColors.Control
        Me.mskPos1.ConsiderNullAsZero = False
        Me.mskPos1.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPos1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPos1.KeyPreview = True
        Me.mskPos1.Location = New System.Drawing.Point(580, 14)
        Me.mskPos1.Locked6 = True
        Me.mskPos1.Mask = "####"
        Me.mskPos1.Name = "mskPos1"
        Me.mskPos1.Required = True
        Me.mskPos1.Size = New System.Drawing.Size(35, 20)
        Me.mskPos1.TabIndex = 4
        Me.mskPos1.TabStop = False
        '
        'mskTitulo1
        '
        Me.mskTitulo1.ConsiderNullAsZero = False
        Me.mskTitulo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTitulo1.HelpButton = True
        Me.mskTitulo1.HelpContextID = 990070004
        Me.mskTitulo1.KeyPreview = True
        Me.mskTitulo1.Location = New System.Drawing.Point(1, 14)
        Me.mskTitulo1.MaxLength = 1000
        Me.mskTitulo1.Name = "mskTitulo1"
        Me.mskTitulo1.Required = True
        Me.mskTitulo1.SelectionMode = PrilaLio.BravoVexSelectionMode.None
        Me.mskTitulo1.Size = New System.Drawing.Size(556, 20)
        Me.mskTitulo1.TabIndex = 3
        Me.mskTitulo1.Version = PrilaLio.BravoVexButton.[Shared]
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Silver
        Me.Label37.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(559, 170)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 110
        Me.Label37.Text = "Posição:"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Silver
        Me.Label36.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(559, 82)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(54, 13)
        Me.Label36.TabIndex = 109
        Me.Label36.Text = "Posição:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Silver
        Me.Label35.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(559, 1)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(54, 13)
        Me.Label35.TabIndex = 108
        Me.Label35.Text = "Posição:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(419, 206)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 107
        Me.Label14.Text = "Alinhamento:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(356, 207)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Tamanho:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(419, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 105
        Me.Label13.Text = "Alinhamento:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(355, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Tamanho:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(419, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 103
        Me.Label12.Text = "Alinhamento:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(0, 206)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 13)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "Fonte para impressão:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(0, 167)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 13)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "Terceira linha de título:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(356, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 100
        Me.Label8.Text = "Tamanho:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(1, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 99
        Me.Label7.Text = "Fonte para impressão:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(1, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 98
        Me.Label6.Text = "Segunda linha de título:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(1, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Fonte para impressão:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Silver
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(1, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 13)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Título principal do relatório:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(556, 36)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 13)
        Me.Label30.TabIndex = 95
        Me.Label30.Text = "Linhas após:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(543, 122)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(67, 13)
        Me.Label31.TabIndex = 94
        Me.Label31.Text = "Linhas após:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(543, 206)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(67, 13)
        Me.Label32.TabIndex = 93
        Me.Label32.Text = "Linhas após:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabDefinicao_TabPage1
        '
        Me.tabDefinicao_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDefinicao_TabPage1.Controls.Add(Me.ocxContainer1_001)
        Me.tabDefinicao_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDefinicao_TabPage1.Name = "tabDefinicao_TabPage1"
        Me.tabDefinicao_TabPage1.Size = New System.Drawing.Size(639, 324)
        Me.tabDefinicao_TabPage1.TabIndex = 1
        Me.tabDefinicao_TabPage1.Text = "Corpo do Relatório"
        '
        'ocxContainer1_001
        '
        Me.ocxContainer1_001.BackColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1_001.Controls.Add(Me.fraTrueGrid)
        Me.ocxContainer1_001.Controls.Add(Me.fraConfiguracoesAdicionais)
        Me.ocxContainer1_001.Controls.Add(Me.fraLinhaDados)
        Me.ocxContainer1_001.Controls.Add(Me.txtTextoFinal)
        Me.ocxContainer1_001.Controls.Add(Me.Label19)
        Me.ocxContainer1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxContainer1_001.Location = New System.Drawing.Point(9, 10)
        Me.ocxContainer1_001.Name = "ocxContainer1_001"
        Me.ocxContainer1_001.Size = New System.Drawing.Size(625, 308)
        Me.ocxContainer1_001.TabIndex = 39
        '
        'fraTrueGrid
        '
        Me.fraTrueGrid.BackColor = System.Drawing.SystemColors.Control
        Me.fraTrueGrid.Controls.Add(Me.chkUsaTrueGrid)
        Me.fraTrueGrid.Controls.Add(Me.chkImprimeGrade)
        Me.fraTrueGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTrueGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTrueGrid.Location = New System.Drawing.Point(396, 0)
        Me.fraTrueGrid.Name = "fraTrueGrid"
        Me.fraTrueGrid.Size = New System.Drawing.Size(229, 49)
        Me.fraTrueGrid.TabIndex = 23
        Me.fraTrueGrid.TabStop = False
        Me.fraTrueGrid.Text = "TrueGrid"
        '
        'chkUsaTrueGrid
        '
        Me.chkUsaTrueGrid.BackColor = System.Drawing.SystemColors.Control
        Me.chkUsaTrueGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsaTrueGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUsaTrueGrid.HelpContextID = 990070019
        Me.chkUsaTrueGrid.Location = New System.Drawing.Point(12, 20)
        Me.chkUsaTrueGrid.Name = "chkUsaTrueGrid"
        Me.chkUsaTrueGrid.Size = New System.Drawing.Size(95, 18)
        Me.chkUsaTrueGrid.TabIndex = 23
        Me.chkUsaTrueGrid.Text = "Usa TrueGrid"
        Me.chkUsaTrueGrid.UseVisualStyleBackColor = False
        '
        'chkImprimeGrade
        '
        Me.chkImprimeGrade.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeGrade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeGrade.HelpContextID = 990070020
        Me.chkImprimeGrade.Location = New System.Drawing.Point(112, 20)
        Me.chkImprimeGrade.Name = "chkImprimeGrade"
        Me.chkImprimeGrade.Size = New System.Drawing.Size(100, 18)
        Me.chkImprimeGrade.TabIndex = 24
        Me.chkImprimeGrade.Text = "Imprime grade"
        Me.chkImprimeGrade.UseVisualStyleBackColor = False
        '
        'fraConfiguracoesAdicionais
        '
        Me.fraConfiguracoesAdicionais.BackColor = System.Drawing.SystemColors.Control
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskTpDocumentoGD)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.chkInIntegradoGD)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.optSaiPdf)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.cboTamanhoPapel)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.chkinUtilizaAssinatura)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.cboOrientacao)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.chkImprimeRodape)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.optSaiDsk)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.optSaiImp)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.chkinSaidaCriptografada)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.chkImprimeAcentuacao)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskNomeArquivo)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskNrCopias)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskMargemSuperior)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskMargemEsquerda)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.mskLinPag)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.Label16)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.Label15)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.Label18)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.Label1)
        Me.fraConfiguracoesAdicionais.Controls.Add(Me.Label2)
        Me.fraConfiguracoesAdicionais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConfiguracoesAdicionais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConfiguracoesAdicionais.Location = New System.Drawing.Point(0, 56)
        Me.fraConfiguracoesAdicionais.Name = "fraConfiguracoesAdicionais"
        Me.fraConfiguracoesAdicionais.Size = New System.Drawing.Size(625, 160)
        Me.fraConfiguracoesAdicionais.TabIndex = 28
        Me.fraConfiguracoesAdicionais.TabStop = False
        Me.fraConfiguracoesAdicionais.Text = "Configurações Adicionais"
        '
        'mskTpDocumentoGD
        '
        Me.mskTpDocumentoGD.BackColor = System.Drawing.SystemColors.Control
        Me.mskTpDocumentoGD.Caption = "Tipo do documento:"
        Me.mskTpDocumentoGD.ConsiderNullAsZero = False
        Me.mskTpDocumentoGD.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTpDocumentoGD.DescriptionLength = 12
        Me.mskTpDocumentoGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTpDocumentoGD.HelpButton = True
        Me.mskTpDocumentoGD.KeyPreview = True
        Me.mskTpDocumentoGD.Location = New System.Drawing.Point(304, 130)
        Me.mskTpDocumentoGD.Locked6 = True
        Me.mskTpDocumentoGD.Mask = "#####"
        Me.mskTpDocumentoGD.Name = "mskTpDocumentoGD"
        Me.mskTpDocumentoGD.Size = New System.Drawing.Size(310, 20)
        Me.mskTpDocumentoGD.TabIndex = 20
        '
        'chkInIntegradoGD
        '
        Me.chkInIntegradoGD.BackColor = System.Drawing.SystemColors.Control
        Me.chkInIntegradoGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInIntegradoGD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInIntegradoGD.HelpContextID = 990070043
        Me.chkInIntegradoGD.Location = New System.Drawing.Point(92, 130)
        Me.chkInIntegradoGD.Name = "chkInIntegradoGD"
        Me.chkInIntegradoGD.Size = New System.Drawing.Size(194, 18)
        Me.chkInIntegradoGD.TabIndex = 8
        Me.chkInIntegradoGD.Text = "Utiliza assinatura eletrônica"
        Me.chkInIntegradoGD.UseVisualStyleBackColor = False
        '
        'optSaiPdf
        '
        Me.optSaiPdf.BackColor = System.Drawing.SystemColors.Control
        Me.optSaiPdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaiPdf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaiPdf.Location = New System.Drawing.Point(252, 17)
        Me.optSaiPdf.Name = "optSaiPdf"
        Me.optSaiPdf.Size = New System.Drawing.Size(49, 18)
        Me.optSaiPdf.TabIndex = 3
        Me.optSaiPdf.Text = "PDF"
        Me.optSaiPdf.UseVisualStyleBackColor = False
        '
        'cboTamanhoPapel
        '
        Me.cboTamanhoPapel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTamanhoPapel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTamanhoPapel.Location = New System.Drawing.Point(408, 106)
        Me.cboTamanhoPapel.Name = "cboTamanhoPapel"
        Me.cboTamanhoPapel.Size = New System.Drawing.Size(149, 21)
        Me.cboTamanhoPapel.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboTamanhoPapel.TabIndex = 19
        '
        'chkinUtilizaAssinatura
        '
        Me.chkinUtilizaAssinatura.BackColor = System.Drawing.SystemColors.Control
        Me.chkinUtilizaAssinatura.Enabled = False
        Me.chkinUtilizaAssinatura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinUtilizaAssinatura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinUtilizaAssinatura.HelpContextID = 990070045
        Me.chkinUtilizaAssinatura.Location = New System.Drawing.Point(110, 60)
        Me.chkinUtilizaAssinatura.Name = "chkinUtilizaAssinatura"
        Me.chkinUtilizaAssinatura.Size = New System.Drawing.Size(160, 18)
        Me.chkinUtilizaAssinatura.TabIndex = 5
        Me.chkinUtilizaAssinatura.Text = "Utiliza certificado digital"
        Me.chkinUtilizaAssinatura.UseVisualStyleBackColor = False
        '
        'cboOrientacao
        '
        Me.cboOrientacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrientacao.Location = New System.Drawing.Point(408, 83)
        Me.cboOrientacao.Name = "cboOrientacao"
        Me.cboOrientacao.Size = New System.Drawing.Size(113, 21)
        Me.cboOrientacao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboOrientacao.TabIndex = 17
        '
        'chkImprimeRodape
        '
        Me.chkImprimeRodape.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeRodape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeRodape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeRodape.HelpContextID = 990070030
        Me.chkImprimeRodape.Location = New System.Drawing.Point(92, 82)
        Me.chkImprimeRodape.Name = "chkImprimeRodape"
        Me.chkImprimeRodape.Size = New System.Drawing.Size(129, 18)
        Me.chkImprimeRodape.TabIndex = 6
        Me.chkImprimeRodape.Text = "Imprime rodapé"
        Me.chkImprimeRodape.UseVisualStyleBackColor = False
        '
        'optSaiDsk
        '
        Me.optSaiDsk.BackColor = System.Drawing.SystemColors.Control
        Me.optSaiDsk.Checked = True
        Me.optSaiDsk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaiDsk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaiDsk.HelpContextID = 990070018
        Me.optSaiDsk.Location = New System.Drawing.Point(177, 17)
        Me.optSaiDsk.Name = "optSaiDsk"
        Me.optSaiDsk.Size = New System.Drawing.Size(66, 18)
        Me.optSaiDsk.TabIndex = 2
        Me.optSaiDsk.TabStop = True
        Me.optSaiDsk.Text = "Arquivo"
        Me.optSaiDsk.UseVisualStyleBackColor = False
        '
        'optSaiImp
        '
        Me.optSaiImp.BackColor = System.Drawing.SystemColors.Control
        Me.optSaiImp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaiImp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaiImp.HelpContextID = 990070018
        Me.optSaiImp.Location = New System.Drawing.Point(91, 17)
        Me.optSaiImp.Name = "optSaiImp"
        Me.optSaiImp.Size = New System.Drawing.Size(81, 18)
        Me.optSaiImp.TabIndex = 1
        Me.optSaiImp.Text = "Impressora"
        Me.optSaiImp.UseVisualStyleBackColor = False
        '
        'chkinSaidaCriptografada
        '
        Me.chkinSaidaCriptografada.BackColor = System.Drawing.SystemColors.Control
        Me.chkinSaidaCriptografada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinSaidaCriptografada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinSaidaCriptografada.HelpContextID = 990070044
        Me.chkinSaidaCriptografada.Location = New System.Drawing.Point(92, 40)
        Me.chkinSaidaCriptografada.Name = "chkinSaidaCriptografada"
        Me.chkinSaidaCriptografada.Size = New System.Drawing.Size(173, 18)
        Me.chkinSaidaCriptografada.TabIndex = 4
        Me.chkinSaidaCriptografada.Text = "Relatório criptografado"
        Me.chkinSaidaCriptografada.UseVisualStyleBackColor = False
        '
        'chkImprimeAcentuacao
        '
        Me.chkImprimeAcentuacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeAcentuacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeAcentuacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeAcentuacao.HelpContextID = 990070043
        Me.chkImprimeAcentuacao.Location = New System.Drawing.Point(92, 106)
        Me.chkImprimeAcentuacao.Name = "chkImprimeAcentuacao"
        Me.chkImprimeAcentuacao.Size = New System.Drawing.Size(165, 18)
        Me.chkImprimeAcentuacao.TabIndex = 7
        Me.chkImprimeAcentuacao.Text = "Imprime com acentuação"
        Me.chkImprimeAcentuacao.UseVisualStyleBackColor = False
        '
        'mskNomeArquivo
        '
        Me.mskNomeArquivo.Caption = "Nome do arquivo:"
        Me.mskNomeArquivo.ConsiderNullAsZero = False
        Me.mskNomeArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNomeArquivo.HelpContextID = 990070021
        Me.mskNomeArquivo.KeyPreview = True
        Me.mskNomeArquivo.Location = New System.Drawing.Point(316, 14)
        Me.mskNomeArquivo.MaxLength = 100
        Me.mskNomeArquivo.Name = "mskNomeArquivo"
        Me.mskNomeArquivo.Size = New System.Drawing.Size(294, 20)
        Me.mskNomeArquivo.TabIndex = 9
        '
        'mskNrCopias
        '
        Me.mskNrCopias.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCopias.Caption = "Cópias:"
        Me.mskNrCopias.ConsiderNullAsZero = False
        Me.mskNrCopias.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCopias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCopias.HelpContextID = 990070040
        Me.mskNrCopias.KeyPreview = True
        Me.mskNrCopias.Location = New System.Drawing.Point(364, 61)
        Me.mskNrCopias.Mask = "##"
        Me.mskNrCopias.Name = "mskNrCopias"
        Me.mskNrCopias.Size = New System.Drawing.Size(65, 20)
        Me.mskNrCopias.TabIndex = 13
        Me.mskNrCopias.Text = "1"
        '
        'mskMargemSuperior
        '
        Me.mskMargemSuperior.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskMargemSuperior.Caption = "Margem superior:"
        Me.mskMargemSuperior.ConsiderNullAsZero = False
        Me.mskMargemSuperior.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskMargemSuperior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskMargemSuperior.HelpContextID = 990070041
        Me.mskMargemSuperior.KeyPreview = True
        Me.mskMargemSuperior.Location = New System.Drawing.Point(449, 37)
        Me.mskMargemSuperior.Mask = "#0"
        Me.mskMargemSuperior.Name = "mskMargemSuperior"
        Me.mskMargemSuperior.Size = New System.Drawing.Size(114, 20)
        Me.mskMargemSuperior.TabIndex = 11
        Me.mskMargemSuperior.Text = "0"
        '
        'mskMargemEsquerda
        '
        Me.mskMargemEsquerda.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskMargemEsquerda.Caption = "Margem esquerda:"
        Me.mskMargemEsquerda.ConsiderNullAsZero = False
        Me.mskMargemEsquerda.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskMargemEsquerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskMargemEsquerda.HelpContextID = 990070042
        Me.mskMargemEsquerda.KeyPreview = True
        Me.mskMargemEsquerda.Location = New System.Drawing.Point(445, 60)
        Me.mskMargemEsquerda.Mask = "#0"
        Me.mskMargemEsquerda.Name = "mskMargemEsquerda"
        Me.mskMargemEsquerda.Size = New System.Drawing.Size(118, 20)
        Me.mskMargemEsquerda.TabIndex = 14
        Me.mskMargemEsquerda.Text = "0"
        '
        'mskLinPag
        '
        Me.mskLinPag.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskLinPag.Caption = "Linhas por página:"
        Me.mskLinPag.ConsiderNullAsZero = False
        Me.mskLinPag.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskLinPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLinPag.HelpContextID = 990070017
        Me.mskLinPag.KeyPreview = True
        Me.mskLinPag.Location = New System.Drawing.Point(312, 37)
        Me.mskLinPag.Mask = "###"
        Me.mskLinPag.Name = "mskLinPag"
        Me.mskLinPag.Size = New System.Drawing.Size(123, 20)
        Me.mskLinPag.TabIndex = 10
        Me.mskLinPag.Text = "0"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(297, 109)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 18)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Tamanho do papel:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(333, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 17)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Orientação:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(8, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 17)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Saída padrão:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(567, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "linhas"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(567, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 18)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "espaços"
        '
        'fraLinhaDados
        '
        Me.fraLinhaDados.BackColor = System.Drawing.SystemColors.Control
        Me.fraLinhaDados.Controls.Add(Me.mskTamFonDados)
        Me.fraLinhaDados.Controls.Add(Me.mskFonteDados)
        Me.fraLinhaDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLinhaDados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLinhaDados.Location = New System.Drawing.Point(0, 0)
        Me.fraLinhaDados.Name = "fraLinhaDados"
        Me.fraLinhaDados.Size = New System.Drawing.Size(389, 49)
        Me.fraLinhaDados.TabIndex = 21
        Me.fraLinhaDados.TabStop = False
        Me.fraLinhaDados.Text = "Linha de Dados"
        '
        'mskTamFonDados
        '
        Me.mskTamFonDados.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTamFonDados.BackColor = System.Drawing.SystemColors.Control
        Me.mskTamFonDados.Caption = "Tamanho:"
        Me.mskTamFonDados.ConsiderNullAsZero = False
        Me.mskTamFonDados.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTamFonDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTamFonDados.HelpContextID = 5
        Me.mskTamFonDados.KeyPreview = True
        Me.mskTamFonDados.Location = New System.Drawing.Point(272, 20)
        Me.mskTamFonDados.Locked6 = True
        Me.mskTamFonDados.Mask = "#####"
        Me.mskTamFonDados.Name = "mskTamFonDados"
        Me.mskTamFonDados.Size = New System.Drawing.Size(90, 20)
        Me.mskTamFonDados.TabIndex = 22
        Me.mskTamFonDados.TabStop = False
        '
        'mskFonteDados
        '
        Me.mskFonteDados.BackColor = System.Drawing.SystemColors.Control
        Me.mskFonteDados.Caption = "Fonte:"
        Me.mskFonteDados.ConsiderNullAsZero = False
        Me.mskFonteDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFonteDados.HelpButton = True
        Me.mskFonteDados.HelpContextID = 990070016
        Me.mskFonteDados.KeyPreview = True
        Me.mskFonteDados.Location = New System.Drawing.Point(4, 20)
        Me.mskFonteDados.Locked6 = True
        Me.mskFonteDados.MaxLength = 40
        Me.mskFonteDados.Name = "mskFonteDados"
        Me.mskFonteDados.Size = New System.Drawing.Size(254, 20)
        Me.mskFonteDados.TabIndex = 21
        Me.mskFonteDados.Version = PrilaLio.BravoVexButton.Workflow
        '
        'txtTextoFinal
        '
        Me.txtTextoFinal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextoFinal.Location = New System.Drawing.Point(0, 239)
        Me.txtTextoFinal.MaxLength = 5000
        Me.txtTextoFinal.Multiline = True
        Me.txtTextoFinal.Name = "txtTextoFinal"
        Me.txtTextoFinal.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbBoth
        Me.txtTextoFinal.Size = New System.Drawing.Size(625, 65)
        Me.txtTextoFinal.TabIndex = 39
        Me.txtTextoFinal.WordWrap = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(1, 220)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(185, 17)
        Me.Label19.TabIndex = 91
        Me.Label19.Text = "Imprimir ao término do relatório:"
        '
        'tabDefinicao_TabPage2
        '
        Me.tabDefinicao_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabDefinicao_TabPage2.Controls.Add(Me.ocxContainer1_002)
        Me.tabDefinicao_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabDefinicao_TabPage2.Name = "tabDefinicao_TabPage2"
        Me.tabDefinicao_TabPage2.Size = New System.Drawing.Size(639, 324)
        Me.tabDefinicao_TabPage2.TabIndex = 2
        Me.tabDefinicao_TabPage2.Text = "Colunas"
        '
        'ocxContainer1_002
        '
        Me.ocxContainer1_002.BackColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1_002.Controls.Add(Me.cmdDelCol)
        Me.ocxContainer1_002.Controls.Add(Me.cmdInsCol)
        Me.ocxContainer1_002.Controls.Add(Me.cmdMoveProximo)
        Me.ocxContainer1_002.Controls.Add(Me.cmdMoveAnterior)
        Me.ocxContainer1_002.Controls.Add(Me.fraAlinhamento)
        Me.ocxContainer1_002.Controls.Add(Me.cmdAnula)
        Me.ocxContainer1_002.Controls.Add(Me.chkColunaVisivel)
        Me.ocxContainer1_002.Controls.Add(Me.chkTraduzValores)
        Me.ocxContainer1_002.Controls.Add(Me.trgColunas)
        Me.ocxContainer1_002.Controls.Add(Me.mskTituloCol)
        Me.ocxContainer1_002.Controls.Add(Me.mskTamCol)
        Me.ocxContainer1_002.Controls.Add(Me.mskMascara)
        Me.ocxContainer1_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxContainer1_002.Location = New System.Drawing.Point(13, 13)
        Me.ocxContainer1_002.Name = "ocxContainer1_002"
        Me.ocxContainer1_002.Size = New System.Drawing.Size(625, 301)
        Me.ocxContainer1_002.TabIndex = 40
        '
        'cmdDelCol
        '
        Me.cmdDelCol.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelCol.Enabled = False
        Me.cmdDelCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelCol.HelpContextID = 990070028
        Me.cmdDelCol.Location = New System.Drawing.Point(180, 269)
        Me.cmdDelCol.Name = "cmdDelCol"
        Me.cmdDelCol.Size = New System.Drawing.Size(90, 25)
        Me.cmdDelCol.TabIndex = 50
        Me.cmdDelCol.Text = "&Remove"
        Me.cmdDelCol.UseVisualStyleBackColor = False
        '
        'cmdInsCol
        '
        Me.cmdInsCol.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInsCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInsCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInsCol.HelpContextID = 990070028
        Me.cmdInsCol.Location = New System.Drawing.Point(90, 269)
        Me.cmdInsCol.Name = "cmdInsCol"
        Me.cmdInsCol.Size = New System.Drawing.Size(90, 25)
        Me.cmdInsCol.TabIndex = 49
        Me.cmdInsCol.Text = "&Insere"
        Me.cmdInsCol.UseVisualStyleBackColor = False
        '
        'cmdMoveProximo
        '
        Me.cmdMoveProximo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMoveProximo.Enabled = False
        Me.cmdMoveProximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoveProximo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMoveProximo.HelpContextID = 990070028
        Me.cmdMoveProximo.Location = New System.Drawing.Point(360, 269)
        Me.cmdMoveProximo.Name = "cmdMoveProximo"
        Me.cmdMoveProximo.Size = New System.Drawing.Size(90, 25)
        Me.cmdMoveProximo.TabIndex = 52
        Me.cmdMoveProximo.Text = "Move pró&ximo"
        Me.cmdMoveProximo.UseVisualStyleBackColor = False
        '
        'cmdMoveAnterior
        '
        Me.cmdMoveAnterior.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMoveAnterior.Enabled = False
        Me.cmdMoveAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoveAnterior.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMoveAnterior.HelpContextID = 990070028
        Me.cmdMoveAnterior.Location = New System.Drawing.Point(270, 269)
        Me.cmdMoveAnterior.Name = "cmdMoveAnterior"
        Me.cmdMoveAnterior.Size = New System.Drawing.Size(90, 25)
        Me.cmdMoveAnterior.TabIndex = 51
        Me.cmdMoveAnterior.Text = "&Move anterior"
        Me.cmdMoveAnterior.UseVisualStyleBackColor = False
        '
        'fraAlinhamento
        '
        Me.fraAlinhamento.BackColor = System.Drawing.SystemColors.Control
        Me.fraAlinhamento.Controls.Add(Me.cboAlinTitCol)
        Me.fraAlinhamento.Controls.Add(Me.cboAlinDadCol)
        Me.fraAlinhamento.Controls.Add(Me.Label23)
        Me.fraAlinhamento.Controls.Add(Me.Label25)
        Me.fraAlinhamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAlinhamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAlinhamento.Location = New System.Drawing.Point(0, 30)
        Me.fraAlinhamento.Name = "fraAlinhamento"
        Me.fraAlinhamento.Size = New System.Drawing.Size(315, 50)
        Me.fraAlinhamento.TabIndex = 43
        Me.fraAlinhamento.TabStop = False
        Me.fraAlinhamento.Text = "Alinhamento"
        '
        'cboAlinTitCol
        '
        Me.cboAlinTitCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlinTitCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlinTitCol.HelpContextID = 990070024
        Me.cboAlinTitCol.Location = New System.Drawing.Point(56, 18)
        Me.cboAlinTitCol.Name = "cboAlinTitCol"
        Me.cboAlinTitCol.Size = New System.Drawing.Size(95, 21)
        Me.cboAlinTitCol.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlinTitCol.TabIndex = 43
        '
        'cboAlinDadCol
        '
        Me.cboAlinDadCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlinDadCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlinDadCol.HelpContextID = 990070025
        Me.cboAlinDadCol.Location = New System.Drawing.Point(208, 18)
        Me.cboAlinDadCol.Name = "cboAlinDadCol"
        Me.cboAlinDadCol.Size = New System.Drawing.Size(95, 21)
        Me.cboAlinDadCol.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlinDadCol.TabIndex = 44
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(8, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 13)
        Me.Label23.TabIndex = 83
        Me.Label23.Text = "Título:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(156, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "Dados:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdAnula
        '
        Me.cmdAnula.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAnula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnula.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnula.HelpContextID = 990070028
        Me.cmdAnula.Location = New System.Drawing.Point(0, 269)
        Me.cmdAnula.Name = "cmdAnula"
        Me.cmdAnula.Size = New System.Drawing.Size(90, 25)
        Me.cmdAnula.TabIndex = 48
        Me.cmdAnula.Text = "A&nula"
        Me.cmdAnula.UseVisualStyleBackColor = False
        '
        'chkColunaVisivel
        '
        Me.chkColunaVisivel.BackColor = System.Drawing.SystemColors.Control
        Me.chkColunaVisivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkColunaVisivel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkColunaVisivel.HelpContextID = 990070026
        Me.chkColunaVisivel.Location = New System.Drawing.Point(340, 38)
        Me.chkColunaVisivel.Name = "chkColunaVisivel"
        Me.chkColunaVisivel.Size = New System.Drawing.Size(105, 17)
        Me.chkColunaVisivel.TabIndex = 45
        Me.chkColunaVisivel.Text = "Coluna visível"
        Me.chkColunaVisivel.UseVisualStyleBackColor = False
        '
        'chkTraduzValores
        '
        Me.chkTraduzValores.BackColor = System.Drawing.SystemColors.Control
        Me.chkTraduzValores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTraduzValores.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTraduzValores.HelpContextID = 990070027
        Me.chkTraduzValores.Location = New System.Drawing.Point(340, 60)
        Me.chkTraduzValores.Name = "chkTraduzValores"
        Me.chkTraduzValores.Size = New System.Drawing.Size(115, 17)
        Me.chkTraduzValores.TabIndex = 46
        Me.chkTraduzValores.Text = "Traduz valores"
        Me.chkTraduzValores.UseVisualStyleBackColor = False
        '
        'trgColunas
        '
        Me.trgColunas.AutoRedraw = True
        Me.trgColunas.ExitMode = PrilaLio.SUGridSelectionExitMode.NextRow
        Me.trgColunas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgColunas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgColunas.HelpContextID = 990070028
        Me.trgColunas.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Título"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "0"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 40
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Tamanho"
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 8
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Máscara"
        SuGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.Length = 0
        SuGridColumn3.Mask = "0"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 22
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Alinhamento Título"
        SuGridColumn4.Length = 0
        SuGridColumn4.Mask = "0"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Text = "Esquerda"
        SuGridVListItem2.Data = "1"
        SuGridVListItem2.Text = "Centrado"
        SuGridVListItem3.Data = "2"
        SuGridVListItem3.Text = "Direita"
        SuGridColumn4.VList.Add(SuGridVListItem1)
        SuGridColumn4.VList.Add(SuGridVListItem2)
        SuGridColumn4.VList.Add(SuGridVListItem3)
        SuGridColumn4.VListDefault = 1
        SuGridColumn4.VListStyle = 16
        SuGridColumn4.VListTranslate = True
        SuGridColumn4.Width = 18
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Editable = True
        SuGridColumn5.Header = "Alinhamento Dados"
        SuGridColumn5.Length = 0
        SuGridColumn5.Mask = "0"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridVListItem4.Data = "0"
        SuGridVListItem4.Text = "Esquerda"
        SuGridVListItem5.Data = "1"
        SuGridVListItem5.Text = "Centrado"
        SuGridVListItem6.Data = "2"
        SuGridVListItem6.Text = "Direita"
        SuGridColumn5.VList.Add(SuGridVListItem4)
        SuGridColumn5.VList.Add(SuGridVListItem5)
        SuGridColumn5.VList.Add(SuGridVListItem6)
        SuGridColumn5.VListDefault = 1
        SuGridColumn5.VListStyle = 16
        SuGridColumn5.VListTranslate = True
        SuGridColumn5.Width = 17
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Coluna Visível?"
        SuGridColumn6.Length = 0
        SuGridColumn6.Mask = "1"
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridVListItem7.Data = "S"
        SuGridVListItem7.Text = "Sim"
        SuGridVListItem8.Data = "N"
        SuGridVListItem8.Text = "Não"
        SuGridColumn6.VList.Add(SuGridVListItem7)
        SuGridColumn6.VList.Add(SuGridVListItem8)
        SuGridColumn6.VListDefault = 1
        SuGridColumn6.VListStyle = 16
        SuGridColumn6.VListTranslate = True
        SuGridColumn6.Width = 16
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Editable = True
        SuGridColumn7.Header = "Traduz Valores?"
        SuGridColumn7.Length = 0
        SuGridColumn7.Mask = "1"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridVListItem9.Data = "S"
        SuGridVListItem9.Text = "Sim"
        SuGridVListItem10.Data = "N"
        SuGridVListItem10.Text = "Não"
        SuGridColumn7.VList.Add(SuGridVListItem9)
        SuGridColumn7.VList.Add(SuGridVListItem10)
        SuGridColumn7.VListDefault = 1
        SuGridColumn7.VListStyle = 16
        SuGridColumn7.VListTranslate = True
        SuGridColumn7.Width = 17
        SuGridColumn7.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        Me.trgColunas.Layouts.Add(SuGridLayout1)
        Me.trgColunas.LineInsertType = PrilaLio.SUGridLineInsertType.InsertAtTheEnd
        Me.trgColunas.Location = New System.Drawing.Point(0, 92)
        Me.trgColunas.Name = "trgColunas"
        Me.trgColunas.RemoveEmptyRowOnExit = True
        Me.trgColunas.Size = New System.Drawing.Size(619, 178)
        Me.trgColunas.TabIndex = 47
        Me.trgColunas.TabStop = False
        '
        'mskTituloCol
        '
        Me.mskTituloCol.Caption = "Título:"
        Me.mskTituloCol.ConsiderNullAsZero = False
        Me.mskTituloCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTituloCol.HelpContextID = 990070022
        Me.mskTituloCol.KeyPreview = True
        Me.mskTituloCol.Location = New System.Drawing.Point(0, 0)
        Me.mskTituloCol.MaxLength = 30
        Me.mskTituloCol.Name = "mskTituloCol"
        Me.mskTituloCol.Size = New System.Drawing.Size(297, 20)
        Me.mskTituloCol.TabIndex = 40
        '
        'mskTamCol
        '
        Me.mskTamCol.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTamCol.Caption = "Tamanho:"
        Me.mskTamCol.ConsiderNullAsZero = False
        Me.mskTamCol.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTamCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTamCol.HelpContextID = 990070001
        Me.mskTamCol.KeyPreview = True
        Me.mskTamCol.Location = New System.Drawing.Point(312, 0)
        Me.mskTamCol.Mask = "##0"
        Me.mskTamCol.Name = "mskTamCol"
        Me.mskTamCol.Size = New System.Drawing.Size(94, 20)
        Me.mskTamCol.TabIndex = 41
        '
        'mskMascara
        '
        Me.mskMascara.Caption = "Máscara:"
        Me.mskMascara.ConsiderNullAsZero = False
        Me.mskMascara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskMascara.HelpContextID = 990070023
        Me.mskMascara.KeyPreview = True
        Me.mskMascara.Location = New System.Drawing.Point(424, 0)
        Me.mskMascara.MaxLength = 30
        Me.mskMascara.Name = "mskMascara"
        Me.mskMascara.Size = New System.Drawing.Size(194, 20)
        Me.mskMascara.TabIndex = 42
        '
        'tabDefinicao_TabPage3
        '
        Me.tabDefinicao_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.tabDefinicao_TabPage3.Controls.Add(Me.ocxContainer1_003)
        Me.tabDefinicao_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.tabDefinicao_TabPage3.Name = "tabDefinicao_TabPage3"
        Me.tabDefinicao_TabPage3.Size = New System.Drawing.Size(639, 324)
        Me.tabDefinicao_TabPage3.TabIndex = 3
        Me.tabDefinicao_TabPage3.Text = "PCL"
        '
        'ocxContainer1_003
        '
        Me.ocxContainer1_003.BackColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1_003.Controls.Add(Me.trgSequenciaPCL)
        Me.ocxContainer1_003.Controls.Add(Me.Label20)
        Me.ocxContainer1_003.Controls.Add(Me.Label21)
        Me.ocxContainer1_003.Controls.Add(Me.Label27)
        Me.ocxContainer1_003.Controls.Add(Me.Label28)
        Me.ocxContainer1_003.Controls.Add(Me.Label29)
        Me.ocxContainer1_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxContainer1_003.Location = New System.Drawing.Point(15, 19)
        Me.ocxContainer1_003.Name = "ocxContainer1_003"
        Me.ocxContainer1_003.Size = New System.Drawing.Size(621, 295)
        Me.ocxContainer1_003.TabIndex = 53
        '
        'trgSequenciaPCL
        '
        Me.trgSequenciaPCL.AutoRedraw = True
        Me.trgSequenciaPCL.Editable = True
        Me.trgSequenciaPCL.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSequenciaPCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSequenciaPCL.HelpContextID = 990070038
        Me.trgSequenciaPCL.HorzScrollBar = PrilaLio.SUGridScrollBar.auto
        Me.trgSequenciaPCL.KeyPreview = True
        SuGridColumn8.Editable = True
        SuGridColumn8.Header = "Sequência"
        SuGridColumn8.LeaveIfEmpty = True
        SuGridColumn8.Length = 4
        SuGridColumn8.Required = True
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 10
        SuGridColumn8.ZeroIsValid = True
        SuGridColumn9.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn9.Editable = True
        SuGridColumn9.Header = "Código PCL da frente"
        SuGridColumn9.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn9.Length = 100
        SuGridColumn9.Required = True
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 20
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn10.Editable = True
        SuGridColumn10.Header = "Código PCL do verso"
        SuGridColumn10.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn10.Length = 100
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 20
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Editable = True
        SuGridColumn11.Header = "Verso fixo"
        SuGridColumn11.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridVListItem11.Data = "Sim"
        SuGridVListItem11.Text = "Sim"
        SuGridVListItem12.Data = "Não"
        SuGridVListItem12.Text = "Não"
        SuGridColumn11.VList.Add(SuGridVListItem11)
        SuGridColumn11.VList.Add(SuGridVListItem12)
        SuGridColumn11.VListStyle = 1
        SuGridColumn11.VListType = PrilaLio.SUGridVListType.CheckBox
        SuGridColumn11.Width = 10
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn12.Editable = True
        SuGridColumn12.Header = "Arquivo"
        SuGridColumn12.HelpButton = True
        SuGridColumn12.Length = 100
        SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.auto
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn8)
        SuGridLayout2.Columns.Add(SuGridColumn9)
        SuGridLayout2.Columns.Add(SuGridColumn10)
        SuGridLayout2.Columns.Add(SuGridColumn11)
        SuGridLayout2.Columns.Add(SuGridColumn12)
        Me.trgSequenciaPCL.Layouts.Add(SuGridLayout2)
        Me.trgSequenciaPCL.LineInsertType = PrilaLio.SUGridLineInsertType.InsertAtTheEnd
        Me.trgSequenciaPCL.Location = New System.Drawing.Point(0, 0)
        Me.trgSequenciaPCL.Name = "trgSequenciaPCL"
        Me.trgSequenciaPCL.RemoveEmptyRowOnExit = True
        Me.trgSequenciaPCL.Size = New System.Drawing.Size(613, 178)
        Me.trgSequenciaPCL.TabIndex = 53
        Me.trgSequenciaPCL.UserLayout = False
        Me.trgSequenciaPCL.VertScrollBar = PrilaLio.SUGridScrollBar.enabled
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(1, 187)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 17)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "Notas:"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(41, 187)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(557, 33)
        Me.Label21.TabIndex = 78
        Me.Label21.Text = "A seqüência zero, por convenção, foi definida como a padrão para o relatório. Se " & _
    "especificada, determina que o código PCL será incluído automaticamente em cada p" & _
    "ágina do relatório."
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(41, 223)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(557, 25)
        Me.Label27.TabIndex = 77
        Me.Label27.Text = "A tecla F3 possibilita a inclusão da seqüência <ESC> no código PCL."
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(41, 247)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(557, 25)
        Me.Label28.TabIndex = 76
        Me.Label28.Text = "A impressão em código PCL importará na impossibilidade de gerar o relatório em di" & _
    "sco."
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(41, 271)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(577, 17)
        Me.Label29.TabIndex = 75
        Me.Label29.Text = "A impressão em código PCL só será realizada se a impressora for definida como com" & _
    "patível com esse padrão."
        '
        'tabDefinicao_TabPage4
        '
        Me.tabDefinicao_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.tabDefinicao_TabPage4.Controls.Add(Me.ocxContainer1_004)
        Me.tabDefinicao_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDefinicao_TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.tabDefinicao_TabPage4.Name = "tabDefinicao_TabPage4"
        Me.tabDefinicao_TabPage4.Size = New System.Drawing.Size(639, 324)
        Me.tabDefinicao_TabPage4.TabIndex = 4
        Me.tabDefinicao_TabPage4.Text = "Figura"
        '
        'ocxContainer1_004
        '
        Me.ocxContainer1_004.BackColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1_004.Controls.Add(Me.chkImprimePanoFundo)
        Me.ocxContainer1_004.Controls.Add(Me.fraFigura)
        Me.ocxContainer1_004.Controls.Add(Me.fraDimensoes)
        Me.ocxContainer1_004.Controls.Add(Me.fraReplicacao)
        Me.ocxContainer1_004.Controls.Add(Me.fraPosicionamento)
        Me.ocxContainer1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxContainer1_004.Location = New System.Drawing.Point(11, 16)
        Me.ocxContainer1_004.Name = "ocxContainer1_004"
        Me.ocxContainer1_004.Size = New System.Drawing.Size(621, 298)
        Me.ocxContainer1_004.TabIndex = 60
        '
        'chkImprimePanoFundo
        '
        Me.chkImprimePanoFundo.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimePanoFundo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimePanoFundo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimePanoFundo.HelpContextID = 990070039
        Me.chkImprimePanoFundo.Location = New System.Drawing.Point(188, 195)
        Me.chkImprimePanoFundo.Name = "chkImprimePanoFundo"
        Me.chkImprimePanoFundo.Size = New System.Drawing.Size(169, 17)
        Me.chkImprimePanoFundo.TabIndex = 60
        Me.chkImprimePanoFundo.Text = "Imprime pano de fundo"
        Me.chkImprimePanoFundo.UseVisualStyleBackColor = False
        '
        'fraFigura
        '
        Me.fraFigura.BackColor = System.Drawing.SystemColors.Control
        Me.fraFigura.Controls.Add(Me.cmdLimpaFigura)
        Me.fraFigura.Controls.Add(Me.cmdProcura)
        Me.fraFigura.Controls.Add(Me.imgFigura)
        Me.fraFigura.Controls.Add(Me.Label38)
        Me.fraFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFigura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFigura.Location = New System.Drawing.Point(1, 0)
        Me.fraFigura.Name = "fraFigura"
        Me.fraFigura.Size = New System.Drawing.Size(178, 290)
        Me.fraFigura.TabIndex = 54
        Me.fraFigura.TabStop = False
        Me.fraFigura.Text = "Figura"
        '
        'cmdLimpaFigura
        '
        Me.cmdLimpaFigura.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLimpaFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpaFigura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLimpaFigura.HelpContextID = 990070032
        Me.cmdLimpaFigura.Location = New System.Drawing.Point(96, 257)
        Me.cmdLimpaFigura.Name = "cmdLimpaFigura"
        Me.cmdLimpaFigura.Size = New System.Drawing.Size(73, 25)
        Me.cmdLimpaFigura.TabIndex = 55
        Me.cmdLimpaFigura.Text = "Li&mpa"
        Me.cmdLimpaFigura.UseVisualStyleBackColor = False
        '
        'cmdProcura
        '
        Me.cmdProcura.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProcura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProcura.HelpContextID = 990070032
        Me.cmdProcura.Location = New System.Drawing.Point(12, 257)
        Me.cmdProcura.Name = "cmdProcura"
        Me.cmdProcura.Size = New System.Drawing.Size(73, 25)
        Me.cmdProcura.TabIndex = 54
        Me.cmdProcura.Text = "Procur&a..."
        Me.cmdProcura.UseVisualStyleBackColor = False
        '
        'imgFigura
        '
        Me.imgFigura.BackColor = System.Drawing.SystemColors.Control
        Me.imgFigura.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.imgFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgFigura.ForeColor = System.Drawing.SystemColors.Control
        Me.imgFigura.Location = New System.Drawing.Point(12, 70)
        Me.imgFigura.Name = "imgFigura"
        Me.imgFigura.Size = New System.Drawing.Size(157, 175)
        Me.imgFigura.TabIndex = 56
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(12, 22)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(150, 43)
        Me.Label38.TabIndex = 73
        Me.Label38.Text = "Selecione a figura que servirá de pano de fundo para o relatório:"
        '
        'fraDimensoes
        '
        Me.fraDimensoes.BackColor = System.Drawing.SystemColors.Control
        Me.fraDimensoes.Controls.Add(Me.mskAlturaFigura)
        Me.fraDimensoes.Controls.Add(Me.mskComprimentoFigura)
        Me.fraDimensoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDimensoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDimensoes.Location = New System.Drawing.Point(188, 97)
        Me.fraDimensoes.Name = "fraDimensoes"
        Me.fraDimensoes.Size = New System.Drawing.Size(213, 91)
        Me.fraDimensoes.TabIndex = 58
        Me.fraDimensoes.TabStop = False
        Me.fraDimensoes.Text = "Dimensões da figura (em milímetros)"
        '
        'mskAlturaFigura
        '
        Me.mskAlturaFigura.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskAlturaFigura.Caption = "Altura da figura:"
        Me.mskAlturaFigura.ConsiderNullAsZero = False
        Me.mskAlturaFigura.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAlturaFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAlturaFigura.HelpContextID = 990070036
        Me.mskAlturaFigura.KeyPreview = True
        Me.mskAlturaFigura.Location = New System.Drawing.Point(80, 54)
        Me.mskAlturaFigura.Mask = "##0,0"
        Me.mskAlturaFigura.Name = "mskAlturaFigura"
        Me.mskAlturaFigura.Size = New System.Drawing.Size(118, 20)
        Me.mskAlturaFigura.TabIndex = 59
        '
        'mskComprimentoFigura
        '
        Me.mskComprimentoFigura.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskComprimentoFigura.Caption = "Comprimento da figura:"
        Me.mskComprimentoFigura.ConsiderNullAsZero = False
        Me.mskComprimentoFigura.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskComprimentoFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskComprimentoFigura.HelpContextID = 990070035
        Me.mskComprimentoFigura.KeyPreview = True
        Me.mskComprimentoFigura.Location = New System.Drawing.Point(48, 24)
        Me.mskComprimentoFigura.Mask = "##0,0"
        Me.mskComprimentoFigura.Name = "mskComprimentoFigura"
        Me.mskComprimentoFigura.Size = New System.Drawing.Size(150, 20)
        Me.mskComprimentoFigura.TabIndex = 58
        '
        'fraReplicacao
        '
        Me.fraReplicacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraReplicacao.Controls.Add(Me.cmdCarregaRelatorios)
        Me.fraReplicacao.Controls.Add(Me.lstRelatorios)
        Me.fraReplicacao.Controls.Add(Me.Label41)
        Me.fraReplicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraReplicacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReplicacao.Location = New System.Drawing.Point(410, 0)
        Me.fraReplicacao.Name = "fraReplicacao"
        Me.fraReplicacao.Size = New System.Drawing.Size(207, 288)
        Me.fraReplicacao.TabIndex = 61
        Me.fraReplicacao.TabStop = False
        Me.fraReplicacao.Text = "Replicação"
        '
        'cmdCarregaRelatorios
        '
        Me.cmdCarregaRelatorios.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCarregaRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCarregaRelatorios.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCarregaRelatorios.HelpContextID = 990070032
        Me.cmdCarregaRelatorios.Location = New System.Drawing.Point(8, 64)
        Me.cmdCarregaRelatorios.Name = "cmdCarregaRelatorios"
        Me.cmdCarregaRelatorios.Size = New System.Drawing.Size(113, 25)
        Me.cmdCarregaRelatorios.TabIndex = 61
        Me.cmdCarregaRelatorios.Text = "Carrega &relatórios"
        Me.cmdCarregaRelatorios.UseVisualStyleBackColor = False
        '
        'lstRelatorios
        '
        Me.lstRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstRelatorios.HelpContextID = 990070037
        Me.lstRelatorios.Location = New System.Drawing.Point(8, 95)
        Me.lstRelatorios.Name = "lstRelatorios"
        Me.lstRelatorios.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRelatorios.Size = New System.Drawing.Size(191, 186)
        Me.lstRelatorios.Sorted = True
        Me.lstRelatorios.TabIndex = 62
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.SystemColors.Control
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(8, 20)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(175, 43)
        Me.Label41.TabIndex = 70
        Me.Label41.Text = "Selecione os outros relatórios para os quais você deseja copiar essa definição:"
        '
        'fraPosicionamento
        '
        Me.fraPosicionamento.BackColor = System.Drawing.SystemColors.Control
        Me.fraPosicionamento.Controls.Add(Me.mskCoordenadaXFigura)
        Me.fraPosicionamento.Controls.Add(Me.mskCoordenadaYFigura)
        Me.fraPosicionamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPosicionamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPosicionamento.Location = New System.Drawing.Point(188, 0)
        Me.fraPosicionamento.Name = "fraPosicionamento"
        Me.fraPosicionamento.Size = New System.Drawing.Size(213, 91)
        Me.fraPosicionamento.TabIndex = 56
        Me.fraPosicionamento.TabStop = False
        Me.fraPosicionamento.Text = "Posicionamento (em milímetros)"
        '
        'mskCoordenadaXFigura
        '
        Me.mskCoordenadaXFigura.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCoordenadaXFigura.Caption = "A partir da margem esquerda:"
        Me.mskCoordenadaXFigura.ConsiderNullAsZero = False
        Me.mskCoordenadaXFigura.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCoordenadaXFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCoordenadaXFigura.HelpContextID = 990070034
        Me.mskCoordenadaXFigura.KeyPreview = True
        Me.mskCoordenadaXFigura.Location = New System.Drawing.Point(16, 54)
        Me.mskCoordenadaXFigura.Mask = "##0,0"
        Me.mskCoordenadaXFigura.Name = "mskCoordenadaXFigura"
        Me.mskCoordenadaXFigura.Size = New System.Drawing.Size(182, 20)
        Me.mskCoordenadaXFigura.TabIndex = 57
        '
        'mskCoordenadaYFigura
        '
        Me.mskCoordenadaYFigura.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCoordenadaYFigura.Caption = "A partir do topo da página:"
        Me.mskCoordenadaYFigura.ConsiderNullAsZero = False
        Me.mskCoordenadaYFigura.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCoordenadaYFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCoordenadaYFigura.HelpContextID = 990070033
        Me.mskCoordenadaYFigura.KeyPreview = True
        Me.mskCoordenadaYFigura.Location = New System.Drawing.Point(28, 24)
        Me.mskCoordenadaYFigura.Mask = "##0,0"
        Me.mskCoordenadaYFigura.Name = "mskCoordenadaYFigura"
        Me.mskCoordenadaYFigura.Size = New System.Drawing.Size(170, 20)
        Me.mskCoordenadaYFigura.TabIndex = 56
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "C"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Enabled = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Copia"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.[Default] = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(657, 39)
        Me.sbbButtonBar.TabIndex = 63
        '
        'dlgConfPrn
        '
        Me.dlgConfPrn.ColorDialog = Nothing
        Me.dlgConfPrn.FontDialog = Nothing
        Me.dlgConfPrn.FontSize = 8.0!
        Me.dlgConfPrn.Name = "dlgConfPrn"
        Me.dlgConfPrn.Name6 = "dlgConfPrn"
        Me.dlgConfPrn.OpenFileDialog = Nothing
        Me.dlgConfPrn.ParentForm = Me
        Me.dlgConfPrn.PrintDialog = Nothing
        Me.dlgConfPrn.SaveFileDialog = Nothing
        '
        'frmDefinicaoRelatorio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(657, 419)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.panMacros)
        Me.Controls.Add(Me.mskDescricao)
        Me.Controls.Add(Me.mskCodigo)
        Me.Controls.Add(Me.tabDefinicao)
        Me.HelpContextID = 990070000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(277, 149)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmDefinicaoRelatorio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Definição de Relatórios"
        CType(Me.panMacros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMacros.ResumeLayout(False)
        Me.panMacros.PerformLayout()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDefinicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDefinicao.ResumeLayout(False)
        Me.tabDefinicao_TabPage0.ResumeLayout(False)
        Me.ocxContainer1_000.ResumeLayout(False)
        Me.ocxContainer1_000.PerformLayout()
        CType(Me.mskPular3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTamFonte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFonte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPos3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTitulo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPos2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTitulo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPular2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTamFonte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFonte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPular1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTamFonte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFonte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPos1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTitulo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDefinicao_TabPage1.ResumeLayout(False)
        Me.ocxContainer1_001.ResumeLayout(False)
        Me.ocxContainer1_001.PerformLayout()
        Me.fraTrueGrid.ResumeLayout(False)
        Me.fraConfiguracoesAdicionais.ResumeLayout(False)
        CType(Me.mskTpDocumentoGD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNomeArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskMargemSuperior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskMargemEsquerda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLinPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraLinhaDados.ResumeLayout(False)
        CType(Me.mskTamFonDados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFonteDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDefinicao_TabPage2.ResumeLayout(False)
        Me.ocxContainer1_002.ResumeLayout(False)
        Me.fraAlinhamento.ResumeLayout(False)
        Me.fraAlinhamento.PerformLayout()
        CType(Me.trgColunas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTituloCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTamCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskMascara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDefinicao_TabPage3.ResumeLayout(False)
        Me.ocxContainer1_003.ResumeLayout(False)
        CType(Me.trgSequenciaPCL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDefinicao_TabPage4.ResumeLayout(False)
        Me.ocxContainer1_004.ResumeLayout(False)
        Me.fraFigura.ResumeLayout(False)
        CType(Me.imgFigura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDimensoes.ResumeLayout(False)
        CType(Me.mskAlturaFigura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskComprimentoFigura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraReplicacao.ResumeLayout(False)
        Me.fraPosicionamento.ResumeLayout(False)
        CType(Me.mskCoordenadaXFigura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCoordenadaYFigura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
