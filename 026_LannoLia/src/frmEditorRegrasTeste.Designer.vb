<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorRegrasTeste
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorRegrasTeste))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.ImageList1 = New PrilaLio.SUImageList()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgValores = New PrilaLio.SUGrid()
        Me.lvwTesteRegra = New PrilaLio.SUListView()
        Me.lblNomeChamada = New PrilaLio.SULabel()
        Me.ImageList1_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwTesteRegra_Control = New System.Windows.Forms.ListView()
        Me.lvwTesteRegra_Column1 = New System.Windows.Forms.ColumnHeader()
        Me.lvwTesteRegra_Column2 = New System.Windows.Forms.ColumnHeader()
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgValores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgValores.SuspendLayout()
        CType(Me.lvwTesteRegra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.BackColor = System.Drawing.SystemColors.Window
        Me.ImageList1.ImageList = Me.ImageList1_Control
        Me.ImageList1.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1.Name = "ImageList1"
        Me.ImageList1.Name6 = "ImageList1"
        Me.ImageList1.ParentForm = Me
        Me.ImageList1_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1_Control.ImageStream = CType(resources.GetObject("ImageList1_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_Control.Images.SetKeyName(0, "REGRAEXECUTADA")
        Me.ImageList1_Control.Images.SetKeyName(1, "REGRANAOEXECUTOU")
        Me.ImageList1_Control.Images.SetKeyName(2, "REGRAABORTADA")
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(820, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'SUButtonBarButton1
        '
        SUButtonBarButton1.AccessKey = "V"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.[Default] = False
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Valida"
        SUButtonBarButton1.Visible = True
        '
        'SUButtonBarButton2
        '
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Limpa"
        SUButtonBarButton2.Visible = True
        '
        'trgValores
        '
        Me.trgValores.Editable = True
        Me.trgValores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgValores.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgValores.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgValores.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgValores.Layouts.Add(SUGridLayout1)
        Me.trgValores.Location = New System.Drawing.Point(8, 56)
        Me.trgValores.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.HeaderOnly
        Me.trgValores.Name = "trgValores"
        Me.trgValores.SelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.trgValores.SelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.trgValores.Size = New System.Drawing.Size(321, 394)
        Me.trgValores.TabIndex = 1
        Me.trgValores.UserLayout = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        '
        'SUGridColumn1
        '
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.ColumnType = PrilaLio.SUGridColumnType.Text
        SUGridColumn1.DataType = PrilaLio.SUGridColumnDataType.VB6_String
        SUGridColumn1.Editable = False
        SUGridColumn1.FetchAttributes = False
        SUGridColumn1.Field = ""
        SUGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.Regular
        SUGridColumn1.Header = "Campo"
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.Regular
        SUGridColumn1.HelpButton = False
        SUGridColumn1.HelpContextID = 0
        SUGridColumn1.LeaveIfEmpty = False
        SUGridColumn1.LeaveIfZero = False
        SUGridColumn1.Length = 5
        SUGridColumn1.Mask = ""
        SUGridColumn1.Required = False
        SUGridColumn1.VListType = PrilaLio.SUGridVListType.None
        SUGridColumn1.Visible = True
        SUGridColumn1.Width = 30
        '
        'SUGridColumn2
        '
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn2.ColumnType = PrilaLio.SUGridColumnType.Text
        SUGridColumn2.DataType = PrilaLio.SUGridColumnDataType.VB6_String
        SUGridColumn2.Editable = True
        SUGridColumn2.FetchAttributes = False
        SUGridColumn2.Field = ""
        SUGridColumn2.FontStyle = PrilaLio.SUGridFontStyle.Regular
        SUGridColumn2.Header = "Valor"
        SUGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn2.HeaderFontStyle = PrilaLio.SUGridFontStyle.Regular
        SUGridColumn2.HelpButton = True
        SUGridColumn2.HelpContextID = 0
        SUGridColumn2.LeaveIfEmpty = False
        SUGridColumn2.LeaveIfZero = False
        SUGridColumn2.Length = 0
        SUGridColumn2.Mask = ""
        SUGridColumn2.Required = False
        SUGridColumn2.VListType = PrilaLio.SUGridVListType.None
        SUGridColumn2.Visible = True
        SUGridColumn2.Width = 22
        '
        'lvwTesteRegra
        '
        Me.lvwTesteRegra.ListView = Me.lvwTesteRegra_Control
        Me.lvwTesteRegra.Location = New System.Drawing.Point(340, 56)
        Me.lvwTesteRegra.Name = "lvwTesteRegra"
        Me.lvwTesteRegra.Size = New System.Drawing.Size(2, 2)
        Me.lvwTesteRegra.SmallIcons = Me.ImageList1
        Me.lvwTesteRegra_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwTesteRegra_Column1, Me.lvwTesteRegra_Column2})
        '
        'lblNomeChamada
        '
        Me.lblNomeChamada.AutoSize = False
        Me.lblNomeChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeChamada.Location = New System.Drawing.Point(8, 40)
        Me.lblNomeChamada.Name = "lblNomeChamada"
        Me.lblNomeChamada.Size = New System.Drawing.Size(389, 13)
        Me.lblNomeChamada.TabIndex = 3
        Me.lblNomeChamada.Text = "Chamada:"
        '
        'ImageList1_Control
        '
        Me.ImageList1_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "REGRAEXECUTADA" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "REGRANAOEXECUTOU" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" &
    "" & Global.Microsoft.VisualBasic.ChrW(13) & "REGRAABORTADA" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lvwTesteRegra_Control
        '
        Me.lvwTesteRegra_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwTesteRegra_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwTesteRegra_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwTesteRegra_Control.BackgroundImageTiled = False
        Me.lvwTesteRegra_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwTesteRegra_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwTesteRegra_Control.FullRowSelect = True
        Me.lvwTesteRegra_Control.GridLines = True
        Me.lvwTesteRegra_Control.HideSelection = True
        Me.lvwTesteRegra_Control.LabelEdit = False
        Me.lvwTesteRegra_Control.LabelWrap = True
        Me.lvwTesteRegra_Control.Location = New System.Drawing.Point(340, 56)
        Me.lvwTesteRegra_Control.MultiSelect = False
        Me.lvwTesteRegra_Control.Name = "lvwTesteRegra_Control"
        Me.lvwTesteRegra_Control.ShowItemToolTips = True
        Me.lvwTesteRegra_Control.Size = New System.Drawing.Size(472, 393)
        Me.lvwTesteRegra_Control.SmallImageList = Me.ImageList1.ImageList
        Me.lvwTesteRegra_Control.TabIndex = 2
        Me.lvwTesteRegra_Control.View = System.Windows.Forms.View.Details
        '
        'lvwTesteRegra_Column1
        '
        Me.lvwTesteRegra_Column1.Name = "lvwTesteRegra_Column1"
        Me.lvwTesteRegra_Column1.Text = "Status"
        Me.lvwTesteRegra_Column1.Width = 133
        '
        'lvwTesteRegra_Column2
        '
        Me.lvwTesteRegra_Column2.Name = "lvwTesteRegra_Column2"
        Me.lvwTesteRegra_Column2.Text = "Nome  da Regra"
        Me.lvwTesteRegra_Column2.Width = 333
        '
        'frmEditorRegrasTeste
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(820, 460)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(262, 164)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmEditorRegrasTeste"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Validador de Regras"
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgValores)
        Me.Controls.Add(Me.lvwTesteRegra)
        Me.Controls.Add(Me.lblNomeChamada)
        Me.Controls.Add(Me.lvwTesteRegra_Control)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgValores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgValores.ResumeLayout(False)
        CType(Me.lvwTesteRegra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ImageList1 As PrilaLio.SUImageList
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents trgValores As PrilaLio.SUGrid
    Public WithEvents lvwTesteRegra As PrilaLio.SUListView
    Public WithEvents lblNomeChamada As PrilaLio.SULabel
    Public WithEvents ImageList1_Control As System.Windows.Forms.ImageList
    Public WithEvents lvwTesteRegra_Control As System.Windows.Forms.ListView
    Public WithEvents lvwTesteRegra_Column1 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwTesteRegra_Column2 As System.Windows.Forms.ColumnHeader
End Class
