<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracoesRelatorioXLS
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
        Me.Frame5 = New PrilaLio.SUFrame()
        Me.msknrPrimeiraPagina = New PrilaLio.BravoVex()
        Me.Frame4 = New PrilaLio.SUFrame()
        Me.msknrMargemCabecSuperior = New PrilaLio.BravoVex()
        Me.msknrMargemCabecInferior = New PrilaLio.BravoVex()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.optRetrato = New PrilaLio.SUOptionButton()
        Me.optPaisagem = New PrilaLio.SUOptionButton()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.msknrMargemSuperior = New PrilaLio.BravoVex()
        Me.msknrMargemEsquerda = New PrilaLio.BravoVex()
        Me.msknrMargemInferior = New PrilaLio.BravoVex()
        Me.msknrMargemDireita = New PrilaLio.BravoVex()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.optSaida_003 = New PrilaLio.SUOptionButton()
        Me.optSaida_002 = New PrilaLio.SUOptionButton()
        Me.optSaida_000 = New PrilaLio.SUOptionButton()
        Me.optSaida_001 = New PrilaLio.SUOptionButton()
        Me.fraArquivo = New PrilaLio.SUFrame()
        Me.cmdAssinantes = New PrilaLio.SUCommandButton()
        Me.chkPublicaGD = New PrilaLio.SUCheckBox()
        Me.chkVisualiza = New PrilaLio.SUCheckBox()
        Me.chkPublicaTB = New PrilaLio.SUCheckBox()
        Me.mskNmArquivo = New PrilaLio.BravoVex()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.fraImpressora = New PrilaLio.SUFrame()
        Me.chkImpressoraVirtual = New PrilaLio.SUCheckBox()
        Me.cboImpressora = New PrilaLio.SUComboBox()
        Me.dlgNomeArquivo = New PrilaLio.SUCommonDialog()
        Me.chkGeracaoAlternativa = New PrilaLio.SUCheckBox()
        Me.Frame5.SuspendLayout()
        CType(Me.msknrPrimeiraPagina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.msknrMargemCabecSuperior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrMargemCabecInferior, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.msknrMargemSuperior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrMargemEsquerda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrMargemInferior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrMargemDireita, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.fraArquivo.SuspendLayout()
        CType(Me.mskNmArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraImpressora.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.msknrPrimeiraPagina)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(7, 224)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(317, 45)
        Me.Frame5.TabIndex = 7
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Página Inicial"
        '
        'msknrPrimeiraPagina
        '
        Me.msknrPrimeiraPagina.Caption = "Número da página inicial:"
        Me.msknrPrimeiraPagina.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrPrimeiraPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPrimeiraPagina.HelpContextID = 120
        Me.msknrPrimeiraPagina.KeyPreview = True
        Me.msknrPrimeiraPagina.Location = New System.Drawing.Point(10, 16)
        Me.msknrPrimeiraPagina.Mask = "#####0"
        Me.msknrPrimeiraPagina.Name = "msknrPrimeiraPagina"
        Me.msknrPrimeiraPagina.Size = New System.Drawing.Size(179, 20)
        Me.msknrPrimeiraPagina.TabIndex = 7
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.msknrMargemCabecSuperior)
        Me.Frame4.Controls.Add(Me.msknrMargemCabecInferior)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(7, 368)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(206, 62)
        Me.Frame4.TabIndex = 12
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Cabeçalho (cm)"
        '
        'msknrMargemCabecSuperior
        '
        Me.msknrMargemCabecSuperior.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemCabecSuperior.Caption = "Superior:"
        Me.msknrMargemCabecSuperior.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemCabecSuperior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemCabecSuperior.HelpContextID = 20
        Me.msknrMargemCabecSuperior.KeyPreview = True
        Me.msknrMargemCabecSuperior.Location = New System.Drawing.Point(20, 24)
        Me.msknrMargemCabecSuperior.Mask = "#0,00"
        Me.msknrMargemCabecSuperior.Name = "msknrMargemCabecSuperior"
        Me.msknrMargemCabecSuperior.Size = New System.Drawing.Size(90, 20)
        Me.msknrMargemCabecSuperior.TabIndex = 12
        '
        'msknrMargemCabecInferior
        '
        Me.msknrMargemCabecInferior.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemCabecInferior.Caption = "Inferior:"
        Me.msknrMargemCabecInferior.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemCabecInferior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemCabecInferior.HelpContextID = 30
        Me.msknrMargemCabecInferior.KeyPreview = True
        Me.msknrMargemCabecInferior.Location = New System.Drawing.Point(116, 24)
        Me.msknrMargemCabecInferior.Mask = "#0,00"
        Me.msknrMargemCabecInferior.Name = "msknrMargemCabecInferior"
        Me.msknrMargemCabecInferior.Size = New System.Drawing.Size(82, 20)
        Me.msknrMargemCabecInferior.TabIndex = 13
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optRetrato)
        Me.Frame3.Controls.Add(Me.optPaisagem)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(220, 276)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(104, 86)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Orientação"
        '
        'optRetrato
        '
        Me.optRetrato.BackColor = System.Drawing.SystemColors.Control
        Me.optRetrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRetrato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRetrato.HelpContextID = 40
        Me.optRetrato.Location = New System.Drawing.Point(12, 24)
        Me.optRetrato.Name = "optRetrato"
        Me.optRetrato.Size = New System.Drawing.Size(81, 17)
        Me.optRetrato.TabIndex = 14
        Me.optRetrato.TabStop = True
        Me.optRetrato.Text = "&Retrato"
        Me.optRetrato.UseVisualStyleBackColor = False
        '
        'optPaisagem
        '
        Me.optPaisagem.BackColor = System.Drawing.SystemColors.Control
        Me.optPaisagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPaisagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaisagem.HelpContextID = 50
        Me.optPaisagem.Location = New System.Drawing.Point(12, 52)
        Me.optPaisagem.Name = "optPaisagem"
        Me.optPaisagem.Size = New System.Drawing.Size(81, 17)
        Me.optPaisagem.TabIndex = 15
        Me.optPaisagem.TabStop = True
        Me.optPaisagem.Text = "&Paisagem"
        Me.optPaisagem.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.msknrMargemSuperior)
        Me.Frame2.Controls.Add(Me.msknrMargemEsquerda)
        Me.Frame2.Controls.Add(Me.msknrMargemInferior)
        Me.Frame2.Controls.Add(Me.msknrMargemDireita)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(7, 276)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(206, 86)
        Me.Frame2.TabIndex = 8
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Margens (cm)"
        '
        'msknrMargemSuperior
        '
        Me.msknrMargemSuperior.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemSuperior.Caption = "Superior:"
        Me.msknrMargemSuperior.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemSuperior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemSuperior.HelpContextID = 60
        Me.msknrMargemSuperior.KeyPreview = True
        Me.msknrMargemSuperior.Location = New System.Drawing.Point(20, 24)
        Me.msknrMargemSuperior.Mask = "0,00"
        Me.msknrMargemSuperior.Name = "msknrMargemSuperior"
        Me.msknrMargemSuperior.Size = New System.Drawing.Size(82, 20)
        Me.msknrMargemSuperior.TabIndex = 8
        '
        'msknrMargemEsquerda
        '
        Me.msknrMargemEsquerda.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemEsquerda.Caption = "Esquerda:"
        Me.msknrMargemEsquerda.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemEsquerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemEsquerda.HelpContextID = 70
        Me.msknrMargemEsquerda.KeyPreview = True
        Me.msknrMargemEsquerda.Location = New System.Drawing.Point(16, 52)
        Me.msknrMargemEsquerda.Mask = "0,00"
        Me.msknrMargemEsquerda.Name = "msknrMargemEsquerda"
        Me.msknrMargemEsquerda.Size = New System.Drawing.Size(86, 20)
        Me.msknrMargemEsquerda.TabIndex = 10
        '
        'msknrMargemInferior
        '
        Me.msknrMargemInferior.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemInferior.Caption = "Inferior:"
        Me.msknrMargemInferior.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemInferior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemInferior.HelpContextID = 80
        Me.msknrMargemInferior.KeyPreview = True
        Me.msknrMargemInferior.Location = New System.Drawing.Point(116, 24)
        Me.msknrMargemInferior.Mask = "0,00"
        Me.msknrMargemInferior.Name = "msknrMargemInferior"
        Me.msknrMargemInferior.Size = New System.Drawing.Size(74, 20)
        Me.msknrMargemInferior.TabIndex = 9
        '
        'msknrMargemDireita
        '
        Me.msknrMargemDireita.Alignment = PrilaLio.BravoVexAlignment.LeftCaption
        Me.msknrMargemDireita.Caption = "Direita:"
        Me.msknrMargemDireita.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrMargemDireita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrMargemDireita.HelpContextID = 90
        Me.msknrMargemDireita.KeyPreview = True
        Me.msknrMargemDireita.Location = New System.Drawing.Point(116, 52)
        Me.msknrMargemDireita.Mask = "0,00"
        Me.msknrMargemDireita.Name = "msknrMargemDireita"
        Me.msknrMargemDireita.Size = New System.Drawing.Size(74, 20)
        Me.msknrMargemDireita.TabIndex = 11
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optSaida_003)
        Me.Frame1.Controls.Add(Me.optSaida_002)
        Me.Frame1.Controls.Add(Me.optSaida_000)
        Me.Frame1.Controls.Add(Me.optSaida_001)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 5)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(317, 45)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Saída-padrão"
        '
        'optSaida_003
        '
        Me.optSaida_003.BackColor = System.Drawing.SystemColors.Control
        Me.optSaida_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaida_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaida_003.HelpContextID = 110
        Me.optSaida_003.Location = New System.Drawing.Point(252, 20)
        Me.optSaida_003.Name = "optSaida_003"
        Me.optSaida_003.Size = New System.Drawing.Size(53, 17)
        Me.optSaida_003.TabIndex = 3
        Me.optSaida_003.TabStop = True
        Me.optSaida_003.Text = "&PDF"
        Me.optSaida_003.UseVisualStyleBackColor = False
        '
        'optSaida_002
        '
        Me.optSaida_002.BackColor = System.Drawing.SystemColors.Control
        Me.optSaida_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaida_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaida_002.HelpContextID = 110
        Me.optSaida_002.Location = New System.Drawing.Point(176, 20)
        Me.optSaida_002.Name = "optSaida_002"
        Me.optSaida_002.Size = New System.Drawing.Size(69, 17)
        Me.optSaida_002.TabIndex = 2
        Me.optSaida_002.TabStop = True
        Me.optSaida_002.Text = "A&rquivo"
        Me.optSaida_002.UseVisualStyleBackColor = False
        '
        'optSaida_000
        '
        Me.optSaida_000.BackColor = System.Drawing.SystemColors.Control
        Me.optSaida_000.Checked = True
        Me.optSaida_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaida_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaida_000.HelpContextID = 100
        Me.optSaida_000.Location = New System.Drawing.Point(8, 20)
        Me.optSaida_000.Name = "optSaida_000"
        Me.optSaida_000.Size = New System.Drawing.Size(69, 17)
        Me.optSaida_000.TabIndex = 0
        Me.optSaida_000.TabStop = True
        Me.optSaida_000.Text = "&Vídeo"
        Me.optSaida_000.UseVisualStyleBackColor = False
        '
        'optSaida_001
        '
        Me.optSaida_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSaida_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaida_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaida_001.HelpContextID = 110
        Me.optSaida_001.Location = New System.Drawing.Point(84, 20)
        Me.optSaida_001.Name = "optSaida_001"
        Me.optSaida_001.Size = New System.Drawing.Size(85, 17)
        Me.optSaida_001.TabIndex = 1
        Me.optSaida_001.TabStop = True
        Me.optSaida_001.Text = "&Impressora"
        Me.optSaida_001.UseVisualStyleBackColor = False
        '
        'fraArquivo
        '
        Me.fraArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.fraArquivo.Controls.Add(Me.cmdAssinantes)
        Me.fraArquivo.Controls.Add(Me.chkPublicaGD)
        Me.fraArquivo.Controls.Add(Me.chkVisualiza)
        Me.fraArquivo.Controls.Add(Me.chkPublicaTB)
        Me.fraArquivo.Controls.Add(Me.mskNmArquivo)
        Me.fraArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraArquivo.Location = New System.Drawing.Point(7, 53)
        Me.fraArquivo.Name = "fraArquivo"
        Me.fraArquivo.Size = New System.Drawing.Size(317, 94)
        Me.fraArquivo.TabIndex = 4
        Me.fraArquivo.TabStop = False
        Me.fraArquivo.Text = "Arquivo"
        '
        'cmdAssinantes
        '
        Me.cmdAssinantes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssinantes.Enabled = False
        Me.cmdAssinantes.Location = New System.Drawing.Point(232, 64)
        Me.cmdAssinantes.Name = "cmdAssinantes"
        Me.cmdAssinantes.Size = New System.Drawing.Size(77, 23)
        Me.cmdAssinantes.TabIndex = 7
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
        Me.chkPublicaGD.Location = New System.Drawing.Point(48, 67)
        Me.chkPublicaGD.Name = "chkPublicaGD"
        Me.chkPublicaGD.Size = New System.Drawing.Size(182, 18)
        Me.chkPublicaGD.TabIndex = 6
        Me.chkPublicaGD.Text = "&Envia para assinatura eletrônica"
        Me.chkPublicaGD.UseVisualStyleBackColor = False
        '
        'chkVisualiza
        '
        Me.chkVisualiza.BackColor = System.Drawing.SystemColors.Control
        Me.chkVisualiza.Checked = True
        Me.chkVisualiza.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVisualiza.Enabled = False
        Me.chkVisualiza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisualiza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVisualiza.HelpContextID = 990190004
        Me.chkVisualiza.Location = New System.Drawing.Point(48, 41)
        Me.chkVisualiza.Name = "chkVisualiza"
        Me.chkVisualiza.Size = New System.Drawing.Size(113, 21)
        Me.chkVisualiza.TabIndex = 26
        Me.chkVisualiza.Text = "&Visualiza arquivo"
        Me.chkVisualiza.UseVisualStyleBackColor = False
        '
        'chkPublicaTB
        '
        Me.chkPublicaTB.BackColor = System.Drawing.SystemColors.Control
        Me.chkPublicaTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPublicaTB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPublicaTB.HelpContextID = 990190004
        Me.chkPublicaTB.Location = New System.Drawing.Point(164, 41)
        Me.chkPublicaTB.Name = "chkPublicaTB"
        Me.chkPublicaTB.Size = New System.Drawing.Size(143, 21)
        Me.chkPublicaTB.TabIndex = 5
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
        Me.mskNmArquivo.HelpContextID = 120
        Me.mskNmArquivo.KeyPreview = True
        Me.mskNmArquivo.Location = New System.Drawing.Point(8, 16)
        Me.mskNmArquivo.MaxLength = 32767
        Me.mskNmArquivo.Name = "mskNmArquivo"
        Me.mskNmArquivo.Size = New System.Drawing.Size(299, 20)
        Me.mskNmArquivo.TabIndex = 4
        Me.mskNmArquivo.Version = PrilaLio.BravoVexButton.File
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(224, 404)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(97, 25)
        Me.cmdCancela.TabIndex = 17
        Me.cmdCancela.Text = "&Cancelar"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(224, 376)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(97, 25)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'fraImpressora
        '
        Me.fraImpressora.BackColor = System.Drawing.SystemColors.Control
        Me.fraImpressora.Controls.Add(Me.chkImpressoraVirtual)
        Me.fraImpressora.Controls.Add(Me.cboImpressora)
        Me.fraImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImpressora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraImpressora.Location = New System.Drawing.Point(7, 153)
        Me.fraImpressora.Name = "fraImpressora"
        Me.fraImpressora.Size = New System.Drawing.Size(317, 66)
        Me.fraImpressora.TabIndex = 6
        Me.fraImpressora.TabStop = False
        Me.fraImpressora.Text = "Impressora"
        '
        'chkImpressoraVirtual
        '
        Me.chkImpressoraVirtual.BackColor = System.Drawing.SystemColors.Control
        Me.chkImpressoraVirtual.Enabled = False
        Me.chkImpressoraVirtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImpressoraVirtual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImpressoraVirtual.Location = New System.Drawing.Point(10, 44)
        Me.chkImpressoraVirtual.Name = "chkImpressoraVirtual"
        Me.chkImpressoraVirtual.Size = New System.Drawing.Size(245, 17)
        Me.chkImpressoraVirtual.TabIndex = 25
        Me.chkImpressoraVirtual.Text = "Impressora virtual"
        Me.chkImpressoraVirtual.UseVisualStyleBackColor = False
        '
        'cboImpressora
        '
        Me.cboImpressora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImpressora.HelpContextID = 130
        Me.cboImpressora.Location = New System.Drawing.Point(10, 17)
        Me.cboImpressora.Name = "cboImpressora"
        Me.cboImpressora.Size = New System.Drawing.Size(287, 21)
        Me.cboImpressora.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboImpressora.TabIndex = 6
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
        'chkGeracaoAlternativa
        '
        Me.chkGeracaoAlternativa.BackColor = System.Drawing.SystemColors.Control
        Me.chkGeracaoAlternativa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGeracaoAlternativa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGeracaoAlternativa.Location = New System.Drawing.Point(17, 436)
        Me.chkGeracaoAlternativa.Name = "chkGeracaoAlternativa"
        Me.chkGeracaoAlternativa.Size = New System.Drawing.Size(235, 21)
        Me.chkGeracaoAlternativa.TabIndex = 27
        Me.chkGeracaoAlternativa.Text = "&Utiliza a geração expressa da planilha"
        Me.chkGeracaoAlternativa.UseVisualStyleBackColor = False
        '
        'frmConfiguracoesRelatorioXLS
        '
        Me.AcceptButton = Me.cmdOK
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.CancelButton = Me.cmdCancela
        Me.ClientSize = New System.Drawing.Size(330, 464)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkGeracaoAlternativa)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.fraArquivo)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.fraImpressora)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 10
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(550, 197)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracoesRelatorioXLS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Configurações da Planilha"
        Me.Frame5.ResumeLayout(False)
        CType(Me.msknrPrimeiraPagina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        CType(Me.msknrMargemCabecSuperior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrMargemCabecInferior, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        CType(Me.msknrMargemSuperior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrMargemEsquerda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrMargemInferior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrMargemDireita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.fraArquivo.ResumeLayout(False)
        CType(Me.mskNmArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraImpressora.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame5 As PrilaLio.SUFrame
    Public WithEvents msknrPrimeiraPagina As PrilaLio.BravoVex
    Public WithEvents Frame4 As PrilaLio.SUFrame
    Public WithEvents msknrMargemCabecSuperior As PrilaLio.BravoVex
    Public WithEvents msknrMargemCabecInferior As PrilaLio.BravoVex
    Public WithEvents Frame3 As PrilaLio.SUFrame
    Public WithEvents optRetrato As PrilaLio.SUOptionButton
    Public WithEvents optPaisagem As PrilaLio.SUOptionButton
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents msknrMargemSuperior As PrilaLio.BravoVex
    Public WithEvents msknrMargemEsquerda As PrilaLio.BravoVex
    Public WithEvents msknrMargemInferior As PrilaLio.BravoVex
    Public WithEvents msknrMargemDireita As PrilaLio.BravoVex
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents optSaida_003 As PrilaLio.SUOptionButton
    Public WithEvents optSaida_002 As PrilaLio.SUOptionButton
    Public WithEvents optSaida_000 As PrilaLio.SUOptionButton
    Public WithEvents optSaida_001 As PrilaLio.SUOptionButton
    Public WithEvents fraArquivo As PrilaLio.SUFrame
    Public WithEvents chkVisualiza As PrilaLio.SUCheckBox
    Public WithEvents chkPublicaTB As PrilaLio.SUCheckBox
    Public WithEvents mskNmArquivo As PrilaLio.BravoVex
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents fraImpressora As PrilaLio.SUFrame
    Public WithEvents chkImpressoraVirtual As PrilaLio.SUCheckBox
    Public WithEvents cboImpressora As PrilaLio.SUComboBox
    Public WithEvents dlgNomeArquivo As PrilaLio.SUCommonDialog
    Public WithEvents chkGeracaoAlternativa As PrilaLio.SUCheckBox
    Public WithEvents cmdAssinantes As PrilaLio.SUCommandButton
    Public WithEvents chkPublicaGD As PrilaLio.SUCheckBox
End Class
