<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPermissoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPermissoes))
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim ColIDhistorico As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim ColChar As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim Col As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim GridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim GridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim GridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim GridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imgTrueGrid = New PrilaLio.SUImageList()
        Me.imgTrueGrid_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.tabPermissoes = New PrilaLio.SUTab()
        Me.tabPermissoes_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lblCaminho = New PrilaLio.SULabel()
        Me.trgPermissoes = New PrilaLio.SUGrid()
        Me.mskProcurar = New PrilaLio.BravoVex()
        Me.chkInteriorPalavras = New PrilaLio.SUCheckBox()
        Me.cmdProximo = New PrilaLio.SUCommandButton()
        Me.picImgCadeado = New PrilaLio.SUPictureBox()
        Me.picImgAutorizador = New PrilaLio.SUPictureBox()
        Me.picImgAutorizacao = New PrilaLio.SUPictureBox()
        Me.picImgExclui = New PrilaLio.SUPictureBox()
        Me.picImgGrava = New PrilaLio.SUPictureBox()
        Me.tabPermissoes_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3_001 = New PrilaLio.SULabel()
        Me.Label3_000 = New PrilaLio.SULabel()
        Me.Image4 = New PrilaLio.SUImage()
        Me.Image3 = New PrilaLio.SUImage()
        Me.picHorarioHoras = New PrilaLio.SUPictureBox()
        Me.picHorariaDiasSemana = New PrilaLio.SUPictureBox()
        Me.picHorario = New PrilaLio.SUPictureBox()
        Me.lblHorario = New PrilaLio.SULabel()
        Me.Shape2_001 = New PrilaLio.SUShape()
        Me.Shape2_000 = New PrilaLio.SUShape()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuGrupoUsuarios = New PrilaLio.SUMenu()
        Me.mnuPermissoes = New PrilaLio.SUMenu()
        Me.mnuDuplaCustodia = New PrilaLio.SUMenu()
        Me.mnuHifen01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRelatorioPermissoes = New PrilaLio.SUMenu()
        CType(Me.imgTrueGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPermissoes.SuspendLayout()
        Me.tabPermissoes_TabPage0.SuspendLayout()
        CType(Me.trgPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcurar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImgCadeado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImgAutorizador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImgAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImgExclui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImgGrava, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPermissoes_TabPage1.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHorarioHoras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHorariaDiasSemana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHorario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picHorario.SuspendLayout()
        CType(Me.Shape2_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Shape2_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgTrueGrid
        '
        Me.imgTrueGrid.ImageList = Me.imgTrueGrid_Control
        Me.imgTrueGrid.MaskColor = System.Drawing.Color.Lime
        Me.imgTrueGrid.Name = "imgTrueGrid"
        Me.imgTrueGrid.Name6 = "imgTrueGrid"
        Me.imgTrueGrid.ParentForm = Me
        '
        'imgTrueGrid_Control
        '
        Me.imgTrueGrid_Control.ImageStream = CType(resources.GetObject("imgTrueGrid_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTrueGrid_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "CHECKED" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "UNCHECKED" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" & Global.Microsoft.VisualBasic.ChrW(13) & "GRAYED" & Global.Microsoft.VisualBasic.ChrW(10) & "Key4" & Global.Microsoft.VisualBasic.ChrW(13) & "GRUPO" & Global.Microsoft.VisualBasic.ChrW(10) & "Key5" & Global.Microsoft.VisualBasic.ChrW(13) & "USUARIO" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.imgTrueGrid_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTrueGrid_Control.Images.SetKeyName(0, "CHECKED")
        Me.imgTrueGrid_Control.Images.SetKeyName(1, "UNCHECKED")
        Me.imgTrueGrid_Control.Images.SetKeyName(2, "GRAYED")
        Me.imgTrueGrid_Control.Images.SetKeyName(3, "GRUPO")
        Me.imgTrueGrid_Control.Images.SetKeyName(4, "USUARIO")
        '
        'tabPermissoes
        '
        Me.tabPermissoes.Controls.Add(Me.tabPermissoes_TabPage0)
        Me.tabPermissoes.Controls.Add(Me.tabPermissoes_TabPage1)
        Me.tabPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabPermissoes.Location = New System.Drawing.Point(4, 68)
        Me.tabPermissoes.Multiline = True
        Me.tabPermissoes.Name = "tabPermissoes"
        Me.tabPermissoes.SelectedIndex = 0
        Me.tabPermissoes.ShowToolTips = True
        Me.tabPermissoes.Size = New System.Drawing.Size(714, 465)
        Me.tabPermissoes.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabPermissoes.Tab = CType(0, Short)
        Me.tabPermissoes.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabPermissoes.TabIndex = 0
        Me.tabPermissoes.TabMaxWidth = 0!
        '
        'tabPermissoes_TabPage0
        '
        Me.tabPermissoes_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabPermissoes_TabPage0.Controls.Add(Me.lblCaminho)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.trgPermissoes)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.mskProcurar)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.chkInteriorPalavras)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.cmdProximo)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.picImgCadeado)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.picImgAutorizador)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.picImgAutorizacao)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.picImgExclui)
        Me.tabPermissoes_TabPage0.Controls.Add(Me.picImgGrava)
        Me.tabPermissoes_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabPermissoes_TabPage0.Name = "tabPermissoes_TabPage0"
        Me.tabPermissoes_TabPage0.Size = New System.Drawing.Size(706, 437)
        Me.tabPermissoes_TabPage0.TabIndex = 0
        Me.tabPermissoes_TabPage0.Text = "Permissões"
        '
        'lblCaminho
        '
        Me.lblCaminho.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaminho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaminho.Location = New System.Drawing.Point(16, 420)
        Me.lblCaminho.Name = "lblCaminho"
        Me.lblCaminho.Size = New System.Drawing.Size(673, 17)
        Me.lblCaminho.TabIndex = 17
        '
        'trgPermissoes
        '
        Me.trgPermissoes.AutoRedraw = True
        Me.trgPermissoes.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.trgPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPermissoes.HelpContextID = 990270001
        Me.trgPermissoes.KeyPreview = True
        ColIDhistorico.DataType = PrilaLio.SUGridColumnDataType.ugrdLong
        ColIDhistorico.FetchAttributes = True
        ColIDhistorico.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        ColIDhistorico.VListStyle = 0
        ColIDhistorico.Width = 3
        ColIDhistorico.ZeroIsValid = False
        ColChar.Alignment = PrilaLio.SUGridAlignment.ugrdAlignLeft
        ColChar.FetchAttributes = True
        ColChar.Header = "Menu"
        ColChar.HeaderFontStyle = PrilaLio.SUGridFontStyle.ugrdFontStyleBold
        ColChar.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        ColChar.VListStyle = 0
        ColChar.Width = 60
        ColChar.ZeroIsValid = False
        Col.DataType = PrilaLio.SUGridColumnDataType.ugrdLong
        Col.FetchAttributes = True
        Col.HeaderFontStyle = PrilaLio.SUGridFontStyle.ugrdFontStyleBold
        Col.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        Col.VListStyle = 0
        Col.Width = 3
        Col.ZeroIsValid = False
        GridColumn1.DataType = PrilaLio.SUGridColumnDataType.ugrdLong
        GridColumn1.FetchAttributes = True
        GridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.ugrdFontStyleBold
        GridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        GridColumn1.VListStyle = 0
        GridColumn1.Width = 3
        GridColumn1.ZeroIsValid = False
        GridColumn2.DataType = PrilaLio.SUGridColumnDataType.ugrdLong
        GridColumn2.FetchAttributes = True
        GridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        GridColumn2.VListStyle = 0
        GridColumn2.Width = 3
        GridColumn2.ZeroIsValid = False
        GridColumn3.DataType = PrilaLio.SUGridColumnDataType.ugrdLong
        GridColumn3.FetchAttributes = True
        GridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        GridColumn3.VListStyle = 0
        GridColumn3.Width = 3
        GridColumn3.ZeroIsValid = False
        GridColumn4.Alignment = PrilaLio.SUGridAlignment.ugrdAlignLeft
        GridColumn4.FetchAttributes = True
        GridColumn4.Header = "Autorizador"
        GridColumn4.HeaderFontStyle = PrilaLio.SUGridFontStyle.ugrdFontStyleBold
        GridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.ugrdNokeyoutScrollbar
        GridColumn4.VListStyle = 0
        GridColumn4.ZeroIsValid = False
        SuGridLayout3.Columns.Add(ColIDhistorico)
        SuGridLayout3.Columns.Add(ColChar)
        SuGridLayout3.Columns.Add(Col)
        SuGridLayout3.Columns.Add(GridColumn1)
        SuGridLayout3.Columns.Add(GridColumn2)
        SuGridLayout3.Columns.Add(GridColumn3)
        SuGridLayout3.Columns.Add(GridColumn4)
        Me.trgPermissoes.Layouts.Add(SuGridLayout3)
        Me.trgPermissoes.LineInsertType = PrilaLio.SUGridLineInsertType.ugrdLineInsertDefined
        Me.trgPermissoes.Location = New System.Drawing.Point(14, 36)
        Me.trgPermissoes.Name = "trgPermissoes"
        Me.trgPermissoes.RemoveEmptyRowOnExit = True
        Me.trgPermissoes.SelectedForeColor = System.Drawing.SystemColors.Info
        Me.trgPermissoes.Size = New System.Drawing.Size(681, 376)
        Me.trgPermissoes.TabIndex = 4
        Me.trgPermissoes.UserLayout = False
        '
        'mskProcurar
        '
        Me.mskProcurar.Caption = "Pro&curar:"
        Me.mskProcurar.ConsiderNullAsZero = False
        Me.mskProcurar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcurar.KeyPreview = True
        Me.mskProcurar.Location = New System.Drawing.Point(12, 12)
        Me.mskProcurar.MaxLength = 32767
        Me.mskProcurar.Name = "mskProcurar"
        Me.mskProcurar.Size = New System.Drawing.Size(329, 20)
        Me.mskProcurar.TabIndex = 1
        '
        'chkInteriorPalavras
        '
        Me.chkInteriorPalavras.BackColor = System.Drawing.SystemColors.Control
        Me.chkInteriorPalavras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInteriorPalavras.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInteriorPalavras.Location = New System.Drawing.Point(408, 14)
        Me.chkInteriorPalavras.Name = "chkInteriorPalavras"
        Me.chkInteriorPalavras.Size = New System.Drawing.Size(185, 17)
        Me.chkInteriorPalavras.TabIndex = 3
        Me.chkInteriorPalavras.TabStop = False
        Me.chkInteriorPalavras.Text = "I&nterior das palavras"
        Me.chkInteriorPalavras.UseVisualStyleBackColor = False
        '
        'cmdProximo
        '
        Me.cmdProximo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProximo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProximo.Location = New System.Drawing.Point(348, 11)
        Me.cmdProximo.Name = "cmdProximo"
        Me.cmdProximo.Size = New System.Drawing.Size(53, 21)
        Me.cmdProximo.TabIndex = 2
        Me.cmdProximo.Text = "&Próximo"
        Me.cmdProximo.UseVisualStyleBackColor = False
        '
        'picImgCadeado
        '
        Me.picImgCadeado.BackColor = System.Drawing.SystemColors.Control
        Me.picImgCadeado.BackgroundImage = CType(resources.GetObject("picImgCadeado.BackgroundImage"), System.Drawing.Image)
        Me.picImgCadeado.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picImgCadeado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImgCadeado.ForeColor = System.Drawing.SystemColors.Control
        Me.picImgCadeado.Location = New System.Drawing.Point(18, 40)
        Me.picImgCadeado.Name = "picImgCadeado"
        Me.picImgCadeado.Size = New System.Drawing.Size(15, 9)
        Me.picImgCadeado.TabIndex = 16
        Me.picImgCadeado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picImgCadeado, "Permissão de acesso")
        '
        'picImgAutorizador
        '
        Me.picImgAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.picImgAutorizador.BackgroundImage = CType(resources.GetObject("picImgAutorizador.BackgroundImage"), System.Drawing.Image)
        Me.picImgAutorizador.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picImgAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImgAutorizador.ForeColor = System.Drawing.SystemColors.Control
        Me.picImgAutorizador.Location = New System.Drawing.Point(472, 38)
        Me.picImgAutorizador.Name = "picImgAutorizador"
        Me.picImgAutorizador.Size = New System.Drawing.Size(13, 13)
        Me.picImgAutorizador.TabIndex = 12
        Me.picImgAutorizador.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picImgAutorizador, "Usuário ou grupo de usuários")
        '
        'picImgAutorizacao
        '
        Me.picImgAutorizacao.BackColor = System.Drawing.SystemColors.Control
        Me.picImgAutorizacao.BackgroundImage = CType(resources.GetObject("picImgAutorizacao.BackgroundImage"), System.Drawing.Image)
        Me.picImgAutorizacao.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picImgAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImgAutorizacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picImgAutorizacao.Location = New System.Drawing.Point(451, 38)
        Me.picImgAutorizacao.Name = "picImgAutorizacao"
        Me.picImgAutorizacao.Size = New System.Drawing.Size(13, 13)
        Me.picImgAutorizacao.TabIndex = 14
        Me.picImgAutorizacao.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picImgAutorizacao, "Permissão mediante autorização")
        '
        'picImgExclui
        '
        Me.picImgExclui.BackColor = System.Drawing.SystemColors.Control
        Me.picImgExclui.BackgroundImage = CType(resources.GetObject("picImgExclui.BackgroundImage"), System.Drawing.Image)
        Me.picImgExclui.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picImgExclui.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImgExclui.ForeColor = System.Drawing.SystemColors.Control
        Me.picImgExclui.Location = New System.Drawing.Point(429, 38)
        Me.picImgExclui.Name = "picImgExclui"
        Me.picImgExclui.Size = New System.Drawing.Size(13, 13)
        Me.picImgExclui.TabIndex = 13
        Me.picImgExclui.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picImgExclui, "Permissão para excluir")
        '
        'picImgGrava
        '
        Me.picImgGrava.BackColor = System.Drawing.SystemColors.Control
        Me.picImgGrava.BackgroundImage = CType(resources.GetObject("picImgGrava.BackgroundImage"), System.Drawing.Image)
        Me.picImgGrava.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picImgGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picImgGrava.ForeColor = System.Drawing.SystemColors.Control
        Me.picImgGrava.Location = New System.Drawing.Point(406, 38)
        Me.picImgGrava.Name = "picImgGrava"
        Me.picImgGrava.Size = New System.Drawing.Size(13, 13)
        Me.picImgGrava.TabIndex = 15
        Me.picImgGrava.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picImgGrava, "Permissão para gravar")
        '
        'tabPermissoes_TabPage1
        '
        Me.tabPermissoes_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPermissoes_TabPage1.Controls.Add(Me.Label3_001)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.Label3_000)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.Image4)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.Image3)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.picHorarioHoras)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.picHorariaDiasSemana)
        Me.tabPermissoes_TabPage1.Controls.Add(Me.picHorario)
        Me.tabPermissoes_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabPermissoes_TabPage1.Name = "tabPermissoes_TabPage1"
        Me.tabPermissoes_TabPage1.Size = New System.Drawing.Size(706, 437)
        Me.tabPermissoes_TabPage1.TabIndex = 1
        Me.tabPermissoes_TabPage1.Text = "Horário de Autenticação"
        '
        'Label3_001
        '
        Me.Label3_001.AutoSize = True
        Me.Label3_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_001.Location = New System.Drawing.Point(379, 196)
        Me.Label3_001.Name = "Label3_001"
        Me.Label3_001.Size = New System.Drawing.Size(109, 13)
        Me.Label3_001.TabIndex = 10
        Me.Label3_001.Text = "Autenticação negada"
        '
        'Label3_000
        '
        Me.Label3_000.AutoSize = True
        Me.Label3_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_000.Location = New System.Drawing.Point(171, 196)
        Me.Label3_000.Name = "Label3_000"
        Me.Label3_000.Size = New System.Drawing.Size(115, 13)
        Me.Label3_000.TabIndex = 11
        Me.Label3_000.Text = "Autenticação permitida"
        '
        'Image4
        '
        Me.Image4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(347, 188)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(15, 28)
        Me.Image4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image4.TabIndex = 12
        Me.Image4.TabStop = False
        '
        'Image3
        '
        Me.Image3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(139, 188)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(15, 28)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image3.TabIndex = 13
        Me.Image3.TabStop = False
        '
        'picHorarioHoras
        '
        Me.picHorarioHoras.AutoRedraw = True
        Me.picHorarioHoras.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picHorarioHoras.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picHorarioHoras.Enabled = False
        Me.picHorarioHoras.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHorarioHoras.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picHorarioHoras.Location = New System.Drawing.Point(71, 40)
        Me.picHorarioHoras.Name = "picHorarioHoras"
        Me.picHorarioHoras.ScaleMode = CType(3, VBLibrary.VBRUN.ScaleModeConstants)
        Me.picHorarioHoras.Size = New System.Drawing.Size(552, 17)
        Me.picHorarioHoras.TabIndex = 6
        Me.picHorarioHoras.TabStop = False
        '
        'picHorariaDiasSemana
        '
        Me.picHorariaDiasSemana.AutoRedraw = True
        Me.picHorariaDiasSemana.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picHorariaDiasSemana.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picHorariaDiasSemana.Enabled = False
        Me.picHorariaDiasSemana.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHorariaDiasSemana.ForeColor = System.Drawing.SystemColors.Control
        Me.picHorariaDiasSemana.Location = New System.Drawing.Point(71, 57)
        Me.picHorariaDiasSemana.Name = "picHorariaDiasSemana"
        Me.picHorariaDiasSemana.ScaleMode = CType(3, VBLibrary.VBRUN.ScaleModeConstants)
        Me.picHorariaDiasSemana.Size = New System.Drawing.Size(69, 115)
        Me.picHorariaDiasSemana.TabIndex = 7
        Me.picHorariaDiasSemana.TabStop = False
        '
        'picHorario
        '
        Me.picHorario.Appearance = CType(0, VBLibrary.VB6AppearanceConstants)
        Me.picHorario.AutoRedraw = True
        Me.picHorario.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picHorario.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picHorario.Controls.Add(Me.lblHorario)
        Me.picHorario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHorario.ForeColor = System.Drawing.SystemColors.Control
        Me.picHorario.HelpContextID = 990270002
        Me.picHorario.Location = New System.Drawing.Point(140, 57)
        Me.picHorario.Name = "picHorario"
        Me.picHorario.ScaleMode = CType(3, VBLibrary.VBRUN.ScaleModeConstants)
        Me.picHorario.Size = New System.Drawing.Size(483, 115)
        Me.picHorario.TabIndex = 8
        Me.picHorario.TabStop = False
        '
        'lblHorario
        '
        Me.lblHorario.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHorario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHorario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHorario.Location = New System.Drawing.Point(84, 0)
        Me.lblHorario.Name = "lblHorario"
        Me.lblHorario.Size = New System.Drawing.Size(9, 19)
        Me.lblHorario.TabIndex = 9
        Me.lblHorario.Visible = False
        '
        'Shape2_001
        '
        Me.Shape2_001.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Shape2_001.Container = Me.tabPermissoes_TabPage1
        Me.Shape2_001.FillColor = System.Drawing.SystemColors.ControlLightLight
        Me.Shape2_001.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.Shape2_001.Height = 120!
        Me.Shape2_001.Left = 5505.0!
        Me.Shape2_001.Name = "Shape2_001"
        Me.Shape2_001.Name6 = "Shape2_001"
        Me.Shape2_001.ParentForm = Me
        Me.Shape2_001.Shape = CType(3, VBLibrary.VBRUN.ShapeConstants)
        Me.Shape2_001.Top = 2974.545!
        Me.Shape2_001.Width = 120!
        '
        'Shape2_000
        '
        Me.Shape2_000.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Shape2_000.Container = Me.tabPermissoes_TabPage1
        Me.Shape2_000.FillColor = System.Drawing.SystemColors.ControlDark
        Me.Shape2_000.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.Shape2_000.Height = 120!
        Me.Shape2_000.Left = 2385.0!
        Me.Shape2_000.Name = "Shape2_000"
        Me.Shape2_000.Name6 = "Shape2_000"
        Me.Shape2_000.ParentForm = Me
        Me.Shape2_000.Shape = CType(3, VBLibrary.VBRUN.ShapeConstants)
        Me.Shape2_000.Top = 2974.545!
        Me.Shape2_000.Width = 120!
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "I"
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Imprime"
        SuButtonBarButton3.AccessKey = "S"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Sincroniza"
        SuButtonBarButton4.AccessKey = "U"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
        SuButtonBarButton4.Text = "Sincroniza Única Opção"
        SuButtonBarButton5.AccessKey = "D"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Dupla Custódia por Ação"
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Text = "Exporta Estrutura"
        SuButtonBarButton7.AccessKey = "L"
        SuButtonBarButton7.CausesValidation = False
        SuButtonBarButton7.Default = True
        SuButtonBarButton7.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(721, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGrupoUsuarios, Me.mnuPermissoes})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(721, 24)
        Me.MenuStrip1.TabIndex = 6
        '
        'mnuGrupoUsuarios
        '
        Me.mnuGrupoUsuarios.Enabled = False
        Me.mnuGrupoUsuarios.Name = "mnuGrupoUsuarios"
        Me.mnuGrupoUsuarios.Size = New System.Drawing.Size(89, 20)
        Me.mnuGrupoUsuarios.Tag = "GruposUsuarios"
        Me.mnuGrupoUsuarios.Text = "GrupoUsuarios"
        Me.mnuGrupoUsuarios.Visible = False
        '
        'mnuPermissoes
        '
        Me.mnuPermissoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDuplaCustodia, Me.mnuHifen01, Me.mnuRelatorioPermissoes})
        Me.mnuPermissoes.Name = "mnuPermissoes"
        Me.mnuPermissoes.Size = New System.Drawing.Size(72, 20)
        Me.mnuPermissoes.Text = "Permissões"
        Me.mnuPermissoes.Visible = False
        '
        'mnuDuplaCustodia
        '
        Me.mnuDuplaCustodia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDuplaCustodia.Name = "mnuDuplaCustodia"
        Me.mnuDuplaCustodia.Size = New System.Drawing.Size(261, 22)
        Me.mnuDuplaCustodia.Text = "Dupla Custódia por Ação..."
        '
        'mnuHifen01
        '
        Me.mnuHifen01.Name = "mnuHifen01"
        Me.mnuHifen01.Size = New System.Drawing.Size(258, 6)
        '
        'mnuRelatorioPermissoes
        '
        Me.mnuRelatorioPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRelatorioPermissoes.Name = "mnuRelatorioPermissoes"
        Me.mnuRelatorioPermissoes.Size = New System.Drawing.Size(261, 22)
        Me.mnuRelatorioPermissoes.Text = "Usuários com Permissão para a Função"
        '
        'frmPermissoes
        '
        Me.BorderStyle = CType(3, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(721, 537)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tabPermissoes)
        Me.HelpContextID = 990270000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(204, 154)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmPermissoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Permissões"
        CType(Me.imgTrueGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPermissoes.ResumeLayout(False)
        Me.tabPermissoes_TabPage0.ResumeLayout(False)
        CType(Me.trgPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcurar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImgCadeado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImgAutorizador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImgAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImgExclui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImgGrava, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPermissoes_TabPage1.ResumeLayout(False)
        Me.tabPermissoes_TabPage1.PerformLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHorarioHoras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHorariaDiasSemana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHorario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picHorario.ResumeLayout(False)
        CType(Me.Shape2_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape2_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imgTrueGrid As PrilaLio.SUImageList
    Public WithEvents tabPermissoes As PrilaLio.SUTab
    Public WithEvents tabPermissoes_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblCaminho As PrilaLio.SULabel
    Public WithEvents trgPermissoes As PrilaLio.SUGrid
    Public WithEvents mskProcurar As PrilaLio.BravoVex
    Public WithEvents chkInteriorPalavras As PrilaLio.SUCheckBox
    Public WithEvents cmdProximo As PrilaLio.SUCommandButton
    Public WithEvents picImgCadeado As PrilaLio.SUPictureBox
    Public WithEvents picImgAutorizador As PrilaLio.SUPictureBox
    Public WithEvents picImgAutorizacao As PrilaLio.SUPictureBox
    Public WithEvents picImgExclui As PrilaLio.SUPictureBox
    Public WithEvents picImgGrava As PrilaLio.SUPictureBox
    Public WithEvents tabPermissoes_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Shape2_001 As PrilaLio.SUShape
    Public WithEvents Shape2_000 As PrilaLio.SUShape
    Public WithEvents Label3_001 As PrilaLio.SULabel
    Public WithEvents Label3_000 As PrilaLio.SULabel
    Public WithEvents Image4 As PrilaLio.SUImage
    Public WithEvents Image3 As PrilaLio.SUImage
    Public WithEvents picHorarioHoras As PrilaLio.SUPictureBox
    Public WithEvents picHorariaDiasSemana As PrilaLio.SUPictureBox
    Public WithEvents picHorario As PrilaLio.SUPictureBox
    Public WithEvents lblHorario As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuGrupoUsuarios As PrilaLio.SUMenu
    Public WithEvents mnuPermissoes As PrilaLio.SUMenu
    Public WithEvents mnuDuplaCustodia As PrilaLio.SUMenu
    Public WithEvents mnuHifen01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRelatorioPermissoes As PrilaLio.SUMenu
    Public WithEvents imgTrueGrid_Control As System.Windows.Forms.ImageList
End Class
