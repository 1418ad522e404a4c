<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelAndamentosProcessuais
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public optListar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
	Public optSelecionar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonBarButton8 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SbbButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelAndamentosProcessuais))
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.cmbJulgamento = New PrilaLio.SUComboBox()
        Me.cmbSituacaoProcesso = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.fraData = New PrilaLio.SUFrame()
        Me.chkListarUltimos = New PrilaLio.SUCheckBox()
        Me.optListar_001 = New PrilaLio.SUOptionButton()
        Me.optListar_000 = New PrilaLio.SUOptionButton()
        Me.mskListarUltimosAndamentos = New PrilaLio.BravoVex()
        Me.lblImprimeAndamentos = New PrilaLio.SULabel()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.mskcdVara = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.fraProcesso = New PrilaLio.SUFrame()
        Me.optSelecionar_001 = New PrilaLio.SUOptionButton()
        Me.optSelecionar_000 = New PrilaLio.SUOptionButton()
        Me.mskSelecionarUltimosAndamentos = New PrilaLio.BravoVex()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Label22 = New PrilaLio.SULabel()
        Me.Label23 = New PrilaLio.SULabel()
        Me.Label50 = New PrilaLio.SULabel()
        Me.Label24 = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblOrgao = New PrilaLio.SULabel()
        Me.lblVara = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraData.SuspendLayout()
        CType(Me.mskListarUltimosAndamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProcesso.SuspendLayout()
        CType(Me.mskSelecionarUltimosAndamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(101, 174)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(137, 21)
        Me.cmbInNatureza.TabIndex = 12
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(101, 201)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(137, 21)
        Me.cmbTipoProcedimento.TabIndex = 16
        '
        'cmbJulgamento
        '
        Me.cmbJulgamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbJulgamento.Location = New System.Drawing.Point(358, 175)
        Me.cmbJulgamento.Locked6 = True
        Me.cmbJulgamento.Name = "cmbJulgamento"
        Me.cmbJulgamento.Size = New System.Drawing.Size(137, 21)
        Me.cmbJulgamento.TabIndex = 14
        '
        'cmbSituacaoProcesso
        '
        Me.cmbSituacaoProcesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacaoProcesso.Location = New System.Drawing.Point(358, 203)
        Me.cmbSituacaoProcesso.Locked6 = True
        Me.cmbSituacaoProcesso.Name = "cmbSituacaoProcesso"
        Me.cmbSituacaoProcesso.Size = New System.Drawing.Size(137, 21)
        Me.cmbSituacaoProcesso.TabIndex = 18
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBarButton8.AccessKey = "I"
        SbbButtonBarButton8.[Default] = True
        SbbButtonBarButton8.Enabled = False
        SbbButtonBarButton8.Text = "Imprime"
        SbbButtonBarButton9.AccessKey = "L"
        SbbButtonBarButton9.CausesValidation = False
        SbbButtonBarButton9.[Default] = True
        SbbButtonBarButton9.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton9)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(517, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'fraData
        '
        Me.fraData.BackColor = System.Drawing.SystemColors.Control
        Me.fraData.Controls.Add(Me.chkListarUltimos)
        Me.fraData.Controls.Add(Me.optListar_001)
        Me.fraData.Controls.Add(Me.optListar_000)
        Me.fraData.Controls.Add(Me.mskListarUltimosAndamentos)
        Me.fraData.Controls.Add(Me.lblImprimeAndamentos)
        Me.fraData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraData.Location = New System.Drawing.Point(102, 312)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(393, 85)
        Me.fraData.TabIndex = 20
        Me.fraData.TabStop = False
        Me.fraData.Text = "Listar"
        '
        'chkListarUltimos
        '
        Me.chkListarUltimos.BackColor = System.Drawing.SystemColors.Control
        Me.chkListarUltimos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListarUltimos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListarUltimos.Location = New System.Drawing.Point(12, 62)
        Me.chkListarUltimos.Name = "chkListarUltimos"
        Me.chkListarUltimos.Size = New System.Drawing.Size(67, 18)
        Me.chkListarUltimos.TabIndex = 2
        Me.chkListarUltimos.Text = "Listar os"
        Me.chkListarUltimos.UseVisualStyleBackColor = False
        '
        'optListar_001
        '
        Me.optListar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_001.Location = New System.Drawing.Point(12, 40)
        Me.optListar_001.Name = "optListar_001"
        Me.optListar_001.Size = New System.Drawing.Size(157, 18)
        Me.optListar_001.TabIndex = 1
        Me.optListar_001.TabStop = True
        Me.optListar_001.Text = "Autor/Apelante Principal"
        Me.optListar_001.UseVisualStyleBackColor = False
        '
        'optListar_000
        '
        Me.optListar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_000.Checked = True
        Me.optListar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_000.Location = New System.Drawing.Point(12, 18)
        Me.optListar_000.Name = "optListar_000"
        Me.optListar_000.Size = New System.Drawing.Size(157, 18)
        Me.optListar_000.TabIndex = 0
        Me.optListar_000.TabStop = True
        Me.optListar_000.Text = "Réu/Apelado Principal"
        Me.optListar_000.UseVisualStyleBackColor = False
        '
        'mskListarUltimosAndamentos
        '
        Me.mskListarUltimosAndamentos.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskListarUltimosAndamentos.AutoRedraw = True
        Me.mskListarUltimosAndamentos.ConsiderNullAsZero = False
        Me.mskListarUltimosAndamentos.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskListarUltimosAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskListarUltimosAndamentos.KeyPreview = True
        Me.mskListarUltimosAndamentos.Location = New System.Drawing.Point(85, 62)
        Me.mskListarUltimosAndamentos.Mask = "###"
        Me.mskListarUltimosAndamentos.Name = "mskListarUltimosAndamentos"
        Me.mskListarUltimosAndamentos.Size = New System.Drawing.Size(31, 20)
        Me.mskListarUltimosAndamentos.TabIndex = 3
        '
        'lblImprimeAndamentos
        '
        Me.lblImprimeAndamentos.BackColor = System.Drawing.SystemColors.Control
        Me.lblImprimeAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImprimeAndamentos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImprimeAndamentos.Location = New System.Drawing.Point(120, 65)
        Me.lblImprimeAndamentos.Name = "lblImprimeAndamentos"
        Me.lblImprimeAndamentos.Size = New System.Drawing.Size(97, 13)
        Me.lblImprimeAndamentos.TabIndex = 4
        Me.lblImprimeAndamentos.Text = "Últimos Andamentos"
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskcdAssunto.AutoRedraw = True
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(48, 98)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.mskcdAssunto.Size = New System.Drawing.Size(101, 20)
        Me.mskcdAssunto.TabIndex = 5
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskCdTipoAcao.AutoRedraw = True
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.KeyPreview = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(24, 73)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(125, 20)
        Me.mskCdTipoAcao.TabIndex = 3
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskCdArea.AutoRedraw = True
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(64, 47)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.mskCdArea.Size = New System.Drawing.Size(85, 20)
        Me.mskCdArea.TabIndex = 1
        '
        'mskcdVara
        '
        Me.mskcdVara.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskcdVara.AutoRedraw = True
        Me.mskcdVara.Caption = "Vara:"
        Me.mskcdVara.ConsiderNullAsZero = False
        Me.mskcdVara.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskcdVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdVara.HelpButton = True
        Me.mskcdVara.KeyPreview = True
        Me.mskcdVara.Location = New System.Drawing.Point(64, 149)
        Me.mskcdVara.Mask = "######"
        Me.mskcdVara.Name = "mskcdVara"
        Me.mskcdVara.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.mskcdVara.Size = New System.Drawing.Size(109, 20)
        Me.mskcdVara.TabIndex = 9
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskcdOrgao.AutoRedraw = True
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(60, 124)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.mskcdOrgao.Size = New System.Drawing.Size(89, 20)
        Me.mskcdOrgao.TabIndex = 7
        '
        'fraProcesso
        '
        Me.fraProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcesso.Controls.Add(Me.optSelecionar_001)
        Me.fraProcesso.Controls.Add(Me.optSelecionar_000)
        Me.fraProcesso.Controls.Add(Me.mskSelecionarUltimosAndamentos)
        Me.fraProcesso.Controls.Add(Me.Label1)
        Me.fraProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcesso.Location = New System.Drawing.Point(102, 234)
        Me.fraProcesso.Name = "fraProcesso"
        Me.fraProcesso.Size = New System.Drawing.Size(393, 67)
        Me.fraProcesso.TabIndex = 19
        Me.fraProcesso.TabStop = False
        Me.fraProcesso.Text = "Selecionar"
        '
        'optSelecionar_001
        '
        Me.optSelecionar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecionar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecionar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecionar_001.Location = New System.Drawing.Point(12, 40)
        Me.optSelecionar_001.Name = "optSelecionar_001"
        Me.optSelecionar_001.Size = New System.Drawing.Size(217, 18)
        Me.optSelecionar_001.TabIndex = 3
        Me.optSelecionar_001.TabStop = True
        Me.optSelecionar_001.Text = "Processos Sem Nenhum Andamento"
        Me.optSelecionar_001.UseVisualStyleBackColor = False
        '
        'optSelecionar_000
        '
        Me.optSelecionar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecionar_000.Checked = True
        Me.optSelecionar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecionar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecionar_000.Location = New System.Drawing.Point(12, 20)
        Me.optSelecionar_000.Name = "optSelecionar_000"
        Me.optSelecionar_000.Size = New System.Drawing.Size(205, 18)
        Me.optSelecionar_000.TabIndex = 0
        Me.optSelecionar_000.TabStop = True
        Me.optSelecionar_000.Text = "Processos Sem Andamento a Mais de"
        Me.optSelecionar_000.UseVisualStyleBackColor = False
        '
        'mskSelecionarUltimosAndamentos
        '
        Me.mskSelecionarUltimosAndamentos.Alignment = CType(1, PrilaLio.BravoVexAlignment)
        Me.mskSelecionarUltimosAndamentos.AutoRedraw = True
        Me.mskSelecionarUltimosAndamentos.ConsiderNullAsZero = False
        Me.mskSelecionarUltimosAndamentos.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskSelecionarUltimosAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSelecionarUltimosAndamentos.KeyPreview = True
        Me.mskSelecionarUltimosAndamentos.Location = New System.Drawing.Point(219, 18)
        Me.mskSelecionarUltimosAndamentos.Mask = "####"
        Me.mskSelecionarUltimosAndamentos.Name = "mskSelecionarUltimosAndamentos"
        Me.mskSelecionarUltimosAndamentos.Size = New System.Drawing.Size(37, 20)
        Me.mskSelecionarUltimosAndamentos.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(261, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Dias"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(19, 180)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 17)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Natureza:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(12, 205)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 17)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Procedimento:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Control
        Me.Label50.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(284, 179)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(68, 17)
        Me.Label50.TabIndex = 13
        Me.Label50.Text = "Julgamento:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(300, 206)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "Situação:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAssunto
        '
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(152, 101)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(313, 13)
        Me.lblAssunto.TabIndex = 6
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(152, 50)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 2
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(152, 76)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 4
        '
        'lblOrgao
        '
        Me.lblOrgao.BackColor = System.Drawing.Color.White
        Me.lblOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrgao.Location = New System.Drawing.Point(152, 127)
        Me.lblOrgao.Name = "lblOrgao"
        Me.lblOrgao.Size = New System.Drawing.Size(313, 13)
        Me.lblOrgao.TabIndex = 8
        '
        'lblVara
        '
        Me.lblVara.BackColor = System.Drawing.Color.White
        Me.lblVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVara.Location = New System.Drawing.Point(176, 152)
        Me.lblVara.Name = "lblVara"
        Me.lblVara.Size = New System.Drawing.Size(313, 13)
        Me.lblVara.TabIndex = 10
        '
        'frmRelAndamentosProcessuais
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(517, 412)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbInNatureza)
        Me.Controls.Add(Me.cmbTipoProcedimento)
        Me.Controls.Add(Me.cmbJulgamento)
        Me.Controls.Add(Me.cmbSituacaoProcesso)
        Me.Controls.Add(Me.fraData)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.mskcdVara)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.fraProcesso)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.lblAssunto)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblTipoAcao)
        Me.Controls.Add(Me.lblOrgao)
        Me.Controls.Add(Me.lblVara)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(159, 94)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelAndamentosProcessuais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Andamentos Processuais"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraData.ResumeLayout(False)
        CType(Me.mskListarUltimosAndamentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProcesso.ResumeLayout(False)
        CType(Me.mskSelecionarUltimosAndamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Public WithEvents cmbInNatureza As PrilaLio.SUComboBox
	Public WithEvents cmbTipoProcedimento As PrilaLio.SUComboBox
	Public WithEvents cmbJulgamento As PrilaLio.SUComboBox
	Public WithEvents cmbSituacaoProcesso As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
	Public WithEvents fraData As PrilaLio.SUFrame
	Public WithEvents chkListarUltimos As PrilaLio.SUCheckBox
	Public WithEvents optListar_001 As PrilaLio.SUOptionButton
	Public WithEvents optListar_000 As PrilaLio.SUOptionButton
	Public WithEvents mskListarUltimosAndamentos As PrilaLio.BravoVex
	Public WithEvents lblImprimeAndamentos As PrilaLio.SULabel
	Public WithEvents mskcdAssunto As PrilaLio.BravoVex
	Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
	Public WithEvents mskCdArea As PrilaLio.BravoVex
	Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
	Public WithEvents fraProcesso As PrilaLio.SUFrame
	Public WithEvents optSelecionar_001 As PrilaLio.SUOptionButton
	Public WithEvents optSelecionar_000 As PrilaLio.SUOptionButton
	Public WithEvents mskSelecionarUltimosAndamentos As PrilaLio.BravoVex
	Public WithEvents Label1 As PrilaLio.SULabel
	Public WithEvents Label22 As PrilaLio.SULabel
	Public WithEvents Label23 As PrilaLio.SULabel
	Public WithEvents Label50 As PrilaLio.SULabel
	Public WithEvents Label24 As PrilaLio.SULabel
	Public WithEvents lblAssunto As PrilaLio.SULabel
	Public WithEvents lblArea As PrilaLio.SULabel
	Public WithEvents lblTipoAcao As PrilaLio.SULabel
	Public WithEvents lblOrgao As PrilaLio.SULabel
	Public WithEvents lblVara As PrilaLio.SULabel
#End Region 
End Class
