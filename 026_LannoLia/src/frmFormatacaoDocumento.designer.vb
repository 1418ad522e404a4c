Partial Class frmFormatacaoDocumento
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFormatacaoDocumento))
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlDocumentos = New PrilaLio.SUImageList()
        Me.imlDocumentos_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.picConteinerBarraOpen = New PrilaLio.SUPictureBox()
        Me.picBotoesOpenOffice = New PrilaLio.SUPictureBox()
        Me.cmdOpenIncluiCampoTabela = New PrilaLio.SUCommandButton()
        Me.cmdOpenIncluiCampoInformativo = New PrilaLio.SUCommandButton()
        Me.cmdOpenConsultaCampos = New PrilaLio.SUCommandButton()
        Me.cmdOpenVerificaIntegridade = New PrilaLio.SUCommandButton()
        Me.cmdOpenRelatorioInformacoes = New PrilaLio.SUCommandButton()
        Me.cmdOpenFinalizaFormatacao = New PrilaLio.SUCommandButton()
        Me.cmdOpenRelatorioIntegridade = New PrilaLio.SUCommandButton()
        Me.Picture2 = New PrilaLio.SUPictureBox()
        Me.timConsultaEditor = New PrilaLio.SUTimer(Me.components)
        Me.panPropriedades = New PrilaLio.SUPictureBox()
        Me.cmdExporta = New PrilaLio.SUCommandButton()
        Me.cmdImporta = New PrilaLio.SUCommandButton()
        Me.cmdCancelaPropriedades = New PrilaLio.SUCommandButton()
        Me.Frame3D7 = New PrilaLio.SUFrame()
        Me.optFormatadorP_002 = New PrilaLio.SUOptionButton()
        Me.optFormatadorP_001 = New PrilaLio.SUOptionButton()
        Me.optFormatadorP_000 = New PrilaLio.SUOptionButton()
        Me.Panel3D1 = New PrilaLio.SUPictureBox()
        Me.picFormatadorP = New PrilaLio.SUPictureBox()
        Me.Frame3D6 = New PrilaLio.SUFrame()
        Me.lbldtAtualizacaoModeloP = New PrilaLio.SULabel()
        Me.Label3_016 = New PrilaLio.SULabel()
        Me.lblnrVersaoModeloP = New PrilaLio.SULabel()
        Me.Label3_015 = New PrilaLio.SULabel()
        Me.lblnrVersaoInternaP = New PrilaLio.SULabel()
        Me.Label3_014 = New PrilaLio.SULabel()
        Me.lbldsTipoFormatadorP = New PrilaLio.SULabel()
        Me.Label3_013 = New PrilaLio.SULabel()
        Me.cmdVolta = New PrilaLio.SUCommandButton()
        Me.Frame3D5 = New PrilaLio.SUFrame()
        Me.lblnrCamposIncluidosP = New PrilaLio.SULabel()
        Me.lblnrVersaoP = New PrilaLio.SULabel()
        Me.lblinEspecieP = New PrilaLio.SULabel()
        Me.lblinPermiteCopiaP = New PrilaLio.SULabel()
        Me.Label3_012 = New PrilaLio.SULabel()
        Me.Label3_011 = New PrilaLio.SULabel()
        Me.Label3_010 = New PrilaLio.SULabel()
        Me.Label3_009 = New PrilaLio.SULabel()
        Me.Label3_008 = New PrilaLio.SULabel()
        Me.Label3_007 = New PrilaLio.SULabel()
        Me.Label3_006 = New PrilaLio.SULabel()
        Me.lblnmArquivoFisicoP = New PrilaLio.SULabel()
        Me.lblTipoDocumentoP = New PrilaLio.SULabel()
        Me.lblnmDocumentoP = New PrilaLio.SULabel()
        Me.panCopiar = New PrilaLio.SUPictureBox()
        Me.cmdConfirmaCopia = New PrilaLio.SUCommandButton()
        Me.cmdCancelaCopia = New PrilaLio.SUCommandButton()
        Me.Frame3D3 = New PrilaLio.SUFrame()
        Me.msknmArquivoFisico = New PrilaLio.BravoVex()
        Me.msknmDocumentoPara = New PrilaLio.BravoVex()
        Me.Label5 = New PrilaLio.SULabel()
        Me.Label3_005 = New PrilaLio.SULabel()
        Me.lblTipoDocumentoPara = New PrilaLio.SULabel()
        Me.Frame3D2 = New PrilaLio.SUFrame()
        Me.lblDocumentoDe = New PrilaLio.SULabel()
        Me.lblTipoDocumentoDe = New PrilaLio.SULabel()
        Me.lblArquivoFisicoDe = New PrilaLio.SULabel()
        Me.Label3_002 = New PrilaLio.SULabel()
        Me.Label3_001 = New PrilaLio.SULabel()
        Me.Label3_000 = New PrilaLio.SULabel()
        Me.panFormatacao = New PrilaLio.SUPictureBox()
        Me.Frame3D4 = New PrilaLio.SUFrame()
        Me.lblnmFormatador = New PrilaLio.SULabel()
        Me.Label1_007 = New PrilaLio.SULabel()
        Me.Label1_002 = New PrilaLio.SULabel()
        Me.lblNrVersao = New PrilaLio.SULabel()
        Me.Label1_004 = New PrilaLio.SULabel()
        Me.lblnrVersaoWord = New PrilaLio.SULabel()
        Me.fraAviso = New PrilaLio.SUFrame()
        Me.imgAdvertencia = New PrilaLio.SUImage()
        Me.Label4 = New PrilaLio.SULabel()
        Me.lblMensagemFormatacao = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.fraOperacao = New PrilaLio.SUFrame()
        Me.panProgresso = New PrilaLio.SUPictureBox()
        Me.lblCancelarOperacao = New PrilaLio.SULabel()
        Me.Label1_006 = New PrilaLio.SULabel()
        Me.lblEtapa = New PrilaLio.SULabel()
        Me.Label1_005 = New PrilaLio.SULabel()
        Me.fraDocumento = New PrilaLio.SUFrame()
        Me.lblnrGravacao = New PrilaLio.SULabel()
        Me.Label1_003 = New PrilaLio.SULabel()
        Me.lbldtAtualizacao = New PrilaLio.SULabel()
        Me.lblnmArquivoFisico = New PrilaLio.SULabel()
        Me.Label1_001 = New PrilaLio.SULabel()
        Me.Label1_000 = New PrilaLio.SULabel()
        Me.cmdCancelar = New PrilaLio.SUCommandButton()
        Me.lstChaves = New PrilaLio.SUListBox()
        Me.dlgLocalizacaoWord = New PrilaLio.SUCommonDialog()
        Me.tabFormatacao = New PrilaLio.SUTab()
        Me.tabFormatacao_TabPage0 = New System.Windows.Forms.TabPage()
        Me.tvwDocumentos = New PrilaLio.SUTreeView()
        Me.panMensagem = New PrilaLio.SULabel()
        Me.tabFormatacao_TabPage1 = New System.Windows.Forms.TabPage()
        Me.lvwDocumentos = New PrilaLio.SUListView()
        Me.lvwDocumentos_Control = New System.Windows.Forms.ListView()
        Me.lvwDocumentos_Column1 = New System.Windows.Forms.ColumnHeader()
        Me.lvwDocumentos_Column2 = New System.Windows.Forms.ColumnHeader()
        Me.lvwDocumentos_Column3 = New System.Windows.Forms.ColumnHeader()
        Me.cmdImportaTudo = New PrilaLio.SUCommandButton()
        Me.tabFormatacao_TabPage2 = New System.Windows.Forms.TabPage()
        Me.cmdConverteOpenHtml = New PrilaLio.SUCommandButton()
        Me.cmdConverteWordHtml = New PrilaLio.SUCommandButton()
        Me.cmdConverteWordOpen = New PrilaLio.SUCommandButton()
        Me.tvwConversao = New PrilaLio.SUTreeView()
        Me.panFormatador = New PrilaLio.SUPictureBox()
        Me.picFormatador_002 = New PrilaLio.SUPictureBox()
        Me.picFormatador_001 = New PrilaLio.SUPictureBox()
        Me.picFormatador_000 = New PrilaLio.SUPictureBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.lblMeCaption = New PrilaLio.SULabel()
        CType(Me.imlDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConteinerBarraOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConteinerBarraOpen.SuspendLayout()
        CType(Me.picBotoesOpenOffice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBotoesOpenOffice.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panPropriedades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPropriedades.SuspendLayout()
        Me.Frame3D7.SuspendLayout()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        CType(Me.picFormatadorP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D6.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        CType(Me.panCopiar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopiar.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        CType(Me.msknmArquivoFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmDocumentoPara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.panFormatacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFormatacao.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.fraAviso.SuspendLayout()
        CType(Me.imgAdvertencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOperacao.SuspendLayout()
        CType(Me.panProgresso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDocumento.SuspendLayout()
        CType(Me.tabFormatacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFormatacao.SuspendLayout()
        Me.tabFormatacao_TabPage0.SuspendLayout()
        Me.tabFormatacao_TabPage1.SuspendLayout()
        CType(Me.lvwDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFormatacao_TabPage2.SuspendLayout()
        CType(Me.panFormatador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFormatador.SuspendLayout()
        CType(Me.picFormatador_002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFormatador_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFormatador_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlDocumentos
        '
        Me.imlDocumentos.ImageList = Me.imlDocumentos_Control
        Me.imlDocumentos.MaskColor = System.Drawing.Color.Magenta
        Me.imlDocumentos.Name = "imlDocumentos"
        Me.imlDocumentos.Name6 = "imlDocumentos"
        Me.imlDocumentos.ParentForm = CType(Me, VBLibrary.IVB6ComponentContainer)
        '
        'imlDocumentos_Control
        '
        Me.imlDocumentos_Control.ImageStream = CType(resources.GetObject("imlDocumentos_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlDocumentos_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Aberto" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "Fechado" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.imlDocumentos_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlDocumentos_Control.Images.SetKeyName(0, "Aberto")
        Me.imlDocumentos_Control.Images.SetKeyName(1, "Fechado")
        Me.imlDocumentos_Control.Images.SetKeyName(2, "Word")
        Me.imlDocumentos_Control.Images.SetKeyName(3, "Html")
        Me.imlDocumentos_Control.Images.SetKeyName(4, "Open")
        Me.imlDocumentos_Control.Images.SetKeyName(5, "Sucesso")
        Me.imlDocumentos_Control.Images.SetKeyName(6, "Falha")
        '
        'picConteinerBarraOpen
        '
        Me.picConteinerBarraOpen.BackColor = System.Drawing.SystemColors.Control
        Me.picConteinerBarraOpen.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picConteinerBarraOpen.Controls.Add(Me.picBotoesOpenOffice)
        Me.picConteinerBarraOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConteinerBarraOpen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picConteinerBarraOpen.Location = New System.Drawing.Point(608, 400)
        Me.picConteinerBarraOpen.Name = "picConteinerBarraOpen"
        Me.picConteinerBarraOpen.Size = New System.Drawing.Size(97, 253)
        Me.picConteinerBarraOpen.TabIndex = 86
        Me.picConteinerBarraOpen.Visible = False
        '
        'picBotoesOpenOffice
        '
        Me.picBotoesOpenOffice.BackColor = System.Drawing.SystemColors.Control
        Me.picBotoesOpenOffice.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenIncluiCampoTabela)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenIncluiCampoInformativo)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenConsultaCampos)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenVerificaIntegridade)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenRelatorioInformacoes)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenFinalizaFormatacao)
        Me.picBotoesOpenOffice.Controls.Add(Me.cmdOpenRelatorioIntegridade)
        Me.picBotoesOpenOffice.Controls.Add(Me.Picture2)
        Me.picBotoesOpenOffice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBotoesOpenOffice.ForeColor = System.Drawing.SystemColors.Control
        Me.picBotoesOpenOffice.Location = New System.Drawing.Point(0, 0)
        Me.picBotoesOpenOffice.Name = "picBotoesOpenOffice"
        Me.picBotoesOpenOffice.Size = New System.Drawing.Size(77, 244)
        Me.picBotoesOpenOffice.TabIndex = 89
        '
        'cmdOpenIncluiCampoTabela
        '
        Me.cmdOpenIncluiCampoTabela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenIncluiCampoTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenIncluiCampoTabela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenIncluiCampoTabela.HelpContextID = 990130000
        Me.cmdOpenIncluiCampoTabela.Image = CType(resources.GetObject("cmdOpenIncluiCampoTabela.Image"), System.Drawing.Image)
        Me.cmdOpenIncluiCampoTabela.Location = New System.Drawing.Point(1, 20)
        Me.cmdOpenIncluiCampoTabela.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenIncluiCampoTabela.Name = "cmdOpenIncluiCampoTabela"
        Me.cmdOpenIncluiCampoTabela.Picture = CType(resources.GetObject("cmdOpenIncluiCampoTabela.Picture"), System.Drawing.Image)
        Me.cmdOpenIncluiCampoTabela.Size = New System.Drawing.Size(73, 53)
        Me.cmdOpenIncluiCampoTabela.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenIncluiCampoTabela.TabIndex = 95
        Me.cmdOpenIncluiCampoTabela.Text = "Campo de Tabela"
        Me.ToolTip1.SetToolTip(Me.cmdOpenIncluiCampoTabela, "Incluir Campo de Tabela")
        Me.cmdOpenIncluiCampoTabela.UseMaskColor = True
        Me.cmdOpenIncluiCampoTabela.UseVisualStyleBackColor = False
        '
        'cmdOpenIncluiCampoInformativo
        '
        Me.cmdOpenIncluiCampoInformativo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenIncluiCampoInformativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenIncluiCampoInformativo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenIncluiCampoInformativo.HelpContextID = 990130000
        Me.cmdOpenIncluiCampoInformativo.Image = CType(resources.GetObject("cmdOpenIncluiCampoInformativo.Image"), System.Drawing.Image)
        Me.cmdOpenIncluiCampoInformativo.Location = New System.Drawing.Point(1, 73)
        Me.cmdOpenIncluiCampoInformativo.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenIncluiCampoInformativo.Name = "cmdOpenIncluiCampoInformativo"
        Me.cmdOpenIncluiCampoInformativo.Picture = CType(resources.GetObject("cmdOpenIncluiCampoInformativo.Picture"), System.Drawing.Image)
        Me.cmdOpenIncluiCampoInformativo.Size = New System.Drawing.Size(73, 53)
        Me.cmdOpenIncluiCampoInformativo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenIncluiCampoInformativo.TabIndex = 94
        Me.cmdOpenIncluiCampoInformativo.Text = "Campo Informativo"
        Me.ToolTip1.SetToolTip(Me.cmdOpenIncluiCampoInformativo, "Incluir Campo Informativo")
        Me.cmdOpenIncluiCampoInformativo.UseMaskColor = True
        Me.cmdOpenIncluiCampoInformativo.UseVisualStyleBackColor = False
        '
        'cmdOpenConsultaCampos
        '
        Me.cmdOpenConsultaCampos.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenConsultaCampos.Enabled = False
        Me.cmdOpenConsultaCampos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenConsultaCampos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenConsultaCampos.HelpContextID = 990130000
        Me.cmdOpenConsultaCampos.Image = CType(resources.GetObject("cmdOpenConsultaCampos.Image"), System.Drawing.Image)
        Me.cmdOpenConsultaCampos.Location = New System.Drawing.Point(81, 124)
        Me.cmdOpenConsultaCampos.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenConsultaCampos.Name = "cmdOpenConsultaCampos"
        Me.cmdOpenConsultaCampos.Picture = CType(resources.GetObject("cmdOpenConsultaCampos.Picture"), System.Drawing.Image)
        Me.cmdOpenConsultaCampos.Size = New System.Drawing.Size(69, 53)
        Me.cmdOpenConsultaCampos.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenConsultaCampos.TabIndex = 93
        Me.cmdOpenConsultaCampos.Text = "Consulta Campos"
        Me.ToolTip1.SetToolTip(Me.cmdOpenConsultaCampos, "Consulta os Campos Incluídos")
        Me.cmdOpenConsultaCampos.UseMaskColor = True
        Me.cmdOpenConsultaCampos.UseVisualStyleBackColor = False
        Me.cmdOpenConsultaCampos.Visible = False
        '
        'cmdOpenVerificaIntegridade
        '
        Me.cmdOpenVerificaIntegridade.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenVerificaIntegridade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenVerificaIntegridade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenVerificaIntegridade.HelpContextID = 990130000
        Me.cmdOpenVerificaIntegridade.Image = CType(resources.GetObject("cmdOpenVerificaIntegridade.Image"), System.Drawing.Image)
        Me.cmdOpenVerificaIntegridade.Location = New System.Drawing.Point(1, 126)
        Me.cmdOpenVerificaIntegridade.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenVerificaIntegridade.Name = "cmdOpenVerificaIntegridade"
        Me.cmdOpenVerificaIntegridade.Picture = CType(resources.GetObject("cmdOpenVerificaIntegridade.Picture"), System.Drawing.Image)
        Me.cmdOpenVerificaIntegridade.Size = New System.Drawing.Size(73, 53)
        Me.cmdOpenVerificaIntegridade.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenVerificaIntegridade.TabIndex = 92
        Me.cmdOpenVerificaIntegridade.Text = "Verifica Integridade"
        Me.ToolTip1.SetToolTip(Me.cmdOpenVerificaIntegridade, "Verifica a Integridade dos Campos")
        Me.cmdOpenVerificaIntegridade.UseMaskColor = True
        Me.cmdOpenVerificaIntegridade.UseVisualStyleBackColor = False
        '
        'cmdOpenRelatorioInformacoes
        '
        Me.cmdOpenRelatorioInformacoes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenRelatorioInformacoes.Enabled = False
        Me.cmdOpenRelatorioInformacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenRelatorioInformacoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenRelatorioInformacoes.HelpContextID = 990130000
        Me.cmdOpenRelatorioInformacoes.Image = CType(resources.GetObject("cmdOpenRelatorioInformacoes.Image"), System.Drawing.Image)
        Me.cmdOpenRelatorioInformacoes.Location = New System.Drawing.Point(81, 236)
        Me.cmdOpenRelatorioInformacoes.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenRelatorioInformacoes.Name = "cmdOpenRelatorioInformacoes"
        Me.cmdOpenRelatorioInformacoes.Picture = CType(resources.GetObject("cmdOpenRelatorioInformacoes.Picture"), System.Drawing.Image)
        Me.cmdOpenRelatorioInformacoes.Size = New System.Drawing.Size(69, 53)
        Me.cmdOpenRelatorioInformacoes.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenRelatorioInformacoes.TabIndex = 91
        Me.cmdOpenRelatorioInformacoes.Text = "Relatório Informações"
        Me.ToolTip1.SetToolTip(Me.cmdOpenRelatorioInformacoes, "Relatório de Informações do Documento")
        Me.cmdOpenRelatorioInformacoes.UseMaskColor = True
        Me.cmdOpenRelatorioInformacoes.UseVisualStyleBackColor = False
        Me.cmdOpenRelatorioInformacoes.Visible = False
        '
        'cmdOpenFinalizaFormatacao
        '
        Me.cmdOpenFinalizaFormatacao.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenFinalizaFormatacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenFinalizaFormatacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenFinalizaFormatacao.HelpContextID = 990130000
        Me.cmdOpenFinalizaFormatacao.Image = CType(resources.GetObject("cmdOpenFinalizaFormatacao.Image"), System.Drawing.Image)
        Me.cmdOpenFinalizaFormatacao.Location = New System.Drawing.Point(1, 188)
        Me.cmdOpenFinalizaFormatacao.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenFinalizaFormatacao.Name = "cmdOpenFinalizaFormatacao"
        Me.cmdOpenFinalizaFormatacao.Picture = CType(resources.GetObject("cmdOpenFinalizaFormatacao.Picture"), System.Drawing.Image)
        Me.cmdOpenFinalizaFormatacao.Size = New System.Drawing.Size(73, 53)
        Me.cmdOpenFinalizaFormatacao.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenFinalizaFormatacao.TabIndex = 90
        Me.cmdOpenFinalizaFormatacao.Text = "Finaliza Formatação"
        Me.ToolTip1.SetToolTip(Me.cmdOpenFinalizaFormatacao, "Finalizar Formatação de Documentos")
        Me.cmdOpenFinalizaFormatacao.UseMaskColor = True
        Me.cmdOpenFinalizaFormatacao.UseVisualStyleBackColor = False
        '
        'cmdOpenRelatorioIntegridade
        '
        Me.cmdOpenRelatorioIntegridade.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenRelatorioIntegridade.Enabled = False
        Me.cmdOpenRelatorioIntegridade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenRelatorioIntegridade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenRelatorioIntegridade.HelpContextID = 990130000
        Me.cmdOpenRelatorioIntegridade.Image = CType(resources.GetObject("cmdOpenRelatorioIntegridade.Image"), System.Drawing.Image)
        Me.cmdOpenRelatorioIntegridade.Location = New System.Drawing.Point(81, 289)
        Me.cmdOpenRelatorioIntegridade.MaskColor = System.Drawing.Color.Magenta
        Me.cmdOpenRelatorioIntegridade.Name = "cmdOpenRelatorioIntegridade"
        Me.cmdOpenRelatorioIntegridade.Picture = CType(resources.GetObject("cmdOpenRelatorioIntegridade.Picture"), System.Drawing.Image)
        Me.cmdOpenRelatorioIntegridade.Size = New System.Drawing.Size(69, 53)
        Me.cmdOpenRelatorioIntegridade.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdOpenRelatorioIntegridade.TabIndex = 89
        Me.cmdOpenRelatorioIntegridade.Text = "Relatório Verificações"
        Me.ToolTip1.SetToolTip(Me.cmdOpenRelatorioIntegridade, "Relatório de Verificação de Campos")
        Me.cmdOpenRelatorioIntegridade.UseMaskColor = True
        Me.cmdOpenRelatorioIntegridade.UseVisualStyleBackColor = False
        Me.cmdOpenRelatorioIntegridade.Visible = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Picture2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture2.Enabled = False
        Me.Picture2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture2.Location = New System.Drawing.Point(0, 0)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(79, 18)
        Me.Picture2.TabIndex = 88
        Me.Picture2.TabStop = False
        '
        'timConsultaEditor
        '
        Me.timConsultaEditor.Enabled = False
        Me.timConsultaEditor.Interval = 300
        Me.timConsultaEditor.Name6 = "timConsultaEditor"
        Me.timConsultaEditor.ParentForm = CType(Me, VBLibrary.IVB6ComponentContainer)
        '
        'panPropriedades
        '
        Me.panPropriedades.BackColor = System.Drawing.SystemColors.Control
        Me.panPropriedades.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panPropriedades.Controls.Add(Me.cmdExporta)
        Me.panPropriedades.Controls.Add(Me.cmdImporta)
        Me.panPropriedades.Controls.Add(Me.cmdCancelaPropriedades)
        Me.panPropriedades.Controls.Add(Me.Frame3D7)
        Me.panPropriedades.Controls.Add(Me.Frame3D6)
        Me.panPropriedades.Controls.Add(Me.cmdVolta)
        Me.panPropriedades.Controls.Add(Me.Frame3D5)
        Me.panPropriedades.Enabled = False
        Me.panPropriedades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPropriedades.ForeColor = System.Drawing.SystemColors.Control
        Me.panPropriedades.Location = New System.Drawing.Point(720, 84)
        Me.panPropriedades.Name = "panPropriedades"
        Me.panPropriedades.Size = New System.Drawing.Size(613, 369)
        Me.panPropriedades.TabIndex = 43
        Me.panPropriedades.Visible = False
        '
        'cmdExporta
        '
        Me.cmdExporta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExporta.HelpContextID = 990130000
        Me.cmdExporta.Location = New System.Drawing.Point(520, 316)
        Me.cmdExporta.Name = "cmdExporta"
        Me.cmdExporta.Size = New System.Drawing.Size(81, 25)
        Me.cmdExporta.TabIndex = 96
        Me.cmdExporta.Text = "E&xporta"
        Me.cmdExporta.UseVisualStyleBackColor = False
        '
        'cmdImporta
        '
        Me.cmdImporta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImporta.HelpContextID = 990130000
        Me.cmdImporta.Location = New System.Drawing.Point(436, 316)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.Size = New System.Drawing.Size(81, 25)
        Me.cmdImporta.TabIndex = 85
        Me.cmdImporta.Text = "&Importa"
        Me.cmdImporta.UseVisualStyleBackColor = False
        '
        'cmdCancelaPropriedades
        '
        Me.cmdCancelaPropriedades.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaPropriedades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaPropriedades.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaPropriedades.HelpContextID = 990130000
        Me.cmdCancelaPropriedades.Location = New System.Drawing.Point(101, 316)
        Me.cmdCancelaPropriedades.Name = "cmdCancelaPropriedades"
        Me.cmdCancelaPropriedades.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancelaPropriedades.TabIndex = 61
        Me.cmdCancelaPropriedades.Text = "&Cancela"
        Me.cmdCancelaPropriedades.UseVisualStyleBackColor = False
        '
        'Frame3D7
        '
        Me.Frame3D7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D7.Controls.Add(Me.optFormatadorP_002)
        Me.Frame3D7.Controls.Add(Me.optFormatadorP_001)
        Me.Frame3D7.Controls.Add(Me.optFormatadorP_000)
        Me.Frame3D7.Controls.Add(Me.Panel3D1)
        Me.Frame3D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D7.Location = New System.Drawing.Point(12, 244)
        Me.Frame3D7.Name = "Frame3D7"
        Me.Frame3D7.Size = New System.Drawing.Size(589, 61)
        Me.Frame3D7.TabIndex = 59
        Me.Frame3D7.TabStop = False
        Me.Frame3D7.Text = "Troca de Formatador:"
        '
        'optFormatadorP_002
        '
        Me.optFormatadorP_002.BackColor = System.Drawing.SystemColors.Control
        Me.optFormatadorP_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormatadorP_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormatadorP_002.Location = New System.Drawing.Point(337, 24)
        Me.optFormatadorP_002.Name = "optFormatadorP_002"
        Me.optFormatadorP_002.Size = New System.Drawing.Size(145, 17)
        Me.optFormatadorP_002.TabIndex = 76
        Me.optFormatadorP_002.TabStop = True
        Me.optFormatadorP_002.Text = "HTML"
        Me.optFormatadorP_002.UseVisualStyleBackColor = False
        '
        'optFormatadorP_001
        '
        Me.optFormatadorP_001.BackColor = System.Drawing.SystemColors.Control
        Me.optFormatadorP_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormatadorP_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormatadorP_001.Location = New System.Drawing.Point(172, 24)
        Me.optFormatadorP_001.Name = "optFormatadorP_001"
        Me.optFormatadorP_001.Size = New System.Drawing.Size(145, 17)
        Me.optFormatadorP_001.TabIndex = 76
        Me.optFormatadorP_001.TabStop = True
        Me.optFormatadorP_001.Text = "LibreOffice"
        Me.optFormatadorP_001.UseVisualStyleBackColor = False
        '
        'optFormatadorP_000
        '
        Me.optFormatadorP_000.BackColor = System.Drawing.SystemColors.Control
        Me.optFormatadorP_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormatadorP_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormatadorP_000.Location = New System.Drawing.Point(12, 24)
        Me.optFormatadorP_000.Name = "optFormatadorP_000"
        Me.optFormatadorP_000.Size = New System.Drawing.Size(141, 17)
        Me.optFormatadorP_000.TabIndex = 59
        Me.optFormatadorP_000.TabStop = True
        Me.optFormatadorP_000.Text = "Microsoft &Word"
        Me.optFormatadorP_000.UseVisualStyleBackColor = False
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.Panel3D1.Controls.Add(Me.picFormatadorP)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(540, 12)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(41, 41)
        Me.Panel3D1.TabIndex = 72
        '
        'picFormatadorP
        '
        Me.picFormatadorP.AutoRedraw = True
        Me.picFormatadorP.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatadorP.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatadorP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatadorP.ForeColor = System.Drawing.SystemColors.Control
        Me.picFormatadorP.Location = New System.Drawing.Point(5, 5)
        Me.picFormatadorP.Name = "picFormatadorP"
        Me.picFormatadorP.Size = New System.Drawing.Size(32, 31)
        Me.picFormatadorP.TabIndex = 73
        Me.picFormatadorP.TabStop = False
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.lbldtAtualizacaoModeloP)
        Me.Frame3D6.Controls.Add(Me.Label3_016)
        Me.Frame3D6.Controls.Add(Me.lblnrVersaoModeloP)
        Me.Frame3D6.Controls.Add(Me.Label3_015)
        Me.Frame3D6.Controls.Add(Me.lblnrVersaoInternaP)
        Me.Frame3D6.Controls.Add(Me.Label3_014)
        Me.Frame3D6.Controls.Add(Me.lbldsTipoFormatadorP)
        Me.Frame3D6.Controls.Add(Me.Label3_013)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(12, 136)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(589, 105)
        Me.Frame3D6.TabIndex = 62
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Formatado com:"
        '
        'lbldtAtualizacaoModeloP
        '
        Me.lbldtAtualizacaoModeloP.BackColor = System.Drawing.Color.LightYellow
        Me.lbldtAtualizacaoModeloP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtAtualizacaoModeloP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtAtualizacaoModeloP.Location = New System.Drawing.Point(132, 80)
        Me.lbldtAtualizacaoModeloP.Name = "lbldtAtualizacaoModeloP"
        Me.lbldtAtualizacaoModeloP.Size = New System.Drawing.Size(449, 13)
        Me.lbldtAtualizacaoModeloP.TabIndex = 70
        '
        'Label3_016
        '
        Me.Label3_016.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_016.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_016.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_016.Location = New System.Drawing.Point(32, 80)
        Me.Label3_016.Name = "Label3_016"
        Me.Label3_016.Size = New System.Drawing.Size(97, 13)
        Me.Label3_016.TabIndex = 69
        Me.Label3_016.Text = "Atualização em:"
        Me.Label3_016.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrVersaoModeloP
        '
        Me.lblnrVersaoModeloP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrVersaoModeloP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrVersaoModeloP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrVersaoModeloP.Location = New System.Drawing.Point(132, 60)
        Me.lblnrVersaoModeloP.Name = "lblnrVersaoModeloP"
        Me.lblnrVersaoModeloP.Size = New System.Drawing.Size(449, 13)
        Me.lblnrVersaoModeloP.TabIndex = 68
        '
        'Label3_015
        '
        Me.Label3_015.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_015.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_015.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_015.Location = New System.Drawing.Point(16, 60)
        Me.Label3_015.Name = "Label3_015"
        Me.Label3_015.Size = New System.Drawing.Size(113, 13)
        Me.Label3_015.TabIndex = 67
        Me.Label3_015.Text = "Versão do Modelo:"
        Me.Label3_015.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrVersaoInternaP
        '
        Me.lblnrVersaoInternaP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrVersaoInternaP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrVersaoInternaP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrVersaoInternaP.Location = New System.Drawing.Point(132, 40)
        Me.lblnrVersaoInternaP.Name = "lblnrVersaoInternaP"
        Me.lblnrVersaoInternaP.Size = New System.Drawing.Size(449, 13)
        Me.lblnrVersaoInternaP.TabIndex = 66
        '
        'Label3_014
        '
        Me.Label3_014.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_014.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_014.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_014.Location = New System.Drawing.Point(36, 40)
        Me.Label3_014.Name = "Label3_014"
        Me.Label3_014.Size = New System.Drawing.Size(93, 13)
        Me.Label3_014.TabIndex = 65
        Me.Label3_014.Text = "Versão Interna:"
        Me.Label3_014.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipoFormatadorP
        '
        Me.lbldsTipoFormatadorP.BackColor = System.Drawing.Color.LightYellow
        Me.lbldsTipoFormatadorP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipoFormatadorP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipoFormatadorP.Location = New System.Drawing.Point(132, 20)
        Me.lbldsTipoFormatadorP.Name = "lbldsTipoFormatadorP"
        Me.lbldsTipoFormatadorP.Size = New System.Drawing.Size(449, 13)
        Me.lbldsTipoFormatadorP.TabIndex = 64
        '
        'Label3_013
        '
        Me.Label3_013.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_013.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_013.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_013.Location = New System.Drawing.Point(96, 20)
        Me.Label3_013.Name = "Label3_013"
        Me.Label3_013.Size = New System.Drawing.Size(33, 13)
        Me.Label3_013.TabIndex = 63
        Me.Label3_013.Text = "Tipo:"
        Me.Label3_013.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdVolta
        '
        Me.cmdVolta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVolta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVolta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVolta.HelpContextID = 990130000
        Me.cmdVolta.Location = New System.Drawing.Point(12, 316)
        Me.cmdVolta.Name = "cmdVolta"
        Me.cmdVolta.Size = New System.Drawing.Size(81, 25)
        Me.cmdVolta.TabIndex = 60
        Me.cmdVolta.Text = "&OK"
        Me.cmdVolta.UseVisualStyleBackColor = False
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.lblnrCamposIncluidosP)
        Me.Frame3D5.Controls.Add(Me.lblnrVersaoP)
        Me.Frame3D5.Controls.Add(Me.lblinEspecieP)
        Me.Frame3D5.Controls.Add(Me.lblinPermiteCopiaP)
        Me.Frame3D5.Controls.Add(Me.Label3_012)
        Me.Frame3D5.Controls.Add(Me.Label3_011)
        Me.Frame3D5.Controls.Add(Me.Label3_010)
        Me.Frame3D5.Controls.Add(Me.Label3_009)
        Me.Frame3D5.Controls.Add(Me.Label3_008)
        Me.Frame3D5.Controls.Add(Me.Label3_007)
        Me.Frame3D5.Controls.Add(Me.Label3_006)
        Me.Frame3D5.Controls.Add(Me.lblnmArquivoFisicoP)
        Me.Frame3D5.Controls.Add(Me.lblTipoDocumentoP)
        Me.Frame3D5.Controls.Add(Me.lblnmDocumentoP)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(12, 8)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(589, 125)
        Me.Frame3D5.TabIndex = 44
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Documento:"
        '
        'lblnrCamposIncluidosP
        '
        Me.lblnrCamposIncluidosP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrCamposIncluidosP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrCamposIncluidosP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrCamposIncluidosP.Location = New System.Drawing.Point(472, 100)
        Me.lblnrCamposIncluidosP.Name = "lblnrCamposIncluidosP"
        Me.lblnrCamposIncluidosP.Size = New System.Drawing.Size(109, 13)
        Me.lblnrCamposIncluidosP.TabIndex = 58
        '
        'lblnrVersaoP
        '
        Me.lblnrVersaoP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrVersaoP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrVersaoP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrVersaoP.Location = New System.Drawing.Point(472, 80)
        Me.lblnrVersaoP.Name = "lblnrVersaoP"
        Me.lblnrVersaoP.Size = New System.Drawing.Size(109, 13)
        Me.lblnrVersaoP.TabIndex = 57
        '
        'lblinEspecieP
        '
        Me.lblinEspecieP.BackColor = System.Drawing.Color.LightYellow
        Me.lblinEspecieP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinEspecieP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblinEspecieP.Location = New System.Drawing.Point(132, 100)
        Me.lblinEspecieP.Name = "lblinEspecieP"
        Me.lblinEspecieP.Size = New System.Drawing.Size(197, 13)
        Me.lblinEspecieP.TabIndex = 56
        '
        'lblinPermiteCopiaP
        '
        Me.lblinPermiteCopiaP.BackColor = System.Drawing.Color.LightYellow
        Me.lblinPermiteCopiaP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinPermiteCopiaP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblinPermiteCopiaP.Location = New System.Drawing.Point(132, 80)
        Me.lblinPermiteCopiaP.Name = "lblinPermiteCopiaP"
        Me.lblinPermiteCopiaP.Size = New System.Drawing.Size(197, 13)
        Me.lblinPermiteCopiaP.TabIndex = 55
        '
        'Label3_012
        '
        Me.Label3_012.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_012.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_012.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_012.Location = New System.Drawing.Point(360, 100)
        Me.Label3_012.Name = "Label3_012"
        Me.Label3_012.Size = New System.Drawing.Size(109, 13)
        Me.Label3_012.TabIndex = 54
        Me.Label3_012.Text = "Campos incluídos:"
        Me.Label3_012.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_011
        '
        Me.Label3_011.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_011.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_011.Location = New System.Drawing.Point(420, 80)
        Me.Label3_011.Name = "Label3_011"
        Me.Label3_011.Size = New System.Drawing.Size(49, 13)
        Me.Label3_011.TabIndex = 53
        Me.Label3_011.Text = "Versão:"
        Me.Label3_011.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_010
        '
        Me.Label3_010.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_010.Location = New System.Drawing.Point(40, 100)
        Me.Label3_010.Name = "Label3_010"
        Me.Label3_010.Size = New System.Drawing.Size(89, 13)
        Me.Label3_010.TabIndex = 52
        Me.Label3_010.Text = "Espécie:"
        Me.Label3_010.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_009
        '
        Me.Label3_009.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_009.Location = New System.Drawing.Point(40, 80)
        Me.Label3_009.Name = "Label3_009"
        Me.Label3_009.Size = New System.Drawing.Size(89, 13)
        Me.Label3_009.TabIndex = 51
        Me.Label3_009.Text = "Permite cópia:"
        Me.Label3_009.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_008
        '
        Me.Label3_008.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_008.Location = New System.Drawing.Point(12, 20)
        Me.Label3_008.Name = "Label3_008"
        Me.Label3_008.Size = New System.Drawing.Size(117, 13)
        Me.Label3_008.TabIndex = 50
        Me.Label3_008.Text = "Tipo de Documento:"
        Me.Label3_008.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_007
        '
        Me.Label3_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_007.Location = New System.Drawing.Point(56, 40)
        Me.Label3_007.Name = "Label3_007"
        Me.Label3_007.Size = New System.Drawing.Size(73, 13)
        Me.Label3_007.TabIndex = 49
        Me.Label3_007.Text = "Documento:"
        Me.Label3_007.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_006
        '
        Me.Label3_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_006.Location = New System.Drawing.Point(40, 60)
        Me.Label3_006.Name = "Label3_006"
        Me.Label3_006.Size = New System.Drawing.Size(89, 13)
        Me.Label3_006.TabIndex = 48
        Me.Label3_006.Text = "Arquivo Físico:"
        Me.Label3_006.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmArquivoFisicoP
        '
        Me.lblnmArquivoFisicoP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmArquivoFisicoP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmArquivoFisicoP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmArquivoFisicoP.Location = New System.Drawing.Point(132, 60)
        Me.lblnmArquivoFisicoP.Name = "lblnmArquivoFisicoP"
        Me.lblnmArquivoFisicoP.Size = New System.Drawing.Size(449, 13)
        Me.lblnmArquivoFisicoP.TabIndex = 47
        '
        'lblTipoDocumentoP
        '
        Me.lblTipoDocumentoP.BackColor = System.Drawing.Color.LightYellow
        Me.lblTipoDocumentoP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumentoP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoDocumentoP.Location = New System.Drawing.Point(132, 20)
        Me.lblTipoDocumentoP.Name = "lblTipoDocumentoP"
        Me.lblTipoDocumentoP.Size = New System.Drawing.Size(449, 13)
        Me.lblTipoDocumentoP.TabIndex = 46
        '
        'lblnmDocumentoP
        '
        Me.lblnmDocumentoP.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmDocumentoP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmDocumentoP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmDocumentoP.Location = New System.Drawing.Point(132, 40)
        Me.lblnmDocumentoP.Name = "lblnmDocumentoP"
        Me.lblnmDocumentoP.Size = New System.Drawing.Size(449, 13)
        Me.lblnmDocumentoP.TabIndex = 45
        '
        'panCopiar
        '
        Me.panCopiar.BackColor = System.Drawing.SystemColors.Control
        Me.panCopiar.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panCopiar.Controls.Add(Me.cmdConfirmaCopia)
        Me.panCopiar.Controls.Add(Me.cmdCancelaCopia)
        Me.panCopiar.Controls.Add(Me.Frame3D3)
        Me.panCopiar.Controls.Add(Me.Frame3D2)
        Me.panCopiar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCopiar.ForeColor = System.Drawing.SystemColors.Control
        Me.panCopiar.Location = New System.Drawing.Point(692, 68)
        Me.panCopiar.Name = "panCopiar"
        Me.panCopiar.Size = New System.Drawing.Size(613, 341)
        Me.panCopiar.TabIndex = 2
        Me.panCopiar.Visible = False
        '
        'cmdConfirmaCopia
        '
        Me.cmdConfirmaCopia.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirmaCopia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirmaCopia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirmaCopia.HelpContextID = 990130000
        Me.cmdConfirmaCopia.Location = New System.Drawing.Point(12, 228)
        Me.cmdConfirmaCopia.Name = "cmdConfirmaCopia"
        Me.cmdConfirmaCopia.Size = New System.Drawing.Size(81, 25)
        Me.cmdConfirmaCopia.TabIndex = 2
        Me.cmdConfirmaCopia.Text = "&OK"
        Me.cmdConfirmaCopia.UseVisualStyleBackColor = False
        '
        'cmdCancelaCopia
        '
        Me.cmdCancelaCopia.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaCopia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaCopia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaCopia.HelpContextID = 990130000
        Me.cmdCancelaCopia.Location = New System.Drawing.Point(101, 228)
        Me.cmdCancelaCopia.Name = "cmdCancelaCopia"
        Me.cmdCancelaCopia.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancelaCopia.TabIndex = 3
        Me.cmdCancelaCopia.Text = "&Cancela"
        Me.cmdCancelaCopia.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.msknmArquivoFisico)
        Me.Frame3D3.Controls.Add(Me.msknmDocumentoPara)
        Me.Frame3D3.Controls.Add(Me.Label5)
        Me.Frame3D3.Controls.Add(Me.Label3_005)
        Me.Frame3D3.Controls.Add(Me.lblTipoDocumentoPara)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(12, 92)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(589, 125)
        Me.Frame3D3.TabIndex = 0
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Destino"
        '
        'msknmArquivoFisico
        '
        Me.msknmArquivoFisico.Caption = "Arquivo Físico:"
        Me.msknmArquivoFisico.ConsiderNullAsZero = False
        Me.msknmArquivoFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmArquivoFisico.HelpContextID = 990130003
        Me.msknmArquivoFisico.KeyPreview = True
        Me.msknmArquivoFisico.Location = New System.Drawing.Point(48, 64)
        Me.msknmArquivoFisico.MaxLength = 8
        Me.msknmArquivoFisico.Name = "msknmArquivoFisico"
        Me.msknmArquivoFisico.Size = New System.Drawing.Size(182, 20)
        Me.msknmArquivoFisico.TabIndex = 1
        '
        'msknmDocumentoPara
        '
        Me.msknmDocumentoPara.Caption = "Documento:"
        Me.msknmDocumentoPara.ConsiderNullAsZero = False
        Me.msknmDocumentoPara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmDocumentoPara.HelpContextID = 990130002
        Me.msknmDocumentoPara.KeyPreview = True
        Me.msknmDocumentoPara.Location = New System.Drawing.Point(60, 40)
        Me.msknmDocumentoPara.MaxLength = 50
        Me.msknmDocumentoPara.Name = "msknmDocumentoPara"
        Me.msknmDocumentoPara.Size = New System.Drawing.Size(522, 20)
        Me.msknmDocumentoPara.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(128, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(453, 29)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Nota: O documento de destino será criado no mesmo diretório onde se localiza o do" & _
            "cumento de origem."
        '
        'Label3_005
        '
        Me.Label3_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_005.Location = New System.Drawing.Point(3, 20)
        Me.Label3_005.Name = "Label3_005"
        Me.Label3_005.Size = New System.Drawing.Size(117, 13)
        Me.Label3_005.TabIndex = 36
        Me.Label3_005.Text = "Tipo de Documento:"
        Me.Label3_005.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoDocumentoPara
        '
        Me.lblTipoDocumentoPara.BackColor = System.Drawing.Color.LightYellow
        Me.lblTipoDocumentoPara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumentoPara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoDocumentoPara.Location = New System.Drawing.Point(128, 20)
        Me.lblTipoDocumentoPara.Name = "lblTipoDocumentoPara"
        Me.lblTipoDocumentoPara.Size = New System.Drawing.Size(453, 13)
        Me.lblTipoDocumentoPara.TabIndex = 35
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.lblDocumentoDe)
        Me.Frame3D2.Controls.Add(Me.lblTipoDocumentoDe)
        Me.Frame3D2.Controls.Add(Me.lblArquivoFisicoDe)
        Me.Frame3D2.Controls.Add(Me.Label3_002)
        Me.Frame3D2.Controls.Add(Me.Label3_001)
        Me.Frame3D2.Controls.Add(Me.Label3_000)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(12, 8)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(589, 81)
        Me.Frame3D2.TabIndex = 27
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Origem"
        '
        'lblDocumentoDe
        '
        Me.lblDocumentoDe.BackColor = System.Drawing.Color.LightYellow
        Me.lblDocumentoDe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocumentoDe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDocumentoDe.Location = New System.Drawing.Point(128, 40)
        Me.lblDocumentoDe.Name = "lblDocumentoDe"
        Me.lblDocumentoDe.Size = New System.Drawing.Size(453, 13)
        Me.lblDocumentoDe.TabIndex = 33
        '
        'lblTipoDocumentoDe
        '
        Me.lblTipoDocumentoDe.BackColor = System.Drawing.Color.LightYellow
        Me.lblTipoDocumentoDe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumentoDe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoDocumentoDe.Location = New System.Drawing.Point(128, 20)
        Me.lblTipoDocumentoDe.Name = "lblTipoDocumentoDe"
        Me.lblTipoDocumentoDe.Size = New System.Drawing.Size(453, 13)
        Me.lblTipoDocumentoDe.TabIndex = 32
        '
        'lblArquivoFisicoDe
        '
        Me.lblArquivoFisicoDe.BackColor = System.Drawing.Color.LightYellow
        Me.lblArquivoFisicoDe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArquivoFisicoDe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArquivoFisicoDe.Location = New System.Drawing.Point(128, 60)
        Me.lblArquivoFisicoDe.Name = "lblArquivoFisicoDe"
        Me.lblArquivoFisicoDe.Size = New System.Drawing.Size(453, 13)
        Me.lblArquivoFisicoDe.TabIndex = 31
        '
        'Label3_002
        '
        Me.Label3_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_002.Location = New System.Drawing.Point(31, 60)
        Me.Label3_002.Name = "Label3_002"
        Me.Label3_002.Size = New System.Drawing.Size(89, 13)
        Me.Label3_002.TabIndex = 30
        Me.Label3_002.Text = "Arquivo Físico:"
        Me.Label3_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_001
        '
        Me.Label3_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_001.Location = New System.Drawing.Point(47, 40)
        Me.Label3_001.Name = "Label3_001"
        Me.Label3_001.Size = New System.Drawing.Size(73, 13)
        Me.Label3_001.TabIndex = 29
        Me.Label3_001.Text = "Documento:"
        Me.Label3_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3_000
        '
        Me.Label3_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label3_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3_000.Location = New System.Drawing.Point(3, 20)
        Me.Label3_000.Name = "Label3_000"
        Me.Label3_000.Size = New System.Drawing.Size(117, 13)
        Me.Label3_000.TabIndex = 28
        Me.Label3_000.Text = "Tipo de Documento:"
        Me.Label3_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panFormatacao
        '
        Me.panFormatacao.BackColor = System.Drawing.SystemColors.Control
        Me.panFormatacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panFormatacao.Controls.Add(Me.Frame3D4)
        Me.panFormatacao.Controls.Add(Me.fraAviso)
        Me.panFormatacao.Controls.Add(Me.fraOperacao)
        Me.panFormatacao.Controls.Add(Me.fraDocumento)
        Me.panFormatacao.Controls.Add(Me.cmdCancelar)
        Me.panFormatacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panFormatacao.ForeColor = System.Drawing.SystemColors.Control
        Me.panFormatacao.Location = New System.Drawing.Point(660, 52)
        Me.panFormatacao.Name = "panFormatacao"
        Me.panFormatacao.Size = New System.Drawing.Size(613, 341)
        Me.panFormatacao.TabIndex = 5
        Me.panFormatacao.Visible = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.lblnmFormatador)
        Me.Frame3D4.Controls.Add(Me.Label1_007)
        Me.Frame3D4.Controls.Add(Me.Label1_002)
        Me.Frame3D4.Controls.Add(Me.lblNrVersao)
        Me.Frame3D4.Controls.Add(Me.Label1_004)
        Me.Frame3D4.Controls.Add(Me.lblnrVersaoWord)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(12, 96)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(589, 85)
        Me.Frame3D4.TabIndex = 40
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Formatador de Documentos:"
        '
        'lblnmFormatador
        '
        Me.lblnmFormatador.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmFormatador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmFormatador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmFormatador.Location = New System.Drawing.Point(136, 20)
        Me.lblnmFormatador.Name = "lblnmFormatador"
        Me.lblnmFormatador.Size = New System.Drawing.Size(261, 13)
        Me.lblnmFormatador.TabIndex = 9
        '
        'Label1_007
        '
        Me.Label1_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_007.Location = New System.Drawing.Point(80, 20)
        Me.Label1_007.Name = "Label1_007"
        Me.Label1_007.Size = New System.Drawing.Size(49, 13)
        Me.Label1_007.TabIndex = 12
        Me.Label1_007.Text = "Tipo:"
        Me.Label1_007.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_002
        '
        Me.Label1_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_002.Location = New System.Drawing.Point(80, 40)
        Me.Label1_002.Name = "Label1_002"
        Me.Label1_002.Size = New System.Drawing.Size(49, 13)
        Me.Label1_002.TabIndex = 16
        Me.Label1_002.Text = "Versão:"
        Me.Label1_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNrVersao
        '
        Me.lblNrVersao.BackColor = System.Drawing.Color.LightYellow
        Me.lblNrVersao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrVersao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrVersao.Location = New System.Drawing.Point(136, 40)
        Me.lblNrVersao.Name = "lblNrVersao"
        Me.lblNrVersao.Size = New System.Drawing.Size(157, 13)
        Me.lblNrVersao.TabIndex = 17
        '
        'Label1_004
        '
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(36, 60)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(93, 13)
        Me.Label1_004.TabIndex = 42
        Me.Label1_004.Text = "Versão Interna:"
        Me.Label1_004.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrVersaoWord
        '
        Me.lblnrVersaoWord.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrVersaoWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrVersaoWord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrVersaoWord.Location = New System.Drawing.Point(136, 60)
        Me.lblnrVersaoWord.Name = "lblnrVersaoWord"
        Me.lblnrVersaoWord.Size = New System.Drawing.Size(157, 13)
        Me.lblnrVersaoWord.TabIndex = 41
        '
        'fraAviso
        '
        Me.fraAviso.BackColor = System.Drawing.SystemColors.Control
        Me.fraAviso.Controls.Add(Me.imgAdvertencia)
        Me.fraAviso.Controls.Add(Me.Label4)
        Me.fraAviso.Controls.Add(Me.lblMensagemFormatacao)
        Me.fraAviso.Controls.Add(Me.Label2)
        Me.fraAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAviso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAviso.Location = New System.Drawing.Point(12, 184)
        Me.fraAviso.Name = "fraAviso"
        Me.fraAviso.Size = New System.Drawing.Size(589, 101)
        Me.fraAviso.TabIndex = 23
        Me.fraAviso.TabStop = False
        Me.fraAviso.Visible = False
        '
        'imgAdvertencia
        '
        Me.imgAdvertencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgAdvertencia.Image = CType(resources.GetObject("imgAdvertencia.Image"), System.Drawing.Image)
        Me.imgAdvertencia.Location = New System.Drawing.Point(16, 20)
        Me.imgAdvertencia.Name = "imgAdvertencia"
        Me.imgAdvertencia.Size = New System.Drawing.Size(32, 32)
        Me.imgAdvertencia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAdvertencia.TabIndex = 0
        Me.imgAdvertencia.TabStop = False
        Me.imgAdvertencia.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(76, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(501, 33)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Para cancelar esta operação utilize o botão ""Cancela Formatação de Documentos"", " & _
            "ou pressione a tecla Esc."
        Me.Label4.Visible = False
        '
        'lblMensagemFormatacao
        '
        Me.lblMensagemFormatacao.BackColor = System.Drawing.SystemColors.Window
        Me.lblMensagemFormatacao.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblMensagemFormatacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagemFormatacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagemFormatacao.Location = New System.Drawing.Point(76, 14)
        Me.lblMensagemFormatacao.Name = "lblMensagemFormatacao"
        Me.lblMensagemFormatacao.Size = New System.Drawing.Size(503, 33)
        Me.lblMensagemFormatacao.TabIndex = 25
        Me.lblMensagemFormatacao.Text = "<mensagem>"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 17)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Atenção!"
        Me.Label2.Visible = False
        '
        'fraOperacao
        '
        Me.fraOperacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraOperacao.Controls.Add(Me.panProgresso)
        Me.fraOperacao.Controls.Add(Me.lblCancelarOperacao)
        Me.fraOperacao.Controls.Add(Me.Label1_006)
        Me.fraOperacao.Controls.Add(Me.lblEtapa)
        Me.fraOperacao.Controls.Add(Me.Label1_005)
        Me.fraOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOperacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOperacao.Location = New System.Drawing.Point(12, 184)
        Me.fraOperacao.Name = "fraOperacao"
        Me.fraOperacao.Size = New System.Drawing.Size(589, 93)
        Me.fraOperacao.TabIndex = 77
        Me.fraOperacao.TabStop = False
        '
        'panProgresso
        '
        Me.panProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.panProgresso.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panProgresso.ForeColor = System.Drawing.SystemColors.Control
        Me.panProgresso.Location = New System.Drawing.Point(136, 40)
        Me.panProgresso.Name = "panProgresso"
        Me.panProgresso.Size = New System.Drawing.Size(445, 25)
        Me.panProgresso.TabIndex = 77
        '
        'lblCancelarOperacao
        '
        Me.lblCancelarOperacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblCancelarOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCancelarOperacao.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCancelarOperacao.Location = New System.Drawing.Point(136, 72)
        Me.lblCancelarOperacao.Name = "lblCancelarOperacao"
        Me.lblCancelarOperacao.Size = New System.Drawing.Size(305, 13)
        Me.lblCancelarOperacao.TabIndex = 39
        Me.lblCancelarOperacao.Text = "Para cancelar esta operação, pressione a tecla ESC."
        '
        'Label1_006
        '
        Me.Label1_006.AutoSize = True
        Me.Label1_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_006.Location = New System.Drawing.Point(98, 20)
        Me.Label1_006.Name = "Label1_006"
        Me.Label1_006.Size = New System.Drawing.Size(38, 13)
        Me.Label1_006.TabIndex = 20
        Me.Label1_006.Text = "Etapa:"
        '
        'lblEtapa
        '
        Me.lblEtapa.BackColor = System.Drawing.Color.LightYellow
        Me.lblEtapa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtapa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa.Location = New System.Drawing.Point(136, 20)
        Me.lblEtapa.Name = "lblEtapa"
        Me.lblEtapa.Size = New System.Drawing.Size(445, 13)
        Me.lblEtapa.TabIndex = 22
        '
        'Label1_005
        '
        Me.Label1_005.AutoSize = True
        Me.Label1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_005.Location = New System.Drawing.Point(79, 44)
        Me.Label1_005.Name = "Label1_005"
        Me.Label1_005.Size = New System.Drawing.Size(57, 13)
        Me.Label1_005.TabIndex = 21
        Me.Label1_005.Text = "Progresso:"
        '
        'fraDocumento
        '
        Me.fraDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.fraDocumento.Controls.Add(Me.lblnrGravacao)
        Me.fraDocumento.Controls.Add(Me.Label1_003)
        Me.fraDocumento.Controls.Add(Me.lbldtAtualizacao)
        Me.fraDocumento.Controls.Add(Me.lblnmArquivoFisico)
        Me.fraDocumento.Controls.Add(Me.Label1_001)
        Me.fraDocumento.Controls.Add(Me.Label1_000)
        Me.fraDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDocumento.Location = New System.Drawing.Point(12, 8)
        Me.fraDocumento.Name = "fraDocumento"
        Me.fraDocumento.Size = New System.Drawing.Size(589, 85)
        Me.fraDocumento.TabIndex = 8
        Me.fraDocumento.TabStop = False
        Me.fraDocumento.Text = "Documento:"
        '
        'lblnrGravacao
        '
        Me.lblnrGravacao.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrGravacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrGravacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrGravacao.Location = New System.Drawing.Point(136, 60)
        Me.lblnrGravacao.Name = "lblnrGravacao"
        Me.lblnrGravacao.Size = New System.Drawing.Size(105, 13)
        Me.lblnrGravacao.TabIndex = 15
        '
        'Label1_003
        '
        Me.Label1_003.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_003.Location = New System.Drawing.Point(4, 60)
        Me.Label1_003.Name = "Label1_003"
        Me.Label1_003.Size = New System.Drawing.Size(125, 13)
        Me.Label1_003.TabIndex = 14
        Me.Label1_003.Text = "Número de Gravação:"
        Me.Label1_003.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtAtualizacao
        '
        Me.lbldtAtualizacao.BackColor = System.Drawing.Color.LightYellow
        Me.lbldtAtualizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtAtualizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtAtualizacao.Location = New System.Drawing.Point(136, 40)
        Me.lbldtAtualizacao.Name = "lbldtAtualizacao"
        Me.lbldtAtualizacao.Size = New System.Drawing.Size(105, 13)
        Me.lbldtAtualizacao.TabIndex = 10
        '
        'lblnmArquivoFisico
        '
        Me.lblnmArquivoFisico.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmArquivoFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmArquivoFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmArquivoFisico.Location = New System.Drawing.Point(136, 20)
        Me.lblnmArquivoFisico.Name = "lblnmArquivoFisico"
        Me.lblnmArquivoFisico.Size = New System.Drawing.Size(441, 13)
        Me.lblnmArquivoFisico.TabIndex = 13
        '
        'Label1_001
        '
        Me.Label1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_001.Location = New System.Drawing.Point(4, 40)
        Me.Label1_001.Name = "Label1_001"
        Me.Label1_001.Size = New System.Drawing.Size(125, 13)
        Me.Label1_001.TabIndex = 11
        Me.Label1_001.Text = "Data de Atualização:"
        Me.Label1_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_000
        '
        Me.Label1_000.BackColor = System.Drawing.SystemColors.Window
        Me.Label1_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label1_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_000.Location = New System.Drawing.Point(36, 20)
        Me.Label1_000.Name = "Label1_000"
        Me.Label1_000.Size = New System.Drawing.Size(93, 13)
        Me.Label1_000.TabIndex = 7
        Me.Label1_000.Text = "Arquivo Físico:"
        Me.Label1_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdCancelar.Enabled = False
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.HelpContextID = 990130000
        Me.cmdCancelar.Location = New System.Drawing.Point(204, 300)
        Me.cmdCancelar.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbArrow
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(201, 25)
        Me.cmdCancelar.TabIndex = 6
        Me.cmdCancelar.Text = "&Cancela Formatação de Documentos"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'lstChaves
        '
        Me.lstChaves.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstChaves.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChaves.Location = New System.Drawing.Point(128, 436)
        Me.lstChaves.Name = "lstChaves"
        Me.lstChaves.Size = New System.Drawing.Size(141, 17)
        Me.lstChaves.TabIndex = 4
        Me.lstChaves.Visible = False
        '
        'dlgLocalizacaoWord
        '
        Me.dlgLocalizacaoWord.ColorDialog = Nothing
        Me.dlgLocalizacaoWord.FontDialog = Nothing
        Me.dlgLocalizacaoWord.FontSize = 8.0!
        Me.dlgLocalizacaoWord.Name = "dlgLocalizacaoWord"
        Me.dlgLocalizacaoWord.Name6 = "dlgLocalizacaoWord"
        Me.dlgLocalizacaoWord.OpenFileDialog = Nothing
        Me.dlgLocalizacaoWord.ParentForm = CType(Me, VBLibrary.IVB6ComponentContainer)
        Me.dlgLocalizacaoWord.PrintDialog = Nothing
        Me.dlgLocalizacaoWord.SaveFileDialog = Nothing
        '
        'tabFormatacao
        '
        Me.tabFormatacao.Controls.Add(Me.tabFormatacao_TabPage0)
        Me.tabFormatacao.Controls.Add(Me.tabFormatacao_TabPage1)
        Me.tabFormatacao.Controls.Add(Me.tabFormatacao_TabPage2)
        Me.tabFormatacao.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabFormatacao.Location = New System.Drawing.Point(4, 41)
        Me.tabFormatacao.Multiline = True
        Me.tabFormatacao.Name = "tabFormatacao"
        Me.tabFormatacao.SelectedIndex = 0
        Me.tabFormatacao.ShowToolTips = True
        Me.tabFormatacao.Size = New System.Drawing.Size(601, 329)
        Me.tabFormatacao.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabFormatacao.Tab = CType(0, Short)
        Me.tabFormatacao.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabFormatacao.TabIndex = 78
        Me.tabFormatacao.TabMaxWidth = 0!
        '
        'tabFormatacao_TabPage0
        '
        Me.tabFormatacao_TabPage0.Controls.Add(Me.tvwDocumentos)
        Me.tabFormatacao_TabPage0.Controls.Add(Me.panMensagem)
        Me.tabFormatacao_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabFormatacao_TabPage0.Name = "tabFormatacao_TabPage0"
        Me.tabFormatacao_TabPage0.Size = New System.Drawing.Size(593, 301)
        Me.tabFormatacao_TabPage0.TabIndex = 0
        Me.tabFormatacao_TabPage0.Text = "Documentos"
        '
        'tvwDocumentos
        '
        Me.tvwDocumentos.ImageIndex = 0
        Me.tvwDocumentos.ImageList = Me.imlDocumentos
        Me.tvwDocumentos.ItemHeight = 18
        Me.tvwDocumentos.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwDocumentos.Location = New System.Drawing.Point(6, 8)
        Me.tvwDocumentos.Name = "tvwDocumentos"
        Me.tvwDocumentos.SelectedImageIndex = 0
        Me.tvwDocumentos.ShowPlusMinus = False
        Me.tvwDocumentos.ShowRootLines = False
        Me.tvwDocumentos.Size = New System.Drawing.Size(581, 260)
        Me.tvwDocumentos.TabIndex = 84
        '
        'panMensagem
        '
        Me.panMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.panMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panMensagem.Location = New System.Drawing.Point(8, 274)
        Me.panMensagem.Name = "panMensagem"
        Me.panMensagem.Size = New System.Drawing.Size(575, 18)
        Me.panMensagem.TabIndex = 97
        '
        'tabFormatacao_TabPage1
        '
        Me.tabFormatacao_TabPage1.Controls.Add(Me.lvwDocumentos)
        Me.tabFormatacao_TabPage1.Controls.Add(Me.cmdImportaTudo)
        Me.tabFormatacao_TabPage1.Controls.Add(Me.lvwDocumentos_Control)
        Me.tabFormatacao_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabFormatacao_TabPage1.Name = "tabFormatacao_TabPage1"
        Me.tabFormatacao_TabPage1.Size = New System.Drawing.Size(593, 301)
        Me.tabFormatacao_TabPage1.TabIndex = 1
        Me.tabFormatacao_TabPage1.Text = "Ferramentas"
        '
        'lvwDocumentos
        '
        Me.lvwDocumentos.ListView = Me.lvwDocumentos_Control
        Me.lvwDocumentos.Location = New System.Drawing.Point(6, 8)
        Me.lvwDocumentos.Name = "lvwDocumentos"
        Me.lvwDocumentos.Size = New System.Drawing.Size(2, 2)
        Me.lvwDocumentos.SmallIcons = Me.imlDocumentos
        '
        'lvwDocumentos_Control
        '
        Me.lvwDocumentos_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwDocumentos_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwDocumentos_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwDocumentos_Column1, Me.lvwDocumentos_Column2, Me.lvwDocumentos_Column3})
        Me.lvwDocumentos_Control.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvwDocumentos_Control.FullRowSelect = True
        Me.lvwDocumentos_Control.GridLines = True
        Me.lvwDocumentos_Control.HideSelection = False
        Me.lvwDocumentos_Control.Location = New System.Drawing.Point(6, 8)
        Me.lvwDocumentos_Control.MultiSelect = False
        Me.lvwDocumentos_Control.Name = "lvwDocumentos_Control"
        Me.lvwDocumentos_Control.ShowItemToolTips = True
        Me.lvwDocumentos_Control.Size = New System.Drawing.Size(581, 260)
        Me.lvwDocumentos_Control.SmallImageList = Me.imlDocumentos.ImageList
        Me.lvwDocumentos_Control.TabIndex = 98
        Me.lvwDocumentos_Control.UseCompatibleStateImageBehavior = False
        Me.lvwDocumentos_Control.View = System.Windows.Forms.View.Details
        '
        'lvwDocumentos_Column1
        '
        Me.lvwDocumentos_Column1.Name = "lvwDocumentos_Column1"
        Me.lvwDocumentos_Column1.Text = "Documento"
        Me.lvwDocumentos_Column1.Width = 187
        '
        'lvwDocumentos_Column2
        '
        Me.lvwDocumentos_Column2.Name = "lvwDocumentos_Column2"
        Me.lvwDocumentos_Column2.Text = "Arquivo"
        Me.lvwDocumentos_Column2.Width = 147
        '
        'lvwDocumentos_Column3
        '
        Me.lvwDocumentos_Column3.Name = "lvwDocumentos_Column3"
        Me.lvwDocumentos_Column3.Text = "Mensagem"
        Me.lvwDocumentos_Column3.Width = 133
        '
        'cmdImportaTudo
        '
        Me.cmdImportaTudo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdImportaTudo.Location = New System.Drawing.Point(427, 272)
        Me.cmdImportaTudo.Name = "cmdImportaTudo"
        Me.cmdImportaTudo.Size = New System.Drawing.Size(161, 25)
        Me.cmdImportaTudo.TabIndex = 99
        Me.cmdImportaTudo.Text = "&Importa todos os documentos"
        Me.cmdImportaTudo.UseVisualStyleBackColor = False
        '
        'tabFormatacao_TabPage2
        '
        Me.tabFormatacao_TabPage2.Controls.Add(Me.cmdConverteOpenHtml)
        Me.tabFormatacao_TabPage2.Controls.Add(Me.cmdConverteWordHtml)
        Me.tabFormatacao_TabPage2.Controls.Add(Me.cmdConverteWordOpen)
        Me.tabFormatacao_TabPage2.Controls.Add(Me.tvwConversao)
        Me.tabFormatacao_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabFormatacao_TabPage2.Name = "tabFormatacao_TabPage2"
        Me.tabFormatacao_TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFormatacao_TabPage2.Size = New System.Drawing.Size(593, 301)
        Me.tabFormatacao_TabPage2.TabIndex = 2
        Me.tabFormatacao_TabPage2.Text = "Conversão"
        '
        'cmdConverteOpenHtml
        '
        Me.cmdConverteOpenHtml.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdConverteOpenHtml.Location = New System.Drawing.Point(75, 272)
        Me.cmdConverteOpenHtml.Name = "cmdConverteOpenHtml"
        Me.cmdConverteOpenHtml.Size = New System.Drawing.Size(170, 25)
        Me.cmdConverteOpenHtml.TabIndex = 102
        Me.cmdConverteOpenHtml.Text = "Con&verte LibreOffice para HTML"
        Me.ToolTip1.SetToolTip(Me.cmdConverteOpenHtml, "Selecione os documentos do LibreOffice que serão convertidos para HTML (somente us" & _
                "ado na WEB).")
        Me.cmdConverteOpenHtml.UseVisualStyleBackColor = False
        '
        'cmdConverteWordHtml
        '
        Me.cmdConverteWordHtml.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdConverteWordHtml.Location = New System.Drawing.Point(251, 272)
        Me.cmdConverteWordHtml.Name = "cmdConverteWordHtml"
        Me.cmdConverteWordHtml.Size = New System.Drawing.Size(153, 25)
        Me.cmdConverteWordHtml.TabIndex = 101
        Me.cmdConverteWordHtml.Text = "Con&verte Word para HTML"
        Me.ToolTip1.SetToolTip(Me.cmdConverteWordHtml, "Selecione os documentos do Microsoft Word que serão convertidos para HTML (somente" & _
                " usado na WEB).")
        Me.cmdConverteWordHtml.UseVisualStyleBackColor = False
        '
        'cmdConverteWordOpen
        '
        Me.cmdConverteWordOpen.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdConverteWordOpen.Location = New System.Drawing.Point(410, 272)
        Me.cmdConverteWordOpen.Name = "cmdConverteWordOpen"
        Me.cmdConverteWordOpen.Size = New System.Drawing.Size(178, 25)
        Me.cmdConverteWordOpen.TabIndex = 100
        Me.cmdConverteWordOpen.Text = "Con&verte Word para LibreOffice"
        Me.ToolTip1.SetToolTip(Me.cmdConverteWordOpen, "Selecione os documentos do Microsoft Word que serão convertidos para LibreOffice.")
        Me.cmdConverteWordOpen.UseVisualStyleBackColor = False
        '
        'tvwConversao
        '
        Me.tvwConversao.CheckBoxes = True
        Me.tvwConversao.ImageIndex = 0
        Me.tvwConversao.ImageList = Me.imlDocumentos
        Me.tvwConversao.ItemHeight = 18
        Me.tvwConversao.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwConversao.Location = New System.Drawing.Point(6, 8)
        Me.tvwConversao.Name = "tvwConversao"
        Me.tvwConversao.SelectedImageIndex = 0
        Me.tvwConversao.ShowPlusMinus = False
        Me.tvwConversao.ShowRootLines = False
        Me.tvwConversao.Size = New System.Drawing.Size(581, 260)
        Me.tvwConversao.TabIndex = 85
        '
        'panFormatador
        '
        Me.panFormatador.BackColor = System.Drawing.SystemColors.Control
        Me.panFormatador.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panFormatador.Controls.Add(Me.picFormatador_002)
        Me.panFormatador.Controls.Add(Me.picFormatador_001)
        Me.panFormatador.Controls.Add(Me.picFormatador_000)
        Me.panFormatador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panFormatador.ForeColor = System.Drawing.SystemColors.Control
        Me.panFormatador.Location = New System.Drawing.Point(456, 492)
        Me.panFormatador.Name = "panFormatador"
        Me.panFormatador.Size = New System.Drawing.Size(100, 40)
        Me.panFormatador.TabIndex = 80
        '
        'picFormatador_002
        '
        Me.picFormatador_002.AutoSize = True
        Me.picFormatador_002.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatador_002.BackgroundImage = CType(resources.GetObject("picFormatador_002.BackgroundImage"), System.Drawing.Image)
        Me.picFormatador_002.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatador_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatador_002.ForeColor = System.Drawing.SystemColors.Control
        Me.picFormatador_002.Location = New System.Drawing.Point(64, 4)
        Me.picFormatador_002.Name = "picFormatador_002"
        Me.picFormatador_002.Size = New System.Drawing.Size(32, 32)
        Me.picFormatador_002.TabIndex = 82
        Me.picFormatador_002.TabStop = False
        Me.picFormatador_002.Visible = False
        '
        'picFormatador_001
        '
        Me.picFormatador_001.AutoSize = True
        Me.picFormatador_001.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatador_001.BackgroundImage = CType(resources.GetObject("picFormatador_001.BackgroundImage"), System.Drawing.Image)
        Me.picFormatador_001.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatador_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatador_001.ForeColor = System.Drawing.SystemColors.Control
        Me.picFormatador_001.Location = New System.Drawing.Point(44, 4)
        Me.picFormatador_001.Name = "picFormatador_001"
        Me.picFormatador_001.Size = New System.Drawing.Size(32, 32)
        Me.picFormatador_001.TabIndex = 82
        Me.picFormatador_001.TabStop = False
        Me.picFormatador_001.Visible = False
        '
        'picFormatador_000
        '
        Me.picFormatador_000.AutoSize = True
        Me.picFormatador_000.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatador_000.BackgroundImage = CType(resources.GetObject("picFormatador_000.BackgroundImage"), System.Drawing.Image)
        Me.picFormatador_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatador_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatador_000.ForeColor = System.Drawing.SystemColors.Control
        Me.picFormatador_000.Location = New System.Drawing.Point(4, 4)
        Me.picFormatador_000.Name = "picFormatador_000"
        Me.picFormatador_000.Size = New System.Drawing.Size(32, 31)
        Me.picFormatador_000.TabIndex = 81
        Me.picFormatador_000.TabStop = False
        Me.picFormatador_000.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "O"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
        SuButtonBarButton1.Text = "Formata"
        SuButtonBarButton2.AccessKey = "D"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Propriedades"
        SuButtonBarButton3.AccessKey = "P"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Copia"
        SuButtonBarButton4.AccessKey = "E"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Enabled = False
        SuButtonBarButton4.Text = "Exclui"
        SuButtonBarButton5.AccessKey = "L"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Default = True
        SuButtonBarButton5.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(609, 39)
        Me.sbbButtonBar.TabIndex = 75
        '
        'lblMeCaption
        '
        Me.lblMeCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMeCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeCaption.Location = New System.Drawing.Point(8, 420)
        Me.lblMeCaption.Name = "lblMeCaption"
        Me.lblMeCaption.Size = New System.Drawing.Size(117, 13)
        Me.lblMeCaption.TabIndex = 74
        '
        'frmFormatacaoDocumento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(609, 374)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picConteinerBarraOpen)
        Me.Controls.Add(Me.panPropriedades)
        Me.Controls.Add(Me.panCopiar)
        Me.Controls.Add(Me.panFormatacao)
        Me.Controls.Add(Me.lstChaves)
        Me.Controls.Add(Me.tabFormatacao)
        Me.Controls.Add(Me.panFormatador)
        Me.Controls.Add(Me.lblMeCaption)
        Me.HelpContextID = 990130000
        Me.KeyPreview = True
        Me.LinkMode = CType(1, Short)
        Me.LinkTopic = "Controle"
        Me.Location = New System.Drawing.Point(166, 154)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmFormatacaoDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Formatação de Documentos"
        CType(Me.imlDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picConteinerBarraOpen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConteinerBarraOpen.ResumeLayout(False)
        CType(Me.picBotoesOpenOffice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBotoesOpenOffice.ResumeLayout(False)
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panPropriedades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPropriedades.ResumeLayout(False)
        Me.Frame3D7.ResumeLayout(False)
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        CType(Me.picFormatadorP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D6.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.panCopiar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopiar.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.msknmArquivoFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmDocumentoPara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.panFormatacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFormatacao.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        Me.fraAviso.ResumeLayout(False)
        Me.fraAviso.PerformLayout()
        CType(Me.imgAdvertencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOperacao.ResumeLayout(False)
        Me.fraOperacao.PerformLayout()
        CType(Me.panProgresso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDocumento.ResumeLayout(False)
        CType(Me.tabFormatacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFormatacao.ResumeLayout(False)
        Me.tabFormatacao_TabPage0.ResumeLayout(False)
        Me.tabFormatacao_TabPage1.ResumeLayout(False)
        CType(Me.lvwDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFormatacao_TabPage2.ResumeLayout(False)
        CType(Me.panFormatador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFormatador.ResumeLayout(False)
        Me.panFormatador.PerformLayout()
        CType(Me.picFormatador_002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFormatador_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFormatador_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
