Partial Class frmCustomizacao
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomizacao))
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.tabCustomizacao = New PrilaLio.SUSSTab()
        Me.tabCustomizacao_TabPage0 = New System.Windows.Forms.TabPage()
        Me.chkImprimeLogo = New PrilaLio.SUCheckBox()
        Me.chkUtilizaDigitoCadastro = New PrilaLio.SUCheckBox()
        Me.mskcdMunPadrao = New PrilaLio.BravoVex()
        Me.mskcdProxProcesso = New PrilaLio.BravoVex()
        Me.mskcdProxEnvio = New PrilaLio.BravoVex()
        Me.fraDadosProcesso = New PrilaLio.SUFrame()
        Me.chkCamposProcesso = New PrilaLio.SUCheckBox()
        Me.chkNrDistribuicao = New PrilaLio.SUCheckBox()
        Me.lblPermiteAlteracao = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.lblUFPadrao = New PrilaLio.SULabel()
        Me.tabCustomizacao_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label2 = New PrilaLio.SULabel()
        Me.trgFormulario = New PrilaLio.SUGrid()
        Me.mskcdPessoa = New PrilaLio.BravoVex()
        Me.mskcdArea = New PrilaLio.BravoVex()
        Me.mskcdTipoacao = New PrilaLio.BravoVex()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.chkAnexaDocAutomaticamente = New PrilaLio.SUCheckBox()
        Me.tabCustomizacao_TabPage2 = New System.Windows.Forms.TabPage()
        Me.tabDetalhesTJERJ = New PrilaLio.SUSSTab()
        Me.tabDetalhesTJERJ_TabPage0 = New System.Windows.Forms.TabPage()
        Me.mskCCTJERJ = New PrilaLio.BravoVex()
        Me.mskCCCAARJ = New PrilaLio.BravoVex()
        Me.mskCCFUNDPERJ_Tipo1 = New PrilaLio.BravoVex()
        Me.mskCCFUNPERJ_Tipo1 = New PrilaLio.BravoVex()
        Me.tabDetalhesTJERJ_TabPage1 = New System.Windows.Forms.TabPage()
        Me.mskContaFUNPERJ_Tipo3 = New PrilaLio.BravoVex()
        Me.mskQdtParcelasAcordo = New PrilaLio.BravoVex()
        Me.mskContaFundPerj = New PrilaLio.BravoVex()
        Me.mskCCTaxaJudiciaria = New PrilaLio.BravoVex()
        Me.mskCCAcrescimo = New PrilaLio.BravoVex()
        Me.mskcdCCDistribuidor = New PrilaLio.BravoVex()
        Me.mskcdCAARJ = New PrilaLio.BravoVex()
        Me.mskcdAtosDistribuidores = New PrilaLio.BravoVex()
        Me.mskcdAtosEscrivoesDividaAtiva = New PrilaLio.BravoVex()
        Me.mskcdAtosOficiaisJustica = New PrilaLio.BravoVex()
        Me.tabDetalhesTJERJ_TabPage2 = New System.Windows.Forms.TabPage()
        Me.mskLogin = New PrilaLio.BravoVex()
        Me.mskSenha = New PrilaLio.BravoVex()
        Me.mskLink = New PrilaLio.BravoVex()
        Me.optTpEnvio_000 = New PrilaLio.SUOptionButton()
        Me.optTpEnvio_001 = New PrilaLio.SUOptionButton()
        Me.tabCustomizacao_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label6 = New PrilaLio.SULabel()
        Me.trgCodigoProcessoSP = New PrilaLio.SUGrid()
        Me.tabCustomizacao_TabPage4 = New System.Windows.Forms.TabPage()
        Me.tabSAJConfCert = New PrilaLio.SUSSTab()
        Me.tabSAJConfCert_TabPage0 = New System.Windows.Forms.TabPage()
        Me.sspAtualizaIntegracao = New PrilaLio.SUPictureBox()
        Me.cmdFechar = New PrilaLio.SUCommandButton()
        Me.cmdCarregar = New PrilaLio.SUCommandButton()
        Me.chkTipoDocumento = New PrilaLio.SUCheckBox()
        Me.chkTipoDiversa = New PrilaLio.SUCheckBox()
        Me.chkAssunto = New PrilaLio.SUCheckBox()
        Me.chkCompetenciaeClasse = New PrilaLio.SUCheckBox()
        Me.chkForo = New PrilaLio.SUCheckBox()
        Me.mskSAJFasePetInicial = New PrilaLio.BravoVex()
        Me.chkSAJIntegraAutomatico = New PrilaLio.SUCheckBox()
        Me.chkSAJIntegra = New PrilaLio.SUCheckBox()
        Me.mskSAJURLWebservice = New PrilaLio.BravoVex()
        Me.mskSAJcdDocPetInicial = New PrilaLio.BravoVex()
        Me.mskSAJFasePetIntermediaria = New PrilaLio.BravoVex()
        Me.mskSAJFaseIntimacao = New PrilaLio.BravoVex()
        Me.mskProcuradorPrincipal = New PrilaLio.BravoVex()
        Me.mskTipoCompromissoIntimacao = New PrilaLio.BravoVex()
        Me.tabSAJConfCert_TabPage1 = New System.Windows.Forms.TabPage()
        Me.fraCertAutenticacao = New PrilaLio.SUFrame()
        Me.cmbSAJNomeLocalCertificado = New PrilaLio.SUComboBox()
        Me.cmbSAJLocalCertificado = New PrilaLio.SUComboBox()
        Me.mskSAJNomeCertificado = New PrilaLio.BravoVex()
        Me.lblSAJNomeLocalCertificado = New PrilaLio.SULabel()
        Me.lblSAJLocalCertificado = New PrilaLio.SULabel()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.chkCertificadoCDA = New PrilaLio.SUCheckBox()
        Me.cmbSAJNomeLocalCertificadoCDA = New PrilaLio.SUComboBox()
        Me.cmbSAJLocalCertificadoCDA = New PrilaLio.SUComboBox()
        Me.mskSAJNomeCertificadoCDA = New PrilaLio.BravoVex()
        Me.lblSAJNomeLocalCertificadoCDA = New PrilaLio.SULabel()
        Me.lblSAJLocalCertificadoCDA = New PrilaLio.SULabel()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.chkCertificadoPeticao = New PrilaLio.SUCheckBox()
        Me.cmbSAJLocalCertificadoPeticao = New PrilaLio.SUComboBox()
        Me.cmbSAJNomeLocalCertificadoPeticao = New PrilaLio.SUComboBox()
        Me.mskSAJNomeCertificadoPeticao = New PrilaLio.BravoVex()
        Me.lblSAJLocalCertificadoPeticao = New PrilaLio.SULabel()
        Me.lblSAJNomeLocalCertificadoPeticao = New PrilaLio.SULabel()
        Me.tabCustomizacao_TabPage5 = New System.Windows.Forms.TabPage()
        Me.tabTJEParametros = New PrilaLio.SUSSTab()
        Me.tabTJEParametros_TabPage0 = New System.Windows.Forms.TabPage()
        Me.fraTJECredencialAcesso = New PrilaLio.SUFrame()
        Me.cmdTJERemoverManifestante = New PrilaLio.SUCommandButton()
        Me.cmdTJEAdicionarManifestante = New PrilaLio.SUCommandButton()
        Me.mskTJEcdPessoa = New PrilaLio.BravoVex()
        Me.mskTJEideManifestante = New PrilaLio.BravoVex()
        Me.mskTJEdsSenha = New PrilaLio.BravoVex()
        Me.lblTJEdsSenha = New PrilaLio.SULabel()
        Me.lblTJEideManifestante = New PrilaLio.SULabel()
        Me.fraTJEServico = New PrilaLio.SUFrame()
        Me.mskTJEcdFasePetIntermediaria = New PrilaLio.BravoVex()
        Me.mskTJEcdFaseIntimacao = New PrilaLio.BravoVex()
        Me.mskTJETamanhoAnexo = New PrilaLio.BravoVex()
        Me.chkTJEHomologacao = New PrilaLio.SUCheckBox()
        Me.mskTJEcdFasePeticionamentoInicial = New PrilaLio.BravoVex()
        Me.mskTJEMotivoAusenteGRERJ = New PrilaLio.BravoVex()
        Me.chkTJEIntegraAutomatico = New PrilaLio.SUCheckBox()
        Me.chkTJEIntegra = New PrilaLio.SUCheckBox()
        Me.mskTJEcdDocPetInicial = New PrilaLio.BravoVex()
        Me.Frame4 = New PrilaLio.SUFrame()
        Me.Combo4 = New PrilaLio.SUComboBox()
        Me.Combo3 = New PrilaLio.SUComboBox()
        Me.Check2 = New PrilaLio.SUCheckBox()
        Me.ocxMask2 = New PrilaLio.BravoVex()
        Me.Label10 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.Combo2 = New PrilaLio.SUComboBox()
        Me.Combo1 = New PrilaLio.SUComboBox()
        Me.Check1 = New PrilaLio.SUCheckBox()
        Me.ocxMask1 = New PrilaLio.BravoVex()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.tabTJEParametros_TabPage1 = New System.Windows.Forms.TabPage()
        Me.fraTJECertificadoCDA = New PrilaLio.SUFrame()
        Me.chkTJECertificadoCDA = New PrilaLio.SUCheckBox()
        Me.cmbTJELocalCertificadoCDA = New PrilaLio.SUComboBox()
        Me.cmbTJENomeLocalCertificadoCDA = New PrilaLio.SUComboBox()
        Me.mskTJENomeCertificadoCDA = New PrilaLio.BravoVex()
        Me.lblTJELocalCertificadoCDA = New PrilaLio.SULabel()
        Me.lblTJENomeLocalCertificadoCDA = New PrilaLio.SULabel()
        Me.fraTJECertificadoAutenticacao = New PrilaLio.SUFrame()
        Me.cmbTJELocalCertificado = New PrilaLio.SUComboBox()
        Me.cmbTJENomeLocalCertificado = New PrilaLio.SUComboBox()
        Me.mskTJENomeCertificado = New PrilaLio.BravoVex()
        Me.lblTJELocalCertificado = New PrilaLio.SULabel()
        Me.lblTJENomeLocalCertificado = New PrilaLio.SULabel()
        Me.fraTJECertificadoPeticao = New PrilaLio.SUFrame()
        Me.cmbTJENomeLocalCertificadoPeticao = New PrilaLio.SUComboBox()
        Me.cmbTJELocalCertificadoPeticao = New PrilaLio.SUComboBox()
        Me.chkTJECertificadoPeticao = New PrilaLio.SUCheckBox()
        Me.mskTJENomeCertificadoPeticao = New PrilaLio.BravoVex()
        Me.lblTJENomeLocalCertificadoPeticao = New PrilaLio.SULabel()
        Me.lblTJELocalCertificadoPeticao = New PrilaLio.SULabel()
        Me.tabCustomizacao_TabPage6 = New System.Windows.Forms.TabPage()
        Me.grpWebServiceAR = New System.Windows.Forms.GroupBox()
        Me.cbVerificarAtualizacaoCDA = New PrilaLio.SUCheckBox()
        Me.txtServidorIntegracaoAR = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.fraTabAcessorias = New PrilaLio.SUFrame()
        Me.chkinAtuRegTabAcessoria = New PrilaLio.SUCheckBox()
        Me.fraCertidaoDA = New PrilaLio.SUFrame()
        Me.fraCadastro = New PrilaLio.SUFrame()
        Me.chkinAtuRegCadastro = New PrilaLio.SUCheckBox()
        Me.Label5 = New PrilaLio.SULabel()
        Me.fraExecutado = New PrilaLio.SUFrame()
        Me.chkinMantemExecutado = New PrilaLio.SUCheckBox()
        Me.chkinNome = New PrilaLio.SUCheckBox()
        Me.chkinCPFCNPJ = New PrilaLio.SUCheckBox()
        Me.chkinContrGlobal = New PrilaLio.SUCheckBox()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.chkCertImportadas = New PrilaLio.SUCheckBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.ocxMask4 = New PrilaLio.BravoVex()
        CType(Me.tabCustomizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao.SuspendLayout()
        Me.tabCustomizacao_TabPage0.SuspendLayout()
        CType(Me.mskcdMunPadrao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProxProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProxEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDadosProcesso.SuspendLayout()
        Me.tabCustomizacao_TabPage1.SuspendLayout()
        CType(Me.trgFormulario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTipoacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao_TabPage2.SuspendLayout()
        CType(Me.tabDetalhesTJERJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetalhesTJERJ.SuspendLayout()
        Me.tabDetalhesTJERJ_TabPage0.SuspendLayout()
        CType(Me.mskCCTJERJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCCCAARJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCCFUNDPERJ_Tipo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCCFUNPERJ_Tipo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetalhesTJERJ_TabPage1.SuspendLayout()
        CType(Me.mskContaFUNPERJ_Tipo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskQdtParcelasAcordo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContaFundPerj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCCTaxaJudiciaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCCAcrescimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCCDistribuidor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCAARJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAtosDistribuidores, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAtosEscrivoesDividaAtiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAtosOficiaisJustica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetalhesTJERJ_TabPage2.SuspendLayout()
        CType(Me.mskLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao_TabPage3.SuspendLayout()
        CType(Me.trgCodigoProcessoSP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao_TabPage4.SuspendLayout()
        CType(Me.tabSAJConfCert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSAJConfCert.SuspendLayout()
        Me.tabSAJConfCert_TabPage0.SuspendLayout()
        CType(Me.sspAtualizaIntegracao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sspAtualizaIntegracao.SuspendLayout()
        CType(Me.mskSAJFasePetInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSAJURLWebservice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSAJcdDocPetInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSAJFasePetIntermediaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSAJFaseIntimacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcuradorPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTipoCompromissoIntimacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSAJConfCert_TabPage1.SuspendLayout()
        Me.fraCertAutenticacao.SuspendLayout()
        CType(Me.mskSAJNomeCertificado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.mskSAJNomeCertificadoCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.mskSAJNomeCertificadoPeticao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao_TabPage5.SuspendLayout()
        CType(Me.tabTJEParametros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTJEParametros.SuspendLayout()
        Me.tabTJEParametros_TabPage0.SuspendLayout()
        Me.fraTJECredencialAcesso.SuspendLayout()
        CType(Me.mskTJEcdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEideManifestante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEdsSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTJEServico.SuspendLayout()
        CType(Me.mskTJEcdFasePetIntermediaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEcdFaseIntimacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJETamanhoAnexo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEcdFasePeticionamentoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEMotivoAusenteGRERJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEcdDocPetInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.ocxMask2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.ocxMask1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTJEParametros_TabPage1.SuspendLayout()
        Me.fraTJECertificadoCDA.SuspendLayout()
        CType(Me.mskTJENomeCertificadoCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTJECertificadoAutenticacao.SuspendLayout()
        CType(Me.mskTJENomeCertificado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTJECertificadoPeticao.SuspendLayout()
        CType(Me.mskTJENomeCertificadoPeticao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustomizacao_TabPage6.SuspendLayout()
        Me.grpWebServiceAR.SuspendLayout()
        Me.fraTabAcessorias.SuspendLayout()
        Me.fraCertidaoDA.SuspendLayout()
        Me.fraCadastro.SuspendLayout()
        Me.fraExecutado.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxMask4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabCustomizacao
        '
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage0)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage1)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage2)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage3)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage4)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage5)
        Me.tabCustomizacao.Controls.Add(Me.tabCustomizacao_TabPage6)
        Me.tabCustomizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabCustomizacao.Location = New System.Drawing.Point(4, 44)
        Me.tabCustomizacao.Multiline = True
        Me.tabCustomizacao.Name = "tabCustomizacao"
        Me.tabCustomizacao.SelectedIndex = 0
        Me.tabCustomizacao.ShowToolTips = True
        Me.tabCustomizacao.Size = New System.Drawing.Size(669, 440)
        Me.tabCustomizacao.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabCustomizacao.Tab = CType(0, Short)
        Me.tabCustomizacao.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabCustomizacao.TabIndex = 0
        Me.tabCustomizacao.TabMaxWidth = 0.0!
        Me.tabCustomizacao.TabStop = False
        '
        'tabCustomizacao_TabPage0
        '
        Me.tabCustomizacao_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.chkImprimeLogo)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.chkUtilizaDigitoCadastro)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.mskcdMunPadrao)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.mskcdProxProcesso)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.mskcdProxEnvio)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.fraDadosProcesso)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.Label1)
        Me.tabCustomizacao_TabPage0.Controls.Add(Me.lblUFPadrao)
        Me.tabCustomizacao_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage0.Name = "tabCustomizacao_TabPage0"
        Me.tabCustomizacao_TabPage0.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage0.TabIndex = 0
        Me.tabCustomizacao_TabPage0.Text = "Geral"
        '
        'chkImprimeLogo
        '
        Me.chkImprimeLogo.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeLogo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkImprimeLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeLogo.Location = New System.Drawing.Point(24, 189)
        Me.chkImprimeLogo.Name = "chkImprimeLogo"
        Me.chkImprimeLogo.Size = New System.Drawing.Size(183, 18)
        Me.chkImprimeLogo.TabIndex = 5
        Me.chkImprimeLogo.Text = "Imprime Logotipo nos Relatórios:"
        Me.chkImprimeLogo.UseVisualStyleBackColor = False
        '
        'chkUtilizaDigitoCadastro
        '
        Me.chkUtilizaDigitoCadastro.BackColor = System.Drawing.SystemColors.Control
        Me.chkUtilizaDigitoCadastro.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUtilizaDigitoCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUtilizaDigitoCadastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUtilizaDigitoCadastro.Location = New System.Drawing.Point(31, 164)
        Me.chkUtilizaDigitoCadastro.Name = "chkUtilizaDigitoCadastro"
        Me.chkUtilizaDigitoCadastro.Size = New System.Drawing.Size(176, 18)
        Me.chkUtilizaDigitoCadastro.TabIndex = 4
        Me.chkUtilizaDigitoCadastro.Text = "Dígito do Cadastro Obrigatório:"
        Me.chkUtilizaDigitoCadastro.UseVisualStyleBackColor = False
        '
        'mskcdMunPadrao
        '
        Me.mskcdMunPadrao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdMunPadrao.Caption = "Município Padrão:"
        Me.mskcdMunPadrao.ConsiderNullAsZero = False
        Me.mskcdMunPadrao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunPadrao.DescriptionLength = 35
        Me.mskcdMunPadrao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunPadrao.HelpButton = True
        Me.mskcdMunPadrao.KeyPreview = True
        Me.mskcdMunPadrao.Location = New System.Drawing.Point(89, 107)
        Me.mskcdMunPadrao.Mask = "#######"
        Me.mskcdMunPadrao.Name = "mskcdMunPadrao"
        Me.mskcdMunPadrao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdMunPadrao.Size = New System.Drawing.Size(562, 20)
        Me.mskcdMunPadrao.TabIndex = 3
        '
        'mskcdProxProcesso
        '
        Me.mskcdProxProcesso.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProxProcesso.Caption = "Próximo Código de Processo:"
        Me.mskcdProxProcesso.ConsiderNullAsZero = False
        Me.mskcdProxProcesso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProxProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProxProcesso.KeyPreview = True
        Me.mskcdProxProcesso.Location = New System.Drawing.Point(37, 52)
        Me.mskcdProxProcesso.Mask = "#######"
        Me.mskcdProxProcesso.Name = "mskcdProxProcesso"
        Me.mskcdProxProcesso.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdProxProcesso.Size = New System.Drawing.Size(203, 20)
        Me.mskcdProxProcesso.TabIndex = 1
        '
        'mskcdProxEnvio
        '
        Me.mskcdProxEnvio.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProxEnvio.Caption = "Próximo Número de Envio:"
        Me.mskcdProxEnvio.ConsiderNullAsZero = False
        Me.mskcdProxEnvio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProxEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProxEnvio.KeyPreview = True
        Me.mskcdProxEnvio.Location = New System.Drawing.Point(49, 79)
        Me.mskcdProxEnvio.Mask = "#######"
        Me.mskcdProxEnvio.Name = "mskcdProxEnvio"
        Me.mskcdProxEnvio.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdProxEnvio.Size = New System.Drawing.Size(193, 20)
        Me.mskcdProxEnvio.TabIndex = 2
        '
        'fraDadosProcesso
        '
        Me.fraDadosProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraDadosProcesso.Controls.Add(Me.chkCamposProcesso)
        Me.fraDadosProcesso.Controls.Add(Me.chkNrDistribuicao)
        Me.fraDadosProcesso.Controls.Add(Me.lblPermiteAlteracao)
        Me.fraDadosProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDadosProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDadosProcesso.Location = New System.Drawing.Point(22, 216)
        Me.fraDadosProcesso.Name = "fraDadosProcesso"
        Me.fraDadosProcesso.Size = New System.Drawing.Size(628, 49)
        Me.fraDadosProcesso.TabIndex = 87
        Me.fraDadosProcesso.TabStop = False
        Me.fraDadosProcesso.Text = "Dados do Processo "
        '
        'chkCamposProcesso
        '
        Me.chkCamposProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.chkCamposProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCamposProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCamposProcesso.Location = New System.Drawing.Point(345, 20)
        Me.chkCamposProcesso.Name = "chkCamposProcesso"
        Me.chkCamposProcesso.Size = New System.Drawing.Size(168, 18)
        Me.chkCamposProcesso.TabIndex = 7
        Me.chkCamposProcesso.Text = "Área/Tipo de Ação/Assunto"
        Me.chkCamposProcesso.UseVisualStyleBackColor = False
        '
        'chkNrDistribuicao
        '
        Me.chkNrDistribuicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkNrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNrDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNrDistribuicao.Location = New System.Drawing.Point(162, 20)
        Me.chkNrDistribuicao.Name = "chkNrDistribuicao"
        Me.chkNrDistribuicao.Size = New System.Drawing.Size(166, 18)
        Me.chkNrDistribuicao.TabIndex = 6
        Me.chkNrDistribuicao.Text = "Número/Data da Distribuição"
        Me.chkNrDistribuicao.UseVisualStyleBackColor = False
        '
        'lblPermiteAlteracao
        '
        Me.lblPermiteAlteracao.AutoSize = True
        Me.lblPermiteAlteracao.BackColor = System.Drawing.SystemColors.Control
        Me.lblPermiteAlteracao.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblPermiteAlteracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPermiteAlteracao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPermiteAlteracao.Location = New System.Drawing.Point(79, 23)
        Me.lblPermiteAlteracao.Name = "lblPermiteAlteracao"
        Me.lblPermiteAlteracao.Size = New System.Drawing.Size(77, 13)
        Me.lblPermiteAlteracao.TabIndex = 91
        Me.lblPermiteAlteracao.Text = "Permite alterar:"
        Me.lblPermiteAlteracao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(43, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Unidade da Federação:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUFPadrao
        '
        Me.lblUFPadrao.BackColor = System.Drawing.SystemColors.Window
        Me.lblUFPadrao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUFPadrao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUFPadrao.Location = New System.Drawing.Point(186, 137)
        Me.lblUFPadrao.Name = "lblUFPadrao"
        Me.lblUFPadrao.Size = New System.Drawing.Size(425, 13)
        Me.lblUFPadrao.TabIndex = 88
        '
        'tabCustomizacao_TabPage1
        '
        Me.tabCustomizacao_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.Label2)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.trgFormulario)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.mskcdPessoa)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.mskcdArea)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.mskcdTipoacao)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.mskcdAssunto)
        Me.tabCustomizacao_TabPage1.Controls.Add(Me.chkAnexaDocAutomaticamente)
        Me.tabCustomizacao_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage1.Name = "tabCustomizacao_TabPage1"
        Me.tabCustomizacao_TabPage1.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage1.TabIndex = 1
        Me.tabCustomizacao_TabPage1.Text = "Execução Fiscal"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(99, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(373, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Formulários para Impressão Simultânea a Geração de Processos em Lote"
        '
        'trgFormulario
        '
        Me.trgFormulario.AutoRedraw = True
        Me.trgFormulario.Editable = True
        Me.trgFormulario.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFormulario.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgFormulario.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Formulário"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn1.HelpButton = True
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 21
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn1.Width = 28
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Descrição do Formulário"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.HelpButton = True
        SuGridColumn2.Length = 56
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn2.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn2.Width = 35
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.NUMERIC
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Nº de Vias"
        SuGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.Length = 2
        SuGridColumn3.Mask = "##"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn3.Width = 10
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Imprime"
        SuGridColumn4.Length = 1
        SuGridColumn4.Mask = "&"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridVListItem1.Data = "na Impressora"
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "em Vídeo"
        SuGridVListItem2.Text = ""
        SuGridColumn4.VList.Add(SuGridVListItem1)
        SuGridColumn4.VList.Add(SuGridVListItem2)
        SuGridColumn4.VListStyle = PrilaLio.SUGridVListStyle.Combo
        SuGridColumn4.VListType = PrilaLio.SUGridVListType.Text
        SuGridColumn4.Width = 7
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgFormulario.Layouts.Add(SuGridLayout1)
        Me.trgFormulario.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgFormulario.Location = New System.Drawing.Point(99, 161)
        Me.trgFormulario.Name = "trgFormulario"
        Me.trgFormulario.RemoveEmptyRowOnExit = True
        Me.trgFormulario.Size = New System.Drawing.Size(540, 106)
        Me.trgFormulario.TabIndex = 12
        '
        'mskcdPessoa
        '
        Me.mskcdPessoa.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdPessoa.Caption = "Autor Padrão:"
        Me.mskcdPessoa.ConsiderNullAsZero = False
        Me.mskcdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoa.DescriptionLength = 30
        Me.mskcdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoa.HelpButton = True
        Me.mskcdPessoa.KeyPreview = True
        Me.mskcdPessoa.Location = New System.Drawing.Point(23, 111)
        Me.mskcdPessoa.Mask = "##############"
        Me.mskcdPessoa.Name = "mskcdPessoa"
        Me.mskcdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdPessoa.Size = New System.Drawing.Size(539, 20)
        Me.mskcdPessoa.TabIndex = 11
        '
        'mskcdArea
        '
        Me.mskcdArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdArea.Caption = "Área:"
        Me.mskcdArea.ConsiderNullAsZero = False
        Me.mskcdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdArea.DescriptionLength = 40
        Me.mskcdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdArea.HelpButton = True
        Me.mskcdArea.KeyPreview = True
        Me.mskcdArea.Location = New System.Drawing.Point(64, 35)
        Me.mskcdArea.Mask = "###"
        Me.mskcdArea.Name = "mskcdArea"
        Me.mskcdArea.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdArea.Size = New System.Drawing.Size(533, 20)
        Me.mskcdArea.TabIndex = 8
        '
        'mskcdTipoacao
        '
        Me.mskcdTipoacao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdTipoacao.Caption = "Tipo de Ação:"
        Me.mskcdTipoacao.ConsiderNullAsZero = False
        Me.mskcdTipoacao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdTipoacao.DescriptionLength = 40
        Me.mskcdTipoacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTipoacao.HelpButton = True
        Me.mskcdTipoacao.KeyPreview = True
        Me.mskcdTipoacao.Location = New System.Drawing.Point(24, 60)
        Me.mskcdTipoacao.Mask = "###"
        Me.mskcdTipoacao.Name = "mskcdTipoacao"
        Me.mskcdTipoacao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdTipoacao.Size = New System.Drawing.Size(573, 20)
        Me.mskcdTipoacao.TabIndex = 9
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.DescriptionLength = 40
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(48, 86)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskcdAssunto.Size = New System.Drawing.Size(549, 20)
        Me.mskcdAssunto.TabIndex = 10
        '
        'chkAnexaDocAutomaticamente
        '
        Me.chkAnexaDocAutomaticamente.BackColor = System.Drawing.SystemColors.Control
        Me.chkAnexaDocAutomaticamente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnexaDocAutomaticamente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAnexaDocAutomaticamente.Location = New System.Drawing.Point(99, 274)
        Me.chkAnexaDocAutomaticamente.Name = "chkAnexaDocAutomaticamente"
        Me.chkAnexaDocAutomaticamente.Size = New System.Drawing.Size(215, 18)
        Me.chkAnexaDocAutomaticamente.TabIndex = 13
        Me.chkAnexaDocAutomaticamente.Text = "Anexar Documentos Automaticamente"
        Me.chkAnexaDocAutomaticamente.UseVisualStyleBackColor = False
        '
        'tabCustomizacao_TabPage2
        '
        Me.tabCustomizacao_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage2.Controls.Add(Me.tabDetalhesTJERJ)
        Me.tabCustomizacao_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage2.Name = "tabCustomizacao_TabPage2"
        Me.tabCustomizacao_TabPage2.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage2.TabIndex = 2
        Me.tabCustomizacao_TabPage2.Text = "Parâmetros TJRJ"
        '
        'tabDetalhesTJERJ
        '
        Me.tabDetalhesTJERJ.Controls.Add(Me.tabDetalhesTJERJ_TabPage0)
        Me.tabDetalhesTJERJ.Controls.Add(Me.tabDetalhesTJERJ_TabPage1)
        Me.tabDetalhesTJERJ.Controls.Add(Me.tabDetalhesTJERJ_TabPage2)
        Me.tabDetalhesTJERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDetalhesTJERJ.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDetalhesTJERJ.Location = New System.Drawing.Point(8, 12)
        Me.tabDetalhesTJERJ.Multiline = True
        Me.tabDetalhesTJERJ.Name = "tabDetalhesTJERJ"
        Me.tabDetalhesTJERJ.SelectedIndex = 0
        Me.tabDetalhesTJERJ.ShowToolTips = True
        Me.tabDetalhesTJERJ.Size = New System.Drawing.Size(651, 305)
        Me.tabDetalhesTJERJ.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDetalhesTJERJ.Tab = CType(0, Short)
        Me.tabDetalhesTJERJ.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDetalhesTJERJ.TabIndex = 14
        Me.tabDetalhesTJERJ.TabMaxWidth = 0.0!
        '
        'tabDetalhesTJERJ_TabPage0
        '
        Me.tabDetalhesTJERJ_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDetalhesTJERJ_TabPage0.Controls.Add(Me.mskCCTJERJ)
        Me.tabDetalhesTJERJ_TabPage0.Controls.Add(Me.mskCCCAARJ)
        Me.tabDetalhesTJERJ_TabPage0.Controls.Add(Me.mskCCFUNDPERJ_Tipo1)
        Me.tabDetalhesTJERJ_TabPage0.Controls.Add(Me.mskCCFUNPERJ_Tipo1)
        Me.tabDetalhesTJERJ_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDetalhesTJERJ_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDetalhesTJERJ_TabPage0.Name = "tabDetalhesTJERJ_TabPage0"
        Me.tabDetalhesTJERJ_TabPage0.Size = New System.Drawing.Size(643, 277)
        Me.tabDetalhesTJERJ_TabPage0.TabIndex = 0
        Me.tabDetalhesTJERJ_TabPage0.Text = "Detalhe Tipo 1"
        '
        'mskCCTJERJ
        '
        Me.mskCCTJERJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCTJERJ.Caption = "Conta-corrente TJERJ:"
        Me.mskCCTJERJ.ConsiderNullAsZero = False
        Me.mskCCTJERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCTJERJ.KeyPreview = True
        Me.mskCCTJERJ.Location = New System.Drawing.Point(124, 48)
        Me.mskCCTJERJ.MaxLength = 10
        Me.mskCCTJERJ.Name = "mskCCTJERJ"
        Me.mskCCTJERJ.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCTJERJ.Size = New System.Drawing.Size(219, 20)
        Me.mskCCTJERJ.TabIndex = 15
        '
        'mskCCCAARJ
        '
        Me.mskCCCAARJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCCAARJ.Caption = "Conta-corrente CAARJ:"
        Me.mskCCCAARJ.ConsiderNullAsZero = False
        Me.mskCCCAARJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCCAARJ.KeyPreview = True
        Me.mskCCCAARJ.Location = New System.Drawing.Point(120, 88)
        Me.mskCCCAARJ.MaxLength = 10
        Me.mskCCCAARJ.Name = "mskCCCAARJ"
        Me.mskCCCAARJ.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCCAARJ.Size = New System.Drawing.Size(223, 20)
        Me.mskCCCAARJ.TabIndex = 16
        '
        'mskCCFUNDPERJ_Tipo1
        '
        Me.mskCCFUNDPERJ_Tipo1.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCFUNDPERJ_Tipo1.Caption = "Conta-corrente FUNDPERJ:"
        Me.mskCCFUNDPERJ_Tipo1.ConsiderNullAsZero = False
        Me.mskCCFUNDPERJ_Tipo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCFUNDPERJ_Tipo1.KeyPreview = True
        Me.mskCCFUNDPERJ_Tipo1.Location = New System.Drawing.Point(96, 128)
        Me.mskCCFUNDPERJ_Tipo1.MaxLength = 10
        Me.mskCCFUNDPERJ_Tipo1.Name = "mskCCFUNDPERJ_Tipo1"
        Me.mskCCFUNDPERJ_Tipo1.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCFUNDPERJ_Tipo1.Size = New System.Drawing.Size(247, 20)
        Me.mskCCFUNDPERJ_Tipo1.TabIndex = 17
        '
        'mskCCFUNPERJ_Tipo1
        '
        Me.mskCCFUNPERJ_Tipo1.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCFUNPERJ_Tipo1.Caption = "Conta-corrente FUNPERJ:"
        Me.mskCCFUNPERJ_Tipo1.ConsiderNullAsZero = False
        Me.mskCCFUNPERJ_Tipo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCFUNPERJ_Tipo1.KeyPreview = True
        Me.mskCCFUNPERJ_Tipo1.Location = New System.Drawing.Point(104, 168)
        Me.mskCCFUNPERJ_Tipo1.MaxLength = 10
        Me.mskCCFUNPERJ_Tipo1.Name = "mskCCFUNPERJ_Tipo1"
        Me.mskCCFUNPERJ_Tipo1.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCFUNPERJ_Tipo1.Size = New System.Drawing.Size(239, 20)
        Me.mskCCFUNPERJ_Tipo1.TabIndex = 18
        '
        'tabDetalhesTJERJ_TabPage1
        '
        Me.tabDetalhesTJERJ_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskContaFUNPERJ_Tipo3)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskQdtParcelasAcordo)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskContaFundPerj)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskCCTaxaJudiciaria)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskCCAcrescimo)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskcdCCDistribuidor)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskcdCAARJ)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskcdAtosDistribuidores)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskcdAtosEscrivoesDividaAtiva)
        Me.tabDetalhesTJERJ_TabPage1.Controls.Add(Me.mskcdAtosOficiaisJustica)
        Me.tabDetalhesTJERJ_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDetalhesTJERJ_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDetalhesTJERJ_TabPage1.Name = "tabDetalhesTJERJ_TabPage1"
        Me.tabDetalhesTJERJ_TabPage1.Size = New System.Drawing.Size(643, 277)
        Me.tabDetalhesTJERJ_TabPage1.TabIndex = 1
        Me.tabDetalhesTJERJ_TabPage1.Text = "Detalhe Tipo 3"
        '
        'mskContaFUNPERJ_Tipo3
        '
        Me.mskContaFUNPERJ_Tipo3.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskContaFUNPERJ_Tipo3.Caption = "Conta do FUNPERJ:"
        Me.mskContaFUNPERJ_Tipo3.ConsiderNullAsZero = False
        Me.mskContaFUNPERJ_Tipo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContaFUNPERJ_Tipo3.KeyPreview = True
        Me.mskContaFUNPERJ_Tipo3.Location = New System.Drawing.Point(212, 173)
        Me.mskContaFUNPERJ_Tipo3.MaxLength = 10
        Me.mskContaFUNPERJ_Tipo3.Name = "mskContaFUNPERJ_Tipo3"
        Me.mskContaFUNPERJ_Tipo3.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskContaFUNPERJ_Tipo3.Size = New System.Drawing.Size(211, 20)
        Me.mskContaFUNPERJ_Tipo3.TabIndex = 25
        '
        'mskQdtParcelasAcordo
        '
        Me.mskQdtParcelasAcordo.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskQdtParcelasAcordo.Caption = "Quantidade de parcelas acordo:"
        Me.mskQdtParcelasAcordo.ConsiderNullAsZero = False
        Me.mskQdtParcelasAcordo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskQdtParcelasAcordo.KeyPreview = True
        Me.mskQdtParcelasAcordo.Location = New System.Drawing.Point(160, 222)
        Me.mskQdtParcelasAcordo.MaxLength = 3
        Me.mskQdtParcelasAcordo.Name = "mskQdtParcelasAcordo"
        Me.mskQdtParcelasAcordo.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskQdtParcelasAcordo.Size = New System.Drawing.Size(263, 20)
        Me.mskQdtParcelasAcordo.TabIndex = 27
        Me.mskQdtParcelasAcordo.WhatsThisHelpID = 3
        '
        'mskContaFundPerj
        '
        Me.mskContaFundPerj.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskContaFundPerj.Caption = "Conta do FUNDPERJ:"
        Me.mskContaFundPerj.ConsiderNullAsZero = False
        Me.mskContaFundPerj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContaFundPerj.KeyPreview = True
        Me.mskContaFundPerj.Location = New System.Drawing.Point(204, 197)
        Me.mskContaFundPerj.MaxLength = 10
        Me.mskContaFundPerj.Name = "mskContaFundPerj"
        Me.mskContaFundPerj.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskContaFundPerj.Size = New System.Drawing.Size(219, 20)
        Me.mskContaFundPerj.TabIndex = 26
        '
        'mskCCTaxaJudiciaria
        '
        Me.mskCCTaxaJudiciaria.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCTaxaJudiciaria.Caption = "Código de Receita 'Taxa Judiciária':"
        Me.mskCCTaxaJudiciaria.ConsiderNullAsZero = False
        Me.mskCCTaxaJudiciaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCTaxaJudiciaria.KeyPreview = True
        Me.mskCCTaxaJudiciaria.Location = New System.Drawing.Point(140, 95)
        Me.mskCCTaxaJudiciaria.MaxLength = 5
        Me.mskCCTaxaJudiciaria.Name = "mskCCTaxaJudiciaria"
        Me.mskCCTaxaJudiciaria.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCTaxaJudiciaria.Size = New System.Drawing.Size(283, 20)
        Me.mskCCTaxaJudiciaria.TabIndex = 22
        '
        'mskCCAcrescimo
        '
        Me.mskCCAcrescimo.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCCAcrescimo.Caption = "Conta Corrente 'Acréscimo 20%':"
        Me.mskCCAcrescimo.ConsiderNullAsZero = False
        Me.mskCCAcrescimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCCAcrescimo.KeyPreview = True
        Me.mskCCAcrescimo.Location = New System.Drawing.Point(156, 148)
        Me.mskCCAcrescimo.MaxLength = 10
        Me.mskCCAcrescimo.Name = "mskCCAcrescimo"
        Me.mskCCAcrescimo.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskCCAcrescimo.Size = New System.Drawing.Size(267, 20)
        Me.mskCCAcrescimo.TabIndex = 24
        '
        'mskcdCCDistribuidor
        '
        Me.mskcdCCDistribuidor.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdCCDistribuidor.Caption = "Conta Corrente 'Distribuidor Privatizado':"
        Me.mskcdCCDistribuidor.ConsiderNullAsZero = False
        Me.mskcdCCDistribuidor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCCDistribuidor.KeyPreview = True
        Me.mskcdCCDistribuidor.Location = New System.Drawing.Point(124, 121)
        Me.mskcdCCDistribuidor.MaxLength = 10
        Me.mskcdCCDistribuidor.Name = "mskcdCCDistribuidor"
        Me.mskcdCCDistribuidor.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskcdCCDistribuidor.Size = New System.Drawing.Size(299, 20)
        Me.mskcdCCDistribuidor.TabIndex = 23
        '
        'mskcdCAARJ
        '
        Me.mskcdCAARJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdCAARJ.Caption = "Código de Receita 'CAARJ':"
        Me.mskcdCAARJ.ConsiderNullAsZero = False
        Me.mskcdCAARJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCAARJ.KeyPreview = True
        Me.mskcdCAARJ.Location = New System.Drawing.Point(180, 20)
        Me.mskcdCAARJ.MaxLength = 5
        Me.mskcdCAARJ.Name = "mskcdCAARJ"
        Me.mskcdCAARJ.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskcdCAARJ.Size = New System.Drawing.Size(243, 20)
        Me.mskcdCAARJ.TabIndex = 19
        '
        'mskcdAtosDistribuidores
        '
        Me.mskcdAtosDistribuidores.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAtosDistribuidores.Caption = "Código de Receita 'Atos dos Distribuidores':"
        Me.mskcdAtosDistribuidores.ConsiderNullAsZero = False
        Me.mskcdAtosDistribuidores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAtosDistribuidores.KeyPreview = True
        Me.mskcdAtosDistribuidores.Location = New System.Drawing.Point(304, 252)
        Me.mskcdAtosDistribuidores.MaxLength = 5
        Me.mskcdAtosDistribuidores.Name = "mskcdAtosDistribuidores"
        Me.mskcdAtosDistribuidores.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskcdAtosDistribuidores.Size = New System.Drawing.Size(319, 20)
        Me.mskcdAtosDistribuidores.TabIndex = 28
        Me.mskcdAtosDistribuidores.Visible = False
        '
        'mskcdAtosEscrivoesDividaAtiva
        '
        Me.mskcdAtosEscrivoesDividaAtiva.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAtosEscrivoesDividaAtiva.Caption = "Código de Receita 'Atos dos Escrivões Dívida Ativa':"
        Me.mskcdAtosEscrivoesDividaAtiva.ConsiderNullAsZero = False
        Me.mskcdAtosEscrivoesDividaAtiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAtosEscrivoesDividaAtiva.KeyPreview = True
        Me.mskcdAtosEscrivoesDividaAtiva.Location = New System.Drawing.Point(60, 69)
        Me.mskcdAtosEscrivoesDividaAtiva.MaxLength = 5
        Me.mskcdAtosEscrivoesDividaAtiva.Name = "mskcdAtosEscrivoesDividaAtiva"
        Me.mskcdAtosEscrivoesDividaAtiva.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskcdAtosEscrivoesDividaAtiva.Size = New System.Drawing.Size(363, 20)
        Me.mskcdAtosEscrivoesDividaAtiva.TabIndex = 21
        '
        'mskcdAtosOficiaisJustica
        '
        Me.mskcdAtosOficiaisJustica.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAtosOficiaisJustica.Caption = "Código de Receita 'Atos dos Oficiais de Justiça':"
        Me.mskcdAtosOficiaisJustica.ConsiderNullAsZero = False
        Me.mskcdAtosOficiaisJustica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAtosOficiaisJustica.KeyPreview = True
        Me.mskcdAtosOficiaisJustica.Location = New System.Drawing.Point(84, 44)
        Me.mskcdAtosOficiaisJustica.MaxLength = 5
        Me.mskcdAtosOficiaisJustica.Name = "mskcdAtosOficiaisJustica"
        Me.mskcdAtosOficiaisJustica.RejectedCharacters = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvXxZzWwYy,.;/'!@#$%¨&*()_-+=*`´{[}]" &
    "^~?:><|"""
        Me.mskcdAtosOficiaisJustica.Size = New System.Drawing.Size(339, 20)
        Me.mskcdAtosOficiaisJustica.TabIndex = 20
        '
        'tabDetalhesTJERJ_TabPage2
        '
        Me.tabDetalhesTJERJ_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabDetalhesTJERJ_TabPage2.Controls.Add(Me.mskLogin)
        Me.tabDetalhesTJERJ_TabPage2.Controls.Add(Me.mskSenha)
        Me.tabDetalhesTJERJ_TabPage2.Controls.Add(Me.mskLink)
        Me.tabDetalhesTJERJ_TabPage2.Controls.Add(Me.optTpEnvio_000)
        Me.tabDetalhesTJERJ_TabPage2.Controls.Add(Me.optTpEnvio_001)
        Me.tabDetalhesTJERJ_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDetalhesTJERJ_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabDetalhesTJERJ_TabPage2.Name = "tabDetalhesTJERJ_TabPage2"
        Me.tabDetalhesTJERJ_TabPage2.Size = New System.Drawing.Size(643, 277)
        Me.tabDetalhesTJERJ_TabPage2.TabIndex = 2
        Me.tabDetalhesTJERJ_TabPage2.Text = "Configuração Envio de Taxas"
        '
        'mskLogin
        '
        Me.mskLogin.Caption = "Login:"
        Me.mskLogin.ConsiderNullAsZero = False
        Me.mskLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLogin.KeyPreview = True
        Me.mskLogin.Location = New System.Drawing.Point(112, 44)
        Me.mskLogin.MaxLength = 32767
        Me.mskLogin.Name = "mskLogin"
        Me.mskLogin.Size = New System.Drawing.Size(169, 20)
        Me.mskLogin.TabIndex = 31
        '
        'mskSenha
        '
        Me.mskSenha.Caption = "Senha:"
        Me.mskSenha.ConsiderNullAsZero = False
        Me.mskSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSenha.KeyPreview = True
        Me.mskSenha.Location = New System.Drawing.Point(108, 84)
        Me.mskSenha.MaxLength = 20
        Me.mskSenha.Name = "mskSenha"
        Me.mskSenha.PasswordChar = "*"
        Me.mskSenha.Size = New System.Drawing.Size(173, 20)
        Me.mskSenha.TabIndex = 32
        '
        'mskLink
        '
        Me.mskLink.Caption = "Endereço Web Service:"
        Me.mskLink.ConsiderNullAsZero = False
        Me.mskLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLink.KeyPreview = True
        Me.mskLink.Location = New System.Drawing.Point(28, 124)
        Me.mskLink.MaxLength = 255
        Me.mskLink.Name = "mskLink"
        Me.mskLink.Size = New System.Drawing.Size(589, 20)
        Me.mskLink.TabIndex = 33
        '
        'optTpEnvio_000
        '
        Me.optTpEnvio_000.BackColor = System.Drawing.SystemColors.Control
        Me.optTpEnvio_000.Checked = True
        Me.optTpEnvio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpEnvio_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpEnvio_000.Location = New System.Drawing.Point(24, 12)
        Me.optTpEnvio_000.Name = "optTpEnvio_000"
        Me.optTpEnvio_000.Size = New System.Drawing.Size(155, 18)
        Me.optTpEnvio_000.TabIndex = 29
        Me.optTpEnvio_000.TabStop = True
        Me.optTpEnvio_000.Text = "Tipo de Envio por arquivo"
        Me.optTpEnvio_000.UseVisualStyleBackColor = False
        '
        'optTpEnvio_001
        '
        Me.optTpEnvio_001.BackColor = System.Drawing.SystemColors.Control
        Me.optTpEnvio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpEnvio_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpEnvio_001.Location = New System.Drawing.Point(184, 12)
        Me.optTpEnvio_001.Name = "optTpEnvio_001"
        Me.optTpEnvio_001.Size = New System.Drawing.Size(187, 18)
        Me.optTpEnvio_001.TabIndex = 30
        Me.optTpEnvio_001.TabStop = True
        Me.optTpEnvio_001.Text = "Tipo de Envio por Web Service"
        Me.optTpEnvio_001.UseVisualStyleBackColor = False
        '
        'tabCustomizacao_TabPage3
        '
        Me.tabCustomizacao_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage3.Controls.Add(Me.Label6)
        Me.tabCustomizacao_TabPage3.Controls.Add(Me.trgCodigoProcessoSP)
        Me.tabCustomizacao_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage3.Name = "tabCustomizacao_TabPage3"
        Me.tabCustomizacao_TabPage3.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage3.TabIndex = 3
        Me.tabCustomizacao_TabPage3.Text = "Parâmetros TJSP"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(174, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 18)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "Código do Processo Sequencial de SP"
        '
        'trgCodigoProcessoSP
        '
        Me.trgCodigoProcessoSP.AutoRedraw = True
        Me.trgCodigoProcessoSP.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCodigoProcessoSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCodigoProcessoSP.KeyPreview = True
        SuGridColumn5.DataType = PrilaLio.SUGridColumnDataType.NUMERIC
        SuGridColumn5.Editable = True
        SuGridColumn5.Header = "Ano"
        SuGridColumn5.Length = 0
        SuGridColumn5.Mask = "####"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn5.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn5.Width = 10
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.DataType = PrilaLio.SUGridColumnDataType.NUMERIC
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Último Código do Processo"
        SuGridColumn6.Length = 0
        SuGridColumn6.Mask = "####"
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn6.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn6.Width = 29
        SuGridColumn6.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn5)
        SuGridLayout2.Columns.Add(SuGridColumn6)
        Me.trgCodigoProcessoSP.Layouts.Add(SuGridLayout2)
        Me.trgCodigoProcessoSP.Location = New System.Drawing.Point(175, 108)
        Me.trgCodigoProcessoSP.Name = "trgCodigoProcessoSP"
        Me.trgCodigoProcessoSP.Size = New System.Drawing.Size(286, 124)
        Me.trgCodigoProcessoSP.TabIndex = 34
        Me.trgCodigoProcessoSP.UserLayout = False
        '
        'tabCustomizacao_TabPage4
        '
        Me.tabCustomizacao_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage4.Controls.Add(Me.tabSAJConfCert)
        Me.tabCustomizacao_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage4.Name = "tabCustomizacao_TabPage4"
        Me.tabCustomizacao_TabPage4.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage4.TabIndex = 4
        Me.tabCustomizacao_TabPage4.Text = "Parâmetros TJ-SAJ"
        '
        'tabSAJConfCert
        '
        Me.tabSAJConfCert.Controls.Add(Me.tabSAJConfCert_TabPage0)
        Me.tabSAJConfCert.Controls.Add(Me.tabSAJConfCert_TabPage1)
        Me.tabSAJConfCert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSAJConfCert.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabSAJConfCert.Location = New System.Drawing.Point(8, 12)
        Me.tabSAJConfCert.Multiline = True
        Me.tabSAJConfCert.Name = "tabSAJConfCert"
        Me.tabSAJConfCert.SelectedIndex = 0
        Me.tabSAJConfCert.ShowToolTips = True
        Me.tabSAJConfCert.Size = New System.Drawing.Size(653, 365)
        Me.tabSAJConfCert.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabSAJConfCert.Tab = CType(0, Short)
        Me.tabSAJConfCert.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabSAJConfCert.TabIndex = 93
        Me.tabSAJConfCert.TabMaxWidth = 0.0!
        '
        'tabSAJConfCert_TabPage0
        '
        Me.tabSAJConfCert_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.sspAtualizaIntegracao)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskSAJFasePetInicial)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.chkSAJIntegraAutomatico)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.chkSAJIntegra)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskSAJURLWebservice)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskSAJcdDocPetInicial)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskSAJFasePetIntermediaria)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskSAJFaseIntimacao)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskProcuradorPrincipal)
        Me.tabSAJConfCert_TabPage0.Controls.Add(Me.mskTipoCompromissoIntimacao)
        Me.tabSAJConfCert_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSAJConfCert_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabSAJConfCert_TabPage0.Name = "tabSAJConfCert_TabPage0"
        Me.tabSAJConfCert_TabPage0.Size = New System.Drawing.Size(645, 337)
        Me.tabSAJConfCert_TabPage0.TabIndex = 0
        Me.tabSAJConfCert_TabPage0.Text = "Configuração"
        '
        'sspAtualizaIntegracao
        '
        Me.sspAtualizaIntegracao.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.sspAtualizaIntegracao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.sspAtualizaIntegracao.Controls.Add(Me.cmdFechar)
        Me.sspAtualizaIntegracao.Controls.Add(Me.cmdCarregar)
        Me.sspAtualizaIntegracao.Controls.Add(Me.chkTipoDocumento)
        Me.sspAtualizaIntegracao.Controls.Add(Me.chkTipoDiversa)
        Me.sspAtualizaIntegracao.Controls.Add(Me.chkAssunto)
        Me.sspAtualizaIntegracao.Controls.Add(Me.chkCompetenciaeClasse)
        Me.sspAtualizaIntegracao.Controls.Add(Me.chkForo)
        Me.sspAtualizaIntegracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sspAtualizaIntegracao.ForeColor = System.Drawing.SystemColors.Control
        Me.sspAtualizaIntegracao.Location = New System.Drawing.Point(240, 88)
        Me.sspAtualizaIntegracao.Name = "sspAtualizaIntegracao"
        Me.sspAtualizaIntegracao.Size = New System.Drawing.Size(165, 161)
        Me.sspAtualizaIntegracao.TabIndex = 105
        Me.sspAtualizaIntegracao.Visible = False
        '
        'cmdFechar
        '
        Me.cmdFechar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFechar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFechar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFechar.Location = New System.Drawing.Point(104, 132)
        Me.cmdFechar.Name = "cmdFechar"
        Me.cmdFechar.Size = New System.Drawing.Size(53, 21)
        Me.cmdFechar.TabIndex = 111
        Me.cmdFechar.Text = "Fechar"
        Me.cmdFechar.UseVisualStyleBackColor = False
        '
        'cmdCarregar
        '
        Me.cmdCarregar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCarregar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCarregar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCarregar.Location = New System.Drawing.Point(8, 132)
        Me.cmdCarregar.Name = "cmdCarregar"
        Me.cmdCarregar.Size = New System.Drawing.Size(93, 21)
        Me.cmdCarregar.TabIndex = 110
        Me.cmdCarregar.Text = "Carregar Dados"
        Me.cmdCarregar.UseVisualStyleBackColor = False
        '
        'chkTipoDocumento
        '
        Me.chkTipoDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoDocumento.Location = New System.Drawing.Point(12, 108)
        Me.chkTipoDocumento.Name = "chkTipoDocumento"
        Me.chkTipoDocumento.Size = New System.Drawing.Size(135, 18)
        Me.chkTipoDocumento.TabIndex = 109
        Me.chkTipoDocumento.Text = "Tipos de Documento"
        Me.chkTipoDocumento.UseVisualStyleBackColor = False
        '
        'chkTipoDiversa
        '
        Me.chkTipoDiversa.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoDiversa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoDiversa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoDiversa.Location = New System.Drawing.Point(12, 84)
        Me.chkTipoDiversa.Name = "chkTipoDiversa"
        Me.chkTipoDiversa.Size = New System.Drawing.Size(135, 18)
        Me.chkTipoDiversa.TabIndex = 108
        Me.chkTipoDiversa.Text = "Tipos Diversas"
        Me.chkTipoDiversa.UseVisualStyleBackColor = False
        '
        'chkAssunto
        '
        Me.chkAssunto.BackColor = System.Drawing.SystemColors.Control
        Me.chkAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAssunto.Location = New System.Drawing.Point(12, 60)
        Me.chkAssunto.Name = "chkAssunto"
        Me.chkAssunto.Size = New System.Drawing.Size(135, 18)
        Me.chkAssunto.TabIndex = 107
        Me.chkAssunto.Text = "Assunto"
        Me.chkAssunto.UseVisualStyleBackColor = False
        '
        'chkCompetenciaeClasse
        '
        Me.chkCompetenciaeClasse.BackColor = System.Drawing.SystemColors.Control
        Me.chkCompetenciaeClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompetenciaeClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompetenciaeClasse.Location = New System.Drawing.Point(12, 36)
        Me.chkCompetenciaeClasse.Name = "chkCompetenciaeClasse"
        Me.chkCompetenciaeClasse.Size = New System.Drawing.Size(135, 18)
        Me.chkCompetenciaeClasse.TabIndex = 106
        Me.chkCompetenciaeClasse.Text = "Competência e Classe"
        Me.chkCompetenciaeClasse.UseVisualStyleBackColor = False
        '
        'chkForo
        '
        Me.chkForo.BackColor = System.Drawing.SystemColors.Control
        Me.chkForo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkForo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkForo.Location = New System.Drawing.Point(12, 12)
        Me.chkForo.Name = "chkForo"
        Me.chkForo.Size = New System.Drawing.Size(135, 18)
        Me.chkForo.TabIndex = 105
        Me.chkForo.Text = "Foro"
        Me.chkForo.UseVisualStyleBackColor = False
        '
        'mskSAJFasePetInicial
        '
        Me.mskSAJFasePetInicial.BackColor = System.Drawing.SystemColors.Control
        Me.mskSAJFasePetInicial.Caption = "Fase do Peticionamento Inicial:"
        Me.mskSAJFasePetInicial.ConsiderNullAsZero = False
        Me.mskSAJFasePetInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJFasePetInicial.HelpButton = True
        Me.mskSAJFasePetInicial.KeyPreview = True
        Me.mskSAJFasePetInicial.Location = New System.Drawing.Point(66, 94)
        Me.mskSAJFasePetInicial.Locked6 = True
        Me.mskSAJFasePetInicial.MaxLength = 50
        Me.mskSAJFasePetInicial.Name = "mskSAJFasePetInicial"
        Me.mskSAJFasePetInicial.Size = New System.Drawing.Size(549, 20)
        Me.mskSAJFasePetInicial.TabIndex = 38
        '
        'chkSAJIntegraAutomatico
        '
        Me.chkSAJIntegraAutomatico.BackColor = System.Drawing.SystemColors.Control
        Me.chkSAJIntegraAutomatico.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSAJIntegraAutomatico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSAJIntegraAutomatico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSAJIntegraAutomatico.Location = New System.Drawing.Point(97, 74)
        Me.chkSAJIntegraAutomatico.Name = "chkSAJIntegraAutomatico"
        Me.chkSAJIntegraAutomatico.Size = New System.Drawing.Size(139, 18)
        Me.chkSAJIntegraAutomatico.TabIndex = 37
        Me.chkSAJIntegraAutomatico.Text = "I&ntegração automática:"
        Me.chkSAJIntegraAutomatico.UseVisualStyleBackColor = False
        '
        'chkSAJIntegra
        '
        Me.chkSAJIntegra.BackColor = System.Drawing.SystemColors.Control
        Me.chkSAJIntegra.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSAJIntegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSAJIntegra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSAJIntegra.Location = New System.Drawing.Point(5, 24)
        Me.chkSAJIntegra.Name = "chkSAJIntegra"
        Me.chkSAJIntegra.Size = New System.Drawing.Size(231, 18)
        Me.chkSAJIntegra.TabIndex = 35
        Me.chkSAJIntegra.Text = "R&ealizar integração do TJ através do SAJ:"
        Me.chkSAJIntegra.UseVisualStyleBackColor = False
        '
        'mskSAJURLWebservice
        '
        Me.mskSAJURLWebservice.Caption = "URL Webservice:"
        Me.mskSAJURLWebservice.ConsiderNullAsZero = False
        Me.mskSAJURLWebservice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJURLWebservice.KeyPreview = True
        Me.mskSAJURLWebservice.Location = New System.Drawing.Point(126, 48)
        Me.mskSAJURLWebservice.MaxLength = 300
        Me.mskSAJURLWebservice.Name = "mskSAJURLWebservice"
        Me.mskSAJURLWebservice.Size = New System.Drawing.Size(489, 20)
        Me.mskSAJURLWebservice.TabIndex = 36
        '
        'mskSAJcdDocPetInicial
        '
        Me.mskSAJcdDocPetInicial.BackColor = System.Drawing.SystemColors.Control
        Me.mskSAJcdDocPetInicial.Caption = "Modelo de Petição Inicial:"
        Me.mskSAJcdDocPetInicial.ConsiderNullAsZero = False
        Me.mskSAJcdDocPetInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJcdDocPetInicial.HelpButton = True
        Me.mskSAJcdDocPetInicial.KeyPreview = True
        Me.mskSAJcdDocPetInicial.Location = New System.Drawing.Point(89, 166)
        Me.mskSAJcdDocPetInicial.Locked6 = True
        Me.mskSAJcdDocPetInicial.MaxLength = 32767
        Me.mskSAJcdDocPetInicial.Name = "mskSAJcdDocPetInicial"
        Me.mskSAJcdDocPetInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskSAJcdDocPetInicial.Size = New System.Drawing.Size(527, 20)
        Me.mskSAJcdDocPetInicial.TabIndex = 41
        '
        'mskSAJFasePetIntermediaria
        '
        Me.mskSAJFasePetIntermediaria.BackColor = System.Drawing.SystemColors.Control
        Me.mskSAJFasePetIntermediaria.Caption = "Fase do Peticionamento Intermediário:"
        Me.mskSAJFasePetIntermediaria.ConsiderNullAsZero = False
        Me.mskSAJFasePetIntermediaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJFasePetIntermediaria.HelpButton = True
        Me.mskSAJFasePetIntermediaria.KeyPreview = True
        Me.mskSAJFasePetIntermediaria.Location = New System.Drawing.Point(34, 118)
        Me.mskSAJFasePetIntermediaria.Locked6 = True
        Me.mskSAJFasePetIntermediaria.MaxLength = 50
        Me.mskSAJFasePetIntermediaria.Name = "mskSAJFasePetIntermediaria"
        Me.mskSAJFasePetIntermediaria.Size = New System.Drawing.Size(581, 20)
        Me.mskSAJFasePetIntermediaria.TabIndex = 39
        '
        'mskSAJFaseIntimacao
        '
        Me.mskSAJFaseIntimacao.BackColor = System.Drawing.SystemColors.Control
        Me.mskSAJFaseIntimacao.Caption = "Fase da Intimação:"
        Me.mskSAJFaseIntimacao.ConsiderNullAsZero = False
        Me.mskSAJFaseIntimacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJFaseIntimacao.HelpButton = True
        Me.mskSAJFaseIntimacao.KeyPreview = True
        Me.mskSAJFaseIntimacao.Location = New System.Drawing.Point(121, 142)
        Me.mskSAJFaseIntimacao.Locked6 = True
        Me.mskSAJFaseIntimacao.MaxLength = 32767
        Me.mskSAJFaseIntimacao.Name = "mskSAJFaseIntimacao"
        Me.mskSAJFaseIntimacao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskSAJFaseIntimacao.Size = New System.Drawing.Size(495, 20)
        Me.mskSAJFaseIntimacao.TabIndex = 40
        '
        'mskProcuradorPrincipal
        '
        Me.mskProcuradorPrincipal.BackColor = System.Drawing.SystemColors.Control
        Me.mskProcuradorPrincipal.Caption = "Procurador Principal:"
        Me.mskProcuradorPrincipal.ConsiderNullAsZero = False
        Me.mskProcuradorPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcuradorPrincipal.HelpButton = True
        Me.mskProcuradorPrincipal.KeyPreview = True
        Me.mskProcuradorPrincipal.Location = New System.Drawing.Point(114, 192)
        Me.mskProcuradorPrincipal.Locked6 = True
        Me.mskProcuradorPrincipal.MaxLength = 32767
        Me.mskProcuradorPrincipal.Name = "mskProcuradorPrincipal"
        Me.mskProcuradorPrincipal.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskProcuradorPrincipal.Size = New System.Drawing.Size(503, 20)
        Me.mskProcuradorPrincipal.TabIndex = 43
        '
        'mskTipoCompromissoIntimacao
        '
        Me.mskTipoCompromissoIntimacao.BackColor = System.Drawing.SystemColors.Control
        Me.mskTipoCompromissoIntimacao.Caption = "Tipo de Compromisso da Intimação:"
        Me.mskTipoCompromissoIntimacao.ConsiderNullAsZero = False
        Me.mskTipoCompromissoIntimacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTipoCompromissoIntimacao.HelpButton = True
        Me.mskTipoCompromissoIntimacao.KeyPreview = True
        Me.mskTipoCompromissoIntimacao.Location = New System.Drawing.Point(46, 218)
        Me.mskTipoCompromissoIntimacao.Locked6 = True
        Me.mskTipoCompromissoIntimacao.MaxLength = 32767
        Me.mskTipoCompromissoIntimacao.Name = "mskTipoCompromissoIntimacao"
        Me.mskTipoCompromissoIntimacao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTipoCompromissoIntimacao.Size = New System.Drawing.Size(571, 20)
        Me.mskTipoCompromissoIntimacao.TabIndex = 44
        '
        'tabSAJConfCert_TabPage1
        '
        Me.tabSAJConfCert_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabSAJConfCert_TabPage1.Controls.Add(Me.fraCertAutenticacao)
        Me.tabSAJConfCert_TabPage1.Controls.Add(Me.Frame1)
        Me.tabSAJConfCert_TabPage1.Controls.Add(Me.Frame2)
        Me.tabSAJConfCert_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSAJConfCert_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabSAJConfCert_TabPage1.Name = "tabSAJConfCert_TabPage1"
        Me.tabSAJConfCert_TabPage1.Size = New System.Drawing.Size(645, 337)
        Me.tabSAJConfCert_TabPage1.TabIndex = 1
        Me.tabSAJConfCert_TabPage1.Text = "Certificados"
        '
        'fraCertAutenticacao
        '
        Me.fraCertAutenticacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraCertAutenticacao.Controls.Add(Me.cmbSAJNomeLocalCertificado)
        Me.fraCertAutenticacao.Controls.Add(Me.cmbSAJLocalCertificado)
        Me.fraCertAutenticacao.Controls.Add(Me.mskSAJNomeCertificado)
        Me.fraCertAutenticacao.Controls.Add(Me.lblSAJNomeLocalCertificado)
        Me.fraCertAutenticacao.Controls.Add(Me.lblSAJLocalCertificado)
        Me.fraCertAutenticacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCertAutenticacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCertAutenticacao.Location = New System.Drawing.Point(14, 12)
        Me.fraCertAutenticacao.Name = "fraCertAutenticacao"
        Me.fraCertAutenticacao.Size = New System.Drawing.Size(619, 103)
        Me.fraCertAutenticacao.TabIndex = 94
        Me.fraCertAutenticacao.TabStop = False
        Me.fraCertAutenticacao.Text = "Certificado de autenticação"
        '
        'cmbSAJNomeLocalCertificado
        '
        Me.cmbSAJNomeLocalCertificado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJNomeLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJNomeLocalCertificado.Location = New System.Drawing.Point(188, 46)
        Me.cmbSAJNomeLocalCertificado.Locked6 = True
        Me.cmbSAJNomeLocalCertificado.Name = "cmbSAJNomeLocalCertificado"
        Me.cmbSAJNomeLocalCertificado.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJNomeLocalCertificado.TabIndex = 46
        '
        'cmbSAJLocalCertificado
        '
        Me.cmbSAJLocalCertificado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJLocalCertificado.Location = New System.Drawing.Point(188, 20)
        Me.cmbSAJLocalCertificado.Locked6 = True
        Me.cmbSAJLocalCertificado.Name = "cmbSAJLocalCertificado"
        Me.cmbSAJLocalCertificado.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJLocalCertificado.TabIndex = 45
        '
        'mskSAJNomeCertificado
        '
        Me.mskSAJNomeCertificado.Caption = "Nome Amigável:"
        Me.mskSAJNomeCertificado.ConsiderNullAsZero = False
        Me.mskSAJNomeCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJNomeCertificado.KeyPreview = True
        Me.mskSAJNomeCertificado.Location = New System.Drawing.Point(98, 74)
        Me.mskSAJNomeCertificado.MaxLength = 100
        Me.mskSAJNomeCertificado.Name = "mskSAJNomeCertificado"
        Me.mskSAJNomeCertificado.Size = New System.Drawing.Size(505, 20)
        Me.mskSAJNomeCertificado.TabIndex = 47
        '
        'lblSAJNomeLocalCertificado
        '
        Me.lblSAJNomeLocalCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJNomeLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJNomeLocalCertificado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJNomeLocalCertificado.Location = New System.Drawing.Point(5, 49)
        Me.lblSAJNomeLocalCertificado.Name = "lblSAJNomeLocalCertificado"
        Me.lblSAJNomeLocalCertificado.Size = New System.Drawing.Size(177, 17)
        Me.lblSAJNomeLocalCertificado.TabIndex = 96
        Me.lblSAJNomeLocalCertificado.Text = "Nome do Local de Armazenamento:"
        '
        'lblSAJLocalCertificado
        '
        Me.lblSAJLocalCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJLocalCertificado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJLocalCertificado.Location = New System.Drawing.Point(49, 23)
        Me.lblSAJLocalCertificado.Name = "lblSAJLocalCertificado"
        Me.lblSAJLocalCertificado.Size = New System.Drawing.Size(133, 17)
        Me.lblSAJLocalCertificado.TabIndex = 95
        Me.lblSAJLocalCertificado.Text = "Local de Armazenamento:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkCertificadoCDA)
        Me.Frame1.Controls.Add(Me.cmbSAJNomeLocalCertificadoCDA)
        Me.Frame1.Controls.Add(Me.cmbSAJLocalCertificadoCDA)
        Me.Frame1.Controls.Add(Me.mskSAJNomeCertificadoCDA)
        Me.Frame1.Controls.Add(Me.lblSAJNomeLocalCertificadoCDA)
        Me.Frame1.Controls.Add(Me.lblSAJLocalCertificadoCDA)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(14, 122)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(619, 103)
        Me.Frame1.TabIndex = 97
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Certificado para assinatura da Certidão de Dívida Ativa"
        '
        'chkCertificadoCDA
        '
        Me.chkCertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.chkCertificadoCDA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCertificadoCDA.Location = New System.Drawing.Point(404, 23)
        Me.chkCertificadoCDA.Name = "chkCertificadoCDA"
        Me.chkCertificadoCDA.Size = New System.Drawing.Size(207, 18)
        Me.chkCertificadoCDA.TabIndex = 52
        Me.chkCertificadoCDA.Text = "Selecionar certificado para assinatura"
        Me.chkCertificadoCDA.UseVisualStyleBackColor = False
        '
        'cmbSAJNomeLocalCertificadoCDA
        '
        Me.cmbSAJNomeLocalCertificadoCDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJNomeLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJNomeLocalCertificadoCDA.Location = New System.Drawing.Point(187, 46)
        Me.cmbSAJNomeLocalCertificadoCDA.Locked6 = True
        Me.cmbSAJNomeLocalCertificadoCDA.Name = "cmbSAJNomeLocalCertificadoCDA"
        Me.cmbSAJNomeLocalCertificadoCDA.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJNomeLocalCertificadoCDA.TabIndex = 50
        '
        'cmbSAJLocalCertificadoCDA
        '
        Me.cmbSAJLocalCertificadoCDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJLocalCertificadoCDA.Location = New System.Drawing.Point(188, 20)
        Me.cmbSAJLocalCertificadoCDA.Locked6 = True
        Me.cmbSAJLocalCertificadoCDA.Name = "cmbSAJLocalCertificadoCDA"
        Me.cmbSAJLocalCertificadoCDA.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJLocalCertificadoCDA.TabIndex = 49
        '
        'mskSAJNomeCertificadoCDA
        '
        Me.mskSAJNomeCertificadoCDA.Caption = "Nome Amigável:"
        Me.mskSAJNomeCertificadoCDA.ConsiderNullAsZero = False
        Me.mskSAJNomeCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJNomeCertificadoCDA.KeyPreview = True
        Me.mskSAJNomeCertificadoCDA.Location = New System.Drawing.Point(98, 74)
        Me.mskSAJNomeCertificadoCDA.MaxLength = 100
        Me.mskSAJNomeCertificadoCDA.Name = "mskSAJNomeCertificadoCDA"
        Me.mskSAJNomeCertificadoCDA.Size = New System.Drawing.Size(505, 20)
        Me.mskSAJNomeCertificadoCDA.TabIndex = 51
        '
        'lblSAJNomeLocalCertificadoCDA
        '
        Me.lblSAJNomeLocalCertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJNomeLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJNomeLocalCertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJNomeLocalCertificadoCDA.Location = New System.Drawing.Point(6, 49)
        Me.lblSAJNomeLocalCertificadoCDA.Name = "lblSAJNomeLocalCertificadoCDA"
        Me.lblSAJNomeLocalCertificadoCDA.Size = New System.Drawing.Size(177, 17)
        Me.lblSAJNomeLocalCertificadoCDA.TabIndex = 101
        Me.lblSAJNomeLocalCertificadoCDA.Text = "Nome do Local de Armazenamento:"
        '
        'lblSAJLocalCertificadoCDA
        '
        Me.lblSAJLocalCertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJLocalCertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJLocalCertificadoCDA.Location = New System.Drawing.Point(52, 23)
        Me.lblSAJLocalCertificadoCDA.Name = "lblSAJLocalCertificadoCDA"
        Me.lblSAJLocalCertificadoCDA.Size = New System.Drawing.Size(133, 17)
        Me.lblSAJLocalCertificadoCDA.TabIndex = 100
        Me.lblSAJLocalCertificadoCDA.Text = "Local de Armazenamento:"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.chkCertificadoPeticao)
        Me.Frame2.Controls.Add(Me.cmbSAJLocalCertificadoPeticao)
        Me.Frame2.Controls.Add(Me.cmbSAJNomeLocalCertificadoPeticao)
        Me.Frame2.Controls.Add(Me.mskSAJNomeCertificadoPeticao)
        Me.Frame2.Controls.Add(Me.lblSAJLocalCertificadoPeticao)
        Me.Frame2.Controls.Add(Me.lblSAJNomeLocalCertificadoPeticao)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(14, 232)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(619, 103)
        Me.Frame2.TabIndex = 98
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Certificado para assinatura da Petição"
        '
        'chkCertificadoPeticao
        '
        Me.chkCertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.chkCertificadoPeticao.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCertificadoPeticao.Location = New System.Drawing.Point(404, 23)
        Me.chkCertificadoPeticao.Name = "chkCertificadoPeticao"
        Me.chkCertificadoPeticao.Size = New System.Drawing.Size(207, 18)
        Me.chkCertificadoPeticao.TabIndex = 56
        Me.chkCertificadoPeticao.Text = "Selecionar certificado para assinatura"
        Me.chkCertificadoPeticao.UseVisualStyleBackColor = False
        '
        'cmbSAJLocalCertificadoPeticao
        '
        Me.cmbSAJLocalCertificadoPeticao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJLocalCertificadoPeticao.Location = New System.Drawing.Point(188, 18)
        Me.cmbSAJLocalCertificadoPeticao.Locked6 = True
        Me.cmbSAJLocalCertificadoPeticao.Name = "cmbSAJLocalCertificadoPeticao"
        Me.cmbSAJLocalCertificadoPeticao.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJLocalCertificadoPeticao.TabIndex = 53
        '
        'cmbSAJNomeLocalCertificadoPeticao
        '
        Me.cmbSAJNomeLocalCertificadoPeticao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAJNomeLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSAJNomeLocalCertificadoPeticao.Location = New System.Drawing.Point(188, 46)
        Me.cmbSAJNomeLocalCertificadoPeticao.Locked6 = True
        Me.cmbSAJNomeLocalCertificadoPeticao.Name = "cmbSAJNomeLocalCertificadoPeticao"
        Me.cmbSAJNomeLocalCertificadoPeticao.Size = New System.Drawing.Size(137, 21)
        Me.cmbSAJNomeLocalCertificadoPeticao.TabIndex = 54
        '
        'mskSAJNomeCertificadoPeticao
        '
        Me.mskSAJNomeCertificadoPeticao.Caption = "Nome Amigável:"
        Me.mskSAJNomeCertificadoPeticao.ConsiderNullAsZero = False
        Me.mskSAJNomeCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSAJNomeCertificadoPeticao.KeyPreview = True
        Me.mskSAJNomeCertificadoPeticao.Location = New System.Drawing.Point(98, 74)
        Me.mskSAJNomeCertificadoPeticao.MaxLength = 100
        Me.mskSAJNomeCertificadoPeticao.Name = "mskSAJNomeCertificadoPeticao"
        Me.mskSAJNomeCertificadoPeticao.Size = New System.Drawing.Size(505, 20)
        Me.mskSAJNomeCertificadoPeticao.TabIndex = 55
        '
        'lblSAJLocalCertificadoPeticao
        '
        Me.lblSAJLocalCertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJLocalCertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJLocalCertificadoPeticao.Location = New System.Drawing.Point(52, 23)
        Me.lblSAJLocalCertificadoPeticao.Name = "lblSAJLocalCertificadoPeticao"
        Me.lblSAJLocalCertificadoPeticao.Size = New System.Drawing.Size(133, 17)
        Me.lblSAJLocalCertificadoPeticao.TabIndex = 103
        Me.lblSAJLocalCertificadoPeticao.Text = "Local de Armazenamento:"
        '
        'lblSAJNomeLocalCertificadoPeticao
        '
        Me.lblSAJNomeLocalCertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.lblSAJNomeLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAJNomeLocalCertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSAJNomeLocalCertificadoPeticao.Location = New System.Drawing.Point(5, 49)
        Me.lblSAJNomeLocalCertificadoPeticao.Name = "lblSAJNomeLocalCertificadoPeticao"
        Me.lblSAJNomeLocalCertificadoPeticao.Size = New System.Drawing.Size(177, 17)
        Me.lblSAJNomeLocalCertificadoPeticao.TabIndex = 102
        Me.lblSAJNomeLocalCertificadoPeticao.Text = "Nome do Local de Armazenamento:"
        '
        'tabCustomizacao_TabPage5
        '
        Me.tabCustomizacao_TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage5.Controls.Add(Me.tabTJEParametros)
        Me.tabCustomizacao_TabPage5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage5.Name = "tabCustomizacao_TabPage5"
        Me.tabCustomizacao_TabPage5.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage5.TabIndex = 5
        Me.tabCustomizacao_TabPage5.Text = "Parâmetros TJE"
        '
        'tabTJEParametros
        '
        Me.tabTJEParametros.Controls.Add(Me.tabTJEParametros_TabPage0)
        Me.tabTJEParametros.Controls.Add(Me.tabTJEParametros_TabPage1)
        Me.tabTJEParametros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabTJEParametros.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabTJEParametros.Location = New System.Drawing.Point(8, 12)
        Me.tabTJEParametros.Multiline = True
        Me.tabTJEParametros.Name = "tabTJEParametros"
        Me.tabTJEParametros.SelectedIndex = 0
        Me.tabTJEParametros.ShowToolTips = True
        Me.tabTJEParametros.Size = New System.Drawing.Size(653, 398)
        Me.tabTJEParametros.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabTJEParametros.Tab = CType(0, Short)
        Me.tabTJEParametros.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabTJEParametros.TabIndex = 99
        Me.tabTJEParametros.TabMaxWidth = 0.0!
        Me.tabTJEParametros.TabStop = False
        '
        'tabTJEParametros_TabPage0
        '
        Me.tabTJEParametros_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabTJEParametros_TabPage0.Controls.Add(Me.fraTJECredencialAcesso)
        Me.tabTJEParametros_TabPage0.Controls.Add(Me.fraTJEServico)
        Me.tabTJEParametros_TabPage0.Controls.Add(Me.Frame4)
        Me.tabTJEParametros_TabPage0.Controls.Add(Me.Frame3)
        Me.tabTJEParametros_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabTJEParametros_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabTJEParametros_TabPage0.Name = "tabTJEParametros_TabPage0"
        Me.tabTJEParametros_TabPage0.Size = New System.Drawing.Size(645, 370)
        Me.tabTJEParametros_TabPage0.TabIndex = 0
        Me.tabTJEParametros_TabPage0.Text = "Configuração"
        '
        'fraTJECredencialAcesso
        '
        Me.fraTJECredencialAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraTJECredencialAcesso.Controls.Add(Me.cmdTJERemoverManifestante)
        Me.fraTJECredencialAcesso.Controls.Add(Me.cmdTJEAdicionarManifestante)
        Me.fraTJECredencialAcesso.Controls.Add(Me.mskTJEcdPessoa)
        Me.fraTJECredencialAcesso.Controls.Add(Me.mskTJEideManifestante)
        Me.fraTJECredencialAcesso.Controls.Add(Me.mskTJEdsSenha)
        Me.fraTJECredencialAcesso.Controls.Add(Me.lblTJEdsSenha)
        Me.fraTJECredencialAcesso.Controls.Add(Me.lblTJEideManifestante)
        Me.fraTJECredencialAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTJECredencialAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTJECredencialAcesso.Location = New System.Drawing.Point(16, 231)
        Me.fraTJECredencialAcesso.Name = "fraTJECredencialAcesso"
        Me.fraTJECredencialAcesso.Size = New System.Drawing.Size(617, 137)
        Me.fraTJECredencialAcesso.TabIndex = 140
        Me.fraTJECredencialAcesso.TabStop = False
        Me.fraTJECredencialAcesso.Text = "Credencial de acesso ao Processo"
        '
        'cmdTJERemoverManifestante
        '
        Me.cmdTJERemoverManifestante.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTJERemoverManifestante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTJERemoverManifestante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTJERemoverManifestante.Location = New System.Drawing.Point(168, 24)
        Me.cmdTJERemoverManifestante.Name = "cmdTJERemoverManifestante"
        Me.cmdTJERemoverManifestante.Size = New System.Drawing.Size(81, 25)
        Me.cmdTJERemoverManifestante.TabIndex = 68
        Me.cmdTJERemoverManifestante.TabStop = False
        Me.cmdTJERemoverManifestante.Text = "Re&mover"
        Me.ToolTip1.SetToolTip(Me.cmdTJERemoverManifestante, "Remover manifestante")
        Me.cmdTJERemoverManifestante.UseVisualStyleBackColor = False
        '
        'cmdTJEAdicionarManifestante
        '
        Me.cmdTJEAdicionarManifestante.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTJEAdicionarManifestante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTJEAdicionarManifestante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTJEAdicionarManifestante.Location = New System.Drawing.Point(88, 24)
        Me.cmdTJEAdicionarManifestante.Name = "cmdTJEAdicionarManifestante"
        Me.cmdTJEAdicionarManifestante.Size = New System.Drawing.Size(81, 25)
        Me.cmdTJEAdicionarManifestante.TabIndex = 67
        Me.cmdTJEAdicionarManifestante.TabStop = False
        Me.cmdTJEAdicionarManifestante.Text = "&Adicionar"
        Me.ToolTip1.SetToolTip(Me.cmdTJEAdicionarManifestante, "Adicionar manifestante")
        Me.cmdTJEAdicionarManifestante.UseVisualStyleBackColor = False
        '
        'mskTJEcdPessoa
        '
        Me.mskTJEcdPessoa.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskTJEcdPessoa.Caption = "Pessoa:"
        Me.mskTJEcdPessoa.ConsiderNullAsZero = False
        Me.mskTJEcdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJEcdPessoa.DescriptionLength = 35
        Me.mskTJEcdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdPessoa.HelpButton = True
        Me.mskTJEcdPessoa.KeyPreview = True
        Me.mskTJEcdPessoa.Location = New System.Drawing.Point(40, 56)
        Me.mskTJEcdPessoa.Mask = "#######"
        Me.mskTJEcdPessoa.Name = "mskTJEcdPessoa"
        Me.mskTJEcdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTJEcdPessoa.Size = New System.Drawing.Size(521, 20)
        Me.mskTJEcdPessoa.TabIndex = 64
        '
        'mskTJEideManifestante
        '
        Me.mskTJEideManifestante.Caption = "Identificador:"
        Me.mskTJEideManifestante.ConsiderNullAsZero = False
        Me.mskTJEideManifestante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEideManifestante.KeyPreview = True
        Me.mskTJEideManifestante.Location = New System.Drawing.Point(16, 80)
        Me.mskTJEideManifestante.MaxLength = 20
        Me.mskTJEideManifestante.Name = "mskTJEideManifestante"
        Me.mskTJEideManifestante.Size = New System.Drawing.Size(217, 20)
        Me.mskTJEideManifestante.TabIndex = 65
        '
        'mskTJEdsSenha
        '
        Me.mskTJEdsSenha.Caption = "Senha:"
        Me.mskTJEdsSenha.ConsiderNullAsZero = False
        Me.mskTJEdsSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEdsSenha.KeyPreview = True
        Me.mskTJEdsSenha.Location = New System.Drawing.Point(44, 104)
        Me.mskTJEdsSenha.MaxLength = 40
        Me.mskTJEdsSenha.Name = "mskTJEdsSenha"
        Me.mskTJEdsSenha.PasswordChar = "*"
        Me.mskTJEdsSenha.Size = New System.Drawing.Size(189, 20)
        Me.mskTJEdsSenha.TabIndex = 66
        '
        'lblTJEdsSenha
        '
        Me.lblTJEdsSenha.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJEdsSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJEdsSenha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJEdsSenha.Location = New System.Drawing.Point(240, 107)
        Me.lblTJEdsSenha.Name = "lblTJEdsSenha"
        Me.lblTJEdsSenha.Size = New System.Drawing.Size(196, 17)
        Me.lblTJEdsSenha.TabIndex = 142
        Me.lblTJEdsSenha.Text = "(Senha de acesso ao sistema do TJE)"
        '
        'lblTJEideManifestante
        '
        Me.lblTJEideManifestante.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJEideManifestante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJEideManifestante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJEideManifestante.Location = New System.Drawing.Point(240, 83)
        Me.lblTJEideManifestante.Name = "lblTJEideManifestante"
        Me.lblTJEideManifestante.Size = New System.Drawing.Size(217, 17)
        Me.lblTJEideManifestante.TabIndex = 141
        Me.lblTJEideManifestante.Text = "(Identificação de acesso ao sistema do TJE)"
        '
        'fraTJEServico
        '
        Me.fraTJEServico.BackColor = System.Drawing.SystemColors.Control
        Me.fraTJEServico.Controls.Add(Me.mskTJEcdFasePetIntermediaria)
        Me.fraTJEServico.Controls.Add(Me.mskTJEcdFaseIntimacao)
        Me.fraTJEServico.Controls.Add(Me.mskTJETamanhoAnexo)
        Me.fraTJEServico.Controls.Add(Me.chkTJEHomologacao)
        Me.fraTJEServico.Controls.Add(Me.mskTJEcdFasePeticionamentoInicial)
        Me.fraTJEServico.Controls.Add(Me.mskTJEMotivoAusenteGRERJ)
        Me.fraTJEServico.Controls.Add(Me.chkTJEIntegraAutomatico)
        Me.fraTJEServico.Controls.Add(Me.chkTJEIntegra)
        Me.fraTJEServico.Controls.Add(Me.mskTJEcdDocPetInicial)
        Me.fraTJEServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTJEServico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTJEServico.Location = New System.Drawing.Point(16, 16)
        Me.fraTJEServico.Name = "fraTJEServico"
        Me.fraTJEServico.Size = New System.Drawing.Size(617, 209)
        Me.fraTJEServico.TabIndex = 139
        Me.fraTJEServico.TabStop = False
        Me.fraTJEServico.Text = "Serviço"
        '
        'mskTJEcdFasePetIntermediaria
        '
        Me.mskTJEcdFasePetIntermediaria.BackColor = System.Drawing.SystemColors.Control
        Me.mskTJEcdFasePetIntermediaria.Caption = "Fase do Peticionamento Intermediário:"
        Me.mskTJEcdFasePetIntermediaria.ConsiderNullAsZero = False
        Me.mskTJEcdFasePetIntermediaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdFasePetIntermediaria.HelpButton = True
        Me.mskTJEcdFasePetIntermediaria.KeyPreview = True
        Me.mskTJEcdFasePetIntermediaria.Location = New System.Drawing.Point(3, 123)
        Me.mskTJEcdFasePetIntermediaria.Locked6 = True
        Me.mskTJEcdFasePetIntermediaria.MaxLength = 50
        Me.mskTJEcdFasePetIntermediaria.Name = "mskTJEcdFasePetIntermediaria"
        Me.mskTJEcdFasePetIntermediaria.Size = New System.Drawing.Size(581, 20)
        Me.mskTJEcdFasePetIntermediaria.TabIndex = 65
        '
        'mskTJEcdFaseIntimacao
        '
        Me.mskTJEcdFaseIntimacao.BackColor = System.Drawing.SystemColors.Control
        Me.mskTJEcdFaseIntimacao.Caption = "Fase da Intimação:"
        Me.mskTJEcdFaseIntimacao.ConsiderNullAsZero = False
        Me.mskTJEcdFaseIntimacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdFaseIntimacao.HelpButton = True
        Me.mskTJEcdFaseIntimacao.KeyPreview = True
        Me.mskTJEcdFaseIntimacao.Location = New System.Drawing.Point(91, 149)
        Me.mskTJEcdFaseIntimacao.Locked6 = True
        Me.mskTJEcdFaseIntimacao.MaxLength = 32767
        Me.mskTJEcdFaseIntimacao.Name = "mskTJEcdFaseIntimacao"
        Me.mskTJEcdFaseIntimacao.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTJEcdFaseIntimacao.Size = New System.Drawing.Size(495, 20)
        Me.mskTJEcdFaseIntimacao.TabIndex = 66
        '
        'mskTJETamanhoAnexo
        '
        Me.mskTJETamanhoAnexo.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskTJETamanhoAnexo.Caption = "Tamanho do anexo (Megabytes):"
        Me.mskTJETamanhoAnexo.ConsiderNullAsZero = False
        Me.mskTJETamanhoAnexo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJETamanhoAnexo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJETamanhoAnexo.KeyPreview = True
        Me.mskTJETamanhoAnexo.Location = New System.Drawing.Point(27, 45)
        Me.mskTJETamanhoAnexo.Mask = "##"
        Me.mskTJETamanhoAnexo.Name = "mskTJETamanhoAnexo"
        Me.mskTJETamanhoAnexo.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTJETamanhoAnexo.Size = New System.Drawing.Size(211, 20)
        Me.mskTJETamanhoAnexo.TabIndex = 62
        '
        'chkTJEHomologacao
        '
        Me.chkTJEHomologacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkTJEHomologacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTJEHomologacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTJEHomologacao.Location = New System.Drawing.Point(147, 19)
        Me.chkTJEHomologacao.Name = "chkTJEHomologacao"
        Me.chkTJEHomologacao.Size = New System.Drawing.Size(186, 18)
        Me.chkTJEHomologacao.TabIndex = 60
        Me.chkTJEHomologacao.Text = "A&mbiente de Homologação - TJE"
        Me.chkTJEHomologacao.UseVisualStyleBackColor = False
        '
        'mskTJEcdFasePeticionamentoInicial
        '
        Me.mskTJEcdFasePeticionamentoInicial.Caption = "Fase do Peticionamento Inicial:"
        Me.mskTJEcdFasePeticionamentoInicial.ConsiderNullAsZero = False
        Me.mskTJEcdFasePeticionamentoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdFasePeticionamentoInicial.HelpButton = True
        Me.mskTJEcdFasePeticionamentoInicial.KeyPreview = True
        Me.mskTJEcdFasePeticionamentoInicial.Location = New System.Drawing.Point(35, 97)
        Me.mskTJEcdFasePeticionamentoInicial.MaxLength = 32767
        Me.mskTJEcdFasePeticionamentoInicial.Name = "mskTJEcdFasePeticionamentoInicial"
        Me.mskTJEcdFasePeticionamentoInicial.Size = New System.Drawing.Size(549, 20)
        Me.mskTJEcdFasePeticionamentoInicial.TabIndex = 64
        '
        'mskTJEMotivoAusenteGRERJ
        '
        Me.mskTJEMotivoAusenteGRERJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskTJEMotivoAusenteGRERJ.Caption = "Motivo GRERJ Ausente:"
        Me.mskTJEMotivoAusenteGRERJ.ConsiderNullAsZero = False
        Me.mskTJEMotivoAusenteGRERJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJEMotivoAusenteGRERJ.DescriptionLength = 32
        Me.mskTJEMotivoAusenteGRERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEMotivoAusenteGRERJ.HelpButton = True
        Me.mskTJEMotivoAusenteGRERJ.KeyPreview = True
        Me.mskTJEMotivoAusenteGRERJ.Location = New System.Drawing.Point(67, 176)
        Me.mskTJEMotivoAusenteGRERJ.Mask = "##"
        Me.mskTJEMotivoAusenteGRERJ.Name = "mskTJEMotivoAusenteGRERJ"
        Me.mskTJEMotivoAusenteGRERJ.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTJEMotivoAusenteGRERJ.Size = New System.Drawing.Size(517, 20)
        Me.mskTJEMotivoAusenteGRERJ.TabIndex = 67
        '
        'chkTJEIntegraAutomatico
        '
        Me.chkTJEIntegraAutomatico.BackColor = System.Drawing.SystemColors.Control
        Me.chkTJEIntegraAutomatico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTJEIntegraAutomatico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTJEIntegraAutomatico.Location = New System.Drawing.Point(351, 19)
        Me.chkTJEIntegraAutomatico.Name = "chkTJEIntegraAutomatico"
        Me.chkTJEIntegraAutomatico.Size = New System.Drawing.Size(258, 18)
        Me.chkTJEIntegraAutomatico.TabIndex = 61
        Me.chkTJEIntegraAutomatico.Text = "I&ntegração automática (Ao gravar/enviar ao TJE)"
        Me.chkTJEIntegraAutomatico.UseVisualStyleBackColor = False
        '
        'chkTJEIntegra
        '
        Me.chkTJEIntegra.BackColor = System.Drawing.SystemColors.Control
        Me.chkTJEIntegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTJEIntegra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTJEIntegra.Location = New System.Drawing.Point(13, 19)
        Me.chkTJEIntegra.Name = "chkTJEIntegra"
        Me.chkTJEIntegra.Size = New System.Drawing.Size(117, 18)
        Me.chkTJEIntegra.TabIndex = 59
        Me.chkTJEIntegra.Text = "Int&egrar com o TJE"
        Me.chkTJEIntegra.UseVisualStyleBackColor = False
        '
        'mskTJEcdDocPetInicial
        '
        Me.mskTJEcdDocPetInicial.BackColor = System.Drawing.SystemColors.Control
        Me.mskTJEcdDocPetInicial.Caption = "Modelo de Petição Inicial:"
        Me.mskTJEcdDocPetInicial.ConsiderNullAsZero = False
        Me.mskTJEcdDocPetInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdDocPetInicial.HelpButton = True
        Me.mskTJEcdDocPetInicial.KeyPreview = True
        Me.mskTJEcdDocPetInicial.Location = New System.Drawing.Point(59, 71)
        Me.mskTJEcdDocPetInicial.Locked6 = True
        Me.mskTJEcdDocPetInicial.MaxLength = 32767
        Me.mskTJEcdDocPetInicial.Name = "mskTJEcdDocPetInicial"
        Me.mskTJEcdDocPetInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Both
        Me.mskTJEcdDocPetInicial.Size = New System.Drawing.Size(525, 20)
        Me.mskTJEcdDocPetInicial.TabIndex = 63
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Combo4)
        Me.Frame4.Controls.Add(Me.Combo3)
        Me.Frame4.Controls.Add(Me.Check2)
        Me.Frame4.Controls.Add(Me.ocxMask2)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(14, 122)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(619, 103)
        Me.Frame4.TabIndex = 126
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Certificado para assinatura da Certidão de Dívida Ativa"
        '
        'Combo4
        '
        Me.Combo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo4.Location = New System.Drawing.Point(188, 20)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.Size = New System.Drawing.Size(137, 21)
        Me.Combo4.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.Combo4.TabIndex = 129
        '
        'Combo3
        '
        Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo3.Location = New System.Drawing.Point(187, 46)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(137, 21)
        Me.Combo3.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.Combo3.TabIndex = 128
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(404, 23)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(207, 18)
        Me.Check2.TabIndex = 127
        Me.Check2.Text = "Selecionar certificado para assinatura"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'ocxMask2
        '
        Me.ocxMask2.Caption = "Nome Amigável:"
        Me.ocxMask2.ConsiderNullAsZero = False
        Me.ocxMask2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxMask2.KeyPreview = True
        Me.ocxMask2.Location = New System.Drawing.Point(98, 74)
        Me.ocxMask2.MaxLength = 100
        Me.ocxMask2.Name = "ocxMask2"
        Me.ocxMask2.Size = New System.Drawing.Size(505, 20)
        Me.ocxMask2.TabIndex = 130
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(58, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(127, 17)
        Me.Label10.TabIndex = 132
        Me.Label10.Text = "Local de Armazenamento:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(177, 17)
        Me.Label9.TabIndex = 131
        Me.Label9.Text = "Nome do Local de Armazenamento:"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Combo2)
        Me.Frame3.Controls.Add(Me.Combo1)
        Me.Frame3.Controls.Add(Me.Check1)
        Me.Frame3.Controls.Add(Me.ocxMask1)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(14, 232)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(619, 103)
        Me.Frame3.TabIndex = 119
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Certificado para assinatura da Petição"
        '
        'Combo2
        '
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.Location = New System.Drawing.Point(188, 46)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(137, 21)
        Me.Combo2.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.Combo2.TabIndex = 122
        '
        'Combo1
        '
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo1.Location = New System.Drawing.Point(188, 18)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(137, 21)
        Me.Combo1.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.Combo1.TabIndex = 121
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(404, 23)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(207, 18)
        Me.Check1.TabIndex = 120
        Me.Check1.Text = "Selecionar certificado para assinatura"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'ocxMask1
        '
        Me.ocxMask1.Caption = "Nome Amigável:"
        Me.ocxMask1.ConsiderNullAsZero = False
        Me.ocxMask1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxMask1.KeyPreview = True
        Me.ocxMask1.Location = New System.Drawing.Point(98, 74)
        Me.ocxMask1.MaxLength = 100
        Me.ocxMask1.Name = "ocxMask1"
        Me.ocxMask1.Size = New System.Drawing.Size(505, 20)
        Me.ocxMask1.TabIndex = 123
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(177, 17)
        Me.Label8.TabIndex = 125
        Me.Label8.Text = "Nome do Local de Armazenamento:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(58, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(127, 17)
        Me.Label7.TabIndex = 124
        Me.Label7.Text = "Local de Armazenamento:"
        '
        'tabTJEParametros_TabPage1
        '
        Me.tabTJEParametros_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabTJEParametros_TabPage1.Controls.Add(Me.fraTJECertificadoCDA)
        Me.tabTJEParametros_TabPage1.Controls.Add(Me.fraTJECertificadoAutenticacao)
        Me.tabTJEParametros_TabPage1.Controls.Add(Me.fraTJECertificadoPeticao)
        Me.tabTJEParametros_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabTJEParametros_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabTJEParametros_TabPage1.Name = "tabTJEParametros_TabPage1"
        Me.tabTJEParametros_TabPage1.Size = New System.Drawing.Size(645, 370)
        Me.tabTJEParametros_TabPage1.TabIndex = 1
        Me.tabTJEParametros_TabPage1.Text = "Certificados"
        '
        'fraTJECertificadoCDA
        '
        Me.fraTJECertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.fraTJECertificadoCDA.Controls.Add(Me.chkTJECertificadoCDA)
        Me.fraTJECertificadoCDA.Controls.Add(Me.cmbTJELocalCertificadoCDA)
        Me.fraTJECertificadoCDA.Controls.Add(Me.cmbTJENomeLocalCertificadoCDA)
        Me.fraTJECertificadoCDA.Controls.Add(Me.mskTJENomeCertificadoCDA)
        Me.fraTJECertificadoCDA.Controls.Add(Me.lblTJELocalCertificadoCDA)
        Me.fraTJECertificadoCDA.Controls.Add(Me.lblTJENomeLocalCertificadoCDA)
        Me.fraTJECertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTJECertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTJECertificadoCDA.Location = New System.Drawing.Point(16, 244)
        Me.fraTJECertificadoCDA.Name = "fraTJECertificadoCDA"
        Me.fraTJECertificadoCDA.Size = New System.Drawing.Size(619, 103)
        Me.fraTJECertificadoCDA.TabIndex = 150
        Me.fraTJECertificadoCDA.TabStop = False
        Me.fraTJECertificadoCDA.Text = "Certificado para assinatura de CDA"
        '
        'chkTJECertificadoCDA
        '
        Me.chkTJECertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.chkTJECertificadoCDA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTJECertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTJECertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTJECertificadoCDA.Location = New System.Drawing.Point(404, 23)
        Me.chkTJECertificadoCDA.Name = "chkTJECertificadoCDA"
        Me.chkTJECertificadoCDA.Size = New System.Drawing.Size(207, 18)
        Me.chkTJECertificadoCDA.TabIndex = 79
        Me.chkTJECertificadoCDA.Text = "Selecionar certificado para assinatura"
        Me.chkTJECertificadoCDA.UseVisualStyleBackColor = False
        '
        'cmbTJELocalCertificadoCDA
        '
        Me.cmbTJELocalCertificadoCDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJELocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJELocalCertificadoCDA.Location = New System.Drawing.Point(188, 18)
        Me.cmbTJELocalCertificadoCDA.Locked6 = True
        Me.cmbTJELocalCertificadoCDA.Name = "cmbTJELocalCertificadoCDA"
        Me.cmbTJELocalCertificadoCDA.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJELocalCertificadoCDA.TabIndex = 76
        '
        'cmbTJENomeLocalCertificadoCDA
        '
        Me.cmbTJENomeLocalCertificadoCDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJENomeLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJENomeLocalCertificadoCDA.Location = New System.Drawing.Point(188, 46)
        Me.cmbTJENomeLocalCertificadoCDA.Locked6 = True
        Me.cmbTJENomeLocalCertificadoCDA.Name = "cmbTJENomeLocalCertificadoCDA"
        Me.cmbTJENomeLocalCertificadoCDA.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJENomeLocalCertificadoCDA.TabIndex = 77
        '
        'mskTJENomeCertificadoCDA
        '
        Me.mskTJENomeCertificadoCDA.Caption = "Nome Amigável:"
        Me.mskTJENomeCertificadoCDA.ConsiderNullAsZero = False
        Me.mskTJENomeCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJENomeCertificadoCDA.KeyPreview = True
        Me.mskTJENomeCertificadoCDA.Location = New System.Drawing.Point(98, 74)
        Me.mskTJENomeCertificadoCDA.MaxLength = 100
        Me.mskTJENomeCertificadoCDA.Name = "mskTJENomeCertificadoCDA"
        Me.mskTJENomeCertificadoCDA.Size = New System.Drawing.Size(505, 20)
        Me.mskTJENomeCertificadoCDA.TabIndex = 78
        '
        'lblTJELocalCertificadoCDA
        '
        Me.lblTJELocalCertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJELocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJELocalCertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJELocalCertificadoCDA.Location = New System.Drawing.Point(55, 23)
        Me.lblTJELocalCertificadoCDA.Name = "lblTJELocalCertificadoCDA"
        Me.lblTJELocalCertificadoCDA.Size = New System.Drawing.Size(130, 17)
        Me.lblTJELocalCertificadoCDA.TabIndex = 152
        Me.lblTJELocalCertificadoCDA.Text = "Local de Armazenamento:"
        '
        'lblTJENomeLocalCertificadoCDA
        '
        Me.lblTJENomeLocalCertificadoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJENomeLocalCertificadoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJENomeLocalCertificadoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJENomeLocalCertificadoCDA.Location = New System.Drawing.Point(8, 50)
        Me.lblTJENomeLocalCertificadoCDA.Name = "lblTJENomeLocalCertificadoCDA"
        Me.lblTJENomeLocalCertificadoCDA.Size = New System.Drawing.Size(177, 17)
        Me.lblTJENomeLocalCertificadoCDA.TabIndex = 151
        Me.lblTJENomeLocalCertificadoCDA.Text = "Nome do Local de Armazenamento:"
        '
        'fraTJECertificadoAutenticacao
        '
        Me.fraTJECertificadoAutenticacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraTJECertificadoAutenticacao.Controls.Add(Me.cmbTJELocalCertificado)
        Me.fraTJECertificadoAutenticacao.Controls.Add(Me.cmbTJENomeLocalCertificado)
        Me.fraTJECertificadoAutenticacao.Controls.Add(Me.mskTJENomeCertificado)
        Me.fraTJECertificadoAutenticacao.Controls.Add(Me.lblTJELocalCertificado)
        Me.fraTJECertificadoAutenticacao.Controls.Add(Me.lblTJENomeLocalCertificado)
        Me.fraTJECertificadoAutenticacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTJECertificadoAutenticacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTJECertificadoAutenticacao.Location = New System.Drawing.Point(16, 20)
        Me.fraTJECertificadoAutenticacao.Name = "fraTJECertificadoAutenticacao"
        Me.fraTJECertificadoAutenticacao.Size = New System.Drawing.Size(619, 103)
        Me.fraTJECertificadoAutenticacao.TabIndex = 146
        Me.fraTJECertificadoAutenticacao.TabStop = False
        Me.fraTJECertificadoAutenticacao.Text = "Certificado de autenticação"
        '
        'cmbTJELocalCertificado
        '
        Me.cmbTJELocalCertificado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJELocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJELocalCertificado.Location = New System.Drawing.Point(188, 20)
        Me.cmbTJELocalCertificado.Locked6 = True
        Me.cmbTJELocalCertificado.Name = "cmbTJELocalCertificado"
        Me.cmbTJELocalCertificado.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJELocalCertificado.TabIndex = 69
        '
        'cmbTJENomeLocalCertificado
        '
        Me.cmbTJENomeLocalCertificado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJENomeLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJENomeLocalCertificado.Location = New System.Drawing.Point(188, 46)
        Me.cmbTJENomeLocalCertificado.Locked6 = True
        Me.cmbTJENomeLocalCertificado.Name = "cmbTJENomeLocalCertificado"
        Me.cmbTJENomeLocalCertificado.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJENomeLocalCertificado.TabIndex = 70
        '
        'mskTJENomeCertificado
        '
        Me.mskTJENomeCertificado.Caption = "Nome Amigável:"
        Me.mskTJENomeCertificado.ConsiderNullAsZero = False
        Me.mskTJENomeCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJENomeCertificado.KeyPreview = True
        Me.mskTJENomeCertificado.Location = New System.Drawing.Point(98, 74)
        Me.mskTJENomeCertificado.MaxLength = 100
        Me.mskTJENomeCertificado.Name = "mskTJENomeCertificado"
        Me.mskTJENomeCertificado.Size = New System.Drawing.Size(505, 20)
        Me.mskTJENomeCertificado.TabIndex = 71
        '
        'lblTJELocalCertificado
        '
        Me.lblTJELocalCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJELocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJELocalCertificado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJELocalCertificado.Location = New System.Drawing.Point(52, 23)
        Me.lblTJELocalCertificado.Name = "lblTJELocalCertificado"
        Me.lblTJELocalCertificado.Size = New System.Drawing.Size(133, 17)
        Me.lblTJELocalCertificado.TabIndex = 148
        Me.lblTJELocalCertificado.Text = "Local de Armazenamento:"
        '
        'lblTJENomeLocalCertificado
        '
        Me.lblTJENomeLocalCertificado.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJENomeLocalCertificado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJENomeLocalCertificado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJENomeLocalCertificado.Location = New System.Drawing.Point(5, 49)
        Me.lblTJENomeLocalCertificado.Name = "lblTJENomeLocalCertificado"
        Me.lblTJENomeLocalCertificado.Size = New System.Drawing.Size(177, 17)
        Me.lblTJENomeLocalCertificado.TabIndex = 147
        Me.lblTJENomeLocalCertificado.Text = "Nome do Local de Armazenamento:"
        '
        'fraTJECertificadoPeticao
        '
        Me.fraTJECertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.fraTJECertificadoPeticao.Controls.Add(Me.cmbTJENomeLocalCertificadoPeticao)
        Me.fraTJECertificadoPeticao.Controls.Add(Me.cmbTJELocalCertificadoPeticao)
        Me.fraTJECertificadoPeticao.Controls.Add(Me.chkTJECertificadoPeticao)
        Me.fraTJECertificadoPeticao.Controls.Add(Me.mskTJENomeCertificadoPeticao)
        Me.fraTJECertificadoPeticao.Controls.Add(Me.lblTJENomeLocalCertificadoPeticao)
        Me.fraTJECertificadoPeticao.Controls.Add(Me.lblTJELocalCertificadoPeticao)
        Me.fraTJECertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTJECertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTJECertificadoPeticao.Location = New System.Drawing.Point(16, 132)
        Me.fraTJECertificadoPeticao.Name = "fraTJECertificadoPeticao"
        Me.fraTJECertificadoPeticao.Size = New System.Drawing.Size(619, 103)
        Me.fraTJECertificadoPeticao.TabIndex = 143
        Me.fraTJECertificadoPeticao.TabStop = False
        Me.fraTJECertificadoPeticao.Text = "Certificado para assinatura da Petição"
        '
        'cmbTJENomeLocalCertificadoPeticao
        '
        Me.cmbTJENomeLocalCertificadoPeticao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJENomeLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJENomeLocalCertificadoPeticao.Location = New System.Drawing.Point(188, 46)
        Me.cmbTJENomeLocalCertificadoPeticao.Locked6 = True
        Me.cmbTJENomeLocalCertificadoPeticao.Name = "cmbTJENomeLocalCertificadoPeticao"
        Me.cmbTJENomeLocalCertificadoPeticao.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJENomeLocalCertificadoPeticao.TabIndex = 73
        '
        'cmbTJELocalCertificadoPeticao
        '
        Me.cmbTJELocalCertificadoPeticao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTJELocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTJELocalCertificadoPeticao.Location = New System.Drawing.Point(188, 18)
        Me.cmbTJELocalCertificadoPeticao.Locked6 = True
        Me.cmbTJELocalCertificadoPeticao.Name = "cmbTJELocalCertificadoPeticao"
        Me.cmbTJELocalCertificadoPeticao.Size = New System.Drawing.Size(137, 21)
        Me.cmbTJELocalCertificadoPeticao.TabIndex = 72
        '
        'chkTJECertificadoPeticao
        '
        Me.chkTJECertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.chkTJECertificadoPeticao.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTJECertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTJECertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTJECertificadoPeticao.Location = New System.Drawing.Point(404, 23)
        Me.chkTJECertificadoPeticao.Name = "chkTJECertificadoPeticao"
        Me.chkTJECertificadoPeticao.Size = New System.Drawing.Size(207, 18)
        Me.chkTJECertificadoPeticao.TabIndex = 75
        Me.chkTJECertificadoPeticao.Text = "Selecionar certificado para assinatura"
        Me.chkTJECertificadoPeticao.UseVisualStyleBackColor = False
        '
        'mskTJENomeCertificadoPeticao
        '
        Me.mskTJENomeCertificadoPeticao.Caption = "Nome Amigável:"
        Me.mskTJENomeCertificadoPeticao.ConsiderNullAsZero = False
        Me.mskTJENomeCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJENomeCertificadoPeticao.KeyPreview = True
        Me.mskTJENomeCertificadoPeticao.Location = New System.Drawing.Point(98, 74)
        Me.mskTJENomeCertificadoPeticao.MaxLength = 100
        Me.mskTJENomeCertificadoPeticao.Name = "mskTJENomeCertificadoPeticao"
        Me.mskTJENomeCertificadoPeticao.Size = New System.Drawing.Size(505, 20)
        Me.mskTJENomeCertificadoPeticao.TabIndex = 74
        '
        'lblTJENomeLocalCertificadoPeticao
        '
        Me.lblTJENomeLocalCertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJENomeLocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJENomeLocalCertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJENomeLocalCertificadoPeticao.Location = New System.Drawing.Point(5, 49)
        Me.lblTJENomeLocalCertificadoPeticao.Name = "lblTJENomeLocalCertificadoPeticao"
        Me.lblTJENomeLocalCertificadoPeticao.Size = New System.Drawing.Size(177, 17)
        Me.lblTJENomeLocalCertificadoPeticao.TabIndex = 145
        Me.lblTJENomeLocalCertificadoPeticao.Text = "Nome do Local de Armazenamento:"
        '
        'lblTJELocalCertificadoPeticao
        '
        Me.lblTJELocalCertificadoPeticao.BackColor = System.Drawing.SystemColors.Control
        Me.lblTJELocalCertificadoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTJELocalCertificadoPeticao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTJELocalCertificadoPeticao.Location = New System.Drawing.Point(55, 23)
        Me.lblTJELocalCertificadoPeticao.Name = "lblTJELocalCertificadoPeticao"
        Me.lblTJELocalCertificadoPeticao.Size = New System.Drawing.Size(130, 17)
        Me.lblTJELocalCertificadoPeticao.TabIndex = 144
        Me.lblTJELocalCertificadoPeticao.Text = "Local de Armazenamento:"
        '
        'tabCustomizacao_TabPage6
        '
        Me.tabCustomizacao_TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.tabCustomizacao_TabPage6.Controls.Add(Me.grpWebServiceAR)
        Me.tabCustomizacao_TabPage6.Controls.Add(Me.fraTabAcessorias)
        Me.tabCustomizacao_TabPage6.Controls.Add(Me.fraCertidaoDA)
        Me.tabCustomizacao_TabPage6.Controls.Add(Me.chkCertImportadas)
        Me.tabCustomizacao_TabPage6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomizacao_TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.tabCustomizacao_TabPage6.Name = "tabCustomizacao_TabPage6"
        Me.tabCustomizacao_TabPage6.Size = New System.Drawing.Size(661, 412)
        Me.tabCustomizacao_TabPage6.TabIndex = 6
        Me.tabCustomizacao_TabPage6.Text = "Integração"
        '
        'grpWebServiceAR
        '
        Me.grpWebServiceAR.Controls.Add(Me.cbVerificarAtualizacaoCDA)
        Me.grpWebServiceAR.Controls.Add(Me.txtServidorIntegracaoAR)
        Me.grpWebServiceAR.Controls.Add(Me.Label11)
        Me.grpWebServiceAR.Location = New System.Drawing.Point(88, 324)
        Me.grpWebServiceAR.Name = "grpWebServiceAR"
        Me.grpWebServiceAR.Size = New System.Drawing.Size(454, 85)
        Me.grpWebServiceAR.TabIndex = 119
        Me.grpWebServiceAR.TabStop = False
        Me.grpWebServiceAR.Text = "Integrador GARMETIX AR"
        '
        'cbVerificarAtualizacaoCDA
        '
        Me.cbVerificarAtualizacaoCDA.BackColor = System.Drawing.SystemColors.Control
        Me.cbVerificarAtualizacaoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbVerificarAtualizacaoCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbVerificarAtualizacaoCDA.Location = New System.Drawing.Point(27, 61)
        Me.cbVerificarAtualizacaoCDA.Name = "cbVerificarAtualizacaoCDA"
        Me.cbVerificarAtualizacaoCDA.Size = New System.Drawing.Size(414, 18)
        Me.cbVerificarAtualizacaoCDA.TabIndex = 120
        Me.cbVerificarAtualizacaoCDA.Text = "Verifica se há atualizações de CDAs na Inicialização"
        Me.cbVerificarAtualizacaoCDA.UseVisualStyleBackColor = False
        '
        'txtServidorIntegracaoAR
        '
        Me.txtServidorIntegracaoAR.Location = New System.Drawing.Point(144, 25)
        Me.txtServidorIntegracaoAR.Name = "txtServidorIntegracaoAR"
        Me.txtServidorIntegracaoAR.Size = New System.Drawing.Size(297, 20)
        Me.txtServidorIntegracaoAR.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(117, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Servidor de integração:"
        '
        'fraTabAcessorias
        '
        Me.fraTabAcessorias.BackColor = System.Drawing.SystemColors.Control
        Me.fraTabAcessorias.Controls.Add(Me.chkinAtuRegTabAcessoria)
        Me.fraTabAcessorias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTabAcessorias.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTabAcessorias.Location = New System.Drawing.Point(88, 56)
        Me.fraTabAcessorias.Name = "fraTabAcessorias"
        Me.fraTabAcessorias.Size = New System.Drawing.Size(261, 45)
        Me.fraTabAcessorias.TabIndex = 118
        Me.fraTabAcessorias.TabStop = False
        Me.fraTabAcessorias.Text = "Importação de Tabelas Acessórias"
        '
        'chkinAtuRegTabAcessoria
        '
        Me.chkinAtuRegTabAcessoria.BackColor = System.Drawing.SystemColors.Control
        Me.chkinAtuRegTabAcessoria.Checked = True
        Me.chkinAtuRegTabAcessoria.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinAtuRegTabAcessoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinAtuRegTabAcessoria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinAtuRegTabAcessoria.Location = New System.Drawing.Point(24, 20)
        Me.chkinAtuRegTabAcessoria.Name = "chkinAtuRegTabAcessoria"
        Me.chkinAtuRegTabAcessoria.Size = New System.Drawing.Size(233, 18)
        Me.chkinAtuRegTabAcessoria.TabIndex = 81
        Me.chkinAtuRegTabAcessoria.Text = "Atualiza o Registro Atual (Recomendável)"
        Me.chkinAtuRegTabAcessoria.UseVisualStyleBackColor = False
        '
        'fraCertidaoDA
        '
        Me.fraCertidaoDA.BackColor = System.Drawing.SystemColors.Control
        Me.fraCertidaoDA.Controls.Add(Me.fraCadastro)
        Me.fraCertidaoDA.Controls.Add(Me.fraExecutado)
        Me.fraCertidaoDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCertidaoDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCertidaoDA.Location = New System.Drawing.Point(88, 112)
        Me.fraCertidaoDA.Name = "fraCertidaoDA"
        Me.fraCertidaoDA.Size = New System.Drawing.Size(454, 205)
        Me.fraCertidaoDA.TabIndex = 112
        Me.fraCertidaoDA.TabStop = False
        Me.fraCertidaoDA.Text = "Importação de Certidões de Dívida Ativa"
        '
        'fraCadastro
        '
        Me.fraCadastro.BackColor = System.Drawing.SystemColors.Control
        Me.fraCadastro.Controls.Add(Me.chkinAtuRegCadastro)
        Me.fraCadastro.Controls.Add(Me.Label5)
        Me.fraCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCadastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCadastro.Location = New System.Drawing.Point(12, 140)
        Me.fraCadastro.Name = "fraCadastro"
        Me.fraCadastro.Size = New System.Drawing.Size(429, 53)
        Me.fraCadastro.TabIndex = 113
        Me.fraCadastro.TabStop = False
        Me.fraCadastro.Text = "Cadastro"
        '
        'chkinAtuRegCadastro
        '
        Me.chkinAtuRegCadastro.BackColor = System.Drawing.SystemColors.Control
        Me.chkinAtuRegCadastro.Checked = True
        Me.chkinAtuRegCadastro.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinAtuRegCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinAtuRegCadastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinAtuRegCadastro.Location = New System.Drawing.Point(180, 24)
        Me.chkinAtuRegCadastro.Name = "chkinAtuRegCadastro"
        Me.chkinAtuRegCadastro.Size = New System.Drawing.Size(192, 18)
        Me.chkinAtuRegCadastro.TabIndex = 86
        Me.chkinAtuRegCadastro.Text = "Atualiza Dados (Recomendável)"
        Me.chkinAtuRegCadastro.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Se Existir Registro de Cadastro:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraExecutado
        '
        Me.fraExecutado.BackColor = System.Drawing.SystemColors.Control
        Me.fraExecutado.Controls.Add(Me.chkinMantemExecutado)
        Me.fraExecutado.Controls.Add(Me.chkinNome)
        Me.fraExecutado.Controls.Add(Me.chkinCPFCNPJ)
        Me.fraExecutado.Controls.Add(Me.chkinContrGlobal)
        Me.fraExecutado.Controls.Add(Me.Label3)
        Me.fraExecutado.Controls.Add(Me.Label4)
        Me.fraExecutado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraExecutado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraExecutado.Location = New System.Drawing.Point(12, 16)
        Me.fraExecutado.Name = "fraExecutado"
        Me.fraExecutado.Size = New System.Drawing.Size(429, 117)
        Me.fraExecutado.TabIndex = 115
        Me.fraExecutado.TabStop = False
        Me.fraExecutado.Text = "Executado"
        '
        'chkinMantemExecutado
        '
        Me.chkinMantemExecutado.BackColor = System.Drawing.SystemColors.Control
        Me.chkinMantemExecutado.Checked = True
        Me.chkinMantemExecutado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinMantemExecutado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinMantemExecutado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinMantemExecutado.Location = New System.Drawing.Point(180, 88)
        Me.chkinMantemExecutado.Name = "chkinMantemExecutado"
        Me.chkinMantemExecutado.Size = New System.Drawing.Size(236, 18)
        Me.chkinMantemExecutado.TabIndex = 85
        Me.chkinMantemExecutado.Text = "Mantém Dados Existentes (Recomendável)"
        Me.chkinMantemExecutado.UseVisualStyleBackColor = False
        '
        'chkinNome
        '
        Me.chkinNome.BackColor = System.Drawing.SystemColors.Control
        Me.chkinNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinNome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinNome.Location = New System.Drawing.Point(180, 60)
        Me.chkinNome.Name = "chkinNome"
        Me.chkinNome.Size = New System.Drawing.Size(179, 18)
        Me.chkinNome.TabIndex = 84
        Me.chkinNome.Text = "Nome"
        Me.chkinNome.UseVisualStyleBackColor = False
        '
        'chkinCPFCNPJ
        '
        Me.chkinCPFCNPJ.BackColor = System.Drawing.SystemColors.Control
        Me.chkinCPFCNPJ.Checked = True
        Me.chkinCPFCNPJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinCPFCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinCPFCNPJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinCPFCNPJ.Location = New System.Drawing.Point(180, 41)
        Me.chkinCPFCNPJ.Name = "chkinCPFCNPJ"
        Me.chkinCPFCNPJ.Size = New System.Drawing.Size(179, 18)
        Me.chkinCPFCNPJ.TabIndex = 83
        Me.chkinCPFCNPJ.Text = "CPF/CNPJ (Recomendável)"
        Me.chkinCPFCNPJ.UseVisualStyleBackColor = False
        '
        'chkinContrGlobal
        '
        Me.chkinContrGlobal.BackColor = System.Drawing.SystemColors.Control
        Me.chkinContrGlobal.Checked = True
        Me.chkinContrGlobal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkinContrGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinContrGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinContrGlobal.Location = New System.Drawing.Point(180, 21)
        Me.chkinContrGlobal.Name = "chkinContrGlobal"
        Me.chkinContrGlobal.Size = New System.Drawing.Size(211, 18)
        Me.chkinContrGlobal.TabIndex = 82
        Me.chkinContrGlobal.Text = "Contribuinte Global (Recomendável)"
        Me.chkinContrGlobal.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(59, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Procura Executado por:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(5, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(167, 13)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "Se Existir Registro de Executado:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkCertImportadas
        '
        Me.chkCertImportadas.BackColor = System.Drawing.SystemColors.Control
        Me.chkCertImportadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCertImportadas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCertImportadas.Location = New System.Drawing.Point(88, 28)
        Me.chkCertImportadas.Name = "chkCertImportadas"
        Me.chkCertImportadas.Size = New System.Drawing.Size(184, 18)
        Me.chkCertImportadas.TabIndex = 80
        Me.chkCertImportadas.Text = "Intercâmbio com a Arrecadação:"
        Me.chkCertImportadas.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "R"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Restaura"
        SuButtonBarButton3.AccessKey = "A"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Enabled = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Atualiza códigos SAJ"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(681, 39)
        Me.sbbButtonBar.TabIndex = 48
        '
        'ocxMask4
        '
        Me.ocxMask4.Caption = "Endereco do serviço:"
        Me.ocxMask4.ConsiderNullAsZero = False
        Me.ocxMask4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxMask4.KeyPreview = True
        Me.ocxMask4.Location = New System.Drawing.Point(0, 0)
        Me.ocxMask4.MaxLength = 300
        Me.ocxMask4.Name = "ocxMask4"
        Me.ocxMask4.Size = New System.Drawing.Size(577, 20)
        Me.ocxMask4.TabIndex = 149
        '
        'frmCustomizacao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(681, 493)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabCustomizacao)
        Me.Controls.Add(Me.ocxMask4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(291, 203)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCustomizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Customização do Sistema"
        CType(Me.tabCustomizacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao.ResumeLayout(False)
        Me.tabCustomizacao_TabPage0.ResumeLayout(False)
        Me.tabCustomizacao_TabPage0.PerformLayout()
        CType(Me.mskcdMunPadrao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProxProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProxEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDadosProcesso.ResumeLayout(False)
        Me.fraDadosProcesso.PerformLayout()
        Me.tabCustomizacao_TabPage1.ResumeLayout(False)
        CType(Me.trgFormulario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdTipoacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao_TabPage2.ResumeLayout(False)
        CType(Me.tabDetalhesTJERJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetalhesTJERJ.ResumeLayout(False)
        Me.tabDetalhesTJERJ_TabPage0.ResumeLayout(False)
        CType(Me.mskCCTJERJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCCCAARJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCCFUNDPERJ_Tipo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCCFUNPERJ_Tipo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetalhesTJERJ_TabPage1.ResumeLayout(False)
        CType(Me.mskContaFUNPERJ_Tipo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskQdtParcelasAcordo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContaFundPerj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCCTaxaJudiciaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCCAcrescimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCCDistribuidor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCAARJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAtosDistribuidores, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAtosEscrivoesDividaAtiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAtosOficiaisJustica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetalhesTJERJ_TabPage2.ResumeLayout(False)
        CType(Me.mskLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao_TabPage3.ResumeLayout(False)
        CType(Me.trgCodigoProcessoSP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao_TabPage4.ResumeLayout(False)
        CType(Me.tabSAJConfCert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSAJConfCert.ResumeLayout(False)
        Me.tabSAJConfCert_TabPage0.ResumeLayout(False)
        CType(Me.sspAtualizaIntegracao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sspAtualizaIntegracao.ResumeLayout(False)
        CType(Me.mskSAJFasePetInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSAJURLWebservice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSAJcdDocPetInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSAJFasePetIntermediaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSAJFaseIntimacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcuradorPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTipoCompromissoIntimacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSAJConfCert_TabPage1.ResumeLayout(False)
        Me.fraCertAutenticacao.ResumeLayout(False)
        CType(Me.mskSAJNomeCertificado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.mskSAJNomeCertificadoCDA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.mskSAJNomeCertificadoPeticao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao_TabPage5.ResumeLayout(False)
        CType(Me.tabTJEParametros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTJEParametros.ResumeLayout(False)
        Me.tabTJEParametros_TabPage0.ResumeLayout(False)
        Me.fraTJECredencialAcesso.ResumeLayout(False)
        CType(Me.mskTJEcdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEideManifestante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEdsSenha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTJEServico.ResumeLayout(False)
        CType(Me.mskTJEcdFasePetIntermediaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEcdFaseIntimacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJETamanhoAnexo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEcdFasePeticionamentoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEMotivoAusenteGRERJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEcdDocPetInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        CType(Me.ocxMask2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        CType(Me.ocxMask1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTJEParametros_TabPage1.ResumeLayout(False)
        Me.fraTJECertificadoCDA.ResumeLayout(False)
        CType(Me.mskTJENomeCertificadoCDA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTJECertificadoAutenticacao.ResumeLayout(False)
        CType(Me.mskTJENomeCertificado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTJECertificadoPeticao.ResumeLayout(False)
        CType(Me.mskTJENomeCertificadoPeticao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustomizacao_TabPage6.ResumeLayout(False)
        Me.grpWebServiceAR.ResumeLayout(False)
        Me.grpWebServiceAR.PerformLayout()
        Me.fraTabAcessorias.ResumeLayout(False)
        Me.fraCertidaoDA.ResumeLayout(False)
        Me.fraCadastro.ResumeLayout(False)
        Me.fraExecutado.ResumeLayout(False)
        Me.fraExecutado.PerformLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxMask4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
