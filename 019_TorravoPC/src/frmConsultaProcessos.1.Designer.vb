Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' The first part of the designer's code, which Part2 to Part6 continue: it creates every
    ''' control, begins their initialization and suspends their layout, lays out the tab holder
    ''' picTabs, the search-arguments page picArgumentos and the fields of that page the other parts
    ''' do not place, then runs Part2 to Part6 (Part6 ends the initialization and resumes the layout).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProcessos))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2_002 = New PrilaLio.SULabel()
        Me.picDadosGerais = New PrilaLio.SUPictureBox()
        Me.Label6_003 = New PrilaLio.SULabel()
        Me.Label6_002 = New PrilaLio.SULabel()
        Me.Label6_001 = New PrilaLio.SULabel()
        Me.Label26_000 = New PrilaLio.SULabel()
        Me.picObservacoes = New PrilaLio.SUPictureBox()
        Me.mskNrCadastro = New PrilaLio.BravoVex()
        Me.mskcdTipoCadastro = New PrilaLio.BravoVex()
        Me.cmdSequenciaPosterior = New PrilaLio.SUCommandButton()
        Me.Label52 = New PrilaLio.SULabel()
        Me.Label53 = New PrilaLio.SULabel()
        Me.Label54 = New PrilaLio.SULabel()
        Me.Label55 = New PrilaLio.SULabel()
        Me.frmSAJ = New PrilaLio.SUPictureBox()
        Me.picEmailVara = New PrilaLio.SUPictureBox()
        Me.picEmailHabilitado = New PrilaLio.SUPictureBox()
        Me.picSiteHabilitado = New PrilaLio.SUPictureBox()
        Me.Label71 = New PrilaLio.SULabel()
        Me.Label70 = New PrilaLio.SULabel()
        Me.Label68 = New PrilaLio.SULabel()
        Me.Label57 = New PrilaLio.SULabel()
        Me.Label63 = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.Label25 = New PrilaLio.SULabel()
        Me.Label27 = New PrilaLio.SULabel()
        Me.Label28 = New PrilaLio.SULabel()
        Me.Label29 = New PrilaLio.SULabel()
        Me.Label30 = New PrilaLio.SULabel()
        Me.Label31 = New PrilaLio.SULabel()
        Me.Label32 = New PrilaLio.SULabel()
        Me.Label33 = New PrilaLio.SULabel()
        Me.Label34 = New PrilaLio.SULabel()
        Me.Label35 = New PrilaLio.SULabel()
        Me.Label36 = New PrilaLio.SULabel()
        Me.Label37 = New PrilaLio.SULabel()
        Me.Label38 = New PrilaLio.SULabel()
        Me.Label39 = New PrilaLio.SULabel()
        Me.Label40 = New PrilaLio.SULabel()
        Me.Label41 = New PrilaLio.SULabel()
        Me.imglstPetEletronico_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSite_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmail_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmailVara_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdV = New PrilaLio.SUCommandButton()
        Me.cmdM = New PrilaLio.SUCommandButton()
        Me.Label66 = New PrilaLio.SULabel()
        Me.Label65 = New PrilaLio.SULabel()
        Me.lblPrazoFase = New PrilaLio.SULabel()
        Me.lblDtTermino = New PrilaLio.SULabel()
        Me.lblDtInicio = New PrilaLio.SULabel()
        Me.lblFaseAndamento = New PrilaLio.SULabel()
        Me.lblNrSequencia = New PrilaLio.SULabel()
        Me.imgIntimacao = New PrilaLio.SUImage()
        Me.imgPetIntermediaria = New PrilaLio.SUImage()
        Me.imgPetInicial = New PrilaLio.SUImage()
        Me.lblProbabilidadePerda = New PrilaLio.SULabel()
        Me.lblValorEstimado = New PrilaLio.SULabel()
        Me.lblValorPedidoCausa = New PrilaLio.SULabel()
        Me.lblJulgamento = New PrilaLio.SULabel()
        Me.lblNivelInstancia = New PrilaLio.SULabel()
        Me.lblFase = New PrilaLio.SULabel()
        Me.lblValorCustas = New PrilaLio.SULabel()
        Me.lblSituacao = New PrilaLio.SULabel()
        Me.lblProcedimento = New PrilaLio.SULabel()
        Me.lblNatureza = New PrilaLio.SULabel()
        Me.lblDsAssunto = New PrilaLio.SULabel()
        Me.lblDsArea = New PrilaLio.SULabel()
        Me.lblDsTipoAcao = New PrilaLio.SULabel()
        Me.lblDsOrgao = New PrilaLio.SULabel()
        Me.lblDsVara = New PrilaLio.SULabel()
        Me.lblDtInclusao = New PrilaLio.SULabel()
        Me.lblDtDistribuicao = New PrilaLio.SULabel()
        Me.lblFolhas = New PrilaLio.SULabel()
        Me.lblPasta = New PrilaLio.SULabel()
        Me.lblVolumes = New PrilaLio.SULabel()
        Me.lblValorSucumbRecebido = New PrilaLio.SULabel()
        Me.lblValorSucumbCalc = New PrilaLio.SULabel()
        Me.lblValorCausa = New PrilaLio.SULabel()
        Me.imgEmailVara = New PrilaLio.SUImageList()
        Me.imgEmail = New PrilaLio.SUImageList()
        Me.imgSite = New PrilaLio.SUImageList()
        Me.imglstPetEletronico = New PrilaLio.SUImageList()
        Me.imgDocAnexado = New PrilaLio.SUImageList()
        Me.imgJuntada = New PrilaLio.SUImageList()
        Me.picTabs = New PrilaLio.SUPictureBox()
        Me.picConsulta = New PrilaLio.SUPictureBox()
        Me.picProcessos = New PrilaLio.SUPictureBox()
        Me.fraProcesso = New PrilaLio.SUFrame()
        Me.cmdUltimoProcesso = New PrilaLio.SUCommandButton()
        Me.cmdPrimeiroProcesso = New PrilaLio.SUCommandButton()
        Me.cmdProcessoAnterior = New PrilaLio.SUCommandButton()
        Me.cmdProcessoPosterior = New PrilaLio.SUCommandButton()
        Me.picDocAnexado = New PrilaLio.SUPictureBox()
        Me.picJuntadaProcessos = New PrilaLio.SUPictureBox()
        Me.lblCdProcesso = New PrilaLio.SULabel()
        Me.lblNrDistribuicao = New PrilaLio.SULabel()
        Me.lblCdProcessoSP = New PrilaLio.SULabel()
        Me.Label46 = New PrilaLio.SULabel()
        Me.Label2_000 = New PrilaLio.SULabel()
        Me.lblLabelProcTJSP = New PrilaLio.SULabel()
        Me.chkProcessosFavoritos = New PrilaLio.SUCheckBox()
        Me.panDetalhamentoJuntada = New PrilaLio.SUPictureBox()
        Me.Command1 = New PrilaLio.SUCommandButton()
        Me.SSPanel1 = New PrilaLio.SUSSPanel()
        Me.trgProcessosJuntados = New PrilaLio.SUGrid()
        Me.picTabsInterna = New PrilaLio.SUPictureBox()
        Me.picCertidoes = New PrilaLio.SUPictureBox()
        Me.trgCertidao = New PrilaLio.SUGrid()
        Me.picAndamentos = New PrilaLio.SUPictureBox()
        Me.picTabsInternaAndamentos = New PrilaLio.SUPictureBox()
        Me.picAndamentosDescFase = New PrilaLio.SUPictureBox()
        Me.mskDescFase = New PrilaLio.BravoVex()
        Me.picAndamentosObsFase = New PrilaLio.SUPictureBox()
        Me.mskObsFase = New PrilaLio.BravoVex()
        Me.picAndamentosDadosGerais = New PrilaLio.SUPictureBox()
        Me.Label64 = New PrilaLio.SULabel()
        Me.lblTipoAto = New PrilaLio.SULabel()
        Me.lbldtAtoJuiz = New PrilaLio.SULabel()
        Me.Label18 = New PrilaLio.SULabel()
        Me.Label48 = New PrilaLio.SULabel()
        Me.Label51 = New PrilaLio.SULabel()
        Me.lblDestinoRemessa = New PrilaLio.SULabel()
        Me.lblSetorServentia = New PrilaLio.SULabel()
        Me.Label49 = New PrilaLio.SULabel()
        Me.Label56 = New PrilaLio.SULabel()
        Me.Label58 = New PrilaLio.SULabel()
        Me.Label59 = New PrilaLio.SULabel()
        Me.lblNrMaco = New PrilaLio.SULabel()
        Me.lblTipoArquivamento = New PrilaLio.SULabel()
        Me.lblDtPublicacao = New PrilaLio.SULabel()
        Me.lblnrflsDiario = New PrilaLio.SULabel()
        Me.cmdPrimeiraSequencia = New PrilaLio.SUCommandButton()
        Me.cmdUltimaSequencia = New PrilaLio.SUCommandButton()
        Me.cmdSequenciaAnterior = New PrilaLio.SUCommandButton()
        Me.mskdsObservacao = New PrilaLio.BravoVex()
        Me.Label42 = New PrilaLio.SULabel()
        Me.picCustas = New PrilaLio.SUPictureBox()
        Me.trgCustasProcesso = New PrilaLio.SUGrid()
        Me.lblTotalCustas = New PrilaLio.SULabel()
        Me.Label43 = New PrilaLio.SULabel()
        Me.picCompromissos = New PrilaLio.SUPictureBox()
        Me.trgAgenda = New PrilaLio.SUGrid()
        Me.picPessoas = New PrilaLio.SUPictureBox()
        Me.trgPessoaClientes = New PrilaLio.SUGrid()
        Me.trgPessoaOutras = New PrilaLio.SUGrid()
        Me.Label16 = New PrilaLio.SULabel()
        Me.Label17 = New PrilaLio.SULabel()
        Me.lblCdProcessoOrigem = New PrilaLio.SULabel()
        Me.Label47 = New PrilaLio.SULabel()
        Me.lblCdEnvio = New PrilaLio.SULabel()
        Me.Label45 = New PrilaLio.SULabel()
        Me.lblInRejeitadoTj = New PrilaLio.SULabel()
        Me.Label44 = New PrilaLio.SULabel()
        Me.imgJuntada_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgDocAnexado_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.picTotais = New PrilaLio.SUPictureBox()
        Me.lblTotalVlRecebida = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        Me.lblTotalVlSucumbCalculada = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.lblTotalVlCausa = New PrilaLio.SULabel()
        Me.Label6_000 = New PrilaLio.SULabel()
        Me.lblTotalProcessos = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.picArgumentos = New PrilaLio.SUPictureBox()
        Me.cmbProbabilidadePerda = New PrilaLio.SUComboBox()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.cboTipoJUntada = New PrilaLio.SUComboBox()
        Me.Label67 = New PrilaLio.SULabel()
        Me.cmbJulgamento = New PrilaLio.SUComboBox()
        Me.optPesquisaPalavra = New PrilaLio.SUFrame()
        Me.cboOperador = New PrilaLio.SUComboBox()
        Me.cboSeparador = New PrilaLio.SUComboBox()
        Me.cmbPesquisaPalavra = New PrilaLio.SUComboBox()
        Me.mskPesquisaOBS = New PrilaLio.BravoVex()
        Me.Label26_003 = New PrilaLio.SULabel()
        Me.Label26_004 = New PrilaLio.SULabel()
        Me.Label26_005 = New PrilaLio.SULabel()
        Me.Label26_001 = New PrilaLio.SULabel()
        Me.msknrPasta = New PrilaLio.BravoVex()
        Me.cmbSituacaoEnvio = New PrilaLio.SUComboBox()
        Me.lstTipoPessoa = New PrilaLio.SUListBox()
        Me.fraData = New PrilaLio.SUFrame()
        Me.panDatas = New PrilaLio.SUPictureBox()
        Me.optTipoData_000 = New PrilaLio.SUOptionButton()
        Me.optTipoData_001 = New PrilaLio.SUOptionButton()
        Me.optTipoData_002 = New PrilaLio.SUOptionButton()
        Me.mskDtInicial = New PrilaLio.BravoVex()
        Me.mskDtFinal = New PrilaLio.BravoVex()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label10 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.mskNrDistribuicao = New PrilaLio.BravoVex()
        Me.msknrEnvio = New PrilaLio.BravoVex()
        Me.mskCdPessoa = New PrilaLio.BravoVex()
        Me.chTodos = New PrilaLio.SUCheckBox()
        Me.Label69 = New PrilaLio.SULabel()
        Me.Label50 = New PrilaLio.SULabel()
        Me.Label15 = New PrilaLio.SULabel()
        Me.Label12 = New PrilaLio.SULabel()
        Me.Line1 = New PrilaLio.SULine()
        Me.Label2_001 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        Me.lblNmPessoa = New PrilaLio.SULabel()
        Me.Line2 = New PrilaLio.SULine()
        Me.Label24 = New PrilaLio.SULabel()
        Me.Label23 = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.Label21 = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.Label60 = New PrilaLio.SULabel()
        Me.Label61 = New PrilaLio.SULabel()
        Me.Label62 = New PrilaLio.SULabel()
        Me.Label14 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label20 = New PrilaLio.SULabel()
        Me.cmdA = New PrilaLio.SUCommandButton()
        Me.cmdS = New PrilaLio.SUCommandButton()
        Me.cmdN = New PrilaLio.SUCommandButton()
        Me.cmdU = New PrilaLio.SUCommandButton()
        Me.cmdO = New PrilaLio.SUCommandButton()
        Me.cmdT = New PrilaLio.SUCommandButton()
        Me.cmdP = New PrilaLio.SUCommandButton()
        Me.cmdD = New PrilaLio.SUCommandButton()
        Me.cmdC = New PrilaLio.SUCommandButton()
        Me.cmdR = New PrilaLio.SUCommandButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.cmdG = New PrilaLio.SUCommandButton()
        Me.cmdE = New PrilaLio.SUCommandButton()
        CType(Me.imgEmailVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstPetEletronico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDocAnexado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgJuntada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCadastro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTipoCadastro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPesquisaOBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrPasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panDatas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDocAnexado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picJuntadaProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panDetalhamentoJuntada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgProcessosJuntados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTabsInterna, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAndamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTabsInternaAndamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAndamentosDescFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDescFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAndamentosObsFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskObsFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAndamentosDadosGerais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDadosGerais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frmSAJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgIntimacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPetIntermediaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPetInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picObservacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCustas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgCustasProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCompromissos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPessoas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPessoaClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTotais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs.SuspendLayout()
        Me.picArgumentos.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.optPesquisaPalavra.SuspendLayout()
        Me.fraData.SuspendLayout()
        Me.panDatas.SuspendLayout()
        Me.picConsulta.SuspendLayout()
        Me.picProcessos.SuspendLayout()
        Me.fraProcesso.SuspendLayout()
        Me.panDetalhamentoJuntada.SuspendLayout()
        Me.picTabsInterna.SuspendLayout()
        Me.picCertidoes.SuspendLayout()
        Me.picAndamentos.SuspendLayout()
        Me.picTabsInternaAndamentos.SuspendLayout()
        Me.picAndamentosDescFase.SuspendLayout()
        Me.picAndamentosObsFase.SuspendLayout()
        Me.picAndamentosDadosGerais.SuspendLayout()
        Me.picDadosGerais.SuspendLayout()
        Me.frmSAJ.SuspendLayout()
        Me.picObservacoes.SuspendLayout()
        Me.picCustas.SuspendLayout()
        Me.picCompromissos.SuspendLayout()
        Me.picPessoas.SuspendLayout()
        Me.picTotais.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgEmailVara
        '
        Me.imgEmailVara.ImageList = Me.imgEmailVara_Control
        Me.imgEmailVara.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmailVara.Name = "imgEmailVara"
        Me.imgEmailVara.Name6 = "imgEmailVara"
        Me.imgEmailVara.ParentForm = Me
        '
        'imgEmailVara_Control
        '
        Me.imgEmailVara_Control.ImageStream = CType(resources.GetObject("imgEmailVara_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmailVara_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmailVara_Control.Images.SetKeyName(0, "")
        Me.imgEmailVara_Control.Images.SetKeyName(1, "")
        '
        'imgEmail
        '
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
        'imglstPetEletronico
        '
        Me.imglstPetEletronico.ImageList = Me.imglstPetEletronico_Control
        Me.imglstPetEletronico.MaskColor = System.Drawing.Color.Silver
        Me.imglstPetEletronico.Name = "imglstPetEletronico"
        Me.imglstPetEletronico.Name6 = "imglstPetEletronico"
        Me.imglstPetEletronico.ParentForm = Me
        '
        'imglstPetEletronico_Control
        '
        Me.imglstPetEletronico_Control.ImageStream = CType(resources.GetObject("imglstPetEletronico_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstPetEletronico_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstPetEletronico_Control.Images.SetKeyName(0, "")
        Me.imglstPetEletronico_Control.Images.SetKeyName(1, "")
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
        'imgJuntada
        '
        Me.imgJuntada.ImageList = Me.imgJuntada_Control
        Me.imgJuntada.MaskColor = System.Drawing.Color.Silver
        Me.imgJuntada.Name = "imgJuntada"
        Me.imgJuntada.Name6 = "imgJuntada"
        Me.imgJuntada.ParentForm = Me
        '
        'imgJuntada_Control
        '
        Me.imgJuntada_Control.ImageStream = CType(resources.GetObject("imgJuntada_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgJuntada_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgJuntada_Control.Images.SetKeyName(0, "")
        Me.imgJuntada_Control.Images.SetKeyName(1, "")
        '
        'picTabs
        '
        Me.picTabs.AutoRedraw = True
        Me.picTabs.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picTabs.Controls.Add(Me.picArgumentos)
        Me.picTabs.Controls.Add(Me.picConsulta)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picTabs.Location = New System.Drawing.Point(6, 41)
        Me.picTabs.Name = "picTabs"
        Me.picTabs.Size = New System.Drawing.Size(748, 433)
        Me.picTabs.TabIndex = 0
        '
        'picArgumentos
        '
        Me.picArgumentos.AutoRedraw = True
        Me.picArgumentos.BackColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picArgumentos.Controls.Add(Me.cmbSituacaoProcesso)
        Me.picArgumentos.Controls.Add(Me.cmbTipoProcedimento)
        Me.picArgumentos.Controls.Add(Me.cmbInNatureza)
        Me.picArgumentos.Controls.Add(Me.mskcdAssunto)
        Me.picArgumentos.Controls.Add(Me.mskCdTipoAcao)
        Me.picArgumentos.Controls.Add(Me.mskCdArea)
        Me.picArgumentos.Controls.Add(Me.mskcdVara)
        Me.picArgumentos.Controls.Add(Me.mskcdOrgao)
        Me.picArgumentos.Controls.Add(Me.mskcdProcessoFinal)
        Me.picArgumentos.Controls.Add(Me.mskcdProcessoInicial)
        Me.picArgumentos.Controls.Add(Me.mskNrDistribuicao)
        Me.picArgumentos.Controls.Add(Me.msknrEnvio)
        Me.picArgumentos.Controls.Add(Me.mskCdPessoa)
        Me.picArgumentos.Controls.Add(Me.chTodos)
        Me.picArgumentos.Controls.Add(Me.Label69)
        Me.picArgumentos.Controls.Add(Me.Label50)
        Me.picArgumentos.Controls.Add(Me.Label15)
        Me.picArgumentos.Controls.Add(Me.Label12)
        Me.picArgumentos.Controls.Add(Me.Label2_001)
        Me.picArgumentos.Controls.Add(Me.Label9)
        Me.picArgumentos.Controls.Add(Me.lblNmPessoa)
        Me.picArgumentos.Controls.Add(Me.Label24)
        Me.picArgumentos.Controls.Add(Me.Label23)
        Me.picArgumentos.Controls.Add(Me.Label22)
        Me.picArgumentos.Controls.Add(Me.lblVara)
        Me.picArgumentos.Controls.Add(Me.lblOrgao)
        Me.picArgumentos.Controls.Add(Me.Label21)
        Me.picArgumentos.Controls.Add(Me.lblTipoAcao)
        Me.picArgumentos.Controls.Add(Me.lblArea)
        Me.picArgumentos.Controls.Add(Me.Label4)
        Me.picArgumentos.Controls.Add(Me.lblAssunto)
        Me.picArgumentos.Controls.Add(Me.Label60)
        Me.picArgumentos.Controls.Add(Me.Label61)
        Me.picArgumentos.Controls.Add(Me.Label62)
        Me.picArgumentos.Controls.Add(Me.Label14)
        Me.picArgumentos.Controls.Add(Me.Label5)
        Me.picArgumentos.Controls.Add(Me.Label3)
        Me.picArgumentos.Controls.Add(Me.Label20)
        Me.picArgumentos.Controls.Add(Me.lstTipoPessoa)
        Me.picArgumentos.Controls.Add(Me.fraData)
        Me.picArgumentos.Controls.Add(Me.cmbProbabilidadePerda)
        Me.picArgumentos.Controls.Add(Me.cmbJulgamento)
        Me.picArgumentos.Controls.Add(Me.cmbSituacaoEnvio)
        Me.picArgumentos.Controls.Add(Me.msknrPasta)
        Me.picArgumentos.Controls.Add(Me.Label67)
        Me.picArgumentos.Controls.Add(Me.cboTipoJUntada)
        Me.picArgumentos.Controls.Add(Me.Label66)
        Me.picArgumentos.Controls.Add(Me.mskcdTipoCadastro)
        Me.picArgumentos.Controls.Add(Me.mskNrCadastro)
        Me.picArgumentos.Controls.Add(Me.Frame1)
        Me.picArgumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picArgumentos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picArgumentos.Location = New System.Drawing.Point(6, 29)
        Me.picArgumentos.Name = "picArgumentos"
        Me.picArgumentos.Size = New System.Drawing.Size(736, 393)
        Me.picArgumentos.TabIndex = 1
        '
        'lstTipoPessoa
        '
        Me.lstTipoPessoa.BackColor = System.Drawing.SystemColors.Window
        Me.lstTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTipoPessoa.Location = New System.Drawing.Point(88, 197)
        Me.lstTipoPessoa.Name = "lstTipoPessoa"
        Me.lstTipoPessoa.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTipoPessoa.Size = New System.Drawing.Size(221, 56)
        Me.lstTipoPessoa.TabIndex = 11
        '
        'fraData
        '
        Me.fraData.BackColor = System.Drawing.SystemColors.Control
        Me.fraData.Controls.Add(Me.Label10)
        Me.fraData.Controls.Add(Me.Label8)
        Me.fraData.Controls.Add(Me.Label7)
        Me.fraData.Controls.Add(Me.mskDtInicial)
        Me.fraData.Controls.Add(Me.mskDtFinal)
        Me.fraData.Controls.Add(Me.panDatas)
        Me.fraData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraData.Location = New System.Drawing.Point(2, 258)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(455, 86)
        Me.fraData.TabIndex = 12
        Me.fraData.TabStop = False
        Me.fraData.Text = "Período"
        '
        'mskDtInicial
        '
        Me.mskDtInicial.ConsiderNullAsZero = False
        Me.mskDtInicial.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInicial.KeyPreview = True
        Me.mskDtInicial.Location = New System.Drawing.Point(100, 13)
        Me.mskDtInicial.Mask = "DD/MM/YYYY"
        Me.mskDtInicial.Name = "mskDtInicial"
        Me.mskDtInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtInicial.Size = New System.Drawing.Size(90, 20)
        Me.mskDtInicial.TabIndex = 13
        '
        'mskDtFinal
        '
        Me.mskDtFinal.ConsiderNullAsZero = False
        Me.mskDtFinal.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtFinal.KeyPreview = True
        Me.mskDtFinal.Location = New System.Drawing.Point(100, 36)
        Me.mskDtFinal.Mask = "DD/MM/YYYY"
        Me.mskDtFinal.Name = "mskDtFinal"
        Me.mskDtFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtFinal.Size = New System.Drawing.Size(90, 20)
        Me.mskDtFinal.TabIndex = 14
        '
        'panDatas
        '
        Me.panDatas.AutoRedraw = True
        Me.panDatas.BackColor = System.Drawing.SystemColors.Control
        Me.panDatas.Controls.Add(Me.optTipoData_000)
        Me.panDatas.Controls.Add(Me.optTipoData_001)
        Me.panDatas.Controls.Add(Me.optTipoData_002)
        Me.panDatas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panDatas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panDatas.Location = New System.Drawing.Point(100, 56)
        Me.panDatas.Name = "panDatas"
        Me.panDatas.Size = New System.Drawing.Size(340, 24)
        Me.panDatas.TabIndex = 15
        '
        'optTipoData_000
        '
        Me.optTipoData_000.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoData_000.Checked = True
        Me.optTipoData_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoData_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoData_000.Location = New System.Drawing.Point(0, 2)
        Me.optTipoData_000.Name = "optTipoData_000"
        Me.optTipoData_000.Size = New System.Drawing.Size(80, 18)
        Me.optTipoData_000.TabIndex = 16
        Me.optTipoData_000.TabStop = True
        Me.optTipoData_000.Text = "Inclusão"
        Me.optTipoData_000.UseVisualStyleBackColor = False
        '
        'optTipoData_001
        '
        Me.optTipoData_001.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoData_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoData_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoData_001.Location = New System.Drawing.Point(84, 2)
        Me.optTipoData_001.Name = "optTipoData_001"
        Me.optTipoData_001.Size = New System.Drawing.Size(90, 18)
        Me.optTipoData_001.TabIndex = 17
        Me.optTipoData_001.Text = "Distribuição"
        Me.optTipoData_001.UseVisualStyleBackColor = False
        '
        'optTipoData_002
        '
        Me.optTipoData_002.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoData_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoData_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoData_002.Location = New System.Drawing.Point(178, 2)
        Me.optTipoData_002.Name = "optTipoData_002"
        Me.optTipoData_002.Size = New System.Drawing.Size(90, 18)
        Me.optTipoData_002.TabIndex = 18
        Me.optTipoData_002.Text = "Envio ao TJ"
        Me.optTipoData_002.UseVisualStyleBackColor = False
        '
        'cmbProbabilidadePerda
        '
        Me.cmbProbabilidadePerda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProbabilidadePerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProbabilidadePerda.Location = New System.Drawing.Point(131, 363)
        Me.cmbProbabilidadePerda.Name = "cmbProbabilidadePerda"
        Me.cmbProbabilidadePerda.Size = New System.Drawing.Size(137, 21)
        Me.cmbProbabilidadePerda.TabIndex = 19
        '
        'cmbJulgamento
        '
        Me.cmbJulgamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbJulgamento.Location = New System.Drawing.Point(586, 115)
        Me.cmbJulgamento.Name = "cmbJulgamento"
        Me.cmbJulgamento.Size = New System.Drawing.Size(137, 21)
        Me.cmbJulgamento.TabIndex = 23
        '
        'cmbSituacaoEnvio
        '
        Me.cmbSituacaoEnvio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoEnvio.Location = New System.Drawing.Point(586, 190)
        Me.cmbSituacaoEnvio.Name = "cmbSituacaoEnvio"
        Me.cmbSituacaoEnvio.Size = New System.Drawing.Size(137, 21)
        Me.cmbSituacaoEnvio.TabIndex = 26
        '
        'msknrPasta
        '
        Me.msknrPasta.ConsiderNullAsZero = False
        Me.msknrPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPasta.KeyPreview = True
        Me.msknrPasta.Location = New System.Drawing.Point(586, 213)
        Me.msknrPasta.Name = "msknrPasta"
        Me.msknrPasta.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrPasta.Size = New System.Drawing.Size(137, 20)
        Me.msknrPasta.TabIndex = 27
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.SystemColors.Control
        Me.Label67.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(473, 240)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(110, 17)
        Me.Label67.TabIndex = 132
        Me.Label67.Text = "Tipo de Juntada:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboTipoJUntada
        '
        Me.cboTipoJUntada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoJUntada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoJUntada.Location = New System.Drawing.Point(586, 236)
        Me.cboTipoJUntada.Name = "cboTipoJUntada"
        Me.cboTipoJUntada.Size = New System.Drawing.Size(137, 21)
        Me.cboTipoJUntada.TabIndex = 28
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(473, 263)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(110, 17)
        Me.Label66.TabIndex = 133
        Me.Label66.Text = "Cadastro:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskcdTipoCadastro
        '
        Me.mskcdTipoCadastro.ConsiderNullAsZero = False
        Me.mskcdTipoCadastro.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdTipoCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTipoCadastro.KeyPreview = True
        Me.mskcdTipoCadastro.Location = New System.Drawing.Point(586, 259)
        Me.mskcdTipoCadastro.Mask = "#"
        Me.mskcdTipoCadastro.Name = "mskcdTipoCadastro"
        Me.mskcdTipoCadastro.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdTipoCadastro.Size = New System.Drawing.Size(30, 20)
        Me.mskcdTipoCadastro.TabIndex = 29
        '
        'mskNrCadastro
        '
        Me.mskNrCadastro.ConsiderNullAsZero = False
        Me.mskNrCadastro.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCadastro.KeyPreview = True
        Me.mskNrCadastro.Location = New System.Drawing.Point(620, 259)
        Me.mskNrCadastro.Mask = "###############"
        Me.mskNrCadastro.Name = "mskNrCadastro"
        Me.mskNrCadastro.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskNrCadastro.Size = New System.Drawing.Size(103, 20)
        Me.mskNrCadastro.TabIndex = 30
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optPesquisaPalavra)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(470, 284)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(258, 80)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Pesquisa por Palavra"
        '
        'optPesquisaPalavra
        '
        Me.optPesquisaPalavra.BackColor = System.Drawing.SystemColors.Control
        Me.optPesquisaPalavra.Controls.Add(Me.cmbPesquisaPalavra)
        Me.optPesquisaPalavra.Controls.Add(Me.cboOperador)
        Me.optPesquisaPalavra.Controls.Add(Me.cboSeparador)
        Me.optPesquisaPalavra.Controls.Add(Me.mskPesquisaOBS)
        Me.optPesquisaPalavra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPesquisaPalavra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPesquisaPalavra.Location = New System.Drawing.Point(4, 14)
        Me.optPesquisaPalavra.Name = "optPesquisaPalavra"
        Me.optPesquisaPalavra.Size = New System.Drawing.Size(250, 62)
        Me.optPesquisaPalavra.TabIndex = 32
        Me.optPesquisaPalavra.TabStop = False
        Me.optPesquisaPalavra.Text = ""
        '
        'cmbPesquisaPalavra
        '
        Me.cmbPesquisaPalavra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPesquisaPalavra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPesquisaPalavra.Location = New System.Drawing.Point(2, 4)
        Me.cmbPesquisaPalavra.Name = "cmbPesquisaPalavra"
        Me.cmbPesquisaPalavra.Size = New System.Drawing.Size(150, 21)
        Me.cmbPesquisaPalavra.TabIndex = 33
        '
        'cboOperador
        '
        Me.cboOperador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOperador.Location = New System.Drawing.Point(156, 4)
        Me.cboOperador.Name = "cboOperador"
        Me.cboOperador.Size = New System.Drawing.Size(44, 21)
        Me.cboOperador.TabIndex = 34
        '
        'cboSeparador
        '
        Me.cboSeparador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeparador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSeparador.Location = New System.Drawing.Point(204, 4)
        Me.cboSeparador.Name = "cboSeparador"
        Me.cboSeparador.Size = New System.Drawing.Size(42, 21)
        Me.cboSeparador.TabIndex = 35
        '
        'mskPesquisaOBS
        '
        Me.mskPesquisaOBS.ConsiderNullAsZero = False
        Me.mskPesquisaOBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPesquisaOBS.KeyPreview = True
        Me.mskPesquisaOBS.Location = New System.Drawing.Point(2, 32)
        Me.mskPesquisaOBS.Name = "mskPesquisaOBS"
        Me.mskPesquisaOBS.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskPesquisaOBS.Size = New System.Drawing.Size(244, 20)
        Me.mskPesquisaOBS.TabIndex = 36
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()

    End Sub

End Class
