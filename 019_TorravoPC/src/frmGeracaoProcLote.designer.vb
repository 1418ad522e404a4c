Partial Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeracaoProcLote))
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn13 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.PicTabs = New PrilaLio.SUTab()
        Me.PicTabs_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picArgumentos = New PrilaLio.SUPictureBox()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.optAgrupaCertidoes_000 = New PrilaLio.SUOptionButton()
        Me.optAgrupaCertidoes_001 = New PrilaLio.SUOptionButton()
        Me.optAgrupaCertidoes_002 = New PrilaLio.SUOptionButton()
        Me.optOrigem_001 = New PrilaLio.SUOptionButton()
        Me.optOrigem_002 = New PrilaLio.SUOptionButton()
        Me.optOrigem_000 = New PrilaLio.SUOptionButton()
        Me.mskDtEmissaoIni = New PrilaLio.BravoVex()
        Me.mskNrCertidaoFin = New PrilaLio.BravoVex()
        Me.mskvlCertidaoIni = New PrilaLio.BravoVex()
        Me.mskvlCertidaoFin = New PrilaLio.BravoVex()
        Me.mskDtEmissaoFin = New PrilaLio.BravoVex()
        Me.mskNrCertidaoIni = New PrilaLio.BravoVex()
        Me.mskAnoCertidao = New PrilaLio.BravoVex()
        Me.mskCdPessoa = New PrilaLio.BravoVex()
        Me.mskContrGlobal = New PrilaLio.BravoVex()
        Me.lblNmContrGlobal = New PrilaLio.SULabel()
        Me.Label17 = New PrilaLio.SULabel()
        Me.lblNmPessoa = New PrilaLio.SULabel()
        Me.PicTabs_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picCertidoes = New PrilaLio.SUPictureBox()
        Me.cmdMarcaDesmarca = New PrilaLio.SUCommandButton()
        Me.trgCertidao = New PrilaLio.SUGrid()
        Me.lblAgrupamento_000 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.PicTabs_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picGeracao = New PrilaLio.SUPictureBox()
        Me.prgBarra = New PrilaLio.SUProgressBar()
        Me.cmdGrava = New PrilaLio.SUCommandButton()
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.mskAssunto = New PrilaLio.BravoVex()
        Me.mskTipoAcao = New PrilaLio.BravoVex()
        Me.mskArea = New PrilaLio.BravoVex()
        Me.mskdsObservacao = New PrilaLio.BravoVex()
        Me.trgPessoaOutras = New PrilaLio.SUGrid()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.lblAgrupamento_001 = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.Label16 = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.PicTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicTabs.SuspendLayout()
        Me.PicTabs_TabPage0.SuspendLayout()
        CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picArgumentos.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.mskDtEmissaoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCertidaoFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCertidaoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCertidaoFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtEmissaoFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCertidaoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAnoCertidao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicTabs_TabPage1.SuspendLayout()
        CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCertidoes.SuspendLayout()
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicTabs_TabPage2.SuspendLayout()
        CType(Me.picGeracao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picGeracao.SuspendLayout()
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicTabs
        '
        Me.PicTabs.Controls.Add(Me.PicTabs_TabPage0)
        Me.PicTabs.Controls.Add(Me.PicTabs_TabPage1)
        Me.PicTabs.Controls.Add(Me.PicTabs_TabPage2)
        Me.PicTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.PicTabs.Location = New System.Drawing.Point(6, 51)
        Me.PicTabs.Multiline = True
        Me.PicTabs.Name = "PicTabs"
        Me.PicTabs.SelectedIndex = 0
        Me.PicTabs.ShowToolTips = True
        Me.PicTabs.Size = New System.Drawing.Size(720, 366)
        Me.PicTabs.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.PicTabs.Tab = CType(0, Short)
        Me.PicTabs.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.PicTabs.TabIndex = 33
        Me.PicTabs.TabMaxWidth = 0!
        '
        'PicTabs_TabPage0
        '
        Me.PicTabs_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.PicTabs_TabPage0.Controls.Add(Me.picArgumentos)
        Me.PicTabs_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicTabs_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.PicTabs_TabPage0.Name = "PicTabs_TabPage0"
        Me.PicTabs_TabPage0.Size = New System.Drawing.Size(712, 338)
        Me.PicTabs_TabPage0.TabIndex = 0
        Me.PicTabs_TabPage0.Text = "Argumentos de Consulta"
        '
        'picArgumentos
        '
        Me.picArgumentos.BackColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picArgumentos.Controls.Add(Me.Frame1)
        Me.picArgumentos.Controls.Add(Me.optOrigem_001)
        Me.picArgumentos.Controls.Add(Me.optOrigem_002)
        Me.picArgumentos.Controls.Add(Me.optOrigem_000)
        Me.picArgumentos.Controls.Add(Me.mskDtEmissaoIni)
        Me.picArgumentos.Controls.Add(Me.mskNrCertidaoFin)
        Me.picArgumentos.Controls.Add(Me.mskvlCertidaoIni)
        Me.picArgumentos.Controls.Add(Me.mskvlCertidaoFin)
        Me.picArgumentos.Controls.Add(Me.mskDtEmissaoFin)
        Me.picArgumentos.Controls.Add(Me.mskNrCertidaoIni)
        Me.picArgumentos.Controls.Add(Me.mskAnoCertidao)
        Me.picArgumentos.Controls.Add(Me.mskCdPessoa)
        Me.picArgumentos.Controls.Add(Me.mskContrGlobal)
        Me.picArgumentos.Controls.Add(Me.lblNmContrGlobal)
        Me.picArgumentos.Controls.Add(Me.Label17)
        Me.picArgumentos.Controls.Add(Me.lblNmPessoa)
        Me.picArgumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picArgumentos.ForeColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.Location = New System.Drawing.Point(4, 4)
        Me.picArgumentos.Name = "picArgumentos"
        Me.picArgumentos.Size = New System.Drawing.Size(700, 330)
        Me.picArgumentos.TabIndex = 34
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_000)
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_001)
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_002)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(56, 219)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(569, 81)
        Me.Frame1.TabIndex = 46
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Agrupa Certidões"
        '
        'optAgrupaCertidoes_000
        '
        Me.optAgrupaCertidoes_000.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_000.Checked = True
        Me.optAgrupaCertidoes_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_000.Location = New System.Drawing.Point(24, 16)
        Me.optAgrupaCertidoes_000.Name = "optAgrupaCertidoes_000"
        Me.optAgrupaCertidoes_000.Size = New System.Drawing.Size(275, 18)
        Me.optAgrupaCertidoes_000.TabIndex = 12
        Me.optAgrupaCertidoes_000.TabStop = True
        Me.optAgrupaCertidoes_000.Text = "Não Agrupa (Cada Certidão Gera um Processo)"
        Me.optAgrupaCertidoes_000.UseVisualStyleBackColor = False
        '
        'optAgrupaCertidoes_001
        '
        Me.optAgrupaCertidoes_001.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_001.Location = New System.Drawing.Point(24, 34)
        Me.optAgrupaCertidoes_001.Name = "optAgrupaCertidoes_001"
        Me.optAgrupaCertidoes_001.Size = New System.Drawing.Size(499, 18)
        Me.optAgrupaCertidoes_001.TabIndex = 13
        Me.optAgrupaCertidoes_001.TabStop = True
        Me.optAgrupaCertidoes_001.Text = "Agrupa as Certidões da Mesma Pessoa e do Mesmo Cadastro em um Único Processo"
        Me.optAgrupaCertidoes_001.UseVisualStyleBackColor = False
        '
        'optAgrupaCertidoes_002
        '
        Me.optAgrupaCertidoes_002.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_002.Location = New System.Drawing.Point(24, 53)
        Me.optAgrupaCertidoes_002.Name = "optAgrupaCertidoes_002"
        Me.optAgrupaCertidoes_002.Size = New System.Drawing.Size(363, 18)
        Me.optAgrupaCertidoes_002.TabIndex = 14
        Me.optAgrupaCertidoes_002.TabStop = True
        Me.optAgrupaCertidoes_002.Text = "Agrupa as Certidões da Mesma Pessoa em um Único Processo"
        Me.optAgrupaCertidoes_002.UseVisualStyleBackColor = False
        '
        'optOrigem_001
        '
        Me.optOrigem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_001.Location = New System.Drawing.Point(280, 194)
        Me.optOrigem_001.Name = "optOrigem_001"
        Me.optOrigem_001.Size = New System.Drawing.Size(123, 18)
        Me.optOrigem_001.TabIndex = 10
        Me.optOrigem_001.TabStop = True
        Me.optOrigem_001.Text = "Certidões Digitadas"
        Me.optOrigem_001.UseVisualStyleBackColor = False
        '
        'optOrigem_002
        '
        Me.optOrigem_002.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_002.Location = New System.Drawing.Point(408, 194)
        Me.optOrigem_002.Name = "optOrigem_002"
        Me.optOrigem_002.Size = New System.Drawing.Size(75, 18)
        Me.optOrigem_002.TabIndex = 11
        Me.optOrigem_002.TabStop = True
        Me.optOrigem_002.Text = "Ambas"
        Me.optOrigem_002.UseVisualStyleBackColor = False
        '
        'optOrigem_000
        '
        Me.optOrigem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_000.Location = New System.Drawing.Point(144, 194)
        Me.optOrigem_000.Name = "optOrigem_000"
        Me.optOrigem_000.Size = New System.Drawing.Size(131, 18)
        Me.optOrigem_000.TabIndex = 9
        Me.optOrigem_000.TabStop = True
        Me.optOrigem_000.Text = "Certidões Importadas"
        Me.optOrigem_000.UseVisualStyleBackColor = False
        '
        'mskDtEmissaoIni
        '
        Me.mskDtEmissaoIni.AutoRedraw = True
        Me.mskDtEmissaoIni.Caption = "Data de Emissão:"
        Me.mskDtEmissaoIni.ConsiderNullAsZero = False
        Me.mskDtEmissaoIni.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtEmissaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissaoIni.KeyPreview = True
        Me.mskDtEmissaoIni.Location = New System.Drawing.Point(52, 76)
        Me.mskDtEmissaoIni.Mask = "DD/MM/YYYY"
        Me.mskDtEmissaoIni.Name = "mskDtEmissaoIni"
        Me.mskDtEmissaoIni.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtEmissaoIni.Size = New System.Drawing.Size(166, 20)
        Me.mskDtEmissaoIni.TabIndex = 3
        '
        'mskNrCertidaoFin
        '
        Me.mskNrCertidaoFin.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCertidaoFin.AutoRedraw = True
        Me.mskNrCertidaoFin.Caption = "até:"
        Me.mskNrCertidaoFin.ConsiderNullAsZero = False
        Me.mskNrCertidaoFin.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCertidaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCertidaoFin.HelpButton = True
        Me.mskNrCertidaoFin.KeyPreview = True
        Me.mskNrCertidaoFin.Location = New System.Drawing.Point(226, 46)
        Me.mskNrCertidaoFin.Mask = "#######"
        Me.mskNrCertidaoFin.Name = "mskNrCertidaoFin"
        Me.mskNrCertidaoFin.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskNrCertidaoFin.Size = New System.Drawing.Size(103, 20)
        Me.mskNrCertidaoFin.TabIndex = 2
        '
        'mskvlCertidaoIni
        '
        Me.mskvlCertidaoIni.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCertidaoIni.AutoRedraw = True
        Me.mskvlCertidaoIni.Caption = "Valor da Certidão:"
        Me.mskvlCertidaoIni.ConsiderNullAsZero = False
        Me.mskvlCertidaoIni.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCertidaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCertidaoIni.KeyPreview = True
        Me.mskvlCertidaoIni.Location = New System.Drawing.Point(52, 168)
        Me.mskvlCertidaoIni.Mask = "#########,00"
        Me.mskvlCertidaoIni.Name = "mskvlCertidaoIni"
        Me.mskvlCertidaoIni.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskvlCertidaoIni.Size = New System.Drawing.Size(205, 20)
        Me.mskvlCertidaoIni.TabIndex = 7
        '
        'mskvlCertidaoFin
        '
        Me.mskvlCertidaoFin.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCertidaoFin.AutoRedraw = True
        Me.mskvlCertidaoFin.Caption = "até:"
        Me.mskvlCertidaoFin.ConsiderNullAsZero = False
        Me.mskvlCertidaoFin.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCertidaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCertidaoFin.KeyPreview = True
        Me.mskvlCertidaoFin.Location = New System.Drawing.Point(264, 168)
        Me.mskvlCertidaoFin.Mask = "#########,00"
        Me.mskvlCertidaoFin.Name = "mskvlCertidaoFin"
        Me.mskvlCertidaoFin.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskvlCertidaoFin.Size = New System.Drawing.Size(141, 20)
        Me.mskvlCertidaoFin.TabIndex = 8
        '
        'mskDtEmissaoFin
        '
        Me.mskDtEmissaoFin.AutoRedraw = True
        Me.mskDtEmissaoFin.Caption = "até:"
        Me.mskDtEmissaoFin.ConsiderNullAsZero = False
        Me.mskDtEmissaoFin.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtEmissaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissaoFin.KeyPreview = True
        Me.mskDtEmissaoFin.Location = New System.Drawing.Point(226, 76)
        Me.mskDtEmissaoFin.Mask = "DD/MM/YYYY"
        Me.mskDtEmissaoFin.Name = "mskDtEmissaoFin"
        Me.mskDtEmissaoFin.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtEmissaoFin.Size = New System.Drawing.Size(103, 20)
        Me.mskDtEmissaoFin.TabIndex = 4
        '
        'mskNrCertidaoIni
        '
        Me.mskNrCertidaoIni.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCertidaoIni.AutoRedraw = True
        Me.mskNrCertidaoIni.Caption = "Número da Certidão:"
        Me.mskNrCertidaoIni.ConsiderNullAsZero = False
        Me.mskNrCertidaoIni.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCertidaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCertidaoIni.HelpButton = True
        Me.mskNrCertidaoIni.KeyPreview = True
        Me.mskNrCertidaoIni.Location = New System.Drawing.Point(36, 46)
        Me.mskNrCertidaoIni.Mask = "#######"
        Me.mskNrCertidaoIni.Name = "mskNrCertidaoIni"
        Me.mskNrCertidaoIni.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskNrCertidaoIni.Size = New System.Drawing.Size(183, 20)
        Me.mskNrCertidaoIni.TabIndex = 1
        '
        'mskAnoCertidao
        '
        Me.mskAnoCertidao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskAnoCertidao.AutoRedraw = True
        Me.mskAnoCertidao.Caption = "Ano da Certidão:"
        Me.mskAnoCertidao.ConsiderNullAsZero = False
        Me.mskAnoCertidao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAnoCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoCertidao.KeyPreview = True
        Me.mskAnoCertidao.Location = New System.Drawing.Point(56, 16)
        Me.mskAnoCertidao.Mask = "####"
        Me.mskAnoCertidao.Name = "mskAnoCertidao"
        Me.mskAnoCertidao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskAnoCertidao.Size = New System.Drawing.Size(124, 20)
        Me.mskAnoCertidao.TabIndex = 0
        '
        'mskCdPessoa
        '
        Me.mskCdPessoa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdPessoa.AutoRedraw = True
        Me.mskCdPessoa.Caption = "Pessoa:"
        Me.mskCdPessoa.ConsiderNullAsZero = False
        Me.mskCdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdPessoa.HelpButton = True
        Me.mskCdPessoa.KeyPreview = True
        Me.mskCdPessoa.Location = New System.Drawing.Point(96, 106)
        Me.mskCdPessoa.Mask = "##############"
        Me.mskCdPessoa.Name = "mskCdPessoa"
        Me.mskCdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdPessoa.Size = New System.Drawing.Size(181, 20)
        Me.mskCdPessoa.TabIndex = 5
        '
        'mskContrGlobal
        '
        Me.mskContrGlobal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskContrGlobal.AutoRedraw = True
        Me.mskContrGlobal.Caption = "Contribuinte Global:"
        Me.mskContrGlobal.ConsiderNullAsZero = False
        Me.mskContrGlobal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskContrGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContrGlobal.HelpButton = True
        Me.mskContrGlobal.KeyPreview = True
        Me.mskContrGlobal.Location = New System.Drawing.Point(44, 136)
        Me.mskContrGlobal.Mask = "###############"
        Me.mskContrGlobal.Name = "mskContrGlobal"
        Me.mskContrGlobal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskContrGlobal.Size = New System.Drawing.Size(233, 20)
        Me.mskContrGlobal.TabIndex = 6
        '
        'lblNmContrGlobal
        '
        Me.lblNmContrGlobal.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNmContrGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmContrGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmContrGlobal.Location = New System.Drawing.Point(284, 140)
        Me.lblNmContrGlobal.Name = "lblNmContrGlobal"
        Me.lblNmContrGlobal.Size = New System.Drawing.Size(321, 13)
        Me.lblNmContrGlobal.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(40, 194)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Origem:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNmPessoa
        '
        Me.lblNmPessoa.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmPessoa.Location = New System.Drawing.Point(282, 109)
        Me.lblNmPessoa.Name = "lblNmPessoa"
        Me.lblNmPessoa.Size = New System.Drawing.Size(361, 13)
        Me.lblNmPessoa.TabIndex = 35
        '
        'PicTabs_TabPage1
        '
        Me.PicTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.PicTabs_TabPage1.Controls.Add(Me.picCertidoes)
        Me.PicTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.PicTabs_TabPage1.Name = "PicTabs_TabPage1"
        Me.PicTabs_TabPage1.Size = New System.Drawing.Size(712, 338)
        Me.PicTabs_TabPage1.TabIndex = 1
        Me.PicTabs_TabPage1.Text = "Certidões Selecionadas"
        '
        'picCertidoes
        '
        Me.picCertidoes.BackColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picCertidoes.Controls.Add(Me.cmdMarcaDesmarca)
        Me.picCertidoes.Controls.Add(Me.trgCertidao)
        Me.picCertidoes.Controls.Add(Me.lblAgrupamento_000)
        Me.picCertidoes.Controls.Add(Me.Label1)
        Me.picCertidoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCertidoes.ForeColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.Location = New System.Drawing.Point(4, 4)
        Me.picCertidoes.Name = "picCertidoes"
        Me.picCertidoes.Size = New System.Drawing.Size(700, 330)
        Me.picCertidoes.TabIndex = 37
        '
        'cmdMarcaDesmarca
        '
        Me.cmdMarcaDesmarca.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMarcaDesmarca.CausesValidation = False
        Me.cmdMarcaDesmarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMarcaDesmarca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarcaDesmarca.Location = New System.Drawing.Point(20, 288)
        Me.cmdMarcaDesmarca.Name = "cmdMarcaDesmarca"
        Me.cmdMarcaDesmarca.Size = New System.Drawing.Size(660, 21)
        Me.cmdMarcaDesmarca.TabIndex = 19
        Me.cmdMarcaDesmarca.Tag = "cmdSair"
        Me.cmdMarcaDesmarca.Text = "Marcar/Desmarcar &Todas as Certidões"
        Me.cmdMarcaDesmarca.UseVisualStyleBackColor = False
        '
        'trgCertidao
        '
        Me.trgCertidao.AutoRedraw = True
        Me.trgCertidao.Editable = True
        Me.trgCertidao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCertidao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgCertidao.KeyPreview = True
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "X"
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.Length = 3
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "-1"
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListCycle = True
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn2.Header = "Ano"
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 6
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn3.Header = "Nº Certidão"
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 16
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn4.Header = "Dt. Certidão"
        SuGridColumn4.Length = 9
        SuGridColumn4.Mask = "DD/MM/YYYY"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 11
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn5.Header = "Nr. Cadastro"
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 18
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn6.Header = "Cód. Pessoa"
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn7.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn7.Header = "Nome Pessoa"
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 40
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn8.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn8.Header = "Valor Original"
        SuGridColumn8.Mask = "###,###,##0.00"
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 14
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn9.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn9.Header = "Valor Corrigido"
        SuGridColumn9.Mask = "###,###,##0.00"
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn8)
        SuGridLayout1.Columns.Add(SuGridColumn9)
        Me.trgCertidao.Layouts.Add(SuGridLayout1)
        Me.trgCertidao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgCertidao.Location = New System.Drawing.Point(20, 32)
        Me.trgCertidao.Name = "trgCertidao"
        Me.trgCertidao.RemoveEmptyRowOnExit = True
        Me.trgCertidao.Size = New System.Drawing.Size(660, 250)
        Me.trgCertidao.TabIndex = 1
        '
        'lblAgrupamento_000
        '
        Me.lblAgrupamento_000.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAgrupamento_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgrupamento_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAgrupamento_000.Location = New System.Drawing.Point(90, 8)
        Me.lblAgrupamento_000.Name = "lblAgrupamento_000"
        Me.lblAgrupamento_000.Size = New System.Drawing.Size(489, 13)
        Me.lblAgrupamento_000.TabIndex = 48
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Agrupamento:"
        '
        'PicTabs_TabPage2
        '
        Me.PicTabs_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.PicTabs_TabPage2.Controls.Add(Me.picGeracao)
        Me.PicTabs_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicTabs_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.PicTabs_TabPage2.Name = "PicTabs_TabPage2"
        Me.PicTabs_TabPage2.Size = New System.Drawing.Size(712, 338)
        Me.PicTabs_TabPage2.TabIndex = 2
        Me.PicTabs_TabPage2.Text = "Geração de Processos"
        '
        'picGeracao
        '
        Me.picGeracao.BackColor = System.Drawing.SystemColors.Control
        Me.picGeracao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picGeracao.Controls.Add(Me.prgBarra)
        Me.picGeracao.Controls.Add(Me.cmdGrava)
        Me.picGeracao.Controls.Add(Me.cmbInNatureza)
        Me.picGeracao.Controls.Add(Me.cmbTipoProcedimento)
        Me.picGeracao.Controls.Add(Me.mskAssunto)
        Me.picGeracao.Controls.Add(Me.mskTipoAcao)
        Me.picGeracao.Controls.Add(Me.mskArea)
        Me.picGeracao.Controls.Add(Me.mskdsObservacao)
        Me.picGeracao.Controls.Add(Me.trgPessoaOutras)
        Me.picGeracao.Controls.Add(Me.mskcdOrgao)
        Me.picGeracao.Controls.Add(Me.lblOrgao)
        Me.picGeracao.Controls.Add(Me.Label11)
        Me.picGeracao.Controls.Add(Me.lblAgrupamento_001)
        Me.picGeracao.Controls.Add(Me.Label6)
        Me.picGeracao.Controls.Add(Me.lblTipoAcao)
        Me.picGeracao.Controls.Add(Me.lblArea)
        Me.picGeracao.Controls.Add(Me.lblAssunto)
        Me.picGeracao.Controls.Add(Me.Label16)
        Me.picGeracao.Controls.Add(Me.Label19)
        Me.picGeracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picGeracao.ForeColor = System.Drawing.SystemColors.Control
        Me.picGeracao.Location = New System.Drawing.Point(4, 4)
        Me.picGeracao.Name = "picGeracao"
        Me.picGeracao.Size = New System.Drawing.Size(700, 330)
        Me.picGeracao.TabIndex = 0
        '
        'prgBarra
        '
        Me.prgBarra.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.prgBarra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prgBarra.Location = New System.Drawing.Point(97, 302)
        Me.prgBarra.Name = "prgBarra"
        Me.prgBarra.Size = New System.Drawing.Size(520, 25)
        Me.prgBarra.TabIndex = 45
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(227, 277)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(281, 21)
        Me.cmdGrava.TabIndex = 30
        Me.cmdGrava.Tag = "cmdSair"
        Me.cmdGrava.Text = "&Gera Processos para as Certidões Selecionadas"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(100, 113)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(121, 21)
        Me.cmbInNatureza.TabIndex = 26
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(100, 141)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoProcedimento.TabIndex = 27
        '
        'mskAssunto
        '
        Me.mskAssunto.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskAssunto.AutoRedraw = True
        Me.mskAssunto.Caption = "Assunto:"
        Me.mskAssunto.ConsiderNullAsZero = False
        Me.mskAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAssunto.HelpButton = True
        Me.mskAssunto.KeyPreview = True
        Me.mskAssunto.Location = New System.Drawing.Point(44, 52)
        Me.mskAssunto.Mask = "###"
        Me.mskAssunto.Name = "mskAssunto"
        Me.mskAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskAssunto.Size = New System.Drawing.Size(101, 20)
        Me.mskAssunto.TabIndex = 24
        '
        'mskTipoAcao
        '
        Me.mskTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTipoAcao.AutoRedraw = True
        Me.mskTipoAcao.Caption = "Tipo de Ação:"
        Me.mskTipoAcao.ConsiderNullAsZero = False
        Me.mskTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTipoAcao.HelpButton = True
        Me.mskTipoAcao.KeyPreview = True
        Me.mskTipoAcao.Location = New System.Drawing.Point(20, 28)
        Me.mskTipoAcao.Mask = "###"
        Me.mskTipoAcao.Name = "mskTipoAcao"
        Me.mskTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskTipoAcao.Size = New System.Drawing.Size(125, 20)
        Me.mskTipoAcao.TabIndex = 23
        '
        'mskArea
        '
        Me.mskArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskArea.AutoRedraw = True
        Me.mskArea.Caption = "Área:"
        Me.mskArea.ConsiderNullAsZero = False
        Me.mskArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskArea.HelpButton = True
        Me.mskArea.KeyPreview = True
        Me.mskArea.Location = New System.Drawing.Point(60, 4)
        Me.mskArea.Mask = "###"
        Me.mskArea.Name = "mskArea"
        Me.mskArea.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskArea.Size = New System.Drawing.Size(85, 20)
        Me.mskArea.TabIndex = 22
        '
        'mskdsObservacao
        '
        Me.mskdsObservacao.AutoRedraw = True
        Me.mskdsObservacao.Caption = "Observação:"
        Me.mskdsObservacao.ConsiderNullAsZero = False
        Me.mskdsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsObservacao.KeyPreview = True
        Me.mskdsObservacao.Location = New System.Drawing.Point(260, 112)
        Me.mskdsObservacao.MaxLength = 4000
        Me.mskdsObservacao.MultiLine = True
        Me.mskdsObservacao.Name = "mskdsObservacao"
        Me.mskdsObservacao.Size = New System.Drawing.Size(409, 63)
        Me.mskdsObservacao.TabIndex = 28
        '
        'trgPessoaOutras
        '
        Me.trgPessoaOutras.AutoRedraw = True
        Me.trgPessoaOutras.Editable = True
        Me.trgPessoaOutras.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPessoaOutras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPessoaOutras.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgPessoaOutras.KeyPreview = True
        SuGridColumn10.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn10.Editable = True
        SuGridColumn10.Header = "Código"
        SuGridColumn10.HelpButton = True
        SuGridColumn10.LeaveIfEmpty = True
        SuGridColumn10.LeaveIfZero = True
        SuGridColumn10.Length = 7
        SuGridColumn10.Mask = "##############"
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 8
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn11.Header = "Nome da Pessoa"
        SuGridColumn11.Length = 30
        SuGridColumn11.Mask = "&&&&&"
        SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 30
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn12.Editable = True
        SuGridColumn12.Header = "Tipo de Pessoa"
        SuGridColumn12.Length = 22
        SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.Width = 22
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.Editable = True
        SuGridColumn13.Header = "Principal"
        SuGridColumn13.Length = 1
        SuGridColumn13.Mask = "&&&&&"
        SuGridColumn13.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem3.Data = "Sim"
        SuGridVListItem3.Text = ""
        SuGridVListItem4.Data = "Não"
        SuGridVListItem4.Text = ""
        SuGridColumn13.VList.Add(SuGridVListItem3)
        SuGridColumn13.VList.Add(SuGridVListItem4)
        SuGridColumn13.VListDefault = 1
        SuGridColumn13.VListStyle = 1
        SuGridColumn13.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn13.Width = 9
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn14.Header = "CPF/CNPJ"
        SuGridColumn14.Length = 15
        SuGridColumn14.Mask = "&&&&&"
        SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn15.Header = "Nasc./Abertura"
        SuGridColumn15.Mask = "DD/MM/YYYY"
        SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 13
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn16.Header = "E-mail"
        SuGridColumn16.Mask = "&&&&&"
        SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem5.Data = "0"
        SuGridVListItem5.Picture = CType(resources.GetObject("SuGridVListItem5.Picture"), System.Drawing.Image)
        SuGridVListItem5.Text = ""
        SuGridVListItem6.Data = "1"
        SuGridVListItem6.Picture = CType(resources.GetObject("SuGridVListItem6.Picture"), System.Drawing.Image)
        SuGridVListItem6.Text = ""
        SuGridColumn16.VList.Add(SuGridVListItem5)
        SuGridColumn16.VList.Add(SuGridVListItem6)
        SuGridColumn16.VListDefault = 1
        SuGridColumn16.VListStyle = 16
        SuGridColumn16.VListTranslate = True
        SuGridColumn16.Width = 3
        SuGridColumn16.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn10)
        SuGridLayout2.Columns.Add(SuGridColumn11)
        SuGridLayout2.Columns.Add(SuGridColumn12)
        SuGridLayout2.Columns.Add(SuGridColumn13)
        SuGridLayout2.Columns.Add(SuGridColumn14)
        SuGridLayout2.Columns.Add(SuGridColumn15)
        SuGridLayout2.Columns.Add(SuGridColumn16)
        Me.trgPessoaOutras.Layouts.Add(SuGridLayout2)
        Me.trgPessoaOutras.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgPessoaOutras.Location = New System.Drawing.Point(24, 183)
        Me.trgPessoaOutras.Name = "trgPessoaOutras"
        Me.trgPessoaOutras.RemoveEmptyRowOnExit = True
        Me.trgPessoaOutras.Size = New System.Drawing.Size(646, 70)
        Me.trgPessoaOutras.TabIndex = 29
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdOrgao.AutoRedraw = True
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(56, 88)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 25
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(152, 89)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 51
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(24, 169)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 13)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Outras Pessoas:"
        '
        'lblAgrupamento_001
        '
        Me.lblAgrupamento_001.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAgrupamento_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgrupamento_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAgrupamento_001.Location = New System.Drawing.Point(96, 259)
        Me.lblAgrupamento_001.Name = "lblAgrupamento_001"
        Me.lblAgrupamento_001.Size = New System.Drawing.Size(553, 13)
        Me.lblAgrupamento_001.TabIndex = 50
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(20, 259)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 17)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Agrupamento:"
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(152, 30)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 43
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(152, 7)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 42
        '
        'lblAssunto
        '
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(152, 52)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(513, 29)
        Me.lblAssunto.TabIndex = 41
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(25, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 17)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Natureza:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(3, 144)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 17)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Procedimento:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "L"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(732, 39)
        Me.sbbButtonBar.TabIndex = 44
        '
        'frmGeracaoProcLote
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(732, 425)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.PicTabs)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(158, 143)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGeracaoProcLote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Geração de Processos em Lote"
        CType(Me.PicTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicTabs.ResumeLayout(False)
        Me.PicTabs_TabPage0.ResumeLayout(False)
        CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picArgumentos.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.mskDtEmissaoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCertidaoFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCertidaoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCertidaoFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtEmissaoFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCertidaoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAnoCertidao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicTabs_TabPage1.ResumeLayout(False)
        CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCertidoes.ResumeLayout(False)
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicTabs_TabPage2.ResumeLayout(False)
        CType(Me.picGeracao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picGeracao.ResumeLayout(False)
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
