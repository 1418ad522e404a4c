<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAndamento
    Inherits PrilaLio.SUForm

    'Dispensar substituições de formulário sobre o método Dispose para limpar a lista de componentes.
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
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAndamento))
        Me.cmbTipoAto = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskObsFase = New PrilaLio.BravoVex()
        Me.mskdsFase = New PrilaLio.BravoVex()
        Me.cmbTipoArquivamento = New PrilaLio.SUComboBox()
        Me.mskNrSequencia = New PrilaLio.BravoVex()
        Me.mskcdFase = New PrilaLio.BravoVex()
        Me.mskDtInicio = New PrilaLio.BravoVex()
        Me.mskdtTermino = New PrilaLio.BravoVex()
        Me.mskPrazoFase = New PrilaLio.BravoVex()
        Me.mskDestinoRemessa = New PrilaLio.BravoVex()
        Me.mskMaco = New PrilaLio.BravoVex()
        Me.mskSetorServentia = New PrilaLio.BravoVex()
        Me.mskDtPublicacao = New PrilaLio.BravoVex()
        Me.msknrflsDiario = New PrilaLio.BravoVex()
        Me.mskdtAtoJuiz = New PrilaLio.BravoVex()
        Me.mskProcesso = New PrilaLio.BravoVex()
        Me.lblDistribuicao = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskObsFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrSequencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtTermino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPrazoFase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDestinoRemessa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskMaco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSetorServentia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtPublicacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrflsDiario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAtoJuiz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbTipoAto
        '
        Me.cmbTipoAto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoAto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoAto.Location = New System.Drawing.Point(340, 296)
        Me.cmbTipoAto.Locked6 = True
        Me.cmbTipoAto.Name = "cmbTipoAto"
        Me.cmbTipoAto.Size = New System.Drawing.Size(189, 21)
        Me.cmbTipoAto.TabIndex = 13
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(549, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskObsFase
        '
        Me.mskObsFase.AutoRedraw = True
        Me.mskObsFase.Caption = "Observações da Fase:"
        Me.mskObsFase.ConsiderNullAsZero = False
        Me.mskObsFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskObsFase.KeyPreview = True
        Me.mskObsFase.Location = New System.Drawing.Point(8, 319)
        Me.mskObsFase.MaxLength = 1000
        Me.mskObsFase.MultiLine = True
        Me.mskObsFase.Name = "mskObsFase"
        Me.mskObsFase.Size = New System.Drawing.Size(533, 59)
        Me.mskObsFase.TabIndex = 14
        '
        'mskdsFase
        '
        Me.mskdsFase.AutoRedraw = True
        Me.mskdsFase.Caption = "Descrição da Fase:"
        Me.mskdsFase.ConsiderNullAsZero = False
        Me.mskdsFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsFase.KeyPreview = True
        Me.mskdsFase.Location = New System.Drawing.Point(24, 206)
        Me.mskdsFase.MaxLength = 4000
        Me.mskdsFase.MultiLine = True
        Me.mskdsFase.Name = "mskdsFase"
        Me.mskdsFase.Size = New System.Drawing.Size(517, 61)
        Me.mskdsFase.TabIndex = 9
        '
        'cmbTipoArquivamento
        '
        Me.cmbTipoArquivamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoArquivamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoArquivamento.Location = New System.Drawing.Point(340, 273)
        Me.cmbTipoArquivamento.Locked6 = True
        Me.cmbTipoArquivamento.Name = "cmbTipoArquivamento"
        Me.cmbTipoArquivamento.Size = New System.Drawing.Size(189, 21)
        Me.cmbTipoArquivamento.TabIndex = 11
        '
        'mskNrSequencia
        '
        Me.mskNrSequencia.Alignment = 1
        Me.mskNrSequencia.AutoRedraw = True
        Me.mskNrSequencia.Caption = "Seqüência:"
        Me.mskNrSequencia.ConsiderNullAsZero = False
        Me.mskNrSequencia.DataType = 1
        Me.mskNrSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrSequencia.HelpButton = True
        Me.mskNrSequencia.KeyPreview = True
        Me.mskNrSequencia.Location = New System.Drawing.Point(60, 86)
        Me.mskNrSequencia.Mask = "###"
        Me.mskNrSequencia.Name = "mskNrSequencia"
        Me.mskNrSequencia.Scrollbars = 4
        Me.mskNrSequencia.Size = New System.Drawing.Size(113, 20)
        Me.mskNrSequencia.TabIndex = 2
        '
        'mskcdFase
        '
        Me.mskcdFase.Alignment = 1
        Me.mskcdFase.AutoRedraw = True
        Me.mskcdFase.Caption = "Fase do Processo:"
        Me.mskcdFase.ConsiderNullAsZero = False
        Me.mskcdFase.DataType = 1
        Me.mskcdFase.DescriptionLength = 30
        Me.mskcdFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFase.HelpButton = True
        Me.mskcdFase.KeyPreview = True
        Me.mskcdFase.Location = New System.Drawing.Point(28, 110)
        Me.mskcdFase.Mask = "###"
        Me.mskcdFase.Name = "mskcdFase"
        Me.mskcdFase.Scrollbars = 4
        Me.mskcdFase.Size = New System.Drawing.Size(483, 20)
        Me.mskcdFase.TabIndex = 3
        '
        'mskDtInicio
        '
        Me.mskDtInicio.AutoRedraw = True
        Me.mskDtInicio.Caption = "Data de Início:"
        Me.mskDtInicio.ConsiderNullAsZero = False
        Me.mskDtInicio.DataType = 2
        Me.mskDtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInicio.KeyPreview = True
        Me.mskDtInicio.Location = New System.Drawing.Point(44, 134)
        Me.mskDtInicio.Mask = "DD/MM/YYYY"
        Me.mskDtInicio.Name = "mskDtInicio"
        Me.mskDtInicio.Scrollbars = 4
        Me.mskDtInicio.Size = New System.Drawing.Size(148, 20)
        Me.mskDtInicio.TabIndex = 4
        '
        'mskdtTermino
        '
        Me.mskdtTermino.AutoRedraw = True
        Me.mskdtTermino.Caption = "Data de Término:"
        Me.mskdtTermino.ConsiderNullAsZero = False
        Me.mskdtTermino.DataType = 2
        Me.mskdtTermino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtTermino.KeyPreview = True
        Me.mskdtTermino.Location = New System.Drawing.Point(220, 134)
        Me.mskdtTermino.Mask = "DD/MM/YYYY"
        Me.mskdtTermino.Name = "mskdtTermino"
        Me.mskdtTermino.Scrollbars = 4
        Me.mskdtTermino.Size = New System.Drawing.Size(160, 20)
        Me.mskdtTermino.TabIndex = 5
        '
        'mskPrazoFase
        '
        Me.mskPrazoFase.Alignment = 1
        Me.mskPrazoFase.AutoRedraw = True
        Me.mskPrazoFase.Caption = "Prazo da Fase:"
        Me.mskPrazoFase.ConsiderNullAsZero = False
        Me.mskPrazoFase.DataType = 1
        Me.mskPrazoFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPrazoFase.KeyPreview = True
        Me.mskPrazoFase.Location = New System.Drawing.Point(419, 134)
        Me.mskPrazoFase.Mask = "####"
        Me.mskPrazoFase.Name = "mskPrazoFase"
        Me.mskPrazoFase.Scrollbars = 4
        Me.mskPrazoFase.Size = New System.Drawing.Size(117, 20)
        Me.mskPrazoFase.TabIndex = 6
        '
        'mskDestinoRemessa
        '
        Me.mskDestinoRemessa.AutoRedraw = True
        Me.mskDestinoRemessa.Caption = "Destino Remessa:"
        Me.mskDestinoRemessa.ConsiderNullAsZero = False
        Me.mskDestinoRemessa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDestinoRemessa.KeyPreview = True
        Me.mskDestinoRemessa.Location = New System.Drawing.Point(28, 182)
        Me.mskDestinoRemessa.MaxLength = 60
        Me.mskDestinoRemessa.Name = "mskDestinoRemessa"
        Me.mskDestinoRemessa.Size = New System.Drawing.Size(513, 20)
        Me.mskDestinoRemessa.TabIndex = 8
        '
        'mskMaco
        '
        Me.mskMaco.Alignment = 1
        Me.mskMaco.AutoRedraw = True
        Me.mskMaco.Caption = "Número do Maço:"
        Me.mskMaco.ConsiderNullAsZero = False
        Me.mskMaco.DataType = 1
        Me.mskMaco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskMaco.KeyPreview = True
        Me.mskMaco.Location = New System.Drawing.Point(28, 272)
        Me.mskMaco.Mask = "####"
        Me.mskMaco.Name = "mskMaco"
        Me.mskMaco.Scrollbars = 4
        Me.mskMaco.Size = New System.Drawing.Size(132, 20)
        Me.mskMaco.TabIndex = 10
        '
        'mskSetorServentia
        '
        Me.mskSetorServentia.AutoRedraw = True
        Me.mskSetorServentia.Caption = "Setor de Serventia:"
        Me.mskSetorServentia.ConsiderNullAsZero = False
        Me.mskSetorServentia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSetorServentia.KeyPreview = True
        Me.mskSetorServentia.Location = New System.Drawing.Point(24, 158)
        Me.mskSetorServentia.MaxLength = 60
        Me.mskSetorServentia.Name = "mskSetorServentia"
        Me.mskSetorServentia.Size = New System.Drawing.Size(517, 20)
        Me.mskSetorServentia.TabIndex = 7
        '
        'mskDtPublicacao
        '
        Me.mskDtPublicacao.AutoRedraw = True
        Me.mskDtPublicacao.Caption = "Data de Publicação:"
        Me.mskDtPublicacao.ConsiderNullAsZero = False
        Me.mskDtPublicacao.DataType = 2
        Me.mskDtPublicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtPublicacao.KeyPreview = True
        Me.mskDtPublicacao.Location = New System.Drawing.Point(16, 382)
        Me.mskDtPublicacao.Mask = "DD/MM/YYYY"
        Me.mskDtPublicacao.Name = "mskDtPublicacao"
        Me.mskDtPublicacao.Scrollbars = 4
        Me.mskDtPublicacao.Size = New System.Drawing.Size(176, 20)
        Me.mskDtPublicacao.TabIndex = 15
        '
        'msknrflsDiario
        '
        Me.msknrflsDiario.Alignment = 1
        Me.msknrflsDiario.AutoRedraw = True
        Me.msknrflsDiario.Caption = "Número da Folha no Diário Oficial:"
        Me.msknrflsDiario.ConsiderNullAsZero = False
        Me.msknrflsDiario.DataType = 1
        Me.msknrflsDiario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrflsDiario.KeyPreview = True
        Me.msknrflsDiario.Location = New System.Drawing.Point(208, 382)
        Me.msknrflsDiario.Mask = "####"
        Me.msknrflsDiario.Name = "msknrflsDiario"
        Me.msknrflsDiario.Scrollbars = 4
        Me.msknrflsDiario.Size = New System.Drawing.Size(210, 20)
        Me.msknrflsDiario.TabIndex = 16
        '
        'mskdtAtoJuiz
        '
        Me.mskdtAtoJuiz.AutoRedraw = True
        Me.mskdtAtoJuiz.Caption = "Data do Ato do Juiz:"
        Me.mskdtAtoJuiz.ConsiderNullAsZero = False
        Me.mskdtAtoJuiz.DataType = 2
        Me.mskdtAtoJuiz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAtoJuiz.KeyPreview = True
        Me.mskdtAtoJuiz.Location = New System.Drawing.Point(20, 296)
        Me.mskdtAtoJuiz.Mask = "DD/MM/YYYY"
        Me.mskdtAtoJuiz.Name = "mskdtAtoJuiz"
        Me.mskdtAtoJuiz.Scrollbars = 4
        Me.mskdtAtoJuiz.Size = New System.Drawing.Size(172, 20)
        Me.mskdtAtoJuiz.TabIndex = 12
        '
        'mskProcesso
        '
        Me.mskProcesso.AutoRedraw = True
        Me.mskProcesso.Caption = "Processo:"
        Me.mskProcesso.ConsiderNullAsZero = False
        Me.mskProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcesso.HelpButton = True
        Me.mskProcesso.KeyPreview = True
        Me.mskProcesso.Location = New System.Drawing.Point(68, 44)
        Me.mskProcesso.MaxLength = 25
        Me.mskProcesso.Name = "mskProcesso"
        Me.mskProcesso.Size = New System.Drawing.Size(243, 20)
        Me.mskProcesso.TabIndex = 1
        '
        'lblDistribuicao
        '
        Me.lblDistribuicao.BackColor = System.Drawing.Color.White
        Me.lblDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistribuicao.Location = New System.Drawing.Point(125, 68)
        Me.lblDistribuicao.Name = "lblDistribuicao"
        Me.lblDistribuicao.Size = New System.Drawing.Size(313, 13)
        Me.lblDistribuicao.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-3, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Número da Distribuição:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(268, 299)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Tipo do Ato:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(220, 276)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Tipo de Arquivamento:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmAndamento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(549, 411)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbTipoAto)
        Me.Controls.Add(Me.mskObsFase)
        Me.Controls.Add(Me.mskdsFase)
        Me.Controls.Add(Me.cmbTipoArquivamento)
        Me.Controls.Add(Me.mskNrSequencia)
        Me.Controls.Add(Me.mskcdFase)
        Me.Controls.Add(Me.mskDtInicio)
        Me.Controls.Add(Me.mskdtTermino)
        Me.Controls.Add(Me.mskPrazoFase)
        Me.Controls.Add(Me.mskDestinoRemessa)
        Me.Controls.Add(Me.mskMaco)
        Me.Controls.Add(Me.mskSetorServentia)
        Me.Controls.Add(Me.mskDtPublicacao)
        Me.Controls.Add(Me.msknrflsDiario)
        Me.Controls.Add(Me.mskdtAtoJuiz)
        Me.Controls.Add(Me.mskProcesso)
        Me.Controls.Add(Me.lblDistribuicao)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(58, 97)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAndamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Andamento do Processo"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskObsFase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsFase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrSequencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtTermino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPrazoFase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDestinoRemessa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskMaco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSetorServentia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtPublicacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrflsDiario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAtoJuiz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmbTipoAto As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskObsFase As PrilaLio.BravoVex
    Public WithEvents mskdsFase As PrilaLio.BravoVex
    Public WithEvents cmbTipoArquivamento As PrilaLio.SUComboBox
    Public WithEvents mskNrSequencia As PrilaLio.BravoVex
    Public WithEvents mskcdFase As PrilaLio.BravoVex
    Public WithEvents mskDtInicio As PrilaLio.BravoVex
    Public WithEvents mskdtTermino As PrilaLio.BravoVex
    Public WithEvents mskPrazoFase As PrilaLio.BravoVex
    Public WithEvents mskDestinoRemessa As PrilaLio.BravoVex
    Public WithEvents mskMaco As PrilaLio.BravoVex
    Public WithEvents mskSetorServentia As PrilaLio.BravoVex
    Public WithEvents mskDtPublicacao As PrilaLio.BravoVex
    Public WithEvents msknrflsDiario As PrilaLio.BravoVex
    Public WithEvents mskdtAtoJuiz As PrilaLio.BravoVex
    Public WithEvents mskProcesso As PrilaLio.BravoVex
    Public WithEvents lblDistribuicao As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label11 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
End Class
