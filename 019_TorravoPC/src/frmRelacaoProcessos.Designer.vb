Partial Friend Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

#Region "Código gerado pelo Windows Form Designer"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_Button1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim sbbButtonBar_Button2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelacaoProcessos))
        Me.chkInformacoesSAJ = New PrilaLio.SUCheckBox()
        Me.chkObservacao = New PrilaLio.SUCheckBox()
        Me.chTodos = New PrilaLio.SUCheckBox()
        Me.SSPanel2 = New PrilaLio.SUPictureBox()
        Me.optTipoRelatorio_001 = New PrilaLio.SUOptionButton()
        Me.optTipoRelatorio_000 = New PrilaLio.SUOptionButton()
        Me.fraPasta = New PrilaLio.SUFrame()
        Me.msknrPastaInicial = New PrilaLio.BravoVex()
        Me.msknrPastaFinal = New PrilaLio.BravoVex()
        Me.fraDistribuicao = New PrilaLio.SUFrame()
        Me.mskAnoProcesso = New PrilaLio.BravoVex()
        Me.mskNrProcInicial = New PrilaLio.BravoVex()
        Me.mskNrProcFinal = New PrilaLio.BravoVex()
        Me.fraProcesso = New PrilaLio.SUFrame()
        Me.mskCdProcInicial = New PrilaLio.BravoVex()
        Me.mskCdProcFinal = New PrilaLio.BravoVex()
        Me.cmbSituacaoEnvio = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.fraData = New PrilaLio.SUFrame()
        Me.panDatas = New PrilaLio.SUPictureBox()
        Me.optIntervalo_002 = New PrilaLio.SUOptionButton()
        Me.optIntervalo_001 = New PrilaLio.SUOptionButton()
        Me.optIntervalo_000 = New PrilaLio.SUOptionButton()
        Me.mskDtInclusaoInicial = New PrilaLio.BravoVex()
        Me.mskDtInclusaoFinal = New PrilaLio.BravoVex()
        Me.Label7 = New PrilaLio.SULabel()
        Me.fraClassificacao = New PrilaLio.SUFrame()
        Me.panOrdem = New PrilaLio.SUPictureBox()
        Me.optIntervaloOrdem_001 = New PrilaLio.SUOptionButton()
        Me.optIntervaloOrdem_000 = New PrilaLio.SUOptionButton()
        Me.panPor = New PrilaLio.SUPictureBox()
        Me.optIntervaloPor_001 = New PrilaLio.SUOptionButton()
        Me.optIntervaloPor_000 = New PrilaLio.SUOptionButton()
        Me.Label2_000 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        Me.lstTipoPessoa = New PrilaLio.SUListBox()
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox()
        Me.chkRelacaoGeral = New PrilaLio.SUCheckBox()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.mskcdEnvio = New PrilaLio.BravoVex()
        Me.mskCdPessoa = New PrilaLio.BravoVex()
        Me.panIntervalo = New PrilaLio.SUPictureBox()
        Me.optIntervaloDtProc_003 = New PrilaLio.SUOptionButton()
        Me.optIntervaloDtProc_002 = New PrilaLio.SUOptionButton()
        Me.optIntervaloDtProc_001 = New PrilaLio.SUOptionButton()
        Me.optIntervaloDtProc_000 = New PrilaLio.SUOptionButton()
        Me.SSPanel1 = New PrilaLio.SUPictureBox()
        Me.optListar_001 = New PrilaLio.SUOptionButton()
        Me.optListar_000 = New PrilaLio.SUOptionButton()
        Me.Label18 = New PrilaLio.SULabel()
        Me.Label12 = New PrilaLio.SULabel()
        Me.Label17 = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.lblNmPessoa = New PrilaLio.SULabel()
        Me.Label2_001 = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.Label23 = New PrilaLio.SULabel()
        Me.Label24 = New PrilaLio.SULabel()
        Me.chComCDAAtualizada = New PrilaLio.SUCheckBox()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel2.SuspendLayout()
        Me.fraPasta.SuspendLayout()
        CType(Me.msknrPastaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrPastaFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDistribuicao.SuspendLayout()
        CType(Me.mskAnoProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrProcInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrProcFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProcesso.SuspendLayout()
        CType(Me.mskCdProcInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdProcFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraData.SuspendLayout()
        CType(Me.panDatas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDatas.SuspendLayout()
        CType(Me.mskDtInclusaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInclusaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraClassificacao.SuspendLayout()
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrdem.SuspendLayout()
        CType(Me.panPor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPor.SuspendLayout()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panIntervalo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panIntervalo.SuspendLayout()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkInformacoesSAJ
        '
        Me.chkInformacoesSAJ.BackColor = System.Drawing.SystemColors.Control
        Me.chkInformacoesSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInformacoesSAJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInformacoesSAJ.Location = New System.Drawing.Point(434, 437)
        Me.chkInformacoesSAJ.Name = "chkInformacoesSAJ"
        Me.chkInformacoesSAJ.Size = New System.Drawing.Size(186, 18)
        Me.chkInformacoesSAJ.TabIndex = 35
        Me.chkInformacoesSAJ.Text = "Informações Integração SAJ"
        Me.chkInformacoesSAJ.UseVisualStyleBackColor = False
        '
        'chkObservacao
        '
        Me.chkObservacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkObservacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkObservacao.Location = New System.Drawing.Point(256, 437)
        Me.chkObservacao.Name = "chkObservacao"
        Me.chkObservacao.Size = New System.Drawing.Size(139, 18)
        Me.chkObservacao.TabIndex = 34
        Me.chkObservacao.Text = "Imprime Observação"
        Me.chkObservacao.UseVisualStyleBackColor = False
        '
        'chTodos
        '
        Me.chTodos.BackColor = System.Drawing.SystemColors.Control
        Me.chTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTodos.Location = New System.Drawing.Point(96, 241)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(211, 18)
        Me.chTodos.TabIndex = 22
        Me.chTodos.Text = "Seleciona Todos os Tipos de Pessoa"
        Me.chTodos.UseVisualStyleBackColor = False
        '
        'SSPanel2
        '
        Me.SSPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_001)
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_000)
        Me.SSPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.Location = New System.Drawing.Point(96, 313)
        Me.SSPanel2.Name = "SSPanel2"
        Me.SSPanel2.Size = New System.Drawing.Size(161, 17)
        Me.SSPanel2.TabIndex = 26
        '
        'optTipoRelatorio_001
        '
        Me.optTipoRelatorio_001.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_001.Checked = True
        Me.optTipoRelatorio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_001.Location = New System.Drawing.Point(80, 0)
        Me.optTipoRelatorio_001.Name = "optTipoRelatorio_001"
        Me.optTipoRelatorio_001.Size = New System.Drawing.Size(75, 18)
        Me.optTipoRelatorio_001.TabIndex = 2
        Me.optTipoRelatorio_001.TabStop = True
        Me.optTipoRelatorio_001.Text = "Sintético"
        Me.optTipoRelatorio_001.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio_000
        '
        Me.optTipoRelatorio_000.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_000.Location = New System.Drawing.Point(0, 0)
        Me.optTipoRelatorio_000.Name = "optTipoRelatorio_000"
        Me.optTipoRelatorio_000.Size = New System.Drawing.Size(75, 18)
        Me.optTipoRelatorio_000.TabIndex = 1
        Me.optTipoRelatorio_000.TabStop = True
        Me.optTipoRelatorio_000.Text = "Analítico"
        Me.optTipoRelatorio_000.UseVisualStyleBackColor = False
        '
        'fraPasta
        '
        Me.fraPasta.BackColor = System.Drawing.SystemColors.Control
        Me.fraPasta.Controls.Add(Me.msknrPastaInicial)
        Me.fraPasta.Controls.Add(Me.msknrPastaFinal)
        Me.fraPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPasta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPasta.Location = New System.Drawing.Point(424, 133)
        Me.fraPasta.Name = "fraPasta"
        Me.fraPasta.Size = New System.Drawing.Size(273, 73)
        Me.fraPasta.TabIndex = 29
        Me.fraPasta.TabStop = False
        Me.fraPasta.Text = "Pasta"
        '
        'msknrPastaInicial
        '
        Me.msknrPastaInicial.Caption = "Inicial:"
        Me.msknrPastaInicial.ConsiderNullAsZero = False
        Me.msknrPastaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPastaInicial.KeyPreview = True
        Me.msknrPastaInicial.Location = New System.Drawing.Point(11, 20)
        Me.msknrPastaInicial.MaxLength = 20
        Me.msknrPastaInicial.Name = "msknrPastaInicial"
        Me.msknrPastaInicial.Size = New System.Drawing.Size(209, 20)
        Me.msknrPastaInicial.TabIndex = 0
        '
        'msknrPastaFinal
        '
        Me.msknrPastaFinal.Caption = "Final:"
        Me.msknrPastaFinal.ConsiderNullAsZero = False
        Me.msknrPastaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPastaFinal.KeyPreview = True
        Me.msknrPastaFinal.Location = New System.Drawing.Point(15, 45)
        Me.msknrPastaFinal.MaxLength = 20
        Me.msknrPastaFinal.Name = "msknrPastaFinal"
        Me.msknrPastaFinal.Size = New System.Drawing.Size(205, 20)
        Me.msknrPastaFinal.TabIndex = 1
        '
        'fraDistribuicao
        '
        Me.fraDistribuicao.BackColor = System.Drawing.SystemColors.Control
        Me.fraDistribuicao.Controls.Add(Me.mskAnoProcesso)
        Me.fraDistribuicao.Controls.Add(Me.mskNrProcInicial)
        Me.fraDistribuicao.Controls.Add(Me.mskNrProcFinal)
        Me.fraDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDistribuicao.Location = New System.Drawing.Point(424, 50)
        Me.fraDistribuicao.Name = "fraDistribuicao"
        Me.fraDistribuicao.Size = New System.Drawing.Size(273, 81)
        Me.fraDistribuicao.TabIndex = 29
        Me.fraDistribuicao.TabStop = False
        Me.fraDistribuicao.Text = "Distribuição"
        '
        'mskAnoProcesso
        '
        Me.mskAnoProcesso.Caption = "Ano do Processo:"
        Me.mskAnoProcesso.ConsiderNullAsZero = False
        Me.mskAnoProcesso.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskAnoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoProcesso.KeyPreview = True
        Me.mskAnoProcesso.Location = New System.Drawing.Point(7, 57)
        Me.mskAnoProcesso.Mask = "YYYY"
        Me.mskAnoProcesso.Name = "mskAnoProcesso"
        Me.mskAnoProcesso.Size = New System.Drawing.Size(138, 20)
        Me.mskAnoProcesso.TabIndex = 2
        '
        'mskNrProcInicial
        '
        Me.mskNrProcInicial.Caption = "Inicial:"
        Me.mskNrProcInicial.ConsiderNullAsZero = False
        Me.mskNrProcInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrProcInicial.KeyPreview = True
        Me.mskNrProcInicial.Location = New System.Drawing.Point(59, 15)
        Me.mskNrProcInicial.MaxLength = 25
        Me.mskNrProcInicial.Name = "mskNrProcInicial"
        Me.mskNrProcInicial.Size = New System.Drawing.Size(209, 20)
        Me.mskNrProcInicial.TabIndex = 0
        '
        'mskNrProcFinal
        '
        Me.mskNrProcFinal.Caption = "Final:"
        Me.mskNrProcFinal.ConsiderNullAsZero = False
        Me.mskNrProcFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrProcFinal.KeyPreview = True
        Me.mskNrProcFinal.Location = New System.Drawing.Point(63, 36)
        Me.mskNrProcFinal.MaxLength = 25
        Me.mskNrProcFinal.Name = "mskNrProcFinal"
        Me.mskNrProcFinal.Size = New System.Drawing.Size(205, 20)
        Me.mskNrProcFinal.TabIndex = 1
        '
        'fraProcesso
        '
        Me.fraProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcesso.Controls.Add(Me.mskCdProcInicial)
        Me.fraProcesso.Controls.Add(Me.mskCdProcFinal)
        Me.fraProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcesso.Location = New System.Drawing.Point(398, 264)
        Me.fraProcesso.Name = "fraProcesso"
        Me.fraProcesso.Size = New System.Drawing.Size(273, 50)
        Me.fraProcesso.TabIndex = 29
        Me.fraProcesso.TabStop = False
        Me.fraProcesso.Text = "Processo"
        '
        'mskCdProcInicial
        '
        Me.mskCdProcInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdProcInicial.Caption = "Inicial:"
        Me.mskCdProcInicial.ConsiderNullAsZero = False
        Me.mskCdProcInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdProcInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcInicial.KeyPreview = True
        Me.mskCdProcInicial.Location = New System.Drawing.Point(9, 23)
        Me.mskCdProcInicial.Mask = "#######"
        Me.mskCdProcInicial.Name = "mskCdProcInicial"
        Me.mskCdProcInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdProcInicial.Size = New System.Drawing.Size(105, 20)
        Me.mskCdProcInicial.TabIndex = 0
        '
        'mskCdProcFinal
        '
        Me.mskCdProcFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdProcFinal.Caption = "Final:"
        Me.mskCdProcFinal.ConsiderNullAsZero = False
        Me.mskCdProcFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdProcFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcFinal.KeyPreview = True
        Me.mskCdProcFinal.Location = New System.Drawing.Point(117, 23)
        Me.mskCdProcFinal.Mask = "#######"
        Me.mskCdProcFinal.Name = "mskCdProcFinal"
        Me.mskCdProcFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdProcFinal.Size = New System.Drawing.Size(101, 20)
        Me.mskCdProcFinal.TabIndex = 1
        '
        'cmbSituacaoEnvio
        '
        Me.cmbSituacaoEnvio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoEnvio.Location = New System.Drawing.Point(304, 193)
        Me.cmbSituacaoEnvio.Locked6 = True
        Me.cmbSituacaoEnvio.Name = "cmbSituacaoEnvio"
        Me.cmbSituacaoEnvio.Size = New System.Drawing.Size(121, 21)
        Me.cmbSituacaoEnvio.TabIndex = 19
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Button1.AccessKey = "I"
        sbbButtonBar_Button1.Default = True
        sbbButtonBar_Button1.Enabled = False
        sbbButtonBar_Button1.Text = "Imprime"
        sbbButtonBar_Button2.AccessKey = "L"
        sbbButtonBar_Button2.CausesValidation = False
        sbbButtonBar_Button2.Default = True
        sbbButtonBar_Button2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(721, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'fraData
        '
        Me.fraData.BackColor = System.Drawing.SystemColors.Control
        Me.fraData.Controls.Add(Me.panDatas)
        Me.fraData.Controls.Add(Me.mskDtInclusaoInicial)
        Me.fraData.Controls.Add(Me.mskDtInclusaoFinal)
        Me.fraData.Controls.Add(Me.Label7)
        Me.fraData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraData.Location = New System.Drawing.Point(50, 354)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(273, 73)
        Me.fraData.TabIndex = 29
        Me.fraData.TabStop = False
        Me.fraData.Text = "Data"
        '
        'panDatas
        '
        Me.panDatas.BackColor = System.Drawing.SystemColors.Control
        Me.panDatas.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panDatas.Controls.Add(Me.optIntervalo_002)
        Me.panDatas.Controls.Add(Me.optIntervalo_001)
        Me.panDatas.Controls.Add(Me.optIntervalo_000)
        Me.panDatas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panDatas.ForeColor = System.Drawing.SystemColors.Control
        Me.panDatas.Location = New System.Drawing.Point(164, 12)
        Me.panDatas.Name = "panDatas"
        Me.panDatas.Size = New System.Drawing.Size(75, 57)
        Me.panDatas.TabIndex = 2
        '
        'optIntervalo_002
        '
        Me.optIntervalo_002.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_002.Location = New System.Drawing.Point(0, 40)
        Me.optIntervalo_002.Name = "optIntervalo_002"
        Me.optIntervalo_002.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_002.TabIndex = 2
        Me.optIntervalo_002.TabStop = True
        Me.optIntervalo_002.Text = "En&vio ao TJ"
        Me.optIntervalo_002.UseVisualStyleBackColor = False
        '
        'optIntervalo_001
        '
        Me.optIntervalo_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_001.Location = New System.Drawing.Point(0, 24)
        Me.optIntervalo_001.Name = "optIntervalo_001"
        Me.optIntervalo_001.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_001.TabIndex = 1
        Me.optIntervalo_001.TabStop = True
        Me.optIntervalo_001.Text = "Distri&buição"
        Me.optIntervalo_001.UseVisualStyleBackColor = False
        '
        'optIntervalo_000
        '
        Me.optIntervalo_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervalo_000.Checked = True
        Me.optIntervalo_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervalo_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervalo_000.Location = New System.Drawing.Point(0, 8)
        Me.optIntervalo_000.Name = "optIntervalo_000"
        Me.optIntervalo_000.Size = New System.Drawing.Size(91, 18)
        Me.optIntervalo_000.TabIndex = 0
        Me.optIntervalo_000.TabStop = True
        Me.optIntervalo_000.Text = "In&clusão"
        Me.optIntervalo_000.UseVisualStyleBackColor = False
        '
        'mskDtInclusaoInicial
        '
        Me.mskDtInclusaoInicial.Caption = "Inicial:"
        Me.mskDtInclusaoInicial.ConsiderNullAsZero = False
        Me.mskDtInclusaoInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtInclusaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInclusaoInicial.KeyPreview = True
        Me.mskDtInclusaoInicial.Location = New System.Drawing.Point(7, 20)
        Me.mskDtInclusaoInicial.Mask = "DD/MM/YYYY"
        Me.mskDtInclusaoInicial.Name = "mskDtInclusaoInicial"
        Me.mskDtInclusaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtInclusaoInicial.Size = New System.Drawing.Size(112, 20)
        Me.mskDtInclusaoInicial.TabIndex = 0
        '
        'mskDtInclusaoFinal
        '
        Me.mskDtInclusaoFinal.Caption = "Final:"
        Me.mskDtInclusaoFinal.ConsiderNullAsZero = False
        Me.mskDtInclusaoFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtInclusaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInclusaoFinal.KeyPreview = True
        Me.mskDtInclusaoFinal.Location = New System.Drawing.Point(11, 45)
        Me.mskDtInclusaoFinal.Mask = "DD/MM/YYYY"
        Me.mskDtInclusaoFinal.Name = "mskDtInclusaoFinal"
        Me.mskDtInclusaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtInclusaoFinal.Size = New System.Drawing.Size(108, 20)
        Me.mskDtInclusaoFinal.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(108, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 17)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Data:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraClassificacao
        '
        Me.fraClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraClassificacao.Controls.Add(Me.panOrdem)
        Me.fraClassificacao.Controls.Add(Me.panPor)
        Me.fraClassificacao.Controls.Add(Me.Label2_000)
        Me.fraClassificacao.Controls.Add(Me.Label9)
        Me.fraClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraClassificacao.Location = New System.Drawing.Point(398, 352)
        Me.fraClassificacao.Name = "fraClassificacao"
        Me.fraClassificacao.Size = New System.Drawing.Size(313, 73)
        Me.fraClassificacao.TabIndex = 33
        Me.fraClassificacao.TabStop = False
        Me.fraClassificacao.Text = "Classificação"
        '
        'panOrdem
        '
        Me.panOrdem.BackColor = System.Drawing.SystemColors.Control
        Me.panOrdem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panOrdem.Controls.Add(Me.optIntervaloOrdem_001)
        Me.panOrdem.Controls.Add(Me.optIntervaloOrdem_000)
        Me.panOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panOrdem.ForeColor = System.Drawing.SystemColors.Control
        Me.panOrdem.Location = New System.Drawing.Point(48, 43)
        Me.panOrdem.Name = "panOrdem"
        Me.panOrdem.Size = New System.Drawing.Size(251, 20)
        Me.panOrdem.TabIndex = 3
        '
        'optIntervaloOrdem_001
        '
        Me.optIntervaloOrdem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloOrdem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloOrdem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloOrdem_001.Location = New System.Drawing.Point(112, 4)
        Me.optIntervaloOrdem_001.Name = "optIntervaloOrdem_001"
        Me.optIntervaloOrdem_001.Size = New System.Drawing.Size(147, 18)
        Me.optIntervaloOrdem_001.TabIndex = 1
        Me.optIntervaloOrdem_001.TabStop = True
        Me.optIntervaloOrdem_001.Text = "Descendente"
        Me.optIntervaloOrdem_001.UseVisualStyleBackColor = False
        '
        'optIntervaloOrdem_000
        '
        Me.optIntervaloOrdem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloOrdem_000.Checked = True
        Me.optIntervaloOrdem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloOrdem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloOrdem_000.Location = New System.Drawing.Point(7, 3)
        Me.optIntervaloOrdem_000.Name = "optIntervaloOrdem_000"
        Me.optIntervaloOrdem_000.Size = New System.Drawing.Size(91, 18)
        Me.optIntervaloOrdem_000.TabIndex = 0
        Me.optIntervaloOrdem_000.TabStop = True
        Me.optIntervaloOrdem_000.Text = "Ascendente"
        Me.optIntervaloOrdem_000.UseVisualStyleBackColor = False
        '
        'panPor
        '
        Me.panPor.BackColor = System.Drawing.SystemColors.Control
        Me.panPor.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panPor.Controls.Add(Me.optIntervaloPor_001)
        Me.panPor.Controls.Add(Me.optIntervaloPor_000)
        Me.panPor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPor.ForeColor = System.Drawing.SystemColors.Control
        Me.panPor.Location = New System.Drawing.Point(48, 17)
        Me.panPor.Name = "panPor"
        Me.panPor.Size = New System.Drawing.Size(251, 20)
        Me.panPor.TabIndex = 1
        '
        'optIntervaloPor_001
        '
        Me.optIntervaloPor_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloPor_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloPor_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloPor_001.Location = New System.Drawing.Point(112, 2)
        Me.optIntervaloPor_001.Name = "optIntervaloPor_001"
        Me.optIntervaloPor_001.Size = New System.Drawing.Size(147, 18)
        Me.optIntervaloPor_001.TabIndex = 1
        Me.optIntervaloPor_001.TabStop = True
        Me.optIntervaloPor_001.Text = "Nome do Réu"
        Me.optIntervaloPor_001.UseVisualStyleBackColor = False
        '
        'optIntervaloPor_000
        '
        Me.optIntervaloPor_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloPor_000.Checked = True
        Me.optIntervaloPor_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloPor_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloPor_000.Location = New System.Drawing.Point(6, 1)
        Me.optIntervaloPor_000.Name = "optIntervaloPor_000"
        Me.optIntervaloPor_000.Size = New System.Drawing.Size(111, 18)
        Me.optIntervaloPor_000.TabIndex = 0
        Me.optIntervaloPor_000.TabStop = True
        Me.optIntervaloPor_000.Text = "Cód. do Processo"
        Me.optIntervaloPor_000.UseVisualStyleBackColor = False
        '
        'Label2_000
        '
        Me.Label2_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label2_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2_000.Location = New System.Drawing.Point(8, 45)
        Me.Label2_000.Name = "Label2_000"
        Me.Label2_000.Size = New System.Drawing.Size(41, 13)
        Me.Label2_000.TabIndex = 2
        Me.Label2_000.Text = "Ordem:"
        Me.Label2_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Por:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstTipoPessoa
        '
        Me.lstTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTipoPessoa.ItemDataValues = "lstTipoPessoa\r0"
        Me.lstTipoPessoa.Location = New System.Drawing.Point(97, 264)
        Me.lstTipoPessoa.Name = "lstTipoPessoa"
        Me.lstTipoPessoa.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTipoPessoa.Size = New System.Drawing.Size(224, 43)
        Me.lstTipoPessoa.Sorted = True
        Me.lstTipoPessoa.TabIndex = 24
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(96, 167)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(121, 21)
        Me.cmbInNatureza.TabIndex = 12
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(304, 167)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoProcedimento.TabIndex = 14
        '
        'cmbSituacaoProcesso
        '
        Me.cmbSituacaoProcesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoProcesso.Location = New System.Drawing.Point(504, 167)
        Me.cmbSituacaoProcesso.Locked6 = True
        Me.cmbSituacaoProcesso.Name = "cmbSituacaoProcesso"
        Me.cmbSituacaoProcesso.Size = New System.Drawing.Size(121, 21)
        Me.cmbSituacaoProcesso.TabIndex = 16
        '
        'chkRelacaoGeral
        '
        Me.chkRelacaoGeral.BackColor = System.Drawing.SystemColors.Control
        Me.chkRelacaoGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRelacaoGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRelacaoGeral.Location = New System.Drawing.Point(96, 437)
        Me.chkRelacaoGeral.Name = "chkRelacaoGeral"
        Me.chkRelacaoGeral.Size = New System.Drawing.Size(99, 18)
        Me.chkRelacaoGeral.TabIndex = 33
        Me.chkRelacaoGeral.Text = "Relação Geral"
        Me.chkRelacaoGeral.UseVisualStyleBackColor = False
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(44, 95)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdAssunto.Size = New System.Drawing.Size(101, 20)
        Me.mskcdAssunto.TabIndex = 5
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.KeyPreview = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(20, 71)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(125, 20)
        Me.mskCdTipoAcao.TabIndex = 3
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(60, 47)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdArea.Size = New System.Drawing.Size(85, 20)
        Me.mskCdArea.TabIndex = 1
        '
        'mskcdVara
        '
        Me.mskcdVara.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdVara.Caption = "Vara:"
        Me.mskcdVara.ConsiderNullAsZero = False
        Me.mskcdVara.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdVara.HelpButton = True
        Me.mskcdVara.KeyPreview = True
        Me.mskcdVara.Location = New System.Drawing.Point(60, 143)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdVara.Size = New System.Drawing.Size(106, 20)
        Me.mskcdVara.TabIndex = 9
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(56, 119)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 7
        '
        'mskcdEnvio
        '
        Me.mskcdEnvio.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdEnvio.Caption = "Número do Envio:"
        Me.mskcdEnvio.ConsiderNullAsZero = False
        Me.mskcdEnvio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdEnvio.HelpButton = True
        Me.mskcdEnvio.KeyPreview = True
        Me.mskcdEnvio.Location = New System.Drawing.Point(1, 194)
        Me.mskcdEnvio.Mask = "####"
        Me.mskcdEnvio.Name = "mskcdEnvio"
        Me.mskcdEnvio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdEnvio.Size = New System.Drawing.Size(153, 20)
        Me.mskcdEnvio.TabIndex = 17
        '
        'mskCdPessoa
        '
        Me.mskCdPessoa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdPessoa.Caption = "Pessoa:"
        Me.mskCdPessoa.ConsiderNullAsZero = False
        Me.mskCdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdPessoa.HelpButton = True
        Me.mskCdPessoa.KeyPreview = True
        Me.mskCdPessoa.Location = New System.Drawing.Point(48, 219)
        Me.mskCdPessoa.Mask = "##############"
        Me.mskCdPessoa.Name = "mskCdPessoa"
        Me.mskCdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdPessoa.Size = New System.Drawing.Size(181, 20)
        Me.mskCdPessoa.TabIndex = 20
        '
        'panIntervalo
        '
        Me.panIntervalo.BackColor = System.Drawing.SystemColors.Control
        Me.panIntervalo.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_003)
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_002)
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_001)
        Me.panIntervalo.Controls.Add(Me.optIntervaloDtProc_000)
        Me.panIntervalo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panIntervalo.ForeColor = System.Drawing.SystemColors.Control
        Me.panIntervalo.Location = New System.Drawing.Point(96, 333)
        Me.panIntervalo.Name = "panIntervalo"
        Me.panIntervalo.Size = New System.Drawing.Size(289, 20)
        Me.panIntervalo.TabIndex = 28
        '
        'optIntervaloDtProc_003
        '
        Me.optIntervaloDtProc_003.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_003.Location = New System.Drawing.Point(224, 0)
        Me.optIntervaloDtProc_003.Name = "optIntervaloDtProc_003"
        Me.optIntervaloDtProc_003.Size = New System.Drawing.Size(59, 18)
        Me.optIntervaloDtProc_003.TabIndex = 4
        Me.optIntervaloDtProc_003.TabStop = True
        Me.optIntervaloDtProc_003.Text = "Pasta"
        Me.optIntervaloDtProc_003.UseVisualStyleBackColor = False
        '
        'optIntervaloDtProc_002
        '
        Me.optIntervaloDtProc_002.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_002.Location = New System.Drawing.Point(136, 0)
        Me.optIntervaloDtProc_002.Name = "optIntervaloDtProc_002"
        Me.optIntervaloDtProc_002.Size = New System.Drawing.Size(91, 18)
        Me.optIntervaloDtProc_002.TabIndex = 3
        Me.optIntervaloDtProc_002.TabStop = True
        Me.optIntervaloDtProc_002.Text = "Distribuição"
        Me.optIntervaloDtProc_002.UseVisualStyleBackColor = False
        '
        'optIntervaloDtProc_001
        '
        Me.optIntervaloDtProc_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_001.Checked = True
        Me.optIntervaloDtProc_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_001.Location = New System.Drawing.Point(0, 0)
        Me.optIntervaloDtProc_001.Name = "optIntervaloDtProc_001"
        Me.optIntervaloDtProc_001.Size = New System.Drawing.Size(75, 18)
        Me.optIntervaloDtProc_001.TabIndex = 1
        Me.optIntervaloDtProc_001.TabStop = True
        Me.optIntervaloDtProc_001.Text = "Processo"
        Me.optIntervaloDtProc_001.UseVisualStyleBackColor = False
        '
        'optIntervaloDtProc_000
        '
        Me.optIntervaloDtProc_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloDtProc_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloDtProc_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloDtProc_000.Location = New System.Drawing.Point(80, 0)
        Me.optIntervaloDtProc_000.Name = "optIntervaloDtProc_000"
        Me.optIntervaloDtProc_000.Size = New System.Drawing.Size(67, 18)
        Me.optIntervaloDtProc_000.TabIndex = 2
        Me.optIntervaloDtProc_000.TabStop = True
        Me.optIntervaloDtProc_000.Text = "Data"
        Me.optIntervaloDtProc_000.UseVisualStyleBackColor = False
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.optListar_001)
        Me.SSPanel1.Controls.Add(Me.optListar_000)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(432, 333)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(281, 20)
        Me.SSPanel1.TabIndex = 32
        '
        'optListar_001
        '
        Me.optListar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_001.Checked = True
        Me.optListar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_001.Location = New System.Drawing.Point(144, 0)
        Me.optListar_001.Name = "optListar_001"
        Me.optListar_001.Size = New System.Drawing.Size(171, 18)
        Me.optListar_001.TabIndex = 1
        Me.optListar_001.TabStop = True
        Me.optListar_001.Text = "Autor/Apelante Principal"
        Me.optListar_001.UseVisualStyleBackColor = False
        '
        'optListar_000
        '
        Me.optListar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_000.Location = New System.Drawing.Point(0, 0)
        Me.optListar_000.Name = "optListar_000"
        Me.optListar_000.Size = New System.Drawing.Size(139, 18)
        Me.optListar_000.TabIndex = 0
        Me.optListar_000.TabStop = True
        Me.optListar_000.Text = "Réu/Apelado Principal"
        Me.optListar_000.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(0, 313)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 17)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Tipo de Relatório:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(209, 197)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Situação do Envio:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(24, 333)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 13)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Intervalo de:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(395, 336)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "Listar:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNmPessoa
        '
        Me.lblNmPessoa.BackColor = System.Drawing.SystemColors.Window
        Me.lblNmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmPessoa.Location = New System.Drawing.Point(240, 223)
        Me.lblNmPessoa.Name = "lblNmPessoa"
        Me.lblNmPessoa.Size = New System.Drawing.Size(281, 13)
        Me.lblNmPessoa.TabIndex = 21
        '
        'Label2_001
        '
        Me.Label2_001.AutoSize = True
        Me.Label2_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label2_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2_001.Location = New System.Drawing.Point(12, 264)
        Me.Label2_001.Name = "Label2_001"
        Me.Label2_001.Size = New System.Drawing.Size(84, 13)
        Me.Label2_001.TabIndex = 23
        Me.Label2_001.Text = "Tipo de Pessoa:"
        Me.Label2_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAssunto
        '
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(149, 98)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(513, 13)
        Me.lblAssunto.TabIndex = 6
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(149, 50)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 2
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(149, 74)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 4
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(149, 122)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 8
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(171, 146)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(313, 13)
        Me.lblVara.TabIndex = 10
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(33, 170)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 13)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Natureza:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(231, 170)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(75, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Procedimento:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(455, 173)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Situação:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chComCDAAtualizada
        '
        Me.chComCDAAtualizada.BackColor = System.Drawing.SystemColors.Control
        Me.chComCDAAtualizada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chComCDAAtualizada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chComCDAAtualizada.Location = New System.Drawing.Point(398, 241)
        Me.chComCDAAtualizada.Name = "chComCDAAtualizada"
        Me.chComCDAAtualizada.Size = New System.Drawing.Size(246, 18)
        Me.chComCDAAtualizada.TabIndex = 23
        Me.chComCDAAtualizada.Text = "Processo com CDA atualizada"
        Me.chComCDAAtualizada.UseVisualStyleBackColor = False
        '
        'frmRelacaoProcessos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(721, 458)
        Me.Controls.Add(Me.chComCDAAtualizada)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkInformacoesSAJ)
        Me.Controls.Add(Me.chkObservacao)
        Me.Controls.Add(Me.fraPasta)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.SSPanel2)
        Me.Controls.Add(Me.fraDistribuicao)
        Me.Controls.Add(Me.fraProcesso)
        Me.Controls.Add(Me.cmbSituacaoEnvio)
        Me.Controls.Add(Me.fraData)
        Me.Controls.Add(Me.fraClassificacao)
        Me.Controls.Add(Me.lstTipoPessoa)
        Me.Controls.Add(Me.cmbInNatureza)
        Me.Controls.Add(Me.cmbTipoProcedimento)
        Me.Controls.Add(Me.cmbSituacaoProcesso)
        Me.Controls.Add(Me.chkRelacaoGeral)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.mskcdVara)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.mskcdEnvio)
        Me.Controls.Add(Me.mskCdPessoa)
        Me.Controls.Add(Me.panIntervalo)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblNmPessoa)
        Me.Controls.Add(Me.Label2_001)
        Me.Controls.Add(Me.lblAssunto)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblTipoAcao)
        Me.Controls.Add(Me.lblOrgao)
        Me.Controls.Add(Me.lblVara)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(44, 64)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelacaoProcessos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Relação de Processos"
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel2.ResumeLayout(False)
        Me.fraPasta.ResumeLayout(False)
        CType(Me.msknrPastaInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrPastaFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDistribuicao.ResumeLayout(False)
        CType(Me.mskAnoProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrProcInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrProcFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProcesso.ResumeLayout(False)
        CType(Me.mskCdProcInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdProcFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraData.ResumeLayout(False)
        CType(Me.panDatas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDatas.ResumeLayout(False)
        CType(Me.mskDtInclusaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInclusaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraClassificacao.ResumeLayout(False)
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrdem.ResumeLayout(False)
        CType(Me.panPor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPor.ResumeLayout(False)
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panIntervalo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panIntervalo.ResumeLayout(False)
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
