<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVara
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVara))
        Me.imgEmail = New PrilaLio.SUImageList()
        Me.picEmailHabilitado = New PrilaLio.SUPictureBox()
        Me.mskcdServentiaTJ = New PrilaLio.BravoVex()
        Me.mskdsVara = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.trgJuiz = New PrilaLio.SUGrid()
        Me.trgJuiz_L01 = New PrilaLio.SUGridLayout()
        Me.trgJuiz_L01C01 = New PrilaLio.SUGridColumn()
        Me.trgJuiz_L01C02 = New PrilaLio.SUGridColumn()
        Me.trgJuiz_L02 = New PrilaLio.SUGridLayout()
        Me.trgJuiz_L02C01 = New PrilaLio.SUGridColumn()
        Me.trgJuiz_L02C02 = New PrilaLio.SUGridColumn()
        Me.trgJuiz_L02C03 = New PrilaLio.SUGridColumn()
        Me.mskdsEmail = New PrilaLio.BravoVex()
        Me.Label4 = New PrilaLio.SULabel()
        Me.imgEmail_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdServentiaTJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgJuiz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgJuiz.SuspendLayout()
        CType(Me.mskdsEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgEmail
        '
        Me.imgEmail.BackColor = System.Drawing.SystemColors.Control
        Me.imgEmail.ImageList = Me.imgEmail_Control
        Me.imgEmail.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmail.Name = "imgEmail"
        Me.imgEmail.Name6 = "imgEmail"
        Me.imgEmail.ParentForm = Me
        '
        'imgEmail_Control
        '
        Me.imgEmail_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgEmail_Control.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgEmail_Control.ImageStream = CType(resources.GetObject("imgEmail_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'picEmailHabilitado
        '
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado, "Prepara E-mail")
        Me.picEmailHabilitado.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picEmailHabilitado.BackColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picEmailHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picEmailHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado.Location = New System.Drawing.Point(448, 141)
        Me.picEmailHabilitado.Name = "picEmailHabilitado"
        Me.picEmailHabilitado.Picture = CType(resources.GetObject("picEmailHabilitado.Picture"), System.Drawing.Image)
        Me.picEmailHabilitado.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado.TabIndex = 6
        '
        'mskcdServentiaTJ
        '
        Me.mskcdServentiaTJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdServentiaTJ.Caption = "Código TJ:"
        Me.mskcdServentiaTJ.ConsiderNullAsZero = False
        Me.mskcdServentiaTJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdServentiaTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdServentiaTJ.Location = New System.Drawing.Point(8, 115)
        Me.mskcdServentiaTJ.Mask = "######"
        Me.mskcdServentiaTJ.Name = "mskcdServentiaTJ"
        Me.mskcdServentiaTJ.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdServentiaTJ.Size = New System.Drawing.Size(112, 19)
        Me.mskcdServentiaTJ.TabIndex = 3
        Me.mskcdServentiaTJ.Text = ""
        '
        'mskdsVara
        '
        Me.mskdsVara.Caption = "Descrição:"
        Me.mskdsVara.ConsiderNullAsZero = False
        Me.mskdsVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsVara.Location = New System.Drawing.Point(8, 91)
        Me.mskdsVara.MaxLength = 50
        Me.mskdsVara.Name = "mskdsVara"
        Me.mskdsVara.Size = New System.Drawing.Size(436, 19)
        Me.mskdsVara.TabIndex = 2
        Me.mskdsVara.Text = ""
        '
        'mskcdVara
        '
        Me.mskcdVara.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdVara.Caption = "Vara:"
        Me.mskcdVara.ConsiderNullAsZero = False
        Me.mskcdVara.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdVara.HelpButton = True
        Me.mskcdVara.Location = New System.Drawing.Point(32, 67)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdVara.Size = New System.Drawing.Size(106, 19)
        Me.mskcdVara.TabIndex = 1
        Me.mskcdVara.Text = ""
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.DescriptionLength = 25
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(28, 43)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdOrgao.Size = New System.Drawing.Size(375, 19)
        Me.mskcdOrgao.TabIndex = 0
        Me.mskcdOrgao.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(477, 39)
        Me.sbbButtonBar.TabIndex = 7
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
        'trgJuiz
        '
        Me.trgJuiz.Editable = True
        Me.trgJuiz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgJuiz.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgJuiz.Layouts.Add(Me.trgJuiz_L01)
        Me.trgJuiz.Layouts.Add(Me.trgJuiz_L02)
        Me.trgJuiz.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgJuiz.Location = New System.Drawing.Point(11, 182)
        Me.trgJuiz.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.Row
        Me.trgJuiz.Name = "trgJuiz"
        Me.trgJuiz.RemoveEmptyRowOnExit = True
        Me.trgJuiz.Size = New System.Drawing.Size(433, 70)
        Me.trgJuiz.TabIndex = 5
        '
        'trgJuiz_L01
        '
        Me.trgJuiz_L01.Columns.Add(Me.trgJuiz_L01C01)
        Me.trgJuiz_L01.Columns.Add(Me.trgJuiz_L01C02)
        '
        'trgJuiz_L01C01
        '
        Me.trgJuiz_L01C01.Alignment = PrilaLio.SUGridAlignment.Right
        Me.trgJuiz_L01C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgJuiz_L01C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgJuiz_L01C01.Editable = True
        Me.trgJuiz_L01C01.FetchAttributes = False
        Me.trgJuiz_L01C01.Field = ""
        Me.trgJuiz_L01C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L01C01.Header = "Código"
        Me.trgJuiz_L01C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L01C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L01C01.HelpButton = True
        Me.trgJuiz_L01C01.HelpContextID = 0
        Me.trgJuiz_L01C01.LeaveIfEmpty = True
        Me.trgJuiz_L01C01.LeaveIfZero = True
        Me.trgJuiz_L01C01.Length = 0
        Me.trgJuiz_L01C01.Mask = "#######"
        Me.trgJuiz_L01C01.Required = False
        Me.trgJuiz_L01C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgJuiz_L01C01.Visible = True
        Me.trgJuiz_L01C01.Width = 12
        '
        'trgJuiz_L01C02
        '
        Me.trgJuiz_L01C02.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgJuiz_L01C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgJuiz_L01C02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgJuiz_L01C02.Editable = False
        Me.trgJuiz_L01C02.FetchAttributes = False
        Me.trgJuiz_L01C02.Field = ""
        Me.trgJuiz_L01C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L01C02.Header = "Nome do Magistrado"
        Me.trgJuiz_L01C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L01C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L01C02.HelpButton = False
        Me.trgJuiz_L01C02.HelpContextID = 0
        Me.trgJuiz_L01C02.LeaveIfEmpty = False
        Me.trgJuiz_L01C02.LeaveIfZero = False
        Me.trgJuiz_L01C02.Length = 5
        Me.trgJuiz_L01C02.Mask = "&&&&&"
        Me.trgJuiz_L01C02.Required = False
        Me.trgJuiz_L01C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgJuiz_L01C02.Visible = True
        Me.trgJuiz_L01C02.Width = 18
        '
        'trgJuiz_L02
        '
        Me.trgJuiz_L02.Columns.Add(Me.trgJuiz_L02C01)
        Me.trgJuiz_L02.Columns.Add(Me.trgJuiz_L02C02)
        Me.trgJuiz_L02.Columns.Add(Me.trgJuiz_L02C03)
        '
        'trgJuiz_L02C01
        '
        Me.trgJuiz_L02C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgJuiz_L02C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgJuiz_L02C01.Editable = True
        Me.trgJuiz_L02C01.FetchAttributes = False
        Me.trgJuiz_L02C01.Field = ""
        Me.trgJuiz_L02C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C01.Header = "Órgão"
        Me.trgJuiz_L02C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C01.HelpButton = True
        Me.trgJuiz_L02C01.HelpContextID = 0
        Me.trgJuiz_L02C01.LeaveIfEmpty = False
        Me.trgJuiz_L02C01.LeaveIfZero = False
        Me.trgJuiz_L02C01.Length = 5
        Me.trgJuiz_L02C01.Mask = "##"
        Me.trgJuiz_L02C01.Required = False
        Me.trgJuiz_L02C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgJuiz_L02C01.Visible = True
        Me.trgJuiz_L02C01.Width = 15
        '
        'trgJuiz_L02C02
        '
        Me.trgJuiz_L02C02.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgJuiz_L02C02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgJuiz_L02C02.Editable = True
        Me.trgJuiz_L02C02.FetchAttributes = False
        Me.trgJuiz_L02C02.Field = ""
        Me.trgJuiz_L02C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C02.Header = "Vara"
        Me.trgJuiz_L02C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C02.HelpButton = True
        Me.trgJuiz_L02C02.HelpContextID = 0
        Me.trgJuiz_L02C02.LeaveIfEmpty = False
        Me.trgJuiz_L02C02.LeaveIfZero = False
        Me.trgJuiz_L02C02.Length = 5
        Me.trgJuiz_L02C02.Mask = "##"
        Me.trgJuiz_L02C02.Required = False
        Me.trgJuiz_L02C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgJuiz_L02C02.Visible = True
        Me.trgJuiz_L02C02.Width = 15
        '
        'trgJuiz_L02C03
        '
        Me.trgJuiz_L02C03.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgJuiz_L02C03.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgJuiz_L02C03.Editable = True
        Me.trgJuiz_L02C03.FetchAttributes = False
        Me.trgJuiz_L02C03.Field = ""
        Me.trgJuiz_L02C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C03.Header = "Pessoa"
        Me.trgJuiz_L02C03.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgJuiz_L02C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgJuiz_L02C03.HelpButton = False
        Me.trgJuiz_L02C03.HelpContextID = 0
        Me.trgJuiz_L02C03.LeaveIfEmpty = False
        Me.trgJuiz_L02C03.LeaveIfZero = False
        Me.trgJuiz_L02C03.Length = 5
        Me.trgJuiz_L02C03.Mask = "#"
        Me.trgJuiz_L02C03.Required = False
        Me.trgJuiz_L02C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgJuiz_L02C03.Visible = True
        Me.trgJuiz_L02C03.Width = 15
        '
        'mskdsEmail
        '
        Me.mskdsEmail.Caption = "E-mail:"
        Me.mskdsEmail.ConsiderNullAsZero = False
        Me.mskdsEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsEmail.Location = New System.Drawing.Point(28, 139)
        Me.mskdsEmail.MaxLength = 50
        Me.mskdsEmail.Name = "mskdsEmail"
        Me.mskdsEmail.Size = New System.Drawing.Size(417, 19)
        Me.mskdsEmail.TabIndex = 4
        Me.mskdsEmail.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Magistrado(s):"
        '
        'frmVara
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(477, 259)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(147, 88)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmVara"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Vara"
        Me.Controls.Add(Me.picEmailHabilitado)
        Me.Controls.Add(Me.mskcdServentiaTJ)
        Me.Controls.Add(Me.mskdsVara)
        Me.Controls.Add(Me.mskcdVara)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgJuiz)
        Me.Controls.Add(Me.mskdsEmail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdServentiaTJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgJuiz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgJuiz.ResumeLayout(False)
        CType(Me.mskdsEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imgEmail As PrilaLio.SUImageList
    Public WithEvents picEmailHabilitado As PrilaLio.SUPictureBox
    Public WithEvents mskcdServentiaTJ As PrilaLio.BravoVex
    Public WithEvents mskdsVara As PrilaLio.BravoVex
    Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents trgJuiz As PrilaLio.SUGrid
    Public trgJuiz_L01 As PrilaLio.SUGridLayout
    Public trgJuiz_L01C01 As PrilaLio.SUGridColumn
    Public trgJuiz_L01C02 As PrilaLio.SUGridColumn
    Public trgJuiz_L02 As PrilaLio.SUGridLayout
    Public trgJuiz_L02C01 As PrilaLio.SUGridColumn
    Public trgJuiz_L02C02 As PrilaLio.SUGridColumn
    Public trgJuiz_L02C03 As PrilaLio.SUGridColumn
    Public WithEvents mskdsEmail As PrilaLio.BravoVex
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents imgEmail_Control As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
