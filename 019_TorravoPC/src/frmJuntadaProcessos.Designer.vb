<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJuntadaProcessos
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public lblAssunto As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblAutor As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblFase As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblArea As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblTipoAcao As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblReu As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblNrDistribuicao As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        lblAssunto = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblAssunto_002, Me.lblAssunto_003, Me.lblAssunto_000, Me.lblAssunto_001})
        lblAutor = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblAutor_002, Me.lblAutor_003, Me.lblAutor_001, Me.lblAutor_000})
        lblFase = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblFase_002, Me.lblFase_003, Me.lblFase_000, Me.lblFase_001})
        lblArea = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblArea_002, Me.lblArea_003, Me.lblArea_000, Me.lblArea_001})
        lblTipoAcao = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblTipoAcao_002, Me.lblTipoAcao_003, Me.lblTipoAcao_000, Me.lblTipoAcao_001})
        lblReu = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblReu_002, Me.lblReu_003, Me.lblReu_000, Me.lblReu_001})
        lblNrDistribuicao = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblNrDistribuicao_001, Me.lblNrDistribuicao_000})
        MyBase.ObjectIsInitializing = False
    End Sub
    Public WithEvents fraProcessosJuntados As PrilaLio.SUFrame
    Public WithEvents trgProcessosJuntados As PrilaLio.SUGrid
    Public trgProcessosJuntados_L01 As PrilaLio.SUGridLayout
    Public trgProcessosJuntados_L01C01 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcessosJuntados_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgProcessosJuntados_L01C02 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C03 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C04 As PrilaLio.SUGridColumn
    Public WithEvents lblAssunto_002 As PrilaLio.SULabel
    Public WithEvents lblAutor_002 As PrilaLio.SULabel
    Public WithEvents lblFase_002 As PrilaLio.SULabel
    Public WithEvents lblArea_002 As PrilaLio.SULabel
    Public WithEvents lblTipoAcao_002 As PrilaLio.SULabel
    Public WithEvents lblReu_002 As PrilaLio.SULabel
    Public WithEvents lblReu_003 As PrilaLio.SULabel
    Public WithEvents lblTipoAcao_003 As PrilaLio.SULabel
    Public WithEvents lblArea_003 As PrilaLio.SULabel
    Public WithEvents lblFase_003 As PrilaLio.SULabel
    Public WithEvents lblAutor_003 As PrilaLio.SULabel
    Public WithEvents lblAssunto_003 As PrilaLio.SULabel
    Public WithEvents fraProcessoPrincipal As PrilaLio.SUFrame
    Public WithEvents mskCdProcesso As PrilaLio.BravoVex
    Public WithEvents lblReu_000 As PrilaLio.SULabel
    Public WithEvents lblReu_001 As PrilaLio.SULabel
    Public WithEvents lblTipoAcao_000 As PrilaLio.SULabel
    Public WithEvents lblTipoAcao_001 As PrilaLio.SULabel
    Public WithEvents lblArea_000 As PrilaLio.SULabel
    Public WithEvents lblArea_001 As PrilaLio.SULabel
    Public WithEvents lblFase_000 As PrilaLio.SULabel
    Public WithEvents lblFase_001 As PrilaLio.SULabel
    Public WithEvents lblAutor_001 As PrilaLio.SULabel
    Public WithEvents lblAutor_000 As PrilaLio.SULabel
    Public WithEvents lblNrDistribuicao_001 As PrilaLio.SULabel
    Public WithEvents lblNrDistribuicao_000 As PrilaLio.SULabel
    Public WithEvents lblAssunto_000 As PrilaLio.SULabel
    Public WithEvents lblAssunto_001 As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
