Partial Friend Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    'NOTA: o procedimento a seguir é exigido pelo Windows Forms Designer
    'Pode ser modificado usando o Windows Forms Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelProntuarioProcesso))
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskNrDistribuicao = New PrilaLio.BravoVex()
        Me.fraImprimir = New PrilaLio.SUFrame()
        Me.chkImprimeJuntada = New PrilaLio.SUCheckBox()
        Me.chImprimeObservacao = New PrilaLio.SUCheckBox()
        Me.chImprimeCertidoes = New PrilaLio.SUCheckBox()
        Me.chImprimeCustas = New PrilaLio.SUCheckBox()
        Me.optPessoasSelecionadas = New PrilaLio.SUOptionButton()
        Me.lstTipoPessoa = New PrilaLio.SUListBox()
        Me.optAutorReu = New PrilaLio.SUOptionButton()
        Me.chTodos = New PrilaLio.SUCheckBox()
        Me.chImprimepessoas = New PrilaLio.SUCheckBox()
        Me.mskUltimosAndamentos = New PrilaLio.BravoVex()
        Me.lblUltimosAndamentos = New PrilaLio.SULabel()
        Me.mskCdProcessoSelecionado = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraImprimir.SuspendLayout()
        CType(Me.mskUltimosAndamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdProcessoSelecionado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "I"
        SUButtonBarButton1.[Default] = True
        SUButtonBarButton1.Text = "Imprime"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(524, 39)
        Me.sbbButtonBar.TabIndex = 17
        '
        'mskcdProcessoInicial
        '
        Me.mskcdProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoInicial.AutoRedraw = True
        Me.mskcdProcessoInicial.Caption = "Processo Inicial:"
        Me.mskcdProcessoInicial.ConsiderNullAsZero = False
        Me.mskcdProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoInicial.HelpButton = True
        Me.mskcdProcessoInicial.KeyPreview = True
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(44, 44)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(166, 20)
        Me.mskcdProcessoInicial.TabIndex = 0
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoFinal.AutoRedraw = True
        Me.mskcdProcessoFinal.Caption = "Processo Final:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = False
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFinal.HelpButton = True
        Me.mskcdProcessoFinal.KeyPreview = True
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(52, 65)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(158, 20)
        Me.mskcdProcessoFinal.TabIndex = 1
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAssunto.AutoRedraw = True
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.DescriptionLength = 30
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(80, 160)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdAssunto.Size = New System.Drawing.Size(437, 20)
        Me.mskcdAssunto.TabIndex = 5
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoAcao.AutoRedraw = True
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.DescriptionLength = 30
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.KeyPreview = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(56, 136)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(461, 20)
        Me.mskCdTipoAcao.TabIndex = 4
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdArea.AutoRedraw = True
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.DescriptionLength = 30
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(96, 112)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdArea.Size = New System.Drawing.Size(421, 20)
        Me.mskCdArea.TabIndex = 3
        '
        'mskNrDistribuicao
        '
        Me.mskNrDistribuicao.AutoRedraw = True
        Me.mskNrDistribuicao.Caption = "Número da Distribuição:"
        Me.mskNrDistribuicao.ConsiderNullAsZero = False
        Me.mskNrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDistribuicao.KeyPreview = True
        Me.mskNrDistribuicao.Location = New System.Drawing.Point(8, 88)
        Me.mskNrDistribuicao.MaxLength = 25
        Me.mskNrDistribuicao.Name = "mskNrDistribuicao"
        Me.mskNrDistribuicao.Size = New System.Drawing.Size(311, 20)
        Me.mskNrDistribuicao.TabIndex = 2
        '
        'fraImprimir
        '
        Me.fraImprimir.BackColor = System.Drawing.SystemColors.Control
        Me.fraImprimir.Controls.Add(Me.chkImprimeJuntada)
        Me.fraImprimir.Controls.Add(Me.chImprimeObservacao)
        Me.fraImprimir.Controls.Add(Me.chImprimeCertidoes)
        Me.fraImprimir.Controls.Add(Me.chImprimeCustas)
        Me.fraImprimir.Controls.Add(Me.optPessoasSelecionadas)
        Me.fraImprimir.Controls.Add(Me.lstTipoPessoa)
        Me.fraImprimir.Controls.Add(Me.optAutorReu)
        Me.fraImprimir.Controls.Add(Me.chTodos)
        Me.fraImprimir.Controls.Add(Me.chImprimepessoas)
        Me.fraImprimir.Controls.Add(Me.mskUltimosAndamentos)
        Me.fraImprimir.Controls.Add(Me.lblUltimosAndamentos)
        Me.fraImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImprimir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraImprimir.Location = New System.Drawing.Point(8, 184)
        Me.fraImprimir.Name = "fraImprimir"
        Me.fraImprimir.Size = New System.Drawing.Size(505, 189)
        Me.fraImprimir.TabIndex = 6
        Me.fraImprimir.TabStop = False
        Me.fraImprimir.Text = "Imprimir:"
        '
        'chkImprimeJuntada
        '
        Me.chkImprimeJuntada.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeJuntada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeJuntada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeJuntada.Location = New System.Drawing.Point(316, 56)
        Me.chkImprimeJuntada.Name = "chkImprimeJuntada"
        Me.chkImprimeJuntada.Size = New System.Drawing.Size(143, 18)
        Me.chkImprimeJuntada.TabIndex = 14
        Me.chkImprimeJuntada.Text = "Juntada de Processos"
        Me.chkImprimeJuntada.UseVisualStyleBackColor = False
        '
        'chImprimeObservacao
        '
        Me.chImprimeObservacao.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimeObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimeObservacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimeObservacao.Location = New System.Drawing.Point(316, 76)
        Me.chImprimeObservacao.Name = "chImprimeObservacao"
        Me.chImprimeObservacao.Size = New System.Drawing.Size(178, 18)
        Me.chImprimeObservacao.TabIndex = 15
        Me.chImprimeObservacao.Text = "Observações dos Processos"
        Me.chImprimeObservacao.UseVisualStyleBackColor = False
        '
        'chImprimeCertidoes
        '
        Me.chImprimeCertidoes.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimeCertidoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimeCertidoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimeCertidoes.Location = New System.Drawing.Point(316, 20)
        Me.chImprimeCertidoes.Name = "chImprimeCertidoes"
        Me.chImprimeCertidoes.Size = New System.Drawing.Size(75, 18)
        Me.chImprimeCertidoes.TabIndex = 12
        Me.chImprimeCertidoes.Text = "Certidões"
        Me.chImprimeCertidoes.UseVisualStyleBackColor = False
        '
        'chImprimeCustas
        '
        Me.chImprimeCustas.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimeCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimeCustas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimeCustas.Location = New System.Drawing.Point(316, 37)
        Me.chImprimeCustas.Name = "chImprimeCustas"
        Me.chImprimeCustas.Size = New System.Drawing.Size(143, 18)
        Me.chImprimeCustas.TabIndex = 13
        Me.chImprimeCustas.Text = "Custas dos Processos"
        Me.chImprimeCustas.UseVisualStyleBackColor = False
        '
        'optPessoasSelecionadas
        '
        Me.optPessoasSelecionadas.BackColor = System.Drawing.SystemColors.Control
        Me.optPessoasSelecionadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPessoasSelecionadas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPessoasSelecionadas.Location = New System.Drawing.Point(25, 59)
        Me.optPessoasSelecionadas.Name = "optPessoasSelecionadas"
        Me.optPessoasSelecionadas.Size = New System.Drawing.Size(243, 18)
        Me.optPessoasSelecionadas.TabIndex = 9
        Me.optPessoasSelecionadas.TabStop = True
        Me.optPessoasSelecionadas.Text = "Somente os Tipos de Pessoa Selecionados"
        Me.optPessoasSelecionadas.UseVisualStyleBackColor = False
        '
        'lstTipoPessoa
        '
        Me.lstTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTipoPessoa.ItemDataValues = "lstTipoPessoa\r0"
        Me.lstTipoPessoa.Location = New System.Drawing.Point(41, 99)
        Me.lstTipoPessoa.Name = "lstTipoPessoa"
        Me.lstTipoPessoa.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTipoPessoa.Size = New System.Drawing.Size(180, 82)
        Me.lstTipoPessoa.Sorted = True
        Me.lstTipoPessoa.TabIndex = 11
        '
        'optAutorReu
        '
        Me.optAutorReu.BackColor = System.Drawing.SystemColors.Control
        Me.optAutorReu.Checked = True
        Me.optAutorReu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAutorReu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAutorReu.Location = New System.Drawing.Point(25, 40)
        Me.optAutorReu.Name = "optAutorReu"
        Me.optAutorReu.Size = New System.Drawing.Size(267, 18)
        Me.optAutorReu.TabIndex = 8
        Me.optAutorReu.TabStop = True
        Me.optAutorReu.Text = "Somente Autor/Apelante e Réu/Apelado Principal"
        Me.optAutorReu.UseVisualStyleBackColor = False
        '
        'chTodos
        '
        Me.chTodos.BackColor = System.Drawing.SystemColors.Control
        Me.chTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTodos.Location = New System.Drawing.Point(41, 80)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(210, 18)
        Me.chTodos.TabIndex = 10
        Me.chTodos.Text = "Seleciona Todos os Tipos de Pessoa"
        Me.chTodos.UseVisualStyleBackColor = False
        '
        'chImprimepessoas
        '
        Me.chImprimepessoas.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimepessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimepessoas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimepessoas.Location = New System.Drawing.Point(9, 20)
        Me.chImprimepessoas.Name = "chImprimepessoas"
        Me.chImprimepessoas.Size = New System.Drawing.Size(135, 18)
        Me.chImprimepessoas.TabIndex = 7
        Me.chImprimepessoas.Text = "Pessoas Envolvidas"
        Me.chImprimepessoas.UseVisualStyleBackColor = False
        '
        'mskUltimosAndamentos
        '
        Me.mskUltimosAndamentos.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskUltimosAndamentos.AutoRedraw = True
        Me.mskUltimosAndamentos.ConsiderNullAsZero = False
        Me.mskUltimosAndamentos.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskUltimosAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUltimosAndamentos.KeyPreview = True
        Me.mskUltimosAndamentos.Location = New System.Drawing.Point(316, 96)
        Me.mskUltimosAndamentos.Mask = "###"
        Me.mskUltimosAndamentos.Name = "mskUltimosAndamentos"
        Me.mskUltimosAndamentos.Size = New System.Drawing.Size(28, 20)
        Me.mskUltimosAndamentos.TabIndex = 16
        '
        'lblUltimosAndamentos
        '
        Me.lblUltimosAndamentos.BackColor = System.Drawing.SystemColors.Control
        Me.lblUltimosAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUltimosAndamentos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUltimosAndamentos.Location = New System.Drawing.Point(348, 99)
        Me.lblUltimosAndamentos.Name = "lblUltimosAndamentos"
        Me.lblUltimosAndamentos.Size = New System.Drawing.Size(111, 13)
        Me.lblUltimosAndamentos.TabIndex = 18
        Me.lblUltimosAndamentos.Text = "Últimos Andamentos"
        '
        'mskCdProcessoSelecionado
        '
        Me.mskCdProcessoSelecionado.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdProcessoSelecionado.AutoRedraw = True
        Me.mskCdProcessoSelecionado.Caption = "Processo:"
        Me.mskCdProcessoSelecionado.ConsiderNullAsZero = False
        Me.mskCdProcessoSelecionado.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdProcessoSelecionado.Enabled = False
        Me.mskCdProcessoSelecionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcessoSelecionado.KeyPreview = True
        Me.mskCdProcessoSelecionado.Location = New System.Drawing.Point(324, 88)
        Me.mskCdProcessoSelecionado.Mask = "#######"
        Me.mskCdProcessoSelecionado.Name = "mskCdProcessoSelecionado"
        Me.mskCdProcessoSelecionado.Size = New System.Drawing.Size(112, 20)
        Me.mskCdProcessoSelecionado.TabIndex = 19
        Me.mskCdProcessoSelecionado.TabStop = False
        '
        'frmRelProntuarioProcesso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(524, 382)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdProcessoInicial)
        Me.Controls.Add(Me.mskcdProcessoFinal)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.mskNrDistribuicao)
        Me.Controls.Add(Me.fraImprimir)
        Me.Controls.Add(Me.mskCdProcessoSelecionado)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(100, 167)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelProntuarioProcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Prontuário do Processo"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraImprimir.ResumeLayout(False)
        CType(Me.mskUltimosAndamentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdProcessoSelecionado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents mskNrDistribuicao As PrilaLio.BravoVex
    Public WithEvents fraImprimir As PrilaLio.SUFrame
    Public WithEvents chkImprimeJuntada As PrilaLio.SUCheckBox
    Public WithEvents chImprimeObservacao As PrilaLio.SUCheckBox
    Public WithEvents chImprimeCertidoes As PrilaLio.SUCheckBox
    Public WithEvents chImprimeCustas As PrilaLio.SUCheckBox
    Public WithEvents optPessoasSelecionadas As PrilaLio.SUOptionButton
    Public WithEvents lstTipoPessoa As PrilaLio.SUListBox
    Public WithEvents optAutorReu As PrilaLio.SUOptionButton
    Public WithEvents chTodos As PrilaLio.SUCheckBox
    Public WithEvents chImprimepessoas As PrilaLio.SUCheckBox
    Public WithEvents mskUltimosAndamentos As PrilaLio.BravoVex
    Public WithEvents lblUltimosAndamentos As PrilaLio.SULabel
    Public WithEvents mskCdProcessoSelecionado As PrilaLio.BravoVex

End Class
