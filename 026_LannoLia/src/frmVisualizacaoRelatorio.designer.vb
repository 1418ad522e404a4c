Partial Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique utilizando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVisualizacaoRelatorio))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton8 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton10 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton13 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton14 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton15 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.picMedida = New PrilaLio.SUPictureBox()
        Me.txtNomeArquivo = New PrilaLio.SUTextBox()
        Me.panCancelaPesquisa = New PrilaLio.SUPictureBox()
        Me.cmdCancelaPesquisa = New PrilaLio.SUCommandButton()
        Me.lblPesquisando = New PrilaLio.SULabel()
        Me.panConfiguraImpressao = New PrilaLio.SUPictureBox()
        Me.Frame4 = New PrilaLio.SUFrame()
        Me.optRetrato = New PrilaLio.SUOptionButton()
        Me.optPaisagem = New PrilaLio.SUOptionButton()
        Me.cmdImprime = New PrilaLio.SUCommandButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.cboImpressora = New PrilaLio.SUComboBox()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.mskPaginaInicial = New PrilaLio.BravoVex()
        Me.mskPaginaFinal = New PrilaLio.BravoVex()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.mskNrCopias = New PrilaLio.BravoVex()
        Me.panExporta = New PrilaLio.SUPictureBox()
        Me.fraConfiguracoesPagina = New PrilaLio.SUFrame()
        Me.mskIntervaloPaginas = New PrilaLio.BravoVex()
        Me.optPaginas = New PrilaLio.SUOptionButton()
        Me.optTodas = New PrilaLio.SUOptionButton()
        Me.lblDescricao = New PrilaLio.SULabel()
        Me.cmdGera = New PrilaLio.SUCommandButton()
        Me.fraOpcoes = New PrilaLio.SUFrame()
        Me.chkExportarLinhasBranco = New PrilaLio.SUCheckBox()
        Me.chkExportarCabecalhoRodape = New PrilaLio.SUCheckBox()
        Me.cmdCancelaExportacao = New PrilaLio.SUCommandButton()
        Me.Label1 = New PrilaLio.SULabel()
        Me.lblNomeArquivo = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.dlgPesquisa = New PrilaLio.SUCommonDialog()
        Me.picPai = New PrilaLio.SUPictureBox()
        Me.picCantoInfDireito = New PrilaLio.SUPictureBox()
        Me.picCentimetroHorizontal = New PrilaLio.SUPictureBox()
        Me.picCantoInfEsquerdo = New PrilaLio.SUPictureBox()
        Me.picFilho1 = New PrilaLio.SUPictureBox()
        Me.picVertical = New PrilaLio.SUPictureBox()
        Me.picSombra = New PrilaLio.SUPictureBox()
        Me.picPosicao = New PrilaLio.SUPictureBox()
        Me.linEsq1 = New PrilaLio.SULine()
        Me.linTop1 = New PrilaLio.SULine()
        Me.linBaixo1 = New PrilaLio.SULine()
        Me.linDir1 = New PrilaLio.SULine()
        Me.linBaixo2 = New PrilaLio.SULine()
        Me.linDir2 = New PrilaLio.SULine()
        Me.cmdMove_000 = New PrilaLio.SUFocuslessButton()
        Me.cmdMove_001 = New PrilaLio.SUFocuslessButton()
        Me.linLateral_000 = New PrilaLio.SULine()
        Me.linLateral_001 = New PrilaLio.SULine()
        Me.hsbHorizontal = New PrilaLio.SUHScrollBar()
        Me.txtTexto = New PrilaLio.SUTextBox()
        Me.fraCantoInfDir = New PrilaLio.SUFrameNoBorder()
        Me.fraPagina = New PrilaLio.SUFrameNoBorder()
        Me.cmdProxima = New PrilaLio.SUCommandButton()
        Me.cmdInicial = New PrilaLio.SUCommandButton()
        Me.cmdAnterior = New PrilaLio.SUCommandButton()
        Me.cmdFinal = New PrilaLio.SUCommandButton()
        Me.mskPaginaAtual = New PrilaLio.BravoVex()
        Me.picTexto = New PrilaLio.SUPictureBox()
        Me.timRelogio = New PrilaLio.SUTimer(Me.components)
        Me.shpSombraInferior = New PrilaLio.SUShape()
        Me.shpSombraLateral = New PrilaLio.SUShape()
        Me.fraRodape = New PrilaLio.SUFrameNoBorder()
        Me.fraStatus = New PrilaLio.SUFrame()
        Me.lblStatus = New PrilaLio.SULabel()
        Me.picColunas = New PrilaLio.SUPictureBox()
        Me.picCantoSupDireito = New PrilaLio.SUPictureBox()
        Me.picCantoSupEsquerdo = New PrilaLio.SUPictureBox()
        Me.picCentimetroVertical = New PrilaLio.SUPictureBox()
        Me.picLinhas = New PrilaLio.SUPictureBox()
        Me.panImprimindo = New PrilaLio.SUPictureBox()
        Me.cmdCancelaImpressao = New PrilaLio.SUCommandButton()
        Me.lblProgresso = New PrilaLio.SULabel()
        Me.lblAcao = New PrilaLio.SULabel()
        Me.lblNomeImpressora = New PrilaLio.SULabel()
        Me.lblServico = New PrilaLio.SULabel()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuVisualizacaoRelatorio = New PrilaLio.SUMenu()
        Me.mnuMenu = New PrilaLio.SUMenu()
        Me.mnuLocalizar = New PrilaLio.SUMenu()
        Me.mnuPrimeiraOcorrência = New PrilaLio.SUMenu()
        Me.mnuProximaOcorrencia = New PrilaLio.SUMenu()
        Me.mnuAnterior = New PrilaLio.SUMenu()
        Me.mnuLinha = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrimeiraPagina = New PrilaLio.SUMenu()
        Me.mnupaginaseguinte = New PrilaLio.SUMenu()
        Me.mnupaginaanterior = New PrilaLio.SUMenu()
        Me.mnuUltimaPagina = New PrilaLio.SUMenu()
        Me.mnuLinha2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExibirLarguraPapel = New PrilaLio.SUMenu()
        CType(Me.picMedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panCancelaPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCancelaPesquisa.SuspendLayout()
        CType(Me.panConfiguraImpressao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConfiguraImpressao.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.mskPaginaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPaginaFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panExporta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panExporta.SuspendLayout()
        Me.fraConfiguracoesPagina.SuspendLayout()
        CType(Me.mskIntervaloPaginas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOpcoes.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.picPai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPai.SuspendLayout()
        CType(Me.picCantoInfDireito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCentimetroHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCantoInfEsquerdo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFilho1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picFilho1.SuspendLayout()
        CType(Me.picVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picVertical.SuspendLayout()
        CType(Me.picSombra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPosicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPosicao.SuspendLayout()
        CType(Me.linEsq1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linTop1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linBaixo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linDir1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linBaixo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linDir2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linLateral_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.linLateral_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPagina.SuspendLayout()
        CType(Me.mskPaginaAtual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTexto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTexto.SuspendLayout()
        CType(Me.shpSombraInferior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpSombraLateral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraRodape.SuspendLayout()
        Me.fraStatus.SuspendLayout()
        CType(Me.picColunas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCantoSupDireito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCantoSupEsquerdo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCentimetroVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLinhas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panImprimindo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panImprimindo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picMedida
        '
        Me.picMedida.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picMedida.BackColor = System.Drawing.SystemColors.Control
        Me.picMedida.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picMedida.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.picMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMedida.Location = New System.Drawing.Point(576, 558)
        Me.picMedida.Name = "picMedida"
        Me.picMedida.Size = New System.Drawing.Size(16, 19)
        Me.picMedida.TabIndex = 60
        Me.picMedida.Visible = False
        '
        'txtNomeArquivo
        '
        Me.txtNomeArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeArquivo.Location = New System.Drawing.Point(416, 552)
        Me.txtNomeArquivo.Name = "txtNomeArquivo"
        Me.txtNomeArquivo.Size = New System.Drawing.Size(81, 33)
        Me.txtNomeArquivo.TabIndex = 43
        Me.txtNomeArquivo.Visible = False
        '
        'panCancelaPesquisa
        '
        Me.panCancelaPesquisa.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panCancelaPesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.panCancelaPesquisa.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panCancelaPesquisa.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.panCancelaPesquisa.Controls.Add(Me.cmdCancelaPesquisa)
        Me.panCancelaPesquisa.Controls.Add(Me.lblPesquisando)
        Me.panCancelaPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCancelaPesquisa.Location = New System.Drawing.Point(432, 440)
        Me.panCancelaPesquisa.Name = "panCancelaPesquisa"
        Me.panCancelaPesquisa.Size = New System.Drawing.Size(121, 76)
        Me.panCancelaPesquisa.TabIndex = 31
        Me.panCancelaPesquisa.Visible = False
        '
        'cmdCancelaPesquisa
        '
        Me.cmdCancelaPesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaPesquisa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaPesquisa.Location = New System.Drawing.Point(20, 40)
        Me.cmdCancelaPesquisa.Name = "cmdCancelaPesquisa"
        Me.cmdCancelaPesquisa.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancelaPesquisa.TabIndex = 32
        Me.cmdCancelaPesquisa.TabStop = False
        Me.cmdCancelaPesquisa.Text = "&Cancela"
        '
        'lblPesquisando
        '
        Me.lblPesquisando.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblPesquisando.AutoSize = False
        Me.lblPesquisando.BackColor = System.Drawing.SystemColors.Control
        Me.lblPesquisando.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPesquisando.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPesquisando.Location = New System.Drawing.Point(8, 16)
        Me.lblPesquisando.Name = "lblPesquisando"
        Me.lblPesquisando.Size = New System.Drawing.Size(105, 17)
        Me.lblPesquisando.TabIndex = 33
        Me.lblPesquisando.Text = "Pesquisando..."
        '
        'panConfiguraImpressao
        '
        Me.panConfiguraImpressao.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panConfiguraImpressao.BackColor = System.Drawing.SystemColors.Control
        Me.panConfiguraImpressao.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panConfiguraImpressao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.panConfiguraImpressao.Controls.Add(Me.Frame4)
        Me.panConfiguraImpressao.Controls.Add(Me.cmdImprime)
        Me.panConfiguraImpressao.Controls.Add(Me.cmdCancela)
        Me.panConfiguraImpressao.Controls.Add(Me.Frame1)
        Me.panConfiguraImpressao.Controls.Add(Me.Frame2)
        Me.panConfiguraImpressao.Controls.Add(Me.Frame3)
        Me.panConfiguraImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panConfiguraImpressao.Location = New System.Drawing.Point(464, 64)
        Me.panConfiguraImpressao.Name = "panConfiguraImpressao"
        Me.panConfiguraImpressao.Size = New System.Drawing.Size(273, 239)
        Me.panConfiguraImpressao.TabIndex = 34
        Me.panConfiguraImpressao.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.optRetrato)
        Me.Frame4.Controls.Add(Me.optPaisagem)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 150)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(249, 43)
        Me.Frame4.TabIndex = 61
        Me.Frame4.Text = "Orientação"
        '
        'optRetrato
        '
        Me.optRetrato.BackColor = System.Drawing.SystemColors.Control
        Me.optRetrato.Caption = "Retrato"
        Me.optRetrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRetrato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRetrato.Location = New System.Drawing.Point(144, 16)
        Me.optRetrato.Name = "optRetrato"
        Me.optRetrato.Size = New System.Drawing.Size(73, 17)
        Me.optRetrato.TabIndex = 63
        Me.optRetrato.TabStop = True
        Me.optRetrato.Value = True
        '
        'optPaisagem
        '
        Me.optPaisagem.BackColor = System.Drawing.SystemColors.Control
        Me.optPaisagem.Caption = "Paisagem"
        Me.optPaisagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPaisagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaisagem.Location = New System.Drawing.Point(24, 16)
        Me.optPaisagem.Name = "optPaisagem"
        Me.optPaisagem.Size = New System.Drawing.Size(77, 17)
        Me.optPaisagem.TabIndex = 62
        Me.optPaisagem.TabStop = True
        '
        'cmdImprime
        '
        Me.cmdImprime.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImprime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImprime.Location = New System.Drawing.Point(12, 202)
        Me.cmdImprime.Name = "cmdImprime"
        Me.cmdImprime.Size = New System.Drawing.Size(81, 23)
        Me.cmdImprime.TabIndex = 42
        Me.cmdImprime.TabStop = False
        Me.cmdImprime.Text = "&Imprime"
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(180, 202)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancela.TabIndex = 41
        Me.cmdCancela.TabStop = False
        Me.cmdCancela.Text = "&Cancela"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cboImpressora)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 10)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(249, 49)
        Me.Frame1.TabIndex = 39
        Me.Frame1.Text = "Impressora"
        '
        'cboImpressora
        '
        Me.cboImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImpressora.HelpContextID = 990230002
        Me.cboImpressora.Location = New System.Drawing.Point(8, 20)
        Me.cboImpressora.Name = "cboImpressora"
        Me.cboImpressora.Size = New System.Drawing.Size(233, 21)
        Me.cboImpressora.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cboImpressora.TabIndex = 40
        Me.cboImpressora.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.mskPaginaInicial)
        Me.Frame2.Controls.Add(Me.mskPaginaFinal)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 64)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(249, 49)
        Me.Frame2.TabIndex = 36
        Me.Frame2.Text = "Página"
        '
        'mskPaginaInicial
        '
        Me.mskPaginaInicial.Caption = "Inicial:"
        Me.mskPaginaInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPaginaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPaginaInicial.HelpContextID = 990060001
        Me.mskPaginaInicial.Location = New System.Drawing.Point(16, 19)
        Me.mskPaginaInicial.Mask = "#######"
        Me.mskPaginaInicial.Name = "mskPaginaInicial"
        Me.mskPaginaInicial.Size = New System.Drawing.Size(97, 20)
        Me.mskPaginaInicial.TabIndex = 37
        Me.mskPaginaInicial.TabStop = False
        Me.mskPaginaInicial.Text = ""
        '
        'mskPaginaFinal
        '
        Me.mskPaginaFinal.Caption = "Final:"
        Me.mskPaginaFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPaginaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPaginaFinal.HelpContextID = 990060002
        Me.mskPaginaFinal.Location = New System.Drawing.Point(132, 19)
        Me.mskPaginaFinal.Mask = "#######"
        Me.mskPaginaFinal.Name = "mskPaginaFinal"
        Me.mskPaginaFinal.Size = New System.Drawing.Size(93, 20)
        Me.mskPaginaFinal.TabIndex = 38
        Me.mskPaginaFinal.TabStop = False
        Me.mskPaginaFinal.Text = ""
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.mskNrCopias)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 112)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(249, 36)
        Me.Frame3.TabIndex = 34
        '
        'mskNrCopias
        '
        Me.mskNrCopias.Caption = "Nº de cópias:"
        Me.mskNrCopias.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrCopias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCopias.HelpContextID = 990230005
        Me.mskNrCopias.Location = New System.Drawing.Point(36, 11)
        Me.mskNrCopias.Mask = "####"
        Me.mskNrCopias.Name = "mskNrCopias"
        Me.mskNrCopias.Size = New System.Drawing.Size(106, 20)
        Me.mskNrCopias.TabIndex = 35
        Me.mskNrCopias.TabStop = False
        Me.mskNrCopias.Text = ""
        '
        'panExporta
        '
        Me.panExporta.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panExporta.BackColor = System.Drawing.SystemColors.Control
        Me.panExporta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panExporta.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.panExporta.Controls.Add(Me.fraConfiguracoesPagina)
        Me.panExporta.Controls.Add(Me.cmdGera)
        Me.panExporta.Controls.Add(Me.fraOpcoes)
        Me.panExporta.Controls.Add(Me.cmdCancelaExportacao)
        Me.panExporta.Controls.Add(Me.Label1)
        Me.panExporta.Controls.Add(Me.lblNomeArquivo)
        Me.panExporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panExporta.Location = New System.Drawing.Point(9, 384)
        Me.panExporta.Name = "panExporta"
        Me.panExporta.Size = New System.Drawing.Size(386, 217)
        Me.panExporta.TabIndex = 24
        Me.panExporta.Visible = False
        '
        'fraConfiguracoesPagina
        '
        Me.fraConfiguracoesPagina.BackColor = System.Drawing.SystemColors.Control
        Me.fraConfiguracoesPagina.Controls.Add(Me.mskIntervaloPaginas)
        Me.fraConfiguracoesPagina.Controls.Add(Me.optPaginas)
        Me.fraConfiguracoesPagina.Controls.Add(Me.optTodas)
        Me.fraConfiguracoesPagina.Controls.Add(Me.lblDescricao)
        Me.fraConfiguracoesPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConfiguracoesPagina.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConfiguracoesPagina.Location = New System.Drawing.Point(12, 112)
        Me.fraConfiguracoesPagina.Name = "fraConfiguracoesPagina"
        Me.fraConfiguracoesPagina.Size = New System.Drawing.Size(362, 63)
        Me.fraConfiguracoesPagina.TabIndex = 55
        Me.fraConfiguracoesPagina.Text = "Intervalo de Páginas"
        '
        'mskIntervaloPaginas
        '
        Me.mskIntervaloPaginas.ConsiderNullAsZero = False
        Me.mskIntervaloPaginas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskIntervaloPaginas.Location = New System.Drawing.Point(80, 35)
        Me.mskIntervaloPaginas.MaxLength = 255
        Me.mskIntervaloPaginas.Name = "mskIntervaloPaginas"
        Me.mskIntervaloPaginas.RejectedCharacters = "abcdefghijlmnopqrstuvxzwyk_/+<>!@#$%¨&*()=|~[]{}^´`:.?'"", "
        Me.mskIntervaloPaginas.Size = New System.Drawing.Size(153, 19)
        Me.mskIntervaloPaginas.TabIndex = 58
        Me.mskIntervaloPaginas.Text = ""
        '
        'optPaginas
        '
        Me.optPaginas.BackColor = System.Drawing.SystemColors.Control
        Me.optPaginas.Caption = "Páginas:"
        Me.optPaginas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPaginas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaginas.Location = New System.Drawing.Point(8, 36)
        Me.optPaginas.Name = "optPaginas"
        Me.optPaginas.Size = New System.Drawing.Size(69, 17)
        Me.optPaginas.TabIndex = 57
        Me.optPaginas.TabStop = True
        '
        'optTodas
        '
        Me.optTodas.BackColor = System.Drawing.SystemColors.Control
        Me.optTodas.Caption = "Todas"
        Me.optTodas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTodas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTodas.Location = New System.Drawing.Point(8, 16)
        Me.optTodas.Name = "optTodas"
        Me.optTodas.Size = New System.Drawing.Size(69, 17)
        Me.optTodas.TabIndex = 56
        Me.optTodas.TabStop = True
        '
        'lblDescricao
        '
        Me.lblDescricao.AutoSize = False
        Me.lblDescricao.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescricao.Location = New System.Drawing.Point(239, 37)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(113, 17)
        Me.lblDescricao.TabIndex = 59
        Me.lblDescricao.Text = "Exemplo: 1-2;6;8-9;3"
        '
        'cmdGera
        '
        Me.cmdGera.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGera.Location = New System.Drawing.Point(204, 182)
        Me.cmdGera.Name = "cmdGera"
        Me.cmdGera.Size = New System.Drawing.Size(81, 23)
        Me.cmdGera.TabIndex = 27
        Me.cmdGera.TabStop = False
        Me.cmdGera.Text = "&Gerar arquivo"
        '
        'fraOpcoes
        '
        Me.fraOpcoes.BackColor = System.Drawing.SystemColors.Control
        Me.fraOpcoes.Controls.Add(Me.chkExportarLinhasBranco)
        Me.fraOpcoes.Controls.Add(Me.chkExportarCabecalhoRodape)
        Me.fraOpcoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOpcoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOpcoes.Location = New System.Drawing.Point(13, 56)
        Me.fraOpcoes.Name = "fraOpcoes"
        Me.fraOpcoes.Size = New System.Drawing.Size(361, 49)
        Me.fraOpcoes.TabIndex = 24
        Me.fraOpcoes.Text = "Opções de exportação"
        '
        'chkExportarLinhasBranco
        '
        Me.chkExportarLinhasBranco.BackColor = System.Drawing.SystemColors.Control
        Me.chkExportarLinhasBranco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExportarLinhasBranco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportarLinhasBranco.HelpContextID = 990230003
        Me.chkExportarLinhasBranco.Location = New System.Drawing.Point(8, 20)
        Me.chkExportarLinhasBranco.Name = "chkExportarLinhasBranco"
        Me.chkExportarLinhasBranco.Size = New System.Drawing.Size(157, 17)
        Me.chkExportarLinhasBranco.TabIndex = 26
        Me.chkExportarLinhasBranco.TabStop = False
        Me.chkExportarLinhasBranco.Text = "Exportar linhas em &branco"
        Me.chkExportarLinhasBranco.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'chkExportarCabecalhoRodape
        '
        Me.chkExportarCabecalhoRodape.BackColor = System.Drawing.SystemColors.Control
        Me.chkExportarCabecalhoRodape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExportarCabecalhoRodape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportarCabecalhoRodape.HelpContextID = 990230004
        Me.chkExportarCabecalhoRodape.Location = New System.Drawing.Point(172, 20)
        Me.chkExportarCabecalhoRodape.Name = "chkExportarCabecalhoRodape"
        Me.chkExportarCabecalhoRodape.Size = New System.Drawing.Size(181, 17)
        Me.chkExportarCabecalhoRodape.TabIndex = 25
        Me.chkExportarCabecalhoRodape.TabStop = False
        Me.chkExportarCabecalhoRodape.Text = "Exportar &cabeçalhos e rodapés"
        Me.chkExportarCabecalhoRodape.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'cmdCancelaExportacao
        '
        Me.cmdCancelaExportacao.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaExportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaExportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaExportacao.Location = New System.Drawing.Point(293, 182)
        Me.cmdCancelaExportacao.Name = "cmdCancelaExportacao"
        Me.cmdCancelaExportacao.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancelaExportacao.TabIndex = 23
        Me.cmdCancelaExportacao.TabStop = False
        Me.cmdCancelaExportacao.Text = "&Cancela"
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 17)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Exportar o relatório para o arquivo:"
        '
        'lblNomeArquivo
        '
        Me.lblNomeArquivo.AutoSize = False
        Me.lblNomeArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeArquivo.Location = New System.Drawing.Point(24, 32)
        Me.lblNomeArquivo.Name = "lblNomeArquivo"
        Me.lblNomeArquivo.Size = New System.Drawing.Size(353, 17)
        Me.lblNomeArquivo.TabIndex = 28
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        SUButtonBarButton1.AccessKey = "A"
        SUButtonBarButton1.CausesValidation = False
        SUButtonBarButton1.Default = False
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Abre"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "I"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Imprime"
        SUButtonBarButton3.Visible = True
        SUButtonBarButton4.AccessKey = "Z"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = False
        SUButtonBarButton4.Enabled = False
        SUButtonBarButton4.Name = "sbbButtonBar_B04"
        SUButtonBarButton4.Picture = CType(resources.GetObject("sbbButtonBar_B04.Picture"), System.Drawing.Image)
        SUButtonBarButton4.SeparatorAfter = False
        SUButtonBarButton4.Tag = ""
        SUButtonBarButton4.Text = "Localiza"
        SUButtonBarButton4.Visible = True
        SUButtonBarButton5.AccessKey = "P"
        SUButtonBarButton5.CausesValidation = False
        SUButtonBarButton5.Default = False
        SUButtonBarButton5.Enabled = False
        SUButtonBarButton5.Name = "sbbButtonBar_B05"
        SUButtonBarButton5.Picture = CType(resources.GetObject("sbbButtonBar_B05.Picture"), System.Drawing.Image)
        SUButtonBarButton5.SeparatorAfter = False
        SUButtonBarButton5.Tag = ""
        SUButtonBarButton5.Text = "Localiza próxima"
        SUButtonBarButton5.Visible = True
        SUButtonBarButton6.AccessKey = "T"
        SUButtonBarButton6.CausesValidation = False
        SUButtonBarButton6.Default = False
        SUButtonBarButton6.Enabled = False
        SUButtonBarButton6.Name = "sbbButtonBar_B06"
        SUButtonBarButton6.Picture = CType(resources.GetObject("sbbButtonBar_B06.Picture"), System.Drawing.Image)
        SUButtonBarButton6.SeparatorAfter = False
        SUButtonBarButton6.Tag = ""
        SUButtonBarButton6.Text = "Exporta para Texto"
        SUButtonBarButton6.Visible = True
        SUButtonBarButton7.AccessKey = "H"
        SUButtonBarButton7.CausesValidation = False
        SUButtonBarButton7.Default = False
        SUButtonBarButton7.Enabled = False
        SUButtonBarButton7.Name = "sbbButtonBar_B07"
        SUButtonBarButton7.Picture = CType(resources.GetObject("sbbButtonBar_B07.Picture"), System.Drawing.Image)
        SUButtonBarButton7.SeparatorAfter = False
        SUButtonBarButton7.Tag = ""
        SUButtonBarButton7.Text = "Exporta para HTML"
        SUButtonBarButton7.Visible = True
        SUButtonBarButton8.AccessKey = "S"
        SUButtonBarButton8.CausesValidation = False
        SUButtonBarButton8.Default = False
        SUButtonBarButton8.Enabled = False
        SUButtonBarButton8.Name = "sbbButtonBar_B08"
        SUButtonBarButton8.Picture = CType(resources.GetObject("sbbButtonBar_B08.Picture"), System.Drawing.Image)
        SUButtonBarButton8.SeparatorAfter = False
        SUButtonBarButton8.Tag = ""
        SUButtonBarButton8.Text = "Exporta para LibreOffice"
        SUButtonBarButton8.Visible = True
        SUButtonBarButton9.AccessKey = "W"
        SUButtonBarButton9.CausesValidation = False
        SUButtonBarButton9.Default = False
        SUButtonBarButton9.Enabled = False
        SUButtonBarButton9.Name = "sbbButtonBar_B09"
        SUButtonBarButton9.Picture = CType(resources.GetObject("sbbButtonBar_B09.Picture"), System.Drawing.Image)
        SUButtonBarButton9.SeparatorAfter = False
        SUButtonBarButton9.Tag = ""
        SUButtonBarButton9.Text = "Exporta para Microsoft Word"
        SUButtonBarButton9.Visible = True
        SUButtonBarButton10.AccessKey = "J"
        SUButtonBarButton10.CausesValidation = False
        SUButtonBarButton10.Default = False
        SUButtonBarButton10.Enabled = False
        SUButtonBarButton10.Name = "sbbButtonBar_B10"
        SUButtonBarButton10.Picture = CType(resources.GetObject("sbbButtonBar_B10.Picture"), System.Drawing.Image)
        SUButtonBarButton10.SeparatorAfter = False
        SUButtonBarButton10.Tag = ""
        SUButtonBarButton10.Text = "Exporta para PDF"
        SUButtonBarButton10.Visible = True
        SUButtonBarButton11.AccessKey = "U"
        SUButtonBarButton11.CausesValidation = False
        SUButtonBarButton11.Default = False
        SUButtonBarButton11.Enabled = False
        SUButtonBarButton11.Name = "sbbButtonBar_B11"
        SUButtonBarButton11.Picture = CType(resources.GetObject("sbbButtonBar_B11.Picture"), System.Drawing.Image)
        SUButtonBarButton11.SeparatorAfter = False
        SUButtonBarButton11.Tag = ""
        SUButtonBarButton11.Text = "Aumenta zoom"
        SUButtonBarButton11.Visible = True
        SUButtonBarButton12.AccessKey = "D"
        SUButtonBarButton12.CausesValidation = False
        SUButtonBarButton12.Default = False
        SUButtonBarButton12.Enabled = False
        SUButtonBarButton12.Name = "sbbButtonBar_B12"
        SUButtonBarButton12.Picture = CType(resources.GetObject("sbbButtonBar_B12.Picture"), System.Drawing.Image)
        SUButtonBarButton12.SeparatorAfter = False
        SUButtonBarButton12.Tag = ""
        SUButtonBarButton12.Text = "Diminui zoom"
        SUButtonBarButton12.Visible = True
        SUButtonBarButton13.AccessKey = "R"
        SUButtonBarButton13.CausesValidation = False
        SUButtonBarButton13.Default = False
        SUButtonBarButton13.Enabled = False
        SUButtonBarButton13.Name = "sbbButtonBar_B13"
        SUButtonBarButton13.Picture = CType(resources.GetObject("sbbButtonBar_B13.Picture"), System.Drawing.Image)
        SUButtonBarButton13.SeparatorAfter = False
        SUButtonBarButton13.Tag = ""
        SUButtonBarButton13.Text = "Largura da página"
        SUButtonBarButton13.Visible = True
        SUButtonBarButton14.AccessKey = "G"
        SUButtonBarButton14.CausesValidation = False
        SUButtonBarButton14.Default = False
        SUButtonBarButton14.Enabled = False
        SUButtonBarButton14.Name = "sbbButtonBar_B14"
        SUButtonBarButton14.Picture = CType(resources.GetObject("sbbButtonBar_B14.Picture"), System.Drawing.Image)
        SUButtonBarButton14.SeparatorAfter = False
        SUButtonBarButton14.Tag = ""
        SUButtonBarButton14.Text = "Muda para modo gráfico"
        SUButtonBarButton14.Visible = True
        SUButtonBarButton15.AccessKey = "X"
        SUButtonBarButton15.CausesValidation = False
        SUButtonBarButton15.Default = False
        SUButtonBarButton15.Enabled = False
        SUButtonBarButton15.Name = "sbbButtonBar_B15"
        SUButtonBarButton15.Picture = CType(resources.GetObject("sbbButtonBar_B15.Picture"), System.Drawing.Image)
        SUButtonBarButton15.SeparatorAfter = False
        SUButtonBarButton15.Tag = ""
        SUButtonBarButton15.Text = "Muda para modo texto"
        SUButtonBarButton15.Visible = True
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton13)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton14)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton15)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(694, 39)
        Me.sbbButtonBar.TabIndex = 51
        '
        'dlgPesquisa
        '
        Me.dlgPesquisa.Name = "dlgPesquisa"
        Me.dlgPesquisa.Name6 = "dlgPesquisa"
        Me.dlgPesquisa.ParentForm = Me
        '
        'picPai
        '
        Me.picPai.AutoRedraw = True
        Me.picPai.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picPai.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picPai.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picPai.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picPai.Controls.Add(Me.picCantoInfDireito)
        Me.picPai.Controls.Add(Me.picCentimetroHorizontal)
        Me.picPai.Controls.Add(Me.picCantoInfEsquerdo)
        Me.picPai.Controls.Add(Me.picFilho1)
        Me.picPai.Controls.Add(Me.fraRodape)
        Me.picPai.Controls.Add(Me.picColunas)
        Me.picPai.Controls.Add(Me.picCantoSupDireito)
        Me.picPai.Controls.Add(Me.picCantoSupEsquerdo)
        Me.picPai.Controls.Add(Me.picCentimetroVertical)
        Me.picPai.Controls.Add(Me.picLinhas)
        Me.picPai.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPai.Location = New System.Drawing.Point(8, 56)
        Me.picPai.Name = "picPai"
        Me.picPai.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picPai.Size = New System.Drawing.Size(457, 313)
        Me.picPai.TabIndex = 18
        Me.picPai.TabStop = False
        '
        'picCantoInfDireito
        '
        Me.picCantoInfDireito.AutoRedraw = True
        Me.picCantoInfDireito.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCantoInfDireito.BackColor = System.Drawing.SystemColors.Control
        Me.picCantoInfDireito.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCantoInfDireito.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCantoInfDireito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCantoInfDireito.Location = New System.Drawing.Point(392, 280)
        Me.picCantoInfDireito.Name = "picCantoInfDireito"
        Me.picCantoInfDireito.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCantoInfDireito.Size = New System.Drawing.Size(33, 25)
        Me.picCantoInfDireito.TabIndex = 10
        Me.picCantoInfDireito.TabStop = False
        Me.picCantoInfDireito.Visible = False
        '
        'picCentimetroHorizontal
        '
        Me.picCentimetroHorizontal.AutoRedraw = True
        Me.picCentimetroHorizontal.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCentimetroHorizontal.BackColor = System.Drawing.SystemColors.Control
        Me.picCentimetroHorizontal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCentimetroHorizontal.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCentimetroHorizontal.Enabled = False
        Me.picCentimetroHorizontal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCentimetroHorizontal.Location = New System.Drawing.Point(32, 0)
        Me.picCentimetroHorizontal.Name = "picCentimetroHorizontal"
        Me.picCentimetroHorizontal.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCentimetroHorizontal.Size = New System.Drawing.Size(40, 17)
        Me.picCentimetroHorizontal.TabIndex = 7
        Me.picCentimetroHorizontal.TabStop = False
        '
        'picCantoInfEsquerdo
        '
        Me.picCantoInfEsquerdo.AutoRedraw = True
        Me.picCantoInfEsquerdo.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCantoInfEsquerdo.BackColor = System.Drawing.SystemColors.Control
        Me.picCantoInfEsquerdo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCantoInfEsquerdo.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCantoInfEsquerdo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCantoInfEsquerdo.Location = New System.Drawing.Point(0, 280)
        Me.picCantoInfEsquerdo.Name = "picCantoInfEsquerdo"
        Me.picCantoInfEsquerdo.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCantoInfEsquerdo.Size = New System.Drawing.Size(33, 25)
        Me.picCantoInfEsquerdo.TabIndex = 9
        Me.picCantoInfEsquerdo.TabStop = False
        Me.picCantoInfEsquerdo.Visible = False
        '
        'picFilho1
        '
        Me.picFilho1.AutoRedraw = True
        Me.picFilho1.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picFilho1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picFilho1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFilho1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.picFilho1.Controls.Add(Me.picVertical)
        Me.picFilho1.Controls.Add(Me.hsbHorizontal)
        Me.picFilho1.Controls.Add(Me.txtTexto)
        Me.picFilho1.Controls.Add(Me.fraCantoInfDir)
        Me.picFilho1.Controls.Add(Me.fraPagina)
        Me.picFilho1.Controls.Add(Me.picTexto)
        Me.picFilho1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFilho1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picFilho1.Location = New System.Drawing.Point(48, 32)
        Me.picFilho1.Name = "picFilho1"
        Me.picFilho1.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picFilho1.Size = New System.Drawing.Size(393, 249)
        Me.picFilho1.TabIndex = 16
        Me.picFilho1.TabStop = False
        '
        'picVertical
        '
        Me.picVertical.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picVertical.BackColor = System.Drawing.SystemColors.Window
        Me.picVertical.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picVertical.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picVertical.Controls.Add(Me.picSombra)
        Me.picVertical.Controls.Add(Me.picPosicao)
        Me.picVertical.Controls.Add(Me.cmdMove_000)
        Me.picVertical.Controls.Add(Me.cmdMove_001)
        Me.picVertical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picVertical.Location = New System.Drawing.Point(352, 0)
        Me.picVertical.Name = "picVertical"
        Me.picVertical.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picVertical.Size = New System.Drawing.Size(19, 201)
        Me.picVertical.TabIndex = 52
        '
        'picSombra
        '
        Me.picSombra.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picSombra.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.picSombra.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picSombra.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picSombra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSombra.Location = New System.Drawing.Point(0, 156)
        Me.picSombra.Name = "picSombra"
        Me.picSombra.Size = New System.Drawing.Size(19, 10)
        Me.picSombra.TabIndex = 54
        Me.picSombra.Visible = False
        '
        'picPosicao
        '
        Me.picPosicao.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picPosicao.BackColor = System.Drawing.SystemColors.Control
        Me.picPosicao.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picPosicao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picPosicao.Controls.Add(Me.linEsq1)
        Me.picPosicao.Controls.Add(Me.linTop1)
        Me.picPosicao.Controls.Add(Me.linBaixo1)
        Me.picPosicao.Controls.Add(Me.linDir1)
        Me.picPosicao.Controls.Add(Me.linBaixo2)
        Me.picPosicao.Controls.Add(Me.linDir2)
        Me.picPosicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPosicao.Location = New System.Drawing.Point(0, 18)
        Me.picPosicao.Name = "picPosicao"
        Me.picPosicao.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picPosicao.Size = New System.Drawing.Size(19, 16)
        Me.picPosicao.TabIndex = 53
        '
        'linEsq1
        '
        Me.linEsq1.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.linEsq1.Container = Me.picPosicao
        Me.linEsq1.Name = "linEsq1"
        Me.linEsq1.Name6 = "linEsq1"
        Me.linEsq1.ParentForm = Me
        Me.linEsq1.X1 = 0!
        Me.linEsq1.X2 = 0!
        Me.linEsq1.Y1 = 0.079!
        Me.linEsq1.Y2 = 0.318!
        '
        'linTop1
        '
        Me.linTop1.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.linTop1.Container = Me.picPosicao
        Me.linTop1.Name = "linTop1"
        Me.linTop1.Name6 = "linTop1"
        Me.linTop1.ParentForm = Me
        Me.linTop1.X1 = 0.079!
        Me.linTop1.X2 = 0.318!
        Me.linTop1.Y1 = 0!
        Me.linTop1.Y2 = 0!
        '
        'linBaixo1
        '
        Me.linBaixo1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.linBaixo1.Container = Me.picPosicao
        Me.linBaixo1.Name = "linBaixo1"
        Me.linBaixo1.Name6 = "linBaixo1"
        Me.linBaixo1.ParentForm = Me
        Me.linBaixo1.X1 = 0.079!
        Me.linBaixo1.X2 = 0.238!
        Me.linBaixo1.Y1 = 0.556!
        Me.linBaixo1.Y2 = 0.556!
        '
        'linDir1
        '
        Me.linDir1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.linDir1.Container = Me.picPosicao
        Me.linDir1.Name = "linDir1"
        Me.linDir1.Name6 = "linDir1"
        Me.linDir1.ParentForm = Me
        Me.linDir1.X1 = 0.397!
        Me.linDir1.X2 = 0.318!
        Me.linDir1.Y1 = 0.397!
        Me.linDir1.Y2 = 0.238!
        '
        'linBaixo2
        '
        Me.linBaixo2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.linBaixo2.Container = Me.picPosicao
        Me.linBaixo2.Name = "linBaixo2"
        Me.linBaixo2.Name6 = "linBaixo2"
        Me.linBaixo2.ParentForm = Me
        Me.linBaixo2.X1 = 0.079!
        Me.linBaixo2.X2 = 0.159!
        Me.linBaixo2.Y1 = 0.397!
        Me.linBaixo2.Y2 = 0.397!
        '
        'linDir2
        '
        Me.linDir2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.linDir2.Container = Me.picPosicao
        Me.linDir2.Name = "linDir2"
        Me.linDir2.Name6 = "linDir2"
        Me.linDir2.ParentForm = Me
        Me.linDir2.X1 = 0.159!
        Me.linDir2.X2 = 0.159!
        Me.linDir2.Y1 = 0.159!
        Me.linDir2.Y2 = 0.238!
        '
        'cmdMove_000
        '
        Me.cmdMove_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMove_000.Location = New System.Drawing.Point(0, 0)
        Me.cmdMove_000.Name = "cmdMove_000"
        Me.cmdMove_000.Picture = CType(resources.GetObject("cmdMove_000.Picture"), System.Drawing.Image)
        Me.cmdMove_000.Size = New System.Drawing.Size(19, 16)
        '
        'cmdMove_001
        '
        Me.cmdMove_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMove_001.Location = New System.Drawing.Point(0, 186)
        Me.cmdMove_001.Name = "cmdMove_001"
        Me.cmdMove_001.Picture = CType(resources.GetObject("cmdMove_001.Picture"), System.Drawing.Image)
        Me.cmdMove_001.Size = New System.Drawing.Size(19, 15)
        '
        'linLateral_000
        '
        Me.linLateral_000.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.linLateral_000.Container = Me.picVertical
        Me.linLateral_000.Name = "linLateral_000"
        Me.linLateral_000.Name6 = "linLateral_000"
        Me.linLateral_000.ParentForm = Me
        Me.linLateral_000.X1 = 0.079!
        Me.linLateral_000.X2 = 0.079!
        Me.linLateral_000.Y1 = 1.508!
        Me.linLateral_000.Y2 = 2.223!
        '
        'linLateral_001
        '
        Me.linLateral_001.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.linLateral_001.Container = Me.picVertical
        Me.linLateral_001.Name = "linLateral_001"
        Me.linLateral_001.Name6 = "linLateral_001"
        Me.linLateral_001.ParentForm = Me
        Me.linLateral_001.X1 = 0.397!
        Me.linLateral_001.X2 = 0.397!
        Me.linLateral_001.Y1 = 1.508!
        Me.linLateral_001.Y2 = 2.223!
        '
        'hsbHorizontal
        '
        Me.hsbHorizontal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hsbHorizontal.LargeChange = CType(1, Short)
        Me.hsbHorizontal.Location = New System.Drawing.Point(136, 200)
        Me.hsbHorizontal.Max = CType(32767, Short)
        Me.hsbHorizontal.Name = "hsbHorizontal"
        Me.hsbHorizontal.Size = New System.Drawing.Size(217, 19)
        Me.hsbHorizontal.SmallChange = CType(1, Short)
        Me.hsbHorizontal.TabIndex = 13
        Me.hsbHorizontal.TabStop = False
        '
        'txtTexto
        '
        Me.txtTexto.BackColor = System.Drawing.Color.White
        Me.txtTexto.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTexto.Location = New System.Drawing.Point(72, 72)
        Me.txtTexto.Multiline = True
        Me.txtTexto.Name = "txtTexto"
        Me.txtTexto.ReadOnly = True
        Me.txtTexto.Size = New System.Drawing.Size(105, 57)
        Me.txtTexto.TabIndex = 44
        Me.txtTexto.Visible = False
        '
        'fraCantoInfDir
        '
        Me.fraCantoInfDir.BackColor = System.Drawing.SystemColors.Control
        Me.fraCantoInfDir.Enabled = False
        Me.fraCantoInfDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCantoInfDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCantoInfDir.Location = New System.Drawing.Point(352, 200)
        Me.fraCantoInfDir.Name = "fraCantoInfDir"
        Me.fraCantoInfDir.Size = New System.Drawing.Size(19, 19)
        Me.fraCantoInfDir.TabIndex = 17
        '
        'fraPagina
        '
        Me.fraPagina.BackColor = System.Drawing.SystemColors.Control
        Me.fraPagina.Controls.Add(Me.cmdProxima)
        Me.fraPagina.Controls.Add(Me.cmdInicial)
        Me.fraPagina.Controls.Add(Me.cmdAnterior)
        Me.fraPagina.Controls.Add(Me.cmdFinal)
        Me.fraPagina.Controls.Add(Me.mskPaginaAtual)
        Me.fraPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPagina.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPagina.Location = New System.Drawing.Point(16, 200)
        Me.fraPagina.Name = "fraPagina"
        Me.fraPagina.Size = New System.Drawing.Size(121, 21)
        Me.fraPagina.TabIndex = 0
        Me.fraPagina.Text = "Frame1"
        '
        'cmdProxima
        '
        Me.cmdProxima.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProxima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProxima.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProxima.Location = New System.Drawing.Point(64, 0)
        Me.cmdProxima.MaskColor = System.Drawing.Color.Magenta
        Me.cmdProxima.Name = "cmdProxima"
        Me.cmdProxima.Picture = CType(resources.GetObject("cmdProxima.Picture"), System.Drawing.Image)
        Me.cmdProxima.Size = New System.Drawing.Size(19, 19)
        Me.cmdProxima.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdProxima.TabIndex = 2
        Me.cmdProxima.UseMaskColor = True
        '
        'cmdInicial
        '
        Me.cmdInicial.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInicial.Location = New System.Drawing.Point(0, 0)
        Me.cmdInicial.MaskColor = System.Drawing.Color.Magenta
        Me.cmdInicial.Name = "cmdInicial"
        Me.cmdInicial.Picture = CType(resources.GetObject("cmdInicial.Picture"), System.Drawing.Image)
        Me.cmdInicial.Size = New System.Drawing.Size(19, 19)
        Me.cmdInicial.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdInicial.TabIndex = 0
        Me.cmdInicial.UseMaskColor = True
        '
        'cmdAnterior
        '
        Me.cmdAnterior.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnterior.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnterior.Location = New System.Drawing.Point(18, 0)
        Me.cmdAnterior.MaskColor = System.Drawing.Color.Magenta
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Picture = CType(resources.GetObject("cmdAnterior.Picture"), System.Drawing.Image)
        Me.cmdAnterior.Size = New System.Drawing.Size(19, 19)
        Me.cmdAnterior.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdAnterior.TabIndex = 1
        Me.cmdAnterior.UseMaskColor = True
        '
        'cmdFinal
        '
        Me.cmdFinal.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFinal.Location = New System.Drawing.Point(83, 0)
        Me.cmdFinal.MaskColor = System.Drawing.Color.Magenta
        Me.cmdFinal.Name = "cmdFinal"
        Me.cmdFinal.Picture = CType(resources.GetObject("cmdFinal.Picture"), System.Drawing.Image)
        Me.cmdFinal.Size = New System.Drawing.Size(19, 19)
        Me.cmdFinal.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdFinal.TabIndex = 3
        Me.cmdFinal.UseMaskColor = True
        '
        'mskPaginaAtual
        '
        Me.mskPaginaAtual.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskPaginaAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPaginaAtual.HelpContextID = 990230001
        Me.mskPaginaAtual.Location = New System.Drawing.Point(35, 0)
        Me.mskPaginaAtual.Mask = "####"
        Me.mskPaginaAtual.Name = "mskPaginaAtual"
        Me.mskPaginaAtual.Required = True
        Me.mskPaginaAtual.Size = New System.Drawing.Size(30, 19)
        Me.mskPaginaAtual.TabIndex = 21
        Me.mskPaginaAtual.TabStop = False
        Me.mskPaginaAtual.Text = ""
        '
        'picTexto
        '
        Me.picTexto.AutoRedraw = True
        Me.picTexto.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picTexto.BackColor = System.Drawing.SystemColors.Control
        Me.picTexto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picTexto.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTexto.ForeColor = System.Drawing.Color.Black
        Me.picTexto.Location = New System.Drawing.Point(0, 0)
        Me.picTexto.Name = "picTexto"
        Me.picTexto.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picTexto.Size = New System.Drawing.Size(345, 193)
        Me.picTexto.TabIndex = 12
        Me.picTexto.TabStop = False
        '
        'timRelogio
        '
        Me.timRelogio.Interval = 300
        Me.timRelogio.Name = "timRelogio"
        Me.timRelogio.Name6 = "timRelogio"
        Me.timRelogio.ParentForm = Me
        '
        'shpSombraInferior
        '
        Me.shpSombraInferior.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.shpSombraInferior.BackStyle = VBLibrary.VB6BackStyleConstants.VB6_OPAQUE
        Me.shpSombraInferior.Container = Me.picFilho1
        Me.shpSombraInferior.Height = 0.2381246!
        Me.shpSombraInferior.Left = 0.2116663!
        Me.shpSombraInferior.Name = "shpSombraInferior"
        Me.shpSombraInferior.Name6 = "shpSombraInferior"
        Me.shpSombraInferior.ParentForm = Me
        Me.shpSombraInferior.Top = 5.079992!
        Me.shpSombraInferior.Width = 8.916445!
        '
        'shpSombraLateral
        '
        Me.shpSombraLateral.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.shpSombraLateral.BackStyle = VBLibrary.VB6BackStyleConstants.VB6_OPAQUE
        Me.shpSombraLateral.Container = Me.picFilho1
        Me.shpSombraLateral.Height = 5.318117!
        Me.shpSombraLateral.Left = 9.101653!
        Me.shpSombraLateral.Name = "shpSombraLateral"
        Me.shpSombraLateral.Name6 = "shpSombraLateral"
        Me.shpSombraLateral.ParentForm = Me
        Me.shpSombraLateral.Top = 0!
        Me.shpSombraLateral.Width = 0.2381246!
        '
        'fraRodape
        '
        Me.fraRodape.BackColor = System.Drawing.SystemColors.Control
        Me.fraRodape.Controls.Add(Me.fraStatus)
        Me.fraRodape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraRodape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRodape.Location = New System.Drawing.Point(64, 280)
        Me.fraRodape.Name = "fraRodape"
        Me.fraRodape.Size = New System.Drawing.Size(321, 25)
        Me.fraRodape.TabIndex = 18
        '
        'fraStatus
        '
        Me.fraStatus.BackColor = System.Drawing.SystemColors.Control
        Me.fraStatus.Controls.Add(Me.lblStatus)
        Me.fraStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStatus.Location = New System.Drawing.Point(0, -8)
        Me.fraStatus.Name = "fraStatus"
        Me.fraStatus.Size = New System.Drawing.Size(281, 25)
        Me.fraStatus.TabIndex = 19
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(16, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(3, 13)
        Me.lblStatus.TabIndex = 20
        '
        'picColunas
        '
        Me.picColunas.AutoRedraw = True
        Me.picColunas.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picColunas.BackColor = System.Drawing.SystemColors.Control
        Me.picColunas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picColunas.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picColunas.Enabled = False
        Me.picColunas.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picColunas.Location = New System.Drawing.Point(32, 16)
        Me.picColunas.Name = "picColunas"
        Me.picColunas.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picColunas.Size = New System.Drawing.Size(40, 17)
        Me.picColunas.TabIndex = 8
        Me.picColunas.TabStop = False
        '
        'picCantoSupDireito
        '
        Me.picCantoSupDireito.AutoRedraw = True
        Me.picCantoSupDireito.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCantoSupDireito.BackColor = System.Drawing.SystemColors.Control
        Me.picCantoSupDireito.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCantoSupDireito.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCantoSupDireito.Enabled = False
        Me.picCantoSupDireito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCantoSupDireito.Location = New System.Drawing.Point(424, 0)
        Me.picCantoSupDireito.Name = "picCantoSupDireito"
        Me.picCantoSupDireito.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCantoSupDireito.Size = New System.Drawing.Size(33, 33)
        Me.picCantoSupDireito.TabIndex = 15
        Me.picCantoSupDireito.TabStop = False
        '
        'picCantoSupEsquerdo
        '
        Me.picCantoSupEsquerdo.AutoRedraw = True
        Me.picCantoSupEsquerdo.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCantoSupEsquerdo.BackColor = System.Drawing.SystemColors.Control
        Me.picCantoSupEsquerdo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCantoSupEsquerdo.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCantoSupEsquerdo.Enabled = False
        Me.picCantoSupEsquerdo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCantoSupEsquerdo.Location = New System.Drawing.Point(0, 0)
        Me.picCantoSupEsquerdo.Name = "picCantoSupEsquerdo"
        Me.picCantoSupEsquerdo.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCantoSupEsquerdo.Size = New System.Drawing.Size(33, 25)
        Me.picCantoSupEsquerdo.TabIndex = 14
        Me.picCantoSupEsquerdo.TabStop = False
        '
        'picCentimetroVertical
        '
        Me.picCentimetroVertical.AutoRedraw = True
        Me.picCentimetroVertical.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCentimetroVertical.BackColor = System.Drawing.SystemColors.Control
        Me.picCentimetroVertical.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCentimetroVertical.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picCentimetroVertical.Enabled = False
        Me.picCentimetroVertical.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCentimetroVertical.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picCentimetroVertical.Location = New System.Drawing.Point(0, 24)
        Me.picCentimetroVertical.Name = "picCentimetroVertical"
        Me.picCentimetroVertical.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picCentimetroVertical.Size = New System.Drawing.Size(17, 33)
        Me.picCentimetroVertical.TabIndex = 6
        Me.picCentimetroVertical.TabStop = False
        '
        'picLinhas
        '
        Me.picLinhas.AutoRedraw = True
        Me.picLinhas.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picLinhas.BackColor = System.Drawing.SystemColors.Control
        Me.picLinhas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picLinhas.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_NONE
        Me.picLinhas.Enabled = False
        Me.picLinhas.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLinhas.Location = New System.Drawing.Point(16, 24)
        Me.picLinhas.Name = "picLinhas"
        Me.picLinhas.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.picLinhas.Size = New System.Drawing.Size(34, 33)
        Me.picLinhas.TabIndex = 11
        Me.picLinhas.TabStop = False
        '
        'panImprimindo
        '
        Me.panImprimindo.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panImprimindo.BackColor = System.Drawing.SystemColors.Control
        Me.panImprimindo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panImprimindo.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_FIXED_SINGLE
        Me.panImprimindo.Controls.Add(Me.cmdCancelaImpressao)
        Me.panImprimindo.Controls.Add(Me.lblProgresso)
        Me.panImprimindo.Controls.Add(Me.lblAcao)
        Me.panImprimindo.Controls.Add(Me.lblNomeImpressora)
        Me.panImprimindo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panImprimindo.Location = New System.Drawing.Point(592, 328)
        Me.panImprimindo.Name = "panImprimindo"
        Me.panImprimindo.Size = New System.Drawing.Size(257, 122)
        Me.panImprimindo.TabIndex = 45
        Me.panImprimindo.Visible = False
        '
        'cmdCancelaImpressao
        '
        Me.cmdCancelaImpressao.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaImpressao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaImpressao.Location = New System.Drawing.Point(88, 87)
        Me.cmdCancelaImpressao.Name = "cmdCancelaImpressao"
        Me.cmdCancelaImpressao.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancelaImpressao.TabIndex = 46
        Me.cmdCancelaImpressao.TabStop = False
        Me.cmdCancelaImpressao.Text = "&Cancela"
        '
        'lblProgresso
        '
        Me.lblProgresso.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblProgresso.AutoSize = False
        Me.lblProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgresso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProgresso.Location = New System.Drawing.Point(8, 64)
        Me.lblProgresso.Name = "lblProgresso"
        Me.lblProgresso.Size = New System.Drawing.Size(241, 17)
        Me.lblProgresso.TabIndex = 49
        Me.lblProgresso.Text = "Página 1 de 3"
        '
        'lblAcao
        '
        Me.lblAcao.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblAcao.AutoSize = False
        Me.lblAcao.BackColor = System.Drawing.SystemColors.Control
        Me.lblAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAcao.Location = New System.Drawing.Point(8, 40)
        Me.lblAcao.Name = "lblAcao"
        Me.lblAcao.Size = New System.Drawing.Size(241, 17)
        Me.lblAcao.TabIndex = 48
        Me.lblAcao.Text = "Imprimindo..."
        '
        'lblNomeImpressora
        '
        Me.lblNomeImpressora.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblNomeImpressora.AutoSize = False
        Me.lblNomeImpressora.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeImpressora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeImpressora.Location = New System.Drawing.Point(8, 16)
        Me.lblNomeImpressora.Name = "lblNomeImpressora"
        Me.lblNomeImpressora.Size = New System.Drawing.Size(241, 17)
        Me.lblNomeImpressora.TabIndex = 47
        Me.lblNomeImpressora.Text = "Nome da impressora"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = False
        Me.lblServico.BackColor = System.Drawing.SystemColors.Control
        Me.lblServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServico.Location = New System.Drawing.Point(608, 480)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(113, 17)
        Me.lblServico.TabIndex = 50
        Me.lblServico.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVisualizacaoRelatorio, Me.mnuMenu})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'mnuVisualizacaoRelatorio
        '
        Me.mnuVisualizacaoRelatorio.Caption = "Visualização de Relatório"
        Me.mnuVisualizacaoRelatorio.Enabled = False
        Me.mnuVisualizacaoRelatorio.Name = "mnuVisualizacaoRelatorio"
        Me.mnuVisualizacaoRelatorio.Tag = "Menu20-10"
        Me.mnuVisualizacaoRelatorio.Visible = False
        '
        'mnuMenu
        '
        Me.mnuMenu.Caption = "Menu"
        Me.mnuMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocalizar, Me.mnuPrimeiraOcorrência, Me.mnuProximaOcorrencia, Me.mnuAnterior, Me.mnuLinha, Me.mnuPrimeiraPagina, Me.mnupaginaseguinte, Me.mnupaginaanterior, Me.mnuUltimaPagina, Me.mnuLinha2, Me.mnuExibirLarguraPapel})
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Visible = False
        '
        'mnuLocalizar
        '
        Me.mnuLocalizar.Caption = "Localizar"
        Me.mnuLocalizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLocalizar.Name = "mnuLocalizar"
        '
        'mnuPrimeiraOcorrência
        '
        Me.mnuPrimeiraOcorrência.Caption = "Primeira ocorrência"
        Me.mnuPrimeiraOcorrência.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPrimeiraOcorrência.Name = "mnuPrimeiraOcorrência"
        '
        'mnuProximaOcorrencia
        '
        Me.mnuProximaOcorrencia.Caption = "Próxima ocorrência"
        Me.mnuProximaOcorrencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProximaOcorrencia.Name = "mnuProximaOcorrencia"
        '
        'mnuAnterior
        '
        Me.mnuAnterior.Caption = "Ocorrência anterior"
        Me.mnuAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAnterior.Name = "mnuAnterior"
        '
        'mnuLinha
        '
        Me.mnuLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLinha.Name = "mnuLinha"
        '
        'mnuPrimeiraPagina
        '
        Me.mnuPrimeiraPagina.Caption = "Primeira página"
        Me.mnuPrimeiraPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPrimeiraPagina.Name = "mnuPrimeiraPagina"
        '
        'mnupaginaseguinte
        '
        Me.mnupaginaseguinte.Caption = "Página seguinte"
        Me.mnupaginaseguinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnupaginaseguinte.Name = "mnupaginaseguinte"
        '
        'mnupaginaanterior
        '
        Me.mnupaginaanterior.Caption = "Página anterior"
        Me.mnupaginaanterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnupaginaanterior.Name = "mnupaginaanterior"
        '
        'mnuUltimaPagina
        '
        Me.mnuUltimaPagina.Caption = "Última página"
        Me.mnuUltimaPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuUltimaPagina.Name = "mnuUltimaPagina"
        '
        'mnuLinha2
        '
        Me.mnuLinha2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLinha2.Name = "mnuLinha2"
        '
        'mnuExibirLarguraPapel
        '
        Me.mnuExibirLarguraPapel.Caption = "Exibir largura do papel"
        Me.mnuExibirLarguraPapel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuExibirLarguraPapel.Name = "mnuExibirLarguraPapel"
        '
        'frmVisualizacaoRelatorio
        '
        Me.ClientSize = New System.Drawing.Size(694, 599)
        Me.Controls.Add(Me.picMedida)
        Me.Controls.Add(Me.txtNomeArquivo)
        Me.Controls.Add(Me.panCancelaPesquisa)
        Me.Controls.Add(Me.panConfiguraImpressao)
        Me.Controls.Add(Me.panExporta)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picPai)
        Me.Controls.Add(Me.panImprimindo)
        Me.Controls.Add(Me.lblServico)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.HelpContextID = 990230000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(218, 79)
        Me.MinButton = False
        Me.Name = "frmVisualizacaoRelatorio"
        Me.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbCentimeters
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Visualização de Relatórios"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picMedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panCancelaPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCancelaPesquisa.ResumeLayout(False)
        CType(Me.panConfiguraImpressao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConfiguraImpressao.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        CType(Me.mskPaginaInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPaginaFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panExporta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panExporta.ResumeLayout(False)
        Me.fraConfiguracoesPagina.ResumeLayout(False)
        CType(Me.mskIntervaloPaginas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOpcoes.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.picPai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPai.ResumeLayout(False)
        CType(Me.picCantoInfDireito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCentimetroHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCantoInfEsquerdo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFilho1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picFilho1.ResumeLayout(False)
        CType(Me.picVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picVertical.ResumeLayout(False)
        CType(Me.picSombra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPosicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPosicao.ResumeLayout(False)
        CType(Me.linEsq1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linTop1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linBaixo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linDir1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linBaixo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linDir2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linLateral_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.linLateral_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPagina.ResumeLayout(False)
        CType(Me.mskPaginaAtual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTexto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTexto.ResumeLayout(False)
        CType(Me.shpSombraInferior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpSombraLateral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraRodape.ResumeLayout(False)
        Me.fraStatus.ResumeLayout(False)
        CType(Me.picColunas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCantoSupDireito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCantoSupEsquerdo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCentimetroVertical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLinhas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panImprimindo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panImprimindo.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
