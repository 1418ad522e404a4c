<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImprDoctoFormatado
#Region "VB6 Migration Code"
    
    Inherits PrilaLio.SUForm
    
    Public Label1 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    
    Public optOrigem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    
    
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.Label1 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.Label1_001, Me.Label1_002, Me.Label1_003, Me.Label1_004, Me.Label1_005, Me.Label1_006})
        Me.optOrigem = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optOrigem_000})
        Me.ObjectIsInitializing = False
    End Sub
#End Region
    
    'Form overrides dispose to clean up the component list.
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
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprDoctoFormatado))
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.mskCdTipoFormulario = New PrilaLio.BravoVex()
        Me.mskCdFormulario = New PrilaLio.BravoVex()
        Me.SSPanel1 = New PrilaLio.SUPictureBox()
        Me.optOrigem_000 = New PrilaLio.SUOptionButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.Label22 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.lblTipoEditor = New PrilaLio.SULabel()
        Me.lblTipoFormulario = New PrilaLio.SULabel()
        Me.lblFormulario = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.cmbEmitirpara = New PrilaLio.SUComboBox()
        Me.cmbVara = New PrilaLio.SUComboBox()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.lblAssuntoFim = New PrilaLio.SULabel()
        Me.lblTipoFim = New PrilaLio.SULabel()
        Me.lblAreafim = New PrilaLio.SULabel()
        Me.Label1_004 = New PrilaLio.SULabel()
        Me.Label1_005 = New PrilaLio.SULabel()
        Me.Label1_006 = New PrilaLio.SULabel()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.mskCdProcessoIni = New PrilaLio.BravoVex()
        Me.Label1_001 = New PrilaLio.SULabel()
        Me.Label1_002 = New PrilaLio.SULabel()
        Me.Label1_003 = New PrilaLio.SULabel()
        Me.lblAreaIni = New PrilaLio.SULabel()
        Me.lblTipoIni = New PrilaLio.SULabel()
        Me.lblAssuntoIni = New PrilaLio.SULabel()
        Me.fraProcesso = New PrilaLio.SUFrameNoBorder()
        Me.tabDados = New PrilaLio.SUSSTab()
        Me.tabDados_TabPage0 = New System.Windows.Forms.TabPage()
        Me.tabDados_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgProcessos = New PrilaLio.SUGrid()
        CType(Me.mskCdTipoFormulario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdFormulario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.mskCdProcessoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProcesso.SuspendLayout()
        CType(Me.tabDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDados.SuspendLayout()
        Me.tabDados_TabPage0.SuspendLayout()
        Me.tabDados_TabPage1.SuspendLayout()
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCdTipoFormulario
        '
        Me.mskCdTipoFormulario.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoFormulario.Caption = "Tipo de Formulário:"
        Me.mskCdTipoFormulario.ConsiderNullAsZero = False
        Me.mskCdTipoFormulario.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoFormulario.HelpButton = True
        Me.mskCdTipoFormulario.KeyPreview = True
        Me.mskCdTipoFormulario.Location = New System.Drawing.Point(7, 67)
        Me.mskCdTipoFormulario.Mask = "####"
        Me.mskCdTipoFormulario.Name = "mskCdTipoFormulario"
        Me.mskCdTipoFormulario.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoFormulario.Size = New System.Drawing.Size(156, 20)
        Me.mskCdTipoFormulario.TabIndex = 2
        '
        'mskCdFormulario
        '
        Me.mskCdFormulario.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdFormulario.Caption = "Formulário:"
        Me.mskCdFormulario.ConsiderNullAsZero = False
        Me.mskCdFormulario.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdFormulario.HelpButton = True
        Me.mskCdFormulario.KeyPreview = True
        Me.mskCdFormulario.Location = New System.Drawing.Point(47, 92)
        Me.mskCdFormulario.Mask = "######"
        Me.mskCdFormulario.Name = "mskCdFormulario"
        Me.mskCdFormulario.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdFormulario.Size = New System.Drawing.Size(132, 20)
        Me.mskCdFormulario.TabIndex = 4
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.optOrigem_000)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(106, 41)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(137, 17)
        Me.SSPanel1.TabIndex = 0
        '
        'optOrigem_000
        '
        Me.optOrigem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_000.Checked = True
        Me.optOrigem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_000.Location = New System.Drawing.Point(0, -1)
        Me.optOrigem_000.Name = "optOrigem_000"
        Me.optOrigem_000.Size = New System.Drawing.Size(83, 18)
        Me.optOrigem_000.TabIndex = 0
        Me.optOrigem_000.TabStop = True
        Me.optOrigem_000.Text = "Processo"
        Me.optOrigem_000.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton5.AccessKey = "G"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Enabled = False
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Gera"
        SuButtonBarButton6.AccessKey = "I"
        SuButtonBarButton6.Default = True
        SuButtonBarButton6.Text = "Imprime"
        SuButtonBarButton7.AccessKey = "L"
        SuButtonBarButton7.CausesValidation = False
        SuButtonBarButton7.Default = True
        SuButtonBarButton7.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(587, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(63, 43)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Origem:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(26, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Editor Utilizado:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoEditor
        '
        Me.lblTipoEditor.BackColor = System.Drawing.Color.White
        Me.lblTipoEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoEditor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoEditor.Location = New System.Drawing.Point(107, 117)
        Me.lblTipoEditor.Name = "lblTipoEditor"
        Me.lblTipoEditor.Size = New System.Drawing.Size(301, 13)
        Me.lblTipoEditor.TabIndex = 7
        '
        'lblTipoFormulario
        '
        Me.lblTipoFormulario.BackColor = System.Drawing.Color.White
        Me.lblTipoFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoFormulario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoFormulario.Location = New System.Drawing.Point(167, 70)
        Me.lblTipoFormulario.Name = "lblTipoFormulario"
        Me.lblTipoFormulario.Size = New System.Drawing.Size(413, 13)
        Me.lblTipoFormulario.TabIndex = 3
        '
        'lblFormulario
        '
        Me.lblFormulario.BackColor = System.Drawing.Color.White
        Me.lblFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormulario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormulario.Location = New System.Drawing.Point(183, 95)
        Me.lblFormulario.Name = "lblFormulario"
        Me.lblFormulario.Size = New System.Drawing.Size(397, 13)
        Me.lblFormulario.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(45, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Emitir Para:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(72, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Vara:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbEmitirpara
        '
        Me.cmbEmitirpara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmitirpara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmitirpara.Location = New System.Drawing.Point(105, 33)
        Me.cmbEmitirpara.Locked6 = True
        Me.cmbEmitirpara.Name = "cmbEmitirpara"
        Me.cmbEmitirpara.Size = New System.Drawing.Size(177, 21)
        Me.cmbEmitirpara.TabIndex = 3
        '
        'cmbVara
        '
        Me.cmbVara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVara.Location = New System.Drawing.Point(105, 4)
        Me.cmbVara.Locked6 = True
        Me.cmbVara.Name = "cmbVara"
        Me.cmbVara.Size = New System.Drawing.Size(177, 21)
        Me.cmbVara.TabIndex = 1
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.mskcdProcessoFinal)
        Me.Frame2.Controls.Add(Me.lblAssuntoFim)
        Me.Frame2.Controls.Add(Me.lblTipoFim)
        Me.Frame2.Controls.Add(Me.lblAreafim)
        Me.Frame2.Controls.Add(Me.Label1_004)
        Me.Frame2.Controls.Add(Me.Label1_005)
        Me.Frame2.Controls.Add(Me.Label1_006)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 134)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(531, 115)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Processo Final"
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoFinal.Caption = "Código:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = False
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFinal.HelpButton = True
        Me.mskcdProcessoFinal.KeyPreview = True
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(59, 16)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(125, 20)
        Me.mskcdProcessoFinal.TabIndex = 0
        '
        'lblAssuntoFim
        '
        Me.lblAssuntoFim.BackColor = System.Drawing.Color.White
        Me.lblAssuntoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssuntoFim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssuntoFim.Location = New System.Drawing.Point(103, 80)
        Me.lblAssuntoFim.Name = "lblAssuntoFim"
        Me.lblAssuntoFim.Size = New System.Drawing.Size(409, 29)
        Me.lblAssuntoFim.TabIndex = 6
        '
        'lblTipoFim
        '
        Me.lblTipoFim.BackColor = System.Drawing.Color.White
        Me.lblTipoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoFim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoFim.Location = New System.Drawing.Point(103, 60)
        Me.lblTipoFim.Name = "lblTipoFim"
        Me.lblTipoFim.Size = New System.Drawing.Size(409, 13)
        Me.lblTipoFim.TabIndex = 4
        '
        'lblAreafim
        '
        Me.lblAreafim.BackColor = System.Drawing.Color.White
        Me.lblAreafim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAreafim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAreafim.Location = New System.Drawing.Point(103, 40)
        Me.lblAreafim.Name = "lblAreafim"
        Me.lblAreafim.Size = New System.Drawing.Size(409, 13)
        Me.lblAreafim.TabIndex = 2
        '
        'Label1_004
        '
        Me.Label1_004.AutoSize = True
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(53, 80)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(48, 13)
        Me.Label1_004.TabIndex = 5
        Me.Label1_004.Text = "Assunto:"
        Me.Label1_004.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_005
        '
        Me.Label1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_005.Location = New System.Drawing.Point(45, 60)
        Me.Label1_005.Name = "Label1_005"
        Me.Label1_005.Size = New System.Drawing.Size(49, 13)
        Me.Label1_005.TabIndex = 3
        Me.Label1_005.Text = "Tipo:"
        Me.Label1_005.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_006
        '
        Me.Label1_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_006.Location = New System.Drawing.Point(45, 40)
        Me.Label1_006.Name = "Label1_006"
        Me.Label1_006.Size = New System.Drawing.Size(49, 13)
        Me.Label1_006.TabIndex = 1
        Me.Label1_006.Text = "Área:"
        Me.Label1_006.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.mskCdProcessoIni)
        Me.Frame1.Controls.Add(Me.Label1_001)
        Me.Frame1.Controls.Add(Me.Label1_002)
        Me.Frame1.Controls.Add(Me.Label1_003)
        Me.Frame1.Controls.Add(Me.lblAreaIni)
        Me.Frame1.Controls.Add(Me.lblTipoIni)
        Me.Frame1.Controls.Add(Me.lblAssuntoIni)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 15)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(531, 113)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Processo Inicial"
        '
        'mskCdProcessoIni
        '
        Me.mskCdProcessoIni.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdProcessoIni.Caption = "Código:"
        Me.mskCdProcessoIni.ConsiderNullAsZero = False
        Me.mskCdProcessoIni.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdProcessoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcessoIni.HelpButton = True
        Me.mskCdProcessoIni.KeyPreview = True
        Me.mskCdProcessoIni.Location = New System.Drawing.Point(59, 16)
        Me.mskCdProcessoIni.Mask = "#######"
        Me.mskCdProcessoIni.Name = "mskCdProcessoIni"
        Me.mskCdProcessoIni.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdProcessoIni.Size = New System.Drawing.Size(125, 20)
        Me.mskCdProcessoIni.TabIndex = 0
        '
        'Label1_001
        '
        Me.Label1_001.AutoSize = True
        Me.Label1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_001.Location = New System.Drawing.Point(69, 40)
        Me.Label1_001.Name = "Label1_001"
        Me.Label1_001.Size = New System.Drawing.Size(32, 13)
        Me.Label1_001.TabIndex = 1
        Me.Label1_001.Text = "Área:"
        Me.Label1_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_002
        '
        Me.Label1_002.AutoSize = True
        Me.Label1_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_002.Location = New System.Drawing.Point(70, 60)
        Me.Label1_002.Name = "Label1_002"
        Me.Label1_002.Size = New System.Drawing.Size(31, 13)
        Me.Label1_002.TabIndex = 3
        Me.Label1_002.Text = "Tipo:"
        Me.Label1_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_003
        '
        Me.Label1_003.AutoSize = True
        Me.Label1_003.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_003.Location = New System.Drawing.Point(53, 78)
        Me.Label1_003.Name = "Label1_003"
        Me.Label1_003.Size = New System.Drawing.Size(48, 13)
        Me.Label1_003.TabIndex = 5
        Me.Label1_003.Text = "Assunto:"
        Me.Label1_003.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAreaIni
        '
        Me.lblAreaIni.BackColor = System.Drawing.Color.White
        Me.lblAreaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAreaIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAreaIni.Location = New System.Drawing.Point(103, 40)
        Me.lblAreaIni.Name = "lblAreaIni"
        Me.lblAreaIni.Size = New System.Drawing.Size(409, 13)
        Me.lblAreaIni.TabIndex = 2
        '
        'lblTipoIni
        '
        Me.lblTipoIni.BackColor = System.Drawing.Color.White
        Me.lblTipoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoIni.Location = New System.Drawing.Point(103, 60)
        Me.lblTipoIni.Name = "lblTipoIni"
        Me.lblTipoIni.Size = New System.Drawing.Size(409, 13)
        Me.lblTipoIni.TabIndex = 4
        '
        'lblAssuntoIni
        '
        Me.lblAssuntoIni.BackColor = System.Drawing.Color.White
        Me.lblAssuntoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssuntoIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssuntoIni.Location = New System.Drawing.Point(103, 78)
        Me.lblAssuntoIni.Name = "lblAssuntoIni"
        Me.lblAssuntoIni.Size = New System.Drawing.Size(409, 28)
        Me.lblAssuntoIni.TabIndex = 6
        '
        'fraProcesso
        '
        Me.fraProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcesso.Controls.Add(Me.tabDados)
        Me.fraProcesso.Controls.Add(Me.cmbVara)
        Me.fraProcesso.Controls.Add(Me.cmbEmitirpara)
        Me.fraProcesso.Controls.Add(Me.Label2)
        Me.fraProcesso.Controls.Add(Me.Label4)
        Me.fraProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcesso.Location = New System.Drawing.Point(2, 133)
        Me.fraProcesso.Name = "fraProcesso"
        Me.fraProcesso.Size = New System.Drawing.Size(582, 362)
        Me.fraProcesso.TabIndex = 8
        Me.fraProcesso.Text = "Frame3"
        '
        'tabDados
        '
        Me.tabDados.Controls.Add(Me.tabDados_TabPage0)
        Me.tabDados.Controls.Add(Me.tabDados_TabPage1)
        Me.tabDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDados.Location = New System.Drawing.Point(10, 64)
        Me.tabDados.Multiline = True
        Me.tabDados.Name = "tabDados"
        Me.tabDados.SelectedIndex = 0
        Me.tabDados.ShowToolTips = True
        Me.tabDados.Size = New System.Drawing.Size(562, 290)
        Me.tabDados.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDados.Tab = CType(0, Short)
        Me.tabDados.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDados.TabIndex = 11
        Me.tabDados.TabMaxWidth = 0
        '
        'tabDados_TabPage0
        '
        Me.tabDados_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage0.Controls.Add(Me.Frame2)
        Me.tabDados_TabPage0.Controls.Add(Me.Frame1)
        Me.tabDados_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage0.Name = "tabDados_TabPage0"
        Me.tabDados_TabPage0.Size = New System.Drawing.Size(554, 262)
        Me.tabDados_TabPage0.TabIndex = 0
        Me.tabDados_TabPage0.Text = "Faixa de Processos"
        '
        'tabDados_TabPage1
        '
        Me.tabDados_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage1.Controls.Add(Me.trgProcessos)
        Me.tabDados_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage1.Name = "tabDados_TabPage1"
        Me.tabDados_TabPage1.Size = New System.Drawing.Size(554, 262)
        Me.tabDados_TabPage1.TabIndex = 1
        Me.tabDados_TabPage1.Text = "Relação de Processos"
        '
        'trgProcessos
        '
        Me.trgProcessos.AutoRedraw = True
        Me.trgProcessos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgProcessos.Editable = True
        Me.trgProcessos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessos.KeyPreview = True
        SuGridColumn14.Editable = True
        SuGridColumn14.Header = "Processo"
        SuGridColumn14.HelpButton = True
        SuGridColumn14.LeaveIfEmpty = True
        SuGridColumn14.LeaveIfZero = True
        SuGridColumn14.Length = 20
        SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 24
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn15.Header = "Distribuição"
        SuGridColumn15.Length = 20
        SuGridColumn15.Mask = "&&&&&&&&&&&&&&&&&&&&"
        SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 24
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Header = "Réu"
        SuGridColumn16.Length = 40
        SuGridColumn16.Mask = "&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&"
        SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.Width = 32
        SuGridColumn16.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn14)
        SuGridLayout3.Columns.Add(SuGridColumn15)
        SuGridLayout3.Columns.Add(SuGridColumn16)
        Me.trgProcessos.Layouts.Add(SuGridLayout3)
        Me.trgProcessos.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessos.Location = New System.Drawing.Point(0, 0)
        Me.trgProcessos.Name = "trgProcessos"
        Me.trgProcessos.RemoveEmptyRowOnExit = True
        Me.trgProcessos.Size = New System.Drawing.Size(554, 262)
        Me.trgProcessos.TabIndex = 3
        '
        'frmImprDoctoFormatado
        '
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(587, 502)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraProcesso)
        Me.Controls.Add(Me.mskCdTipoFormulario)
        Me.Controls.Add(Me.mskCdFormulario)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblTipoEditor)
        Me.Controls.Add(Me.lblTipoFormulario)
        Me.Controls.Add(Me.lblFormulario)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(119, 140)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImprDoctoFormatado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Impressão de Documentos Formatados"
        CType(Me.mskCdTipoFormulario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdFormulario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.mskCdProcessoIni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProcesso.ResumeLayout(False)
        Me.fraProcesso.PerformLayout()
        CType(Me.tabDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDados.ResumeLayout(False)
        Me.tabDados_TabPage0.ResumeLayout(False)
        Me.tabDados_TabPage1.ResumeLayout(False)
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskCdTipoFormulario As PrilaLio.BravoVex
    Public WithEvents mskCdFormulario As PrilaLio.BravoVex
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public WithEvents optOrigem_000 As PrilaLio.SUOptionButton
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents Label22 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents lblTipoEditor As PrilaLio.SULabel
    Public WithEvents lblTipoFormulario As PrilaLio.SULabel
    Public WithEvents lblFormulario As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents cmbEmitirpara As PrilaLio.SUComboBox
    Public WithEvents cmbVara As PrilaLio.SUComboBox
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents lblAssuntoFim As PrilaLio.SULabel
    Public WithEvents lblTipoFim As PrilaLio.SULabel
    Public WithEvents lblAreafim As PrilaLio.SULabel
    Public WithEvents Label1_004 As PrilaLio.SULabel
    Public WithEvents Label1_005 As PrilaLio.SULabel
    Public WithEvents Label1_006 As PrilaLio.SULabel
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents mskCdProcessoIni As PrilaLio.BravoVex
    Public WithEvents Label1_001 As PrilaLio.SULabel
    Public WithEvents Label1_002 As PrilaLio.SULabel
    Public WithEvents Label1_003 As PrilaLio.SULabel
    Public WithEvents lblAreaIni As PrilaLio.SULabel
    Public WithEvents lblTipoIni As PrilaLio.SULabel
    Public WithEvents lblAssuntoIni As PrilaLio.SULabel
    Public WithEvents fraProcesso As PrilaLio.SUFrameNoBorder
    Public WithEvents tabDados As PrilaLio.SUSSTab
    Public WithEvents tabDados_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents tabDados_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgProcessos As PrilaLio.SUGrid
End Class
