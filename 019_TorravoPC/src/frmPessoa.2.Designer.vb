Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPessoa))
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imgEmail_002 = New PrilaLio.SUImageList()
        Me.imgEmail_002_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmail_001 = New PrilaLio.SUImageList()
        Me.imgEmail_001_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1_002 = New PrilaLio.SUImageList()
        Me.ImageList1_002_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1_001 = New PrilaLio.SUImageList()
        Me.ImageList1_001_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1_000 = New PrilaLio.SUImageList()
        Me.ImageList1_000_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmail_000 = New PrilaLio.SUImageList()
        Me.imgEmail_000_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.optJuridica = New PrilaLio.SUOptionButton()
        Me.optFisica = New PrilaLio.SUOptionButton()
        Me.msknaPessoa = New PrilaLio.BravoVex()
        Me.msknmPessoa = New PrilaLio.BravoVex()
        Me.mskcdPessoa = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskContrGlobal = New PrilaLio.BravoVex()
        Me.tabPessoa = New PrilaLio.SUTab()
        Me.tabPessoa_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frmDocFisica = New PrilaLio.SUFrame()
        Me.chkProcurador = New PrilaLio.SUCheckBox()
        Me.msksgOAB = New PrilaLio.BravoVex()
        Me.msknrOAB = New PrilaLio.BravoVex()
        Me.msknrCPF = New PrilaLio.BravoVex()
        Me.msknrIdentidade = New PrilaLio.BravoVex()
        Me.msknmOrgaoIdentidade = New PrilaLio.BravoVex()
        Me.msksgIdentidade = New PrilaLio.BravoVex()
        Me.msknrCartProfissional = New PrilaLio.BravoVex()
        Me.msknrSerieCartProfissional = New PrilaLio.BravoVex()
        Me.mskdtCartProfissional = New PrilaLio.BravoVex()
        Me.msknrPIS = New PrilaLio.BravoVex()
        Me.mskdtCadastroPIS = New PrilaLio.BravoVex()
        Me.msknrSecao = New PrilaLio.BravoVex()
        Me.msknrZona = New PrilaLio.BravoVex()
        Me.msknrTitulo = New PrilaLio.BravoVex()
        Me.frmDadosCadFisica = New PrilaLio.SUFrame()
        Me.cmbDefienteFisico = New PrilaLio.SUComboBox()
        Me.cmbEstadoCivil = New PrilaLio.SUComboBox()
        Me.cmbJuiz = New PrilaLio.SUComboBox()
        Me.cmbSexo = New PrilaLio.SUComboBox()
        Me.cmbNacionalidade = New PrilaLio.SUComboBox()
        Me.mskdtNascimento = New PrilaLio.BravoVex()
        Me.msksgEstadoNaturalidade = New PrilaLio.BravoVex()
        Me.msknmPai = New PrilaLio.BravoVex()
        Me.msknmMae = New PrilaLio.BravoVex()
        Me.LbDeficienteFisico = New PrilaLio.SULabel()
        Me.lbldtultimaAtualFisica = New PrilaLio.SULabel()
        Me.Label45 = New PrilaLio.SULabel()
        Me.Label46 = New PrilaLio.SULabel()
        Me.Label38 = New PrilaLio.SULabel()
        Me.Label41 = New PrilaLio.SULabel()
        Me.Label39 = New PrilaLio.SULabel()
        Me.frmDadosCadJuridica = New PrilaLio.SUFrame()
        Me.mskdtAbertura = New PrilaLio.BravoVex()
        Me.mskinscEstadual = New PrilaLio.BravoVex()
        Me.msknrCNPJ = New PrilaLio.BravoVex()
        Me.lbldtultimaAtualJuridica = New PrilaLio.SULabel()
        Me.Label48 = New PrilaLio.SULabel()
        Me.tabPessoa_TabPage1 = New System.Windows.Forms.TabPage()
        Me.tabEndereco = New PrilaLio.SUTab()
        Me.tabEndereco_TabPage0 = New System.Windows.Forms.TabPage()
        Me.fraCorrespondencia = New PrilaLio.SUFrameNoBorder()
        Me.picEmailHabilitado_000 = New PrilaLio.SUPictureBox()
        Me.mskcdMunicipio_000 = New PrilaLio.BravoVex()
        Me.panLogradouro_000 = New PrilaLio.SUPictureBox()
        Me.msknrImovel_000 = New PrilaLio.BravoVex()
        Me.msknrSegmento_000 = New PrilaLio.BravoVex()
        Me.Label13_000 = New PrilaLio.SULabel()
        Me.Label12_000 = New PrilaLio.SULabel()
        Me.Label11_000 = New PrilaLio.SULabel()
        Me.lbldsSegmento_000 = New PrilaLio.SULabel()
        Me.lblnmBairro_000 = New PrilaLio.SULabel()
        Me.lblCep_000 = New PrilaLio.SULabel()
        Me.Label6_000 = New PrilaLio.SULabel()
        Me.mskcdLogradouro_000 = New PrilaLio.BravoVex()
        Me.panLocalExtra_000 = New PrilaLio.SUPictureBox()
        Me.mskcdCep_000 = New PrilaLio.BravoVex()
        Me.mskdsLogradouroExtra_000 = New PrilaLio.BravoVex()
        Me.mskdsBairroExtra_000 = New PrilaLio.BravoVex()
        Me.msknrImovelExtra_000 = New PrilaLio.BravoVex()
        Me.msknrTelComercial_000 = New PrilaLio.BravoVex()
        Me.msknrTelResidencial_000 = New PrilaLio.BravoVex()
        Me.mskdsComplemento_000 = New PrilaLio.BravoVex()
        Me.msknrCel_000 = New PrilaLio.BravoVex()
        Me.mskdsEmail_000 = New PrilaLio.BravoVex()
        Me.msknrFax_000 = New PrilaLio.BravoVex()
        Me.picCopia_000 = New PrilaLio.SUPictureBox()
        Me.picLimpa_000 = New PrilaLio.SUPictureBox()
        Me.panCopiaDados_000 = New PrilaLio.SUPictureBox()
        Me.cmdCopiaResidencial_000 = New PrilaLio.SUCommandButton()
        Me.cmdCopiaComercial_000 = New PrilaLio.SUCommandButton()
        Me.cmdCancelaCopia_000 = New PrilaLio.SUCommandButton()
        Me.lblCopiaDados_002 = New PrilaLio.SULabel()
        Me.tabEndereco_TabPage1 = New System.Windows.Forms.TabPage()
        Me.fraResidencial = New PrilaLio.SUFrameNoBorder()
        Me.panLogradouro_001 = New PrilaLio.SUPictureBox()
        Me.msknrImovel_001 = New PrilaLio.BravoVex()
        Me.msknrSegmento_001 = New PrilaLio.BravoVex()
        Me.Label13_001 = New PrilaLio.SULabel()
        Me.Label12_001 = New PrilaLio.SULabel()
        Me.Label11_001 = New PrilaLio.SULabel()
        Me.lbldsSegmento_001 = New PrilaLio.SULabel()
        Me.lblnmBairro_001 = New PrilaLio.SULabel()
        Me.lblCep_001 = New PrilaLio.SULabel()
        Me.Label6_001 = New PrilaLio.SULabel()
        Me.panLocalExtra_001 = New PrilaLio.SUPictureBox()
        Me.mskcdCep_001 = New PrilaLio.BravoVex()
        Me.mskdsLogradouroExtra_001 = New PrilaLio.BravoVex()
        Me.mskdsBairroExtra_001 = New PrilaLio.BravoVex()
        Me.msknrImovelExtra_001 = New PrilaLio.BravoVex()
        Me.picEmailHabilitado_001 = New PrilaLio.SUPictureBox()
        Me.mskcdMunicipio_001 = New PrilaLio.BravoVex()
        Me.mskcdLogradouro_001 = New PrilaLio.BravoVex()
        Me.msknrTelComercial_001 = New PrilaLio.BravoVex()
        Me.msknrTelResidencial_001 = New PrilaLio.BravoVex()
        Me.mskdsComplemento_001 = New PrilaLio.BravoVex()
        Me.msknrCel_001 = New PrilaLio.BravoVex()
        Me.mskdsEmail_001 = New PrilaLio.BravoVex()
        Me.msknrFax_001 = New PrilaLio.BravoVex()
        Me.panCopiaDados_001 = New PrilaLio.SUPictureBox()
        Me.cmdCancelaCopia_001 = New PrilaLio.SUCommandButton()
        Me.cmdCopiaCorrespondencia_001 = New PrilaLio.SUCommandButton()
        Me.cmdCopiaComercial_001 = New PrilaLio.SUCommandButton()
        Me.Label9_000 = New PrilaLio.SULabel()
        Me.picLimpa_001 = New PrilaLio.SUPictureBox()
        Me.picCopia_001 = New PrilaLio.SUPictureBox()
        Me.tabEndereco_TabPage2 = New System.Windows.Forms.TabPage()
        Me.fraComercial = New PrilaLio.SUFrameNoBorder()
        Me.panLogradouro_002 = New PrilaLio.SUPictureBox()
        Me.msknrImovel_002 = New PrilaLio.BravoVex()
        Me.msknrSegmento_002 = New PrilaLio.BravoVex()
        Me.Label13_002 = New PrilaLio.SULabel()
        Me.Label12_002 = New PrilaLio.SULabel()
        Me.Label11_002 = New PrilaLio.SULabel()
        Me.lbldsSegmento_002 = New PrilaLio.SULabel()
        Me.lblnmBairro_002 = New PrilaLio.SULabel()
        Me.lblCep_002 = New PrilaLio.SULabel()
        Me.Label6_002 = New PrilaLio.SULabel()
        Me.picEmailHabilitado_002 = New PrilaLio.SUPictureBox()
        Me.panLocalExtra_002 = New PrilaLio.SUPictureBox()
        Me.mskcdCep_002 = New PrilaLio.BravoVex()
        Me.mskdsLogradouroExtra_002 = New PrilaLio.BravoVex()
        Me.mskdsBairroExtra_002 = New PrilaLio.BravoVex()
        Me.msknrImovelExtra_002 = New PrilaLio.BravoVex()
        Me.mskcdMunicipio_002 = New PrilaLio.BravoVex()
        Me.mskcdLogradouro_002 = New PrilaLio.BravoVex()
        Me.msknrTelComercial_002 = New PrilaLio.BravoVex()
        Me.msknrTelResidencial_002 = New PrilaLio.BravoVex()
        Me.mskdsComplemento_002 = New PrilaLio.BravoVex()
        Me.msknrCel_002 = New PrilaLio.BravoVex()
        Me.mskdsEmail_002 = New PrilaLio.BravoVex()
        Me.msknrFax_002 = New PrilaLio.BravoVex()
        Me.picLimpa_002 = New PrilaLio.SUPictureBox()
        Me.picCopia_002 = New PrilaLio.SUPictureBox()
        Me.panCopiaDados_002 = New PrilaLio.SUPictureBox()
        Me.cmdCopiaResidencial_002 = New PrilaLio.SUCommandButton()
        Me.cmdCopiaCorrespondencia_002 = New PrilaLio.SUCommandButton()
        Me.cmdCancelaCopia_002 = New PrilaLio.SUCommandButton()
        Me.lblCopiaDados_001 = New PrilaLio.SULabel()
        Me.lblTipoPessoa = New PrilaLio.SULabel()
        CType(Me.imgEmail_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEmail_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList1_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList1_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList1_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEmail_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknaPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPessoa.SuspendLayout()
        Me.tabPessoa_TabPage0.SuspendLayout()
        Me.frmDocFisica.SuspendLayout()
        CType(Me.msksgOAB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrOAB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCPF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrIdentidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmOrgaoIdentidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksgIdentidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCartProfissional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSerieCartProfissional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtCartProfissional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrPIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtCadastroPIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSecao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrZona, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTitulo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDadosCadFisica.SuspendLayout()
        CType(Me.mskdtNascimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksgEstadoNaturalidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmPai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmMae, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDadosCadJuridica.SuspendLayout()
        CType(Me.mskdtAbertura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskinscEstadual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCNPJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPessoa_TabPage1.SuspendLayout()
        CType(Me.tabEndereco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEndereco.SuspendLayout()
        Me.tabEndereco_TabPage0.SuspendLayout()
        Me.fraCorrespondencia.SuspendLayout()
        CType(Me.picEmailHabilitado_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMunicipio_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panLogradouro_000, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLogradouro_000.SuspendLayout()
        CType(Me.msknrImovel_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSegmento_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLogradouro_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panLocalExtra_000, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLocalExtra_000.SuspendLayout()
        CType(Me.mskcdCep_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsLogradouroExtra_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsBairroExtra_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrImovelExtra_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelComercial_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelResidencial_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsComplemento_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCel_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsEmail_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrFax_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCopia_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLimpa_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panCopiaDados_000, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopiaDados_000.SuspendLayout()
        Me.tabEndereco_TabPage1.SuspendLayout()
        Me.fraResidencial.SuspendLayout()
        CType(Me.panLogradouro_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLogradouro_001.SuspendLayout()
        CType(Me.msknrImovel_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSegmento_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panLocalExtra_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLocalExtra_001.SuspendLayout()
        CType(Me.mskcdCep_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsLogradouroExtra_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsBairroExtra_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrImovelExtra_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMunicipio_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLogradouro_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelComercial_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelResidencial_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsComplemento_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCel_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsEmail_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrFax_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panCopiaDados_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopiaDados_001.SuspendLayout()
        CType(Me.picLimpa_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCopia_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEndereco_TabPage2.SuspendLayout()
        Me.fraComercial.SuspendLayout()
        CType(Me.panLogradouro_002, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLogradouro_002.SuspendLayout()
        CType(Me.msknrImovel_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSegmento_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panLocalExtra_002, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLocalExtra_002.SuspendLayout()
        CType(Me.mskcdCep_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsLogradouroExtra_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsBairroExtra_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrImovelExtra_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMunicipio_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLogradouro_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelComercial_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelResidencial_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsComplemento_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCel_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsEmail_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrFax_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLimpa_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCopia_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panCopiaDados_002, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopiaDados_002.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgEmail_002
        '
        Me.imgEmail_002.BackColor = System.Drawing.SystemColors.Control
        Me.imgEmail_002.ImageList = Me.imgEmail_002_Control
        Me.imgEmail_002.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmail_002.Name = "imgEmail_002"
        Me.imgEmail_002.Name6 = "imgEmail_002"
        Me.imgEmail_002.ParentForm = Me
        Me.imgEmail_002_Control.ImageStream = CType(resources.GetObject("imgEmail_002_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmail_002_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmail_002_Control.Images.SetKeyName(0, "")
        Me.imgEmail_002_Control.Images.SetKeyName(1, "")
        '
        'imgEmail_001
        '
        Me.imgEmail_001.BackColor = System.Drawing.SystemColors.Control
        Me.imgEmail_001.ImageList = Me.imgEmail_001_Control
        Me.imgEmail_001.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmail_001.Name = "imgEmail_001"
        Me.imgEmail_001.Name6 = "imgEmail_001"
        Me.imgEmail_001.ParentForm = Me
        Me.imgEmail_001_Control.ImageStream = CType(resources.GetObject("imgEmail_001_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmail_001_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmail_001_Control.Images.SetKeyName(0, "")
        Me.imgEmail_001_Control.Images.SetKeyName(1, "")
        '
        'ImageList1_002
        '
        Me.ImageList1_002.ImageList = Me.ImageList1_002_Control
        Me.ImageList1_002.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1_002.Name = "ImageList1_002"
        Me.ImageList1_002.Name6 = "ImageList1_002"
        Me.ImageList1_002.ParentForm = Me
        Me.ImageList1_002_Control.ImageStream = CType(resources.GetObject("ImageList1_002_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_002_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1_002_Control.Images.SetKeyName(0, "")
        Me.ImageList1_002_Control.Images.SetKeyName(1, "")
        '
        'ImageList1_001
        '
        Me.ImageList1_001.ImageList = Me.ImageList1_001_Control
        Me.ImageList1_001.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1_001.Name = "ImageList1_001"
        Me.ImageList1_001.Name6 = "ImageList1_001"
        Me.ImageList1_001.ParentForm = Me
        Me.ImageList1_001_Control.ImageStream = CType(resources.GetObject("ImageList1_001_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_001_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1_001_Control.Images.SetKeyName(0, "")
        Me.ImageList1_001_Control.Images.SetKeyName(1, "")
        '
        'ImageList1_000
        '
        Me.ImageList1_000.ImageList = Me.ImageList1_000_Control
        Me.ImageList1_000.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1_000.Name = "ImageList1_000"
        Me.ImageList1_000.Name6 = "ImageList1_000"
        Me.ImageList1_000.ParentForm = Me
        Me.ImageList1_000_Control.ImageStream = CType(resources.GetObject("ImageList1_000_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_000_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1_000_Control.Images.SetKeyName(0, "")
        Me.ImageList1_000_Control.Images.SetKeyName(1, "")
        '
        'imgEmail_000
        '
        Me.imgEmail_000.BackColor = System.Drawing.SystemColors.Control
        Me.imgEmail_000.ImageList = Me.imgEmail_000_Control
        Me.imgEmail_000.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmail_000.Name = "imgEmail_000"
        Me.imgEmail_000.Name6 = "imgEmail_000"
        Me.imgEmail_000.ParentForm = Me
        Me.imgEmail_000_Control.ImageStream = CType(resources.GetObject("imgEmail_000_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmail_000_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmail_000_Control.Images.SetKeyName(0, "")
        Me.imgEmail_000_Control.Images.SetKeyName(1, "")
        '
        'optJuridica
        '
        Me.optJuridica.BackColor = System.Drawing.SystemColors.Control
        Me.optJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optJuridica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optJuridica.Location = New System.Drawing.Point(176, 129)
        Me.optJuridica.Name = "optJuridica"
        Me.optJuridica.Size = New System.Drawing.Size(75, 18)
        Me.optJuridica.TabIndex = 5
        Me.optJuridica.TabStop = True
        Me.optJuridica.Text = "Jurídica"
        Me.optJuridica.UseVisualStyleBackColor = False
        '
        'optFisica
        '
        Me.optFisica.BackColor = System.Drawing.SystemColors.Control
        Me.optFisica.Checked = True
        Me.optFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFisica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFisica.Location = New System.Drawing.Point(112, 129)
        Me.optFisica.Name = "optFisica"
        Me.optFisica.Size = New System.Drawing.Size(63, 18)
        Me.optFisica.TabIndex = 4
        Me.optFisica.TabStop = True
        Me.optFisica.Text = "Física"
        Me.optFisica.UseVisualStyleBackColor = False
        '
        'msknaPessoa
        '
        Me.msknaPessoa.AutoRedraw = True
        Me.msknaPessoa.Caption = "Nome Abreviado:"
        Me.msknaPessoa.ConsiderNullAsZero = False
        Me.msknaPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknaPessoa.KeyPreview = True
        Me.msknaPessoa.Location = New System.Drawing.Point(20, 105)
        Me.msknaPessoa.MaxLength = 30
        Me.msknaPessoa.Name = "msknaPessoa"
        Me.msknaPessoa.Size = New System.Drawing.Size(325, 20)
        Me.msknaPessoa.TabIndex = 3
        '
        'msknmPessoa
        '
        Me.msknmPessoa.AutoRedraw = True
        Me.msknmPessoa.Caption = "Nome:"
        Me.msknmPessoa.ConsiderNullAsZero = False
        Me.msknmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmPessoa.KeyPreview = True
        Me.msknmPessoa.Location = New System.Drawing.Point(72, 83)
        Me.msknmPessoa.MaxLength = 150
        Me.msknmPessoa.Name = "msknmPessoa"
        Me.msknmPessoa.Size = New System.Drawing.Size(541, 20)
        Me.msknmPessoa.TabIndex = 2
        '
        'mskcdPessoa
        '
        Me.mskcdPessoa.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdPessoa.AutoRedraw = True
        Me.mskcdPessoa.Caption = "Código:"
        Me.mskcdPessoa.ConsiderNullAsZero = False
        Me.mskcdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoa.HelpButton = True
        Me.mskcdPessoa.KeyPreview = True
        Me.mskcdPessoa.Location = New System.Drawing.Point(68, 39)
        Me.mskcdPessoa.Mask = "##########"
        Me.mskcdPessoa.Name = "mskcdPessoa"
        Me.mskcdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdPessoa.Size = New System.Drawing.Size(140, 20)
        Me.mskcdPessoa.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton4.AccessKey = "G"
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Enabled = False
        SuButtonBarButton4.Text = "Grava"
        SuButtonBarButton5.AccessKey = "E"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Default = True
        SuButtonBarButton5.Enabled = False
        SuButtonBarButton5.Text = "Exclui"
        SuButtonBarButton6.AccessKey = "L"
        SuButtonBarButton6.CausesValidation = False
        SuButtonBarButton6.Default = True
        SuButtonBarButton6.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(622, 39)
        Me.sbbButtonBar.TabIndex = 83
        '
        'mskContrGlobal
        '
        Me.mskContrGlobal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskContrGlobal.AutoRedraw = True
        Me.mskContrGlobal.Caption = "Contribuinte Global:"
        Me.mskContrGlobal.ConsiderNullAsZero = False
        Me.mskContrGlobal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskContrGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContrGlobal.HelpButton = True
        Me.mskContrGlobal.KeyPreview = True
        Me.mskContrGlobal.Location = New System.Drawing.Point(12, 61)
        Me.mskContrGlobal.Mask = "###############"
        Me.mskContrGlobal.Name = "mskContrGlobal"
        Me.mskContrGlobal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskContrGlobal.Size = New System.Drawing.Size(233, 20)
        Me.mskContrGlobal.TabIndex = 1
        '
        'tabPessoa
        '
        Me.tabPessoa.Controls.Add(Me.tabPessoa_TabPage0)
        Me.tabPessoa.Controls.Add(Me.tabPessoa_TabPage1)
        Me.tabPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPessoa.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabPessoa.Location = New System.Drawing.Point(4, 148)
        Me.tabPessoa.Multiline = True
        Me.tabPessoa.Name = "tabPessoa"
        Me.tabPessoa.SelectedIndex = 0
        Me.tabPessoa.ShowToolTips = True
        Me.tabPessoa.Size = New System.Drawing.Size(609, 341)
        Me.tabPessoa.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabPessoa.Tab = CType(0, Short)
        Me.tabPessoa.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabPessoa.TabIndex = 6
        Me.tabPessoa.TabMaxWidth = 0!
        Me.tabPessoa.TabStop = False
        '
        'tabPessoa_TabPage0
        '
        Me.tabPessoa_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabPessoa_TabPage0.Controls.Add(Me.frmDocFisica)
        Me.tabPessoa_TabPage0.Controls.Add(Me.frmDadosCadFisica)
        Me.tabPessoa_TabPage0.Controls.Add(Me.frmDadosCadJuridica)
        Me.tabPessoa_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPessoa_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.tabPessoa_TabPage0.Name = "tabPessoa_TabPage0"
        Me.tabPessoa_TabPage0.Size = New System.Drawing.Size(601, 315)
        Me.tabPessoa_TabPage0.TabIndex = 0
        Me.tabPessoa_TabPage0.Text = "Dados Cadastrais"
        '
        'frmDocFisica
        '
        Me.frmDocFisica.BackColor = System.Drawing.SystemColors.Control
        Me.frmDocFisica.Controls.Add(Me.chkProcurador)
        Me.frmDocFisica.Controls.Add(Me.msksgOAB)
        Me.frmDocFisica.Controls.Add(Me.msknrOAB)
        Me.frmDocFisica.Controls.Add(Me.msknrCPF)
        Me.frmDocFisica.Controls.Add(Me.msknrIdentidade)
        Me.frmDocFisica.Controls.Add(Me.msknmOrgaoIdentidade)
        Me.frmDocFisica.Controls.Add(Me.msksgIdentidade)
        Me.frmDocFisica.Controls.Add(Me.msknrCartProfissional)
        Me.frmDocFisica.Controls.Add(Me.msknrSerieCartProfissional)
        Me.frmDocFisica.Controls.Add(Me.mskdtCartProfissional)
        Me.frmDocFisica.Controls.Add(Me.msknrPIS)
        Me.frmDocFisica.Controls.Add(Me.mskdtCadastroPIS)
        Me.frmDocFisica.Controls.Add(Me.msknrSecao)
        Me.frmDocFisica.Controls.Add(Me.msknrZona)
        Me.frmDocFisica.Controls.Add(Me.msknrTitulo)
        Me.frmDocFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDocFisica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDocFisica.Location = New System.Drawing.Point(12, 12)
        Me.frmDocFisica.Name = "frmDocFisica"
        Me.frmDocFisica.Size = New System.Drawing.Size(582, 129)
        Me.frmDocFisica.TabIndex = 7
        Me.frmDocFisica.TabStop = False
        Me.frmDocFisica.Text = "Documentos"
        '
        'chkProcurador
        '
        Me.chkProcurador.BackColor = System.Drawing.SystemColors.Control
        Me.chkProcurador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProcurador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProcurador.Location = New System.Drawing.Point(486, 18)
        Me.chkProcurador.Name = "chkProcurador"
        Me.chkProcurador.Size = New System.Drawing.Size(79, 18)
        Me.chkProcurador.TabIndex = 11
        Me.chkProcurador.Text = "Procurador"
        Me.chkProcurador.UseVisualStyleBackColor = False
        '
        'msksgOAB
        '
        Me.msksgOAB.AutoRedraw = True
        Me.msksgOAB.Caption = "UF OAB:"
        Me.msksgOAB.ConsiderNullAsZero = False
        Me.msksgOAB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksgOAB.HelpButton = True
        Me.msksgOAB.KeyPreview = True
        Me.msksgOAB.Location = New System.Drawing.Point(364, 16)
        Me.msksgOAB.MaxLength = 2
        Me.msksgOAB.Name = "msksgOAB"
        Me.msksgOAB.Size = New System.Drawing.Size(101, 20)
        Me.msksgOAB.TabIndex = 10
        '
        'msknrOAB
        '
        Me.msknrOAB.AutoRedraw = True
        Me.msknrOAB.Caption = "OAB:"
        Me.msknrOAB.ConsiderNullAsZero = False
        Me.msknrOAB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrOAB.KeyPreview = True
        Me.msknrOAB.Location = New System.Drawing.Point(240, 15)
        Me.msknrOAB.MaxLength = 10
        Me.msknrOAB.Name = "msknrOAB"
        Me.msknrOAB.Size = New System.Drawing.Size(113, 20)
        Me.msknrOAB.TabIndex = 9
        '
        'msknrCPF
        '
        Me.msknrCPF.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCPF.AutoRedraw = True
        Me.msknrCPF.Caption = "CPF:"
        Me.msknrCPF.ConsiderNullAsZero = False
        Me.msknrCPF.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCPF.KeyPreview = True
        Me.msknrCPF.Location = New System.Drawing.Point(84, 15)
        Me.msknrCPF.Mask = "0##.###.###-##"
        Me.msknrCPF.Name = "msknrCPF"
        Me.msknrCPF.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrCPF.Size = New System.Drawing.Size(129, 20)
        Me.msknrCPF.TabIndex = 8
        '
        'msknrIdentidade
        '
        Me.msknrIdentidade.AutoRedraw = True
        Me.msknrIdentidade.Caption = "Identidade:"
        Me.msknrIdentidade.ConsiderNullAsZero = False
        Me.msknrIdentidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrIdentidade.KeyPreview = True
        Me.msknrIdentidade.Location = New System.Drawing.Point(52, 37)
        Me.msknrIdentidade.MaxLength = 14
        Me.msknrIdentidade.Name = "msknrIdentidade"
        Me.msknrIdentidade.Size = New System.Drawing.Size(177, 20)
        Me.msknrIdentidade.TabIndex = 12
        '
        'msknmOrgaoIdentidade
        '
        Me.msknmOrgaoIdentidade.AutoRedraw = True
        Me.msknmOrgaoIdentidade.Caption = "Órgão:"
        Me.msknmOrgaoIdentidade.ConsiderNullAsZero = False
        Me.msknmOrgaoIdentidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmOrgaoIdentidade.KeyPreview = True
        Me.msknmOrgaoIdentidade.Location = New System.Drawing.Point(236, 37)
        Me.msknmOrgaoIdentidade.MaxLength = 15
        Me.msknmOrgaoIdentidade.Name = "msknmOrgaoIdentidade"
        Me.msknmOrgaoIdentidade.Size = New System.Drawing.Size(153, 20)
        Me.msknmOrgaoIdentidade.TabIndex = 13
        '
        'msksgIdentidade
        '
        Me.msksgIdentidade.AutoRedraw = True
        Me.msksgIdentidade.Caption = "UF:"
        Me.msksgIdentidade.ConsiderNullAsZero = False
        Me.msksgIdentidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksgIdentidade.HelpButton = True
        Me.msksgIdentidade.KeyPreview = True
        Me.msksgIdentidade.Location = New System.Drawing.Point(416, 37)
        Me.msksgIdentidade.MaxLength = 2
        Me.msksgIdentidade.Name = "msksgIdentidade"
        Me.msksgIdentidade.Size = New System.Drawing.Size(77, 20)
        Me.msksgIdentidade.TabIndex = 14
        '
        'msknrCartProfissional
        '
        Me.msknrCartProfissional.AutoRedraw = True
        Me.msknrCartProfissional.Caption = "Carteira Profissional:"
        Me.msknrCartProfissional.ConsiderNullAsZero = False
        Me.msknrCartProfissional.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCartProfissional.KeyPreview = True
        Me.msknrCartProfissional.Location = New System.Drawing.Point(12, 59)
        Me.msknrCartProfissional.MaxLength = 6
        Me.msknrCartProfissional.Name = "msknrCartProfissional"
        Me.msknrCartProfissional.Size = New System.Drawing.Size(161, 20)
        Me.msknrCartProfissional.TabIndex = 15
        '
        'msknrSerieCartProfissional
        '
        Me.msknrSerieCartProfissional.AutoRedraw = True
        Me.msknrSerieCartProfissional.Caption = "Série:"
        Me.msknrSerieCartProfissional.ConsiderNullAsZero = False
        Me.msknrSerieCartProfissional.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSerieCartProfissional.KeyPreview = True
        Me.msknrSerieCartProfissional.Location = New System.Drawing.Point(240, 59)
        Me.msknrSerieCartProfissional.MaxLength = 5
        Me.msknrSerieCartProfissional.Name = "msknrSerieCartProfissional"
        Me.msknrSerieCartProfissional.Size = New System.Drawing.Size(85, 20)
        Me.msknrSerieCartProfissional.TabIndex = 16
        '
        'mskdtCartProfissional
        '
        Me.mskdtCartProfissional.AutoRedraw = True
        Me.mskdtCartProfissional.Caption = "Data da Expedição:"
        Me.mskdtCartProfissional.ConsiderNullAsZero = False
        Me.mskdtCartProfissional.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtCartProfissional.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtCartProfissional.KeyPreview = True
        Me.mskdtCartProfissional.Location = New System.Drawing.Point(352, 60)
        Me.mskdtCartProfissional.Mask = "DD/MM/YYYY"
        Me.mskdtCartProfissional.Name = "mskdtCartProfissional"
        Me.mskdtCartProfissional.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtCartProfissional.Size = New System.Drawing.Size(177, 20)
        Me.mskdtCartProfissional.TabIndex = 17
        '
        'msknrPIS
        '
        Me.msknrPIS.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrPIS.AutoRedraw = True
        Me.msknrPIS.Caption = "PIS:"
        Me.msknrPIS.ConsiderNullAsZero = False
        Me.msknrPIS.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPIS.KeyPreview = True
        Me.msknrPIS.Location = New System.Drawing.Point(88, 81)
        Me.msknrPIS.Mask = "###########"
        Me.msknrPIS.Name = "msknrPIS"
        Me.msknrPIS.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrPIS.Size = New System.Drawing.Size(113, 20)
        Me.msknrPIS.TabIndex = 18
        '
        'mskdtCadastroPIS
        '
        Me.mskdtCadastroPIS.AutoRedraw = True
        Me.mskdtCadastroPIS.Caption = "Data do Cadastro:"
        Me.mskdtCadastroPIS.ConsiderNullAsZero = False
        Me.mskdtCadastroPIS.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtCadastroPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtCadastroPIS.KeyPreview = True
        Me.mskdtCadastroPIS.Location = New System.Drawing.Point(224, 81)
        Me.mskdtCadastroPIS.Mask = "DD/MM/YYYY"
        Me.mskdtCadastroPIS.Name = "mskdtCadastroPIS"
        Me.mskdtCadastroPIS.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtCadastroPIS.Size = New System.Drawing.Size(177, 20)
        Me.mskdtCadastroPIS.TabIndex = 19
        '
        'msknrSecao
        '
        Me.msknrSecao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrSecao.AutoRedraw = True
        Me.msknrSecao.Caption = "Seção:"
        Me.msknrSecao.ConsiderNullAsZero = False
        Me.msknrSecao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSecao.KeyPreview = True
        Me.msknrSecao.Location = New System.Drawing.Point(396, 102)
        Me.msknrSecao.Mask = "####"
        Me.msknrSecao.Name = "msknrSecao"
        Me.msknrSecao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrSecao.Size = New System.Drawing.Size(82, 20)
        Me.msknrSecao.TabIndex = 22
        '
        'msknrZona
        '
        Me.msknrZona.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrZona.AutoRedraw = True
        Me.msknrZona.Caption = "Zona:"
        Me.msknrZona.ConsiderNullAsZero = False
        Me.msknrZona.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrZona.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrZona.KeyPreview = True
        Me.msknrZona.Location = New System.Drawing.Point(284, 103)
        Me.msknrZona.Mask = "###"
        Me.msknrZona.Name = "msknrZona"
        Me.msknrZona.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrZona.Size = New System.Drawing.Size(65, 20)
        Me.msknrZona.TabIndex = 21
        '
        'msknrTitulo
        '
        Me.msknrTitulo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrTitulo.AutoRedraw = True
        Me.msknrTitulo.Caption = "Título de Eleitor:"
        Me.msknrTitulo.ConsiderNullAsZero = False
        Me.msknrTitulo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTitulo.KeyPreview = True
        Me.msknrTitulo.Location = New System.Drawing.Point(28, 103)
        Me.msknrTitulo.Mask = "#############"
        Me.msknrTitulo.Name = "msknrTitulo"
        Me.msknrTitulo.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrTitulo.Size = New System.Drawing.Size(189, 20)
        Me.msknrTitulo.TabIndex = 20
        '
        'frmDadosCadFisica
        '
        Me.frmDadosCadFisica.BackColor = System.Drawing.SystemColors.Control
        Me.frmDadosCadFisica.Controls.Add(Me.cmbDefienteFisico)
        Me.frmDadosCadFisica.Controls.Add(Me.cmbEstadoCivil)
        Me.frmDadosCadFisica.Controls.Add(Me.cmbJuiz)
        Me.frmDadosCadFisica.Controls.Add(Me.cmbSexo)
        Me.frmDadosCadFisica.Controls.Add(Me.cmbNacionalidade)
        Me.frmDadosCadFisica.Controls.Add(Me.mskdtNascimento)
        Me.frmDadosCadFisica.Controls.Add(Me.msksgEstadoNaturalidade)
        Me.frmDadosCadFisica.Controls.Add(Me.msknmPai)
        Me.frmDadosCadFisica.Controls.Add(Me.msknmMae)
        Me.frmDadosCadFisica.Controls.Add(Me.LbDeficienteFisico)
        Me.frmDadosCadFisica.Controls.Add(Me.lbldtultimaAtualFisica)
        Me.frmDadosCadFisica.Controls.Add(Me.Label45)
        Me.frmDadosCadFisica.Controls.Add(Me.Label46)
        Me.frmDadosCadFisica.Controls.Add(Me.Label38)
        Me.frmDadosCadFisica.Controls.Add(Me.Label41)
        Me.frmDadosCadFisica.Controls.Add(Me.Label39)
        Me.frmDadosCadFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDadosCadFisica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDadosCadFisica.Location = New System.Drawing.Point(12, 148)
        Me.frmDadosCadFisica.Name = "frmDadosCadFisica"
        Me.frmDadosCadFisica.Size = New System.Drawing.Size(582, 157)
        Me.frmDadosCadFisica.TabIndex = 23
        Me.frmDadosCadFisica.TabStop = False
        Me.frmDadosCadFisica.Text = "Dados Cadastrais"
        '
        'cmbDefienteFisico
        '
        Me.cmbDefienteFisico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefienteFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDefienteFisico.Location = New System.Drawing.Point(352, 84)
        Me.cmbDefienteFisico.Locked6 = True
        Me.cmbDefienteFisico.Name = "cmbDefienteFisico"
        Me.cmbDefienteFisico.Size = New System.Drawing.Size(105, 21)
        Me.cmbDefienteFisico.TabIndex = 30
        '
        'cmbEstadoCivil
        '
        Me.cmbEstadoCivil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstadoCivil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEstadoCivil.Location = New System.Drawing.Point(116, 107)
        Me.cmbEstadoCivil.Locked6 = True
        Me.cmbEstadoCivil.Name = "cmbEstadoCivil"
        Me.cmbEstadoCivil.Size = New System.Drawing.Size(137, 21)
        Me.cmbEstadoCivil.TabIndex = 31
        '
        'cmbJuiz
        '
        Me.cmbJuiz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJuiz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbJuiz.Location = New System.Drawing.Point(352, 107)
        Me.cmbJuiz.Locked6 = True
        Me.cmbJuiz.Name = "cmbJuiz"
        Me.cmbJuiz.Size = New System.Drawing.Size(49, 21)
        Me.cmbJuiz.TabIndex = 33
        '
        'cmbSexo
        '
        Me.cmbSexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSexo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSexo.Location = New System.Drawing.Point(116, 84)
        Me.cmbSexo.Locked6 = True
        Me.cmbSexo.Name = "cmbSexo"
        Me.cmbSexo.Size = New System.Drawing.Size(105, 21)
        Me.cmbSexo.TabIndex = 29
        '
        'cmbNacionalidade
        '
        Me.cmbNacionalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNacionalidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNacionalidade.Location = New System.Drawing.Point(280, 16)
        Me.cmbNacionalidade.Locked6 = True
        Me.cmbNacionalidade.Name = "cmbNacionalidade"
        Me.cmbNacionalidade.Size = New System.Drawing.Size(105, 21)
        Me.cmbNacionalidade.TabIndex = 25
        '
        'mskdtNascimento
        '
        Me.mskdtNascimento.AutoRedraw = True
        Me.mskdtNascimento.Caption = "Data de Nascimento:"
        Me.mskdtNascimento.ConsiderNullAsZero = False
        Me.mskdtNascimento.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtNascimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtNascimento.KeyPreview = True
        Me.mskdtNascimento.Location = New System.Drawing.Point(8, 18)
        Me.mskdtNascimento.Mask = "DD/MM/YYYY"
        Me.mskdtNascimento.Name = "mskdtNascimento"
        Me.mskdtNascimento.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtNascimento.Size = New System.Drawing.Size(180, 20)
        Me.mskdtNascimento.TabIndex = 24
        '
        'msksgEstadoNaturalidade
        '
        Me.msksgEstadoNaturalidade.AutoRedraw = True
        Me.msksgEstadoNaturalidade.Caption = "Naturalidade:"
        Me.msksgEstadoNaturalidade.ConsiderNullAsZero = False
        Me.msksgEstadoNaturalidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksgEstadoNaturalidade.HelpButton = True
        Me.msksgEstadoNaturalidade.KeyPreview = True
        Me.msksgEstadoNaturalidade.Location = New System.Drawing.Point(408, 18)
        Me.msksgEstadoNaturalidade.MaxLength = 2
        Me.msksgEstadoNaturalidade.Name = "msksgEstadoNaturalidade"
        Me.msksgEstadoNaturalidade.Size = New System.Drawing.Size(121, 20)
        Me.msksgEstadoNaturalidade.TabIndex = 26
        '
        'msknmPai
        '
        Me.msknmPai.AutoRedraw = True
        Me.msknmPai.Caption = "Nome do Pai:"
        Me.msknmPai.ConsiderNullAsZero = False
        Me.msknmPai.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmPai.KeyPreview = True
        Me.msknmPai.Location = New System.Drawing.Point(44, 40)
        Me.msknmPai.MaxLength = 40
        Me.msknmPai.Name = "msknmPai"
        Me.msknmPai.Size = New System.Drawing.Size(377, 20)
        Me.msknmPai.TabIndex = 27
        '
        'msknmMae
        '
        Me.msknmMae.AutoRedraw = True
        Me.msknmMae.Caption = "Nome da Mãe:"
        Me.msknmMae.ConsiderNullAsZero = False
        Me.msknmMae.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmMae.KeyPreview = True
        Me.msknmMae.Location = New System.Drawing.Point(36, 62)
        Me.msknmMae.MaxLength = 40
        Me.msknmMae.Name = "msknmMae"
        Me.msknmMae.Size = New System.Drawing.Size(385, 20)
        Me.msknmMae.TabIndex = 28
        '
        'LbDeficienteFisico
        '
        Me.LbDeficienteFisico.BackColor = System.Drawing.SystemColors.Control
        Me.LbDeficienteFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDeficienteFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbDeficienteFisico.Location = New System.Drawing.Point(254, 87)
        Me.LbDeficienteFisico.Name = "LbDeficienteFisico"
        Me.LbDeficienteFisico.Size = New System.Drawing.Size(92, 17)
        Me.LbDeficienteFisico.TabIndex = 144
        Me.LbDeficienteFisico.Text = "Deficiente Fisico:"
        '
        'lbldtultimaAtualFisica
        '
        Me.lbldtultimaAtualFisica.BackColor = System.Drawing.SystemColors.Info
        Me.lbldtultimaAtualFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtultimaAtualFisica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtultimaAtualFisica.Location = New System.Drawing.Point(161, 133)
        Me.lbldtultimaAtualFisica.Name = "lbldtultimaAtualFisica"
        Me.lbldtultimaAtualFisica.Size = New System.Drawing.Size(73, 12)
        Me.lbldtultimaAtualFisica.TabIndex = 141
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(50, 133)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(105, 13)
        Me.Label45.TabIndex = 140
        Me.Label45.Text = "Última Atualização:"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(273, 107)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 17)
        Me.Label46.TabIndex = 139
        Me.Label46.Text = "Magistrado:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(51, 110)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 138
        Me.Label38.Text = "Estado Civil:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.SystemColors.Control
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(81, 87)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(34, 13)
        Me.Label41.TabIndex = 137
        Me.Label41.Text = "Sexo:"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(194, 18)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(83, 17)
        Me.Label39.TabIndex = 136
        Me.Label39.Text = "Nacionalidade:"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmDadosCadJuridica
        '
        Me.frmDadosCadJuridica.BackColor = System.Drawing.SystemColors.Control
        Me.frmDadosCadJuridica.Controls.Add(Me.mskdtAbertura)
        Me.frmDadosCadJuridica.Controls.Add(Me.mskinscEstadual)
        Me.frmDadosCadJuridica.Controls.Add(Me.msknrCNPJ)
        Me.frmDadosCadJuridica.Controls.Add(Me.lbldtultimaAtualJuridica)
        Me.frmDadosCadJuridica.Controls.Add(Me.Label48)
        Me.frmDadosCadJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDadosCadJuridica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDadosCadJuridica.Location = New System.Drawing.Point(236, 72)
        Me.frmDadosCadJuridica.Name = "frmDadosCadJuridica"
        Me.frmDadosCadJuridica.Size = New System.Drawing.Size(582, 137)
        Me.frmDadosCadJuridica.TabIndex = 32
        Me.frmDadosCadJuridica.TabStop = False
        Me.frmDadosCadJuridica.Text = "Dados Cadastrais"
        '
        'mskdtAbertura
        '
        Me.mskdtAbertura.AutoRedraw = True
        Me.mskdtAbertura.Caption = "Data de Abertura:"
        Me.mskdtAbertura.ConsiderNullAsZero = False
        Me.mskdtAbertura.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAbertura.KeyPreview = True
        Me.mskdtAbertura.Location = New System.Drawing.Point(24, 52)
        Me.mskdtAbertura.Mask = "DD/MM/YYYY"
        Me.mskdtAbertura.Name = "mskdtAbertura"
        Me.mskdtAbertura.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtAbertura.Size = New System.Drawing.Size(164, 20)
        Me.mskdtAbertura.TabIndex = 35
        '
        'mskinscEstadual
        '
        Me.mskinscEstadual.AutoRedraw = True
        Me.mskinscEstadual.Caption = "Inscrição Estadual:"
        Me.mskinscEstadual.ConsiderNullAsZero = False
        Me.mskinscEstadual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskinscEstadual.KeyPreview = True
        Me.mskinscEstadual.Location = New System.Drawing.Point(16, 76)
        Me.mskinscEstadual.MaxLength = 15
        Me.mskinscEstadual.Name = "mskinscEstadual"
        Me.mskinscEstadual.Size = New System.Drawing.Size(229, 20)
        Me.mskinscEstadual.TabIndex = 36
        '
        'msknrCNPJ
        '
        Me.msknrCNPJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCNPJ.AutoRedraw = True
        Me.msknrCNPJ.Caption = "CNPJ:"
        Me.msknrCNPJ.ConsiderNullAsZero = False
        Me.msknrCNPJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCNPJ.KeyPreview = True
        Me.msknrCNPJ.Location = New System.Drawing.Point(76, 28)
        Me.msknrCNPJ.Mask = "0#.###.###/####-##"
        Me.msknrCNPJ.Name = "msknrCNPJ"
        Me.msknrCNPJ.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrCNPJ.Size = New System.Drawing.Size(160, 20)
        Me.msknrCNPJ.TabIndex = 34
        '
        'lbldtultimaAtualJuridica
        '
        Me.lbldtultimaAtualJuridica.BackColor = System.Drawing.SystemColors.Info
        Me.lbldtultimaAtualJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtultimaAtualJuridica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtultimaAtualJuridica.Location = New System.Drawing.Point(116, 100)
        Me.lbldtultimaAtualJuridica.Name = "lbldtultimaAtualJuridica"
        Me.lbldtultimaAtualJuridica.Size = New System.Drawing.Size(89, 13)
        Me.lbldtultimaAtualJuridica.TabIndex = 143
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(8, 100)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(100, 17)
        Me.Label48.TabIndex = 142
        Me.Label48.Text = "Última Atualização:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabPessoa_TabPage1
        '
        Me.tabPessoa_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPessoa_TabPage1.Controls.Add(Me.tabEndereco)
        Me.tabPessoa_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPessoa_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPessoa_TabPage1.Name = "tabPessoa_TabPage1"
        Me.tabPessoa_TabPage1.Size = New System.Drawing.Size(601, 315)
        Me.tabPessoa_TabPage1.TabIndex = 1
        Me.tabPessoa_TabPage1.Text = "Endereço"
        '
        'tabEndereco
        '
        Me.tabEndereco.Controls.Add(Me.tabEndereco_TabPage0)
        Me.tabEndereco.Controls.Add(Me.tabEndereco_TabPage1)
        Me.tabEndereco.Controls.Add(Me.tabEndereco_TabPage2)
        Me.tabEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabEndereco.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabEndereco.Location = New System.Drawing.Point(5, 12)
        Me.tabEndereco.Multiline = True
        Me.tabEndereco.Name = "tabEndereco"
        Me.tabEndereco.SelectedIndex = 0
        Me.tabEndereco.ShowToolTips = True
        Me.tabEndereco.Size = New System.Drawing.Size(593, 285)
        Me.tabEndereco.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabEndereco.Tab = CType(0, Short)
        Me.tabEndereco.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabEndereco.TabIndex = 37
        Me.tabEndereco.TabMaxWidth = 0!
        Me.tabEndereco.TabStop = False
        '
        'tabEndereco_TabPage0
        '
        Me.tabEndereco_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabEndereco_TabPage0.Controls.Add(Me.fraCorrespondencia)
        Me.tabEndereco_TabPage0.Controls.Add(Me.picCopia_000)
        Me.tabEndereco_TabPage0.Controls.Add(Me.picLimpa_000)
        Me.tabEndereco_TabPage0.Controls.Add(Me.panCopiaDados_000)
        Me.tabEndereco_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabEndereco_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.tabEndereco_TabPage0.Name = "tabEndereco_TabPage0"
        Me.tabEndereco_TabPage0.Size = New System.Drawing.Size(585, 259)
        Me.tabEndereco_TabPage0.TabIndex = 0
        Me.tabEndereco_TabPage0.Text = "Correspondência"
        '
        'fraCorrespondencia
        '
        Me.fraCorrespondencia.BackColor = System.Drawing.SystemColors.Control
        Me.fraCorrespondencia.Controls.Add(Me.picEmailHabilitado_000)
        Me.fraCorrespondencia.Controls.Add(Me.mskcdMunicipio_000)
        Me.fraCorrespondencia.Controls.Add(Me.panLogradouro_000)
        Me.fraCorrespondencia.Controls.Add(Me.mskcdLogradouro_000)
        Me.fraCorrespondencia.Controls.Add(Me.panLocalExtra_000)
        Me.fraCorrespondencia.Controls.Add(Me.msknrTelComercial_000)
        Me.fraCorrespondencia.Controls.Add(Me.msknrTelResidencial_000)
        Me.fraCorrespondencia.Controls.Add(Me.mskdsComplemento_000)
        Me.fraCorrespondencia.Controls.Add(Me.msknrCel_000)
        Me.fraCorrespondencia.Controls.Add(Me.mskdsEmail_000)
        Me.fraCorrespondencia.Controls.Add(Me.msknrFax_000)
        Me.fraCorrespondencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCorrespondencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCorrespondencia.Location = New System.Drawing.Point(3, 3)
        Me.fraCorrespondencia.Name = "fraCorrespondencia"
        Me.fraCorrespondencia.Size = New System.Drawing.Size(550, 243)
        Me.fraCorrespondencia.TabIndex = 38
        '
        'picEmailHabilitado_000
        '
        Me.picEmailHabilitado_000.BackColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_000.BackgroundImage = CType(resources.GetObject("picEmailHabilitado_000.BackgroundImage"), System.Drawing.Image)
        Me.picEmailHabilitado_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picEmailHabilitado_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado_000.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_000.Location = New System.Drawing.Point(512, 196)
        Me.picEmailHabilitado_000.Name = "picEmailHabilitado_000"
        Me.picEmailHabilitado_000.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado_000.TabIndex = 85
        Me.picEmailHabilitado_000.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado_000, "Prepara E-mail")
        '
        'mskcdMunicipio_000
        '
        Me.mskcdMunicipio_000.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdMunicipio_000.AutoRedraw = True
        Me.mskcdMunicipio_000.Caption = "Município:"
        Me.mskcdMunicipio_000.ConsiderNullAsZero = False
        Me.mskcdMunicipio_000.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio_000.DescriptionLength = 30
        Me.mskcdMunicipio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio_000.HelpButton = True
        Me.mskcdMunicipio_000.KeyPreview = True
        Me.mskcdMunicipio_000.Location = New System.Drawing.Point(65, 16)
        Me.mskcdMunicipio_000.Mask = "#######"
        Me.mskcdMunicipio_000.Name = "mskcdMunicipio_000"
        Me.mskcdMunicipio_000.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdMunicipio_000.Size = New System.Drawing.Size(475, 20)
        Me.mskcdMunicipio_000.TabIndex = 39
        '
        'panLogradouro_000
        '
        Me.panLogradouro_000.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panLogradouro_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLogradouro_000.Controls.Add(Me.msknrImovel_000)
        Me.panLogradouro_000.Controls.Add(Me.msknrSegmento_000)
        Me.panLogradouro_000.Controls.Add(Me.Label13_000)
        Me.panLogradouro_000.Controls.Add(Me.Label12_000)
        Me.panLogradouro_000.Controls.Add(Me.Label11_000)
        Me.panLogradouro_000.Controls.Add(Me.lbldsSegmento_000)
        Me.panLogradouro_000.Controls.Add(Me.lblnmBairro_000)
        Me.panLogradouro_000.Controls.Add(Me.lblCep_000)
        Me.panLogradouro_000.Controls.Add(Me.Label6_000)
        Me.panLogradouro_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLogradouro_000.ForeColor = System.Drawing.SystemColors.Control
        Me.panLogradouro_000.Location = New System.Drawing.Point(277, 65)
        Me.panLogradouro_000.Name = "panLogradouro_000"
        Me.panLogradouro_000.Size = New System.Drawing.Size(534, 72)
        Me.panLogradouro_000.TabIndex = 86
        '
        'msknrImovel_000
        '
        Me.msknrImovel_000.AutoRedraw = True
        Me.msknrImovel_000.Caption = "Número:"
        Me.msknrImovel_000.ConsiderNullAsZero = False
        Me.msknrImovel_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovel_000.KeyPreview = True
        Me.msknrImovel_000.Location = New System.Drawing.Point(64, 48)
        Me.msknrImovel_000.MaxLength = 10
        Me.msknrImovel_000.Name = "msknrImovel_000"
        Me.msknrImovel_000.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovel_000.TabIndex = 42
        '
        'msknrSegmento_000
        '
        Me.msknrSegmento_000.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrSegmento_000.AutoRedraw = True
        Me.msknrSegmento_000.Caption = "Segmento:"
        Me.msknrSegmento_000.ConsiderNullAsZero = False
        Me.msknrSegmento_000.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSegmento_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSegmento_000.HelpButton = True
        Me.msknrSegmento_000.KeyPreview = True
        Me.msknrSegmento_000.Location = New System.Drawing.Point(52, 5)
        Me.msknrSegmento_000.Mask = "####"
        Me.msknrSegmento_000.Name = "msknrSegmento_000"
        Me.msknrSegmento_000.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrSegmento_000.Size = New System.Drawing.Size(117, 20)
        Me.msknrSegmento_000.TabIndex = 41
        '
        'Label13_000
        '
        Me.Label13_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label13_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13_000.Location = New System.Drawing.Point(198, 29)
        Me.Label13_000.Name = "Label13_000"
        Me.Label13_000.Size = New System.Drawing.Size(40, 14)
        Me.Label13_000.TabIndex = 93
        Me.Label13_000.Text = "Bairro:"
        Me.Label13_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12_000
        '
        Me.Label12_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label12_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12_000.Location = New System.Drawing.Point(-272, 50)
        Me.Label12_000.Name = "Label12_000"
        Me.Label12_000.Size = New System.Drawing.Size(100, 14)
        Me.Label12_000.TabIndex = 92
        Me.Label12_000.Text = "Número:"
        Me.Label12_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11_000
        '
        Me.Label11_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label11_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11_000.Location = New System.Drawing.Point(201, 52)
        Me.Label11_000.Name = "Label11_000"
        Me.Label11_000.Size = New System.Drawing.Size(37, 14)
        Me.Label11_000.TabIndex = 91
        Me.Label11_000.Text = "CEP:"
        Me.Label11_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsSegmento_000
        '
        Me.lbldsSegmento_000.BackColor = System.Drawing.Color.White
        Me.lbldsSegmento_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsSegmento_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsSegmento_000.Location = New System.Drawing.Point(243, 7)
        Me.lbldsSegmento_000.Name = "lbldsSegmento_000"
        Me.lbldsSegmento_000.Size = New System.Drawing.Size(277, 13)
        Me.lbldsSegmento_000.TabIndex = 90
        '
        'lblnmBairro_000
        '
        Me.lblnmBairro_000.BackColor = System.Drawing.Color.White
        Me.lblnmBairro_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmBairro_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmBairro_000.Location = New System.Drawing.Point(243, 29)
        Me.lblnmBairro_000.Name = "lblnmBairro_000"
        Me.lblnmBairro_000.Size = New System.Drawing.Size(269, 13)
        Me.lblnmBairro_000.TabIndex = 89
        '
        'lblCep_000
        '
        Me.lblCep_000.BackColor = System.Drawing.Color.White
        Me.lblCep_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCep_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCep_000.Location = New System.Drawing.Point(243, 52)
        Me.lblCep_000.Name = "lblCep_000"
        Me.lblCep_000.Size = New System.Drawing.Size(89, 13)
        Me.lblCep_000.TabIndex = 88
        '
        'Label6_000
        '
        Me.Label6_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label6_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6_000.Location = New System.Drawing.Point(175, 7)
        Me.Label6_000.Name = "Label6_000"
        Me.Label6_000.Size = New System.Drawing.Size(63, 13)
        Me.Label6_000.TabIndex = 87
        Me.Label6_000.Text = "Descrição:"
        Me.Label6_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskcdLogradouro_000
        '
        Me.mskcdLogradouro_000.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdLogradouro_000.AutoRedraw = True
        Me.mskcdLogradouro_000.Caption = "Logradouro:"
        Me.mskcdLogradouro_000.ConsiderNullAsZero = False
        Me.mskcdLogradouro_000.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdLogradouro_000.DescriptionLength = 30
        Me.mskcdLogradouro_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLogradouro_000.HelpButton = True
        Me.mskcdLogradouro_000.KeyPreview = True
        Me.mskcdLogradouro_000.Location = New System.Drawing.Point(57, 43)
        Me.mskcdLogradouro_000.Mask = "#######"
        Me.mskcdLogradouro_000.Name = "mskcdLogradouro_000"
        Me.mskcdLogradouro_000.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdLogradouro_000.Size = New System.Drawing.Size(483, 20)
        Me.mskcdLogradouro_000.TabIndex = 40
        '
        'panLocalExtra_000
        '
        Me.panLocalExtra_000.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panLocalExtra_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLocalExtra_000.Controls.Add(Me.mskcdCep_000)
        Me.panLocalExtra_000.Controls.Add(Me.mskdsLogradouroExtra_000)
        Me.panLocalExtra_000.Controls.Add(Me.mskdsBairroExtra_000)
        Me.panLocalExtra_000.Controls.Add(Me.msknrImovelExtra_000)
        Me.panLocalExtra_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLocalExtra_000.ForeColor = System.Drawing.SystemColors.Control
        Me.panLocalExtra_000.Location = New System.Drawing.Point(20, 68)
        Me.panLocalExtra_000.Name = "panLocalExtra_000"
        Me.panLocalExtra_000.Size = New System.Drawing.Size(513, 72)
        Me.panLocalExtra_000.TabIndex = 94
        '
        'mskcdCep_000
        '
        Me.mskcdCep_000.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdCep_000.AutoRedraw = True
        Me.mskcdCep_000.Caption = "CEP:"
        Me.mskcdCep_000.ConsiderNullAsZero = False
        Me.mskcdCep_000.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdCep_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCep_000.KeyPreview = True
        Me.mskcdCep_000.Location = New System.Drawing.Point(73, 50)
        Me.mskcdCep_000.Mask = "00000-000"
        Me.mskcdCep_000.Name = "mskcdCep_000"
        Me.mskcdCep_000.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdCep_000.Size = New System.Drawing.Size(93, 20)
        Me.mskcdCep_000.TabIndex = 46
        '
        'mskdsLogradouroExtra_000
        '
        Me.mskdsLogradouroExtra_000.AutoRedraw = True
        Me.mskdsLogradouroExtra_000.Caption = "Descrição:"
        Me.mskdsLogradouroExtra_000.ConsiderNullAsZero = False
        Me.mskdsLogradouroExtra_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsLogradouroExtra_000.KeyPreview = True
        Me.mskdsLogradouroExtra_000.Location = New System.Drawing.Point(45, 0)
        Me.mskdsLogradouroExtra_000.MaxLength = 50
        Me.mskdsLogradouroExtra_000.Name = "mskdsLogradouroExtra_000"
        Me.mskdsLogradouroExtra_000.Size = New System.Drawing.Size(349, 20)
        Me.mskdsLogradouroExtra_000.TabIndex = 43
        '
        'mskdsBairroExtra_000
        '
        Me.mskdsBairroExtra_000.AutoRedraw = True
        Me.mskdsBairroExtra_000.Caption = "Bairro:"
        Me.mskdsBairroExtra_000.ConsiderNullAsZero = False
        Me.mskdsBairroExtra_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsBairroExtra_000.KeyPreview = True
        Me.mskdsBairroExtra_000.Location = New System.Drawing.Point(65, 25)
        Me.mskdsBairroExtra_000.MaxLength = 30
        Me.mskdsBairroExtra_000.Name = "mskdsBairroExtra_000"
        Me.mskdsBairroExtra_000.Size = New System.Drawing.Size(265, 20)
        Me.mskdsBairroExtra_000.TabIndex = 45
        '
        'msknrImovelExtra_000
        '
        Me.msknrImovelExtra_000.AutoRedraw = True
        Me.msknrImovelExtra_000.Caption = "Número:"
        Me.msknrImovelExtra_000.ConsiderNullAsZero = False
        Me.msknrImovelExtra_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovelExtra_000.KeyPreview = True
        Me.msknrImovelExtra_000.Location = New System.Drawing.Point(400, 0)
        Me.msknrImovelExtra_000.MaxLength = 10
        Me.msknrImovelExtra_000.Name = "msknrImovelExtra_000"
        Me.msknrImovelExtra_000.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovelExtra_000.TabIndex = 44
        '
        'msknrTelComercial_000
        '
        Me.msknrTelComercial_000.AutoRedraw = True
        Me.msknrTelComercial_000.Caption = "Telefone Comercial:"
        Me.msknrTelComercial_000.ConsiderNullAsZero = False
        Me.msknrTelComercial_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelComercial_000.KeyPreview = True
        Me.msknrTelComercial_000.Location = New System.Drawing.Point(21, 194)
        Me.msknrTelComercial_000.MaxLength = 15
        Me.msknrTelComercial_000.Name = "msknrTelComercial_000"
        Me.msknrTelComercial_000.Size = New System.Drawing.Size(248, 20)
        Me.msknrTelComercial_000.TabIndex = 49
        '
        'msknrTelResidencial_000
        '
        Me.msknrTelResidencial_000.AutoRedraw = True
        Me.msknrTelResidencial_000.Caption = "Telefone Residencial:"
        Me.msknrTelResidencial_000.ConsiderNullAsZero = False
        Me.msknrTelResidencial_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelResidencial_000.KeyPreview = True
        Me.msknrTelResidencial_000.Location = New System.Drawing.Point(13, 170)
        Me.msknrTelResidencial_000.MaxLength = 15
        Me.msknrTelResidencial_000.Name = "msknrTelResidencial_000"
        Me.msknrTelResidencial_000.Size = New System.Drawing.Size(256, 20)
        Me.msknrTelResidencial_000.TabIndex = 48
        '
        'mskdsComplemento_000
        '
        Me.mskdsComplemento_000.AutoRedraw = True
        Me.mskdsComplemento_000.Caption = "Complemento:"
        Me.mskdsComplemento_000.ConsiderNullAsZero = False
        Me.mskdsComplemento_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsComplemento_000.KeyPreview = True
        Me.mskdsComplemento_000.Location = New System.Drawing.Point(49, 146)
        Me.mskdsComplemento_000.MaxLength = 50
        Me.mskdsComplemento_000.Name = "mskdsComplemento_000"
        Me.mskdsComplemento_000.Size = New System.Drawing.Size(428, 20)
        Me.mskdsComplemento_000.TabIndex = 47
        '
        'msknrCel_000
        '
        Me.msknrCel_000.AutoRedraw = True
        Me.msknrCel_000.Caption = "Celular:"
        Me.msknrCel_000.ConsiderNullAsZero = False
        Me.msknrCel_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCel_000.KeyPreview = True
        Me.msknrCel_000.Location = New System.Drawing.Point(81, 216)
        Me.msknrCel_000.MaxLength = 15
        Me.msknrCel_000.Name = "msknrCel_000"
        Me.msknrCel_000.Size = New System.Drawing.Size(188, 20)
        Me.msknrCel_000.TabIndex = 50
        '
        'mskdsEmail_000
        '
        Me.mskdsEmail_000.AutoRedraw = True
        Me.mskdsEmail_000.Caption = "E-mail:"
        Me.mskdsEmail_000.ConsiderNullAsZero = False
        Me.mskdsEmail_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsEmail_000.KeyPreview = True
        Me.mskdsEmail_000.Location = New System.Drawing.Point(277, 194)
        Me.mskdsEmail_000.MaxLength = 40
        Me.mskdsEmail_000.Name = "mskdsEmail_000"
        Me.mskdsEmail_000.Size = New System.Drawing.Size(232, 20)
        Me.mskdsEmail_000.TabIndex = 52
        '
        'msknrFax_000
        '
        Me.msknrFax_000.AutoRedraw = True
        Me.msknrFax_000.Caption = "Fax:"
        Me.msknrFax_000.ConsiderNullAsZero = False
        Me.msknrFax_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrFax_000.KeyPreview = True
        Me.msknrFax_000.Location = New System.Drawing.Point(289, 170)
        Me.msknrFax_000.MaxLength = 15
        Me.msknrFax_000.Name = "msknrFax_000"
        Me.msknrFax_000.Size = New System.Drawing.Size(188, 20)
        Me.msknrFax_000.TabIndex = 51
        '
        'picCopia_000
        '
        Me.picCopia_000.BackColor = System.Drawing.SystemColors.Control
        Me.picCopia_000.BackgroundImage = CType(resources.GetObject("picCopia_000.BackgroundImage"), System.Drawing.Image)
        Me.picCopia_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCopia_000.FillColor = System.Drawing.SystemColors.Control
        Me.picCopia_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCopia_000.ForeColor = System.Drawing.SystemColors.Control
        Me.picCopia_000.Location = New System.Drawing.Point(556, 11)
        Me.picCopia_000.Name = "picCopia_000"
        Me.picCopia_000.Size = New System.Drawing.Size(25, 21)
        Me.picCopia_000.TabIndex = 100
        Me.picCopia_000.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCopia_000, "Copia endereço da guia residencial ou comercial")
        '
        'picLimpa_000
        '
        Me.picLimpa_000.BackColor = System.Drawing.SystemColors.Control
        Me.picLimpa_000.BackgroundImage = CType(resources.GetObject("picLimpa_000.BackgroundImage"), System.Drawing.Image)
        Me.picLimpa_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picLimpa_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLimpa_000.ForeColor = System.Drawing.SystemColors.Control
        Me.picLimpa_000.Location = New System.Drawing.Point(556, 35)
        Me.picLimpa_000.Name = "picLimpa_000"
        Me.picLimpa_000.Size = New System.Drawing.Size(25, 25)
        Me.picLimpa_000.TabIndex = 101
        Me.picLimpa_000.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLimpa_000, "Limpa dados da guia correspondência")
        '
        'panCopiaDados_000
        '
        Me.panCopiaDados_000.BackColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panCopiaDados_000.Controls.Add(Me.cmdCopiaResidencial_000)
        Me.panCopiaDados_000.Controls.Add(Me.cmdCopiaComercial_000)
        Me.panCopiaDados_000.Controls.Add(Me.cmdCancelaCopia_000)
        Me.panCopiaDados_000.Controls.Add(Me.lblCopiaDados_002)
        Me.panCopiaDados_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCopiaDados_000.ForeColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_000.Location = New System.Drawing.Point(575, 71)
        Me.panCopiaDados_000.Name = "panCopiaDados_000"
        Me.panCopiaDados_000.Size = New System.Drawing.Size(201, 113)
        Me.panCopiaDados_000.TabIndex = 95
        '
        'cmdCopiaResidencial_000
        '
        Me.cmdCopiaResidencial_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaResidencial_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaResidencial_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaResidencial_000.Location = New System.Drawing.Point(20, 29)
        Me.cmdCopiaResidencial_000.Name = "cmdCopiaResidencial_000"
        Me.cmdCopiaResidencial_000.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaResidencial_000.TabIndex = 98
        Me.cmdCopiaResidencial_000.Text = "Residencial"
        Me.cmdCopiaResidencial_000.UseVisualStyleBackColor = False
        '
        'cmdCopiaComercial_000
        '
        Me.cmdCopiaComercial_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaComercial_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaComercial_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaComercial_000.Location = New System.Drawing.Point(20, 56)
        Me.cmdCopiaComercial_000.Name = "cmdCopiaComercial_000"
        Me.cmdCopiaComercial_000.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaComercial_000.TabIndex = 97
        Me.cmdCopiaComercial_000.Text = "Comercial"
        Me.cmdCopiaComercial_000.UseVisualStyleBackColor = False
        '
        'cmdCancelaCopia_000
        '
        Me.cmdCancelaCopia_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaCopia_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaCopia_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaCopia_000.Location = New System.Drawing.Point(64, 85)
        Me.cmdCancelaCopia_000.Name = "cmdCancelaCopia_000"
        Me.cmdCancelaCopia_000.Size = New System.Drawing.Size(67, 20)
        Me.cmdCancelaCopia_000.TabIndex = 96
        Me.cmdCancelaCopia_000.Text = "Cancelar"
        Me.cmdCancelaCopia_000.UseVisualStyleBackColor = False
        '
        'lblCopiaDados_002
        '
        Me.lblCopiaDados_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopiaDados_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopiaDados_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopiaDados_002.Location = New System.Drawing.Point(44, 8)
        Me.lblCopiaDados_002.Name = "lblCopiaDados_002"
        Me.lblCopiaDados_002.Size = New System.Drawing.Size(113, 13)
        Me.lblCopiaDados_002.TabIndex = 99
        Me.lblCopiaDados_002.Text = "Copiar dados da guia:"
        Me.lblCopiaDados_002.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabEndereco_TabPage1
        '
        Me.tabEndereco_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabEndereco_TabPage1.Controls.Add(Me.fraResidencial)
        Me.tabEndereco_TabPage1.Controls.Add(Me.panCopiaDados_001)
        Me.tabEndereco_TabPage1.Controls.Add(Me.picLimpa_001)
        Me.tabEndereco_TabPage1.Controls.Add(Me.picCopia_001)
        Me.tabEndereco_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabEndereco_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabEndereco_TabPage1.Name = "tabEndereco_TabPage1"
        Me.tabEndereco_TabPage1.Size = New System.Drawing.Size(585, 259)
        Me.tabEndereco_TabPage1.TabIndex = 1
        Me.tabEndereco_TabPage1.Text = "Residencial"
        '
        'fraResidencial
        '
        Me.fraResidencial.BackColor = System.Drawing.SystemColors.Control
        Me.fraResidencial.Controls.Add(Me.panLogradouro_001)
        Me.fraResidencial.Controls.Add(Me.panLocalExtra_001)
        Me.fraResidencial.Controls.Add(Me.picEmailHabilitado_001)
        Me.fraResidencial.Controls.Add(Me.mskcdMunicipio_001)
        Me.fraResidencial.Controls.Add(Me.mskcdLogradouro_001)
        Me.fraResidencial.Controls.Add(Me.msknrTelComercial_001)
        Me.fraResidencial.Controls.Add(Me.msknrTelResidencial_001)
        Me.fraResidencial.Controls.Add(Me.mskdsComplemento_001)
        Me.fraResidencial.Controls.Add(Me.msknrCel_001)
        Me.fraResidencial.Controls.Add(Me.mskdsEmail_001)
        Me.fraResidencial.Controls.Add(Me.msknrFax_001)
        Me.fraResidencial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraResidencial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraResidencial.Location = New System.Drawing.Point(3, 3)
        Me.fraResidencial.Name = "fraResidencial"
        Me.fraResidencial.Size = New System.Drawing.Size(550, 243)
        Me.fraResidencial.TabIndex = 53
        '
        'panLogradouro_001
        '
        Me.panLogradouro_001.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panLogradouro_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLogradouro_001.Controls.Add(Me.msknrImovel_001)
        Me.panLogradouro_001.Controls.Add(Me.msknrSegmento_001)
        Me.panLogradouro_001.Controls.Add(Me.Label13_001)
        Me.panLogradouro_001.Controls.Add(Me.Label12_001)
        Me.panLogradouro_001.Controls.Add(Me.Label11_001)
        Me.panLogradouro_001.Controls.Add(Me.lbldsSegmento_001)
        Me.panLogradouro_001.Controls.Add(Me.lblnmBairro_001)
        Me.panLogradouro_001.Controls.Add(Me.lblCep_001)
        Me.panLogradouro_001.Controls.Add(Me.Label6_001)
        Me.panLogradouro_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLogradouro_001.ForeColor = System.Drawing.SystemColors.Control
        Me.panLogradouro_001.Location = New System.Drawing.Point(277, 65)
        Me.panLogradouro_001.Name = "panLogradouro_001"
        Me.panLogradouro_001.Size = New System.Drawing.Size(521, 76)
        Me.panLogradouro_001.TabIndex = 110
        '
        'msknrImovel_001
        '
        Me.msknrImovel_001.AutoRedraw = True
        Me.msknrImovel_001.Caption = "Número:"
        Me.msknrImovel_001.ConsiderNullAsZero = False
        Me.msknrImovel_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovel_001.KeyPreview = True
        Me.msknrImovel_001.Location = New System.Drawing.Point(64, 48)
        Me.msknrImovel_001.MaxLength = 10
        Me.msknrImovel_001.Name = "msknrImovel_001"
        Me.msknrImovel_001.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovel_001.TabIndex = 57
        '
        'msknrSegmento_001
        '
        Me.msknrSegmento_001.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrSegmento_001.AutoRedraw = True
        Me.msknrSegmento_001.Caption = "Segmento:"
        Me.msknrSegmento_001.ConsiderNullAsZero = False
        Me.msknrSegmento_001.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSegmento_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSegmento_001.HelpButton = True
        Me.msknrSegmento_001.KeyPreview = True
        Me.msknrSegmento_001.Location = New System.Drawing.Point(52, 5)
        Me.msknrSegmento_001.Mask = "####"
        Me.msknrSegmento_001.Name = "msknrSegmento_001"
        Me.msknrSegmento_001.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrSegmento_001.Size = New System.Drawing.Size(117, 20)
        Me.msknrSegmento_001.TabIndex = 56
        '
        'Label13_001
        '
        Me.Label13_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label13_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13_001.Location = New System.Drawing.Point(191, 27)
        Me.Label13_001.Name = "Label13_001"
        Me.Label13_001.Size = New System.Drawing.Size(47, 14)
        Me.Label13_001.TabIndex = 117
        Me.Label13_001.Text = "Bairro:"
        Me.Label13_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12_001
        '
        Me.Label12_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label12_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12_001.Location = New System.Drawing.Point(-272, 50)
        Me.Label12_001.Name = "Label12_001"
        Me.Label12_001.Size = New System.Drawing.Size(100, 14)
        Me.Label12_001.TabIndex = 116
        Me.Label12_001.Text = "Número:"
        Me.Label12_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11_001
        '
        Me.Label11_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label11_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11_001.Location = New System.Drawing.Point(205, 50)
        Me.Label11_001.Name = "Label11_001"
        Me.Label11_001.Size = New System.Drawing.Size(33, 14)
        Me.Label11_001.TabIndex = 115
        Me.Label11_001.Text = "CEP:"
        Me.Label11_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsSegmento_001
        '
        Me.lbldsSegmento_001.BackColor = System.Drawing.Color.White
        Me.lbldsSegmento_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsSegmento_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsSegmento_001.Location = New System.Drawing.Point(243, 5)
        Me.lbldsSegmento_001.Name = "lbldsSegmento_001"
        Me.lbldsSegmento_001.Size = New System.Drawing.Size(273, 13)
        Me.lbldsSegmento_001.TabIndex = 114
        '
        'lblnmBairro_001
        '
        Me.lblnmBairro_001.BackColor = System.Drawing.Color.White
        Me.lblnmBairro_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmBairro_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmBairro_001.Location = New System.Drawing.Point(243, 27)
        Me.lblnmBairro_001.Name = "lblnmBairro_001"
        Me.lblnmBairro_001.Size = New System.Drawing.Size(269, 13)
        Me.lblnmBairro_001.TabIndex = 113
        '
        'lblCep_001
        '
        Me.lblCep_001.BackColor = System.Drawing.Color.White
        Me.lblCep_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCep_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCep_001.Location = New System.Drawing.Point(243, 50)
        Me.lblCep_001.Name = "lblCep_001"
        Me.lblCep_001.Size = New System.Drawing.Size(89, 13)
        Me.lblCep_001.TabIndex = 112
        '
        'Label6_001
        '
        Me.Label6_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label6_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6_001.Location = New System.Drawing.Point(175, 5)
        Me.Label6_001.Name = "Label6_001"
        Me.Label6_001.Size = New System.Drawing.Size(63, 17)
        Me.Label6_001.TabIndex = 111
        Me.Label6_001.Text = "Descrição:"
        Me.Label6_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panLocalExtra_001
        '
        Me.panLocalExtra_001.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panLocalExtra_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLocalExtra_001.Controls.Add(Me.mskcdCep_001)
        Me.panLocalExtra_001.Controls.Add(Me.mskdsLogradouroExtra_001)
        Me.panLocalExtra_001.Controls.Add(Me.mskdsBairroExtra_001)
        Me.panLocalExtra_001.Controls.Add(Me.msknrImovelExtra_001)
        Me.panLocalExtra_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLocalExtra_001.ForeColor = System.Drawing.SystemColors.Control
        Me.panLocalExtra_001.Location = New System.Drawing.Point(20, 68)
        Me.panLocalExtra_001.Name = "panLocalExtra_001"
        Me.panLocalExtra_001.Size = New System.Drawing.Size(517, 72)
        Me.panLocalExtra_001.TabIndex = 118
        '
        'mskcdCep_001
        '
        Me.mskcdCep_001.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdCep_001.AutoRedraw = True
        Me.mskcdCep_001.Caption = "CEP:"
        Me.mskcdCep_001.ConsiderNullAsZero = False
        Me.mskcdCep_001.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdCep_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCep_001.KeyPreview = True
        Me.mskcdCep_001.Location = New System.Drawing.Point(73, 50)
        Me.mskcdCep_001.Mask = "00000-000"
        Me.mskcdCep_001.Name = "mskcdCep_001"
        Me.mskcdCep_001.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdCep_001.Size = New System.Drawing.Size(93, 20)
        Me.mskcdCep_001.TabIndex = 61
        '
        'mskdsLogradouroExtra_001
        '
        Me.mskdsLogradouroExtra_001.AutoRedraw = True
        Me.mskdsLogradouroExtra_001.Caption = "Descrição:"
        Me.mskdsLogradouroExtra_001.ConsiderNullAsZero = False
        Me.mskdsLogradouroExtra_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsLogradouroExtra_001.KeyPreview = True
        Me.mskdsLogradouroExtra_001.Location = New System.Drawing.Point(45, 0)
        Me.mskdsLogradouroExtra_001.MaxLength = 50
        Me.mskdsLogradouroExtra_001.Name = "mskdsLogradouroExtra_001"
        Me.mskdsLogradouroExtra_001.Size = New System.Drawing.Size(349, 20)
        Me.mskdsLogradouroExtra_001.TabIndex = 58
        '
        'mskdsBairroExtra_001
        '
        Me.mskdsBairroExtra_001.AutoRedraw = True
        Me.mskdsBairroExtra_001.Caption = "Bairro:"
        Me.mskdsBairroExtra_001.ConsiderNullAsZero = False
        Me.mskdsBairroExtra_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsBairroExtra_001.KeyPreview = True
        Me.mskdsBairroExtra_001.Location = New System.Drawing.Point(65, 25)
        Me.mskdsBairroExtra_001.MaxLength = 30
        Me.mskdsBairroExtra_001.Name = "mskdsBairroExtra_001"
        Me.mskdsBairroExtra_001.Size = New System.Drawing.Size(265, 20)
        Me.mskdsBairroExtra_001.TabIndex = 60
        '
        'msknrImovelExtra_001
        '
        Me.msknrImovelExtra_001.AutoRedraw = True
        Me.msknrImovelExtra_001.Caption = "Número:"
        Me.msknrImovelExtra_001.ConsiderNullAsZero = False
        Me.msknrImovelExtra_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovelExtra_001.KeyPreview = True
        Me.msknrImovelExtra_001.Location = New System.Drawing.Point(400, 0)
        Me.msknrImovelExtra_001.MaxLength = 10
        Me.msknrImovelExtra_001.Name = "msknrImovelExtra_001"
        Me.msknrImovelExtra_001.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovelExtra_001.TabIndex = 59
        '
        'picEmailHabilitado_001
        '
        Me.picEmailHabilitado_001.BackColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_001.BackgroundImage = CType(resources.GetObject("picEmailHabilitado_001.BackgroundImage"), System.Drawing.Image)
        Me.picEmailHabilitado_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picEmailHabilitado_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado_001.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_001.Location = New System.Drawing.Point(512, 196)
        Me.picEmailHabilitado_001.Name = "picEmailHabilitado_001"
        Me.picEmailHabilitado_001.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado_001.TabIndex = 109
        Me.picEmailHabilitado_001.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado_001, "Prepara E-mail")
        '
        'mskcdMunicipio_001
        '
        Me.mskcdMunicipio_001.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdMunicipio_001.AutoRedraw = True
        Me.mskcdMunicipio_001.Caption = "Município:"
        Me.mskcdMunicipio_001.ConsiderNullAsZero = False
        Me.mskcdMunicipio_001.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio_001.DescriptionLength = 30
        Me.mskcdMunicipio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio_001.HelpButton = True
        Me.mskcdMunicipio_001.KeyPreview = True
        Me.mskcdMunicipio_001.Location = New System.Drawing.Point(65, 16)
        Me.mskcdMunicipio_001.Mask = "#######"
        Me.mskcdMunicipio_001.Name = "mskcdMunicipio_001"
        Me.mskcdMunicipio_001.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdMunicipio_001.Size = New System.Drawing.Size(475, 20)
        Me.mskcdMunicipio_001.TabIndex = 54
        '
        'mskcdLogradouro_001
        '
        Me.mskcdLogradouro_001.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdLogradouro_001.AutoRedraw = True
        Me.mskcdLogradouro_001.Caption = "Logradouro:"
        Me.mskcdLogradouro_001.ConsiderNullAsZero = False
        Me.mskcdLogradouro_001.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdLogradouro_001.DescriptionLength = 30
        Me.mskcdLogradouro_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLogradouro_001.HelpButton = True
        Me.mskcdLogradouro_001.KeyPreview = True
        Me.mskcdLogradouro_001.Location = New System.Drawing.Point(57, 43)
        Me.mskcdLogradouro_001.Mask = "#######"
        Me.mskcdLogradouro_001.Name = "mskcdLogradouro_001"
        Me.mskcdLogradouro_001.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdLogradouro_001.Size = New System.Drawing.Size(483, 20)
        Me.mskcdLogradouro_001.TabIndex = 55
        '
        'msknrTelComercial_001
        '
        Me.msknrTelComercial_001.AutoRedraw = True
        Me.msknrTelComercial_001.Caption = "Telefone Residencial 2:"
        Me.msknrTelComercial_001.ConsiderNullAsZero = False
        Me.msknrTelComercial_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelComercial_001.KeyPreview = True
        Me.msknrTelComercial_001.Location = New System.Drawing.Point(5, 194)
        Me.msknrTelComercial_001.MaxLength = 15
        Me.msknrTelComercial_001.Name = "msknrTelComercial_001"
        Me.msknrTelComercial_001.Size = New System.Drawing.Size(264, 20)
        Me.msknrTelComercial_001.TabIndex = 64
        '
        'msknrTelResidencial_001
        '
        Me.msknrTelResidencial_001.AutoRedraw = True
        Me.msknrTelResidencial_001.Caption = "Telefone Residencial:"
        Me.msknrTelResidencial_001.ConsiderNullAsZero = False
        Me.msknrTelResidencial_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelResidencial_001.KeyPreview = True
        Me.msknrTelResidencial_001.Location = New System.Drawing.Point(13, 170)
        Me.msknrTelResidencial_001.MaxLength = 15
        Me.msknrTelResidencial_001.Name = "msknrTelResidencial_001"
        Me.msknrTelResidencial_001.Size = New System.Drawing.Size(256, 20)
        Me.msknrTelResidencial_001.TabIndex = 63
        '
        'mskdsComplemento_001
        '
        Me.mskdsComplemento_001.AutoRedraw = True
        Me.mskdsComplemento_001.Caption = "Complemento:"
        Me.mskdsComplemento_001.ConsiderNullAsZero = False
        Me.mskdsComplemento_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsComplemento_001.KeyPreview = True
        Me.mskdsComplemento_001.Location = New System.Drawing.Point(49, 146)
        Me.mskdsComplemento_001.MaxLength = 50
        Me.mskdsComplemento_001.Name = "mskdsComplemento_001"
        Me.mskdsComplemento_001.Size = New System.Drawing.Size(428, 20)
        Me.mskdsComplemento_001.TabIndex = 62
        '
        'msknrCel_001
        '
        Me.msknrCel_001.AutoRedraw = True
        Me.msknrCel_001.Caption = "Celular:"
        Me.msknrCel_001.ConsiderNullAsZero = False
        Me.msknrCel_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCel_001.KeyPreview = True
        Me.msknrCel_001.Location = New System.Drawing.Point(81, 216)
        Me.msknrCel_001.MaxLength = 15
        Me.msknrCel_001.Name = "msknrCel_001"
        Me.msknrCel_001.Size = New System.Drawing.Size(188, 20)
        Me.msknrCel_001.TabIndex = 65
        '
        'mskdsEmail_001
        '
        Me.mskdsEmail_001.AutoRedraw = True
        Me.mskdsEmail_001.Caption = "E-mail:"
        Me.mskdsEmail_001.ConsiderNullAsZero = False
        Me.mskdsEmail_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsEmail_001.KeyPreview = True
        Me.mskdsEmail_001.Location = New System.Drawing.Point(277, 194)
        Me.mskdsEmail_001.MaxLength = 40
        Me.mskdsEmail_001.Name = "mskdsEmail_001"
        Me.mskdsEmail_001.Size = New System.Drawing.Size(232, 20)
        Me.mskdsEmail_001.TabIndex = 67
        '
        'msknrFax_001
        '
        Me.msknrFax_001.AutoRedraw = True
        Me.msknrFax_001.Caption = "Fax:"
        Me.msknrFax_001.ConsiderNullAsZero = False
        Me.msknrFax_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrFax_001.KeyPreview = True
        Me.msknrFax_001.Location = New System.Drawing.Point(289, 170)
        Me.msknrFax_001.MaxLength = 15
        Me.msknrFax_001.Name = "msknrFax_001"
        Me.msknrFax_001.Size = New System.Drawing.Size(188, 20)
        Me.msknrFax_001.TabIndex = 66
        '
        'panCopiaDados_001
        '
        Me.panCopiaDados_001.BackColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panCopiaDados_001.Controls.Add(Me.cmdCancelaCopia_001)
        Me.panCopiaDados_001.Controls.Add(Me.cmdCopiaCorrespondencia_001)
        Me.panCopiaDados_001.Controls.Add(Me.cmdCopiaComercial_001)
        Me.panCopiaDados_001.Controls.Add(Me.Label9_000)
        Me.panCopiaDados_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCopiaDados_001.ForeColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_001.Location = New System.Drawing.Point(555, 143)
        Me.panCopiaDados_001.Name = "panCopiaDados_001"
        Me.panCopiaDados_001.Size = New System.Drawing.Size(201, 113)
        Me.panCopiaDados_001.TabIndex = 102
        '
        'cmdCancelaCopia_001
        '
        Me.cmdCancelaCopia_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaCopia_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaCopia_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaCopia_001.Location = New System.Drawing.Point(64, 85)
        Me.cmdCancelaCopia_001.Name = "cmdCancelaCopia_001"
        Me.cmdCancelaCopia_001.Size = New System.Drawing.Size(67, 20)
        Me.cmdCancelaCopia_001.TabIndex = 105
        Me.cmdCancelaCopia_001.Text = "Cancelar"
        Me.cmdCancelaCopia_001.UseVisualStyleBackColor = False
        '
        'cmdCopiaCorrespondencia_001
        '
        Me.cmdCopiaCorrespondencia_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaCorrespondencia_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaCorrespondencia_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaCorrespondencia_001.Location = New System.Drawing.Point(20, 56)
        Me.cmdCopiaCorrespondencia_001.Name = "cmdCopiaCorrespondencia_001"
        Me.cmdCopiaCorrespondencia_001.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaCorrespondencia_001.TabIndex = 104
        Me.cmdCopiaCorrespondencia_001.Text = "Correspondência"
        Me.cmdCopiaCorrespondencia_001.UseVisualStyleBackColor = False
        '
        'cmdCopiaComercial_001
        '
        Me.cmdCopiaComercial_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaComercial_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaComercial_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaComercial_001.Location = New System.Drawing.Point(20, 29)
        Me.cmdCopiaComercial_001.Name = "cmdCopiaComercial_001"
        Me.cmdCopiaComercial_001.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaComercial_001.TabIndex = 103
        Me.cmdCopiaComercial_001.Text = "Comercial"
        Me.cmdCopiaComercial_001.UseVisualStyleBackColor = False
        '
        'Label9_000
        '
        Me.Label9_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label9_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9_000.Location = New System.Drawing.Point(40, 8)
        Me.Label9_000.Name = "Label9_000"
        Me.Label9_000.Size = New System.Drawing.Size(113, 13)
        Me.Label9_000.TabIndex = 106
        Me.Label9_000.Text = "Copiar dados da guia:"
        Me.Label9_000.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picLimpa_001
        '
        Me.picLimpa_001.BackColor = System.Drawing.SystemColors.Control
        Me.picLimpa_001.BackgroundImage = CType(resources.GetObject("picLimpa_001.BackgroundImage"), System.Drawing.Image)
        Me.picLimpa_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picLimpa_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLimpa_001.ForeColor = System.Drawing.SystemColors.Control
        Me.picLimpa_001.Location = New System.Drawing.Point(556, 35)
        Me.picLimpa_001.Name = "picLimpa_001"
        Me.picLimpa_001.Size = New System.Drawing.Size(25, 25)
        Me.picLimpa_001.TabIndex = 107
        Me.picLimpa_001.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLimpa_001, "Limpa dados da guia residencial")
        '
        'picCopia_001
        '
        Me.picCopia_001.BackColor = System.Drawing.SystemColors.Control
        Me.picCopia_001.BackgroundImage = CType(resources.GetObject("picCopia_001.BackgroundImage"), System.Drawing.Image)
        Me.picCopia_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCopia_001.FillColor = System.Drawing.SystemColors.Control
        Me.picCopia_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCopia_001.ForeColor = System.Drawing.SystemColors.Control
        Me.picCopia_001.Location = New System.Drawing.Point(556, 11)
        Me.picCopia_001.Name = "picCopia_001"
        Me.picCopia_001.Size = New System.Drawing.Size(25, 22)
        Me.picCopia_001.TabIndex = 108
        Me.picCopia_001.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCopia_001, "Copia endereço da guia comercial ou correspondência")
        '
        'tabEndereco_TabPage2
        '
        Me.tabEndereco_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabEndereco_TabPage2.Controls.Add(Me.fraComercial)
        Me.tabEndereco_TabPage2.Controls.Add(Me.picLimpa_002)
        Me.tabEndereco_TabPage2.Controls.Add(Me.picCopia_002)
        Me.tabEndereco_TabPage2.Controls.Add(Me.panCopiaDados_002)
        Me.tabEndereco_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabEndereco_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabEndereco_TabPage2.Name = "tabEndereco_TabPage2"
        Me.tabEndereco_TabPage2.Size = New System.Drawing.Size(585, 259)
        Me.tabEndereco_TabPage2.TabIndex = 2
        Me.tabEndereco_TabPage2.Text = "Comercial"
        '
        'fraComercial
        '
        Me.fraComercial.BackColor = System.Drawing.SystemColors.Control
        Me.fraComercial.Controls.Add(Me.panLogradouro_002)
        Me.fraComercial.Controls.Add(Me.picEmailHabilitado_002)
        Me.fraComercial.Controls.Add(Me.panLocalExtra_002)
        Me.fraComercial.Controls.Add(Me.mskcdMunicipio_002)
        Me.fraComercial.Controls.Add(Me.mskcdLogradouro_002)
        Me.fraComercial.Controls.Add(Me.msknrTelComercial_002)
        Me.fraComercial.Controls.Add(Me.msknrTelResidencial_002)
        Me.fraComercial.Controls.Add(Me.mskdsComplemento_002)
        Me.fraComercial.Controls.Add(Me.msknrCel_002)
        Me.fraComercial.Controls.Add(Me.mskdsEmail_002)
        Me.fraComercial.Controls.Add(Me.msknrFax_002)
        Me.fraComercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraComercial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraComercial.Location = New System.Drawing.Point(3, 3)
        Me.fraComercial.Name = "fraComercial"
        Me.fraComercial.Size = New System.Drawing.Size(550, 243)
        Me.fraComercial.TabIndex = 68
        '
        'panLogradouro_002
        '
        Me.panLogradouro_002.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panLogradouro_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLogradouro_002.Controls.Add(Me.msknrImovel_002)
        Me.panLogradouro_002.Controls.Add(Me.msknrSegmento_002)
        Me.panLogradouro_002.Controls.Add(Me.Label13_002)
        Me.panLogradouro_002.Controls.Add(Me.Label12_002)
        Me.panLogradouro_002.Controls.Add(Me.Label11_002)
        Me.panLogradouro_002.Controls.Add(Me.lbldsSegmento_002)
        Me.panLogradouro_002.Controls.Add(Me.lblnmBairro_002)
        Me.panLogradouro_002.Controls.Add(Me.lblCep_002)
        Me.panLogradouro_002.Controls.Add(Me.Label6_002)
        Me.panLogradouro_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLogradouro_002.ForeColor = System.Drawing.SystemColors.Control
        Me.panLogradouro_002.Location = New System.Drawing.Point(277, 65)
        Me.panLogradouro_002.Name = "panLogradouro_002"
        Me.panLogradouro_002.Size = New System.Drawing.Size(530, 76)
        Me.panLogradouro_002.TabIndex = 121
        '
        'msknrImovel_002
        '
        Me.msknrImovel_002.AutoRedraw = True
        Me.msknrImovel_002.Caption = "Número:"
        Me.msknrImovel_002.ConsiderNullAsZero = False
        Me.msknrImovel_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovel_002.KeyPreview = True
        Me.msknrImovel_002.Location = New System.Drawing.Point(64, 48)
        Me.msknrImovel_002.MaxLength = 10
        Me.msknrImovel_002.Name = "msknrImovel_002"
        Me.msknrImovel_002.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovel_002.TabIndex = 72
        '
        'msknrSegmento_002
        '
        Me.msknrSegmento_002.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrSegmento_002.AutoRedraw = True
        Me.msknrSegmento_002.Caption = "Segmento:"
        Me.msknrSegmento_002.ConsiderNullAsZero = False
        Me.msknrSegmento_002.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSegmento_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSegmento_002.HelpButton = True
        Me.msknrSegmento_002.KeyPreview = True
        Me.msknrSegmento_002.Location = New System.Drawing.Point(52, 5)
        Me.msknrSegmento_002.Mask = "####"
        Me.msknrSegmento_002.Name = "msknrSegmento_002"
        Me.msknrSegmento_002.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.msknrSegmento_002.Size = New System.Drawing.Size(117, 20)
        Me.msknrSegmento_002.TabIndex = 71
        '
        'Label13_002
        '
        Me.Label13_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label13_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13_002.Location = New System.Drawing.Point(185, 30)
        Me.Label13_002.Name = "Label13_002"
        Me.Label13_002.Size = New System.Drawing.Size(53, 14)
        Me.Label13_002.TabIndex = 128
        Me.Label13_002.Text = "Bairro:"
        Me.Label13_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12_002
        '
        Me.Label12_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label12_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12_002.Location = New System.Drawing.Point(-272, 50)
        Me.Label12_002.Name = "Label12_002"
        Me.Label12_002.Size = New System.Drawing.Size(100, 14)
        Me.Label12_002.TabIndex = 127
        Me.Label12_002.Text = "Número:"
        Me.Label12_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11_002
        '
        Me.Label11_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label11_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11_002.Location = New System.Drawing.Point(185, 50)
        Me.Label11_002.Name = "Label11_002"
        Me.Label11_002.Size = New System.Drawing.Size(53, 16)
        Me.Label11_002.TabIndex = 126
        Me.Label11_002.Text = "CEP:"
        Me.Label11_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsSegmento_002
        '
        Me.lbldsSegmento_002.BackColor = System.Drawing.Color.White
        Me.lbldsSegmento_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsSegmento_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsSegmento_002.Location = New System.Drawing.Point(243, 8)
        Me.lbldsSegmento_002.Name = "lbldsSegmento_002"
        Me.lbldsSegmento_002.Size = New System.Drawing.Size(287, 13)
        Me.lbldsSegmento_002.TabIndex = 125
        '
        'lblnmBairro_002
        '
        Me.lblnmBairro_002.BackColor = System.Drawing.Color.White
        Me.lblnmBairro_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmBairro_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmBairro_002.Location = New System.Drawing.Point(243, 29)
        Me.lblnmBairro_002.Name = "lblnmBairro_002"
        Me.lblnmBairro_002.Size = New System.Drawing.Size(287, 14)
        Me.lblnmBairro_002.TabIndex = 124
        '
        'lblCep_002
        '
        Me.lblCep_002.BackColor = System.Drawing.Color.White
        Me.lblCep_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCep_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCep_002.Location = New System.Drawing.Point(243, 50)
        Me.lblCep_002.Name = "lblCep_002"
        Me.lblCep_002.Size = New System.Drawing.Size(89, 13)
        Me.lblCep_002.TabIndex = 123
        '
        'Label6_002
        '
        Me.Label6_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label6_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6_002.Location = New System.Drawing.Point(175, 8)
        Me.Label6_002.Name = "Label6_002"
        Me.Label6_002.Size = New System.Drawing.Size(63, 13)
        Me.Label6_002.TabIndex = 122
        Me.Label6_002.Text = "Descrição:"
        Me.Label6_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picEmailHabilitado_002
        '
        Me.picEmailHabilitado_002.BackColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_002.BackgroundImage = CType(resources.GetObject("picEmailHabilitado_002.BackgroundImage"), System.Drawing.Image)
        Me.picEmailHabilitado_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picEmailHabilitado_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado_002.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado_002.Location = New System.Drawing.Point(512, 196)
        Me.picEmailHabilitado_002.Name = "picEmailHabilitado_002"
        Me.picEmailHabilitado_002.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado_002.TabIndex = 119
        Me.picEmailHabilitado_002.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado_002, "Prepara E-mail")
        '
        'panLocalExtra_002
        '
        Me.panLocalExtra_002.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panLocalExtra_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panLocalExtra_002.Controls.Add(Me.mskcdCep_002)
        Me.panLocalExtra_002.Controls.Add(Me.mskdsLogradouroExtra_002)
        Me.panLocalExtra_002.Controls.Add(Me.mskdsBairroExtra_002)
        Me.panLocalExtra_002.Controls.Add(Me.msknrImovelExtra_002)
        Me.panLocalExtra_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panLocalExtra_002.ForeColor = System.Drawing.SystemColors.Control
        Me.panLocalExtra_002.Location = New System.Drawing.Point(20, 68)
        Me.panLocalExtra_002.Name = "panLocalExtra_002"
        Me.panLocalExtra_002.Size = New System.Drawing.Size(513, 72)
        Me.panLocalExtra_002.TabIndex = 120
        '
        'mskcdCep_002
        '
        Me.mskcdCep_002.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdCep_002.AutoRedraw = True
        Me.mskcdCep_002.Caption = "CEP:"
        Me.mskcdCep_002.ConsiderNullAsZero = False
        Me.mskcdCep_002.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdCep_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCep_002.KeyPreview = True
        Me.mskcdCep_002.Location = New System.Drawing.Point(73, 50)
        Me.mskcdCep_002.Mask = "00000-000"
        Me.mskcdCep_002.Name = "mskcdCep_002"
        Me.mskcdCep_002.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdCep_002.Size = New System.Drawing.Size(93, 20)
        Me.mskcdCep_002.TabIndex = 76
        '
        'mskdsLogradouroExtra_002
        '
        Me.mskdsLogradouroExtra_002.AutoRedraw = True
        Me.mskdsLogradouroExtra_002.Caption = "Descrição:"
        Me.mskdsLogradouroExtra_002.ConsiderNullAsZero = False
        Me.mskdsLogradouroExtra_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsLogradouroExtra_002.KeyPreview = True
        Me.mskdsLogradouroExtra_002.Location = New System.Drawing.Point(45, 0)
        Me.mskdsLogradouroExtra_002.MaxLength = 50
        Me.mskdsLogradouroExtra_002.Name = "mskdsLogradouroExtra_002"
        Me.mskdsLogradouroExtra_002.Size = New System.Drawing.Size(349, 20)
        Me.mskdsLogradouroExtra_002.TabIndex = 73
        '
        'mskdsBairroExtra_002
        '
        Me.mskdsBairroExtra_002.AutoRedraw = True
        Me.mskdsBairroExtra_002.Caption = "Bairro:"
        Me.mskdsBairroExtra_002.ConsiderNullAsZero = False
        Me.mskdsBairroExtra_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsBairroExtra_002.KeyPreview = True
        Me.mskdsBairroExtra_002.Location = New System.Drawing.Point(65, 25)
        Me.mskdsBairroExtra_002.MaxLength = 30
        Me.mskdsBairroExtra_002.Name = "mskdsBairroExtra_002"
        Me.mskdsBairroExtra_002.Size = New System.Drawing.Size(265, 20)
        Me.mskdsBairroExtra_002.TabIndex = 75
        '
        'msknrImovelExtra_002
        '
        Me.msknrImovelExtra_002.AutoRedraw = True
        Me.msknrImovelExtra_002.Caption = "Número:"
        Me.msknrImovelExtra_002.ConsiderNullAsZero = False
        Me.msknrImovelExtra_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrImovelExtra_002.KeyPreview = True
        Me.msknrImovelExtra_002.Location = New System.Drawing.Point(400, 0)
        Me.msknrImovelExtra_002.MaxLength = 10
        Me.msknrImovelExtra_002.Name = "msknrImovelExtra_002"
        Me.msknrImovelExtra_002.Size = New System.Drawing.Size(105, 20)
        Me.msknrImovelExtra_002.TabIndex = 74
        '
        'mskcdMunicipio_002
        '
        Me.mskcdMunicipio_002.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdMunicipio_002.AutoRedraw = True
        Me.mskcdMunicipio_002.Caption = "Município:"
        Me.mskcdMunicipio_002.ConsiderNullAsZero = False
        Me.mskcdMunicipio_002.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio_002.DescriptionLength = 30
        Me.mskcdMunicipio_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio_002.HelpButton = True
        Me.mskcdMunicipio_002.KeyPreview = True
        Me.mskcdMunicipio_002.Location = New System.Drawing.Point(65, 16)
        Me.mskcdMunicipio_002.Mask = "#######"
        Me.mskcdMunicipio_002.Name = "mskcdMunicipio_002"
        Me.mskcdMunicipio_002.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdMunicipio_002.Size = New System.Drawing.Size(475, 20)
        Me.mskcdMunicipio_002.TabIndex = 69
        '
        'mskcdLogradouro_002
        '
        Me.mskcdLogradouro_002.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdLogradouro_002.AutoRedraw = True
        Me.mskcdLogradouro_002.Caption = "Logradouro:"
        Me.mskcdLogradouro_002.ConsiderNullAsZero = False
        Me.mskcdLogradouro_002.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdLogradouro_002.DescriptionLength = 30
        Me.mskcdLogradouro_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLogradouro_002.HelpButton = True
        Me.mskcdLogradouro_002.KeyPreview = True
        Me.mskcdLogradouro_002.Location = New System.Drawing.Point(57, 43)
        Me.mskcdLogradouro_002.Mask = "#######"
        Me.mskcdLogradouro_002.Name = "mskcdLogradouro_002"
        Me.mskcdLogradouro_002.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdLogradouro_002.Size = New System.Drawing.Size(483, 20)
        Me.mskcdLogradouro_002.TabIndex = 70
        '
        'msknrTelComercial_002
        '
        Me.msknrTelComercial_002.AutoRedraw = True
        Me.msknrTelComercial_002.Caption = "Telefone Comercial 2:"
        Me.msknrTelComercial_002.ConsiderNullAsZero = False
        Me.msknrTelComercial_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelComercial_002.KeyPreview = True
        Me.msknrTelComercial_002.Location = New System.Drawing.Point(13, 194)
        Me.msknrTelComercial_002.MaxLength = 15
        Me.msknrTelComercial_002.Name = "msknrTelComercial_002"
        Me.msknrTelComercial_002.Size = New System.Drawing.Size(256, 20)
        Me.msknrTelComercial_002.TabIndex = 79
        '
        'msknrTelResidencial_002
        '
        Me.msknrTelResidencial_002.AutoRedraw = True
        Me.msknrTelResidencial_002.Caption = "Telefone Comercial:"
        Me.msknrTelResidencial_002.ConsiderNullAsZero = False
        Me.msknrTelResidencial_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelResidencial_002.KeyPreview = True
        Me.msknrTelResidencial_002.Location = New System.Drawing.Point(21, 170)
        Me.msknrTelResidencial_002.MaxLength = 15
        Me.msknrTelResidencial_002.Name = "msknrTelResidencial_002"
        Me.msknrTelResidencial_002.Size = New System.Drawing.Size(248, 20)
        Me.msknrTelResidencial_002.TabIndex = 78
        '
        'mskdsComplemento_002
        '
        Me.mskdsComplemento_002.AutoRedraw = True
        Me.mskdsComplemento_002.Caption = "Complemento:"
        Me.mskdsComplemento_002.ConsiderNullAsZero = False
        Me.mskdsComplemento_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsComplemento_002.KeyPreview = True
        Me.mskdsComplemento_002.Location = New System.Drawing.Point(49, 146)
        Me.mskdsComplemento_002.MaxLength = 50
        Me.mskdsComplemento_002.Name = "mskdsComplemento_002"
        Me.mskdsComplemento_002.Size = New System.Drawing.Size(428, 20)
        Me.mskdsComplemento_002.TabIndex = 77
        '
        'msknrCel_002
        '
        Me.msknrCel_002.AutoRedraw = True
        Me.msknrCel_002.Caption = "Celular:"
        Me.msknrCel_002.ConsiderNullAsZero = False
        Me.msknrCel_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCel_002.KeyPreview = True
        Me.msknrCel_002.Location = New System.Drawing.Point(81, 216)
        Me.msknrCel_002.MaxLength = 15
        Me.msknrCel_002.Name = "msknrCel_002"
        Me.msknrCel_002.Size = New System.Drawing.Size(188, 20)
        Me.msknrCel_002.TabIndex = 80
        '
        'mskdsEmail_002
        '
        Me.mskdsEmail_002.AutoRedraw = True
        Me.mskdsEmail_002.Caption = "E-mail:"
        Me.mskdsEmail_002.ConsiderNullAsZero = False
        Me.mskdsEmail_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsEmail_002.KeyPreview = True
        Me.mskdsEmail_002.Location = New System.Drawing.Point(277, 194)
        Me.mskdsEmail_002.MaxLength = 40
        Me.mskdsEmail_002.Name = "mskdsEmail_002"
        Me.mskdsEmail_002.Size = New System.Drawing.Size(232, 20)
        Me.mskdsEmail_002.TabIndex = 82
        '
        'msknrFax_002
        '
        Me.msknrFax_002.AutoRedraw = True
        Me.msknrFax_002.Caption = "Fax:"
        Me.msknrFax_002.ConsiderNullAsZero = False
        Me.msknrFax_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrFax_002.KeyPreview = True
        Me.msknrFax_002.Location = New System.Drawing.Point(289, 170)
        Me.msknrFax_002.MaxLength = 15
        Me.msknrFax_002.Name = "msknrFax_002"
        Me.msknrFax_002.Size = New System.Drawing.Size(188, 20)
        Me.msknrFax_002.TabIndex = 81
        '
        'picLimpa_002
        '
        Me.picLimpa_002.BackColor = System.Drawing.SystemColors.Control
        Me.picLimpa_002.BackgroundImage = CType(resources.GetObject("picLimpa_002.BackgroundImage"), System.Drawing.Image)
        Me.picLimpa_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picLimpa_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLimpa_002.ForeColor = System.Drawing.SystemColors.Control
        Me.picLimpa_002.Location = New System.Drawing.Point(556, 35)
        Me.picLimpa_002.Name = "picLimpa_002"
        Me.picLimpa_002.Size = New System.Drawing.Size(25, 21)
        Me.picLimpa_002.TabIndex = 134
        Me.picLimpa_002.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLimpa_002, "Limpa dados da guia comercial")
        '
        'picCopia_002
        '
        Me.picCopia_002.BackColor = System.Drawing.SystemColors.Control
        Me.picCopia_002.BackgroundImage = CType(resources.GetObject("picCopia_002.BackgroundImage"), System.Drawing.Image)
        Me.picCopia_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCopia_002.FillColor = System.Drawing.SystemColors.Control
        Me.picCopia_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCopia_002.ForeColor = System.Drawing.SystemColors.Control
        Me.picCopia_002.Location = New System.Drawing.Point(556, 11)
        Me.picCopia_002.Name = "picCopia_002"
        Me.picCopia_002.Size = New System.Drawing.Size(25, 19)
        Me.picCopia_002.TabIndex = 135
        Me.picCopia_002.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCopia_002, "Copia endereço da guia residencial ou correspondência")
        '
        'panCopiaDados_002
        '
        Me.panCopiaDados_002.BackColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panCopiaDados_002.Controls.Add(Me.cmdCopiaResidencial_002)
        Me.panCopiaDados_002.Controls.Add(Me.cmdCopiaCorrespondencia_002)
        Me.panCopiaDados_002.Controls.Add(Me.cmdCancelaCopia_002)
        Me.panCopiaDados_002.Controls.Add(Me.lblCopiaDados_001)
        Me.panCopiaDados_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCopiaDados_002.ForeColor = System.Drawing.SystemColors.Control
        Me.panCopiaDados_002.Location = New System.Drawing.Point(559, 135)
        Me.panCopiaDados_002.Name = "panCopiaDados_002"
        Me.panCopiaDados_002.Size = New System.Drawing.Size(201, 113)
        Me.panCopiaDados_002.TabIndex = 129
        '
        'cmdCopiaResidencial_002
        '
        Me.cmdCopiaResidencial_002.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaResidencial_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaResidencial_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaResidencial_002.Location = New System.Drawing.Point(20, 29)
        Me.cmdCopiaResidencial_002.Name = "cmdCopiaResidencial_002"
        Me.cmdCopiaResidencial_002.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaResidencial_002.TabIndex = 132
        Me.cmdCopiaResidencial_002.Text = "Residencial"
        Me.cmdCopiaResidencial_002.UseVisualStyleBackColor = False
        '
        'cmdCopiaCorrespondencia_002
        '
        Me.cmdCopiaCorrespondencia_002.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopiaCorrespondencia_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiaCorrespondencia_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopiaCorrespondencia_002.Location = New System.Drawing.Point(20, 56)
        Me.cmdCopiaCorrespondencia_002.Name = "cmdCopiaCorrespondencia_002"
        Me.cmdCopiaCorrespondencia_002.Size = New System.Drawing.Size(161, 22)
        Me.cmdCopiaCorrespondencia_002.TabIndex = 131
        Me.cmdCopiaCorrespondencia_002.Text = "Correspondência"
        Me.cmdCopiaCorrespondencia_002.UseVisualStyleBackColor = False
        '
        'cmdCancelaCopia_002
        '
        Me.cmdCancelaCopia_002.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaCopia_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaCopia_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaCopia_002.Location = New System.Drawing.Point(64, 85)
        Me.cmdCancelaCopia_002.Name = "cmdCancelaCopia_002"
        Me.cmdCancelaCopia_002.Size = New System.Drawing.Size(67, 20)
        Me.cmdCancelaCopia_002.TabIndex = 130
        Me.cmdCancelaCopia_002.Text = "Cancelar"
        Me.cmdCancelaCopia_002.UseVisualStyleBackColor = False
        '
        'lblCopiaDados_001
        '
        Me.lblCopiaDados_001.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopiaDados_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopiaDados_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopiaDados_001.Location = New System.Drawing.Point(44, 8)
        Me.lblCopiaDados_001.Name = "lblCopiaDados_001"
        Me.lblCopiaDados_001.Size = New System.Drawing.Size(109, 13)
        Me.lblCopiaDados_001.TabIndex = 133
        Me.lblCopiaDados_001.Text = "Copiar dados da guia:"
        Me.lblCopiaDados_001.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTipoPessoa
        '
        Me.lblTipoPessoa.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoPessoa.Location = New System.Drawing.Point(25, 129)
        Me.lblTipoPessoa.Name = "lblTipoPessoa"
        Me.lblTipoPessoa.Size = New System.Drawing.Size(85, 13)
        Me.lblTipoPessoa.TabIndex = 84
        Me.lblTipoPessoa.Text = "Tipo de Pessoa:"
        Me.lblTipoPessoa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPessoa
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(622, 494)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.optJuridica)
        Me.Controls.Add(Me.optFisica)
        Me.Controls.Add(Me.msknaPessoa)
        Me.Controls.Add(Me.msknmPessoa)
        Me.Controls.Add(Me.mskcdPessoa)
        Me.Controls.Add(Me.mskContrGlobal)
        Me.Controls.Add(Me.tabPessoa)
        Me.Controls.Add(Me.lblTipoPessoa)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(128, 55)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmPessoa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pessoa"
        CType(Me.imgEmail_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEmail_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList1_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList1_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList1_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEmail_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknaPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContrGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPessoa.ResumeLayout(False)
        Me.tabPessoa_TabPage0.ResumeLayout(False)
        Me.frmDocFisica.ResumeLayout(False)
        CType(Me.msksgOAB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrOAB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCPF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrIdentidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmOrgaoIdentidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksgIdentidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCartProfissional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSerieCartProfissional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtCartProfissional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrPIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtCadastroPIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSecao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrZona, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTitulo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDadosCadFisica.ResumeLayout(False)
        Me.frmDadosCadFisica.PerformLayout()
        CType(Me.mskdtNascimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksgEstadoNaturalidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmPai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmMae, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDadosCadJuridica.ResumeLayout(False)
        CType(Me.mskdtAbertura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskinscEstadual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCNPJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPessoa_TabPage1.ResumeLayout(False)
        CType(Me.tabEndereco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEndereco.ResumeLayout(False)
        Me.tabEndereco_TabPage0.ResumeLayout(False)
        Me.fraCorrespondencia.ResumeLayout(False)
        CType(Me.picEmailHabilitado_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMunicipio_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panLogradouro_000, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLogradouro_000.ResumeLayout(False)
        CType(Me.msknrImovel_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSegmento_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLogradouro_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panLocalExtra_000, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLocalExtra_000.ResumeLayout(False)
        CType(Me.mskcdCep_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsLogradouroExtra_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsBairroExtra_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrImovelExtra_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelComercial_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelResidencial_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsComplemento_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCel_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsEmail_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrFax_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCopia_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLimpa_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panCopiaDados_000, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopiaDados_000.ResumeLayout(False)
        Me.tabEndereco_TabPage1.ResumeLayout(False)
        Me.fraResidencial.ResumeLayout(False)
        CType(Me.panLogradouro_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLogradouro_001.ResumeLayout(False)
        CType(Me.msknrImovel_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSegmento_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panLocalExtra_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLocalExtra_001.ResumeLayout(False)
        CType(Me.mskcdCep_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsLogradouroExtra_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsBairroExtra_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrImovelExtra_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailHabilitado_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMunicipio_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLogradouro_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelComercial_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelResidencial_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsComplemento_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCel_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsEmail_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrFax_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panCopiaDados_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopiaDados_001.ResumeLayout(False)
        CType(Me.picLimpa_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCopia_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEndereco_TabPage2.ResumeLayout(False)
        Me.fraComercial.ResumeLayout(False)
        CType(Me.panLogradouro_002, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLogradouro_002.ResumeLayout(False)
        CType(Me.msknrImovel_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSegmento_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailHabilitado_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panLocalExtra_002, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLocalExtra_002.ResumeLayout(False)
        CType(Me.mskcdCep_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsLogradouroExtra_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsBairroExtra_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrImovelExtra_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMunicipio_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLogradouro_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelComercial_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelResidencial_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsComplemento_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCel_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsEmail_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrFax_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLimpa_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCopia_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panCopiaDados_002, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopiaDados_002.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
