<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelPessoas
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try 
      If Disposing Then
        If Not components Is Nothing Then
          components.Dispose()
        End If
      End If
    Finally
      MyBase.Dispose(Disposing)
    End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

  Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
  Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
  Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
  Public WithEvents Frame5 As PrilaLio.SUFrame
  Public WithEvents optTipoRelatorio_001 As PrilaLio.SUOptionButton
  Public WithEvents optTipoRelatorio_000 As PrilaLio.SUOptionButton
  Public optTipoRelatorio As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
  Public WithEvents Frame2 As PrilaLio.SUFrame
  Public WithEvents fraPorNome As PrilaLio.SUFrame
  Public WithEvents msknmInicial As PrilaLio.BravoVex
  Public WithEvents msknmFinal As PrilaLio.BravoVex
  Public WithEvents fraPorCodigo As PrilaLio.SUFrame
  Public WithEvents mskcdPessoaInicial As PrilaLio.BravoVex
  Public WithEvents mskCdPessoaFinal As PrilaLio.BravoVex
  Public WithEvents optSelecao_001 As PrilaLio.SUOptionButton
  Public WithEvents optSelecao_000 As PrilaLio.SUOptionButton
  Public optSelecao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
  Public WithEvents Frame1 As PrilaLio.SUFrame
  Public WithEvents optPessoas_002 As PrilaLio.SUOptionButton
  Public WithEvents optPessoas_001 As PrilaLio.SUOptionButton
  Public WithEvents optPessoas_000 As PrilaLio.SUOptionButton
  Public optPessoas As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
  Public WithEvents fra As PrilaLio.SUFrame
  Public WithEvents optClassificacao_001 As PrilaLio.SUOptionButton
  Public WithEvents optClassificacao_000 As PrilaLio.SUOptionButton
  Public optClassificacao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim sbbButtonBar_Button1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
    Dim sbbButtonBar_Button2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelPessoas))
    Me.sbbButtonBar = New PrilaLio.SUButtonBar
    Me.Frame5 = New PrilaLio.SUFrame
    Me.optTipoRelatorio_001 = New PrilaLio.SUOptionButton
    Me.optTipoRelatorio_000 = New PrilaLio.SUOptionButton
    Me.Frame2 = New PrilaLio.SUFrame
    Me.fraPorNome = New PrilaLio.SUFrame
    Me.msknmInicial = New PrilaLio.BravoVex
    Me.msknmFinal = New PrilaLio.BravoVex
    Me.fraPorCodigo = New PrilaLio.SUFrame
    Me.mskcdPessoaInicial = New PrilaLio.BravoVex
    Me.mskCdPessoaFinal = New PrilaLio.BravoVex
    Me.optSelecao_001 = New PrilaLio.SUOptionButton
    Me.optSelecao_000 = New PrilaLio.SUOptionButton
    Me.Frame1 = New PrilaLio.SUFrame
    Me.optPessoas_002 = New PrilaLio.SUOptionButton
    Me.optPessoas_001 = New PrilaLio.SUOptionButton
    Me.optPessoas_000 = New PrilaLio.SUOptionButton
    Me.fra = New PrilaLio.SUFrame
    Me.optClassificacao_001 = New PrilaLio.SUOptionButton
    Me.optClassificacao_000 = New PrilaLio.SUOptionButton
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Frame5.SuspendLayout()
    Me.Frame2.SuspendLayout()
    Me.fraPorNome.SuspendLayout()
    CType(Me.msknmInicial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.msknmFinal, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraPorCodigo.SuspendLayout()
    CType(Me.mskcdPessoaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskCdPessoaFinal, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Frame1.SuspendLayout()
    Me.fra.SuspendLayout()
    Me.SuspendLayout()
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.AutoRedraw = True
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    sbbButtonBar_Button1.AccessKey = "I"
    sbbButtonBar_Button1.Default = True
    sbbButtonBar_Button1.Text = "Imprime"
    sbbButtonBar_Button2.AccessKey = "L"
    sbbButtonBar_Button2.CausesValidation = False
    sbbButtonBar_Button2.Default = True
    sbbButtonBar_Button2.Text = "Limpa"
    Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
    Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
    Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.KeyPreview = True
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(409, 39)
    Me.sbbButtonBar.TabIndex = 4
    '
    'Frame5
    '
    Me.Frame5.BackColor = System.Drawing.SystemColors.Control
    Me.Frame5.Controls.Add(Me.optTipoRelatorio_001)
    Me.Frame5.Controls.Add(Me.optTipoRelatorio_000)
    Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame5.Location = New System.Drawing.Point(8, 266)
    Me.Frame5.Name = "Frame5"
    Me.Frame5.Size = New System.Drawing.Size(393, 43)
    Me.Frame5.TabIndex = 3
    Me.Frame5.TabStop = False
    Me.Frame5.Text = "Tipo de Relatório"
    '
    'optTipoRelatorio_001
    '
    Me.optTipoRelatorio_001.BackColor = System.Drawing.SystemColors.Control
    Me.optTipoRelatorio_001.Checked = True
    Me.optTipoRelatorio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optTipoRelatorio_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optTipoRelatorio_001.Location = New System.Drawing.Point(256, 17)
    Me.optTipoRelatorio_001.Name = "optTipoRelatorio_001"
    Me.optTipoRelatorio_001.Size = New System.Drawing.Size(83, 18)
    Me.optTipoRelatorio_001.TabIndex = 1
    Me.optTipoRelatorio_001.TabStop = True
    Me.optTipoRelatorio_001.Text = "Sintético"
    Me.optTipoRelatorio_001.UseVisualStyleBackColor = False
    '
    'optTipoRelatorio_000
    '
    Me.optTipoRelatorio_000.BackColor = System.Drawing.SystemColors.Control
    Me.optTipoRelatorio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optTipoRelatorio_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optTipoRelatorio_000.Location = New System.Drawing.Point(104, 17)
    Me.optTipoRelatorio_000.Name = "optTipoRelatorio_000"
    Me.optTipoRelatorio_000.Size = New System.Drawing.Size(83, 18)
    Me.optTipoRelatorio_000.TabIndex = 0
    Me.optTipoRelatorio_000.TabStop = True
    Me.optTipoRelatorio_000.Text = "Analítico"
    Me.optTipoRelatorio_000.UseVisualStyleBackColor = False
    '
    'Frame2
    '
    Me.Frame2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame2.Controls.Add(Me.fraPorNome)
    Me.Frame2.Controls.Add(Me.fraPorCodigo)
    Me.Frame2.Controls.Add(Me.optSelecao_001)
    Me.Frame2.Controls.Add(Me.optSelecao_000)
    Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame2.Location = New System.Drawing.Point(8, 104)
    Me.Frame2.Name = "Frame2"
    Me.Frame2.Size = New System.Drawing.Size(393, 101)
    Me.Frame2.TabIndex = 1
    Me.Frame2.TabStop = False
    Me.Frame2.Text = "Seleção"
    '
    'fraPorNome
    '
    Me.fraPorNome.BackColor = System.Drawing.SystemColors.Control
    Me.fraPorNome.Controls.Add(Me.msknmInicial)
    Me.fraPorNome.Controls.Add(Me.msknmFinal)
    Me.fraPorNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraPorNome.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraPorNome.Location = New System.Drawing.Point(187, 24)
    Me.fraPorNome.Name = "fraPorNome"
    Me.fraPorNome.Size = New System.Drawing.Size(361, 65)
    Me.fraPorNome.TabIndex = 3
    Me.fraPorNome.TabStop = False
    '
    'msknmInicial
    '
    Me.msknmInicial.AutoRedraw = True
    Me.msknmInicial.Caption = "Nome Inicial:"
    Me.msknmInicial.ConsiderNullAsZero = False
    Me.msknmInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.msknmInicial.KeyPreview = True
    Me.msknmInicial.Location = New System.Drawing.Point(18, 13)
    Me.msknmInicial.MaxLength = 30
    Me.msknmInicial.Name = "msknmInicial"
    Me.msknmInicial.Size = New System.Drawing.Size(297, 20)
    Me.msknmInicial.TabIndex = 0
    '
    'msknmFinal
    '
    Me.msknmFinal.AutoRedraw = True
    Me.msknmFinal.Caption = "Nome Final:"
    Me.msknmFinal.ConsiderNullAsZero = False
    Me.msknmFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.msknmFinal.KeyPreview = True
    Me.msknmFinal.Location = New System.Drawing.Point(26, 40)
    Me.msknmFinal.MaxLength = 30
    Me.msknmFinal.Name = "msknmFinal"
    Me.msknmFinal.Size = New System.Drawing.Size(289, 20)
    Me.msknmFinal.TabIndex = 1
    '
    'fraPorCodigo
    '
    Me.fraPorCodigo.BackColor = System.Drawing.SystemColors.Control
    Me.fraPorCodigo.Controls.Add(Me.mskcdPessoaInicial)
    Me.fraPorCodigo.Controls.Add(Me.mskCdPessoaFinal)
    Me.fraPorCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraPorCodigo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraPorCodigo.Location = New System.Drawing.Point(28, 30)
    Me.fraPorCodigo.Name = "fraPorCodigo"
    Me.fraPorCodigo.Size = New System.Drawing.Size(361, 65)
    Me.fraPorCodigo.TabIndex = 2
    Me.fraPorCodigo.TabStop = False
    '
    'mskcdPessoaInicial
    '
    Me.mskcdPessoaInicial.Alignment = PrilaLio.BravoVexAlignment.Right
    Me.mskcdPessoaInicial.AutoRedraw = True
    Me.mskcdPessoaInicial.Caption = "Código Inicial:"
    Me.mskcdPessoaInicial.ConsiderNullAsZero = False
    Me.mskcdPessoaInicial.DataType = PrilaLio.BravoVexDataType.Numeric
    Me.mskcdPessoaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdPessoaInicial.HelpButton = True
    Me.mskcdPessoaInicial.KeyPreview = True
    Me.mskcdPessoaInicial.Location = New System.Drawing.Point(14, 13)
    Me.mskcdPessoaInicial.Mask = "#######"
    Me.mskcdPessoaInicial.Name = "mskcdPessoaInicial"
    Me.mskcdPessoaInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
    Me.mskcdPessoaInicial.Size = New System.Drawing.Size(155, 20)
    Me.mskcdPessoaInicial.TabIndex = 0
    '
    'mskCdPessoaFinal
    '
    Me.mskCdPessoaFinal.Alignment = PrilaLio.BravoVexAlignment.Right
    Me.mskCdPessoaFinal.AutoRedraw = True
    Me.mskCdPessoaFinal.Caption = "Código Final:"
    Me.mskCdPessoaFinal.ConsiderNullAsZero = False
    Me.mskCdPessoaFinal.DataType = PrilaLio.BravoVexDataType.Numeric
    Me.mskCdPessoaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskCdPessoaFinal.HelpButton = True
    Me.mskCdPessoaFinal.KeyPreview = True
    Me.mskCdPessoaFinal.Location = New System.Drawing.Point(18, 40)
    Me.mskCdPessoaFinal.Mask = "#######"
    Me.mskCdPessoaFinal.Name = "mskCdPessoaFinal"
    Me.mskCdPessoaFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
    Me.mskCdPessoaFinal.Size = New System.Drawing.Size(151, 20)
    Me.mskCdPessoaFinal.TabIndex = 1
    '
    'optSelecao_001
    '
    Me.optSelecao_001.BackColor = System.Drawing.SystemColors.Control
    Me.optSelecao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSelecao_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSelecao_001.Location = New System.Drawing.Point(256, 13)
    Me.optSelecao_001.Name = "optSelecao_001"
    Me.optSelecao_001.Size = New System.Drawing.Size(91, 18)
    Me.optSelecao_001.TabIndex = 1
    Me.optSelecao_001.TabStop = True
    Me.optSelecao_001.Text = "Por &Nome"
    Me.optSelecao_001.UseVisualStyleBackColor = False
    '
    'optSelecao_000
    '
    Me.optSelecao_000.BackColor = System.Drawing.SystemColors.Control
    Me.optSelecao_000.Checked = True
    Me.optSelecao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSelecao_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSelecao_000.Location = New System.Drawing.Point(104, 13)
    Me.optSelecao_000.Name = "optSelecao_000"
    Me.optSelecao_000.Size = New System.Drawing.Size(91, 18)
    Me.optSelecao_000.TabIndex = 0
    Me.optSelecao_000.TabStop = True
    Me.optSelecao_000.Text = "Por &Código"
    Me.optSelecao_000.UseVisualStyleBackColor = False
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me.optPessoas_002)
    Me.Frame1.Controls.Add(Me.optPessoas_001)
    Me.Frame1.Controls.Add(Me.optPessoas_000)
    Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame1.Location = New System.Drawing.Point(8, 48)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.Size = New System.Drawing.Size(393, 49)
    Me.Frame1.TabIndex = 0
    Me.Frame1.TabStop = False
    Me.Frame1.Text = "Listar Pessoas"
    '
    'optPessoas_002
    '
    Me.optPessoas_002.BackColor = System.Drawing.SystemColors.Control
    Me.optPessoas_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optPessoas_002.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optPessoas_002.Location = New System.Drawing.Point(268, 20)
    Me.optPessoas_002.Name = "optPessoas_002"
    Me.optPessoas_002.Size = New System.Drawing.Size(123, 18)
    Me.optPessoas_002.TabIndex = 2
    Me.optPessoas_002.TabStop = True
    Me.optPessoas_002.Text = "Somente Juízes"
    Me.optPessoas_002.UseVisualStyleBackColor = False
    '
    'optPessoas_001
    '
    Me.optPessoas_001.BackColor = System.Drawing.SystemColors.Control
    Me.optPessoas_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optPessoas_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optPessoas_001.Location = New System.Drawing.Point(105, 20)
    Me.optPessoas_001.Name = "optPessoas_001"
    Me.optPessoas_001.Size = New System.Drawing.Size(131, 18)
    Me.optPessoas_001.TabIndex = 1
    Me.optPessoas_001.TabStop = True
    Me.optPessoas_001.Text = "Somente Advogados"
    Me.optPessoas_001.UseVisualStyleBackColor = False
    '
    'optPessoas_000
    '
    Me.optPessoas_000.BackColor = System.Drawing.SystemColors.Control
    Me.optPessoas_000.Checked = True
    Me.optPessoas_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optPessoas_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optPessoas_000.Location = New System.Drawing.Point(18, 20)
    Me.optPessoas_000.Name = "optPessoas_000"
    Me.optPessoas_000.Size = New System.Drawing.Size(75, 18)
    Me.optPessoas_000.TabIndex = 0
    Me.optPessoas_000.TabStop = True
    Me.optPessoas_000.Text = "Todas"
    Me.optPessoas_000.UseVisualStyleBackColor = False
    '
    'fra
    '
    Me.fra.BackColor = System.Drawing.SystemColors.Control
    Me.fra.Controls.Add(Me.optClassificacao_001)
    Me.fra.Controls.Add(Me.optClassificacao_000)
    Me.fra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fra.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fra.Location = New System.Drawing.Point(8, 211)
    Me.fra.Name = "fra"
    Me.fra.Size = New System.Drawing.Size(393, 49)
    Me.fra.TabIndex = 2
    Me.fra.TabStop = False
    Me.fra.Text = "Classificação"
    '
    'optClassificacao_001
    '
    Me.optClassificacao_001.BackColor = System.Drawing.SystemColors.Control
    Me.optClassificacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optClassificacao_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optClassificacao_001.Location = New System.Drawing.Point(256, 20)
    Me.optClassificacao_001.Name = "optClassificacao_001"
    Me.optClassificacao_001.Size = New System.Drawing.Size(99, 18)
    Me.optClassificacao_001.TabIndex = 1
    Me.optClassificacao_001.TabStop = True
    Me.optClassificacao_001.Text = "Numérica"
    Me.optClassificacao_001.UseVisualStyleBackColor = False
    '
    'optClassificacao_000
    '
    Me.optClassificacao_000.BackColor = System.Drawing.SystemColors.Control
    Me.optClassificacao_000.Checked = True
    Me.optClassificacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optClassificacao_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optClassificacao_000.Location = New System.Drawing.Point(104, 20)
    Me.optClassificacao_000.Name = "optClassificacao_000"
    Me.optClassificacao_000.Size = New System.Drawing.Size(91, 18)
    Me.optClassificacao_000.TabIndex = 0
    Me.optClassificacao_000.TabStop = True
    Me.optClassificacao_000.Text = "Alfabética"
    Me.optClassificacao_000.UseVisualStyleBackColor = False
    '
    'frmRelPessoas
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(409, 317)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.Frame5)
    Me.Controls.Add(Me.Frame2)
    Me.Controls.Add(Me.Frame1)
    Me.Controls.Add(Me.fra)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(108, 106)
    Me.MaxButton = False
    Me.MDIChild = True
    Me.Name = "frmRelPessoas"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Relação de Pessoas"
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Frame5.ResumeLayout(False)
    Me.Frame2.ResumeLayout(False)
    Me.fraPorNome.ResumeLayout(False)
    CType(Me.msknmInicial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.msknmFinal, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraPorCodigo.ResumeLayout(False)
    CType(Me.mskcdPessoaInicial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskCdPessoaFinal, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Frame1.ResumeLayout(False)
    Me.fra.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
#End Region
End Class
