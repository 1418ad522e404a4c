Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

#Region "Código gerado pelo Windows Form Designer"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcesso))
        Dim SuGridLayout42 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn442 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn443 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn444 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn445 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn446 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn447 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn448 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn449 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn450 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout43 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn451 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn452 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn453 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn454 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem62 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem63 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn455 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn456 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn457 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem64 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem65 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout44 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn458 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn459 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn460 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn461 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem66 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem67 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn462 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn463 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn464 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem68 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem69 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout45 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn465 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn466 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn467 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem70 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem71 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout46 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn468 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn469 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn470 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem72 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem73 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn471 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem74 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem75 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn472 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem76 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem77 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem78 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem79 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem80 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuButtonBarButton240 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton241 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton242 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imgDocAnexado = New PrilaLio.SUImageList()
        Me.imgDocAnexado_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmail = New PrilaLio.SUImageList()
        Me.imgEmail_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgVara = New PrilaLio.SUImageList()
        Me.imgVara_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSite = New PrilaLio.SUImageList()
        Me.imgSite_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.tabProcesso = New PrilaLio.SUTab()
        Me.tabProcesso_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        Me.lblSituacaoProcesso = New PrilaLio.SULabel()
        Me.lblJulgamento = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.lblInstancia = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.Label23 = New PrilaLio.SULabel()
        Me.Label24 = New PrilaLio.SULabel()
        Me.Label32 = New PrilaLio.SULabel()
        Me.lblFase = New PrilaLio.SULabel()
        Me.Label33 = New PrilaLio.SULabel()
        Me.lblValorCustas = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.lblPrefixoPasta = New PrilaLio.SULabel()
        Me.msknrSeqPasta = New PrilaLio.BravoVex()
        Me.mskvlEstimado = New PrilaLio.BravoVex()
        Me.mskvlPedidoCausa = New PrilaLio.BravoVex()
        Me.mskvlCausa = New PrilaLio.BravoVex()
        Me.mskvlSucumbRecebido = New PrilaLio.BravoVex()
        Me.mskvlsucumbCalculado = New PrilaLio.BravoVex()
        Me.mskNrVolumes = New PrilaLio.BravoVex()
        Me.mskNrFolhas = New PrilaLio.BravoVex()
        Me.mskNrPasta = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskDtDistribuicao = New PrilaLio.BravoVex()
        Me.mskdtInclusao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.picEmailVara = New PrilaLio.SUPictureBox()
        Me.picSiteHabilitado = New PrilaLio.SUPictureBox()
        Me.picEmailHabilitado = New PrilaLio.SUPictureBox()
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox()
        Me.cmbProbabilidadePerda = New PrilaLio.SUComboBox()
        Me.cmbTipoPrefixoPasta = New PrilaLio.SUComboBox()
        Me.tabProcesso_TabPage2 = New System.Windows.Forms.TabPage()
        Me.trgCertidao = New PrilaLio.SUGrid()
        Me.tabProcesso_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgPessoaOutras = New PrilaLio.SUGrid()
        Me.trgPessoaClientes = New PrilaLio.SUGrid()
        Me.tabProcesso_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label7 = New PrilaLio.SULabel()
        Me.mskdsObservacao = New PrilaLio.BravoVex()
        Me.tabProcesso_TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblTJEPrioridade = New PrilaLio.SULabel()
        Me.trgTJERepresProcesso = New PrilaLio.SUGrid()
        Me.trgTJEParteProcesso = New PrilaLio.SUGrid()
        Me.mskTJENivelSigilo = New PrilaLio.BravoVex()
        Me.cmbTJEPrioridade = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.picDocAnexado = New PrilaLio.SUPictureBox()
        Me.mskNrDistribuicao = New PrilaLio.BravoVex()
        Me.mskcdProcesso = New PrilaLio.BravoVex()
        Me.mskcdprocessoOrigem = New PrilaLio.BravoVex()
        Me.lblUltimaAtualizacao = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.lblInRejeitadoTj = New PrilaLio.SULabel()
        Me.Label14 = New PrilaLio.SULabel()
        Me.lblCdEnvio = New PrilaLio.SULabel()
        Me.Label26 = New PrilaLio.SULabel()
        CType(Me.imgDocAnexado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcesso.SuspendLayout()
        Me.tabProcesso_TabPage0.SuspendLayout()
        CType(Me.msknrSeqPasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlEstimado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlPedidoCausa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCausa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlSucumbRecebido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlsucumbCalculado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrVolumes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrFolhas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrPasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInclusao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcesso_TabPage2.SuspendLayout()
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcesso_TabPage1.SuspendLayout()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPessoaClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcesso_TabPage3.SuspendLayout()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcesso_TabPage4.SuspendLayout()
        CType(Me.trgTJERepresProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgTJEParteProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJENivelSigilo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDocAnexado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdprocessoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgDocAnexado
        '
        Me.imgDocAnexado.ImageList = Me.imgDocAnexado_Control
        Me.imgDocAnexado.MaskColor = System.Drawing.Color.Silver
        Me.imgDocAnexado.Name = "imgDocAnexado"
        Me.imgDocAnexado.Name6 = "imgDocAnexado"
        Me.imgDocAnexado.ParentForm = Me
        '
        'imgDocAnexado_Control
        '
        Me.imgDocAnexado_Control.ImageStream = CType(resources.GetObject("imgDocAnexado_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDocAnexado_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDocAnexado_Control.Images.SetKeyName(0, "")
        Me.imgDocAnexado_Control.Images.SetKeyName(1, "")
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
        Me.imgEmail_Control.ImageStream = CType(resources.GetObject("imgEmail_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmail_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmail_Control.Images.SetKeyName(0, "")
        Me.imgEmail_Control.Images.SetKeyName(1, "")
        '
        'imgVara
        '
        Me.imgVara.BackColor = System.Drawing.SystemColors.Control
        Me.imgVara.ImageList = Me.imgVara_Control
        Me.imgVara.MaskColor = System.Drawing.Color.Magenta
        Me.imgVara.Name = "imgVara"
        Me.imgVara.Name6 = "imgVara"
        Me.imgVara.ParentForm = Me
        '
        'imgVara_Control
        '
        Me.imgVara_Control.ImageStream = CType(resources.GetObject("imgVara_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgVara_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgVara_Control.Images.SetKeyName(0, "")
        Me.imgVara_Control.Images.SetKeyName(1, "")
        '
        'imgSite
        '
        Me.imgSite.ImageList = Me.imgSite_Control
        Me.imgSite.MaskColor = System.Drawing.Color.Black
        Me.imgSite.Name = "imgSite"
        Me.imgSite.Name6 = "imgSite"
        Me.imgSite.ParentForm = Me
        '
        'imgSite_Control
        '
        Me.imgSite_Control.ImageStream = CType(resources.GetObject("imgSite_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSite_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSite_Control.Images.SetKeyName(0, "")
        Me.imgSite_Control.Images.SetKeyName(1, "")
        '
        'tabProcesso
        '
        Me.tabProcesso.Controls.Add(Me.tabProcesso_TabPage0)
        Me.tabProcesso.Controls.Add(Me.tabProcesso_TabPage2)
        Me.tabProcesso.Controls.Add(Me.tabProcesso_TabPage1)
        Me.tabProcesso.Controls.Add(Me.tabProcesso_TabPage3)
        Me.tabProcesso.Controls.Add(Me.tabProcesso_TabPage4)
        Me.tabProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabProcesso.Location = New System.Drawing.Point(0, 120)
        Me.tabProcesso.Multiline = True
        Me.tabProcesso.Name = "tabProcesso"
        Me.tabProcesso.SelectedIndex = 0
        Me.tabProcesso.ShowToolTips = True
        Me.tabProcesso.Size = New System.Drawing.Size(833, 333)
        Me.tabProcesso.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabProcesso.Tab = 0
        Me.tabProcesso.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabProcesso.TabIndex = 3
        Me.tabProcesso.TabMaxWidth = 0!
        Me.tabProcesso.TabStop = False
        '
        'tabProcesso_TabPage0
        '
        Me.tabProcesso_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblOrgao)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblVara)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblSituacaoProcesso)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblJulgamento)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label1)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblInstancia)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label19)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label22)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label23)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label24)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label32)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblFase)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label33)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblValorCustas)
        Me.tabProcesso_TabPage0.Controls.Add(Me.Label2)
        Me.tabProcesso_TabPage0.Controls.Add(Me.lblPrefixoPasta)
        Me.tabProcesso_TabPage0.Controls.Add(Me.msknrSeqPasta)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskvlEstimado)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskvlPedidoCausa)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskvlCausa)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskvlSucumbRecebido)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskvlsucumbCalculado)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskNrVolumes)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskNrFolhas)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskNrPasta)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskcdOrgao)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskcdVara)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskDtDistribuicao)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskdtInclusao)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskCdArea)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskCdTipoAcao)
        Me.tabProcesso_TabPage0.Controls.Add(Me.mskcdAssunto)
        Me.tabProcesso_TabPage0.Controls.Add(Me.picEmailVara)
        Me.tabProcesso_TabPage0.Controls.Add(Me.picSiteHabilitado)
        Me.tabProcesso_TabPage0.Controls.Add(Me.picEmailHabilitado)
        Me.tabProcesso_TabPage0.Controls.Add(Me.cmbInNatureza)
        Me.tabProcesso_TabPage0.Controls.Add(Me.cmbTipoProcedimento)
        Me.tabProcesso_TabPage0.Controls.Add(Me.cmbSituacaoProcesso)
        Me.tabProcesso_TabPage0.Controls.Add(Me.cmbProbabilidadePerda)
        Me.tabProcesso_TabPage0.Controls.Add(Me.cmbTipoPrefixoPasta)
        Me.tabProcesso_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.tabProcesso_TabPage0.Name = "tabProcesso_TabPage0"
        Me.tabProcesso_TabPage0.Size = New System.Drawing.Size(825, 307)
        Me.tabProcesso_TabPage0.TabIndex = 0
        Me.tabProcesso_TabPage0.Text = "Dados Gerais"
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(200, 79)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 44
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(200, 103)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(313, 13)
        Me.lblVara.TabIndex = 45
        '
        'lblSituacaoProcesso
        '
        Me.lblSituacaoProcesso.BackColor = System.Drawing.Color.White
        Me.lblSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoProcesso.Location = New System.Drawing.Point(80, 213)
        Me.lblSituacaoProcesso.Name = "lblSituacaoProcesso"
        Me.lblSituacaoProcesso.Size = New System.Drawing.Size(313, 13)
        Me.lblSituacaoProcesso.TabIndex = 46
        '
        'lblJulgamento
        '
        Me.lblJulgamento.BackColor = System.Drawing.Color.White
        Me.lblJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJulgamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJulgamento.Location = New System.Drawing.Point(80, 193)
        Me.lblJulgamento.Name = "lblJulgamento"
        Me.lblJulgamento.Size = New System.Drawing.Size(313, 13)
        Me.lblJulgamento.TabIndex = 47
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 193)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Julgamento:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInstancia
        '
        Me.lblInstancia.BackColor = System.Drawing.Color.White
        Me.lblInstancia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstancia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInstancia.Location = New System.Drawing.Point(80, 126)
        Me.lblInstancia.Name = "lblInstancia"
        Me.lblInstancia.Size = New System.Drawing.Size(313, 13)
        Me.lblInstancia.TabIndex = 49
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(42, 126)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 13)
        Me.Label19.TabIndex = 50
        Me.Label19.Text = "Nível:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(26, 146)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 51
        Me.Label22.Text = "Natureza:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(4, 169)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(75, 13)
        Me.Label23.TabIndex = 52
        Me.Label23.Text = "Procedimento:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(27, 213)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 53
        Me.Label24.Text = "Situação:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(44, 233)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(33, 13)
        Me.Label32.TabIndex = 54
        Me.Label32.Text = "Fase:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFase
        '
        Me.lblFase.BackColor = System.Drawing.Color.White
        Me.lblFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFase.Location = New System.Drawing.Point(80, 233)
        Me.lblFase.Name = "lblFase"
        Me.lblFase.Size = New System.Drawing.Size(313, 13)
        Me.lblFase.TabIndex = 55
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(603, 237)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(89, 13)
        Me.Label33.TabIndex = 56
        Me.Label33.Text = "Valor das Custas:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorCustas
        '
        Me.lblValorCustas.BackColor = System.Drawing.SystemColors.Window
        Me.lblValorCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorCustas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValorCustas.Location = New System.Drawing.Point(694, 238)
        Me.lblValorCustas.Name = "lblValorCustas"
        Me.lblValorCustas.Size = New System.Drawing.Size(82, 13)
        Me.lblValorCustas.TabIndex = 23
        Me.lblValorCustas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(571, 261)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Probabilidade de Perda:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrefixoPasta
        '
        Me.lblPrefixoPasta.AutoSize = True
        Me.lblPrefixoPasta.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrefixoPasta.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.lblPrefixoPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrefixoPasta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrefixoPasta.Location = New System.Drawing.Point(601, 94)
        Me.lblPrefixoPasta.Name = "lblPrefixoPasta"
        Me.lblPrefixoPasta.Size = New System.Drawing.Size(87, 13)
        Me.lblPrefixoPasta.TabIndex = 60
        Me.lblPrefixoPasta.Text = "Prefixo da Pasta:"
        Me.lblPrefixoPasta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'msknrSeqPasta
        '
        Me.msknrSeqPasta.Caption = "Sequencia da Pasta:"
        Me.msknrSeqPasta.ConsiderNullAsZero = False
        Me.msknrSeqPasta.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSeqPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSeqPasta.KeyPreview = True
        Me.msknrSeqPasta.Location = New System.Drawing.Point(584, 113)
        Me.msknrSeqPasta.Mask = "#####0"
        Me.msknrSeqPasta.Name = "msknrSeqPasta"
        Me.msknrSeqPasta.Size = New System.Drawing.Size(197, 20)
        Me.msknrSeqPasta.TabIndex = 17
        '
        'mskvlEstimado
        '
        Me.mskvlEstimado.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlEstimado.Caption = "Valor Estimado (há a probabilidade de estimativa confiável do valor):"
        Me.mskvlEstimado.ConsiderNullAsZero = False
        Me.mskvlEstimado.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlEstimado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlEstimado.KeyPreview = True
        Me.mskvlEstimado.Location = New System.Drawing.Point(360, 282)
        Me.mskvlEstimado.Mask = "########0,00"
        Me.mskvlEstimado.Name = "mskvlEstimado"
        Me.mskvlEstimado.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskvlEstimado.Size = New System.Drawing.Size(419, 20)
        Me.mskvlEstimado.TabIndex = 25
        Me.mskvlEstimado.ThousandDelimiter = True
        '
        'mskvlPedidoCausa
        '
        Me.mskvlPedidoCausa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlPedidoCausa.Caption = "Valor Pedido na Causa:"
        Me.mskvlPedidoCausa.ConsiderNullAsZero = False
        Me.mskvlPedidoCausa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlPedidoCausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlPedidoCausa.KeyPreview = True
        Me.mskvlPedidoCausa.Location = New System.Drawing.Point(572, 173)
        Me.mskvlPedidoCausa.Mask = "########0,00"
        Me.mskvlPedidoCausa.Name = "mskvlPedidoCausa"
        Me.mskvlPedidoCausa.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskvlPedidoCausa.Size = New System.Drawing.Size(207, 20)
        Me.mskvlPedidoCausa.TabIndex = 20
        Me.mskvlPedidoCausa.ThousandDelimiter = True
        '
        'mskvlCausa
        '
        Me.mskvlCausa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlCausa.Caption = "Valor da Causa:"
        Me.mskvlCausa.ConsiderNullAsZero = False
        Me.mskvlCausa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCausa.KeyPreview = True
        Me.mskvlCausa.Location = New System.Drawing.Point(608, 153)
        Me.mskvlCausa.Mask = "########0,00"
        Me.mskvlCausa.Name = "mskvlCausa"
        Me.mskvlCausa.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskvlCausa.Size = New System.Drawing.Size(171, 20)
        Me.mskvlCausa.TabIndex = 19
        Me.mskvlCausa.ThousandDelimiter = True
        '
        'mskvlSucumbRecebido
        '
        Me.mskvlSucumbRecebido.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlSucumbRecebido.Caption = "Valor da Sucumbência Recebido:"
        Me.mskvlSucumbRecebido.ConsiderNullAsZero = False
        Me.mskvlSucumbRecebido.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlSucumbRecebido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlSucumbRecebido.KeyPreview = True
        Me.mskvlSucumbRecebido.Location = New System.Drawing.Point(524, 213)
        Me.mskvlSucumbRecebido.Mask = "########0,00"
        Me.mskvlSucumbRecebido.Name = "mskvlSucumbRecebido"
        Me.mskvlSucumbRecebido.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskvlSucumbRecebido.Size = New System.Drawing.Size(255, 20)
        Me.mskvlSucumbRecebido.TabIndex = 22
        Me.mskvlSucumbRecebido.ThousandDelimiter = True
        '
        'mskvlsucumbCalculado
        '
        Me.mskvlsucumbCalculado.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskvlsucumbCalculado.Caption = "Valor da Sucumbência Calculado:"
        Me.mskvlsucumbCalculado.ConsiderNullAsZero = False
        Me.mskvlsucumbCalculado.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlsucumbCalculado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlsucumbCalculado.KeyPreview = True
        Me.mskvlsucumbCalculado.Location = New System.Drawing.Point(524, 193)
        Me.mskvlsucumbCalculado.Mask = "########0,00"
        Me.mskvlsucumbCalculado.Name = "mskvlsucumbCalculado"
        Me.mskvlsucumbCalculado.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskvlsucumbCalculado.Size = New System.Drawing.Size(255, 20)
        Me.mskvlsucumbCalculado.TabIndex = 21
        Me.mskvlsucumbCalculado.ThousandDelimiter = True
        '
        'mskNrVolumes
        '
        Me.mskNrVolumes.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrVolumes.Caption = "Volumes:"
        Me.mskNrVolumes.ConsiderNullAsZero = False
        Me.mskNrVolumes.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrVolumes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrVolumes.KeyPreview = True
        Me.mskNrVolumes.Location = New System.Drawing.Point(640, 70)
        Me.mskNrVolumes.Mask = "####"
        Me.mskNrVolumes.Name = "mskNrVolumes"
        Me.mskNrVolumes.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskNrVolumes.Size = New System.Drawing.Size(89, 20)
        Me.mskNrVolumes.TabIndex = 15
        '
        'mskNrFolhas
        '
        Me.mskNrFolhas.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrFolhas.Caption = "Folhas:"
        Me.mskNrFolhas.ConsiderNullAsZero = False
        Me.mskNrFolhas.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrFolhas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrFolhas.KeyPreview = True
        Me.mskNrFolhas.Location = New System.Drawing.Point(648, 50)
        Me.mskNrFolhas.Mask = "#######"
        Me.mskNrFolhas.Name = "mskNrFolhas"
        Me.mskNrFolhas.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskNrFolhas.Size = New System.Drawing.Size(101, 20)
        Me.mskNrFolhas.TabIndex = 14
        '
        'mskNrPasta
        '
        Me.mskNrPasta.Caption = "Pasta:"
        Me.mskNrPasta.ConsiderNullAsZero = False
        Me.mskNrPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrPasta.KeyPreview = True
        Me.mskNrPasta.Location = New System.Drawing.Point(652, 133)
        Me.mskNrPasta.MaxLength = 20
        Me.mskNrPasta.Name = "mskNrPasta"
        Me.mskNrPasta.Size = New System.Drawing.Size(169, 20)
        Me.mskNrPasta.TabIndex = 18
        Me.mskNrPasta.Text = "99999999999999999998"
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
        Me.mskcdOrgao.Location = New System.Drawing.Point(40, 78)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 7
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
        Me.mskcdVara.Location = New System.Drawing.Point(44, 101)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskcdVara.Size = New System.Drawing.Size(105, 20)
        Me.mskcdVara.TabIndex = 8
        '
        'mskDtDistribuicao
        '
        Me.mskDtDistribuicao.Caption = "Data da Distribuição:"
        Me.mskDtDistribuicao.ConsiderNullAsZero = False
        Me.mskDtDistribuicao.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtDistribuicao.KeyPreview = True
        Me.mskDtDistribuicao.Location = New System.Drawing.Point(584, 30)
        Me.mskDtDistribuicao.Mask = "DD/MM/YYYY"
        Me.mskDtDistribuicao.Name = "mskDtDistribuicao"
        Me.mskDtDistribuicao.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskDtDistribuicao.Size = New System.Drawing.Size(176, 20)
        Me.mskDtDistribuicao.TabIndex = 13
        '
        'mskdtInclusao
        '
        Me.mskdtInclusao.Caption = "Data de Inclusão:"
        Me.mskdtInclusao.ConsiderNullAsZero = False
        Me.mskdtInclusao.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtInclusao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInclusao.KeyPreview = True
        Me.mskdtInclusao.Location = New System.Drawing.Point(600, 10)
        Me.mskdtInclusao.Mask = "DD/MM/YYYY"
        Me.mskdtInclusao.Name = "mskdtInclusao"
        Me.mskdtInclusao.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskdtInclusao.Size = New System.Drawing.Size(160, 20)
        Me.mskdtInclusao.TabIndex = 12
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.DescriptionLength = 40
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(44, 10)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskCdArea.Size = New System.Drawing.Size(533, 20)
        Me.mskCdArea.TabIndex = 4
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.DescriptionLength = 40
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.KeyPreview = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(4, 32)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(573, 20)
        Me.mskCdTipoAcao.TabIndex = 5
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.DescriptionLength = 40
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(28, 55)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskcdAssunto.Size = New System.Drawing.Size(549, 20)
        Me.mskcdAssunto.TabIndex = 6
        '
        'picEmailVara
        '
        Me.picEmailVara.BackColor = System.Drawing.SystemColors.Info
        Me.picEmailVara.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorderStyle
        Me.picEmailVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailVara.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailVara.Location = New System.Drawing.Point(160, 101)
        Me.picEmailVara.Name = "picEmailVara"
        Me.picEmailVara.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.picEmailVara.Size = New System.Drawing.Size(22, 16)
        Me.picEmailVara.TabIndex = 41
        Me.picEmailVara.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailVara, "Prepara E-mail")
        '
        'picSiteHabilitado
        '
        Me.picSiteHabilitado.BackColor = System.Drawing.SystemColors.Info
        Me.picSiteHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorderStyle
        Me.picSiteHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSiteHabilitado.ForeColor = System.Drawing.SystemColors.Control
        Me.picSiteHabilitado.Location = New System.Drawing.Point(163, 78)
        Me.picSiteHabilitado.Name = "picSiteHabilitado"
        Me.picSiteHabilitado.Size = New System.Drawing.Size(31, 17)
        Me.picSiteHabilitado.TabIndex = 42
        Me.picSiteHabilitado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picSiteHabilitado, "Consulta Página")
        '
        'picEmailHabilitado
        '
        Me.picEmailHabilitado.BackColor = System.Drawing.SystemColors.Info
        Me.picEmailHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorderStyle
        Me.picEmailHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado.Location = New System.Drawing.Point(136, 78)
        Me.picEmailHabilitado.Name = "picEmailHabilitado"
        Me.picEmailHabilitado.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.picEmailHabilitado.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado.TabIndex = 43
        Me.picEmailHabilitado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado, "Prepara E-mail")
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(80, 143)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(121, 21)
        Me.cmbInNatureza.TabIndex = 9
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(80, 167)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoProcedimento.TabIndex = 10
        '
        'cmbSituacaoProcesso
        '
        Me.cmbSituacaoProcesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoProcesso.Location = New System.Drawing.Point(80, 209)
        Me.cmbSituacaoProcesso.Locked6 = True
        Me.cmbSituacaoProcesso.Name = "cmbSituacaoProcesso"
        Me.cmbSituacaoProcesso.Size = New System.Drawing.Size(121, 21)
        Me.cmbSituacaoProcesso.TabIndex = 11
        '
        'cmbProbabilidadePerda
        '
        Me.cmbProbabilidadePerda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProbabilidadePerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProbabilidadePerda.Location = New System.Drawing.Point(692, 258)
        Me.cmbProbabilidadePerda.Locked6 = True
        Me.cmbProbabilidadePerda.Name = "cmbProbabilidadePerda"
        Me.cmbProbabilidadePerda.Size = New System.Drawing.Size(121, 21)
        Me.cmbProbabilidadePerda.TabIndex = 24
        '
        'cmbTipoPrefixoPasta
        '
        Me.cmbTipoPrefixoPasta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoPrefixoPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoPrefixoPasta.Location = New System.Drawing.Point(692, 91)
        Me.cmbTipoPrefixoPasta.Locked6 = True
        Me.cmbTipoPrefixoPasta.Name = "cmbTipoPrefixoPasta"
        Me.cmbTipoPrefixoPasta.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoPrefixoPasta.TabIndex = 16
        '
        'tabProcesso_TabPage2
        '
        Me.tabProcesso_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabProcesso_TabPage2.Controls.Add(Me.trgCertidao)
        Me.tabProcesso_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabProcesso_TabPage2.Name = "tabProcesso_TabPage2"
        Me.tabProcesso_TabPage2.Size = New System.Drawing.Size(825, 307)
        Me.tabProcesso_TabPage2.TabIndex = 2
        Me.tabProcesso_TabPage2.Text = "Certidões"
        '
        'trgCertidao
        '
        Me.trgCertidao.AutoRedraw = True
        Me.trgCertidao.Editable = True
        Me.trgCertidao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCertidao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgCertidao.InsertEmptyRowOnEnter = True
        Me.trgCertidao.KeyPreview = True
        SuGridColumn442.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn442.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn442.Editable = True
        SuGridColumn442.Header = "Ano"
        SuGridColumn442.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn442.Length = 0
        SuGridColumn442.Mask = "####"
        SuGridColumn442.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn442.VListStyle = 0
        SuGridColumn442.Width = 6
        SuGridColumn442.ZeroIsValid = False
        SuGridColumn443.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn443.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn443.Editable = True
        SuGridColumn443.Header = "Núm. da Certidão"
        SuGridColumn443.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn443.HelpButton = True
        SuGridColumn443.LeaveIfEmpty = True
        SuGridColumn443.LeaveIfZero = True
        SuGridColumn443.Length = 0
        SuGridColumn443.Mask = "#######"
        SuGridColumn443.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn443.VListStyle = 0
        SuGridColumn443.Width = 16
        SuGridColumn443.ZeroIsValid = False
        SuGridColumn444.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn444.Header = "Data de Emissão"
        SuGridColumn444.Mask = "DD/MM/YYYY"
        SuGridColumn444.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn444.VListStyle = 0
        SuGridColumn444.ZeroIsValid = False
        SuGridColumn445.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn445.Header = "Nome da Pessoa"
        SuGridColumn445.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn445.Length = 30
        SuGridColumn445.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn445.ToolTipType = PrilaLio.SUGridToolTipType.TEXT
        SuGridColumn445.VListStyle = 0
        SuGridColumn445.Width = 30
        SuGridColumn445.ZeroIsValid = False
        SuGridColumn446.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn446.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn446.Header = "Valor Original"
        SuGridColumn446.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn446.Length = 0
        SuGridColumn446.Mask = "###,###,##0.00"
        SuGridColumn446.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn446.VListStyle = 0
        SuGridColumn446.Width = 14
        SuGridColumn446.ZeroIsValid = False
        SuGridColumn447.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn447.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn447.Header = "Juros"
        SuGridColumn447.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn447.Length = 0
        SuGridColumn447.Mask = "###,###,##0.00"
        SuGridColumn447.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn447.VListStyle = 0
        SuGridColumn447.Width = 14
        SuGridColumn447.ZeroIsValid = False
        SuGridColumn448.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn448.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn448.Header = "Valor da Multa"
        SuGridColumn448.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn448.Length = 0
        SuGridColumn448.Mask = "###,###,##0.00"
        SuGridColumn448.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn448.VListStyle = 0
        SuGridColumn448.Width = 14
        SuGridColumn448.ZeroIsValid = False
        SuGridColumn449.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn449.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn449.Header = "Valor de Correção"
        SuGridColumn449.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn449.Length = 0
        SuGridColumn449.Mask = "###,###,##0.00"
        SuGridColumn449.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn449.VListStyle = 0
        SuGridColumn449.Width = 17
        SuGridColumn449.ZeroIsValid = False
        SuGridColumn450.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn450.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn450.Header = "Valor Corrigido"
        SuGridColumn450.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn450.Length = 0
        SuGridColumn450.Mask = "###,###,##0.00"
        SuGridColumn450.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn450.VListStyle = 0
        SuGridColumn450.ZeroIsValid = False
        SuGridLayout42.Columns.Add(SuGridColumn442)
        SuGridLayout42.Columns.Add(SuGridColumn443)
        SuGridLayout42.Columns.Add(SuGridColumn444)
        SuGridLayout42.Columns.Add(SuGridColumn445)
        SuGridLayout42.Columns.Add(SuGridColumn446)
        SuGridLayout42.Columns.Add(SuGridColumn447)
        SuGridLayout42.Columns.Add(SuGridColumn448)
        SuGridLayout42.Columns.Add(SuGridColumn449)
        SuGridLayout42.Columns.Add(SuGridColumn450)
        Me.trgCertidao.Layouts.Add(SuGridLayout42)
        Me.trgCertidao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgCertidao.Location = New System.Drawing.Point(8, 17)
        Me.trgCertidao.Name = "trgCertidao"
        Me.trgCertidao.RemoveEmptyRowOnExit = True
        Me.trgCertidao.Size = New System.Drawing.Size(805, 268)
        Me.trgCertidao.TabIndex = 28
        '
        'tabProcesso_TabPage1
        '
        Me.tabProcesso_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabProcesso_TabPage1.Controls.Add(Me.trgPessoaOutras)
        Me.tabProcesso_TabPage1.Controls.Add(Me.trgPessoaClientes)
        Me.tabProcesso_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabProcesso_TabPage1.Name = "tabProcesso_TabPage1"
        Me.tabProcesso_TabPage1.Size = New System.Drawing.Size(825, 307)
        Me.tabProcesso_TabPage1.TabIndex = 1
        Me.tabProcesso_TabPage1.Text = "Pessoas"
        '
        'trgPessoaOutras
        '
        Me.trgPessoaOutras.AutoRedraw = True
        Me.trgPessoaOutras.Editable = True
        Me.trgPessoaOutras.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPessoaOutras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPessoaOutras.Header = "Outras Pessoas"
        Me.trgPessoaOutras.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgPessoaOutras.InsertEmptyRowOnEnter = True
        Me.trgPessoaOutras.KeyPreview = True
        SuGridColumn451.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn451.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn451.Editable = True
        SuGridColumn451.Header = "Código"
        SuGridColumn451.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn451.HelpButton = True
        SuGridColumn451.LeaveIfEmpty = True
        SuGridColumn451.LeaveIfZero = True
        SuGridColumn451.Length = 0
        SuGridColumn451.Mask = "##############"
        SuGridColumn451.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn451.VListStyle = 0
        SuGridColumn451.Width = 11
        SuGridColumn451.ZeroIsValid = False
        SuGridColumn452.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn452.Header = "Nome da Pessoa"
        SuGridColumn452.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn452.Length = 30
        SuGridColumn452.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn452.ToolTipType = PrilaLio.SUGridToolTipType.TEXT
        SuGridColumn452.VListStyle = 0
        SuGridColumn452.Width = 30
        SuGridColumn452.ZeroIsValid = False
        SuGridColumn453.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn453.Editable = True
        SuGridColumn453.Header = "Tipo de Pessoa"
        SuGridColumn453.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn453.Length = 22
        SuGridColumn453.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn453.VListStyle = 0
        SuGridColumn453.Width = 23
        SuGridColumn453.ZeroIsValid = False
        SuGridColumn454.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn454.Editable = True
        SuGridColumn454.Header = "Principal"
        SuGridColumn454.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn454.Length = 1
        SuGridColumn454.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem62.Data = "Sim"
        SuGridVListItem62.Text = ""
        SuGridVListItem63.Data = "Não"
        SuGridVListItem63.Text = ""
        SuGridColumn454.VList.Add(SuGridVListItem62)
        SuGridColumn454.VList.Add(SuGridVListItem63)
        SuGridColumn454.VListDefault = 1
        SuGridColumn454.VListStyle = 1
        SuGridColumn454.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn454.Width = 9
        SuGridColumn454.ZeroIsValid = False
        SuGridColumn455.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn455.Header = "CPF/CNPJ"
        SuGridColumn455.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn455.Length = 15
        SuGridColumn455.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn455.VListStyle = 0
        SuGridColumn455.ZeroIsValid = False
        SuGridColumn456.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn456.Header = "Data de Nascimento/Abertura"
        SuGridColumn456.Mask = "DD/MM/YYYY"
        SuGridColumn456.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn456.VListStyle = 0
        SuGridColumn456.Width = 27
        SuGridColumn456.ZeroIsValid = False
        SuGridColumn457.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn457.Header = "E-mail"
        SuGridColumn457.Length = 0
        SuGridColumn457.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem64.Data = "0"
        SuGridVListItem64.Picture = CType(resources.GetObject("SuGridVListItem3.Picture"), System.Drawing.Image)
        SuGridVListItem64.Text = ""
        SuGridVListItem65.Data = "1"
        SuGridVListItem65.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"), System.Drawing.Image)
        SuGridVListItem65.Text = ""
        SuGridColumn457.VList.Add(SuGridVListItem64)
        SuGridColumn457.VList.Add(SuGridVListItem65)
        SuGridColumn457.VListDefault = 1
        SuGridColumn457.VListStyle = 16
        SuGridColumn457.VListTranslate = True
        SuGridColumn457.Width = 5
        SuGridColumn457.ZeroIsValid = False
        SuGridLayout43.Columns.Add(SuGridColumn451)
        SuGridLayout43.Columns.Add(SuGridColumn452)
        SuGridLayout43.Columns.Add(SuGridColumn453)
        SuGridLayout43.Columns.Add(SuGridColumn454)
        SuGridLayout43.Columns.Add(SuGridColumn455)
        SuGridLayout43.Columns.Add(SuGridColumn456)
        SuGridLayout43.Columns.Add(SuGridColumn457)
        Me.trgPessoaOutras.Layouts.Add(SuGridLayout43)
        Me.trgPessoaOutras.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgPessoaOutras.Location = New System.Drawing.Point(16, 143)
        Me.trgPessoaOutras.Name = "trgPessoaOutras"
        Me.trgPessoaOutras.RemoveEmptyRowOnExit = True
        Me.trgPessoaOutras.Size = New System.Drawing.Size(787, 157)
        Me.trgPessoaOutras.TabIndex = 27
        '
        'trgPessoaClientes
        '
        Me.trgPessoaClientes.AutoRedraw = True
        Me.trgPessoaClientes.Editable = True
        Me.trgPessoaClientes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPessoaClientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPessoaClientes.Header = "Clientes"
        Me.trgPessoaClientes.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgPessoaClientes.InsertEmptyRowOnEnter = True
        Me.trgPessoaClientes.KeyPreview = True
        SuGridColumn458.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn458.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn458.Editable = True
        SuGridColumn458.Header = "Código"
        SuGridColumn458.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn458.HelpButton = True
        SuGridColumn458.LeaveIfEmpty = True
        SuGridColumn458.LeaveIfZero = True
        SuGridColumn458.Length = 0
        SuGridColumn458.Mask = "##############"
        SuGridColumn458.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn458.VListStyle = 0
        SuGridColumn458.Width = 11
        SuGridColumn458.ZeroIsValid = False
        SuGridColumn459.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn459.Header = "Nome da Pessoa"
        SuGridColumn459.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn459.Length = 30
        SuGridColumn459.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn459.ToolTipType = PrilaLio.SUGridToolTipType.TEXT
        SuGridColumn459.VListStyle = 0
        SuGridColumn459.Width = 30
        SuGridColumn459.ZeroIsValid = False
        SuGridColumn460.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn460.Editable = True
        SuGridColumn460.Header = "Tipo de Pessoa"
        SuGridColumn460.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn460.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn460.VListStyle = 0
        SuGridColumn460.Width = 23
        SuGridColumn460.ZeroIsValid = False
        SuGridColumn461.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn461.Editable = True
        SuGridColumn461.Header = "Principal"
        SuGridColumn461.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn461.Length = 1
        SuGridColumn461.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem66.Data = "Sim"
        SuGridVListItem66.Text = ""
        SuGridVListItem67.Data = "Não"
        SuGridVListItem67.Text = ""
        SuGridColumn461.VList.Add(SuGridVListItem66)
        SuGridColumn461.VList.Add(SuGridVListItem67)
        SuGridColumn461.VListDefault = 1
        SuGridColumn461.VListStyle = 1
        SuGridColumn461.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn461.Width = 9
        SuGridColumn461.ZeroIsValid = False
        SuGridColumn462.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn462.Header = "CPF/CNPJ"
        SuGridColumn462.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn462.Length = 15
        SuGridColumn462.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn462.VListStyle = 0
        SuGridColumn462.ZeroIsValid = False
        SuGridColumn463.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn463.Header = "Data de Nascimento/Abertura"
        SuGridColumn463.Mask = "DD/MM/YYYY"
        SuGridColumn463.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn463.VListStyle = 0
        SuGridColumn463.Width = 27
        SuGridColumn463.ZeroIsValid = False
        SuGridColumn464.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn464.Header = "E-mail"
        SuGridColumn464.Length = 0
        SuGridColumn464.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem68.Data = "0"
        SuGridVListItem68.Picture = CType(resources.GetObject("SuGridVListItem7.Picture"), System.Drawing.Image)
        SuGridVListItem68.Text = ""
        SuGridVListItem69.Data = "1"
        SuGridVListItem69.Picture = CType(resources.GetObject("SuGridVListItem8.Picture"), System.Drawing.Image)
        SuGridVListItem69.Text = ""
        SuGridColumn464.VList.Add(SuGridVListItem68)
        SuGridColumn464.VList.Add(SuGridVListItem69)
        SuGridColumn464.VListStyle = 16
        SuGridColumn464.VListTranslate = True
        SuGridColumn464.Width = 6
        SuGridColumn464.ZeroIsValid = False
        SuGridLayout44.Columns.Add(SuGridColumn458)
        SuGridLayout44.Columns.Add(SuGridColumn459)
        SuGridLayout44.Columns.Add(SuGridColumn460)
        SuGridLayout44.Columns.Add(SuGridColumn461)
        SuGridLayout44.Columns.Add(SuGridColumn462)
        SuGridLayout44.Columns.Add(SuGridColumn463)
        SuGridLayout44.Columns.Add(SuGridColumn464)
        Me.trgPessoaClientes.Layouts.Add(SuGridLayout44)
        Me.trgPessoaClientes.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgPessoaClientes.Location = New System.Drawing.Point(16, 3)
        Me.trgPessoaClientes.Name = "trgPessoaClientes"
        Me.trgPessoaClientes.RemoveEmptyRowOnExit = True
        Me.trgPessoaClientes.Size = New System.Drawing.Size(787, 139)
        Me.trgPessoaClientes.TabIndex = 26
        '
        'tabProcesso_TabPage3
        '
        Me.tabProcesso_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.tabProcesso_TabPage3.Controls.Add(Me.Label7)
        Me.tabProcesso_TabPage3.Controls.Add(Me.mskdsObservacao)
        Me.tabProcesso_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabProcesso_TabPage3.Name = "tabProcesso_TabPage3"
        Me.tabProcesso_TabPage3.Size = New System.Drawing.Size(825, 307)
        Me.tabProcesso_TabPage3.TabIndex = 3
        Me.tabProcesso_TabPage3.Text = "Observações"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(151, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Observações do Processo:"
        '
        'mskdsObservacao
        '
        Me.mskdsObservacao.ConsiderNullAsZero = False
        Me.mskdsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsObservacao.KeyPreview = True
        Me.mskdsObservacao.Location = New System.Drawing.Point(16, 25)
        Me.mskdsObservacao.MaxLength = 4000
        Me.mskdsObservacao.MultiLine = True
        Me.mskdsObservacao.Name = "mskdsObservacao"
        Me.mskdsObservacao.Size = New System.Drawing.Size(789, 269)
        Me.mskdsObservacao.TabIndex = 29
        '
        'tabProcesso_TabPage4
        '
        Me.tabProcesso_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.tabProcesso_TabPage4.Controls.Add(Me.lblTJEPrioridade)
        Me.tabProcesso_TabPage4.Controls.Add(Me.trgTJERepresProcesso)
        Me.tabProcesso_TabPage4.Controls.Add(Me.trgTJEParteProcesso)
        Me.tabProcesso_TabPage4.Controls.Add(Me.mskTJENivelSigilo)
        Me.tabProcesso_TabPage4.Controls.Add(Me.cmbTJEPrioridade)
        Me.tabProcesso_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabProcesso_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.tabProcesso_TabPage4.Name = "tabProcesso_TabPage4"
        Me.tabProcesso_TabPage4.Size = New System.Drawing.Size(825, 307)
        Me.tabProcesso_TabPage4.TabIndex = 4
        Me.tabProcesso_TabPage4.Text = "Integração TJE"
        '
        'lblTJEPrioridade
        '
        Me.lblTJEPrioridade.AutoSize = True
        Me.lblTJEPrioridade.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJEPrioridade.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.lblTJEPrioridade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJEPrioridade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJEPrioridade.Location = New System.Drawing.Point(50, 21)
        Me.lblTJEPrioridade.Name = "lblTJEPrioridade"
        Me.lblTJEPrioridade.Size = New System.Drawing.Size(57, 13)
        Me.lblTJEPrioridade.TabIndex = 57
        Me.lblTJEPrioridade.Text = "Prioridade:"
        Me.lblTJEPrioridade.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgTJERepresProcesso
        '
        Me.trgTJERepresProcesso.AutoRedraw = True
        Me.trgTJERepresProcesso.Editable = True
        Me.trgTJERepresProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgTJERepresProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgTJERepresProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgTJERepresProcesso.KeyPreview = True
        SuGridColumn465.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn465.Header = "Representante Processual"
        SuGridColumn465.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn465.Length = 30
        SuGridColumn465.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn465.ToolTipType = PrilaLio.SUGridToolTipType.TEXT
        SuGridColumn465.VListStyle = 0
        SuGridColumn465.Width = 80
        SuGridColumn465.ZeroIsValid = False
        SuGridColumn466.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn466.Header = "Tipo"
        SuGridColumn466.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn466.Mask = "&&&&&"
        SuGridColumn466.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn466.VListStyle = 0
        SuGridColumn466.Width = 20
        SuGridColumn466.ZeroIsValid = False
        SuGridColumn467.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn467.Editable = True
        SuGridColumn467.Header = "Preferencial para Intimações"
        SuGridColumn467.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn467.Length = 1
        SuGridColumn467.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem70.Data = "Não"
        SuGridVListItem70.Text = ""
        SuGridVListItem71.Data = "Sim"
        SuGridVListItem71.Text = ""
        SuGridColumn467.VList.Add(SuGridVListItem70)
        SuGridColumn467.VList.Add(SuGridVListItem71)
        SuGridColumn467.VListStyle = 1
        SuGridColumn467.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn467.Width = 20
        SuGridColumn467.ZeroIsValid = False
        SuGridLayout45.Columns.Add(SuGridColumn465)
        SuGridLayout45.Columns.Add(SuGridColumn466)
        SuGridLayout45.Columns.Add(SuGridColumn467)
        Me.trgTJERepresProcesso.Layouts.Add(SuGridLayout45)
        Me.trgTJERepresProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgTJERepresProcesso.Location = New System.Drawing.Point(16, 186)
        Me.trgTJERepresProcesso.Name = "trgTJERepresProcesso"
        Me.trgTJERepresProcesso.Size = New System.Drawing.Size(797, 106)
        Me.trgTJERepresProcesso.TabIndex = 33
        '
        'trgTJEParteProcesso
        '
        Me.trgTJEParteProcesso.AutoRedraw = True
        Me.trgTJEParteProcesso.Editable = True
        Me.trgTJEParteProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgTJEParteProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgTJEParteProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgTJEParteProcesso.KeyPreview = True
        SuGridColumn468.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn468.Header = "Parte"
        SuGridColumn468.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn468.Length = 30
        SuGridColumn468.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn468.ToolTipType = PrilaLio.SUGridToolTipType.TEXT
        SuGridColumn468.VListStyle = 0
        SuGridColumn468.Width = 45
        SuGridColumn468.ZeroIsValid = False
        SuGridColumn469.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn469.Header = "Tipo"
        SuGridColumn469.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn469.Mask = "&&&&&"
        SuGridColumn469.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn469.VListStyle = 0
        SuGridColumn469.Width = 20
        SuGridColumn469.ZeroIsValid = False
        SuGridColumn470.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn470.Editable = True
        SuGridColumn470.Header = "Assistência Judiciária"
        SuGridColumn470.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn470.Length = 1
        SuGridColumn470.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem72.Data = "Não"
        SuGridVListItem72.Text = ""
        SuGridVListItem73.Data = "Sim"
        SuGridVListItem73.Text = ""
        SuGridColumn470.VList.Add(SuGridVListItem72)
        SuGridColumn470.VList.Add(SuGridVListItem73)
        SuGridColumn470.VListStyle = 1
        SuGridColumn470.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn470.Width = 20
        SuGridColumn470.ZeroIsValid = False
        SuGridColumn471.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn471.Editable = True
        SuGridColumn471.Header = "Intimação Pendente"
        SuGridColumn471.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn471.Length = 1
        SuGridColumn471.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem74.Data = "Não"
        SuGridVListItem74.Text = ""
        SuGridVListItem75.Data = "Sim"
        SuGridVListItem75.Text = ""
        SuGridColumn471.VList.Add(SuGridVListItem74)
        SuGridColumn471.VList.Add(SuGridVListItem75)
        SuGridColumn471.VListStyle = 1
        SuGridColumn471.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn471.Width = 20
        SuGridColumn471.ZeroIsValid = False
        SuGridColumn472.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn472.Editable = True
        SuGridColumn472.Header = "Relação com a Parte"
        SuGridColumn472.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn472.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem76.Data = " "
        SuGridVListItem76.Text = ""
        SuGridVListItem77.Data = "Autor"
        SuGridVListItem77.Text = ""
        SuGridVListItem78.Data = "Réu"
        SuGridVListItem78.Text = ""
        SuGridVListItem79.Data = "Apelante"
        SuGridVListItem79.Text = ""
        SuGridVListItem80.Data = "Apelado"
        SuGridVListItem80.Text = ""
        SuGridColumn472.VList.Add(SuGridVListItem76)
        SuGridColumn472.VList.Add(SuGridVListItem77)
        SuGridColumn472.VList.Add(SuGridVListItem78)
        SuGridColumn472.VList.Add(SuGridVListItem79)
        SuGridColumn472.VList.Add(SuGridVListItem80)
        SuGridColumn472.VListStyle = 1
        SuGridColumn472.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn472.Width = 20
        SuGridColumn472.ZeroIsValid = False
        SuGridLayout46.Columns.Add(SuGridColumn468)
        SuGridLayout46.Columns.Add(SuGridColumn469)
        SuGridLayout46.Columns.Add(SuGridColumn470)
        SuGridLayout46.Columns.Add(SuGridColumn471)
        SuGridLayout46.Columns.Add(SuGridColumn472)
        Me.trgTJEParteProcesso.Layouts.Add(SuGridLayout46)
        Me.trgTJEParteProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgTJEParteProcesso.Location = New System.Drawing.Point(16, 50)
        Me.trgTJEParteProcesso.Name = "trgTJEParteProcesso"
        Me.trgTJEParteProcesso.Size = New System.Drawing.Size(797, 124)
        Me.trgTJEParteProcesso.TabIndex = 32
        '
        'mskTJENivelSigilo
        '
        Me.mskTJENivelSigilo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTJENivelSigilo.Caption = "Nível de Sigilo:"
        Me.mskTJENivelSigilo.ConsiderNullAsZero = False
        Me.mskTJENivelSigilo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJENivelSigilo.DescriptionLength = 30
        Me.mskTJENivelSigilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJENivelSigilo.HelpButton = True
        Me.mskTJENivelSigilo.KeyPreview = True
        Me.mskTJENivelSigilo.Location = New System.Drawing.Point(300, 18)
        Me.mskTJENivelSigilo.Mask = "#####"
        Me.mskTJENivelSigilo.Name = "mskTJENivelSigilo"
        Me.mskTJENivelSigilo.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskTJENivelSigilo.Size = New System.Drawing.Size(485, 20)
        Me.mskTJENivelSigilo.TabIndex = 31
        '
        'cmbTJEPrioridade
        '
        Me.cmbTJEPrioridade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJEPrioridade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJEPrioridade.Location = New System.Drawing.Point(110, 18)
        Me.cmbTJEPrioridade.Locked6 = True
        Me.cmbTJEPrioridade.Name = "cmbTJEPrioridade"
        Me.cmbTJEPrioridade.Size = New System.Drawing.Size(133, 21)
        Me.cmbTJEPrioridade.TabIndex = 30
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton240.AccessKey = "G"
        SuButtonBarButton240.[Default] = True
        SuButtonBarButton240.Enabled = False
        SuButtonBarButton240.Text = "Grava"
        SuButtonBarButton241.AccessKey = "E"
        SuButtonBarButton241.CausesValidation = False
        SuButtonBarButton241.[Default] = True
        SuButtonBarButton241.Enabled = False
        SuButtonBarButton241.Text = "Exclui"
        SuButtonBarButton242.AccessKey = "L"
        SuButtonBarButton242.CausesValidation = False
        SuButtonBarButton242.[Default] = True
        SuButtonBarButton242.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton240)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton241)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton242)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(839, 39)
        Me.sbbButtonBar.TabIndex = 34
        '
        'picDocAnexado
        '
        Me.picDocAnexado.BackColor = System.Drawing.SystemColors.Control
        Me.picDocAnexado.BackgroundImage = CType(resources.GetObject("picDocAnexado.BackgroundImage"), System.Drawing.Image)
        Me.picDocAnexado.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorderStyle
        Me.picDocAnexado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picDocAnexado.ForeColor = System.Drawing.SystemColors.Control
        Me.picDocAnexado.Location = New System.Drawing.Point(216, 43)
        Me.picDocAnexado.Name = "picDocAnexado"
        Me.picDocAnexado.Size = New System.Drawing.Size(31, 20)
        Me.picDocAnexado.TabIndex = 37
        Me.picDocAnexado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picDocAnexado, "Documento Anexado")
        '
        'mskNrDistribuicao
        '
        Me.mskNrDistribuicao.Caption = "Número do Processo:"
        Me.mskNrDistribuicao.ConsiderNullAsZero = False
        Me.mskNrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDistribuicao.KeyPreview = True
        Me.mskNrDistribuicao.Location = New System.Drawing.Point(16, 67)
        Me.mskNrDistribuicao.MaxLength = 21
        Me.mskNrDistribuicao.Name = "mskNrDistribuicao"
        Me.mskNrDistribuicao.Size = New System.Drawing.Size(297, 20)
        Me.mskNrDistribuicao.TabIndex = 1
        '
        'mskcdProcesso
        '
        Me.mskcdProcesso.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcesso.Caption = "Código do Processo:"
        Me.mskcdProcesso.ConsiderNullAsZero = False
        Me.mskcdProcesso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcesso.HelpButton = True
        Me.mskcdProcesso.KeyPreview = True
        Me.mskcdProcesso.Location = New System.Drawing.Point(20, 43)
        Me.mskcdProcesso.Mask = "#######"
        Me.mskcdProcesso.Name = "mskcdProcesso"
        Me.mskcdProcesso.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskcdProcesso.Size = New System.Drawing.Size(189, 20)
        Me.mskcdProcesso.TabIndex = 0
        '
        'mskcdprocessoOrigem
        '
        Me.mskcdprocessoOrigem.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdprocessoOrigem.Caption = "Processo de Origem:"
        Me.mskcdprocessoOrigem.ConsiderNullAsZero = False
        Me.mskcdprocessoOrigem.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdprocessoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdprocessoOrigem.HelpButton = True
        Me.mskcdprocessoOrigem.KeyPreview = True
        Me.mskcdprocessoOrigem.Location = New System.Drawing.Point(20, 91)
        Me.mskcdprocessoOrigem.Mask = "#######"
        Me.mskcdprocessoOrigem.Name = "mskcdprocessoOrigem"
        Me.mskcdprocessoOrigem.Scrollbars = PrilaLio.BravoVexScrollbars.BOTH
        Me.mskcdprocessoOrigem.Size = New System.Drawing.Size(189, 20)
        Me.mskcdprocessoOrigem.TabIndex = 2
        '
        'lblUltimaAtualizacao
        '
        Me.lblUltimaAtualizacao.BackColor = System.Drawing.SystemColors.Window
        Me.lblUltimaAtualizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUltimaAtualizacao.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblUltimaAtualizacao.Location = New System.Drawing.Point(640, 92)
        Me.lblUltimaAtualizacao.Name = "lblUltimaAtualizacao"
        Me.lblUltimaAtualizacao.Size = New System.Drawing.Size(94, 13)
        Me.lblUltimaAtualizacao.TabIndex = 61
        Me.lblUltimaAtualizacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(531, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Última Atualização:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInRejeitadoTj
        '
        Me.lblInRejeitadoTj.BackColor = System.Drawing.SystemColors.Window
        Me.lblInRejeitadoTj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInRejeitadoTj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInRejeitadoTj.Location = New System.Drawing.Point(640, 67)
        Me.lblInRejeitadoTj.Name = "lblInRejeitadoTj"
        Me.lblInRejeitadoTj.Size = New System.Drawing.Size(94, 13)
        Me.lblInRejeitadoTj.TabIndex = 39
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(528, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 13)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Situação de Envio:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCdEnvio
        '
        Me.lblCdEnvio.BackColor = System.Drawing.SystemColors.Window
        Me.lblCdEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCdEnvio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCdEnvio.Location = New System.Drawing.Point(640, 43)
        Me.lblCdEnvio.Name = "lblCdEnvio"
        Me.lblCdEnvio.Size = New System.Drawing.Size(94, 13)
        Me.lblCdEnvio.TabIndex = 36
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.BackStyle = VBLibrary.VB6BackStyleConstants.VB6TransparentBackStyle
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(537, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(94, 13)
        Me.Label26.TabIndex = 35
        Me.Label26.Text = "Número do Envio:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmProcesso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(839, 458)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabProcesso)
        Me.Controls.Add(Me.picDocAnexado)
        Me.Controls.Add(Me.mskNrDistribuicao)
        Me.Controls.Add(Me.mskcdProcesso)
        Me.Controls.Add(Me.mskcdprocessoOrigem)
        Me.Controls.Add(Me.lblUltimaAtualizacao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblInRejeitadoTj)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblCdEnvio)
        Me.Controls.Add(Me.Label26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(54, 73)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmProcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Processo"
        CType(Me.imgDocAnexado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcesso.ResumeLayout(False)
        Me.tabProcesso_TabPage0.ResumeLayout(False)
        Me.tabProcesso_TabPage0.PerformLayout()
        CType(Me.msknrSeqPasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlEstimado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlPedidoCausa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCausa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlSucumbRecebido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlsucumbCalculado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrVolumes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrFolhas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrPasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInclusao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcesso_TabPage2.ResumeLayout(False)
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcesso_TabPage1.ResumeLayout(False)
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgPessoaClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcesso_TabPage3.ResumeLayout(False)
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcesso_TabPage4.ResumeLayout(False)
        Me.tabProcesso_TabPage4.PerformLayout()
        CType(Me.trgTJERepresProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgTJEParteProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJENivelSigilo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDocAnexado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdprocessoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
