Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacro
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Formulário substituiu Dispose para limpar a lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMacro))
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton8 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton10 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton13 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlAcoes = New PrilaLio.SUImageList()
        Me.tvwMacro = New PrilaLio.SUTreeView()
        Me.trgOpcoes = New PrilaLio.SUGrid()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.tvwAcoes = New PrilaLio.SUTreeView()
        Me.lblAjuda = New PrilaLio.SULabel()
        Me.shpFullScreen = New PrilaLio.SUShape()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuNovaAcao = New PrilaLio.SUMenu()
        Me.mnuNovoAtalho = New PrilaLio.SUMenu()
        Me.mnuNovoAtalhoTab = New PrilaLio.SUMenu()
        Me.mnuNovoAtalhoLimpa = New PrilaLio.SUMenu()
        Me.mnuNovoAtalhoGrava = New PrilaLio.SUMenu()
        Me.mnuTraco1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNovoDigita = New PrilaLio.SUMenu()
        Me.mnuNovoComboBox = New PrilaLio.SUMenu()
        Me.mnuNovoGrid = New PrilaLio.SUMenu()
        Me.mnuNovoMsgBox = New PrilaLio.SUMenu()
        Me.mnuNovoMouse = New PrilaLio.SUMenu()
        Me.mnuTraco2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNovoSequencia = New PrilaLio.SUMenu()
        Me.mnuNovoFimSequencia = New PrilaLio.SUMenu()
        Me.imlAcoes_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imlAcoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgOpcoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgOpcoes.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.shpFullScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlAcoes
        '
        Me.imlAcoes.BackColor = System.Drawing.SystemColors.Window
        Me.imlAcoes.ImageList = Me.imlAcoes_Control
        Me.imlAcoes.MaskColor = System.Drawing.Color.Magenta
        Me.imlAcoes.Name = "imlAcoes"
        Me.imlAcoes.Name6 = "imlAcoes"
        Me.imlAcoes.ParentForm = Me
        '
        'imlAcoes_Control
        '
        Me.imlAcoes_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlAcoes_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlAcoes_Control.ImageStream = CType(resources.GetObject("imlAcoes_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlAcoes_Control.Images.SetKeyName(0, "Nenhum")
        Me.imlAcoes_Control.Images.SetKeyName(1, "Atalho")
        Me.imlAcoes_Control.Images.SetKeyName(2, "Digitacao")
        Me.imlAcoes_Control.Images.SetKeyName(3, "CaixaCombo")
        Me.imlAcoes_Control.Images.SetKeyName(4, "Sequencia")
        Me.imlAcoes_Control.Images.SetKeyName(5, "FimSequencia")
        Me.imlAcoes_Control.Images.SetKeyName(6, "Mensagem")
        Me.imlAcoes_Control.Images.SetKeyName(7, "Log")
        Me.imlAcoes_Control.Images.SetKeyName(8, "Grid")
        Me.imlAcoes_Control.Images.SetKeyName(9, "Mouse")
        '
        'tvwMacro
        '
        Me.tvwMacro.CheckBoxes = False
        Me.tvwMacro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwMacro.FullRowSelect = True
        Me.tvwMacro.HideSelection = False
        Me.tvwMacro.Indentation = 6.651549!
        Me.tvwMacro.LabelEdit = CType(1, MSComctlLib.LabelEditConstants)
        Me.tvwMacro.LineStyle = MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.tvwMacro.Location = New System.Drawing.Point(4, 64)
        Me.tvwMacro.Name = "tvwMacro"
        Me.tvwMacro.SingleSel = True
        Me.tvwMacro.Size = New System.Drawing.Size(197, 503)
        Me.tvwMacro.Style = MSComctlLib.TreeStyleConstants.tvwTextOnly
        Me.tvwMacro.TabIndex = 2
        '
        'trgOpcoes
        '
        Me.trgOpcoes.Editable = True
        Me.trgOpcoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgOpcoes.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgOpcoes.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgOpcoes.HeaderVisible = False
        Me.trgOpcoes.HorzScrollBar = PrilaLio.SUGridScrollBar.Dynamic
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.NumberFormat = CType(1, PrilaLio.SUGridNumberFormat)
        SUGridLayout2.Columns.Add(SUGridColumn3)
        SUGridLayout2.Columns.Add(SUGridColumn4)
        SUGridLayout2.NumberFormat = CType(1, PrilaLio.SUGridNumberFormat)
        SUGridVListItem1.Data = " "
        SUGridVListItem1.Text = ""
        SUGridColumn4.VList.Add(SUGridVListItem1)
        Me.trgOpcoes.Layouts.Add(SUGridLayout1)
        Me.trgOpcoes.Layouts.Add(SUGridLayout2)
        Me.trgOpcoes.Location = New System.Drawing.Point(492, 64)
        Me.trgOpcoes.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.DottedRow
        Me.trgOpcoes.Name = "trgOpcoes"
        Me.trgOpcoes.SelectedBackColor = System.Drawing.SystemColors.Desktop
        Me.trgOpcoes.SelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.trgOpcoes.Size = New System.Drawing.Size(323, 433)
        Me.trgOpcoes.TabIndex = 1
        Me.trgOpcoes.UserLayout = False
        '
        'SUGridColumn1
        '
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.[Default]
        SUGridColumn1.ColumnType = PrilaLio.SUGridColumnType.Always
        SUGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Character
        SUGridColumn1.Editable = False
        SUGridColumn1.FetchAttributes = False
        SUGridColumn1.Field = ""
        SUGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn1.Header = "Chave"
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn1.HelpButton = False
        SUGridColumn1.HelpContextID = 0
        SUGridColumn1.LeaveIfEmpty = False
        SUGridColumn1.LeaveIfZero = False
        SUGridColumn1.Length = 5
        SUGridColumn1.Mask = "&&&&&"
        SUGridColumn1.Required = False
        SUGridColumn1.VListType = PrilaLio.SUGridVListType.VString
        SUGridColumn1.Visible = True
        SUGridColumn1.Width = 15
        '
        'SUGridColumn2
        '
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.[Default]
        SUGridColumn2.ColumnType = PrilaLio.SUGridColumnType.Always
        SUGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Character
        SUGridColumn2.Editable = True
        SUGridColumn2.FetchAttributes = False
        SUGridColumn2.Field = ""
        SUGridColumn2.FontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn2.Header = "Valor"
        SUGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn2.HeaderFontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn2.HelpButton = False
        SUGridColumn2.HelpContextID = 0
        SUGridColumn2.LeaveIfEmpty = False
        SUGridColumn2.LeaveIfZero = False
        SUGridColumn2.Length = 0
        SUGridColumn2.Mask = ""
        SUGridColumn2.Required = False
        SUGridColumn2.VListType = PrilaLio.SUGridVListType.VString
        SUGridColumn2.Visible = True
        SUGridColumn2.Width = 15
        '
        'SUGridColumn3
        '
        SUGridColumn3.Alignment = PrilaLio.SUGridAlignment.[Default]
        SUGridColumn3.ColumnType = PrilaLio.SUGridColumnType.Always
        SUGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Character
        SUGridColumn3.Editable = False
        SUGridColumn3.FetchAttributes = False
        SUGridColumn3.Field = ""
        SUGridColumn3.FontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn3.Header = "Chave"
        SUGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn3.HeaderFontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn3.HelpButton = False
        SUGridColumn3.HelpContextID = 0
        SUGridColumn3.LeaveIfEmpty = False
        SUGridColumn3.LeaveIfZero = False
        SUGridColumn3.Length = 5
        SUGridColumn3.Mask = "&&&&&"
        SUGridColumn3.Required = False
        SUGridColumn3.VListType = PrilaLio.SUGridVListType.VString
        SUGridColumn3.Visible = True
        SUGridColumn3.Width = 15
        '
        'SUGridColumn4
        '
        SUGridColumn4.Alignment = PrilaLio.SUGridAlignment.[Default]
        SUGridColumn4.ColumnType = PrilaLio.SUGridColumnType.Always
        SUGridColumn4.DataType = PrilaLio.SUGridColumnDataType.Character
        SUGridColumn4.Editable = True
        SUGridColumn4.FetchAttributes = False
        SUGridColumn4.Field = ""
        SUGridColumn4.FontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn4.Header = "Valor"
        SUGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn4.HeaderFontStyle = PrilaLio.SUGridFontStyle.None
        SUGridColumn4.HelpButton = False
        SUGridColumn4.HelpContextID = 0
        SUGridColumn4.LeaveIfEmpty = False
        SUGridColumn4.LeaveIfZero = False
        SUGridColumn4.Length = 1000
        SUGridColumn4.Mask = ""
        SUGridColumn4.Required = False
        SUGridColumn4.VListDefault = 1
        SUGridColumn4.VListType = PrilaLio.SUGridVListType.FromList
        SUGridColumn4.Visible = True
        SUGridColumn4.Width = 15
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = CType(1, VBRUN.AlignConstants)
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "N"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = False
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Novo"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "E"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Exclui"
        SUButtonBarButton3.Visible = True
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = True
        SUButtonBarButton4.Enabled = True
        SUButtonBarButton4.Name = "sbbButtonBar_B04"
        SUButtonBarButton4.SeparatorAfter = False
        SUButtonBarButton4.Tag = ""
        SUButtonBarButton4.Text = "Limpa"
        SUButtonBarButton4.Visible = True
        SUButtonBarButton5.AccessKey = "A"
        SUButtonBarButton5.CausesValidation = False
        SUButtonBarButton5.Default = False
        SUButtonBarButton5.Enabled = True
        SUButtonBarButton5.Name = "sbbButtonBar_B05"
        SUButtonBarButton5.Picture = CType(resources.GetObject("sbbButtonBar_B05.Picture"), System.Drawing.Image)
        SUButtonBarButton5.SeparatorAfter = False
        SUButtonBarButton5.Tag = ""
        SUButtonBarButton5.Text = "Adicionar Ação"
        SUButtonBarButton5.Visible = True
        SUButtonBarButton6.AccessKey = "R"
        SUButtonBarButton6.CausesValidation = False
        SUButtonBarButton6.Default = False
        SUButtonBarButton6.Enabled = True
        SUButtonBarButton6.Name = "sbbButtonBar_B06"
        SUButtonBarButton6.Picture = CType(resources.GetObject("sbbButtonBar_B06.Picture"), System.Drawing.Image)
        SUButtonBarButton6.SeparatorAfter = False
        SUButtonBarButton6.Tag = ""
        SUButtonBarButton6.Text = "Remove Ação"
        SUButtonBarButton6.Visible = True
        SUButtonBarButton7.AccessKey = "D"
        SUButtonBarButton7.CausesValidation = False
        SUButtonBarButton7.Default = False
        SUButtonBarButton7.Enabled = True
        SUButtonBarButton7.Name = "sbbButtonBar_B07"
        SUButtonBarButton7.Picture = CType(resources.GetObject("sbbButtonBar_B07.Picture"), System.Drawing.Image)
        SUButtonBarButton7.SeparatorAfter = False
        SUButtonBarButton7.Tag = ""
        SUButtonBarButton7.Text = "Duplicar Ação"
        SUButtonBarButton7.Visible = True
        SUButtonBarButton8.AccessKey = ""
        SUButtonBarButton8.CausesValidation = False
        SUButtonBarButton8.Default = False
        SUButtonBarButton8.Enabled = True
        SUButtonBarButton8.Name = "sbbButtonBar_B08"
        SUButtonBarButton8.Picture = CType(resources.GetObject("sbbButtonBar_B08.Picture"), System.Drawing.Image)
        SUButtonBarButton8.SeparatorAfter = False
        SUButtonBarButton8.Tag = ""
        SUButtonBarButton8.Text = "Move para Cima"
        SUButtonBarButton8.Visible = True
        SUButtonBarButton9.AccessKey = "B"
        SUButtonBarButton9.CausesValidation = False
        SUButtonBarButton9.Default = False
        SUButtonBarButton9.Enabled = True
        SUButtonBarButton9.Name = "sbbButtonBar_B09"
        SUButtonBarButton9.Picture = CType(resources.GetObject("sbbButtonBar_B09.Picture"), System.Drawing.Image)
        SUButtonBarButton9.SeparatorAfter = False
        SUButtonBarButton9.Tag = ""
        SUButtonBarButton9.Text = "Move para Baixo"
        SUButtonBarButton9.Visible = True
        SUButtonBarButton10.AccessKey = "V"
        SUButtonBarButton10.CausesValidation = False
        SUButtonBarButton10.Default = False
        SUButtonBarButton10.Enabled = True
        SUButtonBarButton10.Name = "sbbButtonBar_B10"
        SUButtonBarButton10.Picture = CType(resources.GetObject("sbbButtonBar_B10.Picture"), System.Drawing.Image)
        SUButtonBarButton10.SeparatorAfter = False
        SUButtonBarButton10.Tag = ""
        SUButtonBarButton10.Text = "Gravação"
        SUButtonBarButton10.Visible = True
        SUButtonBarButton11.AccessKey = "X"
        SUButtonBarButton11.CausesValidation = False
        SUButtonBarButton11.Default = False
        SUButtonBarButton11.Enabled = True
        SUButtonBarButton11.Name = "sbbButtonBar_B11"
        SUButtonBarButton11.Picture = CType(resources.GetObject("sbbButtonBar_B11.Picture"), System.Drawing.Image)
        SUButtonBarButton11.SeparatorAfter = False
        SUButtonBarButton11.Tag = ""
        SUButtonBarButton11.Text = "Executar"
        SUButtonBarButton11.Visible = True
        SUButtonBarButton12.AccessKey = "P"
        SUButtonBarButton12.CausesValidation = False
        SUButtonBarButton12.Default = False
        SUButtonBarButton12.Enabled = True
        SUButtonBarButton12.Name = "sbbButtonBar_B12"
        SUButtonBarButton12.Picture = CType(resources.GetObject("sbbButtonBar_B12.Picture"), System.Drawing.Image)
        SUButtonBarButton12.SeparatorAfter = False
        SUButtonBarButton12.Tag = ""
        SUButtonBarButton12.Text = "Depurar"
        SUButtonBarButton12.Visible = True
        SUButtonBarButton13.AccessKey = "T"
        SUButtonBarButton13.CausesValidation = False
        SUButtonBarButton13.Default = False
        SUButtonBarButton13.Enabled = True
        SUButtonBarButton13.Name = "sbbButtonBar_B13"
        SUButtonBarButton13.Picture = CType(resources.GetObject("sbbButtonBar_B13.Picture"), System.Drawing.Image)
        SUButtonBarButton13.SeparatorAfter = False
        SUButtonBarButton13.Tag = ""
        SUButtonBarButton13.Text = "Gerar Tabela"
        SUButtonBarButton13.Visible = True
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton13)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(820, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'tvwAcoes
        '
        Me.tvwAcoes.CheckBoxes = False
        Me.tvwAcoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwAcoes.FullRowSelect = True
        Me.tvwAcoes.HideSelection = False
        Me.tvwAcoes.ImageList = Me.imlAcoes
        Me.tvwAcoes.Indentation = 26.68178!
        Me.tvwAcoes.LabelEdit = CType(1, MSComctlLib.LabelEditConstants)
        Me.tvwAcoes.LineStyle = MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.tvwAcoes.Location = New System.Drawing.Point(206, 64)
        Me.tvwAcoes.Name = "tvwAcoes"
        Me.tvwAcoes.Size = New System.Drawing.Size(281, 503)
        Me.tvwAcoes.Style = MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
        Me.tvwAcoes.TabIndex = 3
        '
        'lblAjuda
        '
        Me.lblAjuda.AutoSize = False
        Me.lblAjuda.BackColor = System.Drawing.SystemColors.Control
        Me.lblAjuda.BorderStyle = CType(1, VB6BorderStyleConstants)
        Me.lblAjuda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAjuda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAjuda.Location = New System.Drawing.Point(492, 500)
        Me.lblAjuda.Name = "lblAjuda"
        Me.lblAjuda.Size = New System.Drawing.Size(325, 66)
        Me.lblAjuda.TabIndex = 4
        '
        'shpFullScreen
        '
        Me.shpFullScreen.FillColor = System.Drawing.SystemColors.Desktop
        Me.shpFullScreen.FillStyle = CType(4, VBRUN.FillStyleConstants)
        Me.shpFullScreen.Height = 1155.0!
        Me.shpFullScreen.Left = 12720.0!
        Me.shpFullScreen.Name = "shpFullScreen"
        Me.shpFullScreen.Name6 = "shpFullScreen"
        Me.shpFullScreen.ParentForm = Me
        Me.shpFullScreen.Top = 2220.0!
        Me.shpFullScreen.Width = 1425.0!
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuNovaAcao
        '
        Me.mnuNovaAcao.Caption = "Nova Ação"
        Me.mnuNovaAcao.Name = "mnuNovaAcao"
        Me.mnuNovaAcao.Visible = False
        '
        'mnuNovoAtalho
        '
        Me.mnuNovoAtalho.Caption = "Novo Atalho"
        Me.mnuNovoAtalho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoAtalho.Name = "mnuNovoAtalho"
        '
        'mnuNovoAtalhoTab
        '
        Me.mnuNovoAtalhoTab.Caption = "Novo Atalho: Tab"
        Me.mnuNovoAtalhoTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoAtalhoTab.Name = "mnuNovoAtalhoTab"
        '
        'mnuNovoAtalhoLimpa
        '
        Me.mnuNovoAtalhoLimpa.Caption = "Novo Atalho: Limpa"
        Me.mnuNovoAtalhoLimpa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoAtalhoLimpa.Name = "mnuNovoAtalhoLimpa"
        '
        'mnuNovoAtalhoGrava
        '
        Me.mnuNovoAtalhoGrava.Caption = "Novo Atalho: Grava"
        Me.mnuNovoAtalhoGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoAtalhoGrava.Name = "mnuNovoAtalhoGrava"
        '
        'mnuTraco1
        '
        Me.mnuTraco1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTraco1.Name = "mnuTraco1"
        '
        'mnuNovoDigita
        '
        Me.mnuNovoDigita.Caption = "Nova Digitação"
        Me.mnuNovoDigita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoDigita.Name = "mnuNovoDigita"
        '
        'mnuNovoComboBox
        '
        Me.mnuNovoComboBox.Caption = "Novo Caixa Combo"
        Me.mnuNovoComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoComboBox.Name = "mnuNovoComboBox"
        '
        'mnuNovoGrid
        '
        Me.mnuNovoGrid.Caption = "Novo Grid"
        Me.mnuNovoGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoGrid.Name = "mnuNovoGrid"
        '
        'mnuNovoMsgBox
        '
        Me.mnuNovoMsgBox.Caption = "Novo Mensagem"
        Me.mnuNovoMsgBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoMsgBox.Name = "mnuNovoMsgBox"
        '
        'mnuNovoMouse
        '
        Me.mnuNovoMouse.Caption = "Novo Mouse"
        Me.mnuNovoMouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoMouse.Name = "mnuNovoMouse"
        '
        'mnuTraco2
        '
        Me.mnuTraco2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTraco2.Name = "mnuTraco2"
        '
        'mnuNovoSequencia
        '
        Me.mnuNovoSequencia.Caption = "Nova Sequência"
        Me.mnuNovoSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoSequencia.Name = "mnuNovoSequencia"
        '
        'mnuNovoFimSequencia
        '
        Me.mnuNovoFimSequencia.Caption = "Novo Fim Sequência"
        Me.mnuNovoFimSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuNovoFimSequencia.Name = "mnuNovoFimSequencia"
        '
        'imlAcoes_Control
        '
        Me.imlAcoes_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Nenhum" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "Atalho" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" & Global.Microsoft.VisualBasic.ChrW(13) & "Digitacao" & Global.Microsoft.VisualBasic.ChrW(10) & "Key4" & Global.Microsoft.VisualBasic.ChrW(13) & "CaixaCombo" & Global.Microsoft.VisualBasic.ChrW(10) & "Key5" & Global.Microsoft.VisualBasic.ChrW(13) & "Sequencia" & Global.Microsoft.VisualBasic.ChrW(10) & "Key6" & Global.Microsoft.VisualBasic.ChrW(13) & "FimSequencia" & Global.Microsoft.VisualBasic.ChrW(10) & "Key7" & Global.Microsoft.VisualBasic.ChrW(13) & "Mensagem" & Global.Microsoft.VisualBasic.ChrW(10) & "Key8" & Global.Microsoft.VisualBasic.ChrW(13) & "Log" & Global.Microsoft.VisualBasic.ChrW(10) & "Key9" & Global.Microsoft.VisualBasic.ChrW(13) & "Grid" & Global.Microsoft.VisualBasic.ChrW(10) & "Key1" & _
    "0" & Global.Microsoft.VisualBasic.ChrW(13) & "Mouse" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmMacro
        '
        Me.BorderStyle = CType(1, VBRUN.FormBorderStyleConstants)
        Me.ClientSize = New System.Drawing.Size(820, 572)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(258, 128)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmMacro"
        Me.StartUpPosition = CType(0, VBRUN.StartUpPositionConstants)
        Me.Text = "Automação de Procedimentos"
        Me.Controls.Add(Me.tvwMacro)
        Me.Controls.Add(Me.trgOpcoes)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tvwAcoes)
        Me.Controls.Add(Me.lblAjuda)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MenuStrip1.Items.Add(Me.mnuNovaAcao)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoAtalho)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoAtalhoTab)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoAtalhoLimpa)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoAtalhoGrava)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuTraco1)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoDigita)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoComboBox)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoGrid)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoMsgBox)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoMouse)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuTraco2)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoSequencia)
        Me.mnuNovaAcao.DropDownItems.Add(Me.mnuNovoFimSequencia)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imlAcoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgOpcoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgOpcoes.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.shpFullScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imlAcoes As PrilaLio.SUImageList
    Public WithEvents tvwMacro As PrilaLio.SUTreeView
    Public WithEvents trgOpcoes As PrilaLio.SUGrid
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents tvwAcoes As PrilaLio.SUTreeView
    Public WithEvents lblAjuda As PrilaLio.SULabel
    Public WithEvents shpFullScreen As PrilaLio.SUShape
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuNovaAcao As PrilaLio.SUMenu
    Public WithEvents mnuNovoAtalho As PrilaLio.SUMenu
    Public WithEvents mnuNovoAtalhoTab As PrilaLio.SUMenu
    Public WithEvents mnuNovoAtalhoLimpa As PrilaLio.SUMenu
    Public WithEvents mnuNovoAtalhoGrava As PrilaLio.SUMenu
    Public WithEvents mnuTraco1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuNovoDigita As PrilaLio.SUMenu
    Public WithEvents mnuNovoComboBox As PrilaLio.SUMenu
    Public WithEvents mnuNovoGrid As PrilaLio.SUMenu
    Public WithEvents mnuNovoMsgBox As PrilaLio.SUMenu
    Public WithEvents mnuNovoMouse As PrilaLio.SUMenu
    Public WithEvents mnuTraco2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuNovoSequencia As PrilaLio.SUMenu
    Public WithEvents mnuNovoFimSequencia As PrilaLio.SUMenu
    Public WithEvents imlAcoes_Control As System.Windows.Forms.ImageList
End Class
