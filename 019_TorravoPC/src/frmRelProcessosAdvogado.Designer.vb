<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelProcessosAdvogado
    Inherits PrilaLio.SUForm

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
        Dim sbbButtonBar_B01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim sbbButtonBar_B02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelProcessosAdvogado))
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox()
        Me.optAdvogado_002 = New PrilaLio.SUOptionButton()
        Me.optAdvogado_001 = New PrilaLio.SUOptionButton()
        Me.optAdvogado_000 = New PrilaLio.SUOptionButton()
        Me.chImprimeAreaTpAcaoAssunto = New PrilaLio.SUCheckBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.SSPanel2 = New PrilaLio.SUPictureBox()
        Me.optTipoRelatorio_001 = New PrilaLio.SUOptionButton()
        Me.optTipoRelatorio_000 = New PrilaLio.SUOptionButton()
        Me.fraData = New PrilaLio.SUFrame()
        Me.panDatas = New PrilaLio.SUPictureBox()
        Me.optIntervalo_000 = New PrilaLio.SUOptionButton()
        Me.optIntervalo_001 = New PrilaLio.SUOptionButton()
        Me.optIntervalo_002 = New PrilaLio.SUOptionButton()
        Me.mskDtInclusaoInicial = New PrilaLio.BravoVex()
        Me.mskDtInclusaoFinal = New PrilaLio.BravoVex()
        Me.Label7 = New PrilaLio.SULabel()
        Me.panIntervalo = New PrilaLio.SUPictureBox()
        Me.optIntervaloDtProc_000 = New PrilaLio.SUOptionButton()
        Me.optIntervaloDtProc_001 = New PrilaLio.SUOptionButton()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.fraProcesso = New PrilaLio.SUFrame()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.SSPanel1 = New PrilaLio.SUPictureBox()
        Me.optListar_000 = New PrilaLio.SUOptionButton()
        Me.optListar_001 = New PrilaLio.SUOptionButton()
        Me.mskcdAdvogado = New PrilaLio.BravoVex()
        Me.Label24 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.lblnmAdvogado = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        Me.Label17 = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel2.SuspendLayout()
        Me.fraData.SuspendLayout()
        CType(Me.panDatas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDatas.SuspendLayout()
        CType(Me.mskDtInclusaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInclusaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panIntervalo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panIntervalo.SuspendLayout()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProcesso.SuspendLayout()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.mskcdAdvogado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSituacaoProcesso
        '
        Me.cmbSituacaoProcesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoProcesso.Location = New System.Drawing.Point(100, 221)
        Me.cmbSituacaoProcesso.Locked6 = True
        Me.cmbSituacaoProcesso.Name = "cmbSituacaoProcesso"
        Me.cmbSituacaoProcesso.Size = New System.Drawing.Size(137, 21)
        Me.cmbSituacaoProcesso.TabIndex = 16
        '
        'optAdvogado_002
        '
        Me.optAdvogado_002.BackColor = System.Drawing.SystemColors.Control
        Me.optAdvogado_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvogado_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvogado_002.Location = New System.Drawing.Point(408, 77)
        Me.optAdvogado_002.Name = "optAdvogado_002"
        Me.optAdvogado_002.Size = New System.Drawing.Size(67, 18)
        Me.optAdvogado_002.TabIndex = 4
        Me.optAdvogado_002.TabStop = True
        Me.optAdvogado_002.Text = "Ambos"
        Me.optAdvogado_002.UseVisualStyleBackColor = False
        '
        'optAdvogado_001
        '
        Me.optAdvogado_001.BackColor = System.Drawing.SystemColors.Control
        Me.optAdvogado_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvogado_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvogado_001.Location = New System.Drawing.Point(233, 77)
        Me.optAdvogado_001.Name = "optAdvogado_001"
        Me.optAdvogado_001.Size = New System.Drawing.Size(171, 18)
        Me.optAdvogado_001.TabIndex = 3
        Me.optAdvogado_001.TabStop = True
        Me.optAdvogado_001.Text = "Advogado da Parte Contrária"
        Me.optAdvogado_001.UseVisualStyleBackColor = False
        '
        'optAdvogado_000
        '
        Me.optAdvogado_000.BackColor = System.Drawing.SystemColors.Control
        Me.optAdvogado_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvogado_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvogado_000.Location = New System.Drawing.Point(97, 77)
        Me.optAdvogado_000.Name = "optAdvogado_000"
        Me.optAdvogado_000.Size = New System.Drawing.Size(131, 18)
        Me.optAdvogado_000.TabIndex = 2
        Me.optAdvogado_000.TabStop = True
        Me.optAdvogado_000.Text = "Advogado do Cliente"
        Me.optAdvogado_000.UseVisualStyleBackColor = False
        '
        'chImprimeAreaTpAcaoAssunto
        '
        Me.chImprimeAreaTpAcaoAssunto.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimeAreaTpAcaoAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimeAreaTpAcaoAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimeAreaTpAcaoAssunto.Location = New System.Drawing.Point(101, 391)
        Me.chImprimeAreaTpAcaoAssunto.Name = "chImprimeAreaTpAcaoAssunto"
        Me.chImprimeAreaTpAcaoAssunto.Size = New System.Drawing.Size(248, 18)
        Me.chImprimeAreaTpAcaoAssunto.TabIndex = 28
        Me.chImprimeAreaTpAcaoAssunto.Text = "Imprime Área, Tipo de Ação e Assunto"
        Me.chImprimeAreaTpAcaoAssunto.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "I"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Imprime"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(500, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'SSPanel2
        '
        Me.SSPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_001)
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_000)
        Me.SSPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.Location = New System.Drawing.Point(100, 343)
        Me.SSPanel2.Name = "SSPanel2"
        Me.SSPanel2.Size = New System.Drawing.Size(329, 20)
        Me.SSPanel2.TabIndex = 25
        '
        'optTipoRelatorio_001
        '
        Me.optTipoRelatorio_001.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_001.Checked = True
        Me.optTipoRelatorio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_001.Location = New System.Drawing.Point(152, 0)
        Me.optTipoRelatorio_001.Name = "optTipoRelatorio_001"
        Me.optTipoRelatorio_001.Size = New System.Drawing.Size(83, 18)
        Me.optTipoRelatorio_001.TabIndex = 29
        Me.optTipoRelatorio_001.TabStop = True
        Me.optTipoRelatorio_001.Text = "Sintético"
        Me.optTipoRelatorio_001.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio_000
        '
        Me.optTipoRelatorio_000.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_000.Location = New System.Drawing.Point(0, 0)
        Me.optTipoRelatorio_000.Name = "optTipoRelatorio_000"
        Me.optTipoRelatorio_000.Size = New System.Drawing.Size(83, 18)
        Me.optTipoRelatorio_000.TabIndex = 28
        Me.optTipoRelatorio_000.TabStop = True
        Me.optTipoRelatorio_000.Text = "Analítico"
        Me.optTipoRelatorio_000.UseVisualStyleBackColor = False
        '
        'fraData
        '
        Me.fraData.BackColor = System.Drawing.SystemColors.Control
        Me.fraData.Controls.Add(Me.panDatas)
        Me.fraData.Controls.Add(Me.mskDtInclusaoInicial)
        Me.fraData.Controls.Add(Me.mskDtInclusaoFinal)
        Me.fraData.Controls.Add(Me.Label7)
        Me.fraData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraData.Location = New System.Drawing.Point(8, 265)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(369, 73)
        Me.fraData.TabIndex = 20
        Me.fraData.TabStop = False
        Me.fraData.Text = "Data"
        '
        'panDatas
        '
        Me.panDatas.BackColor = System.Drawing.SystemColors.Control
        Me.panDatas.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panDatas.Controls.Add(Me.optIntervalo_000)
        Me.panDatas.Controls.Add(Me.optIntervalo_001)
        Me.panDatas.Controls.Add(Me.optIntervalo_002)
        Me.panDatas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panDatas.ForeColor = System.Drawing.SystemColors.Control
        Me.panDatas.Location = New System.Drawing.Point(248, 12)
        Me.panDatas.Name = "panDatas"
        Me.panDatas.Size = New System.Drawing.Size(93, 57)
        Me.panDatas.TabIndex = 3
        '
        'optIntervalo_000
        '
        Me.optIntervalo_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_000.Checked = True
        Me.optIntervalo_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_000.Location = New System.Drawing.Point(0, 8)
        Me.optIntervalo_000.Name = "optIntervalo_000"
        Me.optIntervalo_000.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_000.TabIndex = 24
        Me.optIntervalo_000.TabStop = True
        Me.optIntervalo_000.Text = "Inclusão"
        Me.optIntervalo_000.UseVisualStyleBackColor = False
        '
        'optIntervalo_001
        '
        Me.optIntervalo_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_001.Location = New System.Drawing.Point(0, 24)
        Me.optIntervalo_001.Name = "optIntervalo_001"
        Me.optIntervalo_001.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_001.TabIndex = 25
        Me.optIntervalo_001.TabStop = True
        Me.optIntervalo_001.Text = "Distribuição"
        Me.optIntervalo_001.UseVisualStyleBackColor = False
        '
        'optIntervalo_002
        '
        Me.optIntervalo_002.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_002.Location = New System.Drawing.Point(0, 40)
        Me.optIntervalo_002.Name = "optIntervalo_002"
        Me.optIntervalo_002.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_002.TabIndex = 26
        Me.optIntervalo_002.TabStop = True
        Me.optIntervalo_002.Text = "Envio ao TJ"
        Me.optIntervalo_002.UseVisualStyleBackColor = False
        '
        'mskDtInclusaoInicial
        '
        Me.mskDtInclusaoInicial.AutoRedraw = True
        Me.mskDtInclusaoInicial.Caption = "Data Inicial:"
        Me.mskDtInclusaoInicial.ConsiderNullAsZero = False
        Me.mskDtInclusaoInicial.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtInclusaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInclusaoInicial.KeyPreview = True
        Me.mskDtInclusaoInicial.Location = New System.Drawing.Point(11, 20)
        Me.mskDtInclusaoInicial.Mask = "DD/MM/YYYY"
        Me.mskDtInclusaoInicial.Name = "mskDtInclusaoInicial"
        Me.mskDtInclusaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskDtInclusaoInicial.Size = New System.Drawing.Size(139, 20)
        Me.mskDtInclusaoInicial.TabIndex = 21
        '
        'mskDtInclusaoFinal
        '
        Me.mskDtInclusaoFinal.AutoRedraw = True
        Me.mskDtInclusaoFinal.Caption = "Data Final:"
        Me.mskDtInclusaoFinal.ConsiderNullAsZero = False
        Me.mskDtInclusaoFinal.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtInclusaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInclusaoFinal.KeyPreview = True
        Me.mskDtInclusaoFinal.Location = New System.Drawing.Point(15, 45)
        Me.mskDtInclusaoFinal.Mask = "DD/MM/YYYY"
        Me.mskDtInclusaoFinal.Name = "mskDtInclusaoFinal"
        Me.mskDtInclusaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskDtInclusaoFinal.Size = New System.Drawing.Size(135, 20)
        Me.mskDtInclusaoFinal.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(160, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 17)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Utiliza Data de:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panIntervalo
        '
        Me.panIntervalo.BackColor = System.Drawing.SystemColors.Control
        Me.panIntervalo.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_000)
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_001)
        Me.panIntervalo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panIntervalo.ForeColor = System.Drawing.SystemColors.Control
        Me.panIntervalo.Location = New System.Drawing.Point(99, 246)
        Me.panIntervalo.Name = "panIntervalo"
        Me.panIntervalo.Size = New System.Drawing.Size(337, 20)
        Me.panIntervalo.TabIndex = 19
        '
        'optIntervaloDtProc_000
        '
        Me.optIntervaloDtProc_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_000.Checked = True
        Me.optIntervaloDtProc_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_000.Location = New System.Drawing.Point(0, 0)
        Me.optIntervaloDtProc_000.Name = "optIntervaloDtProc_000"
        Me.optIntervaloDtProc_000.Size = New System.Drawing.Size(67, 18)
        Me.optIntervaloDtProc_000.TabIndex = 18
        Me.optIntervaloDtProc_000.TabStop = True
        Me.optIntervaloDtProc_000.Text = "Data"
        Me.optIntervaloDtProc_000.UseVisualStyleBackColor = False
        '
        'optIntervaloDtProc_001
        '
        Me.optIntervaloDtProc_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_001.Location = New System.Drawing.Point(104, 0)
        Me.optIntervaloDtProc_001.Name = "optIntervaloDtProc_001"
        Me.optIntervaloDtProc_001.Size = New System.Drawing.Size(83, 18)
        Me.optIntervaloDtProc_001.TabIndex = 19
        Me.optIntervaloDtProc_001.TabStop = True
        Me.optIntervaloDtProc_001.Text = "Processo"
        Me.optIntervaloDtProc_001.UseVisualStyleBackColor = False
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdAssunto.AutoRedraw = True
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(48, 146)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdAssunto.Size = New System.Drawing.Size(101, 20)
        Me.mskcdAssunto.TabIndex = 9
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdTipoAcao.AutoRedraw = True
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.KeyPreview = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(24, 121)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(125, 20)
        Me.mskCdTipoAcao.TabIndex = 7
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdArea.AutoRedraw = True
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(64, 95)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdArea.Size = New System.Drawing.Size(85, 20)
        Me.mskCdArea.TabIndex = 5
        '
        'mskcdVara
        '
        Me.mskcdVara.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdVara.AutoRedraw = True
        Me.mskcdVara.Caption = "Vara:"
        Me.mskcdVara.ConsiderNullAsZero = False
        Me.mskcdVara.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdVara.HelpButton = True
        Me.mskcdVara.KeyPreview = True
        Me.mskcdVara.Location = New System.Drawing.Point(64, 197)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdVara.Size = New System.Drawing.Size(109, 20)
        Me.mskcdVara.TabIndex = 13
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
        Me.mskcdOrgao.Location = New System.Drawing.Point(60, 172)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 11
        '
        'fraProcesso
        '
        Me.fraProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcesso.Controls.Add(Me.mskcdProcessoInicial)
        Me.fraProcesso.Controls.Add(Me.mskcdProcessoFinal)
        Me.fraProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcesso.Location = New System.Drawing.Point(6, 272)
        Me.fraProcesso.Name = "fraProcesso"
        Me.fraProcesso.Size = New System.Drawing.Size(369, 55)
        Me.fraProcesso.TabIndex = 33
        Me.fraProcesso.TabStop = False
        Me.fraProcesso.Text = "Processo"
        '
        'mskcdProcessoInicial
        '
        Me.mskcdProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcessoInicial.AutoRedraw = True
        Me.mskcdProcessoInicial.Caption = "Processo Inicial:"
        Me.mskcdProcessoInicial.ConsiderNullAsZero = False
        Me.mskcdProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoInicial.HelpButton = True
        Me.mskcdProcessoInicial.KeyPreview = True
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(8, 23)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(165, 20)
        Me.mskcdProcessoInicial.TabIndex = 12
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcessoFinal.AutoRedraw = True
        Me.mskcdProcessoFinal.Caption = "Processo Final:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = False
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFinal.HelpButton = True
        Me.mskcdProcessoFinal.KeyPreview = True
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(184, 23)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(157, 20)
        Me.mskcdProcessoFinal.TabIndex = 0
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.optListar_000)
        Me.SSPanel1.Controls.Add(Me.optListar_001)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(100, 367)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(321, 20)
        Me.SSPanel1.TabIndex = 27
        '
        'optListar_000
        '
        Me.optListar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_000.Location = New System.Drawing.Point(0, 0)
        Me.optListar_000.Name = "optListar_000"
        Me.optListar_000.Size = New System.Drawing.Size(147, 18)
        Me.optListar_000.TabIndex = 1
        Me.optListar_000.TabStop = True
        Me.optListar_000.Text = "Réu/Apelado Principal"
        Me.optListar_000.UseVisualStyleBackColor = False
        '
        'optListar_001
        '
        Me.optListar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_001.Checked = True
        Me.optListar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_001.Location = New System.Drawing.Point(152, 0)
        Me.optListar_001.Name = "optListar_001"
        Me.optListar_001.Size = New System.Drawing.Size(155, 18)
        Me.optListar_001.TabIndex = 2
        Me.optListar_001.TabStop = True
        Me.optListar_001.Text = "Autor/Apelante Principal"
        Me.optListar_001.UseVisualStyleBackColor = False
        '
        'mskcdAdvogado
        '
        Me.mskcdAdvogado.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdAdvogado.AutoRedraw = True
        Me.mskcdAdvogado.Caption = "Advogado:"
        Me.mskcdAdvogado.ConsiderNullAsZero = False
        Me.mskcdAdvogado.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAdvogado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAdvogado.HelpButton = True
        Me.mskcdAdvogado.KeyPreview = True
        Me.mskcdAdvogado.Location = New System.Drawing.Point(40, 52)
        Me.mskcdAdvogado.Mask = "#######"
        Me.mskcdAdvogado.Name = "mskcdAdvogado"
        Me.mskcdAdvogado.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdAdvogado.Size = New System.Drawing.Size(138, 20)
        Me.mskcdAdvogado.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(48, 225)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Situação:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(2, 343)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 17)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Tipo de Relatório:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmAdvogado
        '
        Me.lblnmAdvogado.BackColor = System.Drawing.Color.White
        Me.lblnmAdvogado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAdvogado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAdvogado.Location = New System.Drawing.Point(183, 54)
        Me.lblnmAdvogado.Name = "lblnmAdvogado"
        Me.lblnmAdvogado.Size = New System.Drawing.Size(281, 13)
        Me.lblnmAdvogado.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(59, 367)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Listar:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAssunto
        '
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(152, 149)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(313, 13)
        Me.lblAssunto.TabIndex = 10
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(152, 98)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 6
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(152, 124)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 8
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(152, 175)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 12
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(176, 200)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(313, 13)
        Me.lblVara.TabIndex = 14
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(33, 246)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 13)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "Intervalo de:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmRelProcessosAdvogado
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(500, 412)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbSituacaoProcesso)
        Me.Controls.Add(Me.optAdvogado_002)
        Me.Controls.Add(Me.optAdvogado_001)
        Me.Controls.Add(Me.optAdvogado_000)
        Me.Controls.Add(Me.chImprimeAreaTpAcaoAssunto)
        Me.Controls.Add(Me.SSPanel2)
        Me.Controls.Add(Me.fraData)
        Me.Controls.Add(Me.panIntervalo)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.mskcdVara)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.fraProcesso)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.mskcdAdvogado)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblnmAdvogado)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblAssunto)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblTipoAcao)
        Me.Controls.Add(Me.lblOrgao)
        Me.Controls.Add(Me.lblVara)
        Me.Controls.Add(Me.Label17)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(43, 81)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelProcessosAdvogado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Processos por Advogado"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel2.ResumeLayout(False)
        Me.fraData.ResumeLayout(False)
        CType(Me.panDatas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDatas.ResumeLayout(False)
        CType(Me.mskDtInclusaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInclusaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panIntervalo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panIntervalo.ResumeLayout(False)
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProcesso.ResumeLayout(False)
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.mskcdAdvogado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmbSituacaoProcesso As PrilaLio.SUComboBox
    Public optAdvogado As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents optAdvogado_002 As PrilaLio.SUOptionButton
    Public WithEvents optAdvogado_001 As PrilaLio.SUOptionButton
    Public WithEvents optAdvogado_000 As PrilaLio.SUOptionButton
    Public optTipoRelatorio As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optIntervalo As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optIntervaloDtProc As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents chImprimeAreaTpAcaoAssunto As PrilaLio.SUCheckBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents SSPanel2 As PrilaLio.SUPictureBox
    Public WithEvents optTipoRelatorio_001 As PrilaLio.SUOptionButton
    Public WithEvents optTipoRelatorio_000 As PrilaLio.SUOptionButton
    Public WithEvents fraData As PrilaLio.SUFrame
    Public WithEvents panDatas As PrilaLio.SUPictureBox
    Public WithEvents optIntervalo_000 As PrilaLio.SUOptionButton
    Public WithEvents optIntervalo_001 As PrilaLio.SUOptionButton
    Public WithEvents optIntervalo_002 As PrilaLio.SUOptionButton
    Public WithEvents mskDtInclusaoInicial As PrilaLio.BravoVex
    Public WithEvents mskDtInclusaoFinal As PrilaLio.BravoVex
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents panIntervalo As PrilaLio.SUPictureBox
    Public WithEvents optIntervaloDtProc_000 As PrilaLio.SUOptionButton
    Public WithEvents optIntervaloDtProc_001 As PrilaLio.SUOptionButton
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents fraProcesso As PrilaLio.SUFrame
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public optListar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents optListar_000 As PrilaLio.SUOptionButton
    Public WithEvents optListar_001 As PrilaLio.SUOptionButton
    Public WithEvents mskcdAdvogado As PrilaLio.BravoVex
    Public WithEvents Label24 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblnmAdvogado As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents lblAssunto As PrilaLio.SULabel
    Public WithEvents lblArea As PrilaLio.SULabel
    Public WithEvents lblTipoAcao As PrilaLio.SULabel
    Public WithEvents lblOrgao As PrilaLio.SULabel
    Public WithEvents lblVara As PrilaLio.SULabel
    Public WithEvents Label17 As PrilaLio.SULabel
End Class
