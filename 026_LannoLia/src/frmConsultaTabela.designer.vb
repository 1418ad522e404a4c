Partial Class frmConsultaTabela
  Inherits PrilaLio.SUForm

  'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaTabela))
    Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
    Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
    Me.mskTexto = New PrilaLio.BravoVex()
    Me.picExtra = New PrilaLio.SUPictureBox()
    Me.chkPesquisa = New PrilaLio.SUCheckBox()
    Me.cmdConsultaEstendida = New PrilaLio.SUFocuslessButton()
    Me.picNaoEncontrouRegistro = New PrilaLio.SUPictureBox()
    Me.lblNaoEncontrouRegistro = New PrilaLio.SULabel()
    Me.timExecutaPesquisa = New PrilaLio.SUTimer(Me.components)
    Me.picMenuLinha = New PrilaLio.SUPictureBox()
    Me.panMenuLinha_099 = New PrilaLio.SULabel()
    Me.panMenuLinha_003 = New PrilaLio.SULabel()
    Me.panMenuLinha_002 = New PrilaLio.SULabel()
    Me.panMenuLinha_001 = New PrilaLio.SULabel()
    Me.panMenuLinha_000 = New PrilaLio.SULabel()
    Me.picMenu = New PrilaLio.SUPictureBox()
    Me.panMenu_016 = New PrilaLio.SULabel()
    Me.panMenu_040 = New PrilaLio.SULabel()
    Me.panMenu_039 = New PrilaLio.SULabel()
    Me.panMenu_038 = New PrilaLio.SULabel()
    Me.panMenu_037 = New PrilaLio.SULabel()
    Me.panMenu_036 = New PrilaLio.SULabel()
    Me.panMenu_035 = New PrilaLio.SULabel()
    Me.panMenu_034 = New PrilaLio.SULabel()
    Me.panMenu_033 = New PrilaLio.SULabel()
    Me.panMenu_032 = New PrilaLio.SULabel()
    Me.panMenu_031 = New PrilaLio.SULabel()
    Me.panMenu_030 = New PrilaLio.SULabel()
    Me.panMenu_029 = New PrilaLio.SULabel()
    Me.panMenu_028 = New PrilaLio.SULabel()
    Me.panMenu_027 = New PrilaLio.SULabel()
    Me.panMenu_026 = New PrilaLio.SULabel()
    Me.panMenu_025 = New PrilaLio.SULabel()
    Me.panMenu_024 = New PrilaLio.SULabel()
    Me.panMenu_023 = New PrilaLio.SULabel()
    Me.panMenu_022 = New PrilaLio.SULabel()
    Me.panMenu_021 = New PrilaLio.SULabel()
    Me.panMenu_020 = New PrilaLio.SULabel()
    Me.panMenu_019 = New PrilaLio.SULabel()
    Me.panMenu_018 = New PrilaLio.SULabel()
    Me.panMenu_017 = New PrilaLio.SULabel()
    Me.panMenu_015 = New PrilaLio.SULabel()
    Me.panMenu_014 = New PrilaLio.SULabel()
    Me.panMenu_013 = New PrilaLio.SULabel()
    Me.panMenu_012 = New PrilaLio.SULabel()
    Me.panMenu_011 = New PrilaLio.SULabel()
    Me.panMenu_010 = New PrilaLio.SULabel()
    Me.panMenu_009 = New PrilaLio.SULabel()
    Me.panMenu_008 = New PrilaLio.SULabel()
    Me.panMenu_007 = New PrilaLio.SULabel()
    Me.panMenu_099 = New PrilaLio.SULabel()
    Me.panMenu_006 = New PrilaLio.SULabel()
    Me.panMenu_005 = New PrilaLio.SULabel()
    Me.panMenu_004 = New PrilaLio.SULabel()
    Me.panMenu_003 = New PrilaLio.SULabel()
    Me.panMenu_002 = New PrilaLio.SULabel()
    Me.panMenu_001 = New PrilaLio.SULabel()
    Me.panMenu_000 = New PrilaLio.SULabel()
    Me.Line1 = New PrilaLio.SULine()
    Me.Label3 = New PrilaLio.SULabel()
    Me.Label2 = New PrilaLio.SULabel()
    Me.trgLista = New PrilaLio.SUGrid()
    Me.cmdBtnOk = New PrilaLio.SUCommandButton()
    CType(Me.mskTexto, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picExtra, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picExtra.SuspendLayout()
    CType(Me.picNaoEncontrouRegistro, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picNaoEncontrouRegistro.SuspendLayout()
    CType(Me.picMenuLinha, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picMenuLinha.SuspendLayout()
    CType(Me.picMenu, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picMenu.SuspendLayout()
    CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.trgLista, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.trgLista.SuspendLayout()
    Me.SuspendLayout()
    '
    'mskTexto
    '
    Me.mskTexto.Caption = "Procurar:"
    Me.mskTexto.ConsiderNullAsZero = False
    Me.mskTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskTexto.HelpContextID = 990200001
    Me.mskTexto.Location = New System.Drawing.Point(4, 4)
    Me.mskTexto.MaxLength = 256
    Me.mskTexto.Name = "mskTexto"
    Me.mskTexto.Size = New System.Drawing.Size(273, 19)
    Me.mskTexto.TabIndex = 0
    Me.mskTexto.Text = ""
    '
    'picExtra
    '
    Me.picExtra.AutoRedraw = True
    Me.picExtra.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.picExtra.BackColor = System.Drawing.SystemColors.Control
    Me.picExtra.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.picExtra.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
    Me.picExtra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picExtra.Location = New System.Drawing.Point(280, 4)
    Me.picExtra.Name = "picExtra"
    Me.picExtra.Size = New System.Drawing.Size(149, 21)
    Me.picExtra.TabIndex = 57
    '
    'chkPesquisa
    '
    Me.chkPesquisa.BackColor = System.Drawing.SystemColors.Control
    Me.chkPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkPesquisa.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkPesquisa.HelpContextID = 990200002
    Me.chkPesquisa.Location = New System.Drawing.Point(0, 0)
    Me.chkPesquisa.Name = "chkPesquisa"
    Me.chkPesquisa.Size = New System.Drawing.Size(125, 19)
    Me.chkPesquisa.TabIndex = 4
    Me.chkPesquisa.TabStop = False
    Me.chkPesquisa.Text = "&Interior das palavras"
    '
    'cmdConsultaEstendida
    '
    Me.ToolTip1.SetToolTip(Me.cmdConsultaEstendida, "Alterna para a consulta estendida")
    Me.cmdConsultaEstendida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdConsultaEstendida.Location = New System.Drawing.Point(125, 0)
    Me.cmdConsultaEstendida.Name = "cmdConsultaEstendida"
    Me.cmdConsultaEstendida.Picture = CType(resources.GetObject("cmdConsultaEstendida.Picture"), System.Drawing.Image)
    Me.cmdConsultaEstendida.Size = New System.Drawing.Size(20, 20)
    '
    'picNaoEncontrouRegistro
    '
    Me.picNaoEncontrouRegistro.Align = VBLibrary.VBRUN.AlignConstants.vbAlignBottom
    Me.picNaoEncontrouRegistro.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.picNaoEncontrouRegistro.BackColor = System.Drawing.SystemColors.Info
    Me.picNaoEncontrouRegistro.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.picNaoEncontrouRegistro.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
    Me.picNaoEncontrouRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picNaoEncontrouRegistro.Location = New System.Drawing.Point(0, 279)
    Me.picNaoEncontrouRegistro.Name = "picNaoEncontrouRegistro"
    Me.picNaoEncontrouRegistro.Size = New System.Drawing.Size(434, 21)
    Me.picNaoEncontrouRegistro.TabIndex = 55
    Me.picNaoEncontrouRegistro.TabStop = False
    Me.picNaoEncontrouRegistro.Visible = False
    '
    'lblNaoEncontrouRegistro
    '
    Me.lblNaoEncontrouRegistro.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
    Me.lblNaoEncontrouRegistro.AutoSize = False
    Me.lblNaoEncontrouRegistro.BackColor = System.Drawing.SystemColors.Info
    Me.lblNaoEncontrouRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNaoEncontrouRegistro.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblNaoEncontrouRegistro.Location = New System.Drawing.Point(4, 2)
    Me.lblNaoEncontrouRegistro.Name = "lblNaoEncontrouRegistro"
    Me.lblNaoEncontrouRegistro.Size = New System.Drawing.Size(410, 17)
    Me.lblNaoEncontrouRegistro.TabIndex = 56
    Me.lblNaoEncontrouRegistro.Text = "Não foi encontrada nenhuma ocorrência."
    '
    'timExecutaPesquisa
    '
    Me.timExecutaPesquisa.Enabled = False
    Me.timExecutaPesquisa.Interval = 750
    Me.timExecutaPesquisa.Name = "timExecutaPesquisa"
    Me.timExecutaPesquisa.Name6 = "timExecutaPesquisa"
    Me.timExecutaPesquisa.ParentForm = Me
    '
    'picMenuLinha
    '
    Me.picMenuLinha.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.picMenuLinha.AutoSize = True
    Me.picMenuLinha.BackColor = System.Drawing.SystemColors.Control
    Me.picMenuLinha.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.picMenuLinha.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
    Me.picMenuLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picMenuLinha.Location = New System.Drawing.Point(40, 344)
    Me.picMenuLinha.Name = "picMenuLinha"
    Me.picMenuLinha.Picture = CType(resources.GetObject("picMenuLinha.Picture"), System.Drawing.Image)
    Me.picMenuLinha.Size = New System.Drawing.Size(155, 101)
    Me.picMenuLinha.TabIndex = 2
    Me.picMenuLinha.Visible = False
    '
    'panMenuLinha_099
    '
    Me.panMenuLinha_099.AutoSize = False
    Me.panMenuLinha_099.BackColor = System.Drawing.SystemColors.Control
    Me.panMenuLinha_099.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenuLinha_099.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenuLinha_099.Location = New System.Drawing.Point(24, 80)
    Me.panMenuLinha_099.Name = "panMenuLinha_099"
    Me.panMenuLinha_099.Size = New System.Drawing.Size(121, 17)
    Me.panMenuLinha_099.TabIndex = 52
    Me.panMenuLinha_099.Text = "  Sair"
    '
    'panMenuLinha_003
    '
    Me.panMenuLinha_003.AutoSize = False
    Me.panMenuLinha_003.BackColor = System.Drawing.SystemColors.Control
    Me.panMenuLinha_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenuLinha_003.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenuLinha_003.Location = New System.Drawing.Point(24, 55)
    Me.panMenuLinha_003.Name = "panMenuLinha_003"
    Me.panMenuLinha_003.Size = New System.Drawing.Size(121, 17)
    Me.panMenuLinha_003.TabIndex = 51
    Me.panMenuLinha_003.Text = "  Eliminar as marcações"
    '
    'panMenuLinha_002
    '
    Me.panMenuLinha_002.AutoSize = False
    Me.panMenuLinha_002.BackColor = System.Drawing.SystemColors.Control
    Me.panMenuLinha_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenuLinha_002.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenuLinha_002.Location = New System.Drawing.Point(24, 38)
    Me.panMenuLinha_002.Name = "panMenuLinha_002"
    Me.panMenuLinha_002.Size = New System.Drawing.Size(121, 17)
    Me.panMenuLinha_002.TabIndex = 50
    Me.panMenuLinha_002.Text = "  Marcação anterior"
    '
    'panMenuLinha_001
    '
    Me.panMenuLinha_001.AutoSize = False
    Me.panMenuLinha_001.BackColor = System.Drawing.SystemColors.Control
    Me.panMenuLinha_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenuLinha_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenuLinha_001.Location = New System.Drawing.Point(24, 21)
    Me.panMenuLinha_001.Name = "panMenuLinha_001"
    Me.panMenuLinha_001.Size = New System.Drawing.Size(121, 17)
    Me.panMenuLinha_001.TabIndex = 49
    Me.panMenuLinha_001.Text = "  Próxima marcação"
    '
    'panMenuLinha_000
    '
    Me.panMenuLinha_000.AutoSize = False
    Me.panMenuLinha_000.BackColor = System.Drawing.SystemColors.Control
    Me.panMenuLinha_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenuLinha_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenuLinha_000.Location = New System.Drawing.Point(24, 4)
    Me.panMenuLinha_000.Name = "panMenuLinha_000"
    Me.panMenuLinha_000.Size = New System.Drawing.Size(121, 17)
    Me.panMenuLinha_000.TabIndex = 48
    Me.panMenuLinha_000.Text = "  Marcar"
    '
    'picMenu
    '
    Me.picMenu.AutoRedraw = True
    Me.picMenu.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.picMenu.AutoSize = True
    Me.picMenu.BackColor = System.Drawing.SystemColors.Control
    Me.picMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.picMenu.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
    Me.picMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picMenu.Location = New System.Drawing.Point(200, 344)
    Me.picMenu.Name = "picMenu"
    Me.picMenu.Picture = CType(resources.GetObject("picMenu.Picture"), System.Drawing.Image)
    Me.picMenu.Size = New System.Drawing.Size(331, 163)
    Me.picMenu.TabIndex = 1
    Me.picMenu.Visible = False
    '
    'panMenu_016
    '
    Me.panMenu_016.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_016.AutoSize = False
    Me.panMenu_016.BackColor = System.Drawing.Color.Silver
    Me.panMenu_016.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_016.ForeColor = System.Drawing.Color.Silver
    Me.panMenu_016.Location = New System.Drawing.Point(309, 58)
    Me.panMenu_016.Name = "panMenu_016"
    Me.panMenu_016.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_016.TabIndex = 23
    Me.panMenu_016.Text = "Cinza"
    '
    'panMenu_040
    '
    Me.panMenu_040.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_040.AutoSize = False
    Me.panMenu_040.BackColor = System.Drawing.Color.White
    Me.panMenu_040.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_040.ForeColor = System.Drawing.Color.White
    Me.panMenu_040.Location = New System.Drawing.Point(309, 136)
    Me.panMenu_040.Name = "panMenu_040"
    Me.panMenu_040.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_040.TabIndex = 47
    Me.panMenu_040.Text = "Branco"
    '
    'panMenu_039
    '
    Me.panMenu_039.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_039.AutoSize = False
    Me.panMenu_039.BackColor = VBLibrary.VB6Support.FromOleColor6(65535)
    Me.panMenu_039.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_039.ForeColor = VBLibrary.VB6Support.FromOleColor6(65535)
    Me.panMenu_039.Location = New System.Drawing.Point(289, 136)
    Me.panMenu_039.Name = "panMenu_039"
    Me.panMenu_039.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_039.TabIndex = 46
    Me.panMenu_039.Text = "Amarelo"
    '
    'panMenu_038
    '
    Me.panMenu_038.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_038.AutoSize = False
    Me.panMenu_038.BackColor = System.Drawing.Color.Magenta
    Me.panMenu_038.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_038.ForeColor = System.Drawing.Color.Magenta
    Me.panMenu_038.Location = New System.Drawing.Point(269, 136)
    Me.panMenu_038.Name = "panMenu_038"
    Me.panMenu_038.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_038.TabIndex = 45
    Me.panMenu_038.Text = "Rosa"
    '
    'panMenu_037
    '
    Me.panMenu_037.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_037.AutoSize = False
    Me.panMenu_037.BackColor = VBLibrary.VB6Support.FromOleColor6(255)
    Me.panMenu_037.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_037.ForeColor = VBLibrary.VB6Support.FromOleColor6(255)
    Me.panMenu_037.Location = New System.Drawing.Point(249, 136)
    Me.panMenu_037.Name = "panMenu_037"
    Me.panMenu_037.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_037.TabIndex = 44
    Me.panMenu_037.Text = "Vermelho"
    '
    'panMenu_036
    '
    Me.panMenu_036.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_036.AutoSize = False
    Me.panMenu_036.BackColor = System.Drawing.Color.Cyan
    Me.panMenu_036.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_036.ForeColor = System.Drawing.Color.Cyan
    Me.panMenu_036.Location = New System.Drawing.Point(229, 136)
    Me.panMenu_036.Name = "panMenu_036"
    Me.panMenu_036.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_036.TabIndex = 43
    Me.panMenu_036.Text = "Azul claro"
    '
    'panMenu_035
    '
    Me.panMenu_035.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_035.AutoSize = False
    Me.panMenu_035.BackColor = VBLibrary.VB6Support.FromOleColor6(65280)
    Me.panMenu_035.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_035.ForeColor = VBLibrary.VB6Support.FromOleColor6(65280)
    Me.panMenu_035.Location = New System.Drawing.Point(209, 136)
    Me.panMenu_035.Name = "panMenu_035"
    Me.panMenu_035.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_035.TabIndex = 42
    Me.panMenu_035.Text = "Verde"
    '
    'panMenu_034
    '
    Me.panMenu_034.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_034.AutoSize = False
    Me.panMenu_034.BackColor = System.Drawing.Color.Blue
    Me.panMenu_034.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_034.ForeColor = System.Drawing.Color.Blue
    Me.panMenu_034.Location = New System.Drawing.Point(189, 136)
    Me.panMenu_034.Name = "panMenu_034"
    Me.panMenu_034.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_034.TabIndex = 41
    Me.panMenu_034.Text = "Azul"
    '
    'panMenu_033
    '
    Me.panMenu_033.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_033.AutoSize = False
    Me.panMenu_033.BackColor = System.Drawing.Color.Gray
    Me.panMenu_033.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_033.ForeColor = System.Drawing.Color.Gray
    Me.panMenu_033.Location = New System.Drawing.Point(169, 136)
    Me.panMenu_033.Name = "panMenu_033"
    Me.panMenu_033.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_033.TabIndex = 40
    Me.panMenu_033.Text = "Cinza escuro"
    '
    'panMenu_032
    '
    Me.panMenu_032.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_032.AutoSize = False
    Me.panMenu_032.BackColor = System.Drawing.Color.Silver
    Me.panMenu_032.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_032.ForeColor = System.Drawing.Color.Silver
    Me.panMenu_032.Location = New System.Drawing.Point(309, 116)
    Me.panMenu_032.Name = "panMenu_032"
    Me.panMenu_032.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_032.TabIndex = 39
    Me.panMenu_032.Text = "Cinza"
    '
    'panMenu_031
    '
    Me.panMenu_031.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_031.AutoSize = False
    Me.panMenu_031.BackColor = VBLibrary.VB6Support.FromOleColor6(32896)
    Me.panMenu_031.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_031.ForeColor = VBLibrary.VB6Support.FromOleColor6(32896)
    Me.panMenu_031.Location = New System.Drawing.Point(289, 116)
    Me.panMenu_031.Name = "panMenu_031"
    Me.panMenu_031.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_031.TabIndex = 38
    Me.panMenu_031.Text = "Amarelo esverdeado"
    '
    'panMenu_030
    '
    Me.panMenu_030.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_030.AutoSize = False
    Me.panMenu_030.BackColor = System.Drawing.Color.Purple
    Me.panMenu_030.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_030.ForeColor = System.Drawing.Color.Purple
    Me.panMenu_030.Location = New System.Drawing.Point(269, 116)
    Me.panMenu_030.Name = "panMenu_030"
    Me.panMenu_030.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_030.TabIndex = 37
    Me.panMenu_030.Text = "Rosa escuro"
    '
    'panMenu_029
    '
    Me.panMenu_029.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_029.AutoSize = False
    Me.panMenu_029.BackColor = VBLibrary.VB6Support.FromOleColor6(128)
    Me.panMenu_029.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_029.ForeColor = VBLibrary.VB6Support.FromOleColor6(128)
    Me.panMenu_029.Location = New System.Drawing.Point(249, 116)
    Me.panMenu_029.Name = "panMenu_029"
    Me.panMenu_029.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_029.TabIndex = 36
    Me.panMenu_029.Text = "Vermelho escuro"
    '
    'panMenu_028
    '
    Me.panMenu_028.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_028.AutoSize = False
    Me.panMenu_028.BackColor = System.Drawing.Color.Teal
    Me.panMenu_028.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_028.ForeColor = System.Drawing.Color.Teal
    Me.panMenu_028.Location = New System.Drawing.Point(229, 116)
    Me.panMenu_028.Name = "panMenu_028"
    Me.panMenu_028.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_028.TabIndex = 35
    Me.panMenu_028.Text = "Glauco"
    '
    'panMenu_027
    '
    Me.panMenu_027.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_027.AutoSize = False
    Me.panMenu_027.BackColor = VBLibrary.VB6Support.FromOleColor6(32768)
    Me.panMenu_027.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_027.ForeColor = VBLibrary.VB6Support.FromOleColor6(32768)
    Me.panMenu_027.Location = New System.Drawing.Point(209, 116)
    Me.panMenu_027.Name = "panMenu_027"
    Me.panMenu_027.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_027.TabIndex = 34
    Me.panMenu_027.Text = "Verde escuro"
    '
    'panMenu_026
    '
    Me.panMenu_026.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_026.AutoSize = False
    Me.panMenu_026.BackColor = System.Drawing.Color.Navy
    Me.panMenu_026.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_026.ForeColor = System.Drawing.Color.Navy
    Me.panMenu_026.Location = New System.Drawing.Point(189, 116)
    Me.panMenu_026.Name = "panMenu_026"
    Me.panMenu_026.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_026.TabIndex = 33
    Me.panMenu_026.Text = "Azul escuro"
    '
    'panMenu_025
    '
    Me.panMenu_025.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_025.AutoSize = False
    Me.panMenu_025.BackColor = System.Drawing.Color.Black
    Me.panMenu_025.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_025.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_025.Location = New System.Drawing.Point(169, 116)
    Me.panMenu_025.Name = "panMenu_025"
    Me.panMenu_025.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_025.TabIndex = 32
    Me.panMenu_025.Text = "Preto"
    '
    'panMenu_024
    '
    Me.panMenu_024.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_024.AutoSize = False
    Me.panMenu_024.BackColor = System.Drawing.Color.White
    Me.panMenu_024.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_024.ForeColor = System.Drawing.Color.White
    Me.panMenu_024.Location = New System.Drawing.Point(309, 78)
    Me.panMenu_024.Name = "panMenu_024"
    Me.panMenu_024.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_024.TabIndex = 31
    Me.panMenu_024.Text = "Branco"
    '
    'panMenu_023
    '
    Me.panMenu_023.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_023.AutoSize = False
    Me.panMenu_023.BackColor = VBLibrary.VB6Support.FromOleColor6(65535)
    Me.panMenu_023.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_023.ForeColor = VBLibrary.VB6Support.FromOleColor6(65535)
    Me.panMenu_023.Location = New System.Drawing.Point(289, 78)
    Me.panMenu_023.Name = "panMenu_023"
    Me.panMenu_023.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_023.TabIndex = 30
    Me.panMenu_023.Text = "Amarelo"
    '
    'panMenu_022
    '
    Me.panMenu_022.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_022.AutoSize = False
    Me.panMenu_022.BackColor = System.Drawing.Color.Magenta
    Me.panMenu_022.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_022.ForeColor = System.Drawing.Color.Magenta
    Me.panMenu_022.Location = New System.Drawing.Point(269, 78)
    Me.panMenu_022.Name = "panMenu_022"
    Me.panMenu_022.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_022.TabIndex = 29
    Me.panMenu_022.Text = "Rosa"
    '
    'panMenu_021
    '
    Me.panMenu_021.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_021.AutoSize = False
    Me.panMenu_021.BackColor = VBLibrary.VB6Support.FromOleColor6(255)
    Me.panMenu_021.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_021.ForeColor = VBLibrary.VB6Support.FromOleColor6(255)
    Me.panMenu_021.Location = New System.Drawing.Point(249, 78)
    Me.panMenu_021.Name = "panMenu_021"
    Me.panMenu_021.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_021.TabIndex = 28
    Me.panMenu_021.Text = "Vermelho"
    '
    'panMenu_020
    '
    Me.panMenu_020.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_020.AutoSize = False
    Me.panMenu_020.BackColor = System.Drawing.Color.Cyan
    Me.panMenu_020.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_020.ForeColor = System.Drawing.Color.Cyan
    Me.panMenu_020.Location = New System.Drawing.Point(229, 78)
    Me.panMenu_020.Name = "panMenu_020"
    Me.panMenu_020.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_020.TabIndex = 27
    Me.panMenu_020.Text = "Azul claro"
    '
    'panMenu_019
    '
    Me.panMenu_019.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_019.AutoSize = False
    Me.panMenu_019.BackColor = VBLibrary.VB6Support.FromOleColor6(65280)
    Me.panMenu_019.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_019.ForeColor = VBLibrary.VB6Support.FromOleColor6(65280)
    Me.panMenu_019.Location = New System.Drawing.Point(209, 78)
    Me.panMenu_019.Name = "panMenu_019"
    Me.panMenu_019.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_019.TabIndex = 26
    Me.panMenu_019.Text = "Verde"
    '
    'panMenu_018
    '
    Me.panMenu_018.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_018.AutoSize = False
    Me.panMenu_018.BackColor = System.Drawing.Color.Blue
    Me.panMenu_018.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_018.ForeColor = System.Drawing.Color.Blue
    Me.panMenu_018.Location = New System.Drawing.Point(189, 78)
    Me.panMenu_018.Name = "panMenu_018"
    Me.panMenu_018.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_018.TabIndex = 25
    Me.panMenu_018.Text = "Azul"
    '
    'panMenu_017
    '
    Me.panMenu_017.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_017.AutoSize = False
    Me.panMenu_017.BackColor = System.Drawing.Color.Gray
    Me.panMenu_017.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_017.ForeColor = System.Drawing.Color.Gray
    Me.panMenu_017.Location = New System.Drawing.Point(169, 78)
    Me.panMenu_017.Name = "panMenu_017"
    Me.panMenu_017.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_017.TabIndex = 24
    Me.panMenu_017.Text = "Cinza escuro"
    '
    'panMenu_015
    '
    Me.panMenu_015.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_015.AutoSize = False
    Me.panMenu_015.BackColor = VBLibrary.VB6Support.FromOleColor6(32896)
    Me.panMenu_015.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_015.ForeColor = VBLibrary.VB6Support.FromOleColor6(32896)
    Me.panMenu_015.Location = New System.Drawing.Point(289, 58)
    Me.panMenu_015.Name = "panMenu_015"
    Me.panMenu_015.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_015.TabIndex = 22
    Me.panMenu_015.Text = "Amarelo esverdeado"
    '
    'panMenu_014
    '
    Me.panMenu_014.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_014.AutoSize = False
    Me.panMenu_014.BackColor = System.Drawing.Color.Purple
    Me.panMenu_014.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_014.ForeColor = System.Drawing.Color.Purple
    Me.panMenu_014.Location = New System.Drawing.Point(269, 58)
    Me.panMenu_014.Name = "panMenu_014"
    Me.panMenu_014.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_014.TabIndex = 21
    Me.panMenu_014.Text = "Rosa escuro"
    '
    'panMenu_013
    '
    Me.panMenu_013.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_013.AutoSize = False
    Me.panMenu_013.BackColor = VBLibrary.VB6Support.FromOleColor6(128)
    Me.panMenu_013.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_013.ForeColor = VBLibrary.VB6Support.FromOleColor6(128)
    Me.panMenu_013.Location = New System.Drawing.Point(249, 58)
    Me.panMenu_013.Name = "panMenu_013"
    Me.panMenu_013.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_013.TabIndex = 20
    Me.panMenu_013.Text = "Vermelho escuro"
    '
    'panMenu_012
    '
    Me.panMenu_012.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_012.AutoSize = False
    Me.panMenu_012.BackColor = System.Drawing.Color.Teal
    Me.panMenu_012.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_012.ForeColor = System.Drawing.Color.Teal
    Me.panMenu_012.Location = New System.Drawing.Point(229, 58)
    Me.panMenu_012.Name = "panMenu_012"
    Me.panMenu_012.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_012.TabIndex = 19
    Me.panMenu_012.Text = "Glauco"
    '
    'panMenu_011
    '
    Me.panMenu_011.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_011.AutoSize = False
    Me.panMenu_011.BackColor = VBLibrary.VB6Support.FromOleColor6(32768)
    Me.panMenu_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_011.ForeColor = VBLibrary.VB6Support.FromOleColor6(32768)
    Me.panMenu_011.Location = New System.Drawing.Point(209, 58)
    Me.panMenu_011.Name = "panMenu_011"
    Me.panMenu_011.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_011.TabIndex = 18
    Me.panMenu_011.Text = "Verde escuro"
    '
    'panMenu_010
    '
    Me.panMenu_010.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_010.AutoSize = False
    Me.panMenu_010.BackColor = System.Drawing.Color.Navy
    Me.panMenu_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_010.ForeColor = System.Drawing.Color.Navy
    Me.panMenu_010.Location = New System.Drawing.Point(189, 58)
    Me.panMenu_010.Name = "panMenu_010"
    Me.panMenu_010.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_010.TabIndex = 17
    Me.panMenu_010.Text = "Azul escuro"
    '
    'panMenu_009
    '
    Me.panMenu_009.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
    Me.panMenu_009.AutoSize = False
    Me.panMenu_009.BackColor = System.Drawing.Color.Black
    Me.panMenu_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_009.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_009.Location = New System.Drawing.Point(169, 58)
    Me.panMenu_009.Name = "panMenu_009"
    Me.panMenu_009.Size = New System.Drawing.Size(16, 16)
    Me.panMenu_009.TabIndex = 16
    Me.panMenu_009.Text = "Preto"
    '
    'panMenu_008
    '
    Me.panMenu_008.AutoSize = False
    Me.panMenu_008.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_008.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_008.Location = New System.Drawing.Point(184, 21)
    Me.panMenu_008.Name = "panMenu_008"
    Me.panMenu_008.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_008.TabIndex = 15
    Me.panMenu_008.Text = "  Mover coluna à direita"
    '
    'panMenu_007
    '
    Me.panMenu_007.AutoSize = False
    Me.panMenu_007.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_007.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_007.Location = New System.Drawing.Point(184, 4)
    Me.panMenu_007.Name = "panMenu_007"
    Me.panMenu_007.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_007.TabIndex = 14
    Me.panMenu_007.Text = "  Mover coluna à esquerda"
    '
    'panMenu_099
    '
    Me.panMenu_099.AutoSize = False
    Me.panMenu_099.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_099.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_099.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_099.Location = New System.Drawing.Point(20, 141)
    Me.panMenu_099.Name = "panMenu_099"
    Me.panMenu_099.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_099.TabIndex = 13
    Me.panMenu_099.Text = "  Sair"
    '
    'panMenu_006
    '
    Me.panMenu_006.AutoSize = False
    Me.panMenu_006.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_006.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_006.Location = New System.Drawing.Point(20, 118)
    Me.panMenu_006.Name = "panMenu_006"
    Me.panMenu_006.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_006.TabIndex = 12
    Me.panMenu_006.Text = "  Mostrar todas as colunas"
    '
    'panMenu_005
    '
    Me.panMenu_005.AutoSize = False
    Me.panMenu_005.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_005.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_005.Location = New System.Drawing.Point(20, 101)
    Me.panMenu_005.Name = "panMenu_005"
    Me.panMenu_005.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_005.TabIndex = 11
    Me.panMenu_005.Text = "  Esconder coluna"
    '
    'panMenu_004
    '
    Me.panMenu_004.AutoSize = False
    Me.panMenu_004.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_004.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_004.Location = New System.Drawing.Point(20, 78)
    Me.panMenu_004.Name = "panMenu_004"
    Me.panMenu_004.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_004.TabIndex = 10
    Me.panMenu_004.Text = "  Centralizar"
    '
    'panMenu_003
    '
    Me.panMenu_003.AutoSize = False
    Me.panMenu_003.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_003.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_003.Location = New System.Drawing.Point(20, 61)
    Me.panMenu_003.Name = "panMenu_003"
    Me.panMenu_003.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_003.TabIndex = 9
    Me.panMenu_003.Text = "  Alinhar à direita"
    '
    'panMenu_002
    '
    Me.panMenu_002.AutoSize = False
    Me.panMenu_002.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_002.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_002.Location = New System.Drawing.Point(20, 44)
    Me.panMenu_002.Name = "panMenu_002"
    Me.panMenu_002.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_002.TabIndex = 8
    Me.panMenu_002.Text = "  Alinhar à esquerda"
    '
    'panMenu_001
    '
    Me.panMenu_001.AutoSize = False
    Me.panMenu_001.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_001.Location = New System.Drawing.Point(20, 21)
    Me.panMenu_001.Name = "panMenu_001"
    Me.panMenu_001.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_001.TabIndex = 7
    Me.panMenu_001.Text = "  Classificação decrescente"
    '
    'panMenu_000
    '
    Me.panMenu_000.AutoSize = False
    Me.panMenu_000.BackColor = System.Drawing.SystemColors.Control
    Me.panMenu_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panMenu_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panMenu_000.Location = New System.Drawing.Point(20, 4)
    Me.panMenu_000.Name = "panMenu_000"
    Me.panMenu_000.Size = New System.Drawing.Size(141, 17)
    Me.panMenu_000.TabIndex = 6
    Me.panMenu_000.Text = "  Classificação crescente"
    '
    'Line1
    '
    Me.Line1.BorderColor = System.Drawing.Color.White
    Me.Line1.Container = Me.picMenu
    Me.Line1.Name = "Line1"
    Me.Line1.Name6 = "Line1"
    Me.Line1.ParentForm = Me
    Me.Line1.X1 = 2535.0!
    Me.Line1.X2 = 4890.0!
    Me.Line1.Y1 = 1470.0!
    Me.Line1.Y2 = 1470.0!
    '
    'Label3
    '
    Me.Label3.AutoSize = False
    Me.Label3.BackColor = System.Drawing.SystemColors.Control
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(168, 101)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(77, 13)
    Me.Label3.TabIndex = 54
    Me.Label3.Text = "Cor do fonte:"
    '
    'Label2
    '
    Me.Label2.AutoSize = False
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(168, 43)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(93, 13)
    Me.Label2.TabIndex = 53
    Me.Label2.Text = "Preenchimento:"
    '
    'trgLista
    '
    Me.trgLista.AllowTabs = False
    Me.trgLista.ExitMode = PrilaLio.SUGridSelectionExitMode.PressingEnter
    Me.trgLista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.trgLista.HeaderBackColor = System.Drawing.SystemColors.Control
    Me.trgLista.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.trgLista.HelpContextID = 990200000
    Me.trgLista.Layouts.Add(SuGridLayout1)
    Me.trgLista.LineInsertType = PrilaLio.SUGridLineInsertType.BeforeCurrentLine
    Me.trgLista.Location = New System.Drawing.Point(4, 28)
    Me.trgLista.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.DottedCellBorder
    Me.trgLista.Name = "trgLista"
    Me.trgLista.RemoveEmptyRowOnExit = True
    Me.trgLista.SelectedBackColor = System.Drawing.SystemColors.Highlight
    Me.trgLista.SelectedForeColor = System.Drawing.SystemColors.HighlightText
    Me.trgLista.Size = New System.Drawing.Size(426, 268)
    Me.trgLista.TabIndex = 3
    SuGridLayout1.Columns.Add(SuGridColumn1)
    SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Right
    SuGridColumn1.ColumnType = PrilaLio.SUGridColumnType.ComboBoxAndRead
    SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.data_caractere_maiusculo
    SuGridColumn1.Editable = True
    SuGridColumn1.FetchAttributes = False
    SuGridColumn1.Field = ""
    SuGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.Regular
    SuGridColumn1.Header = ""
    SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Right
    SuGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.Regular
    SuGridColumn1.HelpButton = False
    SuGridColumn1.HelpContextID = 0
    SuGridColumn1.LeaveIfEmpty = False
    SuGridColumn1.LeaveIfZero = False
    SuGridColumn1.Length = 5
    SuGridColumn1.Mask = "&&&&&"
    SuGridColumn1.Required = False
    SuGridColumn1.VListType = PrilaLio.SUGridVListType.None
    SuGridColumn1.Visible = True
    '
    'cmdBtnOk
    '
    Me.cmdBtnOk.BackColor = System.Drawing.SystemColors.Control
    Me.cmdBtnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdBtnOk.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdBtnOk.Location = New System.Drawing.Point(140, 464)
    Me.cmdBtnOk.Name = "cmdBtnOk"
    Me.cmdBtnOk.Size = New System.Drawing.Size(22, 20)
    Me.cmdBtnOk.TabIndex = 5
    Me.cmdBtnOk.TabStop = False
    Me.cmdBtnOk.Text = "Ok"
    '
    'frmConsultaTabela
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
    Me.ClientSize = New System.Drawing.Size(434, 300)
    Me.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
    Me.HelpContextID = 990200000
    Me.Icon = Nothing
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(519, 349)
    Me.MaxButton = False
    Me.MinButton = False
    Me.Name = "frmConsultaTabela"
    Me.ShowInTaskbar = False
    Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
    Me.Text = "Consulta de Tabela"
    Me.Controls.Add(Me.mskTexto)
    Me.Controls.Add(Me.picExtra)
    Me.picExtra.Controls.Add(Me.chkPesquisa)
    Me.picExtra.Controls.Add(Me.cmdConsultaEstendida)
    Me.Controls.Add(Me.picNaoEncontrouRegistro)
    Me.picNaoEncontrouRegistro.Controls.Add(Me.lblNaoEncontrouRegistro)
    Me.Controls.Add(Me.picMenuLinha)
    Me.picMenuLinha.Controls.Add(Me.panMenuLinha_099)
    Me.picMenuLinha.Controls.Add(Me.panMenuLinha_003)
    Me.picMenuLinha.Controls.Add(Me.panMenuLinha_002)
    Me.picMenuLinha.Controls.Add(Me.panMenuLinha_001)
    Me.picMenuLinha.Controls.Add(Me.panMenuLinha_000)
    Me.Controls.Add(Me.picMenu)
    Me.picMenu.Controls.Add(Me.panMenu_016)
    Me.picMenu.Controls.Add(Me.panMenu_040)
    Me.picMenu.Controls.Add(Me.panMenu_039)
    Me.picMenu.Controls.Add(Me.panMenu_038)
    Me.picMenu.Controls.Add(Me.panMenu_037)
    Me.picMenu.Controls.Add(Me.panMenu_036)
    Me.picMenu.Controls.Add(Me.panMenu_035)
    Me.picMenu.Controls.Add(Me.panMenu_034)
    Me.picMenu.Controls.Add(Me.panMenu_033)
    Me.picMenu.Controls.Add(Me.panMenu_032)
    Me.picMenu.Controls.Add(Me.panMenu_031)
    Me.picMenu.Controls.Add(Me.panMenu_030)
    Me.picMenu.Controls.Add(Me.panMenu_029)
    Me.picMenu.Controls.Add(Me.panMenu_028)
    Me.picMenu.Controls.Add(Me.panMenu_027)
    Me.picMenu.Controls.Add(Me.panMenu_026)
    Me.picMenu.Controls.Add(Me.panMenu_025)
    Me.picMenu.Controls.Add(Me.panMenu_024)
    Me.picMenu.Controls.Add(Me.panMenu_023)
    Me.picMenu.Controls.Add(Me.panMenu_022)
    Me.picMenu.Controls.Add(Me.panMenu_021)
    Me.picMenu.Controls.Add(Me.panMenu_020)
    Me.picMenu.Controls.Add(Me.panMenu_019)
    Me.picMenu.Controls.Add(Me.panMenu_018)
    Me.picMenu.Controls.Add(Me.panMenu_017)
    Me.picMenu.Controls.Add(Me.panMenu_015)
    Me.picMenu.Controls.Add(Me.panMenu_014)
    Me.picMenu.Controls.Add(Me.panMenu_013)
    Me.picMenu.Controls.Add(Me.panMenu_012)
    Me.picMenu.Controls.Add(Me.panMenu_011)
    Me.picMenu.Controls.Add(Me.panMenu_010)
    Me.picMenu.Controls.Add(Me.panMenu_009)
    Me.picMenu.Controls.Add(Me.panMenu_008)
    Me.picMenu.Controls.Add(Me.panMenu_007)
    Me.picMenu.Controls.Add(Me.panMenu_099)
    Me.picMenu.Controls.Add(Me.panMenu_006)
    Me.picMenu.Controls.Add(Me.panMenu_005)
    Me.picMenu.Controls.Add(Me.panMenu_004)
    Me.picMenu.Controls.Add(Me.panMenu_003)
    Me.picMenu.Controls.Add(Me.panMenu_002)
    Me.picMenu.Controls.Add(Me.panMenu_001)
    Me.picMenu.Controls.Add(Me.panMenu_000)
    Me.picMenu.Controls.Add(Me.Label3)
    Me.picMenu.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.trgLista)
    Me.Controls.Add(Me.cmdBtnOk)
    Me.Controls.SetChildIndex(Me.picNaoEncontrouRegistro, 0)
    CType(Me.mskTexto, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picExtra, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picExtra.ResumeLayout(False)
    CType(Me.picNaoEncontrouRegistro, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picNaoEncontrouRegistro.ResumeLayout(False)
    CType(Me.picMenuLinha, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picMenuLinha.ResumeLayout(False)
    CType(Me.picMenu, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picMenu.ResumeLayout(False)
    CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.trgLista, System.ComponentModel.ISupportInitialize).EndInit()
    Me.trgLista.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
