<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaCDA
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
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUButtonBarButton16 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton17 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton18 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton19 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton20 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton21 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton22 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton23 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaCDA))
        Me.mskCPFCNPJ = New PrilaLio.BravoVex()
        Me.mskdtAnoFinal = New PrilaLio.BravoVex()
        Me.msknrCertidaoFinal = New PrilaLio.BravoVex()
        Me.msknrCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskdtAnoInicial = New PrilaLio.BravoVex()
        Me.mskValorMinimo = New PrilaLio.BravoVex()
        Me.mskValorMaximo = New PrilaLio.BravoVex()
        Me.tgrSelecaoCDA = New PrilaLio.SUGrid()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.imgListCDA = New System.Windows.Forms.ImageList(Me.components)
        Me.cboSituacao = New PrilaLio.SUComboBox()
        Me.lblSituacao = New PrilaLio.SULabel()
        Me.imlImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens = New PrilaLio.SUImageList()
        Me.chkNaoIntegrada = New PrilaLio.SUCheckBox()
        Me.fraTotaisCDA = New PrilaLio.SUFrame()
        Me.mskvlTotalCDA = New PrilaLio.BravoVex()
        Me.mskqtdCDA = New PrilaLio.BravoVex()
        Me.fraAdicionaisPeticao = New PrilaLio.SUFrame()
        Me.mskNrProcesso = New PrilaLio.BravoVex()
        Me.mskNrDistribuicao = New PrilaLio.BravoVex()
        Me.mskDataDistribuicao = New PrilaLio.BravoVex()
        Me.mskNrOABProcurador = New PrilaLio.BravoVex()
        Me.mskNomeProcurador = New PrilaLio.BravoVex()
        Me.mskTipoCadastro = New PrilaLio.BravoVex()
        Me.mskNrCadastroInicial = New PrilaLio.BravoVex()
        Me.mskNrCadastroFinal = New PrilaLio.BravoVex()
        CType(Me.mskCPFCNPJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgrSelecaoCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTotaisCDA.SuspendLayout()
        CType(Me.mskvlTotalCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskqtdCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAdicionaisPeticao.SuspendLayout()
        CType(Me.mskNrProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrOABProcurador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNomeProcurador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTipoCadastro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCadastroInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCadastroFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCPFCNPJ
        '
        Me.mskCPFCNPJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCPFCNPJ.Caption = "CPF/CNPJ:"
        Me.mskCPFCNPJ.ConsiderNullAsZero = False
        Me.mskCPFCNPJ.ConsiderNumberAsString = True
        Me.mskCPFCNPJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCPFCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCPFCNPJ.KeyPreview = True
        Me.mskCPFCNPJ.Location = New System.Drawing.Point(53, 41)
        Me.mskCPFCNPJ.Mask = "##############"
        Me.mskCPFCNPJ.Name = "mskCPFCNPJ"
        Me.mskCPFCNPJ.Size = New System.Drawing.Size(181, 20)
        Me.mskCPFCNPJ.TabIndex = 0
        '
        'mskdtAnoFinal
        '
        Me.mskdtAnoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoFinal.Caption = "Ano/CDA Final:"
        Me.mskdtAnoFinal.ConsiderNullAsZero = False
        Me.mskdtAnoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoFinal.KeyPreview = True
        Me.mskdtAnoFinal.Location = New System.Drawing.Point(355, 110)
        Me.mskdtAnoFinal.Mask = "####"
        Me.mskdtAnoFinal.Name = "mskdtAnoFinal"
        Me.mskdtAnoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtAnoFinal.Size = New System.Drawing.Size(120, 20)
        Me.mskdtAnoFinal.TabIndex = 6
        '
        'msknrCertidaoFinal
        '
        Me.msknrCertidaoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCertidaoFinal.ConsiderNullAsZero = False
        Me.msknrCertidaoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCertidaoFinal.HelpButton = True
        Me.msknrCertidaoFinal.KeyPreview = True
        Me.msknrCertidaoFinal.Location = New System.Drawing.Point(474, 110)
        Me.msknrCertidaoFinal.Mask = "#########"
        Me.msknrCertidaoFinal.Name = "msknrCertidaoFinal"
        Me.msknrCertidaoFinal.Size = New System.Drawing.Size(100, 20)
        Me.msknrCertidaoFinal.TabIndex = 7
        '
        'msknrCertidaoInicial
        '
        Me.msknrCertidaoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCertidaoInicial.ConsiderNullAsZero = False
        Me.msknrCertidaoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCertidaoInicial.HelpButton = True
        Me.msknrCertidaoInicial.KeyPreview = True
        Me.msknrCertidaoInicial.Location = New System.Drawing.Point(153, 110)
        Me.msknrCertidaoInicial.Mask = "#########"
        Me.msknrCertidaoInicial.Name = "msknrCertidaoInicial"
        Me.msknrCertidaoInicial.Size = New System.Drawing.Size(100, 20)
        Me.msknrCertidaoInicial.TabIndex = 5
        '
        'mskdtAnoInicial
        '
        Me.mskdtAnoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoInicial.Caption = "Ano/CDA Inicial:"
        Me.mskdtAnoInicial.ConsiderNullAsZero = False
        Me.mskdtAnoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoInicial.KeyPreview = True
        Me.mskdtAnoInicial.Location = New System.Drawing.Point(29, 110)
        Me.mskdtAnoInicial.Mask = "####"
        Me.mskdtAnoInicial.Name = "mskdtAnoInicial"
        Me.mskdtAnoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtAnoInicial.Size = New System.Drawing.Size(125, 20)
        Me.mskdtAnoInicial.TabIndex = 4
        '
        'mskValorMinimo
        '
        Me.mskValorMinimo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskValorMinimo.Caption = "Valor Mínimo:"
        Me.mskValorMinimo.ConsiderNullAsZero = False
        Me.mskValorMinimo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskValorMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValorMinimo.HelpContextID = 4
        Me.mskValorMinimo.KeyPreview = True
        Me.mskValorMinimo.Location = New System.Drawing.Point(41, 134)
        Me.mskValorMinimo.Mask = "######0,00"
        Me.mskValorMinimo.Name = "mskValorMinimo"
        Me.mskValorMinimo.Size = New System.Drawing.Size(193, 20)
        Me.mskValorMinimo.TabIndex = 8
        Me.mskValorMinimo.Tag = "N 13,2"
        '
        'mskValorMaximo
        '
        Me.mskValorMaximo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskValorMaximo.Caption = "Valor Máximo:"
        Me.mskValorMaximo.ConsiderNullAsZero = False
        Me.mskValorMaximo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskValorMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValorMaximo.HelpContextID = 4
        Me.mskValorMaximo.KeyPreview = True
        Me.mskValorMaximo.Location = New System.Drawing.Point(363, 134)
        Me.mskValorMaximo.Mask = "######0,00"
        Me.mskValorMaximo.Name = "mskValorMaximo"
        Me.mskValorMaximo.Size = New System.Drawing.Size(192, 20)
        Me.mskValorMaximo.TabIndex = 9
        Me.mskValorMaximo.Tag = "N 13,2"
        '
        'tgrSelecaoCDA
        '
        Me.tgrSelecaoCDA.AutoRedraw = True
        Me.tgrSelecaoCDA.BackColor = System.Drawing.Color.White
        Me.tgrSelecaoCDA.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrSelecaoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrSelecaoCDA.KeyPreview = True
        SUGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn8)
        Me.tgrSelecaoCDA.Layouts.Add(SUGridLayout1)
        Me.tgrSelecaoCDA.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.tgrSelecaoCDA.Location = New System.Drawing.Point(5, 186)
        Me.tgrSelecaoCDA.Name = "tgrSelecaoCDA"
        Me.tgrSelecaoCDA.Size = New System.Drawing.Size(905, 304)
        Me.tgrSelecaoCDA.TabIndex = 12
        Me.tgrSelecaoCDA.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton16.AccessKey = "C"
        SUButtonBarButton16.Text = "Consulta"
        SUButtonBarButton17.AccessKey = "M"
        SUButtonBarButton17.Picture = My.Resources.Resources.LowImportance
        SUButtonBarButton17.Text = "Importa"
        SUButtonBarButton18.AccessKey = "N"
        SUButtonBarButton18.Picture = My.Resources.Resources.Export
        SUButtonBarButton18.Text = "Envia"
        SUButtonBarButton19.AccessKey = "I"
        SUButtonBarButton19.Default = True
        SUButtonBarButton19.Text = "Imprime"
        SUButtonBarButton20.AccessKey = "A"
        SUButtonBarButton20.Picture = My.Resources.Resources.SUCONCORRENCIA
        SUButtonBarButton20.Text = "Atualiza"
        SUButtonBarButton21.AccessKey = "P"
        SUButtonBarButton21.Picture = My.Resources.Resources.AddInManager
        SUButtonBarButton21.Text = "Gerar Processo"
        SUButtonBarButton22.AccessKey = "E"
        SUButtonBarButton22.Text = "Exclui"
        SUButtonBarButton23.AccessKey = "L"
        SUButtonBarButton23.CausesValidation = False
        SUButtonBarButton23.Default = True
        SUButtonBarButton23.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton16)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton17)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton18)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton19)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton20)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton21)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton22)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton23)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(919, 39)
        Me.sbbButtonBar.TabIndex = 13
        '
        'imgListCDA
        '
        Me.imgListCDA.ImageStream = CType(resources.GetObject("imgListCDA.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListCDA.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListCDA.Images.SetKeyName(0, "Normal")
        Me.imgListCDA.Images.SetKeyName(1, "Cancelada")
        Me.imgListCDA.Images.SetKeyName(2, "Ajuizada")
        Me.imgListCDA.Images.SetKeyName(3, "Quitada")
        Me.imgListCDA.Images.SetKeyName(4, "Suspensa")
        '
        'cboSituacao
        '
        Me.cboSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSituacao.Location = New System.Drawing.Point(117, 159)
        Me.cboSituacao.Name = "cboSituacao"
        Me.cboSituacao.Size = New System.Drawing.Size(117, 21)
        Me.cboSituacao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboSituacao.TabIndex = 10
        '
        'lblSituacao
        '
        Me.lblSituacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacao.Location = New System.Drawing.Point(7, 162)
        Me.lblSituacao.Name = "lblSituacao"
        Me.lblSituacao.Size = New System.Drawing.Size(109, 19)
        Me.lblSituacao.TabIndex = 8
        Me.lblSituacao.Text = "Situação:"
        Me.lblSituacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imlImagens_Control
        '
        Me.imlImagens_Control.ImageStream = CType(resources.GetObject("imlImagens_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImagens_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImagens_Control.Images.SetKeyName(0, "")
        '
        'imlImagens
        '
        Me.imlImagens.ImageList = Me.imlImagens_Control
        Me.imlImagens.MaskColor = System.Drawing.Color.Silver
        Me.imlImagens.Name = "imlImagens"
        Me.imlImagens.Name6 = "imlImagens"
        Me.imlImagens.ParentForm = Nothing
        '
        'chkNaoIntegrada
        '
        Me.chkNaoIntegrada.BackColor = System.Drawing.SystemColors.Control
        Me.chkNaoIntegrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoIntegrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNaoIntegrada.Location = New System.Drawing.Point(439, 162)
        Me.chkNaoIntegrada.Name = "chkNaoIntegrada"
        Me.chkNaoIntegrada.Size = New System.Drawing.Size(225, 18)
        Me.chkNaoIntegrada.TabIndex = 11
        Me.chkNaoIntegrada.Text = "Mostrar apenas não Integradas com &AR"
        Me.chkNaoIntegrada.UseVisualStyleBackColor = False
        '
        'fraTotaisCDA
        '
        Me.fraTotaisCDA.BackColor = System.Drawing.SystemColors.Control
        Me.fraTotaisCDA.Controls.Add(Me.mskvlTotalCDA)
        Me.fraTotaisCDA.Controls.Add(Me.mskqtdCDA)
        Me.fraTotaisCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTotaisCDA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fraTotaisCDA.Location = New System.Drawing.Point(672, 503)
        Me.fraTotaisCDA.Name = "fraTotaisCDA"
        Me.fraTotaisCDA.Size = New System.Drawing.Size(238, 85)
        Me.fraTotaisCDA.TabIndex = 16
        Me.fraTotaisCDA.TabStop = False
        Me.fraTotaisCDA.Text = "Total:"
        '
        'mskvlTotalCDA
        '
        Me.mskvlTotalCDA.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlTotalCDA.BackColor = System.Drawing.SystemColors.Control
        Me.mskvlTotalCDA.Caption = "Valor Total (R$):"
        Me.mskvlTotalCDA.ConsiderNullAsZero = False
        Me.mskvlTotalCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlTotalCDA.KeyPreview = True
        Me.mskvlTotalCDA.Location = New System.Drawing.Point(6, 48)
        Me.mskvlTotalCDA.Locked6 = True
        Me.mskvlTotalCDA.MaxLength = 20
        Me.mskvlTotalCDA.Name = "mskvlTotalCDA"
        Me.mskvlTotalCDA.Size = New System.Drawing.Size(213, 20)
        Me.mskvlTotalCDA.TabIndex = 1
        Me.mskvlTotalCDA.TabStop = False
        Me.mskvlTotalCDA.Tag = "N 15,2"
        '
        'mskqtdCDA
        '
        Me.mskqtdCDA.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskqtdCDA.BackColor = System.Drawing.SystemColors.Control
        Me.mskqtdCDA.Caption = "Quantidade:"
        Me.mskqtdCDA.ConsiderNullAsZero = False
        Me.mskqtdCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskqtdCDA.KeyPreview = True
        Me.mskqtdCDA.Location = New System.Drawing.Point(26, 21)
        Me.mskqtdCDA.Locked6 = True
        Me.mskqtdCDA.MaxLength = 20
        Me.mskqtdCDA.Name = "mskqtdCDA"
        Me.mskqtdCDA.Size = New System.Drawing.Size(126, 20)
        Me.mskqtdCDA.TabIndex = 0
        Me.mskqtdCDA.TabStop = False
        Me.mskqtdCDA.Tag = "N 15,2"
        '
        'fraAdicionaisPeticao
        '
        Me.fraAdicionaisPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.fraAdicionaisPeticao.Controls.Add(Me.mskNrProcesso)
        Me.fraAdicionaisPeticao.Controls.Add(Me.mskNrDistribuicao)
        Me.fraAdicionaisPeticao.Controls.Add(Me.mskDataDistribuicao)
        Me.fraAdicionaisPeticao.Controls.Add(Me.mskNrOABProcurador)
        Me.fraAdicionaisPeticao.Controls.Add(Me.mskNomeProcurador)
        Me.fraAdicionaisPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAdicionaisPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAdicionaisPeticao.Location = New System.Drawing.Point(5, 503)
        Me.fraAdicionaisPeticao.Name = "fraAdicionaisPeticao"
        Me.fraAdicionaisPeticao.Size = New System.Drawing.Size(661, 85)
        Me.fraAdicionaisPeticao.TabIndex = 17
        Me.fraAdicionaisPeticao.TabStop = False
        Me.fraAdicionaisPeticao.Text = "Informações Adicionais: "
        '
        'mskNrProcesso
        '
        Me.mskNrProcesso.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.mskNrProcesso.Caption = "Número do Processo:"
        Me.mskNrProcesso.ConsiderNullAsZero = False
        Me.mskNrProcesso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrProcesso.KeyPreview = True
        Me.mskNrProcesso.Location = New System.Drawing.Point(7, 15)
        Me.mskNrProcesso.Locked6 = True
        Me.mskNrProcesso.Mask = "#########"
        Me.mskNrProcesso.Name = "mskNrProcesso"
        Me.mskNrProcesso.Size = New System.Drawing.Size(193, 20)
        Me.mskNrProcesso.TabIndex = 1
        Me.mskNrProcesso.TabStop = False
        Me.mskNrProcesso.Tag = "N 15,2"
        '
        'mskNrDistribuicao
        '
        Me.mskNrDistribuicao.BackColor = System.Drawing.SystemColors.Control
        Me.mskNrDistribuicao.Caption = "Nr. Distribuição:"
        Me.mskNrDistribuicao.ConsiderNullAsZero = False
        Me.mskNrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDistribuicao.KeyPreview = True
        Me.mskNrDistribuicao.Location = New System.Drawing.Point(256, 38)
        Me.mskNrDistribuicao.Locked6 = True
        Me.mskNrDistribuicao.MaxLength = 20
        Me.mskNrDistribuicao.Name = "mskNrDistribuicao"
        Me.mskNrDistribuicao.Size = New System.Drawing.Size(295, 20)
        Me.mskNrDistribuicao.TabIndex = 3
        Me.mskNrDistribuicao.TabStop = False
        Me.mskNrDistribuicao.Tag = ""
        '
        'mskDataDistribuicao
        '
        Me.mskDataDistribuicao.BackColor = System.Drawing.SystemColors.Control
        Me.mskDataDistribuicao.Caption = "Data de Distribuição:"
        Me.mskDataDistribuicao.ConsiderNullAsZero = False
        Me.mskDataDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataDistribuicao.KeyPreview = True
        Me.mskDataDistribuicao.Location = New System.Drawing.Point(11, 38)
        Me.mskDataDistribuicao.Locked6 = True
        Me.mskDataDistribuicao.MaxLength = 10
        Me.mskDataDistribuicao.Name = "mskDataDistribuicao"
        Me.mskDataDistribuicao.Size = New System.Drawing.Size(189, 20)
        Me.mskDataDistribuicao.TabIndex = 2
        Me.mskDataDistribuicao.TabStop = False
        Me.mskDataDistribuicao.Tag = ""
        '
        'mskNrOABProcurador
        '
        Me.mskNrOABProcurador.BackColor = System.Drawing.SystemColors.Control
        Me.mskNrOABProcurador.Caption = "Inscrição OAB:"
        Me.mskNrOABProcurador.ConsiderNullAsZero = False
        Me.mskNrOABProcurador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrOABProcurador.KeyPreview = True
        Me.mskNrOABProcurador.Location = New System.Drawing.Point(39, 61)
        Me.mskNrOABProcurador.Locked6 = True
        Me.mskNrOABProcurador.MaxLength = 20
        Me.mskNrOABProcurador.Name = "mskNrOABProcurador"
        Me.mskNrOABProcurador.Size = New System.Drawing.Size(209, 20)
        Me.mskNrOABProcurador.TabIndex = 4
        Me.mskNrOABProcurador.TabStop = False
        Me.mskNrOABProcurador.Tag = ""
        '
        'mskNomeProcurador
        '
        Me.mskNomeProcurador.BackColor = System.Drawing.SystemColors.Control
        Me.mskNomeProcurador.Caption = "Procurador:"
        Me.mskNomeProcurador.ConsiderNullAsZero = False
        Me.mskNomeProcurador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNomeProcurador.KeyPreview = True
        Me.mskNomeProcurador.Location = New System.Drawing.Point(276, 61)
        Me.mskNomeProcurador.Locked6 = True
        Me.mskNomeProcurador.MaxLength = 50
        Me.mskNomeProcurador.Name = "mskNomeProcurador"
        Me.mskNomeProcurador.Size = New System.Drawing.Size(375, 20)
        Me.mskNomeProcurador.TabIndex = 5
        Me.mskNomeProcurador.TabStop = False
        Me.mskNomeProcurador.Tag = ""
        '
        'mskTipoCadastro
        '
        Me.mskTipoCadastro.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTipoCadastro.Caption = "Tipo de Cadastro:"
        Me.mskTipoCadastro.ConsiderNullAsZero = False
        Me.mskTipoCadastro.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTipoCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTipoCadastro.KeyPreview = True
        Me.mskTipoCadastro.Location = New System.Drawing.Point(25, 64)
        Me.mskTipoCadastro.Mask = "#"
        Me.mskTipoCadastro.Name = "mskTipoCadastro"
        Me.mskTipoCadastro.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskTipoCadastro.Size = New System.Drawing.Size(129, 20)
        Me.mskTipoCadastro.TabIndex = 1
        '
        'mskNrCadastroInicial
        '
        Me.mskNrCadastroInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCadastroInicial.Caption = "Nr. Cadastro Inicial:"
        Me.mskNrCadastroInicial.ConsiderNullAsZero = False
        Me.mskNrCadastroInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCadastroInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCadastroInicial.HelpContextID = 4
        Me.mskNrCadastroInicial.KeyPreview = True
        Me.mskNrCadastroInicial.Location = New System.Drawing.Point(17, 87)
        Me.mskNrCadastroInicial.Mask = "###############0"
        Me.mskNrCadastroInicial.Name = "mskNrCadastroInicial"
        Me.mskNrCadastroInicial.Size = New System.Drawing.Size(217, 20)
        Me.mskNrCadastroInicial.TabIndex = 2
        Me.mskNrCadastroInicial.Tag = "N 13,2"
        '
        'mskNrCadastroFinal
        '
        Me.mskNrCadastroFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrCadastroFinal.Caption = "Nr. Cadastro Final:"
        Me.mskNrCadastroFinal.ConsiderNullAsZero = False
        Me.mskNrCadastroFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCadastroFinal.HelpContextID = 4
        Me.mskNrCadastroFinal.KeyPreview = True
        Me.mskNrCadastroFinal.Location = New System.Drawing.Point(343, 87)
        Me.mskNrCadastroFinal.Mask = "###############0"
        Me.mskNrCadastroFinal.Name = "mskNrCadastroFinal"
        Me.mskNrCadastroFinal.Size = New System.Drawing.Size(213, 20)
        Me.mskNrCadastroFinal.TabIndex = 3
        Me.mskNrCadastroFinal.Tag = "N 13,2"
        '
        'frmConsultaCDA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(919, 593)
        Me.Controls.Add(Me.mskNrCadastroFinal)
        Me.Controls.Add(Me.mskNrCadastroInicial)
        Me.Controls.Add(Me.mskTipoCadastro)
        Me.Controls.Add(Me.fraTotaisCDA)
        Me.Controls.Add(Me.fraAdicionaisPeticao)
        Me.Controls.Add(Me.chkNaoIntegrada)
        Me.Controls.Add(Me.cboSituacao)
        Me.Controls.Add(Me.lblSituacao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tgrSelecaoCDA)
        Me.Controls.Add(Me.mskValorMaximo)
        Me.Controls.Add(Me.mskValorMinimo)
        Me.Controls.Add(Me.mskdtAnoFinal)
        Me.Controls.Add(Me.msknrCertidaoFinal)
        Me.Controls.Add(Me.msknrCertidaoInicial)
        Me.Controls.Add(Me.mskdtAnoInicial)
        Me.Controls.Add(Me.mskCPFCNPJ)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaCDA"
        Me.Text = "Certidão de Dívida Ativa - Consulta"
        CType(Me.mskCPFCNPJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgrSelecaoCDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTotaisCDA.ResumeLayout(False)
        CType(Me.mskvlTotalCDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskqtdCDA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAdicionaisPeticao.ResumeLayout(False)
        CType(Me.mskNrProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrOABProcurador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNomeProcurador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTipoCadastro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCadastroInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCadastroFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskCPFCNPJ As PrilaLio.BravoVex
    Public WithEvents mskdtAnoFinal As PrilaLio.BravoVex
    Public WithEvents msknrCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents msknrCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtAnoInicial As PrilaLio.BravoVex
    Public WithEvents mskValorMinimo As PrilaLio.BravoVex
    Public WithEvents mskValorMaximo As PrilaLio.BravoVex
    Public WithEvents tgrSelecaoCDA As PrilaLio.SUGrid
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents imgListCDA As System.Windows.Forms.ImageList
    Public WithEvents cboSituacao As PrilaLio.SUComboBox
    Public WithEvents lblSituacao As PrilaLio.SULabel
    Public WithEvents imlImagens_Control As System.Windows.Forms.ImageList
    Public WithEvents imlImagens As PrilaLio.SUImageList
    Public WithEvents chkNaoIntegrada As PrilaLio.SUCheckBox
    Public WithEvents fraTotaisCDA As PrilaLio.SUFrame
    Public WithEvents mskvlTotalCDA As PrilaLio.BravoVex
    Public WithEvents mskqtdCDA As PrilaLio.BravoVex
    Public WithEvents fraAdicionaisPeticao As PrilaLio.SUFrame
    Public WithEvents mskNrProcesso As PrilaLio.BravoVex
    Public WithEvents mskNrDistribuicao As PrilaLio.BravoVex
    Public WithEvents mskDataDistribuicao As PrilaLio.BravoVex
    Public WithEvents mskNrOABProcurador As PrilaLio.BravoVex
    Public WithEvents mskNomeProcurador As PrilaLio.BravoVex
    Public WithEvents mskTipoCadastro As PrilaLio.BravoVex
    Public WithEvents mskNrCadastroInicial As PrilaLio.BravoVex
    Public WithEvents mskNrCadastroFinal As PrilaLio.BravoVex
End Class
