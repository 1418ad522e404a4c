<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracoesRelatorio
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.dlgNomeArquivo = New PrilaLio.SUCommonDialog()
    Me.picConfiguracao = New PrilaLio.SUPictureBox()
    Me.fraTamanhoPapel = New PrilaLio.SUFrame()
    Me.cboTamanhoPapel = New PrilaLio.SUComboBox()
    Me.fraOpcoesImpressao = New PrilaLio.SUFrame()
    Me.cboOpcoesImpressao = New PrilaLio.SUComboBox()
    Me.Frame3D1 = New PrilaLio.SUFrame()
    Me.chkPDFA = New PrilaLio.SUCheckBox()
    Me.optSaida_003 = New PrilaLio.SUOptionButton()
    Me.optSaida_002 = New PrilaLio.SUOptionButton()
    Me.optSaida_001 = New PrilaLio.SUOptionButton()
    Me.chkAcentuacao = New PrilaLio.SUCheckBox()
    Me.chkImprimePanoFundo = New PrilaLio.SUCheckBox()
    Me.Frame1 = New PrilaLio.SUFrameNoBorder()
    Me.optImprimePaisagem = New PrilaLio.SUOptionButton()
    Me.optImprimeRetrato = New PrilaLio.SUOptionButton()
    Me.mskNrCopias = New PrilaLio.BravoVex()
    Me.Label1 = New PrilaLio.SULabel()
    Me.Label3 = New PrilaLio.SULabel()
    Me.fraArquivo = New PrilaLio.SUFrame()
    Me.cmdAssinantes = New PrilaLio.SUCommandButton()
    Me.chkPublicaGD = New PrilaLio.SUCheckBox()
    Me.chkPublicaTB = New PrilaLio.SUCheckBox()
    Me.mskNmArquivo = New PrilaLio.BravoVex()
    Me.chkVisualiza = New PrilaLio.SUCheckBox()
    Me.fraImpressora = New PrilaLio.SUFrame()
    Me.cboImpressora = New PrilaLio.SUComboBox()
    Me.cmdCompatibilidadePCL = New PrilaLio.SUCommandButton()
    Me.Frame3D2 = New PrilaLio.SUFrame()
    Me.msknrMargemEsquerda = New PrilaLio.BravoVex()
    Me.msknrMargemSuperior = New PrilaLio.BravoVex()
    Me.lblMargem_002 = New PrilaLio.SULabel()
    Me.lblMargem_003 = New PrilaLio.SULabel()
    Me.cmdCancela = New PrilaLio.SUCommandButton()
    Me.cmdOK = New PrilaLio.SUCommandButton()
    Me.picCompatibilidade = New PrilaLio.SUPictureBox()
    Me.cmdCancelaPCL = New PrilaLio.SUCommandButton()
    Me.cmdConfirmaPCL = New PrilaLio.SUCommandButton()
    Me.lstImpressora = New PrilaLio.SUListBox()
    Me.Label2 = New PrilaLio.SULabel()
    CType(Me.picConfiguracao, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picConfiguracao.SuspendLayout()
    Me.fraTamanhoPapel.SuspendLayout()
    Me.fraOpcoesImpressao.SuspendLayout()
    Me.Frame3D1.SuspendLayout()
    Me.Frame1.SuspendLayout()
    CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraArquivo.SuspendLayout()
    CType(Me.mskNmArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraImpressora.SuspendLayout()
    Me.Frame3D2.SuspendLayout()
    CType(Me.msknrMargemEsquerda, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.msknrMargemSuperior, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picCompatibilidade, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.picCompatibilidade.SuspendLayout()
    Me.SuspendLayout()
    '
    'dlgNomeArquivo
    '
    Me.dlgNomeArquivo.ColorDialog = Nothing
    Me.dlgNomeArquivo.FontDialog = Nothing
    Me.dlgNomeArquivo.FontSize = 8.0!
    Me.dlgNomeArquivo.Name = "dlgNomeArquivo"
    Me.dlgNomeArquivo.Name6 = "dlgNomeArquivo"
    Me.dlgNomeArquivo.OpenFileDialog = Nothing
    Me.dlgNomeArquivo.ParentForm = Me
    Me.dlgNomeArquivo.PrintDialog = Nothing
    Me.dlgNomeArquivo.SaveFileDialog = Nothing
    '
    'picConfiguracao
    '
    Me.picConfiguracao.BackColor = System.Drawing.SystemColors.Control
    Me.picConfiguracao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
    Me.picConfiguracao.Controls.Add(Me.fraTamanhoPapel)
    Me.picConfiguracao.Controls.Add(Me.fraOpcoesImpressao)
    Me.picConfiguracao.Controls.Add(Me.Frame3D1)
    Me.picConfiguracao.Controls.Add(Me.fraArquivo)
    Me.picConfiguracao.Controls.Add(Me.fraImpressora)
    Me.picConfiguracao.Controls.Add(Me.Frame3D2)
    Me.picConfiguracao.Controls.Add(Me.cmdCancela)
    Me.picConfiguracao.Controls.Add(Me.cmdOK)
    Me.picConfiguracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picConfiguracao.ForeColor = System.Drawing.SystemColors.Control
    Me.picConfiguracao.Location = New System.Drawing.Point(0, 0)
    Me.picConfiguracao.Name = "picConfiguracao"
    Me.picConfiguracao.ScaleHeight = 6579.758!
    Me.picConfiguracao.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbUser
    Me.picConfiguracao.ScaleWidth = 4950.0!
    Me.picConfiguracao.Size = New System.Drawing.Size(330, 436)
    Me.picConfiguracao.TabIndex = 18
    Me.picConfiguracao.TabStop = False
    '
    'fraTamanhoPapel
    '
    Me.fraTamanhoPapel.BackColor = System.Drawing.SystemColors.Control
    Me.fraTamanhoPapel.Controls.Add(Me.cboTamanhoPapel)
    Me.fraTamanhoPapel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraTamanhoPapel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraTamanhoPapel.Location = New System.Drawing.Point(164, 311)
    Me.fraTamanhoPapel.Name = "fraTamanhoPapel"
    Me.fraTamanhoPapel.Size = New System.Drawing.Size(161, 49)
    Me.fraTamanhoPapel.TabIndex = 15
    Me.fraTamanhoPapel.TabStop = False
    Me.fraTamanhoPapel.Text = "Tamanho do Papel"
    '
    'cboTamanhoPapel
    '
    Me.cboTamanhoPapel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboTamanhoPapel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboTamanhoPapel.Location = New System.Drawing.Point(8, 20)
    Me.cboTamanhoPapel.Name = "cboTamanhoPapel"
    Me.cboTamanhoPapel.Size = New System.Drawing.Size(145, 21)
    Me.cboTamanhoPapel.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
    Me.cboTamanhoPapel.TabIndex = 15
    '
    'fraOpcoesImpressao
    '
    Me.fraOpcoesImpressao.BackColor = System.Drawing.SystemColors.Control
    Me.fraOpcoesImpressao.Controls.Add(Me.cboOpcoesImpressao)
    Me.fraOpcoesImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraOpcoesImpressao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraOpcoesImpressao.Location = New System.Drawing.Point(4, 311)
    Me.fraOpcoesImpressao.Name = "fraOpcoesImpressao"
    Me.fraOpcoesImpressao.Size = New System.Drawing.Size(153, 49)
    Me.fraOpcoesImpressao.TabIndex = 14
    Me.fraOpcoesImpressao.TabStop = False
    Me.fraOpcoesImpressao.Text = "Frente e verso"
    '
    'cboOpcoesImpressao
    '
    Me.cboOpcoesImpressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboOpcoesImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboOpcoesImpressao.HelpContextID = 990190017
    Me.cboOpcoesImpressao.Location = New System.Drawing.Point(8, 20)
    Me.cboOpcoesImpressao.Name = "cboOpcoesImpressao"
    Me.cboOpcoesImpressao.Size = New System.Drawing.Size(137, 21)
    Me.cboOpcoesImpressao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
    Me.cboOpcoesImpressao.TabIndex = 14
    '
    'Frame3D1
    '
    Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D1.Controls.Add(Me.chkPDFA)
    Me.Frame3D1.Controls.Add(Me.optSaida_003)
    Me.Frame3D1.Controls.Add(Me.optSaida_002)
    Me.Frame3D1.Controls.Add(Me.optSaida_001)
    Me.Frame3D1.Controls.Add(Me.chkAcentuacao)
    Me.Frame3D1.Controls.Add(Me.chkImprimePanoFundo)
    Me.Frame3D1.Controls.Add(Me.Frame1)
    Me.Frame3D1.Controls.Add(Me.mskNrCopias)
    Me.Frame3D1.Controls.Add(Me.Label1)
    Me.Frame3D1.Controls.Add(Me.Label3)
    Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D1.Location = New System.Drawing.Point(4, 0)
    Me.Frame3D1.Name = "Frame3D1"
    Me.Frame3D1.Size = New System.Drawing.Size(321, 134)
    Me.Frame3D1.TabIndex = 0
    Me.Frame3D1.TabStop = False
    Me.Frame3D1.Text = "Impressão"
    '
    'chkPDFA
    '
    Me.chkPDFA.BackColor = System.Drawing.SystemColors.Control
    Me.chkPDFA.Enabled = False
    Me.chkPDFA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkPDFA.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkPDFA.HelpContextID = 990190014
    Me.chkPDFA.Location = New System.Drawing.Point(97, 86)
    Me.chkPDFA.Name = "chkPDFA"
    Me.chkPDFA.Size = New System.Drawing.Size(189, 18)
    Me.chkPDFA.TabIndex = 6
    Me.chkPDFA.Text = "Conformidade PDF/A"
    Me.chkPDFA.UseVisualStyleBackColor = False
    '
    'optSaida_003
    '
    Me.optSaida_003.BackColor = System.Drawing.SystemColors.Control
    Me.optSaida_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSaida_003.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSaida_003.HelpContextID = 990190001
    Me.optSaida_003.Location = New System.Drawing.Point(264, 16)
    Me.optSaida_003.Name = "optSaida_003"
    Me.optSaida_003.Size = New System.Drawing.Size(49, 17)
    Me.optSaida_003.TabIndex = 2
    Me.optSaida_003.TabStop = True
    Me.optSaida_003.Text = "P&DF"
    Me.optSaida_003.UseVisualStyleBackColor = False
    '
    'optSaida_002
    '
    Me.optSaida_002.BackColor = System.Drawing.SystemColors.Control
    Me.optSaida_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSaida_002.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSaida_002.HelpContextID = 990190001
    Me.optSaida_002.Location = New System.Drawing.Point(192, 16)
    Me.optSaida_002.Name = "optSaida_002"
    Me.optSaida_002.Size = New System.Drawing.Size(65, 17)
    Me.optSaida_002.TabIndex = 1
    Me.optSaida_002.TabStop = True
    Me.optSaida_002.Text = "&Arquivo"
    Me.optSaida_002.UseVisualStyleBackColor = False
    '
    'optSaida_001
    '
    Me.optSaida_001.BackColor = System.Drawing.SystemColors.Control
    Me.optSaida_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSaida_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSaida_001.HelpContextID = 990190001
    Me.optSaida_001.Location = New System.Drawing.Point(97, 16)
    Me.optSaida_001.Name = "optSaida_001"
    Me.optSaida_001.Size = New System.Drawing.Size(89, 17)
    Me.optSaida_001.TabIndex = 0
    Me.optSaida_001.TabStop = True
    Me.optSaida_001.Text = "&Impressora"
    Me.optSaida_001.UseVisualStyleBackColor = False
    '
    'chkAcentuacao
    '
    Me.chkAcentuacao.BackColor = System.Drawing.SystemColors.Control
    Me.chkAcentuacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkAcentuacao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkAcentuacao.HelpContextID = 990190002
    Me.chkAcentuacao.Location = New System.Drawing.Point(97, 40)
    Me.chkAcentuacao.Name = "chkAcentuacao"
    Me.chkAcentuacao.Size = New System.Drawing.Size(189, 18)
    Me.chkAcentuacao.TabIndex = 4
    Me.chkAcentuacao.Text = "Imprime com ace&ntuação"
    Me.chkAcentuacao.UseVisualStyleBackColor = False
    '
    'chkImprimePanoFundo
    '
    Me.chkImprimePanoFundo.BackColor = System.Drawing.SystemColors.Control
    Me.chkImprimePanoFundo.Enabled = False
    Me.chkImprimePanoFundo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkImprimePanoFundo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkImprimePanoFundo.HelpContextID = 990190014
    Me.chkImprimePanoFundo.Location = New System.Drawing.Point(97, 63)
    Me.chkImprimePanoFundo.Name = "chkImprimePanoFundo"
    Me.chkImprimePanoFundo.Size = New System.Drawing.Size(189, 18)
    Me.chkImprimePanoFundo.TabIndex = 5
    Me.chkImprimePanoFundo.Text = "Imprime pano de &fundo"
    Me.chkImprimePanoFundo.UseVisualStyleBackColor = False
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me.optImprimePaisagem)
    Me.Frame1.Controls.Add(Me.optImprimeRetrato)
    Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame1.Location = New System.Drawing.Point(94, 106)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.Size = New System.Drawing.Size(213, 24)
    Me.Frame1.TabIndex = 7
    '
    'optImprimePaisagem
    '
    Me.optImprimePaisagem.BackColor = System.Drawing.SystemColors.Control
    Me.optImprimePaisagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optImprimePaisagem.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optImprimePaisagem.Location = New System.Drawing.Point(3, 3)
    Me.optImprimePaisagem.Name = "optImprimePaisagem"
    Me.optImprimePaisagem.Size = New System.Drawing.Size(93, 18)
    Me.optImprimePaisagem.TabIndex = 7
    Me.optImprimePaisagem.TabStop = True
    Me.optImprimePaisagem.Text = "Paisage&m"
    Me.optImprimePaisagem.UseVisualStyleBackColor = False
    '
    'optImprimeRetrato
    '
    Me.optImprimeRetrato.BackColor = System.Drawing.SystemColors.Control
    Me.optImprimeRetrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optImprimeRetrato.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optImprimeRetrato.Location = New System.Drawing.Point(104, 3)
    Me.optImprimeRetrato.Name = "optImprimeRetrato"
    Me.optImprimeRetrato.Size = New System.Drawing.Size(77, 18)
    Me.optImprimeRetrato.TabIndex = 8
    Me.optImprimeRetrato.TabStop = True
    Me.optImprimeRetrato.Text = "&Retrato"
    Me.optImprimeRetrato.UseVisualStyleBackColor = False
    '
    'mskNrCopias
    '
    Me.mskNrCopias.Alignment = PrilaLio.BravoVexAlignment.suLeft
    Me.mskNrCopias.Caption = "Cópias:"
    Me.mskNrCopias.ConsiderNullAsZero = False
    Me.mskNrCopias.DataType = PrilaLio.BravoVexDataType.suSoNumeros
    Me.mskNrCopias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskNrCopias.HelpContextID = 990190012
    Me.mskNrCopias.KeyPreview = True
    Me.mskNrCopias.Location = New System.Drawing.Point(21, 40)
    Me.mskNrCopias.Mask = "##"
    Me.mskNrCopias.Name = "mskNrCopias"
    Me.mskNrCopias.Size = New System.Drawing.Size(62, 20)
    Me.mskNrCopias.TabIndex = 3
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(8, 18)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(81, 13)
    Me.Label1.TabIndex = 35
    Me.Label1.Text = "Saída padrão:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.SystemColors.Control
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(17, 110)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(71, 17)
    Me.Label3.TabIndex = 34
    Me.Label3.Text = "Orientação:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'fraArquivo
    '
    Me.fraArquivo.BackColor = System.Drawing.SystemColors.Control
    Me.fraArquivo.Controls.Add(Me.cmdAssinantes)
    Me.fraArquivo.Controls.Add(Me.chkPublicaGD)
    Me.fraArquivo.Controls.Add(Me.chkPublicaTB)
    Me.fraArquivo.Controls.Add(Me.mskNmArquivo)
    Me.fraArquivo.Controls.Add(Me.chkVisualiza)
    Me.fraArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraArquivo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraArquivo.Location = New System.Drawing.Point(4, 137)
    Me.fraArquivo.Name = "fraArquivo"
    Me.fraArquivo.Size = New System.Drawing.Size(321, 87)
    Me.fraArquivo.TabIndex = 9
    Me.fraArquivo.TabStop = False
    Me.fraArquivo.Text = "Arquivo"
    '
    'cmdAssinantes
    '
    Me.cmdAssinantes.BackColor = System.Drawing.SystemColors.Control
    Me.cmdAssinantes.Enabled = False
    Me.cmdAssinantes.Location = New System.Drawing.Point(234, 59)
    Me.cmdAssinantes.Name = "cmdAssinantes"
    Me.cmdAssinantes.Size = New System.Drawing.Size(79, 23)
    Me.cmdAssinantes.TabIndex = 13
    Me.cmdAssinantes.Text = "Assinan&tes"
    Me.cmdAssinantes.UseVisualStyleBackColor = False
    '
    'chkPublicaGD
    '
    Me.chkPublicaGD.BackColor = System.Drawing.SystemColors.Control
    Me.chkPublicaGD.Enabled = False
    Me.chkPublicaGD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkPublicaGD.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkPublicaGD.HelpContextID = 990190004
    Me.chkPublicaGD.Location = New System.Drawing.Point(48, 62)
    Me.chkPublicaGD.Name = "chkPublicaGD"
    Me.chkPublicaGD.Size = New System.Drawing.Size(183, 18)
    Me.chkPublicaGD.TabIndex = 12
    Me.chkPublicaGD.Text = "&Envia para assinatura eletrônica"
    Me.chkPublicaGD.UseVisualStyleBackColor = False
    '
    'chkPublicaTB
    '
    Me.chkPublicaTB.BackColor = System.Drawing.SystemColors.Control
    Me.chkPublicaTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkPublicaTB.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkPublicaTB.HelpContextID = 990190004
    Me.chkPublicaTB.Location = New System.Drawing.Point(180, 40)
    Me.chkPublicaTB.Name = "chkPublicaTB"
    Me.chkPublicaTB.Size = New System.Drawing.Size(136, 18)
    Me.chkPublicaTB.TabIndex = 11
    Me.chkPublicaTB.Text = "P&ublica no GOVBR TB"
    Me.chkPublicaTB.UseVisualStyleBackColor = False
    Me.chkPublicaTB.Visible = False
    '
    'mskNmArquivo
    '
    Me.mskNmArquivo.Caption = "Nome:"
    Me.mskNmArquivo.ConsiderNullAsZero = False
    Me.mskNmArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskNmArquivo.HelpButton = True
    Me.mskNmArquivo.HelpContextID = 990190003
    Me.mskNmArquivo.KeyPreview = True
    Me.mskNmArquivo.Location = New System.Drawing.Point(8, 17)
    Me.mskNmArquivo.MaxLength = 255
    Me.mskNmArquivo.Name = "mskNmArquivo"
    Me.mskNmArquivo.Size = New System.Drawing.Size(305, 20)
    Me.mskNmArquivo.TabIndex = 9
    Me.mskNmArquivo.Version = PrilaLio.BravoVexButton.suCommonDialog
    '
    'chkVisualiza
    '
    Me.chkVisualiza.BackColor = System.Drawing.SystemColors.Control
    Me.chkVisualiza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkVisualiza.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkVisualiza.HelpContextID = 990190004
    Me.chkVisualiza.Location = New System.Drawing.Point(48, 40)
    Me.chkVisualiza.Name = "chkVisualiza"
    Me.chkVisualiza.Size = New System.Drawing.Size(113, 18)
    Me.chkVisualiza.TabIndex = 10
    Me.chkVisualiza.Text = "&Visualiza arquivo"
    Me.chkVisualiza.UseVisualStyleBackColor = False
    '
    'fraImpressora
    '
    Me.fraImpressora.BackColor = System.Drawing.SystemColors.Control
    Me.fraImpressora.Controls.Add(Me.cboImpressora)
    Me.fraImpressora.Controls.Add(Me.cmdCompatibilidadePCL)
    Me.fraImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraImpressora.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraImpressora.Location = New System.Drawing.Point(4, 227)
    Me.fraImpressora.Name = "fraImpressora"
    Me.fraImpressora.Size = New System.Drawing.Size(321, 79)
    Me.fraImpressora.TabIndex = 12
    Me.fraImpressora.TabStop = False
    Me.fraImpressora.Text = "Impressora"
    '
    'cboImpressora
    '
    Me.cboImpressora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboImpressora.HelpContextID = 990190010
    Me.cboImpressora.Location = New System.Drawing.Point(8, 20)
    Me.cboImpressora.Name = "cboImpressora"
    Me.cboImpressora.Size = New System.Drawing.Size(305, 21)
    Me.cboImpressora.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
    Me.cboImpressora.TabIndex = 12
    '
    'cmdCompatibilidadePCL
    '
    Me.cmdCompatibilidadePCL.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.cmdCompatibilidadePCL.HelpContextID = 990190015
    Me.cmdCompatibilidadePCL.Location = New System.Drawing.Point(80, 46)
    Me.cmdCompatibilidadePCL.Name = "cmdCompatibilidadePCL"
    Me.cmdCompatibilidadePCL.Size = New System.Drawing.Size(145, 25)
    Me.cmdCompatibilidadePCL.TabIndex = 13
    Me.cmdCompatibilidadePCL.Text = "Compatibilidade &PCL"
    Me.cmdCompatibilidadePCL.UseVisualStyleBackColor = False
    '
    'Frame3D2
    '
    Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D2.Controls.Add(Me.msknrMargemEsquerda)
    Me.Frame3D2.Controls.Add(Me.msknrMargemSuperior)
    Me.Frame3D2.Controls.Add(Me.lblMargem_002)
    Me.Frame3D2.Controls.Add(Me.lblMargem_003)
    Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D2.Location = New System.Drawing.Point(4, 360)
    Me.Frame3D2.Name = "Frame3D2"
    Me.Frame3D2.Size = New System.Drawing.Size(201, 73)
    Me.Frame3D2.TabIndex = 16
    Me.Frame3D2.TabStop = False
    Me.Frame3D2.Text = "Margens"
    '
    'msknrMargemEsquerda
    '
    Me.msknrMargemEsquerda.Alignment = PrilaLio.BravoVexAlignment.suLeft
    Me.msknrMargemEsquerda.Caption = "Esquerda:"
    Me.msknrMargemEsquerda.ConsiderNullAsZero = False
    Me.msknrMargemEsquerda.DataType = PrilaLio.BravoVexDataType.suSoNumeros
    Me.msknrMargemEsquerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.msknrMargemEsquerda.HelpContextID = 990190013
    Me.msknrMargemEsquerda.KeyPreview = True
    Me.msknrMargemEsquerda.Location = New System.Drawing.Point(20, 44)
    Me.msknrMargemEsquerda.Mask = "#0"
    Me.msknrMargemEsquerda.Name = "msknrMargemEsquerda"
    Me.msknrMargemEsquerda.Size = New System.Drawing.Size(74, 20)
    Me.msknrMargemEsquerda.TabIndex = 17
    '
    'msknrMargemSuperior
    '
    Me.msknrMargemSuperior.Alignment = PrilaLio.BravoVexAlignment.suLeft
    Me.msknrMargemSuperior.Caption = "Superior:"
    Me.msknrMargemSuperior.ConsiderNullAsZero = False
    Me.msknrMargemSuperior.DataType = PrilaLio.BravoVexDataType.suSoNumeros
    Me.msknrMargemSuperior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.msknrMargemSuperior.HelpContextID = 990190012
    Me.msknrMargemSuperior.KeyPreview = True
    Me.msknrMargemSuperior.Location = New System.Drawing.Point(24, 20)
    Me.msknrMargemSuperior.Mask = "#0"
    Me.msknrMargemSuperior.Name = "msknrMargemSuperior"
    Me.msknrMargemSuperior.Size = New System.Drawing.Size(70, 20)
    Me.msknrMargemSuperior.TabIndex = 16
    '
    'lblMargem_002
    '
    Me.lblMargem_002.BackColor = System.Drawing.SystemColors.Control
    Me.lblMargem_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMargem_002.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblMargem_002.Location = New System.Drawing.Point(100, 23)
    Me.lblMargem_002.Name = "lblMargem_002"
    Me.lblMargem_002.Size = New System.Drawing.Size(49, 13)
    Me.lblMargem_002.TabIndex = 28
    Me.lblMargem_002.Text = "linhas"
    '
    'lblMargem_003
    '
    Me.lblMargem_003.BackColor = System.Drawing.SystemColors.Control
    Me.lblMargem_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMargem_003.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblMargem_003.Location = New System.Drawing.Point(100, 47)
    Me.lblMargem_003.Name = "lblMargem_003"
    Me.lblMargem_003.Size = New System.Drawing.Size(65, 13)
    Me.lblMargem_003.TabIndex = 27
    Me.lblMargem_003.Text = "espaços"
    '
    'cmdCancela
    '
    Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCancela.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCancela.HelpContextID = 990190000
    Me.cmdCancela.Location = New System.Drawing.Point(220, 400)
    Me.cmdCancela.Name = "cmdCancela"
    Me.cmdCancela.Size = New System.Drawing.Size(97, 25)
    Me.cmdCancela.TabIndex = 19
    Me.cmdCancela.Text = "&Cancela"
    Me.cmdCancela.UseVisualStyleBackColor = False
    '
    'cmdOK
    '
    Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
    Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdOK.HelpContextID = 990190000
    Me.cmdOK.Location = New System.Drawing.Point(220, 372)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(97, 25)
    Me.cmdOK.TabIndex = 18
    Me.cmdOK.Text = "&OK"
    Me.cmdOK.UseVisualStyleBackColor = False
    '
    'picCompatibilidade
    '
    Me.picCompatibilidade.BackColor = System.Drawing.SystemColors.Control
    Me.picCompatibilidade.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
    Me.picCompatibilidade.Controls.Add(Me.cmdCancelaPCL)
    Me.picCompatibilidade.Controls.Add(Me.cmdConfirmaPCL)
    Me.picCompatibilidade.Controls.Add(Me.lstImpressora)
    Me.picCompatibilidade.Controls.Add(Me.Label2)
    Me.picCompatibilidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picCompatibilidade.ForeColor = System.Drawing.SystemColors.Control
    Me.picCompatibilidade.Location = New System.Drawing.Point(352, 0)
    Me.picCompatibilidade.Name = "picCompatibilidade"
    Me.picCompatibilidade.Size = New System.Drawing.Size(330, 436)
    Me.picCompatibilidade.TabIndex = 20
    Me.picCompatibilidade.Visible = False
    '
    'cmdCancelaPCL
    '
    Me.cmdCancelaPCL.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCancelaPCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCancelaPCL.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCancelaPCL.HelpContextID = 990190016
    Me.cmdCancelaPCL.Location = New System.Drawing.Point(224, 398)
    Me.cmdCancelaPCL.Name = "cmdCancelaPCL"
    Me.cmdCancelaPCL.Size = New System.Drawing.Size(97, 25)
    Me.cmdCancelaPCL.TabIndex = 22
    Me.cmdCancelaPCL.Text = "&Cancela"
    Me.cmdCancelaPCL.UseVisualStyleBackColor = False
    '
    'cmdConfirmaPCL
    '
    Me.cmdConfirmaPCL.BackColor = System.Drawing.SystemColors.Control
    Me.cmdConfirmaPCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdConfirmaPCL.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdConfirmaPCL.HelpContextID = 990190016
    Me.cmdConfirmaPCL.Location = New System.Drawing.Point(8, 398)
    Me.cmdConfirmaPCL.Name = "cmdConfirmaPCL"
    Me.cmdConfirmaPCL.Size = New System.Drawing.Size(97, 25)
    Me.cmdConfirmaPCL.TabIndex = 21
    Me.cmdConfirmaPCL.Text = "C&onfirma"
    Me.cmdConfirmaPCL.UseVisualStyleBackColor = False
    '
    'lstImpressora
    '
    Me.lstImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lstImpressora.HelpContextID = 990190016
    Me.lstImpressora.Location = New System.Drawing.Point(8, 28)
    Me.lstImpressora.Name = "lstImpressora"
    Me.lstImpressora.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me.lstImpressora.Size = New System.Drawing.Size(313, 355)
    Me.lstImpressora.TabIndex = 20
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(8, 8)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(313, 33)
    Me.Label2.TabIndex = 24
    Me.Label2.Text = "Selecione as impressoras compatíveis com o padrão PCL:"
    '
    'frmConfiguracoesRelatorio
    '
    Me.AcceptButton = Me.cmdOK
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
    Me.CancelButton = Me.cmdCancela
    Me.ClientSize = New System.Drawing.Size(332, 437)
    Me.ControlBox = False
    Me.Controls.Add(Me.picConfiguracao)
    Me.Controls.Add(Me.picCompatibilidade)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.HelpContextID = 990190000
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(428, 227)
    Me.MaxButton = False
    Me.MinButton = False
    Me.MinimizeBox = False
    Me.Name = "frmConfiguracoesRelatorio"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Configurações do Relatório"
    CType(Me.picConfiguracao, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picConfiguracao.ResumeLayout(False)
    Me.fraTamanhoPapel.ResumeLayout(False)
    Me.fraOpcoesImpressao.ResumeLayout(False)
    Me.Frame3D1.ResumeLayout(False)
    Me.Frame1.ResumeLayout(False)
    CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraArquivo.ResumeLayout(False)
    CType(Me.mskNmArquivo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraImpressora.ResumeLayout(False)
    Me.Frame3D2.ResumeLayout(False)
    CType(Me.msknrMargemEsquerda, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.msknrMargemSuperior, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picCompatibilidade, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picCompatibilidade.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub
    Public WithEvents dlgNomeArquivo As PrilaLio.SUCommonDialog
    Public WithEvents picConfiguracao As PrilaLio.SUPictureBox
    Public WithEvents fraTamanhoPapel As PrilaLio.SUFrame
    Public WithEvents cboTamanhoPapel As PrilaLio.SUComboBox
    Public WithEvents fraOpcoesImpressao As PrilaLio.SUFrame
    Public WithEvents cboOpcoesImpressao As PrilaLio.SUComboBox
    Public WithEvents Frame3D1 As PrilaLio.SUFrame
    Public WithEvents chkPDFA As PrilaLio.SUCheckBox
    Public WithEvents optSaida_003 As PrilaLio.SUOptionButton
    Public WithEvents optSaida_002 As PrilaLio.SUOptionButton
    Public WithEvents optSaida_001 As PrilaLio.SUOptionButton
    Public WithEvents chkAcentuacao As PrilaLio.SUCheckBox
    Public WithEvents chkImprimePanoFundo As PrilaLio.SUCheckBox
    Public WithEvents Frame1 As PrilaLio.SUFrameNoBorder
    Public WithEvents optImprimePaisagem As PrilaLio.SUOptionButton
    Public WithEvents optImprimeRetrato As PrilaLio.SUOptionButton
    Public WithEvents mskNrCopias As PrilaLio.BravoVex
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents fraArquivo As PrilaLio.SUFrame
    Public WithEvents chkPublicaTB As PrilaLio.SUCheckBox
    Public WithEvents mskNmArquivo As PrilaLio.BravoVex
    Public WithEvents chkVisualiza As PrilaLio.SUCheckBox
    Public WithEvents fraImpressora As PrilaLio.SUFrame
    Public WithEvents cboImpressora As PrilaLio.SUComboBox
    Public WithEvents cmdCompatibilidadePCL As PrilaLio.SUCommandButton
    Public WithEvents Frame3D2 As PrilaLio.SUFrame
    Public WithEvents msknrMargemEsquerda As PrilaLio.BravoVex
    Public WithEvents msknrMargemSuperior As PrilaLio.BravoVex
    Public WithEvents lblMargem_002 As PrilaLio.SULabel
    Public WithEvents lblMargem_003 As PrilaLio.SULabel
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents picCompatibilidade As PrilaLio.SUPictureBox
    Public WithEvents cmdCancelaPCL As PrilaLio.SUCommandButton
    Public WithEvents cmdConfirmaPCL As PrilaLio.SUCommandButton
    Public WithEvents lstImpressora As PrilaLio.SUListBox
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents cmdAssinantes As PrilaLio.SUCommandButton
    Public WithEvents chkPublicaGD As PrilaLio.SUCheckBox
End Class