#End Region
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJuntadaProcessos))
        Me.fraProcessosJuntados = New PrilaLio.SUFrame()
        Me.trgProcessosJuntados = New PrilaLio.SUGrid()
        Me.trgProcessosJuntados_L01 = New PrilaLio.SUGridLayout()
        Me.trgProcessosJuntados_L01C01 = New PrilaLio.SUGridColumn()
        Me.trgProcessosJuntados_L01C01V01 = New PrilaLio.SUGridVListItem()
        Me.trgProcessosJuntados_L01C01V02 = New PrilaLio.SUGridVListItem()
        Me.trgProcessosJuntados_L01C02 = New PrilaLio.SUGridColumn()
        Me.trgProcessosJuntados_L01C03 = New PrilaLio.SUGridColumn()
        Me.trgProcessosJuntados_L01C04 = New PrilaLio.SUGridColumn()
        Me.lblAssunto_002 = New PrilaLio.SULabel()
        Me.lblAutor_002 = New PrilaLio.SULabel()
        Me.lblFase_002 = New PrilaLio.SULabel()
        Me.lblArea_002 = New PrilaLio.SULabel()
        Me.lblTipoAcao_002 = New PrilaLio.SULabel()
        Me.lblReu_002 = New PrilaLio.SULabel()
        Me.lblReu_003 = New PrilaLio.SULabel()
        Me.lblTipoAcao_003 = New PrilaLio.SULabel()
        Me.lblArea_003 = New PrilaLio.SULabel()
        Me.lblFase_003 = New PrilaLio.SULabel()
        Me.lblAutor_003 = New PrilaLio.SULabel()
        Me.lblAssunto_003 = New PrilaLio.SULabel()
        Me.fraProcessoPrincipal = New PrilaLio.SUFrame()
        Me.mskCdProcesso = New PrilaLio.BravoVex()
        Me.lblReu_000 = New PrilaLio.SULabel()
        Me.lblReu_001 = New PrilaLio.SULabel()
        Me.lblTipoAcao_000 = New PrilaLio.SULabel()
        Me.lblTipoAcao_001 = New PrilaLio.SULabel()
        Me.lblArea_000 = New PrilaLio.SULabel()
        Me.lblArea_001 = New PrilaLio.SULabel()
        Me.lblFase_000 = New PrilaLio.SULabel()
        Me.lblFase_001 = New PrilaLio.SULabel()
        Me.lblAutor_001 = New PrilaLio.SULabel()
        Me.lblAutor_000 = New PrilaLio.SULabel()
        Me.lblNrDistribuicao_001 = New PrilaLio.SULabel()
        Me.lblNrDistribuicao_000 = New PrilaLio.SULabel()
        Me.lblAssunto_000 = New PrilaLio.SULabel()
        Me.lblAssunto_001 = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.fraProcessosJuntados.SuspendLayout()
        CType(Me.trgProcessosJuntados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgProcessosJuntados.SuspendLayout()
        Me.fraProcessoPrincipal.SuspendLayout()
        CType(Me.mskCdProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraProcessosJuntados
        '
        Me.fraProcessosJuntados.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcessosJuntados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcessosJuntados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcessosJuntados.Location = New System.Drawing.Point(4, 199)
        Me.fraProcessosJuntados.Name = "fraProcessosJuntados"
        Me.fraProcessosJuntados.Size = New System.Drawing.Size(613, 253)
        Me.fraProcessosJuntados.TabIndex = 8
        Me.fraProcessosJuntados.Text = "Processos Juntados "
        '
        'trgProcessosJuntados
        '
        Me.trgProcessosJuntados.Editable = True
        Me.trgProcessosJuntados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessosJuntados.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgProcessosJuntados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgProcessosJuntados.InsertEmptyRowOnEnter = True
        Me.trgProcessosJuntados.Layouts.Add(Me.trgProcessosJuntados_L01)
        Me.trgProcessosJuntados.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessosJuntados.Location = New System.Drawing.Point(7, 18)
        Me.trgProcessosJuntados.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.RowAndCell
        Me.trgProcessosJuntados.Name = "trgProcessosJuntados"
        Me.trgProcessosJuntados.RemoveEmptyRowOnExit = True
        Me.trgProcessosJuntados.Size = New System.Drawing.Size(598, 124)
        Me.trgProcessosJuntados.TabIndex = 1
        '
        'trgProcessosJuntados_L01
        '
        Me.trgProcessosJuntados_L01.Columns.Add(Me.trgProcessosJuntados_L01C01)
        Me.trgProcessosJuntados_L01.Columns.Add(Me.trgProcessosJuntados_L01C02)
        Me.trgProcessosJuntados_L01.Columns.Add(Me.trgProcessosJuntados_L01C03)
        Me.trgProcessosJuntados_L01.Columns.Add(Me.trgProcessosJuntados_L01C04)
        '
        'trgProcessosJuntados_L01C01
        '
        Me.trgProcessosJuntados_L01C01.VList.Add(Me.trgProcessosJuntados_L01C01V01)
        Me.trgProcessosJuntados_L01C01.VList.Add(Me.trgProcessosJuntados_L01C01V02)
        Me.trgProcessosJuntados_L01C01.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgProcessosJuntados_L01C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgProcessosJuntados_L01C01.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgProcessosJuntados_L01C01.Editable = True
        Me.trgProcessosJuntados_L01C01.FetchAttributes = False
        Me.trgProcessosJuntados_L01C01.Field = ""
        Me.trgProcessosJuntados_L01C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C01.Header = "Tipo de Juntada"
        Me.trgProcessosJuntados_L01C01.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgProcessosJuntados_L01C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C01.HelpButton = False
        Me.trgProcessosJuntados_L01C01.HelpContextID = 0
        Me.trgProcessosJuntados_L01C01.LeaveIfEmpty = True
        Me.trgProcessosJuntados_L01C01.LeaveIfZero = True
        Me.trgProcessosJuntados_L01C01.Length = 20
        Me.trgProcessosJuntados_L01C01.Mask = ""
        Me.trgProcessosJuntados_L01C01.Required = False
        Me.trgProcessosJuntados_L01C01.VListType = PrilaLio.SUGridVListType.Combo
        Me.trgProcessosJuntados_L01C01.Visible = True
        Me.trgProcessosJuntados_L01C01.Width = 20
        Me.trgProcessosJuntados_L01C01V01.Data = "Anexação"
        Me.trgProcessosJuntados_L01C01V01.Text = ""
        Me.trgProcessosJuntados_L01C01V02.Data = "Apensação"
        Me.trgProcessosJuntados_L01C01V02.Text = ""
        '
        'trgProcessosJuntados_L01C02
        '
        Me.trgProcessosJuntados_L01C02.Alignment = PrilaLio.SUGridAlignment.right
        Me.trgProcessosJuntados_L01C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgProcessosJuntados_L01C02.DataType = PrilaLio.SUGridColumnDataType.[Date]
        Me.trgProcessosJuntados_L01C02.Editable = True
        Me.trgProcessosJuntados_L01C02.FetchAttributes = True
        Me.trgProcessosJuntados_L01C02.Field = ""
        Me.trgProcessosJuntados_L01C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C02.Header = "Data de Juntada"
        Me.trgProcessosJuntados_L01C02.HeaderAlign = PrilaLio.SUGridAlignment.right
        Me.trgProcessosJuntados_L01C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C02.HelpButton = False
        Me.trgProcessosJuntados_L01C02.HelpContextID = 0
        Me.trgProcessosJuntados_L01C02.LeaveIfEmpty = True
        Me.trgProcessosJuntados_L01C02.LeaveIfZero = False
        Me.trgProcessosJuntados_L01C02.Length = 10
        Me.trgProcessosJuntados_L01C02.Mask = "DD/MM/YYYY"
        Me.trgProcessosJuntados_L01C02.Required = False
        Me.trgProcessosJuntados_L01C02.VListType = PrilaLio.SUGridVListType.Combo
        Me.trgProcessosJuntados_L01C02.Visible = True
        Me.trgProcessosJuntados_L01C02.Width = 15
        '
        'trgProcessosJuntados_L01C03
        '
        Me.trgProcessosJuntados_L01C03.Alignment = PrilaLio.SUGridAlignment.center
        Me.trgProcessosJuntados_L01C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgProcessosJuntados_L01C03.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgProcessosJuntados_L01C03.Editable = True
        Me.trgProcessosJuntados_L01C03.FetchAttributes = False
        Me.trgProcessosJuntados_L01C03.Field = ""
        Me.trgProcessosJuntados_L01C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C03.Header = "Processo"
        Me.trgProcessosJuntados_L01C03.HeaderAlign = PrilaLio.SUGridAlignment.center
        Me.trgProcessosJuntados_L01C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C03.HelpButton = True
        Me.trgProcessosJuntados_L01C03.HelpContextID = 0
        Me.trgProcessosJuntados_L01C03.LeaveIfEmpty = False
        Me.trgProcessosJuntados_L01C03.LeaveIfZero = False
        Me.trgProcessosJuntados_L01C03.Length = 25
        Me.trgProcessosJuntados_L01C03.Mask = ""
        Me.trgProcessosJuntados_L01C03.Required = False
        Me.trgProcessosJuntados_L01C03.VListType = PrilaLio.SUGridVListType.Combo
        Me.trgProcessosJuntados_L01C03.Visible = True
        Me.trgProcessosJuntados_L01C03.Width = 30
        '
        'trgProcessosJuntados_L01C04
        '
        Me.trgProcessosJuntados_L01C04.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgProcessosJuntados_L01C04.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgProcessosJuntados_L01C04.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgProcessosJuntados_L01C04.Editable = False
        Me.trgProcessosJuntados_L01C04.FetchAttributes = False
        Me.trgProcessosJuntados_L01C04.Field = ""
        Me.trgProcessosJuntados_L01C04.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C04.Header = "Número da Distribuição"
        Me.trgProcessosJuntados_L01C04.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgProcessosJuntados_L01C04.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgProcessosJuntados_L01C04.HelpButton = False
        Me.trgProcessosJuntados_L01C04.HelpContextID = 0
        Me.trgProcessosJuntados_L01C04.LeaveIfEmpty = False
        Me.trgProcessosJuntados_L01C04.LeaveIfZero = False
        Me.trgProcessosJuntados_L01C04.Length = 25
        Me.trgProcessosJuntados_L01C04.Mask = ""
        Me.trgProcessosJuntados_L01C04.Required = False
        Me.trgProcessosJuntados_L01C04.VListType = PrilaLio.SUGridVListType.Combo
        Me.trgProcessosJuntados_L01C04.Visible = True
        Me.trgProcessosJuntados_L01C04.Width = 27
        '
        'lblAssunto_002
        '
        Me.lblAssunto_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblAssunto_002.AutoSize = True
        Me.lblAssunto_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblAssunto_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblAssunto_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto_002.Location = New System.Drawing.Point(82, 197)
        Me.lblAssunto_002.Name = "lblAssunto_002"
        Me.lblAssunto_002.Size = New System.Drawing.Size(41, 13)
        Me.lblAssunto_002.TabIndex = 30
        Me.lblAssunto_002.Text = "Assunto:"
        '
        'lblAutor_002
        '
        Me.lblAutor_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblAutor_002.AutoSize = True
        Me.lblAutor_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutor_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblAutor_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutor_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutor_002.Location = New System.Drawing.Point(95, 214)
        Me.lblAutor_002.Name = "lblAutor_002"
        Me.lblAutor_002.Size = New System.Drawing.Size(28, 13)
        Me.lblAutor_002.TabIndex = 29
        Me.lblAutor_002.Text = "Autor:"
        '
        'lblFase_002
        '
        Me.lblFase_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblFase_002.AutoSize = True
        Me.lblFase_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblFase_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblFase_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFase_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFase_002.Location = New System.Drawing.Point(97, 146)
        Me.lblFase_002.Name = "lblFase_002"
        Me.lblFase_002.Size = New System.Drawing.Size(26, 13)
        Me.lblFase_002.TabIndex = 28
        Me.lblFase_002.Text = "Fase:"
        '
        'lblArea_002
        '
        Me.lblArea_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblArea_002.AutoSize = True
        Me.lblArea_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblArea_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblArea_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea_002.Location = New System.Drawing.Point(98, 163)
        Me.lblArea_002.Name = "lblArea_002"
        Me.lblArea_002.Size = New System.Drawing.Size(25, 13)
        Me.lblArea_002.TabIndex = 27
        Me.lblArea_002.Text = "Área:"
        '
        'lblTipoAcao_002
        '
        Me.lblTipoAcao_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblTipoAcao_002.AutoSize = True
        Me.lblTipoAcao_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoAcao_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblTipoAcao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao_002.Location = New System.Drawing.Point(56, 180)
        Me.lblTipoAcao_002.Name = "lblTipoAcao_002"
        Me.lblTipoAcao_002.Size = New System.Drawing.Size(67, 13)
        Me.lblTipoAcao_002.TabIndex = 26
        Me.lblTipoAcao_002.Text = "Tipo de Ação:"
        '
        'lblReu_002
        '
        Me.lblReu_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblReu_002.AutoSize = True
        Me.lblReu_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblReu_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblReu_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReu_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReu_002.Location = New System.Drawing.Point(100, 231)
        Me.lblReu_002.Name = "lblReu_002"
        Me.lblReu_002.Size = New System.Drawing.Size(23, 13)
        Me.lblReu_002.TabIndex = 25
        Me.lblReu_002.Text = "Réu:"
        '
        'lblReu_003
        '
        Me.lblReu_003.AutoSize = False
        Me.lblReu_003.BackColor = System.Drawing.Color.White
        Me.lblReu_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReu_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReu_003.Location = New System.Drawing.Point(131, 231)
        Me.lblReu_003.Name = "lblReu_003"
        Me.lblReu_003.Size = New System.Drawing.Size(421, 13)
        Me.lblReu_003.TabIndex = 24
        Me.lblReu_003.Text = " "
        '
        'lblTipoAcao_003
        '
        Me.lblTipoAcao_003.AutoSize = False
        Me.lblTipoAcao_003.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao_003.Location = New System.Drawing.Point(131, 180)
        Me.lblTipoAcao_003.Name = "lblTipoAcao_003"
        Me.lblTipoAcao_003.Size = New System.Drawing.Size(421, 13)
        Me.lblTipoAcao_003.TabIndex = 23
        Me.lblTipoAcao_003.Text = " "
        '
        'lblArea_003
        '
        Me.lblArea_003.AutoSize = False
        Me.lblArea_003.BackColor = System.Drawing.Color.White
        Me.lblArea_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea_003.Location = New System.Drawing.Point(131, 163)
        Me.lblArea_003.Name = "lblArea_003"
        Me.lblArea_003.Size = New System.Drawing.Size(421, 13)
        Me.lblArea_003.TabIndex = 22
        Me.lblArea_003.Text = " "
        '
        'lblFase_003
        '
        Me.lblFase_003.AutoSize = False
        Me.lblFase_003.BackColor = System.Drawing.Color.White
        Me.lblFase_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFase_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFase_003.Location = New System.Drawing.Point(131, 146)
        Me.lblFase_003.Name = "lblFase_003"
        Me.lblFase_003.Size = New System.Drawing.Size(421, 13)
        Me.lblFase_003.TabIndex = 21
        Me.lblFase_003.Text = " "
        '
        'lblAutor_003
        '
        Me.lblAutor_003.AutoSize = False
        Me.lblAutor_003.BackColor = System.Drawing.Color.White
        Me.lblAutor_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutor_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutor_003.Location = New System.Drawing.Point(131, 214)
        Me.lblAutor_003.Name = "lblAutor_003"
        Me.lblAutor_003.Size = New System.Drawing.Size(421, 13)
        Me.lblAutor_003.TabIndex = 20
        Me.lblAutor_003.Text = " "
        '
        'lblAssunto_003
        '
        Me.lblAssunto_003.AutoSize = False
        Me.lblAssunto_003.BackColor = System.Drawing.Color.White
        Me.lblAssunto_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto_003.Location = New System.Drawing.Point(131, 197)
        Me.lblAssunto_003.Name = "lblAssunto_003"
        Me.lblAssunto_003.Size = New System.Drawing.Size(421, 13)
        Me.lblAssunto_003.TabIndex = 19
        Me.lblAssunto_003.Text = " "
        '
        'fraProcessoPrincipal
        '
        Me.fraProcessoPrincipal.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcessoPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcessoPrincipal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcessoPrincipal.Location = New System.Drawing.Point(4, 39)
        Me.fraProcessoPrincipal.Name = "fraProcessoPrincipal"
        Me.fraProcessoPrincipal.Size = New System.Drawing.Size(613, 157)
        Me.fraProcessoPrincipal.TabIndex = 6
        Me.fraProcessoPrincipal.Text = "Processo Principal"
        '
        'mskCdProcesso
        '
        Me.mskCdProcesso.Caption = "Código:"
        Me.mskCdProcesso.ConsiderNullAsZero = False
        Me.mskCdProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcesso.HelpButton = True
        Me.mskCdProcesso.Location = New System.Drawing.Point(87, 12)
        Me.mskCdProcesso.MaxLength = 25
        Me.mskCdProcesso.Name = "mskCdProcesso"
        Me.mskCdProcesso.Size = New System.Drawing.Size(231, 19)
        Me.mskCdProcesso.TabIndex = 0
        Me.mskCdProcesso.Text = ""
        '
        'lblReu_000
        '
        Me.lblReu_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblReu_000.AutoSize = True
        Me.lblReu_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblReu_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblReu_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReu_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReu_000.Location = New System.Drawing.Point(101, 135)
        Me.lblReu_000.Name = "lblReu_000"
        Me.lblReu_000.Size = New System.Drawing.Size(23, 13)
        Me.lblReu_000.TabIndex = 18
        Me.lblReu_000.Text = "Réu:"
        '
        'lblReu_001
        '
        Me.lblReu_001.AutoSize = False
        Me.lblReu_001.BackColor = System.Drawing.Color.White
        Me.lblReu_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReu_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReu_001.Location = New System.Drawing.Point(132, 135)
        Me.lblReu_001.Name = "lblReu_001"
        Me.lblReu_001.Size = New System.Drawing.Size(421, 13)
        Me.lblReu_001.TabIndex = 17
        Me.lblReu_001.Text = " "
        '
        'lblTipoAcao_000
        '
        Me.lblTipoAcao_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblTipoAcao_000.AutoSize = True
        Me.lblTipoAcao_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoAcao_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblTipoAcao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao_000.Location = New System.Drawing.Point(57, 84)
        Me.lblTipoAcao_000.Name = "lblTipoAcao_000"
        Me.lblTipoAcao_000.Size = New System.Drawing.Size(67, 13)
        Me.lblTipoAcao_000.TabIndex = 16
        Me.lblTipoAcao_000.Text = "Tipo de Ação:"
        '
        'lblTipoAcao_001
        '
        Me.lblTipoAcao_001.AutoSize = False
        Me.lblTipoAcao_001.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao_001.Location = New System.Drawing.Point(132, 84)
        Me.lblTipoAcao_001.Name = "lblTipoAcao_001"
        Me.lblTipoAcao_001.Size = New System.Drawing.Size(421, 13)
        Me.lblTipoAcao_001.TabIndex = 15
        Me.lblTipoAcao_001.Text = " "
        '
        'lblArea_000
        '
        Me.lblArea_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblArea_000.AutoSize = True
        Me.lblArea_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblArea_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblArea_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea_000.Location = New System.Drawing.Point(99, 68)
        Me.lblArea_000.Name = "lblArea_000"
        Me.lblArea_000.Size = New System.Drawing.Size(25, 13)
        Me.lblArea_000.TabIndex = 14
        Me.lblArea_000.Text = "Área:"
        '
        'lblArea_001
        '
        Me.lblArea_001.AutoSize = False
        Me.lblArea_001.BackColor = System.Drawing.Color.White
        Me.lblArea_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea_001.Location = New System.Drawing.Point(132, 68)
        Me.lblArea_001.Name = "lblArea_001"
        Me.lblArea_001.Size = New System.Drawing.Size(421, 13)
        Me.lblArea_001.TabIndex = 13
        Me.lblArea_001.Text = " "
        '
        'lblFase_000
        '
        Me.lblFase_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblFase_000.AutoSize = True
        Me.lblFase_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblFase_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblFase_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFase_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFase_000.Location = New System.Drawing.Point(98, 51)
        Me.lblFase_000.Name = "lblFase_000"
        Me.lblFase_000.Size = New System.Drawing.Size(26, 13)
        Me.lblFase_000.TabIndex = 12
        Me.lblFase_000.Text = "Fase:"
        '
        'lblFase_001
        '
        Me.lblFase_001.AutoSize = False
        Me.lblFase_001.BackColor = System.Drawing.Color.White
        Me.lblFase_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFase_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFase_001.Location = New System.Drawing.Point(132, 51)
        Me.lblFase_001.Name = "lblFase_001"
        Me.lblFase_001.Size = New System.Drawing.Size(421, 13)
        Me.lblFase_001.TabIndex = 11
        Me.lblFase_001.Text = " "
        '
        'lblAutor_001
        '
        Me.lblAutor_001.AutoSize = False
        Me.lblAutor_001.BackColor = System.Drawing.Color.White
        Me.lblAutor_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutor_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutor_001.Location = New System.Drawing.Point(132, 118)
        Me.lblAutor_001.Name = "lblAutor_001"
        Me.lblAutor_001.Size = New System.Drawing.Size(421, 13)
        Me.lblAutor_001.TabIndex = 3
        Me.lblAutor_001.Text = " "
        '
        'lblAutor_000
        '
        Me.lblAutor_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblAutor_000.AutoSize = True
        Me.lblAutor_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutor_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblAutor_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutor_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutor_000.Location = New System.Drawing.Point(96, 118)
        Me.lblAutor_000.Name = "lblAutor_000"
        Me.lblAutor_000.Size = New System.Drawing.Size(28, 13)
        Me.lblAutor_000.TabIndex = 4
        Me.lblAutor_000.Text = "Autor:"
        '
        'lblNrDistribuicao_001
        '
        Me.lblNrDistribuicao_001.AutoSize = False
        Me.lblNrDistribuicao_001.BackColor = System.Drawing.Color.White
        Me.lblNrDistribuicao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDistribuicao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrDistribuicao_001.Location = New System.Drawing.Point(132, 34)
        Me.lblNrDistribuicao_001.Name = "lblNrDistribuicao_001"
        Me.lblNrDistribuicao_001.Size = New System.Drawing.Size(193, 13)
        Me.lblNrDistribuicao_001.TabIndex = 10
        Me.lblNrDistribuicao_001.Text = " "
        '
        'lblNrDistribuicao_000
        '
        Me.lblNrDistribuicao_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblNrDistribuicao_000.AutoSize = True
        Me.lblNrDistribuicao_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblNrDistribuicao_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNrDistribuicao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDistribuicao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrDistribuicao_000.Location = New System.Drawing.Point(11, 34)
        Me.lblNrDistribuicao_000.Name = "lblNrDistribuicao_000"
        Me.lblNrDistribuicao_000.Size = New System.Drawing.Size(113, 13)
        Me.lblNrDistribuicao_000.TabIndex = 9
        Me.lblNrDistribuicao_000.Text = "Número da Distribuição:"
        '
        'lblAssunto_000
        '
        Me.lblAssunto_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblAssunto_000.AutoSize = True
        Me.lblAssunto_000.BackColor = System.Drawing.SystemColors.Control
        Me.lblAssunto_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblAssunto_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto_000.Location = New System.Drawing.Point(83, 101)
        Me.lblAssunto_000.Name = "lblAssunto_000"
        Me.lblAssunto_000.Size = New System.Drawing.Size(41, 13)
        Me.lblAssunto_000.TabIndex = 5
        Me.lblAssunto_000.Text = "Assunto:"
        '
        'lblAssunto_001
        '
        Me.lblAssunto_001.AutoSize = False
        Me.lblAssunto_001.BackColor = System.Drawing.Color.White
        Me.lblAssunto_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto_001.Location = New System.Drawing.Point(132, 101)
        Me.lblAssunto_001.Name = "lblAssunto_001"
        Me.lblAssunto_001.Size = New System.Drawing.Size(421, 13)
        Me.lblAssunto_001.TabIndex = 7
        Me.lblAssunto_001.Text = " "
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(625, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = False
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = False
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = False
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'frmJuntadaProcessos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(625, 456)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(181, 184)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmJuntadaProcessos"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Juntada de Processos"
        Me.Controls.Add(Me.fraProcessosJuntados)
        Me.fraProcessosJuntados.Controls.Add(Me.trgProcessosJuntados)
        Me.fraProcessosJuntados.Controls.Add(Me.lblAssunto_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblAutor_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblFase_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblArea_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblTipoAcao_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblReu_002)
        Me.fraProcessosJuntados.Controls.Add(Me.lblReu_003)
        Me.fraProcessosJuntados.Controls.Add(Me.lblTipoAcao_003)
        Me.fraProcessosJuntados.Controls.Add(Me.lblArea_003)
        Me.fraProcessosJuntados.Controls.Add(Me.lblFase_003)
        Me.fraProcessosJuntados.Controls.Add(Me.lblAutor_003)
        Me.fraProcessosJuntados.Controls.Add(Me.lblAssunto_003)
        Me.Controls.Add(Me.fraProcessoPrincipal)
        Me.fraProcessoPrincipal.Controls.Add(Me.mskCdProcesso)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblReu_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblReu_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblTipoAcao_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblTipoAcao_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblArea_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblArea_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblFase_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblFase_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblAutor_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblAutor_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblNrDistribuicao_001)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblNrDistribuicao_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblAssunto_000)
        Me.fraProcessoPrincipal.Controls.Add(Me.lblAssunto_001)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.fraProcessosJuntados.ResumeLayout(False)
        CType(Me.trgProcessosJuntados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgProcessosJuntados.ResumeLayout(False)
        Me.fraProcessoPrincipal.ResumeLayout(False)
        CType(Me.mskCdProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
