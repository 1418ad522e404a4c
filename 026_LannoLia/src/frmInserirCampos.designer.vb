Imports VBLibrary
Imports PrilaLio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInserirCampos
    Inherits PrilaLio.SUForm

    'Destrói a instancia do objeto
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInserirCampos))
        Me.imlQuerys = New PrilaLio.SUImageList()
        Me.lvwCampos = New PrilaLio.SUListView()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.cboFormato = New PrilaLio.SUComboBox()
        Me.cmdNiveis_001 = New PrilaLio.SUFocusButton()
        Me.cmdTipoVisualizacao_000 = New PrilaLio.SUFocusButton()
        Me.cmdTipoVisualizacao_001 = New PrilaLio.SUFocusButton()
        Me.cmdNiveis_000 = New PrilaLio.SUFocusButton()
        Me.cmdAbandona = New PrilaLio.SUCommandButton()
        Me.cmdInserirCampo = New PrilaLio.SUCommandButton()
        Me.txtnmDocumento = New PrilaLio.SUTextBox()
        Me.lstChaves = New PrilaLio.SUListBox()
        Me.txtDocumento = New PrilaLio.SUTextBox()
        Me.txtnmAplicacao = New PrilaLio.SUTextBox()
        Me.mskProcura = New PrilaLio.BravoVex()
        Me.tvwQuerys = New PrilaLio.SUTreeView()
        Me.lblFormato = New PrilaLio.SULabel()
        Me.lvwCampos_Control = New System.Windows.Forms.ListView()
        Me.lvwCampos_Column1 = New System.Windows.Forms.ColumnHeader()
        Me.lvwCampos_Column2 = New System.Windows.Forms.ColumnHeader()
        Me.imlQuerys_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imlQuerys, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwCampos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlQuerys
        '
        Me.imlQuerys.BackColor = System.Drawing.SystemColors.Window
        Me.imlQuerys.ImageList = Me.imlQuerys_Control
        Me.imlQuerys.MaskColor = System.Drawing.Color.Magenta
        Me.imlQuerys.Name = "imlQuerys"
        Me.imlQuerys.Name6 = "imlQuerys"
        Me.imlQuerys.ParentForm = Me
        '
        'imlQuerys_Control
        '
        Me.imlQuerys_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlQuerys_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlQuerys_Control.ImageStream = CType(resources.GetObject("imlQuerys_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlQuerys_Control.Images.SetKeyName(0, "Aberto")
        Me.imlQuerys_Control.Images.SetKeyName(1, "Fechado")
        Me.imlQuerys_Control.Images.SetKeyName(2, "Folha")
        Me.imlQuerys_Control.Images.SetKeyName(3, "Repetitivo")
        '
        'lvwCampos
        '
        Me.lvwCampos.ListView = Me.lvwCampos_Control
        Me.lvwCampos.Location = New System.Drawing.Point(8, 28)
        Me.lvwCampos.Name = "lvwCampos"
        Me.lvwCampos.Size = New System.Drawing.Size(2, 2)
        Me.lvwCampos.SmallIcons = Me.imlQuerys
        Me.lvwCampos.Sorted = True
        '
        'lvwCampos_Control
        '
        Me.lvwCampos_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwCampos_Column1, Me.lvwCampos_Column2})
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(-12, 268)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(569, 5)
        Me.Frame1.TabIndex = 15
        '
        'cboFormato
        '
        Me.cboFormato.Enabled = False
        Me.cboFormato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFormato.Location = New System.Drawing.Point(60, 240)
        Me.cboFormato.Name = "cboFormato"
        Me.cboFormato.Size = New System.Drawing.Size(449, 21)
        Me.cboFormato.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboFormato.TabIndex = 2
        '
        'cmdNiveis_001
        '
        Me.ToolTip1.SetToolTip(Me.cmdNiveis_001, "Expande")
        Me.cmdNiveis_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNiveis_001.Location = New System.Drawing.Point(407, 4)
        Me.cmdNiveis_001.Name = "cmdNiveis_001"
        Me.cmdNiveis_001.Picture = CType(resources.GetObject("cmdNiveis_001.Picture"), System.Drawing.Image)
        Me.cmdNiveis_001.Size = New System.Drawing.Size(19, 19)
        Me.cmdNiveis_001.TabIndex = 6
        Me.cmdNiveis_001.TabStop = False
        '
        'cmdTipoVisualizacao_000
        '
        Me.ToolTip1.SetToolTip(Me.cmdTipoVisualizacao_000, "Árvore")
        Me.cmdTipoVisualizacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTipoVisualizacao_000.Location = New System.Drawing.Point(469, 4)
        Me.cmdTipoVisualizacao_000.Name = "cmdTipoVisualizacao_000"
        Me.cmdTipoVisualizacao_000.Picture = CType(resources.GetObject("cmdTipoVisualizacao_000.Picture"), System.Drawing.Image)
        Me.cmdTipoVisualizacao_000.Size = New System.Drawing.Size(19, 19)
        Me.cmdTipoVisualizacao_000.TabIndex = 8
        '
        'cmdTipoVisualizacao_001
        '
        Me.ToolTip1.SetToolTip(Me.cmdTipoVisualizacao_001, "Lista")
        Me.cmdTipoVisualizacao_001.Caption = "Listar"
        Me.cmdTipoVisualizacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTipoVisualizacao_001.Location = New System.Drawing.Point(488, 4)
        Me.cmdTipoVisualizacao_001.Name = "cmdTipoVisualizacao_001"
        Me.cmdTipoVisualizacao_001.Picture = CType(resources.GetObject("cmdTipoVisualizacao_001.Picture"), System.Drawing.Image)
        Me.cmdTipoVisualizacao_001.Size = New System.Drawing.Size(19, 19)
        Me.cmdTipoVisualizacao_001.TabIndex = 9
        '
        'cmdNiveis_000
        '
        Me.ToolTip1.SetToolTip(Me.cmdNiveis_000, "Agrupa")
        Me.cmdNiveis_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNiveis_000.Location = New System.Drawing.Point(426, 4)
        Me.cmdNiveis_000.Name = "cmdNiveis_000"
        Me.cmdNiveis_000.Picture = CType(resources.GetObject("cmdNiveis_000.Picture"), System.Drawing.Image)
        Me.cmdNiveis_000.Size = New System.Drawing.Size(19, 19)
        Me.cmdNiveis_000.TabIndex = 7
        Me.cmdNiveis_000.TabStop = False
        '
        'cmdAbandona
        '
        Me.CancelButton = Me.cmdAbandona
        Me.cmdAbandona.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAbandona.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbandona.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbandona.HelpContextID = 1030
        Me.cmdAbandona.Location = New System.Drawing.Point(421, 280)
        Me.cmdAbandona.Name = "cmdAbandona"
        Me.cmdAbandona.Size = New System.Drawing.Size(85, 25)
        Me.cmdAbandona.TabIndex = 4
        Me.cmdAbandona.Text = "&Cancela"
        '
        'cmdInserirCampo
        '
        Me.AcceptButton = Me.cmdInserirCampo
        Me.cmdInserirCampo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInserirCampo.Enabled = False
        Me.cmdInserirCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInserirCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInserirCampo.HelpContextID = 1030
        Me.cmdInserirCampo.Location = New System.Drawing.Point(332, 280)
        Me.cmdInserirCampo.Name = "cmdInserirCampo"
        Me.cmdInserirCampo.Size = New System.Drawing.Size(85, 25)
        Me.cmdInserirCampo.TabIndex = 3
        Me.cmdInserirCampo.Text = "&Insere"
        '
        'txtnmDocumento
        '
        Me.txtnmDocumento.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
        Me.txtnmDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnmDocumento.Location = New System.Drawing.Point(376, 436)
        Me.txtnmDocumento.Name = "txtnmDocumento"
        Me.txtnmDocumento.Size = New System.Drawing.Size(117, 19)
        Me.txtnmDocumento.TabIndex = 13
        Me.txtnmDocumento.TabStop = False
        Me.txtnmDocumento.Visible = False
        '
        'lstChaves
        '
        Me.lstChaves.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChaves.Location = New System.Drawing.Point(8, 416)
        Me.lstChaves.Name = "lstChaves"
        Me.lstChaves.Size = New System.Drawing.Size(117, 17)
        Me.lstChaves.TabIndex = 12
        Me.lstChaves.TabStop = False
        Me.lstChaves.Visible = False
        '
        'txtDocumento
        '
        Me.txtDocumento.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
        Me.txtDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocumento.Location = New System.Drawing.Point(256, 436)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(117, 19)
        Me.txtDocumento.TabIndex = 11
        Me.txtDocumento.TabStop = False
        Me.txtDocumento.Visible = False
        '
        'txtnmAplicacao
        '
        Me.txtnmAplicacao.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
        Me.txtnmAplicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnmAplicacao.Location = New System.Drawing.Point(132, 436)
        Me.txtnmAplicacao.Name = "txtnmAplicacao"
        Me.txtnmAplicacao.Size = New System.Drawing.Size(117, 19)
        Me.txtnmAplicacao.TabIndex = 10
        Me.txtnmAplicacao.TabStop = False
        Me.txtnmAplicacao.Visible = False
        '
        'mskProcura
        '
        Me.mskProcura.Caption = "Procurar por:"
        Me.mskProcura.ConsiderNullAsZero = False
        Me.mskProcura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcura.Location = New System.Drawing.Point(8, 4)
        Me.mskProcura.MaxLength = 50
        Me.mskProcura.Name = "mskProcura"
        Me.mskProcura.Size = New System.Drawing.Size(437, 19)
        Me.mskProcura.TabIndex = 5
        Me.mskProcura.Text = ""
        '
        'tvwQuerys
        '
        Me.tvwQuerys.CheckBoxes = False
        Me.tvwQuerys.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwQuerys.ImageList = Me.imlQuerys
        Me.tvwQuerys.Indentation = 16.66667!
        Me.tvwQuerys.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwQuerys.LineStyle = VBLibrary.MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.tvwQuerys.Location = New System.Drawing.Point(8, 28)
        Me.tvwQuerys.Name = "tvwQuerys"
        Me.tvwQuerys.Size = New System.Drawing.Size(501, 205)
        Me.tvwQuerys.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
        Me.tvwQuerys.TabIndex = 0
        '
        'lblFormato
        '
        Me.lblFormato.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblFormato.AutoSize = False
        Me.lblFormato.BackColor = System.Drawing.SystemColors.Control
        Me.lblFormato.Enabled = False
        Me.lblFormato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormato.Location = New System.Drawing.Point(0, 244)
        Me.lblFormato.Name = "lblFormato"
        Me.lblFormato.Size = New System.Drawing.Size(53, 13)
        Me.lblFormato.TabIndex = 14
        Me.lblFormato.Text = "Formato:"
        '
        'lvwCampos_Control
        '
        Me.lvwCampos_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwCampos_Control.AllowColumnReorder = True
        Me.lvwCampos_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwCampos_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwCampos_Control.BackgroundImageTiled = False
        Me.lvwCampos_Control.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lvwCampos_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwCampos_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwCampos_Control.FullRowSelect = True
        Me.lvwCampos_Control.HideSelection = False
        Me.lvwCampos_Control.LabelEdit = False
        Me.lvwCampos_Control.LabelWrap = True
        Me.lvwCampos_Control.Location = New System.Drawing.Point(8, 28)
        Me.lvwCampos_Control.MultiSelect = False
        Me.lvwCampos_Control.Name = "lvwCampos_Control"
        Me.lvwCampos_Control.ShowItemToolTips = True
        Me.lvwCampos_Control.Size = New System.Drawing.Size(501, 205)
        Me.lvwCampos_Control.SmallImageList = Me.imlQuerys.ImageList
        Me.lvwCampos_Control.TabIndex = 1
        Me.lvwCampos_Control.View = System.Windows.Forms.View.Details
        '
        'lvwCampos_Column1
        '
        Me.lvwCampos_Column1.Name = "lvwCampos_Column1"
        Me.lvwCampos_Column1.Text = "Campo"
        Me.lvwCampos_Column1.Width = 233
        '
        'lvwCampos_Column2
        '
        Me.lvwCampos_Column2.Name = "lvwCampos_Column2"
        Me.lvwCampos_Column2.Text = "Tabela"
        Me.lvwCampos_Column2.Width = 200
        '
        'imlQuerys_Control
        '
        Me.imlQuerys_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Aberto" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "Fechado" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" & Global.Microsoft.VisualBasic.ChrW(13) & "Folha" & Global.Microsoft.VisualBasic.ChrW(10) & "Key4" & Global.Microsoft.VisualBasic.ChrW(13) & "Repetitivo" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmInserirCampos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(517, 312)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(324, 202)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmInserirCampos"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = " "
        Me.Controls.Add(Me.lvwCampos)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cboFormato)
        Me.Controls.Add(Me.cmdNiveis_001)
        Me.Controls.Add(Me.cmdTipoVisualizacao_000)
        Me.Controls.Add(Me.cmdTipoVisualizacao_001)
        Me.Controls.Add(Me.cmdNiveis_000)
        Me.Controls.Add(Me.cmdAbandona)
        Me.Controls.Add(Me.cmdInserirCampo)
        Me.Controls.Add(Me.txtnmDocumento)
        Me.Controls.Add(Me.lstChaves)
        Me.Controls.Add(Me.txtDocumento)
        Me.Controls.Add(Me.txtnmAplicacao)
        Me.Controls.Add(Me.mskProcura)
        Me.Controls.Add(Me.tvwQuerys)
        Me.Controls.Add(Me.lblFormato)
        Me.Controls.Add(Me.lvwCampos_Control)
        CType(Me.imlQuerys, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwCampos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region " Controls "
    Public WithEvents imlQuerys As PrilaLio.SUImageList
    Public WithEvents lvwCampos As PrilaLio.SUListView
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents cboFormato As PrilaLio.SUComboBox
    Public WithEvents cmdNiveis_001 As PrilaLio.SUFocusButton
    Public WithEvents cmdTipoVisualizacao_000 As PrilaLio.SUFocusButton
    Public WithEvents cmdTipoVisualizacao_001 As PrilaLio.SUFocusButton
    Public WithEvents cmdNiveis_000 As PrilaLio.SUFocusButton
    Public WithEvents cmdAbandona As PrilaLio.SUCommandButton
    Public WithEvents cmdInserirCampo As PrilaLio.SUCommandButton
    Public WithEvents txtnmDocumento As PrilaLio.SUTextBox
    Public WithEvents lstChaves As PrilaLio.SUListBox
    Public WithEvents txtDocumento As PrilaLio.SUTextBox
    Public WithEvents txtnmAplicacao As PrilaLio.SUTextBox
    Public WithEvents mskProcura As PrilaLio.BravoVex
    Public WithEvents tvwQuerys As PrilaLio.SUTreeView
    Public WithEvents lblFormato As PrilaLio.SULabel
    Public WithEvents lvwCampos_Control As System.Windows.Forms.ListView
    Public WithEvents lvwCampos_Column1 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwCampos_Column2 As System.Windows.Forms.ColumnHeader
    Public WithEvents imlQuerys_Control As System.Windows.Forms.ImageList
#End Region

End Class
