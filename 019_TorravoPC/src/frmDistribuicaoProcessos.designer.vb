Partial Class frmDistribuicaoProcessos
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim BackColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim BackItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDistribuicaoProcessos))
        Dim BackItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim BackColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim BackColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim BackColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridLayout4 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridLayout5 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.sstDistProcessos = New PrilaLio.SUSSTab
        Me.sstDistProcessos_TabPage0 = New System.Windows.Forms.TabPage
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox
        Me.cmbInNatureza = New PrilaLio.SUComboBox
        Me.mskcdAssunto = New PrilaLio.BravoVex
        Me.mskCdTipoAcao = New PrilaLio.BravoVex
        Me.mskcdArea = New PrilaLio.BravoVex
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex
        Me.mskvlCausaInicial = New PrilaLio.BravoVex
        Me.mskvlCausaFinal = New PrilaLio.BravoVex
        Me.mskcdOrgao = New PrilaLio.BravoVex
        Me.mskcdVara = New PrilaLio.BravoVex
        Me.lblVara = New PrilaLio.SULabel
        Me.Label24 = New PrilaLio.SULabel
        Me.lblOrgao = New PrilaLio.SULabel
        Me.Label19 = New PrilaLio.SULabel
        Me.Label16 = New PrilaLio.SULabel
        Me.lblAssunto = New PrilaLio.SULabel
        Me.lblArea = New PrilaLio.SULabel
        Me.lblTipoAcao = New PrilaLio.SULabel
        Me.sstDistProcessos_TabPage1 = New System.Windows.Forms.TabPage
        Me.trgProcessosSelecionados = New PrilaLio.SUGrid
        Me.cmdMarcador = New PrilaLio.SUCommandButton
        Me.sstDistProcessos_TabPage2 = New System.Windows.Forms.TabPage
        Me.Label1 = New PrilaLio.SULabel
        Me.Label2 = New PrilaLio.SULabel
        Me.Label3 = New PrilaLio.SULabel
        Me.Label4 = New PrilaLio.SULabel
        Me.lblQtdProcessos = New PrilaLio.SULabel
        Me.lblValorMedio = New PrilaLio.SULabel
        Me.lblMenorValor = New PrilaLio.SULabel
        Me.lblMaiorValor = New PrilaLio.SULabel
        Me.trgSimulacao = New PrilaLio.SUGrid
        Me.cmdSimulacao = New PrilaLio.SUCommandButton
        Me.optOrigem_001 = New PrilaLio.SUOptionButton
        Me.optOrigem_000 = New PrilaLio.SUOptionButton
        Me.sstDistProcessos_TabPage3 = New System.Windows.Forms.TabPage
        Me.trgDistribuicao = New PrilaLio.SUGrid
        Me.cmdDistribuir = New PrilaLio.SUCommandButton
        Me.Picture1 = New PrilaLio.SUPictureBox
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        CType(Me.sstDistProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstDistProcessos.SuspendLayout()
        Me.sstDistProcessos_TabPage0.SuspendLayout()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCausaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCausaFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstDistProcessos_TabPage1.SuspendLayout()
        CType(Me.trgProcessosSelecionados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstDistProcessos_TabPage2.SuspendLayout()
        CType(Me.trgSimulacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstDistProcessos_TabPage3.SuspendLayout()
        CType(Me.trgDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sstDistProcessos
        '
        Me.sstDistProcessos.Controls.Add(Me.sstDistProcessos_TabPage0)
        Me.sstDistProcessos.Controls.Add(Me.sstDistProcessos_TabPage1)
        Me.sstDistProcessos.Controls.Add(Me.sstDistProcessos_TabPage2)
        Me.sstDistProcessos.Controls.Add(Me.sstDistProcessos_TabPage3)
        Me.sstDistProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstDistProcessos.ItemSize = New System.Drawing.Size(62, 20)
        Me.sstDistProcessos.Location = New System.Drawing.Point(12, 47)
        Me.sstDistProcessos.Multiline = True
        Me.sstDistProcessos.Name = "sstDistProcessos"
        Me.sstDistProcessos.SelectedIndex = 0
        Me.sstDistProcessos.ShowToolTips = True
        Me.sstDistProcessos.Size = New System.Drawing.Size(637, 343)
        Me.sstDistProcessos.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.sstDistProcessos.Tab = 0
        Me.sstDistProcessos.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.sstDistProcessos.TabIndex = 0
        Me.sstDistProcessos.TabMaxWidth = 0
        '
        'sstDistProcessos_TabPage0
        '
        Me.sstDistProcessos_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.cmbSituacaoProcesso)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.cmbTipoProcedimento)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.cmbInNatureza)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdAssunto)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskCdTipoAcao)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdArea)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdProcessoInicial)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdProcessoFinal)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskvlCausaInicial)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskvlCausaFinal)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdOrgao)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.mskcdVara)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.lblVara)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.Label24)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.lblOrgao)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.Label19)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.Label16)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.lblAssunto)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.lblArea)
        Me.sstDistProcessos_TabPage0.Controls.Add(Me.lblTipoAcao)
        Me.sstDistProcessos_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstDistProcessos_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.sstDistProcessos_TabPage0.Name = "sstDistProcessos_TabPage0"
        Me.sstDistProcessos_TabPage0.Size = New System.Drawing.Size(629, 315)
        Me.sstDistProcessos_TabPage0.TabIndex = 0
        Me.sstDistProcessos_TabPage0.Text = "Argumentos de Consulta"
        '
        'cmbSituacaoProcesso
        '
        Me.cmbSituacaoProcesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoProcesso.Location = New System.Drawing.Point(124, 258)
        Me.cmbSituacaoProcesso.Locked6 = True
        Me.cmbSituacaoProcesso.Name = "cmbSituacaoProcesso"
        Me.cmbSituacaoProcesso.Size = New System.Drawing.Size(121, 21)
        Me.cmbSituacaoProcesso.TabIndex = 12
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(124, 230)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoProcedimento.TabIndex = 11
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(124, 204)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(121, 21)
        Me.cmbInNatureza.TabIndex = 10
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
        Me.mskcdAssunto.Location = New System.Drawing.Point(72, 130)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdAssunto.Size = New System.Drawing.Size(101, 20)
        Me.mskcdAssunto.TabIndex = 7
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
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(48, 106)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(125, 20)
        Me.mskCdTipoAcao.TabIndex = 6
        '
        'mskcdArea
        '
        Me.mskcdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdArea.AutoRedraw = True
        Me.mskcdArea.Caption = "Área:"
        Me.mskcdArea.ConsiderNullAsZero = False
        Me.mskcdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdArea.HelpButton = True
        Me.mskcdArea.KeyPreview = True
        Me.mskcdArea.Location = New System.Drawing.Point(88, 82)
        Me.mskcdArea.Mask = "###"
        Me.mskcdArea.Name = "mskcdArea"
        Me.mskcdArea.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdArea.Size = New System.Drawing.Size(85, 20)
        Me.mskcdArea.TabIndex = 5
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
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(36, 28)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(167, 20)
        Me.mskcdProcessoInicial.TabIndex = 1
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
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(241, 28)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(158, 20)
        Me.mskcdProcessoFinal.TabIndex = 2
        '
        'mskvlCausaInicial
        '
        Me.mskvlCausaInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCausaInicial.AutoRedraw = True
        Me.mskvlCausaInicial.Caption = "Valor da Causa:"
        Me.mskvlCausaInicial.ConsiderNullAsZero = False
        Me.mskvlCausaInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCausaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCausaInicial.KeyPreview = True
        Me.mskvlCausaInicial.Location = New System.Drawing.Point(40, 55)
        Me.mskvlCausaInicial.Mask = "#########,00"
        Me.mskvlCausaInicial.Name = "mskvlCausaInicial"
        Me.mskvlCausaInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskvlCausaInicial.Size = New System.Drawing.Size(173, 20)
        Me.mskvlCausaInicial.TabIndex = 3
        Me.mskvlCausaInicial.ThousandDelimiter = True
        '
        'mskvlCausaFinal
        '
        Me.mskvlCausaFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCausaFinal.AutoRedraw = True
        Me.mskvlCausaFinal.Caption = "até:"
        Me.mskvlCausaFinal.ConsiderNullAsZero = False
        Me.mskvlCausaFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCausaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCausaFinal.KeyPreview = True
        Me.mskvlCausaFinal.Location = New System.Drawing.Point(219, 55)
        Me.mskvlCausaFinal.Mask = "#########,00"
        Me.mskvlCausaFinal.Name = "mskvlCausaFinal"
        Me.mskvlCausaFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskvlCausaFinal.Size = New System.Drawing.Size(117, 20)
        Me.mskvlCausaFinal.TabIndex = 4
        Me.mskvlCausaFinal.ThousandDelimiter = True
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
        Me.mskcdOrgao.Location = New System.Drawing.Point(84, 154)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 8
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
        Me.mskcdVara.Location = New System.Drawing.Point(88, 178)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdVara.Size = New System.Drawing.Size(106, 20)
        Me.mskcdVara.TabIndex = 9
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(201, 181)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(313, 13)
        Me.lblVara.TabIndex = 38
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(64, 261)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 28
        Me.Label24.Text = "Situação:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(177, 157)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 27
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(40, 235)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 17)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Procedimento:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(49, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 17)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Natureza:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAssunto
        '
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(178, 130)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(313, 13)
        Me.lblAssunto.TabIndex = 24
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(178, 85)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 23
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(178, 108)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 22
        '
        'sstDistProcessos_TabPage1
        '
        Me.sstDistProcessos_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.sstDistProcessos_TabPage1.Controls.Add(Me.trgProcessosSelecionados)
        Me.sstDistProcessos_TabPage1.Controls.Add(Me.cmdMarcador)
        Me.sstDistProcessos_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstDistProcessos_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.sstDistProcessos_TabPage1.Name = "sstDistProcessos_TabPage1"
        Me.sstDistProcessos_TabPage1.Size = New System.Drawing.Size(629, 315)
        Me.sstDistProcessos_TabPage1.TabIndex = 1
        Me.sstDistProcessos_TabPage1.Text = "Processos Selecionados"
        '
        'trgProcessosSelecionados
        '
        Me.trgProcessosSelecionados.AutoRedraw = True
        Me.trgProcessosSelecionados.Editable = True
        Me.trgProcessosSelecionados.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessosSelecionados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessosSelecionados.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessosSelecionados.KeyPreview = True
        BackColumn1.Editable = True
        BackColumn1.Header = "X"
        BackColumn1.LeaveIfEmpty = True
        BackColumn1.Length = 3
        BackColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        BackItem1.Data = "0"
        BackItem1.Picture = CType(resources.GetObject("SuGridVListItem3.Picture"), System.Drawing.Image)
        BackItem1.Text = ""
        BackItem2.Data = "-1"
        BackItem2.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"), System.Drawing.Image)
        BackItem2.Text = ""
        BackColumn1.VList.Add(BackItem1)
        BackColumn1.VList.Add(BackItem2)
        BackColumn1.VListCycle = True
        BackColumn1.VListDefault = 1
        BackColumn1.VListStyle = (PrilaLio.SUGridVListStyle.Translate Or PrilaLio.SUGridVListStyle.Cycle)
        BackColumn1.VListTranslate = True
        BackColumn1.Width = 3
        BackColumn1.ZeroIsValid = False
        BackColumn3.Alignment = PrilaLio.SUGridAlignment.Right
        BackColumn3.DataType = PrilaLio.SUGridColumnDataType.Numeric
        BackColumn3.Header = "Processo"
        BackColumn3.Length = 0
        BackColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        BackColumn3.VListStyle = PrilaLio.SUGridVListStyle.Text
        BackColumn3.Width = 10
        BackColumn3.ZeroIsValid = False
        BackColumn4.Alignment = PrilaLio.SUGridAlignment.Left
        BackColumn4.Header = "Réu Principal"
        BackColumn4.HeaderAlign = PrilaLio.SUGridAlignment.Left
        BackColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        BackColumn4.VListStyle = PrilaLio.SUGridVListStyle.Text
        BackColumn4.Width = 62
        BackColumn4.ZeroIsValid = False
        BackColumn5.Alignment = PrilaLio.SUGridAlignment.Right
        BackColumn5.Header = "Valor da Causa"
        BackColumn5.HeaderAlign = PrilaLio.SUGridAlignment.Right
        BackColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        BackColumn5.VListStyle = PrilaLio.SUGridVListStyle.Text
        BackColumn5.Width = 20
        BackColumn5.ZeroIsValid = False
        SuGridLayout3.Columns.Add(BackColumn1)
        SuGridLayout3.Columns.Add(BackColumn3)
        SuGridLayout3.Columns.Add(BackColumn4)
        SuGridLayout3.Columns.Add(BackColumn5)
        Me.trgProcessosSelecionados.Layouts.Add(SuGridLayout3)
        Me.trgProcessosSelecionados.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessosSelecionados.Location = New System.Drawing.Point(15, 22)
        Me.trgProcessosSelecionados.Name = "trgProcessosSelecionados"
        Me.trgProcessosSelecionados.RemoveEmptyRowOnExit = True
        Me.trgProcessosSelecionados.Size = New System.Drawing.Size(605, 232)
        Me.trgProcessosSelecionados.TabIndex = 13
        '
        'cmdMarcador
        '
        Me.cmdMarcador.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMarcador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMarcador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarcador.Location = New System.Drawing.Point(15, 286)
        Me.cmdMarcador.Name = "cmdMarcador"
        Me.cmdMarcador.Size = New System.Drawing.Size(605, 25)
        Me.cmdMarcador.TabIndex = 14
        Me.cmdMarcador.Text = "&Marcar todos os processos"
        Me.cmdMarcador.UseVisualStyleBackColor = False
        '
        'sstDistProcessos_TabPage2
        '
        Me.sstDistProcessos_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.Label1)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.Label2)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.Label3)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.Label4)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.lblQtdProcessos)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.lblValorMedio)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.lblMenorValor)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.lblMaiorValor)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.trgSimulacao)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.cmdSimulacao)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.optOrigem_001)
        Me.sstDistProcessos_TabPage2.Controls.Add(Me.optOrigem_000)
        Me.sstDistProcessos_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstDistProcessos_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.sstDistProcessos_TabPage2.Name = "sstDistProcessos_TabPage2"
        Me.sstDistProcessos_TabPage2.Size = New System.Drawing.Size(629, 315)
        Me.sstDistProcessos_TabPage2.TabIndex = 2
        Me.sstDistProcessos_TabPage2.Text = "Simulação"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Quantidade de Processos:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(201, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Valor Médio:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(336, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Menor Valor:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(474, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Maior Valor:"
        '
        'lblQtdProcessos
        '
        Me.lblQtdProcessos.BackColor = System.Drawing.SystemColors.Window
        Me.lblQtdProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQtdProcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQtdProcessos.Location = New System.Drawing.Point(147, 196)
        Me.lblQtdProcessos.Name = "lblQtdProcessos"
        Me.lblQtdProcessos.Size = New System.Drawing.Size(44, 13)
        Me.lblQtdProcessos.TabIndex = 33
        '
        'lblValorMedio
        '
        Me.lblValorMedio.BackColor = System.Drawing.SystemColors.Window
        Me.lblValorMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorMedio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValorMedio.Location = New System.Drawing.Point(263, 196)
        Me.lblValorMedio.Name = "lblValorMedio"
        Me.lblValorMedio.Size = New System.Drawing.Size(67, 13)
        Me.lblValorMedio.TabIndex = 34
        Me.lblValorMedio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMenorValor
        '
        Me.lblMenorValor.BackColor = System.Drawing.SystemColors.Window
        Me.lblMenorValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenorValor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMenorValor.Location = New System.Drawing.Point(400, 196)
        Me.lblMenorValor.Name = "lblMenorValor"
        Me.lblMenorValor.Size = New System.Drawing.Size(67, 13)
        Me.lblMenorValor.TabIndex = 35
        Me.lblMenorValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMaiorValor
        '
        Me.lblMaiorValor.BackColor = System.Drawing.SystemColors.Window
        Me.lblMaiorValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaiorValor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaiorValor.Location = New System.Drawing.Point(535, 196)
        Me.lblMaiorValor.Name = "lblMaiorValor"
        Me.lblMaiorValor.Size = New System.Drawing.Size(82, 13)
        Me.lblMaiorValor.TabIndex = 36
        Me.lblMaiorValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgSimulacao
        '
        Me.trgSimulacao.AutoRedraw = True
        Me.trgSimulacao.Editable = True
        Me.trgSimulacao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSimulacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSimulacao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgSimulacao.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HelpButton = True
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "#######"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn1.Width = 10
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Header = "Advogados/Procuradores disponíveis"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.LeaveIfEmpty = True
        SuGridColumn2.LeaveIfZero = True
        SuGridColumn2.Length = 45
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn2.Width = 45
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "%"
        SuGridColumn3.Length = 0
        SuGridColumn3.Mask = "###"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn3.Width = 6
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn4.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn4.Header = "Valor"
        SuGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SuGridColumn4.Mask = "###,###,##0.00"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn4.Width = 22
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn5.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn5.Header = "Quantidade"
        SuGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SuGridColumn5.Length = 22
        SuGridColumn5.Mask = "#####"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn5.Width = 9
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout4.Columns.Add(SuGridColumn1)
        SuGridLayout4.Columns.Add(SuGridColumn2)
        SuGridLayout4.Columns.Add(SuGridColumn3)
        SuGridLayout4.Columns.Add(SuGridColumn4)
        SuGridLayout4.Columns.Add(SuGridColumn5)
        Me.trgSimulacao.Layouts.Add(SuGridLayout4)
        Me.trgSimulacao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgSimulacao.Location = New System.Drawing.Point(18, 34)
        Me.trgSimulacao.Name = "trgSimulacao"
        Me.trgSimulacao.Size = New System.Drawing.Size(599, 142)
        Me.trgSimulacao.TabIndex = 15
        '
        'cmdSimulacao
        '
        Me.cmdSimulacao.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSimulacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSimulacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSimulacao.Location = New System.Drawing.Point(18, 286)
        Me.cmdSimulacao.Name = "cmdSimulacao"
        Me.cmdSimulacao.Size = New System.Drawing.Size(599, 25)
        Me.cmdSimulacao.TabIndex = 18
        Me.cmdSimulacao.Text = "Simulaçã&o"
        Me.cmdSimulacao.UseVisualStyleBackColor = False
        '
        'optOrigem_001
        '
        Me.optOrigem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_001.Checked = True
        Me.optOrigem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_001.Location = New System.Drawing.Point(18, 256)
        Me.optOrigem_001.Name = "optOrigem_001"
        Me.optOrigem_001.Size = New System.Drawing.Size(269, 18)
        Me.optOrigem_001.TabIndex = 17
        Me.optOrigem_001.TabStop = True
        Me.optOrigem_001.Text = "Distribuição Pela Quantidade de Processos"
        Me.optOrigem_001.UseVisualStyleBackColor = False
        '
        'optOrigem_000
        '
        Me.optOrigem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optOrigem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrigem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrigem_000.Location = New System.Drawing.Point(18, 238)
        Me.optOrigem_000.Name = "optOrigem_000"
        Me.optOrigem_000.Size = New System.Drawing.Size(195, 18)
        Me.optOrigem_000.TabIndex = 16
        Me.optOrigem_000.TabStop = True
        Me.optOrigem_000.Text = "Distribuição Pelo Valor da Causa"
        Me.optOrigem_000.UseVisualStyleBackColor = False
        '
        'sstDistProcessos_TabPage3
        '
        Me.sstDistProcessos_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.sstDistProcessos_TabPage3.Controls.Add(Me.trgDistribuicao)
        Me.sstDistProcessos_TabPage3.Controls.Add(Me.cmdDistribuir)
        Me.sstDistProcessos_TabPage3.Controls.Add(Me.Picture1)
        Me.sstDistProcessos_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstDistProcessos_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.sstDistProcessos_TabPage3.Name = "sstDistProcessos_TabPage3"
        Me.sstDistProcessos_TabPage3.Size = New System.Drawing.Size(629, 315)
        Me.sstDistProcessos_TabPage3.TabIndex = 3
        Me.sstDistProcessos_TabPage3.Text = "Distribuição"
        '
        'trgDistribuicao
        '
        Me.trgDistribuicao.AutoRedraw = True
        Me.trgDistribuicao.Editable = True
        Me.trgDistribuicao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDistribuicao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgDistribuicao.KeyPreview = True
        SuGridColumn6.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn6.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn6.Header = "Processo"
        SuGridColumn6.LeaveIfEmpty = True
        SuGridColumn6.LeaveIfZero = True
        SuGridColumn6.Length = 0
        SuGridColumn6.Mask = "##############"
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn6.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn7.Header = "Réu Principal"
        SuGridColumn7.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn7.Length = 30
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn7.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn7.Width = 35
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn8.Editable = True
        SuGridColumn8.Header = "Advogado/Procurador"
        SuGridColumn8.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn8.HelpButton = True
        SuGridColumn8.Length = 32
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn8.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn8.Width = 32
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn9.Header = "Valor da Causa"
        SuGridColumn9.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SuGridColumn9.Length = 22
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn9.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn9.ZeroIsValid = False
        SuGridLayout5.Columns.Add(SuGridColumn6)
        SuGridLayout5.Columns.Add(SuGridColumn7)
        SuGridLayout5.Columns.Add(SuGridColumn8)
        SuGridLayout5.Columns.Add(SuGridColumn9)
        Me.trgDistribuicao.Layouts.Add(SuGridLayout5)
        Me.trgDistribuicao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgDistribuicao.Location = New System.Drawing.Point(18, 22)
        Me.trgDistribuicao.Name = "trgDistribuicao"
        Me.trgDistribuicao.RemoveEmptyRowOnExit = True
        Me.trgDistribuicao.Size = New System.Drawing.Size(601, 232)
        Me.trgDistribuicao.TabIndex = 19
        '
        'cmdDistribuir
        '
        Me.cmdDistribuir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDistribuir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDistribuir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDistribuir.Location = New System.Drawing.Point(18, 286)
        Me.cmdDistribuir.Name = "cmdDistribuir"
        Me.cmdDistribuir.Size = New System.Drawing.Size(599, 25)
        Me.cmdDistribuir.TabIndex = 20
        Me.cmdDistribuir.Text = "Dis&tribuir"
        Me.cmdDistribuir.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.Location = New System.Drawing.Point(318, 64)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(1, 1)
        Me.Picture1.TabIndex = 37
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(660, 39)
        Me.sbbButtonBar.TabIndex = 21
        '
        'frmDistribuicaoProcessos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(660, 400)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.sstDistProcessos)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(51, 93)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmDistribuicaoProcessos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Distribuição de Processos"
        CType(Me.sstDistProcessos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstDistProcessos.ResumeLayout(False)
        Me.sstDistProcessos_TabPage0.ResumeLayout(False)
        Me.sstDistProcessos_TabPage0.PerformLayout()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCausaInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCausaFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstDistProcessos_TabPage1.ResumeLayout(False)
        CType(Me.trgProcessosSelecionados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstDistProcessos_TabPage2.ResumeLayout(False)
        CType(Me.trgSimulacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstDistProcessos_TabPage3.ResumeLayout(False)
        CType(Me.trgDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
