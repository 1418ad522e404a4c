<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelProntuarioPessoa
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        Label2 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label2_001})
        MyBase.ObjectIsInitializing = False
    End Sub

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

    Public WithEvents chImprimeObservacao As PrilaLio.SUCheckBox
    Public WithEvents chTodos As PrilaLio.SUCheckBox
    Public WithEvents lstTipoPessoa As PrilaLio.SUListBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdPessoaInicial As PrilaLio.BravoVex
    Public WithEvents mskcdPessoaFinal As PrilaLio.BravoVex
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents Label2_001 As PrilaLio.SULabel
    Public Label2 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents lblnaPessoaFinal As PrilaLio.SULabel
    Public WithEvents lblnaPessoaInicial As PrilaLio.SULabel
    Public WithEvents lblAssunto As PrilaLio.SULabel
    Public WithEvents lblTipoAcao As PrilaLio.SULabel
    Public WithEvents lblArea As PrilaLio.SULabel
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelProntuarioPessoa))
        Me.chImprimeObservacao = New PrilaLio.SUCheckBox()
        Me.chTodos = New PrilaLio.SUCheckBox()
        Me.lstTipoPessoa = New PrilaLio.SUListBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.mskcdPessoaInicial = New PrilaLio.BravoVex()
        Me.mskcdPessoaFinal = New PrilaLio.BravoVex()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.Label2_001 = New PrilaLio.SULabel()
        Me.lblnaPessoaFinal = New PrilaLio.SULabel()
        Me.lblnaPessoaInicial = New PrilaLio.SULabel()
        Me.lblAssunto = New PrilaLio.SULabel()
        Me.lblTipoAcao = New PrilaLio.SULabel()
        Me.lblArea = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskcdPessoaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdPessoaFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chImprimeObservacao
        '
        Me.chImprimeObservacao.BackColor = System.Drawing.SystemColors.Control
        Me.chImprimeObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chImprimeObservacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chImprimeObservacao.Location = New System.Drawing.Point(91, 283)
        Me.chImprimeObservacao.Name = "chImprimeObservacao"
        Me.chImprimeObservacao.Size = New System.Drawing.Size(220, 18)
        Me.chImprimeObservacao.TabIndex = 7
        Me.chImprimeObservacao.Text = "Imprime Observações dos Processos"
        '
        'chTodos
        '
        Me.chTodos.BackColor = System.Drawing.SystemColors.Control
        Me.chTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTodos.Location = New System.Drawing.Point(91, 99)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(214, 18)
        Me.chTodos.TabIndex = 2
        Me.chTodos.Text = "Seleciona Todos os Tipos de Pessoa"
        '
        'lstTipoPessoa
        '
        Me.lstTipoPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTipoPessoa.ItemDataValues = "lstTipoPessoa\r0"
        Me.lstTipoPessoa.Location = New System.Drawing.Point(91, 120)
        Me.lstTipoPessoa.MultiSelect = VBLibrary.VBRUN.MultiSelectConstants.vbMultiSimple
        Me.lstTipoPessoa.Name = "lstTipoPessoa"
        Me.lstTipoPessoa.Size = New System.Drawing.Size(136, 82)
        Me.lstTipoPessoa.Sorted = True
        Me.lstTipoPessoa.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(494, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "I"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = True
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Imprime"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "L"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = True
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar_B02.Visible = True
        '
        'mskcdPessoaInicial
        '
        Me.mskcdPessoaInicial.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdPessoaInicial.Caption = "Pessoa Inicial:"
        Me.mskcdPessoaInicial.ConsiderNullAsZero = False
        Me.mskcdPessoaInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoaInicial.HelpButton = True
        Me.mskcdPessoaInicial.Location = New System.Drawing.Point(15, 51)
        Me.mskcdPessoaInicial.Mask = "##############"
        Me.mskcdPessoaInicial.Name = "mskcdPessoaInicial"
        Me.mskcdPessoaInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdPessoaInicial.Size = New System.Drawing.Size(208, 19)
        Me.mskcdPessoaInicial.TabIndex = 0
        Me.mskcdPessoaInicial.Text = ""
        '
        'mskcdPessoaFinal
        '
        Me.mskcdPessoaFinal.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdPessoaFinal.Caption = "Pessoa Final:"
        Me.mskcdPessoaFinal.ConsiderNullAsZero = False
        Me.mskcdPessoaFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoaFinal.HelpButton = True
        Me.mskcdPessoaFinal.Location = New System.Drawing.Point(19, 76)
        Me.mskcdPessoaFinal.Mask = "##############"
        Me.mskcdPessoaFinal.Name = "mskcdPessoaFinal"
        Me.mskcdPessoaFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdPessoaFinal.Size = New System.Drawing.Size(204, 19)
        Me.mskcdPessoaFinal.TabIndex = 1
        Me.mskcdPessoaFinal.Text = ""
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(39, 259)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdAssunto.Size = New System.Drawing.Size(101, 19)
        Me.mskcdAssunto.TabIndex = 6
        Me.mskcdAssunto.Text = ""
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(15, 235)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(125, 19)
        Me.mskCdTipoAcao.TabIndex = 5
        Me.mskCdTipoAcao.Text = ""
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.Location = New System.Drawing.Point(55, 211)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdArea.Size = New System.Drawing.Size(85, 19)
        Me.mskCdArea.TabIndex = 4
        Me.mskCdArea.Text = ""
        '
        'Label2_001
        '
        Me.Label2_001.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label2_001.AutoSize = True
        Me.Label2_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label2_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2_001.Location = New System.Drawing.Point(6, 120)
        Me.Label2_001.Name = "Label2_001"
        Me.Label2_001.Size = New System.Drawing.Size(77, 13)
        Me.Label2_001.TabIndex = 14
        Me.Label2_001.Text = "Tipo de Pessoa:"
        '
        'lblnaPessoaFinal
        '
        Me.lblnaPessoaFinal.AutoSize = False
        Me.lblnaPessoaFinal.BackColor = System.Drawing.Color.White
        Me.lblnaPessoaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnaPessoaFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnaPessoaFinal.Location = New System.Drawing.Point(230, 78)
        Me.lblnaPessoaFinal.Name = "lblnaPessoaFinal"
        Me.lblnaPessoaFinal.Size = New System.Drawing.Size(253, 13)
        Me.lblnaPessoaFinal.TabIndex = 9
        '
        'lblnaPessoaInicial
        '
        Me.lblnaPessoaInicial.AutoSize = False
        Me.lblnaPessoaInicial.BackColor = System.Drawing.Color.White
        Me.lblnaPessoaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnaPessoaInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnaPessoaInicial.Location = New System.Drawing.Point(230, 54)
        Me.lblnaPessoaInicial.Name = "lblnaPessoaInicial"
        Me.lblnaPessoaInicial.Size = New System.Drawing.Size(253, 13)
        Me.lblnaPessoaInicial.TabIndex = 10
        '
        'lblAssunto
        '
        Me.lblAssunto.AutoSize = False
        Me.lblAssunto.BackColor = System.Drawing.SystemColors.Window
        Me.lblAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssunto.Location = New System.Drawing.Point(144, 262)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(345, 13)
        Me.lblAssunto.TabIndex = 11
        '
        'lblTipoAcao
        '
        Me.lblTipoAcao.AutoSize = False
        Me.lblTipoAcao.BackColor = System.Drawing.Color.White
        Me.lblTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcao.Location = New System.Drawing.Point(144, 238)
        Me.lblTipoAcao.Name = "lblTipoAcao"
        Me.lblTipoAcao.Size = New System.Drawing.Size(313, 13)
        Me.lblTipoAcao.TabIndex = 12
        '
        'lblArea
        '
        Me.lblArea.AutoSize = False
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(144, 214)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 13
        '
        'frmRelProntuarioPessoa
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(494, 305)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(111, 44)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmRelProntuarioPessoa"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Prontuário da Pessoa"
        Me.Controls.Add(Me.chImprimeObservacao)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.lstTipoPessoa)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdPessoaInicial)
        Me.Controls.Add(Me.mskcdPessoaFinal)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.Label2_001)
        Me.Controls.Add(Me.lblnaPessoaFinal)
        Me.Controls.Add(Me.lblnaPessoaInicial)
        Me.Controls.Add(Me.lblAssunto)
        Me.Controls.Add(Me.lblTipoAcao)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskcdPessoaInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdPessoaFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
