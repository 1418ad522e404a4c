<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmExcCertidoesLote
#Region "Windows Form Designer generated code (do not modify)"
    Inherits PrilaLio.SUForm

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é necessário pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    Public optOrigem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents picTabs As PrilaLio.SUTab
    Public WithEvents picTabs_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picArgumentos As PrilaLio.SUPictureBox
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public WithEvents optOrigem_000 As PrilaLio.SUOptionButton
    Public WithEvents optOrigem_001 As PrilaLio.SUOptionButton
    Public WithEvents optOrigem_002 As PrilaLio.SUOptionButton
    Public WithEvents mskNrCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskAnoCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskNrCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents mskdtCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents mskCdPessoa As PrilaLio.BravoVex
    Public WithEvents mskvlCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskvlCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents mskContrGlobal As PrilaLio.BravoVex
    Public WithEvents mskAnoCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents SSPanel2 As PrilaLio.SUPictureBox
    Public WithEvents optComProcesso As PrilaLio.SUOptionButton
    Public WithEvents optSemProcesso As PrilaLio.SUOptionButton
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label22 As PrilaLio.SULabel
    Public WithEvents lblNmPessoa As PrilaLio.SULabel
    Public WithEvents lblNmContrGlobal As PrilaLio.SULabel
    Public WithEvents picTabs_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picCertidoes As PrilaLio.SUPictureBox
    Public WithEvents cmdMarcaDesmarca As PrilaLio.SUCommandButton
    Public WithEvents cmdExclui As PrilaLio.SUCommandButton
    Public WithEvents trgCertidao As PrilaLio.SUGrid
    Public trgCertidao_L01 As PrilaLio.SUGridLayout
    Public trgCertidao_L01C01 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgCertidao_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgCertidao_L01C02 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C03 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C04 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C05 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C06 As PrilaLio.SUGridColumn

    Public WithEvents prgBarra As PrilaLio.SUProgressBar
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.optOrigem = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optOrigem_000, Me.optOrigem_001, Me.optOrigem_002})
        Me.ObjectIsInitializing = False
    End Sub

    'O Form substitui o método Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido pelo Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim trgCertidao_L01 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim trgCertidao_L01C01 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim trgCertidao_L01C01V01 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExcCertidoesLote))
        Dim trgCertidao_L01C01V02 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim trgCertidao_L01C02 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim trgCertidao_L01C03 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim trgCertidao_L01C04 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim trgCertidao_L01C05 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim trgCertidao_L01C06 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim sbbButtonBar_B01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.picTabs = New PrilaLio.SUTab()
        Me.picTabs_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picArgumentos = New PrilaLio.SUPictureBox()
        Me.SSPanel1 = New PrilaLio.SUPictureBox()
        Me.optOrigem_000 = New PrilaLio.SUOptionButton()
        Me.optOrigem_001 = New PrilaLio.SUOptionButton()
        Me.optOrigem_002 = New PrilaLio.SUOptionButton()
        Me.mskNrCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskAnoCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskNrCertidaoFinal = New PrilaLio.BravoVex()
        Me.mskdtCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskdtCertidaoFinal = New PrilaLio.BravoVex()
        Me.mskCdPessoa = New PrilaLio.BravoVex()
        Me.mskvlCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskvlCertidaoFinal = New PrilaLio.BravoVex()
        Me.mskContrGlobal = New PrilaLio.BravoVex()
        Me.mskAnoCertidaoFinal = New PrilaLio.BravoVex()
        Me.SSPanel2 = New PrilaLio.SUPictureBox()
        Me.optComProcesso = New PrilaLio.SUOptionButton()
        Me.optSemProcesso = New PrilaLio.SUOptionButton()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.lblNmPessoa = New PrilaLio.SULabel()
        Me.lblNmContrGlobal = New PrilaLio.SULabel()
        Me.picTabs_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picCertidoes = New PrilaLio.SUPictureBox()
        Me.cmdMarcaDesmarca = New PrilaLio.SUCommandButton()
        Me.cmdExclui = New PrilaLio.SUCommandButton()
        Me.trgCertidao = New PrilaLio.SUGrid()
        Me.prgBarra = New PrilaLio.SUProgressBar()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs.SuspendLayout()
        Me.picTabs_TabPage0.SuspendLayout()
        CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picArgumentos.SuspendLayout()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.mskNrCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAnoCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAnoCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel2.SuspendLayout()
        Me.picTabs_TabPage1.SuspendLayout()
        CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCertidoes.SuspendLayout()
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTabs
        '
        Me.picTabs.Controls.Add(Me.picTabs_TabPage0)
        Me.picTabs.Controls.Add(Me.picTabs_TabPage1)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.picTabs.Location = New System.Drawing.Point(4, 43)
        Me.picTabs.Multiline = True
        Me.picTabs.Name = "picTabs"
        Me.picTabs.SelectedIndex = 0
        Me.picTabs.ShowToolTips = True
        Me.picTabs.Size = New System.Drawing.Size(612, 321)
        Me.picTabs.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picTabs.Tab = CType(0, Short)
        Me.picTabs.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picTabs.TabIndex = 1
        Me.picTabs.TabMaxWidth = 0.0!
        '
        'picTabs_TabPage0
        '
        Me.picTabs_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage0.Controls.Add(Me.picArgumentos)
        Me.picTabs_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage0.Name = "picTabs_TabPage0"
        Me.picTabs_TabPage0.Size = New System.Drawing.Size(604, 293)
        Me.picTabs_TabPage0.TabIndex = 0
        Me.picTabs_TabPage0.Text = "Argumentos de Consulta"
        '
        'picArgumentos
        '
        Me.picArgumentos.BackColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picArgumentos.Controls.Add(Me.SSPanel1)
        Me.picArgumentos.Controls.Add(Me.mskNrCertidaoInicial)
        Me.picArgumentos.Controls.Add(Me.mskAnoCertidaoInicial)
        Me.picArgumentos.Controls.Add(Me.mskNrCertidaoFinal)
        Me.picArgumentos.Controls.Add(Me.mskdtCertidaoInicial)
        Me.picArgumentos.Controls.Add(Me.mskdtCertidaoFinal)
        Me.picArgumentos.Controls.Add(Me.mskCdPessoa)
        Me.picArgumentos.Controls.Add(Me.mskvlCertidaoInicial)
        Me.picArgumentos.Controls.Add(Me.mskvlCertidaoFinal)
        Me.picArgumentos.Controls.Add(Me.mskContrGlobal)
        Me.picArgumentos.Controls.Add(Me.mskAnoCertidaoFinal)
        Me.picArgumentos.Controls.Add(Me.SSPanel2)
        Me.picArgumentos.Controls.Add(Me.Label7)
        Me.picArgumentos.Controls.Add(Me.Label22)
        Me.picArgumentos.Controls.Add(Me.lblNmPessoa)
        Me.picArgumentos.Controls.Add(Me.lblNmContrGlobal)
        Me.picArgumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picArgumentos.ForeColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.Location = New System.Drawing.Point(4, 4)
        Me.picArgumentos.Name = "picArgumentos"
        Me.picArgumentos.Size = New System.Drawing.Size(593, 289)
        Me.picArgumentos.TabIndex = 0
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6None
        Me.SSPanel1.Controls.Add(Me.optOrigem_000)
        Me.SSPanel1.Controls.Add(Me.optOrigem_001)
        Me.SSPanel1.Controls.Add(Me.optOrigem_002)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(148, 157)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(329, 17)
        Me.SSPanel1.TabIndex = 10
        '
        'optOrigem_000
        '
        Me.optOrigem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_000.Location = New System.Drawing.Point(0, 0)
        Me.optOrigem_000.Name = "optOrigem_000"
        Me.optOrigem_000.Size = New System.Drawing.Size(123, 18)
        Me.optOrigem_000.TabIndex = 0
        Me.optOrigem_000.TabStop = True
        Me.optOrigem_000.Text = "Certidões Digitadas"
        Me.optOrigem_000.UseVisualStyleBackColor = False
        '
        'optOrigem_001
        '
        Me.optOrigem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_001.Location = New System.Drawing.Point(128, 0)
        Me.optOrigem_001.Name = "optOrigem_001"
        Me.optOrigem_001.Size = New System.Drawing.Size(131, 18)
        Me.optOrigem_001.TabIndex = 1
        Me.optOrigem_001.TabStop = True
        Me.optOrigem_001.Text = "Certidões Importadas"
        Me.optOrigem_001.UseVisualStyleBackColor = False
        '
        'optOrigem_002
        '
        Me.optOrigem_002.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_002.Checked = True
        Me.optOrigem_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_002.Location = New System.Drawing.Point(263, 0)
        Me.optOrigem_002.Name = "optOrigem_002"
        Me.optOrigem_002.Size = New System.Drawing.Size(75, 18)
        Me.optOrigem_002.TabIndex = 2
        Me.optOrigem_002.TabStop = True
        Me.optOrigem_002.Text = "Ambas"
        Me.optOrigem_002.UseVisualStyleBackColor = False
        '
        'mskNrCertidaoInicial
        '
        Me.mskNrCertidaoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCertidaoInicial.AutoRedraw = True
        Me.mskNrCertidaoInicial.Caption = "Número da Certidão Inicial:"
        Me.mskNrCertidaoInicial.ConsiderNullAsZero = False
        Me.mskNrCertidaoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCertidaoInicial.HelpButton = True
        Me.mskNrCertidaoInicial.KeyPreview = True
        Me.mskNrCertidaoInicial.Location = New System.Drawing.Point(12, 56)
        Me.mskNrCertidaoInicial.Mask = "#######"
        Me.mskNrCertidaoInicial.Name = "mskNrCertidaoInicial"
        Me.mskNrCertidaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskNrCertidaoInicial.Size = New System.Drawing.Size(211, 20)
        Me.mskNrCertidaoInicial.TabIndex = 2
        '
        'mskAnoCertidaoInicial
        '
        Me.mskAnoCertidaoInicial.AutoRedraw = True
        Me.mskAnoCertidaoInicial.Caption = "Ano:"
        Me.mskAnoCertidaoInicial.ConsiderNullAsZero = False
        Me.mskAnoCertidaoInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskAnoCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoCertidaoInicial.KeyPreview = True
        Me.mskAnoCertidaoInicial.Location = New System.Drawing.Point(116, 32)
        Me.mskAnoCertidaoInicial.Mask = "YYYY"
        Me.mskAnoCertidaoInicial.Name = "mskAnoCertidaoInicial"
        Me.mskAnoCertidaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskAnoCertidaoInicial.Size = New System.Drawing.Size(67, 20)
        Me.mskAnoCertidaoInicial.TabIndex = 0
        '
        'mskNrCertidaoFinal
        '
        Me.mskNrCertidaoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCertidaoFinal.AutoRedraw = True
        Me.mskNrCertidaoFinal.Caption = "Até:"
        Me.mskNrCertidaoFinal.ConsiderNullAsZero = False
        Me.mskNrCertidaoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCertidaoFinal.HelpButton = True
        Me.mskNrCertidaoFinal.KeyPreview = True
        Me.mskNrCertidaoFinal.Location = New System.Drawing.Point(230, 56)
        Me.mskNrCertidaoFinal.Mask = "#######"
        Me.mskNrCertidaoFinal.Name = "mskNrCertidaoFinal"
        Me.mskNrCertidaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskNrCertidaoFinal.Size = New System.Drawing.Size(103, 20)
        Me.mskNrCertidaoFinal.TabIndex = 3
        '
        'mskdtCertidaoInicial
        '
        Me.mskdtCertidaoInicial.AutoRedraw = True
        Me.mskdtCertidaoInicial.Caption = "Data de Emissão:"
        Me.mskdtCertidaoInicial.ConsiderNullAsZero = False
        Me.mskdtCertidaoInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtCertidaoInicial.KeyPreview = True
        Me.mskdtCertidaoInicial.Location = New System.Drawing.Point(56, 80)
        Me.mskdtCertidaoInicial.Mask = "DD/MM/YYYY"
        Me.mskdtCertidaoInicial.Name = "mskdtCertidaoInicial"
        Me.mskdtCertidaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtCertidaoInicial.Size = New System.Drawing.Size(167, 20)
        Me.mskdtCertidaoInicial.TabIndex = 4
        '
        'mskdtCertidaoFinal
        '
        Me.mskdtCertidaoFinal.AutoRedraw = True
        Me.mskdtCertidaoFinal.Caption = "Até:"
        Me.mskdtCertidaoFinal.ConsiderNullAsZero = False
        Me.mskdtCertidaoFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtCertidaoFinal.KeyPreview = True
        Me.mskdtCertidaoFinal.Location = New System.Drawing.Point(230, 80)
        Me.mskdtCertidaoFinal.Mask = "DD/MM/YYYY"
        Me.mskdtCertidaoFinal.Name = "mskdtCertidaoFinal"
        Me.mskdtCertidaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtCertidaoFinal.Size = New System.Drawing.Size(104, 20)
        Me.mskdtCertidaoFinal.TabIndex = 5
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
        Me.mskCdPessoa.Location = New System.Drawing.Point(100, 104)
        Me.mskCdPessoa.Mask = "##############"
        Me.mskCdPessoa.Name = "mskCdPessoa"
        Me.mskCdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdPessoa.Size = New System.Drawing.Size(193, 20)
        Me.mskCdPessoa.TabIndex = 6
        '
        'mskvlCertidaoInicial
        '
        Me.mskvlCertidaoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCertidaoInicial.AutoRedraw = True
        Me.mskvlCertidaoInicial.Caption = "Valor da Certidão:"
        Me.mskvlCertidaoInicial.ConsiderNullAsZero = False
        Me.mskvlCertidaoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCertidaoInicial.KeyPreview = True
        Me.mskvlCertidaoInicial.Location = New System.Drawing.Point(56, 178)
        Me.mskvlCertidaoInicial.Mask = "#########,00"
        Me.mskvlCertidaoInicial.Name = "mskvlCertidaoInicial"
        Me.mskvlCertidaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskvlCertidaoInicial.Size = New System.Drawing.Size(177, 20)
        Me.mskvlCertidaoInicial.TabIndex = 11
        '
        'mskvlCertidaoFinal
        '
        Me.mskvlCertidaoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCertidaoFinal.AutoRedraw = True
        Me.mskvlCertidaoFinal.Caption = "Até:"
        Me.mskvlCertidaoFinal.ConsiderNullAsZero = False
        Me.mskvlCertidaoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCertidaoFinal.KeyPreview = True
        Me.mskvlCertidaoFinal.Location = New System.Drawing.Point(248, 178)
        Me.mskvlCertidaoFinal.Mask = "#########,00"
        Me.mskvlCertidaoFinal.Name = "mskvlCertidaoFinal"
        Me.mskvlCertidaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskvlCertidaoFinal.Size = New System.Drawing.Size(113, 20)
        Me.mskvlCertidaoFinal.TabIndex = 12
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
        Me.mskContrGlobal.Location = New System.Drawing.Point(48, 129)
        Me.mskContrGlobal.Mask = "###############"
        Me.mskContrGlobal.Name = "mskContrGlobal"
        Me.mskContrGlobal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskContrGlobal.Size = New System.Drawing.Size(245, 20)
        Me.mskContrGlobal.TabIndex = 8
        '
        'mskAnoCertidaoFinal
        '
        Me.mskAnoCertidaoFinal.AutoRedraw = True
        Me.mskAnoCertidaoFinal.Caption = "Até:"
        Me.mskAnoCertidaoFinal.ConsiderNullAsZero = False
        Me.mskAnoCertidaoFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskAnoCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoCertidaoFinal.KeyPreview = True
        Me.mskAnoCertidaoFinal.Location = New System.Drawing.Point(230, 32)
        Me.mskAnoCertidaoFinal.Mask = "YYYY"
        Me.mskAnoCertidaoFinal.Name = "mskAnoCertidaoFinal"
        Me.mskAnoCertidaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskAnoCertidaoFinal.Size = New System.Drawing.Size(64, 20)
        Me.mskAnoCertidaoFinal.TabIndex = 1
        '
        'SSPanel2
        '
        Me.SSPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6None
        Me.SSPanel2.Controls.Add(Me.optComProcesso)
        Me.SSPanel2.Controls.Add(Me.optSemProcesso)
        Me.SSPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.Location = New System.Drawing.Point(148, 201)
        Me.SSPanel2.Name = "SSPanel2"
        Me.SSPanel2.Size = New System.Drawing.Size(368, 41)
        Me.SSPanel2.TabIndex = 14
        '
        'optComProcesso
        '
        Me.optComProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.optComProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optComProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optComProcesso.Location = New System.Drawing.Point(0, 24)
        Me.optComProcesso.Name = "optComProcesso"
        Me.optComProcesso.Size = New System.Drawing.Size(339, 18)
        Me.optComProcesso.TabIndex = 2
        Me.optComProcesso.TabStop = True
        Me.optComProcesso.Text = "Somente Certidões com Processo (Não Ajuizados/Não Enviados)"
        Me.optComProcesso.UseVisualStyleBackColor = False
        '
        'optSemProcesso
        '
        Me.optSemProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.optSemProcesso.Checked = True
        Me.optSemProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSemProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSemProcesso.Location = New System.Drawing.Point(0, 5)
        Me.optSemProcesso.Name = "optSemProcesso"
        Me.optSemProcesso.Size = New System.Drawing.Size(195, 18)
        Me.optSemProcesso.TabIndex = 0
        Me.optSemProcesso.TabStop = True
        Me.optSemProcesso.Text = "Somente Certidões sem Processo"
        Me.optSemProcesso.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(62, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Selecionar:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(104, 156)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Origem:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNmPessoa
        '
        Me.lblNmPessoa.BackColor = System.Drawing.SystemColors.Control
        Me.lblNmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmPessoa.Location = New System.Drawing.Point(306, 108)
        Me.lblNmPessoa.Name = "lblNmPessoa"
        Me.lblNmPessoa.Size = New System.Drawing.Size(282, 13)
        Me.lblNmPessoa.TabIndex = 7
        '
        'lblNmContrGlobal
        '
        Me.lblNmContrGlobal.BackColor = System.Drawing.SystemColors.Control
        Me.lblNmContrGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmContrGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmContrGlobal.Location = New System.Drawing.Point(306, 132)
        Me.lblNmContrGlobal.Name = "lblNmContrGlobal"
        Me.lblNmContrGlobal.Size = New System.Drawing.Size(281, 13)
        Me.lblNmContrGlobal.TabIndex = 10
        '
        'picTabs_TabPage1
        '
        Me.picTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage1.Controls.Add(Me.picCertidoes)
        Me.picTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage1.Name = "picTabs_TabPage1"
        Me.picTabs_TabPage1.Size = New System.Drawing.Size(604, 293)
        Me.picTabs_TabPage1.TabIndex = 1
        Me.picTabs_TabPage1.Text = "Certidões Selecionadas"
        '
        'picCertidoes
        '
        Me.picCertidoes.BackColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picCertidoes.Controls.Add(Me.cmdMarcaDesmarca)
        Me.picCertidoes.Controls.Add(Me.cmdExclui)
        Me.picCertidoes.Controls.Add(Me.trgCertidao)
        Me.picCertidoes.Controls.Add(Me.prgBarra)
        Me.picCertidoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCertidoes.ForeColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.Location = New System.Drawing.Point(4, 4)
        Me.picCertidoes.Name = "picCertidoes"
        Me.picCertidoes.Size = New System.Drawing.Size(593, 289)
        Me.picCertidoes.TabIndex = 24
        '
        'cmdMarcaDesmarca
        '
        Me.cmdMarcaDesmarca.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMarcaDesmarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMarcaDesmarca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarcaDesmarca.Location = New System.Drawing.Point(8, 208)
        Me.cmdMarcaDesmarca.Name = "cmdMarcaDesmarca"
        Me.cmdMarcaDesmarca.Size = New System.Drawing.Size(583, 21)
        Me.cmdMarcaDesmarca.TabIndex = 26
        Me.cmdMarcaDesmarca.Text = "Selecionar todas as Certidões"
        Me.cmdMarcaDesmarca.UseVisualStyleBackColor = False
        '
        'cmdExclui
        '
        Me.cmdExclui.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExclui.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExclui.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExclui.Location = New System.Drawing.Point(8, 232)
        Me.cmdExclui.Name = "cmdExclui"
        Me.cmdExclui.Size = New System.Drawing.Size(583, 21)
        Me.cmdExclui.TabIndex = 27
        Me.cmdExclui.Text = "&Excluir Certidões Marcadas"
        Me.cmdExclui.UseVisualStyleBackColor = False
        '
        'trgCertidao
        '
        Me.trgCertidao.AutoRedraw = True
        Me.trgCertidao.Editable = True
        Me.trgCertidao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCertidao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgCertidao.KeyPreview = True
        trgCertidao_L01C01.Editable = True
        trgCertidao_L01C01.Header = "X"
        trgCertidao_L01C01.LeaveIfEmpty = True
        trgCertidao_L01C01.Length = 3
        trgCertidao_L01C01.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C01V01.Data = "0"
        trgCertidao_L01C01V01.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        trgCertidao_L01C01V01.Text = ""
        trgCertidao_L01C01V02.Data = "-1"
        trgCertidao_L01C01V02.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        trgCertidao_L01C01V02.Text = ""
        trgCertidao_L01C01.VList.Add(trgCertidao_L01C01V01)
        trgCertidao_L01C01.VList.Add(trgCertidao_L01C01V02)
        trgCertidao_L01C01.VListCycle = True
        trgCertidao_L01C01.VListDefault = 1
        trgCertidao_L01C01.VListStyle = 80
        trgCertidao_L01C01.VListTranslate = True
        trgCertidao_L01C01.Width = 3
        trgCertidao_L01C01.ZeroIsValid = False
        trgCertidao_L01C02.Header = "Ano"
        trgCertidao_L01C02.Mask = "&&&&&"
        trgCertidao_L01C02.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C02.VListStyle = 0
        trgCertidao_L01C02.Width = 6
        trgCertidao_L01C02.ZeroIsValid = False
        trgCertidao_L01C03.Header = "Nº Certidão"
        trgCertidao_L01C03.Mask = "&&&&&"
        trgCertidao_L01C03.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C03.VListStyle = 0
        trgCertidao_L01C03.Width = 16
        trgCertidao_L01C03.ZeroIsValid = False
        trgCertidao_L01C04.DataType = PrilaLio.SUGridColumnDataType.[Date]
        trgCertidao_L01C04.Header = "Dt. Certidão"
        trgCertidao_L01C04.Mask = "DD/MM/YYYY"
        trgCertidao_L01C04.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C04.VListStyle = 0
        trgCertidao_L01C04.Width = 12
        trgCertidao_L01C04.ZeroIsValid = False
        trgCertidao_L01C05.Header = "Nome Pessoa"
        trgCertidao_L01C05.Mask = "&&&&&"
        trgCertidao_L01C05.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C05.VListStyle = 0
        trgCertidao_L01C05.Width = 40
        trgCertidao_L01C05.ZeroIsValid = False
        trgCertidao_L01C06.Header = "Valor"
        trgCertidao_L01C06.Mask = "###,###,##0.00"
        trgCertidao_L01C06.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgCertidao_L01C06.VListStyle = 0
        trgCertidao_L01C06.Width = 14
        trgCertidao_L01C06.ZeroIsValid = False
        trgCertidao_L01.Columns.Add(trgCertidao_L01C01)
        trgCertidao_L01.Columns.Add(trgCertidao_L01C02)
        trgCertidao_L01.Columns.Add(trgCertidao_L01C03)
        trgCertidao_L01.Columns.Add(trgCertidao_L01C04)
        trgCertidao_L01.Columns.Add(trgCertidao_L01C05)
        trgCertidao_L01.Columns.Add(trgCertidao_L01C06)
        Me.trgCertidao.Layouts.Add(trgCertidao_L01)
        Me.trgCertidao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgCertidao.Location = New System.Drawing.Point(8, 8)
        Me.trgCertidao.Name = "trgCertidao"
        Me.trgCertidao.RemoveEmptyRowOnExit = True
        Me.trgCertidao.Size = New System.Drawing.Size(583, 196)
        Me.trgCertidao.TabIndex = 25
        '
        'prgBarra
        '
        Me.prgBarra.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.prgBarra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prgBarra.Location = New System.Drawing.Point(8, 256)
        Me.prgBarra.Name = "prgBarra"
        Me.prgBarra.Size = New System.Drawing.Size(583, 25)
        Me.prgBarra.TabIndex = 15
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "L"
        sbbButtonBar_B01.CausesValidation = False
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(619, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmExcCertidoesLote
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(619, 371)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picTabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(71, 87)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmExcCertidoesLote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Exclusão de Certidões em Lote"
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs.ResumeLayout(False)
        Me.picTabs_TabPage0.ResumeLayout(False)
        CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picArgumentos.ResumeLayout(False)
        Me.picArgumentos.PerformLayout()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.mskNrCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAnoCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAnoCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel2.ResumeLayout(False)
        Me.picTabs_TabPage1.ResumeLayout(False)
        CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCertidoes.ResumeLayout(False)
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
