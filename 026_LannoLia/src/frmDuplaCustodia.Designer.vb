<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuplaCustodia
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDuplaCustodia))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.imgTrueGrid = New PrilaLio.SUImageList()
        Me.Picture5 = New PrilaLio.SUPictureBox()
        Me.Image7 = New PrilaLio.SUImage()
        Me.Picture4 = New PrilaLio.SUPictureBox()
        Me.Image6 = New PrilaLio.SUImage()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgDuplaCustodia = New PrilaLio.SUGrid()
        Me.lblTituloMenu = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuGrupoUsuarios = New PrilaLio.SUMenu()
        Me.imgTrueGrid_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imgTrueGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture5.SuspendLayout()
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture4.SuspendLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgDuplaCustodia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgDuplaCustodia.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgTrueGrid
        '
        Me.imgTrueGrid.BackColor = System.Drawing.SystemColors.Window
        Me.imgTrueGrid.ImageList = Me.imgTrueGrid_Control
        Me.imgTrueGrid.MaskColor = System.Drawing.Color.Lime
        Me.imgTrueGrid.Name = "imgTrueGrid"
        Me.imgTrueGrid.Name6 = "imgTrueGrid"
        Me.imgTrueGrid.ParentForm = Me
        '
        'imgTrueGrid_Control
        '
        Me.imgTrueGrid_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgTrueGrid_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTrueGrid_Control.ImageStream = CType(resources.GetObject("imgTrueGrid_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'Picture5
        '
        Me.Picture5.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Picture5.BackColor = System.Drawing.SystemColors.Control
        Me.Picture5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture5.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture5.Location = New System.Drawing.Point(220, 86)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.Size = New System.Drawing.Size(13, 13)
        Me.Picture5.TabIndex = 3
        '
        'Image7
        '
        Me.Image7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image7.Location = New System.Drawing.Point(0, 0)
        Me.Image7.Name = "Image7"
        Me.Image7.Picture = CType(resources.GetObject("Image7.Picture"), System.Drawing.Image)
        Me.Image7.Size = New System.Drawing.Size(12, 12)
        Me.Image7.Stretch = False
        Me.ToolTip1.SetToolTip(Me.Image7, "Usuário ou grupo de usuários")
        '
        'Picture4
        '
        Me.Picture4.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Picture4.BackColor = System.Drawing.SystemColors.Control
        Me.Picture4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture4.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture4.Location = New System.Drawing.Point(197, 86)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.Size = New System.Drawing.Size(13, 13)
        Me.Picture4.TabIndex = 2
        '
        'Image6
        '
        Me.Image6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image6.Location = New System.Drawing.Point(0, 0)
        Me.Image6.Name = "Image6"
        Me.Image6.Picture = CType(resources.GetObject("Image6.Picture"), System.Drawing.Image)
        Me.Image6.Size = New System.Drawing.Size(12, 12)
        Me.Image6.Stretch = False
        Me.ToolTip1.SetToolTip(Me.Image6, "Permissão mediante autorização")
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Limpa"
        SUButtonBarButton2.Visible = True
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(495, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'trgDuplaCustodia
        '
        Me.trgDuplaCustodia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDuplaCustodia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trgDuplaCustodia.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgDuplaCustodia.HeaderForeColor = System.Drawing.SystemColors.ControlText
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        Me.trgDuplaCustodia.Layouts.Add(SUGridLayout1)
        Me.trgDuplaCustodia.LineInsertType = PrilaLio.SUGridLineInsertType.suLineInsertEnd
        Me.trgDuplaCustodia.Location = New System.Drawing.Point(8, 84)
        Me.trgDuplaCustodia.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.suGridMarqueeRowMarquee
        Me.trgDuplaCustodia.Name = "trgDuplaCustodia"
        Me.trgDuplaCustodia.RemoveEmptyRowOnExit = True
        Me.trgDuplaCustodia.Size = New System.Drawing.Size(477, 52)
        Me.trgDuplaCustodia.TabIndex = 1
        Me.trgDuplaCustodia.UserLayout = False
        '
        'SUGridColumn1
        '
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.suAlignLeft
        SUGridColumn1.ColumnType = PrilaLio.SUGridColumnType.suCheckBox
        SUGridColumn1.DataType = PrilaLio.SUGridColumnDataType.suText
        SUGridColumn1.Editable = False
        SUGridColumn1.FetchAttributes = True
        SUGridColumn1.Field = ""
        SUGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.suFontRegular
        SUGridColumn1.Header = "Ação"
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.suAlignLeft
        SUGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.suFontBold
        SUGridColumn1.HelpButton = False
        SUGridColumn1.HelpContextID = 0
        SUGridColumn1.LeaveIfEmpty = False
        SUGridColumn1.LeaveIfZero = False
        SUGridColumn1.Length = 5
        SUGridColumn1.Mask = ""
        SUGridColumn1.Required = False
        SUGridColumn1.VListType = PrilaLio.SUGridVListType.suNone
        SUGridColumn1.Visible = True
        SUGridColumn1.Width = 30
        '
        'SUGridColumn2
        '
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.suAlignCenter
        SUGridColumn2.ColumnType = PrilaLio.SUGridColumnType.suCheckBox
        SUGridColumn2.DataType = PrilaLio.SUGridColumnDataType.suBoolean
        SUGridColumn2.Editable = False
        SUGridColumn2.FetchAttributes = False
        SUGridColumn2.Field = ""
        SUGridColumn2.FontStyle = PrilaLio.SUGridFontStyle.suFontRegular
        SUGridColumn2.Header = ""
        SUGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.suAlignCenter
        SUGridColumn2.HeaderFontStyle = PrilaLio.SUGridFontStyle.suFontBold
        SUGridColumn2.HelpButton = False
        SUGridColumn2.HelpContextID = 0
        SUGridColumn2.LeaveIfEmpty = False
        SUGridColumn2.LeaveIfZero = False
        SUGridColumn2.Length = 5
        SUGridColumn2.Mask = ""
        SUGridColumn2.Required = False
        SUGridColumn2.VListType = PrilaLio.SUGridVListType.suNone
        SUGridColumn2.Visible = True
        SUGridColumn2.Width = 3
        '
        'SUGridColumn3
        '
        SUGridColumn3.Alignment = PrilaLio.SUGridAlignment.suAlignCenter
        SUGridColumn3.ColumnType = PrilaLio.SUGridColumnType.suCheckBox
        SUGridColumn3.DataType = PrilaLio.SUGridColumnDataType.suBoolean
        SUGridColumn3.Editable = False
        SUGridColumn3.FetchAttributes = False
        SUGridColumn3.Field = ""
        SUGridColumn3.FontStyle = PrilaLio.SUGridFontStyle.suFontRegular
        SUGridColumn3.Header = ""
        SUGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.suAlignCenter
        SUGridColumn3.HeaderFontStyle = PrilaLio.SUGridFontStyle.suFontBold
        SUGridColumn3.HelpButton = False
        SUGridColumn3.HelpContextID = 0
        SUGridColumn3.LeaveIfEmpty = False
        SUGridColumn3.LeaveIfZero = False
        SUGridColumn3.Length = 5
        SUGridColumn3.Mask = ""
        SUGridColumn3.Required = False
        SUGridColumn3.VListType = PrilaLio.SUGridVListType.suNone
        SUGridColumn3.Visible = True
        SUGridColumn3.Width = 3
        '
        'SUGridColumn5
        '
        SUGridColumn5.Alignment = PrilaLio.SUGridAlignment.suAlignLeft
        SUGridColumn5.ColumnType = PrilaLio.SUGridColumnType.suCheckBox
        SUGridColumn5.DataType = PrilaLio.SUGridColumnDataType.suText
        SUGridColumn5.Editable = False
        SUGridColumn5.FetchAttributes = False
        SUGridColumn5.Field = ""
        SUGridColumn5.FontStyle = PrilaLio.SUGridFontStyle.suFontRegular
        SUGridColumn5.Header = "Autorizador"
        SUGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.suAlignLeft
        SUGridColumn5.HeaderFontStyle = PrilaLio.SUGridFontStyle.suFontBold
        SUGridColumn5.HelpButton = False
        SUGridColumn5.HelpContextID = 0
        SUGridColumn5.LeaveIfEmpty = False
        SUGridColumn5.LeaveIfZero = False
        SUGridColumn5.Length = 5
        SUGridColumn5.Mask = ""
        SUGridColumn5.Required = False
        SUGridColumn5.VListType = PrilaLio.SUGridVListType.suNone
        SUGridColumn5.Visible = True
        SUGridColumn5.Width = 20
        '
        'lblTituloMenu
        '
        Me.lblTituloMenu.AutoSize = False
        Me.lblTituloMenu.BackColor = System.Drawing.SystemColors.Control
        Me.lblTituloMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTituloMenu.Location = New System.Drawing.Point(48, 64)
        Me.lblTituloMenu.Name = "lblTituloMenu"
        Me.lblTituloMenu.Size = New System.Drawing.Size(433, 17)
        Me.lblTituloMenu.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Menu:"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuGrupoUsuarios
        '
        Me.mnuGrupoUsuarios.Caption = "GrupoUsuarios"
        Me.mnuGrupoUsuarios.Enabled = False
        Me.mnuGrupoUsuarios.Name = "mnuGrupoUsuarios"
        Me.mnuGrupoUsuarios.Tag = "GruposUsuarios"
        Me.mnuGrupoUsuarios.Visible = False
        '
        'frmDuplaCustodia
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(495, 143)
        Me.HelpContextID = 990350000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(200, 309)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmDuplaCustodia"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Dupla custódia de ações"
        Me.Controls.Add(Me.Picture5)
        Me.Picture5.Controls.Add(Me.Image7)
        Me.Controls.Add(Me.Picture4)
        Me.Picture4.Controls.Add(Me.Image6)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgDuplaCustodia)
        Me.Controls.Add(Me.lblTituloMenu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MenuStrip1.Items.Add(Me.mnuGrupoUsuarios)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imgTrueGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture5.ResumeLayout(False)
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture4.ResumeLayout(False)
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgDuplaCustodia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgDuplaCustodia.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents imgTrueGrid As PrilaLio.SUImageList
    Public WithEvents Picture5 As PrilaLio.SUPictureBox
    Public WithEvents Image7 As PrilaLio.SUImage
    Public WithEvents Picture4 As PrilaLio.SUPictureBox
    Public WithEvents Image6 As PrilaLio.SUImage
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents trgDuplaCustodia As PrilaLio.SUGrid
    Public WithEvents lblTituloMenu As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents imgTrueGrid_Control As System.Windows.Forms.ImageList

End Class
