Namespace cyteRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGraficoInterno
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraficoInterno))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim SbbBotoes_Botao1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlBotoesDesabilitados = New PrilaLio.SUImageList()
        Me.imlBotoesDesabilitados_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlBotoes = New PrilaLio.SUImageList()
        Me.imlBotoes_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.panEstilo = New PrilaLio.SUPictureBox()
        Me.tlbTipoGrafico_Control = New System.Windows.Forms.ToolStrip()
        Me.tlbTipoGrafico_Button1 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button2 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button3 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button4 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button5 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button6 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button7 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button8 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button9 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button10 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button11 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button12 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button13 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico_Button14 = New System.Windows.Forms.ToolStripButton()
        Me.tlbTipoGrafico = New VBLibrary.VB6Toolbar()
        Me.chkLegenda = New PrilaLio.SUCheckBox()
        Me.panEscondeEstilo = New PrilaLio.SUSSPanel()
        Me.panValores = New PrilaLio.SUPictureBox()
        Me.grpPadrao = New LannoLia.cyteRel.GraphLib.Graph()
        Me.grpPadrao_Control = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chkImprimirDados = New PrilaLio.SUCheckBox()
        Me.chkImprimirGrafico = New PrilaLio.SUCheckBox()
        Me.lvwDados = New PrilaLio.SUListView()
        Me.lvwDados_Control = New System.Windows.Forms.ListView()
        Me.lvwDados_Column1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDados_Column2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.panEscondeValores = New PrilaLio.SUSSPanel()
        Me.sbbBotoes = New PrilaLio.SUButtonBar()
        Me.picGrafico = New PrilaLio.SUPictureBox()
        CType(Me.imlBotoesDesabilitados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlBotoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panEstilo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEstilo.SuspendLayout()
        Me.tlbTipoGrafico_Control.SuspendLayout()
        CType(Me.tlbTipoGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panValores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panValores.SuspendLayout()
        CType(Me.grpPadrao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPadrao_Control, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwDados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbBotoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlBotoesDesabilitados
        '
        CType(Me.imlBotoesDesabilitados, VBLibrary.VB6ImageList).ImageList = Me.imlBotoesDesabilitados_Control
        CType(Me.imlBotoesDesabilitados, VBLibrary.VB6ImageList).MaskColor = System.Drawing.Color.Magenta
        CType(Me.imlBotoesDesabilitados, VBLibrary.VB6Component).Name = "imlBotoesDesabilitados"
        CType(Me.imlBotoesDesabilitados, VBLibrary.VB6Component).Name6 = "imlBotoesDesabilitados"
        CType(Me.imlBotoesDesabilitados, VBLibrary.VB6Component).ParentForm = Me
        Me.imlBotoesDesabilitados_Control.ImageStream = CType(resources.GetObject("imlBotoesDesabilitados_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlBotoesDesabilitados_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(0, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(1, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(2, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(3, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(4, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(5, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(6, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(7, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(8, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(9, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(10, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(11, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(12, "")
        Me.imlBotoesDesabilitados_Control.Images.SetKeyName(13, "")
        '
        'imlBotoes
        '
        CType(Me.imlBotoes, VBLibrary.VB6ImageList).ImageList = Me.imlBotoes_Control
        CType(Me.imlBotoes, VBLibrary.VB6ImageList).MaskColor = System.Drawing.Color.Magenta
        CType(Me.imlBotoes, VBLibrary.VB6Component).Name = "imlBotoes"
        CType(Me.imlBotoes, VBLibrary.VB6Component).Name6 = "imlBotoes"
        CType(Me.imlBotoes, VBLibrary.VB6Component).ParentForm = Me
        Me.imlBotoes_Control.ImageStream = CType(resources.GetObject("imlBotoes_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlBotoes_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlBotoes_Control.Images.SetKeyName(0, "")
        Me.imlBotoes_Control.Images.SetKeyName(1, "")
        Me.imlBotoes_Control.Images.SetKeyName(2, "")
        Me.imlBotoes_Control.Images.SetKeyName(3, "")
        Me.imlBotoes_Control.Images.SetKeyName(4, "")
        Me.imlBotoes_Control.Images.SetKeyName(5, "")
        Me.imlBotoes_Control.Images.SetKeyName(6, "")
        Me.imlBotoes_Control.Images.SetKeyName(7, "")
        Me.imlBotoes_Control.Images.SetKeyName(8, "")
        Me.imlBotoes_Control.Images.SetKeyName(9, "")
        Me.imlBotoes_Control.Images.SetKeyName(10, "")
        Me.imlBotoes_Control.Images.SetKeyName(11, "")
        Me.imlBotoes_Control.Images.SetKeyName(12, "")
        Me.imlBotoes_Control.Images.SetKeyName(13, "")
        '
        'panEstilo
        '
        CType(Me.panEstilo, VBLibrary.VB6PictureBox).BackColor = System.Drawing.SystemColors.Control
        CType(Me.panEstilo, VBLibrary.VB6PictureBox).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panEstilo.Controls.Add(Me.tlbTipoGrafico_Control)
        Me.panEstilo.Controls.Add(Me.tlbTipoGrafico)
        Me.panEstilo.Controls.Add(Me.chkLegenda)
        Me.panEstilo.Controls.Add(Me.panEscondeEstilo)
        Me.panEstilo.Dock = System.Windows.Forms.DockStyle.Left
        CType(Me.panEstilo, VBLibrary.VB6PictureBox).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.panEstilo, VBLibrary.VB6PictureBox).ForeColor = System.Drawing.SystemColors.Control
        Me.panEstilo.Location = New System.Drawing.Point(0, 39)
        CType(Me.panEstilo, VBLibrary.VB6PictureBox).Name = "panEstilo"
        Me.panEstilo.Size = New System.Drawing.Size(89, 363)
        Me.panEstilo.TabIndex = 4
        '
        'tlbTipoGrafico_Control
        '
        Me.tlbTipoGrafico_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Control.ImageList = CType(Me.imlBotoes, VBLibrary.VB6ImageList).ImageList
        Me.tlbTipoGrafico_Control.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbTipoGrafico_Button1, Me.tlbTipoGrafico_Button2, Me.tlbTipoGrafico_Button3, Me.tlbTipoGrafico_Button4, Me.tlbTipoGrafico_Button5, Me.tlbTipoGrafico_Button6, Me.tlbTipoGrafico_Button7, Me.tlbTipoGrafico_Button8, Me.tlbTipoGrafico_Button9, Me.tlbTipoGrafico_Button10, Me.tlbTipoGrafico_Button11, Me.tlbTipoGrafico_Button12, Me.tlbTipoGrafico_Button13, Me.tlbTipoGrafico_Button14})
        Me.tlbTipoGrafico_Control.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tlbTipoGrafico_Control.Location = New System.Drawing.Point(0, 0)
        Me.tlbTipoGrafico_Control.Name = "tlbTipoGrafico_Control"
        Me.tlbTipoGrafico_Control.Padding = New System.Windows.Forms.Padding(1)
        Me.tlbTipoGrafico_Control.Size = New System.Drawing.Size(89, 310)
        Me.tlbTipoGrafico_Control.TabIndex = 10
        '
        'tlbTipoGrafico_Button1
        '
        Me.tlbTipoGrafico_Button1.AutoSize = False
        Me.tlbTipoGrafico_Button1.Checked = True
        Me.tlbTipoGrafico_Button1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tlbTipoGrafico_Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button1.ImageIndex = 0
        Me.tlbTipoGrafico_Button1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button1.Name = "tlbTipoGrafico_Button1"
        Me.tlbTipoGrafico_Button1.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button1.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button2
        '
        Me.tlbTipoGrafico_Button2.AutoSize = False
        Me.tlbTipoGrafico_Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button2.ImageIndex = 1
        Me.tlbTipoGrafico_Button2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button2.Name = "tlbTipoGrafico_Button2"
        Me.tlbTipoGrafico_Button2.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button2.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button3
        '
        Me.tlbTipoGrafico_Button3.AutoSize = False
        Me.tlbTipoGrafico_Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button3.ImageIndex = 2
        Me.tlbTipoGrafico_Button3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button3.Name = "tlbTipoGrafico_Button3"
        Me.tlbTipoGrafico_Button3.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button3.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button4
        '
        Me.tlbTipoGrafico_Button4.AutoSize = False
        Me.tlbTipoGrafico_Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button4.ImageIndex = 3
        Me.tlbTipoGrafico_Button4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button4.Name = "tlbTipoGrafico_Button4"
        Me.tlbTipoGrafico_Button4.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button4.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button5
        '
        Me.tlbTipoGrafico_Button5.AutoSize = False
        Me.tlbTipoGrafico_Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button5.ImageIndex = 4
        Me.tlbTipoGrafico_Button5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button5.Name = "tlbTipoGrafico_Button5"
        Me.tlbTipoGrafico_Button5.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button5.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button6
        '
        Me.tlbTipoGrafico_Button6.AutoSize = False
        Me.tlbTipoGrafico_Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button6.ImageIndex = 5
        Me.tlbTipoGrafico_Button6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button6.Name = "tlbTipoGrafico_Button6"
        Me.tlbTipoGrafico_Button6.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button6.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button7
        '
        Me.tlbTipoGrafico_Button7.AutoSize = False
        Me.tlbTipoGrafico_Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button7.ImageIndex = 6
        Me.tlbTipoGrafico_Button7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button7.Name = "tlbTipoGrafico_Button7"
        Me.tlbTipoGrafico_Button7.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button7.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button8
        '
        Me.tlbTipoGrafico_Button8.AutoSize = False
        Me.tlbTipoGrafico_Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button8.ImageIndex = 7
        Me.tlbTipoGrafico_Button8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button8.Name = "tlbTipoGrafico_Button8"
        Me.tlbTipoGrafico_Button8.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button8.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button9
        '
        Me.tlbTipoGrafico_Button9.AutoSize = False
        Me.tlbTipoGrafico_Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button9.ImageIndex = 8
        Me.tlbTipoGrafico_Button9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button9.Name = "tlbTipoGrafico_Button9"
        Me.tlbTipoGrafico_Button9.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button9.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button10
        '
        Me.tlbTipoGrafico_Button10.AutoSize = False
        Me.tlbTipoGrafico_Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button10.ImageIndex = 9
        Me.tlbTipoGrafico_Button10.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button10.Name = "tlbTipoGrafico_Button10"
        Me.tlbTipoGrafico_Button10.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button10.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button11
        '
        Me.tlbTipoGrafico_Button11.AutoSize = False
        Me.tlbTipoGrafico_Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button11.ImageIndex = 10
        Me.tlbTipoGrafico_Button11.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button11.Name = "tlbTipoGrafico_Button11"
        Me.tlbTipoGrafico_Button11.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button11.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button11.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button12
        '
        Me.tlbTipoGrafico_Button12.AutoSize = False
        Me.tlbTipoGrafico_Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button12.ImageIndex = 11
        Me.tlbTipoGrafico_Button12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button12.Name = "tlbTipoGrafico_Button12"
        Me.tlbTipoGrafico_Button12.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button12.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button13
        '
        Me.tlbTipoGrafico_Button13.AutoSize = False
        Me.tlbTipoGrafico_Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button13.ImageIndex = 12
        Me.tlbTipoGrafico_Button13.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button13.Name = "tlbTipoGrafico_Button13"
        Me.tlbTipoGrafico_Button13.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button13.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico_Button14
        '
        Me.tlbTipoGrafico_Button14.AutoSize = False
        Me.tlbTipoGrafico_Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbTipoGrafico_Button14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tlbTipoGrafico_Button14.ImageIndex = 13
        Me.tlbTipoGrafico_Button14.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbTipoGrafico_Button14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTipoGrafico_Button14.Name = "tlbTipoGrafico_Button14"
        Me.tlbTipoGrafico_Button14.Size = New System.Drawing.Size(42, 41)
        Me.tlbTipoGrafico_Button14.Tag = "Style" & Global.Microsoft.VisualBasic.ChrW(13) & "2" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tlbTipoGrafico_Button14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlbTipoGrafico_Button14.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tlbTipoGrafico
        '
        Me.tlbTipoGrafico.ButtonHeight = 614.7309!
        Me.tlbTipoGrafico.ButtonWidth = 629.4618!
        Me.tlbTipoGrafico.ImageList = CType(Me.imlBotoes, VBLibrary.VB6ImageList)
        Me.tlbTipoGrafico.Location = New System.Drawing.Point(0, 0)
        CType(Me.tlbTipoGrafico, VBLibrary.VB6ControlWrapper).Name = "tlbTipoGrafico"
        Me.tlbTipoGrafico.Size = New System.Drawing.Size(2, 2)
        Me.tlbTipoGrafico.ToolStrip = Me.tlbTipoGrafico_Control
        '
        'chkLegenda
        '
        CType(Me.chkLegenda, VBLibrary.VB6CheckBox).BackColor = System.Drawing.SystemColors.Control
        Me.chkLegenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLegenda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLegenda.Location = New System.Drawing.Point(5, 334)
        CType(Me.chkLegenda, VBLibrary.VB6CheckBox).Name = "chkLegenda"
        Me.chkLegenda.Size = New System.Drawing.Size(69, 18)
        Me.chkLegenda.TabIndex = 0
        Me.chkLegenda.Text = "&Legenda"
        Me.chkLegenda.UseVisualStyleBackColor = False
        '
        'panEscondeEstilo
        '
        CType(Me.panEscondeEstilo, VBLibrary.VB6SSPanel).Alignment = VBLibrary.Threed.Constants_Alignment.TopLeft
        CType(Me.panEscondeEstilo, VBLibrary.VB6Label).BackColor = System.Drawing.SystemColors.Control
        Me.panEscondeEstilo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        CType(Me.panEscondeEstilo, VBLibrary.VB6SSPanel).BackStyle = VBLibrary.Threed.Constants_BackStyle.BackTransparent
        CType(Me.panEscondeEstilo, VBLibrary.VB6Label).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        CType(Me.panEscondeEstilo, VBLibrary.VB6SSPanel).FloodType = VBLibrary.Threed.Constants_FloodType.NoFlood
        Me.panEscondeEstilo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panEscondeEstilo.Location = New System.Drawing.Point(77, 334)
        CType(Me.panEscondeEstilo, VBLibrary.VB6Label).Name = "panEscondeEstilo"
        Me.panEscondeEstilo.Size = New System.Drawing.Size(10, 18)
        Me.panEscondeEstilo.TabIndex = 6
        Me.panEscondeEstilo.Text = "«"
        Me.ToolTip1.SetToolTip(Me.panEscondeEstilo, "Dê um clique-duplo para esconder os botões de estilo")
        '
        'panValores
        '
        CType(Me.panValores, VBLibrary.VB6PictureBox).BackColor = System.Drawing.SystemColors.Control
        CType(Me.panValores, VBLibrary.VB6PictureBox).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panValores.Controls.Add(Me.grpPadrao)
        Me.panValores.Controls.Add(Me.chkImprimirDados)
        Me.panValores.Controls.Add(Me.chkImprimirGrafico)
        Me.panValores.Controls.Add(Me.lvwDados)
        Me.panValores.Controls.Add(Me.panEscondeValores)
        Me.panValores.Controls.Add(Me.lvwDados_Control)
        CType(Me.panValores, VBLibrary.VB6PictureBox).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.panValores, VBLibrary.VB6PictureBox).ForeColor = System.Drawing.SystemColors.Control
        Me.panValores.Location = New System.Drawing.Point(505, 39)
        CType(Me.panValores, VBLibrary.VB6PictureBox).Name = "panValores"
        Me.panValores.Size = New System.Drawing.Size(145, 317)
        Me.panValores.TabIndex = 5
        '
        'grpPadrao
        '
        Me.grpPadrao.Chart = Me.grpPadrao_Control
        Me.grpPadrao.Location = New System.Drawing.Point(95, 39)
        Me.grpPadrao.Name = "grpPadrao"
        Me.grpPadrao.Size = New System.Drawing.Size(2, 2)
        '
        'grpPadrao_Control
        '
        ChartArea1.AxisX.Interval = 1.0R
        ChartArea1.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea1.Name = "ChartArea1"
        Me.grpPadrao_Control.ChartAreas.Add(ChartArea1)
        Me.grpPadrao_Control.Cursor = System.Windows.Forms.Cursors.Default
        Legend1.Enabled = False
        Legend1.Name = "Legend1"
        Me.grpPadrao_Control.Legends.Add(Legend1)
        Me.grpPadrao_Control.Location = New System.Drawing.Point(95, 39)
        Me.grpPadrao_Control.Name = "grpPadrao_Control"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.grpPadrao_Control.Series.Add(Series1)
        Me.grpPadrao_Control.Size = New System.Drawing.Size(404, 328)
        Me.grpPadrao_Control.TabIndex = 12
        Me.grpPadrao_Control.Text = "Chart1"
        '
        'chkImprimirDados
        '
        CType(Me.chkImprimirDados, VBLibrary.VB6CheckBox).BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimirDados.Checked = True
        Me.chkImprimirDados.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImprimirDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimirDados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimirDados.Location = New System.Drawing.Point(32, 299)
        CType(Me.chkImprimirDados, VBLibrary.VB6CheckBox).Name = "chkImprimirDados"
        Me.chkImprimirDados.Size = New System.Drawing.Size(107, 18)
        Me.chkImprimirDados.TabIndex = 9
        Me.chkImprimirDados.Text = "Imprimir &dados"
        Me.chkImprimirDados.UseVisualStyleBackColor = False
        '
        'chkImprimirGrafico
        '
        CType(Me.chkImprimirGrafico, VBLibrary.VB6CheckBox).BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimirGrafico.Checked = True
        Me.chkImprimirGrafico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImprimirGrafico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimirGrafico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimirGrafico.Location = New System.Drawing.Point(32, 283)
        CType(Me.chkImprimirGrafico, VBLibrary.VB6CheckBox).Name = "chkImprimirGrafico"
        Me.chkImprimirGrafico.Size = New System.Drawing.Size(115, 18)
        Me.chkImprimirGrafico.TabIndex = 8
        Me.chkImprimirGrafico.Text = "Imprimir &gráfico"
        Me.chkImprimirGrafico.UseVisualStyleBackColor = False
        '
        'lvwDados
        '
        CType(Me.lvwDados, VBLibrary.VB6ListView).ListView = Me.lvwDados_Control
        Me.lvwDados.Location = New System.Drawing.Point(3, 0)
        CType(Me.lvwDados, VBLibrary.VB6ControlWrapper).Name = "lvwDados"
        Me.lvwDados.Size = New System.Drawing.Size(2, 2)
        '
        'lvwDados_Control
        '
        Me.lvwDados_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwDados_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwDados_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwDados_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwDados_Column1, Me.lvwDados_Column2})
        Me.lvwDados_Control.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvwDados_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwDados_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwDados_Control.Location = New System.Drawing.Point(3, 0)
        Me.lvwDados_Control.MultiSelect = False
        Me.lvwDados_Control.Name = "lvwDados_Control"
        Me.lvwDados_Control.ShowItemToolTips = True
        Me.lvwDados_Control.Size = New System.Drawing.Size(138, 279)
        Me.lvwDados_Control.TabIndex = 1
        Me.lvwDados_Control.UseCompatibleStateImageBehavior = False
        Me.lvwDados_Control.View = System.Windows.Forms.View.Details
        '
        'lvwDados_Column1
        '
        Me.lvwDados_Column1.Name = "lvwDados_Column1"
        Me.lvwDados_Column1.Text = "Item"
        Me.lvwDados_Column1.Width = 79
        '
        'lvwDados_Column2
        '
        Me.lvwDados_Column2.Name = "lvwDados_Column2"
        Me.lvwDados_Column2.Text = "Valor"
        Me.lvwDados_Column2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwDados_Column2.Width = 53
        '
        'panEscondeValores
        '
        CType(Me.panEscondeValores, VBLibrary.VB6SSPanel).Alignment = VBLibrary.Threed.Constants_Alignment.MiddleCenter
        CType(Me.panEscondeValores, VBLibrary.VB6Label).BackColor = System.Drawing.SystemColors.Control
        CType(Me.panEscondeValores, VBLibrary.VB6SSPanel).BackStyle = VBLibrary.Threed.Constants_BackStyle.BackTransparent
        CType(Me.panEscondeValores, VBLibrary.VB6Label).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        CType(Me.panEscondeValores, VBLibrary.VB6SSPanel).FloodType = VBLibrary.Threed.Constants_FloodType.NoFlood
        Me.panEscondeValores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panEscondeValores.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panEscondeValores.Location = New System.Drawing.Point(4, 296)
        CType(Me.panEscondeValores, VBLibrary.VB6Label).Name = "panEscondeValores"
        CType(Me.panEscondeValores, VBLibrary.VB6SSPanel).PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.PictureBackgroundTransparent
        Me.panEscondeValores.Size = New System.Drawing.Size(9, 13)
        Me.panEscondeValores.TabIndex = 7
        Me.panEscondeValores.Text = "»"
        Me.panEscondeValores.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.panEscondeValores, "Dê um clique-duplo para esconder os valores")
        '
        'sbbBotoes
        '
        CType(Me.sbbBotoes, VBLibrary.VB6UserControl).Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        CType(Me.sbbBotoes, VBLibrary.VB6UserControl).BackColor = System.Drawing.SystemColors.Control
        SbbBotoes_Botao1.AccessKey = "I"
        SbbBotoes_Botao1.CausesValidation = False
        SbbBotoes_Botao1.[Default] = True
        SbbBotoes_Botao1.Text = "Imprime"
        Me.sbbBotoes.Buttons.Add(SbbBotoes_Botao1)
        Me.sbbBotoes.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbBotoes.Dock = System.Windows.Forms.DockStyle.Top
        CType(Me.sbbBotoes, VBLibrary.VB6UserControl).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.sbbBotoes, VBLibrary.VB6UserControl).KeyPreview = True
        Me.sbbBotoes.Location = New System.Drawing.Point(0, 0)
        CType(Me.sbbBotoes, VBLibrary.VB6UserControl).Name = "sbbBotoes"
        Me.sbbBotoes.Size = New System.Drawing.Size(650, 39)
        Me.sbbBotoes.TabIndex = 11
        '
        'picGrafico
        '
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).Appearance = VBLibrary.VB6AppearanceConstants.vbAppearFlat
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).BackColor = System.Drawing.SystemColors.Control
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picGrafico.Enabled = False
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).ForeColor = System.Drawing.SystemColors.WindowText
        Me.picGrafico.Location = New System.Drawing.Point(106, 373)
        CType(Me.picGrafico, VBLibrary.VB6PictureBox).Name = "picGrafico"
        Me.picGrafico.Size = New System.Drawing.Size(86, 13)
        Me.picGrafico.TabIndex = 3
        Me.picGrafico.Tag = "Grafico"
        '
        'frmGraficoInterno
        '
        Me.CancelButton = Me.sbbBotoes
        Me.ClientSize = New System.Drawing.Size(650, 402)
        Me.Controls.Add(Me.panEstilo)
        Me.Controls.Add(Me.sbbBotoes)
        Me.Controls.Add(Me.grpPadrao_Control)
        Me.Controls.Add(Me.panValores)
        Me.Controls.Add(Me.picGrafico)
        Me.HelpContextID = 990050000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(641, 135)
        Me.Name = "frmGraficoInterno"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.imlBotoesDesabilitados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlBotoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panEstilo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEstilo.ResumeLayout(False)
        Me.panEstilo.PerformLayout()
        Me.tlbTipoGrafico_Control.ResumeLayout(False)
        Me.tlbTipoGrafico_Control.PerformLayout()
        CType(Me.tlbTipoGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panValores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panValores.ResumeLayout(False)
        CType(Me.grpPadrao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPadrao_Control, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwDados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbBotoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents imlBotoesDesabilitados As PrilaLio.SUImageList
    Public WithEvents imlBotoes As PrilaLio.SUImageList
    Public WithEvents panEstilo As PrilaLio.SUPictureBox
    Public WithEvents chkLegenda As PrilaLio.SUCheckBox
    Public WithEvents tlbTipoGrafico As VBLibrary.VB6Toolbar
    Public WithEvents tlbTipoGrafico_Control As System.Windows.Forms.ToolStrip
    Public WithEvents panValores As PrilaLio.SUPictureBox
    Public WithEvents chkImprimirDados As PrilaLio.SUCheckBox
    Public WithEvents chkImprimirGrafico As PrilaLio.SUCheckBox
    Public WithEvents lvwDados As PrilaLio.SUListView
    Public WithEvents panEscondeValores As PrilaLio.SUSSPanel
    Public WithEvents lvwDados_Control As System.Windows.Forms.ListView
    Public WithEvents sbbBotoes As PrilaLio.SUButtonBar
    Public WithEvents grpPadrao As LannoLia.cyteRel.GraphLib.Graph
    Friend WithEvents grpPadrao_Control As System.Windows.Forms.DataVisualization.Charting.Chart
    Public WithEvents picGrafico As PrilaLio.SUPictureBox
    Public WithEvents imlBotoes_Control As System.Windows.Forms.ImageList
    Public WithEvents tlbTipoGrafico_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button5 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button6 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button7 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button8 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button9 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button10 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button11 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button12 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button13 As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbTipoGrafico_Button14 As System.Windows.Forms.ToolStripButton
    Public WithEvents lvwDados_Column1 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwDados_Column2 As System.Windows.Forms.ColumnHeader
    Public WithEvents imlBotoesDesabilitados_Control As System.Windows.Forms.ImageList
    Private WithEvents panEscondeEstilo As PrilaLio.SUSSPanel
End Class
End Namespace
