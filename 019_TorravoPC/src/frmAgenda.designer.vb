Partial Class frmAgenda
    Inherits PrilaLio.SUForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgenda))
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.fraProcesso = New PrilaLio.SUFrame()
        Me.Label24 = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.lblDistribuicao = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.lblnmReu = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.lblnmAutor = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.lbldsAssunto = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        Me.lbldsTipo = New PrilaLio.SULabel()
        Me.lbldsArea = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.fraResponsavel = New VBLibrary.VB6SSFrame()
        Me.lblDsCompromisso = New PrilaLio.SULabel()
        Me.SSFrame1 = New VBLibrary.VB6SSFrame()
        Me.cmbPeriodo = New PrilaLio.SUComboBox()
        Me.cmbSituacao = New PrilaLio.SUComboBox()
        Me.cboCompromissoFiltro = New PrilaLio.SUComboBox()
        Me.mskcdProcesso = New PrilaLio.BravoVex()
        Me.mskdtinicial = New PrilaLio.BravoVex()
        Me.mskdtfinal = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.Label20 = New PrilaLio.SULabel()
        Me.Label21 = New PrilaLio.SULabel()
        Me.Label17 = New PrilaLio.SULabel()
        Me.Label16 = New PrilaLio.SULabel()
        Me.Label15 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label14 = New PrilaLio.SULabel()
        Me.Label10 = New PrilaLio.SULabel()
        Me.Calendario = New VBLibrary.VB6MonthView()
        Me.mskcdPessoa = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgAgenda = New PrilaLio.SUGrid()
        Me.fraNovoCompromisso = New VBLibrary.VB6SSFrame()
        Me.cmbSituacaoFrame = New PrilaLio.SUComboBox()
        Me.cmdGrava = New PrilaLio.SUCommandButton()
        Me.cboCompromisso = New PrilaLio.SUComboBox()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cboTipoCompromisso = New PrilaLio.SUComboBox()
        Me.mskdsCompromisso = New PrilaLio.BravoVex()
        Me.mskhrAgenda = New PrilaLio.BravoVex()
        Me.mskdtAgenda = New PrilaLio.BravoVex()
        Me.mskcdProcessoFrame = New PrilaLio.BravoVex()
        Me.Label9 = New PrilaLio.SULabel()
        Me.lblnrDistribuicao = New PrilaLio.SULabel()
        Me.lblSituacao = New PrilaLio.SULabel()
        Me.Label18 = New PrilaLio.SULabel()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.Label12 = New PrilaLio.SULabel()
        Me.lblDtCalendario = New PrilaLio.SULabel()
        Me.lblnaPessoa = New PrilaLio.SULabel()
        Me.fraProcesso.SuspendLayout()
        Me.fraResponsavel.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        CType(Me.mskcdProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtinicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtfinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Calendario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNovoCompromisso.SuspendLayout()
        CType(Me.mskdsCompromisso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskhrAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraProcesso
        '
        Me.fraProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcesso.Controls.Add(Me.Label24)
        Me.fraProcesso.Controls.Add(Me.lblVara)
        Me.fraProcesso.Controls.Add(Me.Label22)
        Me.fraProcesso.Controls.Add(Me.lblOrgao)
        Me.fraProcesso.Controls.Add(Me.lblDistribuicao)
        Me.fraProcesso.Controls.Add(Me.Label19)
        Me.fraProcesso.Controls.Add(Me.lblnmReu)
        Me.fraProcesso.Controls.Add(Me.Label4)
        Me.fraProcesso.Controls.Add(Me.lblnmAutor)
        Me.fraProcesso.Controls.Add(Me.Label1)
        Me.fraProcesso.Controls.Add(Me.lbldsAssunto)
        Me.fraProcesso.Controls.Add(Me.Label13)
        Me.fraProcesso.Controls.Add(Me.lbldsTipo)
        Me.fraProcesso.Controls.Add(Me.lbldsArea)
        Me.fraProcesso.Controls.Add(Me.Label6)
        Me.fraProcesso.Controls.Add(Me.Label5)
        Me.fraProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcesso.Location = New System.Drawing.Point(476, 108)
        Me.fraProcesso.Name = "fraProcesso"
        Me.fraProcesso.Size = New System.Drawing.Size(475, 156)
        Me.fraProcesso.TabIndex = 26
        Me.fraProcesso.TabStop = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(8, 54)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 13)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "Vara:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(72, 54)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(393, 13)
        Me.lblVara.TabIndex = 57
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(8, 37)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 55
        Me.Label22.Text = "Órgão:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(72, 37)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(393, 13)
        Me.lblOrgao.TabIndex = 54
        '
        'lblDistribuicao
        '
        Me.lblDistribuicao.BackColor = System.Drawing.Color.White
        Me.lblDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistribuicao.Location = New System.Drawing.Point(72, 20)
        Me.lblDistribuicao.Name = "lblDistribuicao"
        Me.lblDistribuicao.Size = New System.Drawing.Size(393, 13)
        Me.lblDistribuicao.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(0, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 13)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "Distribuição:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmReu
        '
        Me.lblnmReu.BackColor = System.Drawing.Color.White
        Me.lblnmReu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmReu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmReu.Location = New System.Drawing.Point(72, 136)
        Me.lblnmReu.Name = "lblnmReu"
        Me.lblnmReu.Size = New System.Drawing.Size(393, 13)
        Me.lblnmReu.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(24, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 17)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Réu:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmAutor
        '
        Me.lblnmAutor.BackColor = System.Drawing.Color.White
        Me.lblnmAutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAutor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAutor.Location = New System.Drawing.Point(72, 120)
        Me.lblnmAutor.Name = "lblnmAutor"
        Me.lblnmAutor.Size = New System.Drawing.Size(393, 13)
        Me.lblnmAutor.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 17)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Autor:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsAssunto
        '
        Me.lbldsAssunto.BackColor = System.Drawing.Color.White
        Me.lbldsAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAssunto.Location = New System.Drawing.Point(72, 104)
        Me.lbldsAssunto.Name = "lbldsAssunto"
        Me.lbldsAssunto.Size = New System.Drawing.Size(393, 13)
        Me.lbldsAssunto.TabIndex = 32
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(11, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 17)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Assunto:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipo
        '
        Me.lbldsTipo.BackColor = System.Drawing.Color.White
        Me.lbldsTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipo.Location = New System.Drawing.Point(72, 88)
        Me.lbldsTipo.Name = "lbldsTipo"
        Me.lbldsTipo.Size = New System.Drawing.Size(393, 13)
        Me.lbldsTipo.TabIndex = 30
        '
        'lbldsArea
        '
        Me.lbldsArea.BackColor = System.Drawing.Color.White
        Me.lbldsArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsArea.Location = New System.Drawing.Point(72, 71)
        Me.lbldsArea.Name = "lbldsArea"
        Me.lbldsArea.Size = New System.Drawing.Size(393, 13)
        Me.lbldsArea.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Tipo:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(24, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Área:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraResponsavel
        '
        Me.fraResponsavel.BackColor = System.Drawing.SystemColors.Control
        Me.fraResponsavel.Controls.Add(Me.lblDsCompromisso)
        Me.fraResponsavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraResponsavel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraResponsavel.Location = New System.Drawing.Point(6, 15)
        Me.fraResponsavel.Name = "fraResponsavel"
        Me.fraResponsavel.PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.VB6ThreedPictureBackgroundTile
        Me.fraResponsavel.Size = New System.Drawing.Size(475, 50)
        Me.fraResponsavel.TabIndex = 52
        Me.fraResponsavel.TabStop = False
        '
        'lblDsCompromisso
        '
        Me.lblDsCompromisso.BackColor = System.Drawing.Color.White
        Me.lblDsCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsCompromisso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsCompromisso.Location = New System.Drawing.Point(9, 18)
        Me.lblDsCompromisso.Name = "lblDsCompromisso"
        Me.lblDsCompromisso.Size = New System.Drawing.Size(445, 30)
        Me.lblDsCompromisso.TabIndex = 53
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.cmbPeriodo)
        Me.SSFrame1.Controls.Add(Me.cmbSituacao)
        Me.SSFrame1.Controls.Add(Me.cboCompromissoFiltro)
        Me.SSFrame1.Controls.Add(Me.mskcdProcesso)
        Me.SSFrame1.Controls.Add(Me.mskdtinicial)
        Me.SSFrame1.Controls.Add(Me.mskdtfinal)
        Me.SSFrame1.Controls.Add(Me.mskcdVara)
        Me.SSFrame1.Controls.Add(Me.mskcdOrgao)
        Me.SSFrame1.Controls.Add(Me.Label20)
        Me.SSFrame1.Controls.Add(Me.Label21)
        Me.SSFrame1.Controls.Add(Me.Label17)
        Me.SSFrame1.Controls.Add(Me.Label16)
        Me.SSFrame1.Controls.Add(Me.Label15)
        Me.SSFrame1.Controls.Add(Me.Label3)
        Me.SSFrame1.Controls.Add(Me.Label14)
        Me.SSFrame1.Controls.Add(Me.Label10)
        Me.SSFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(8, 235)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.VB6ThreedPictureBackgroundTile
        Me.SSFrame1.Size = New System.Drawing.Size(172, 209)
        Me.SSFrame1.TabIndex = 37
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Filtros"
        '
        'cmbPeriodo
        '
        Me.cmbPeriodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPeriodo.Location = New System.Drawing.Point(77, 134)
        Me.cmbPeriodo.Locked6 = True
        Me.cmbPeriodo.Name = "cmbPeriodo"
        Me.cmbPeriodo.Size = New System.Drawing.Size(89, 21)
        Me.cmbPeriodo.TabIndex = 7
        '
        'cmbSituacao
        '
        Me.cmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacao.Location = New System.Drawing.Point(77, 44)
        Me.cmbSituacao.Locked6 = True
        Me.cmbSituacao.Name = "cmbSituacao"
        Me.cmbSituacao.Size = New System.Drawing.Size(89, 21)
        Me.cmbSituacao.TabIndex = 3
        '
        'cboCompromissoFiltro
        '
        Me.cboCompromissoFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompromissoFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCompromissoFiltro.Location = New System.Drawing.Point(77, 20)
        Me.cboCompromissoFiltro.Locked6 = True
        Me.cboCompromissoFiltro.Name = "cboCompromissoFiltro"
        Me.cboCompromissoFiltro.Size = New System.Drawing.Size(89, 21)
        Me.cboCompromissoFiltro.TabIndex = 2
        '
        'mskcdProcesso
        '
        Me.mskcdProcesso.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcesso.AutoRedraw = True
        Me.mskcdProcesso.ConsiderNullAsZero = False
        Me.mskcdProcesso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcesso.HelpButton = True
        Me.mskcdProcesso.KeyPreview = True
        Me.mskcdProcesso.Location = New System.Drawing.Point(77, 68)
        Me.mskcdProcesso.Mask = "#######"
        Me.mskcdProcesso.Name = "mskcdProcesso"
        Me.mskcdProcesso.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdProcesso.Size = New System.Drawing.Size(89, 20)
        Me.mskcdProcesso.TabIndex = 4
        '
        'mskdtinicial
        '
        Me.mskdtinicial.AutoRedraw = True
        Me.mskdtinicial.ConsiderNullAsZero = False
        Me.mskdtinicial.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtinicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtinicial.KeyPreview = True
        Me.mskdtinicial.Location = New System.Drawing.Point(77, 158)
        Me.mskdtinicial.Mask = "DD/MM/YYYY"
        Me.mskdtinicial.Name = "mskdtinicial"
        Me.mskdtinicial.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskdtinicial.Size = New System.Drawing.Size(71, 20)
        Me.mskdtinicial.TabIndex = 8
        '
        'mskdtfinal
        '
        Me.mskdtfinal.AutoRedraw = True
        Me.mskdtfinal.ConsiderNullAsZero = False
        Me.mskdtfinal.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtfinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtfinal.KeyPreview = True
        Me.mskdtfinal.Location = New System.Drawing.Point(77, 180)
        Me.mskdtfinal.Mask = "DD/MM/YYYY"
        Me.mskdtfinal.Name = "mskdtfinal"
        Me.mskdtfinal.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskdtfinal.Size = New System.Drawing.Size(71, 20)
        Me.mskdtfinal.TabIndex = 9
        '
        'mskcdVara
        '
        Me.mskcdVara.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdVara.AutoRedraw = True
        Me.mskcdVara.ConsiderNullAsZero = False
        Me.mskcdVara.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdVara.HelpButton = True
        Me.mskcdVara.KeyPreview = True
        Me.mskcdVara.Location = New System.Drawing.Point(77, 112)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdVara.Size = New System.Drawing.Size(73, 20)
        Me.mskcdVara.TabIndex = 6
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdOrgao.AutoRedraw = True
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(77, 90)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdOrgao.Size = New System.Drawing.Size(49, 20)
        Me.mskcdOrgao.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(4, 114)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 17)
        Me.Label20.TabIndex = 50
        Me.Label20.Text = "Vara:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(4, 90)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 17)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Órgão:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(4, 181)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Data Final:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(4, 160)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Data Inicial:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(4, 137)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 17)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Período:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(4, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Processo:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(4, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 17)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "Situação:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(0, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 17)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "Compromisso:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Calendario
        '
        Me.Calendario.CausesValidation = False
        Me.Calendario.FirstDayOfWeek = System.Windows.Forms.Day.Sunday
        Me.Calendario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calendario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Calendario.Location = New System.Drawing.Point(8, 72)
        Me.Calendario.Name = "Calendario"
        Me.Calendario.ShowToday = False
        Me.Calendario.TabIndex = 1
        Me.Calendario.Value = New Date(2003, 4, 30, 0, 0, 0, 0)
        '
        'mskcdPessoa
        '
        Me.mskcdPessoa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdPessoa.AutoRedraw = True
        Me.mskcdPessoa.Caption = "Pessoa:"
        Me.mskcdPessoa.ConsiderNullAsZero = False
        Me.mskcdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoa.HelpButton = True
        Me.mskcdPessoa.KeyPreview = True
        Me.mskcdPessoa.Location = New System.Drawing.Point(3, 45)
        Me.mskcdPessoa.Mask = "#######"
        Me.mskcdPessoa.Name = "mskcdPessoa"
        Me.mskcdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdPessoa.Size = New System.Drawing.Size(125, 20)
        Me.mskcdPessoa.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.VB6vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "C"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "I"
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Imprime"
        SuButtonBarButton3.AccessKey = "E"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Exclui"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(670, 39)
        Me.sbbButtonBar.TabIndex = 23
        '
        'trgAgenda
        '
        Me.trgAgenda.AutoRedraw = True
        Me.trgAgenda.Editable = True
        Me.trgAgenda.FillStyle = VBLibrary.VBRUN.FillStyleConstants.VB6vbFSSolid
        Me.trgAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAgenda.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgAgenda.KeyPreview = True
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "X"
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.Length = 3
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "-1"
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListCycle = True
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Date
        SuGridColumn2.Header = "Data"
        SuGridColumn2.Length = 11
        SuGridColumn2.Mask = "DD/MM/YYYY"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        SuGridColumn3.Header = "Hora"
        SuGridColumn3.Mask = "HH:MM"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 6
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Header = "Pessoa"
        SuGridColumn4.Mask = "&&&&&"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.ToolTipType = PrilaLio.SUGridToolTipType.Column
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 6
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Header = "Tipo Compromisso"
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.ToolTipType = PrilaLio.SUGridToolTipType.Column
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 16
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn6.Header = "Processo"
        SuGridColumn6.Mask = "########"
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 8
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn7.Header = "Descrição"
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 25
        SuGridColumn7.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        Me.trgAgenda.Layouts.Add(SuGridLayout1)
        Me.trgAgenda.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.trgAgenda.Location = New System.Drawing.Point(235, 87)
        Me.trgAgenda.Name = "trgAgenda"
        Me.trgAgenda.RemoveEmptyRowOnExit = True
        Me.trgAgenda.Size = New System.Drawing.Size(425, 142)
        Me.trgAgenda.TabIndex = 10
        '
        'fraNovoCompromisso
        '
        Me.fraNovoCompromisso.BackColor = System.Drawing.SystemColors.Control
        Me.fraNovoCompromisso.Controls.Add(Me.cmbSituacaoFrame)
        Me.fraNovoCompromisso.Controls.Add(Me.cmdGrava)
        Me.fraNovoCompromisso.Controls.Add(Me.fraResponsavel)
        Me.fraNovoCompromisso.Controls.Add(Me.cboCompromisso)
        Me.fraNovoCompromisso.Controls.Add(Me.cmdCancela)
        Me.fraNovoCompromisso.Controls.Add(Me.cboTipoCompromisso)
        Me.fraNovoCompromisso.Controls.Add(Me.mskdsCompromisso)
        Me.fraNovoCompromisso.Controls.Add(Me.mskhrAgenda)
        Me.fraNovoCompromisso.Controls.Add(Me.mskdtAgenda)
        Me.fraNovoCompromisso.Controls.Add(Me.mskcdProcessoFrame)
        Me.fraNovoCompromisso.Controls.Add(Me.Label9)
        Me.fraNovoCompromisso.Controls.Add(Me.lblnrDistribuicao)
        Me.fraNovoCompromisso.Controls.Add(Me.lblSituacao)
        Me.fraNovoCompromisso.Controls.Add(Me.Label18)
        Me.fraNovoCompromisso.Controls.Add(Me.Label8)
        Me.fraNovoCompromisso.Controls.Add(Me.Label7)
        Me.fraNovoCompromisso.Controls.Add(Me.Label11)
        Me.fraNovoCompromisso.Controls.Add(Me.Label12)
        Me.fraNovoCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraNovoCompromisso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNovoCompromisso.Location = New System.Drawing.Point(192, 234)
        Me.fraNovoCompromisso.Name = "fraNovoCompromisso"
        Me.fraNovoCompromisso.PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.VB6ThreedPictureBackgroundTile
        Me.fraNovoCompromisso.Size = New System.Drawing.Size(475, 209)
        Me.fraNovoCompromisso.TabIndex = 44
        Me.fraNovoCompromisso.TabStop = False
        Me.fraNovoCompromisso.Text = "Inclusão de Novo Compromisso"
        '
        'cmbSituacaoFrame
        '
        Me.cmbSituacaoFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoFrame.Location = New System.Drawing.Point(80, 179)
        Me.cmbSituacaoFrame.Locked6 = True
        Me.cmbSituacaoFrame.Name = "cmbSituacaoFrame"
        Me.cmbSituacaoFrame.Size = New System.Drawing.Size(89, 21)
        Me.cmbSituacaoFrame.TabIndex = 19
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(392, 132)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(73, 21)
        Me.cmdGrava.TabIndex = 20
        Me.cmdGrava.Text = "&OK"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'cboCompromisso
        '
        Me.cboCompromisso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCompromisso.Location = New System.Drawing.Point(234, 110)
        Me.cboCompromisso.Locked6 = True
        Me.cboCompromisso.Name = "cboCompromisso"
        Me.cboCompromisso.Size = New System.Drawing.Size(233, 21)
        Me.cboCompromisso.TabIndex = 17
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(392, 156)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancela.TabIndex = 21
        Me.cmdCancela.Text = "&Cancela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'cboTipoCompromisso
        '
        Me.cboTipoCompromisso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoCompromisso.Location = New System.Drawing.Point(80, 110)
        Me.cboTipoCompromisso.Locked6 = True
        Me.cboTipoCompromisso.Name = "cboTipoCompromisso"
        Me.cboTipoCompromisso.Size = New System.Drawing.Size(93, 21)
        Me.cboTipoCompromisso.TabIndex = 16
        '
        'mskdsCompromisso
        '
        Me.mskdsCompromisso.AutoRedraw = True
        Me.mskdsCompromisso.ConsiderNullAsZero = False
        Me.mskdsCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsCompromisso.KeyPreview = True
        Me.mskdsCompromisso.Location = New System.Drawing.Point(80, 135)
        Me.mskdsCompromisso.MaxLength = 100
        Me.mskdsCompromisso.MultiLine = True
        Me.mskdsCompromisso.Name = "mskdsCompromisso"
        Me.mskdsCompromisso.Size = New System.Drawing.Size(303, 40)
        Me.mskdsCompromisso.TabIndex = 18
        '
        'mskhrAgenda
        '
        Me.mskhrAgenda.AutoRedraw = True
        Me.mskhrAgenda.ConsiderNullAsZero = False
        Me.mskhrAgenda.DataType = PrilaLio.BravoVexDataType.Hour
        Me.mskhrAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskhrAgenda.KeyPreview = True
        Me.mskhrAgenda.Location = New System.Drawing.Point(80, 48)
        Me.mskhrAgenda.Mask = "HH:MM"
        Me.mskhrAgenda.Name = "mskhrAgenda"
        Me.mskhrAgenda.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskhrAgenda.Size = New System.Drawing.Size(40, 20)
        Me.mskhrAgenda.TabIndex = 14
        '
        'mskdtAgenda
        '
        Me.mskdtAgenda.AutoRedraw = True
        Me.mskdtAgenda.ConsiderNullAsZero = False
        Me.mskdtAgenda.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAgenda.KeyPreview = True
        Me.mskdtAgenda.Location = New System.Drawing.Point(80, 24)
        Me.mskdtAgenda.Mask = "DD/MM/YYYY"
        Me.mskdtAgenda.Name = "mskdtAgenda"
        Me.mskdtAgenda.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskdtAgenda.Size = New System.Drawing.Size(72, 20)
        Me.mskdtAgenda.TabIndex = 13
        '
        'mskcdProcessoFrame
        '
        Me.mskcdProcessoFrame.AutoRedraw = True
        Me.mskcdProcessoFrame.Caption = "Processo:"
        Me.mskcdProcessoFrame.ConsiderNullAsZero = False
        Me.mskcdProcessoFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFrame.HelpButton = True
        Me.mskcdProcessoFrame.KeyPreview = True
        Me.mskcdProcessoFrame.Location = New System.Drawing.Point(24, 70)
        Me.mskcdProcessoFrame.MaxLength = 25
        Me.mskcdProcessoFrame.Name = "mskcdProcessoFrame"
        Me.mskcdProcessoFrame.Size = New System.Drawing.Size(243, 20)
        Me.mskcdProcessoFrame.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(7, 93)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 17)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "Distribuição:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrDistribuicao
        '
        Me.lblnrDistribuicao.BackColor = System.Drawing.Color.White
        Me.lblnrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrDistribuicao.Location = New System.Drawing.Point(81, 93)
        Me.lblnrDistribuicao.Name = "lblnrDistribuicao"
        Me.lblnrDistribuicao.Size = New System.Drawing.Size(313, 13)
        Me.lblnrDistribuicao.TabIndex = 58
        '
        'lblSituacao
        '
        Me.lblSituacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacao.Location = New System.Drawing.Point(6, 183)
        Me.lblSituacao.Name = "lblSituacao"
        Me.lblSituacao.Size = New System.Drawing.Size(68, 17)
        Me.lblSituacao.TabIndex = 51
        Me.lblSituacao.Text = "Situação:"
        Me.lblSituacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(197, 115)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 17)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Tipo:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(19, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Hora:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(19, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Data:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(0, 115)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 17)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Compromisso:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(10, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 17)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Descrição:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtCalendario
        '
        Me.lblDtCalendario.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDtCalendario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtCalendario.ForeColor = System.Drawing.SystemColors.Window
        Me.lblDtCalendario.Location = New System.Drawing.Point(184, 72)
        Me.lblDtCalendario.Name = "lblDtCalendario"
        Me.lblDtCalendario.Size = New System.Drawing.Size(476, 15)
        Me.lblDtCalendario.TabIndex = 24
        Me.lblDtCalendario.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblnaPessoa
        '
        Me.lblnaPessoa.BackColor = System.Drawing.Color.White
        Me.lblnaPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnaPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnaPessoa.Location = New System.Drawing.Point(135, 48)
        Me.lblnaPessoa.Name = "lblnaPessoa"
        Me.lblnaPessoa.Size = New System.Drawing.Size(437, 13)
        Me.lblnaPessoa.TabIndex = 25
        '
        'frmAgenda
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.VB6FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(670, 447)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraProcesso)
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.Calendario)
        Me.Controls.Add(Me.mskcdPessoa)
        Me.Controls.Add(Me.trgAgenda)
        Me.Controls.Add(Me.fraNovoCompromisso)
        Me.Controls.Add(Me.lblDtCalendario)
        Me.Controls.Add(Me.lblnaPessoa)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(146, 154)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAgenda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Agenda"
        Me.fraProcesso.ResumeLayout(False)
        Me.fraResponsavel.ResumeLayout(False)
        Me.SSFrame1.ResumeLayout(False)
        CType(Me.mskcdProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtinicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtfinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calendario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNovoCompromisso.ResumeLayout(False)
        CType(Me.mskdsCompromisso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskhrAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFrame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
