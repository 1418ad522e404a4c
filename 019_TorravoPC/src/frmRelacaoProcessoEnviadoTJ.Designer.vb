<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelacaoProcessoEnviadoTJ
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
        Dim SbbButtonBar_B05 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SbbButtonBar_B06 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelacaoProcessoEnviadoTJ))
        Me.chkObservacao = New PrilaLio.SUCheckBox()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.lblMsgEstado = New PrilaLio.SULabel()
        Me.Frame1 = New PrilaLio.SUFrameNoBorder()
        Me.optEscolha_001 = New PrilaLio.SUOptionButton()
        Me.optEscolha_000 = New PrilaLio.SUOptionButton()
        Me.Label3 = New PrilaLio.SULabel()
        Me.cmbVara = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskcdEnvio = New PrilaLio.BravoVex()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1_004 = New PrilaLio.SULabel()
        Me.lblProcInicial = New PrilaLio.SULabel()
        Me.Label1_005 = New PrilaLio.SULabel()
        Me.lblProcFinal = New PrilaLio.SULabel()
        Me.Label1_006 = New PrilaLio.SULabel()
        Me.lblDtEnvio = New PrilaLio.SULabel()
        Me.Label1_007 = New PrilaLio.SULabel()
        Me.lblQuantProcessos = New PrilaLio.SULabel()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkObservacao
        '
        Me.chkObservacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkObservacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkObservacao.Location = New System.Drawing.Point(134, 247)
        Me.chkObservacao.Name = "chkObservacao"
        Me.chkObservacao.Size = New System.Drawing.Size(282, 18)
        Me.chkObservacao.TabIndex = 4
        Me.chkObservacao.Text = "Imprime Código do Processo no Campo Observação"
        Me.chkObservacao.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.lblMsgEstado)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 43)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(417, 49)
        Me.Frame3.TabIndex = 5
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Layout"
        '
        'lblMsgEstado
        '
        Me.lblMsgEstado.BackColor = System.Drawing.Color.White
        Me.lblMsgEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsgEstado.Location = New System.Drawing.Point(16, 16)
        Me.lblMsgEstado.Name = "lblMsgEstado"
        Me.lblMsgEstado.Size = New System.Drawing.Size(389, 26)
        Me.lblMsgEstado.TabIndex = 6
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optEscolha_001)
        Me.Frame1.Controls.Add(Me.optEscolha_000)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 244)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(353, 20)
        Me.Frame1.TabIndex = 18
        Me.Frame1.Text = "Frame1"
        Me.Frame1.Visible = False
        '
        'optEscolha_001
        '
        Me.optEscolha_001.BackColor = System.Drawing.SystemColors.Control
        Me.optEscolha_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEscolha_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEscolha_001.Location = New System.Drawing.Point(224, 0)
        Me.optEscolha_001.Name = "optEscolha_001"
        Me.optEscolha_001.Size = New System.Drawing.Size(91, 18)
        Me.optEscolha_001.TabIndex = 3
        Me.optEscolha_001.TabStop = True
        Me.optEscolha_001.Text = "da Pessoa"
        Me.optEscolha_001.UseVisualStyleBackColor = False
        Me.optEscolha_001.Visible = False
        '
        'optEscolha_000
        '
        Me.optEscolha_000.BackColor = System.Drawing.SystemColors.Control
        Me.optEscolha_000.Checked = True
        Me.optEscolha_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEscolha_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEscolha_000.Location = New System.Drawing.Point(136, 0)
        Me.optEscolha_000.Name = "optEscolha_000"
        Me.optEscolha_000.Size = New System.Drawing.Size(91, 18)
        Me.optEscolha_000.TabIndex = 2
        Me.optEscolha_000.TabStop = True
        Me.optEscolha_000.Text = "do Cadastro"
        Me.optEscolha_000.UseVisualStyleBackColor = False
        Me.optEscolha_000.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Nome e Endereço:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'cmbVara
        '
        Me.cmbVara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVara.Location = New System.Drawing.Point(139, 214)
        Me.cmbVara.Locked6 = True
        Me.cmbVara.Name = "cmbVara"
        Me.cmbVara.Size = New System.Drawing.Size(277, 21)
        Me.cmbVara.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBar_B05.AccessKey = "I"
        SbbButtonBar_B05.Default = True
        SbbButtonBar_B05.Enabled = False
        SbbButtonBar_B05.Text = "Imprime"
        SbbButtonBar_B06.AccessKey = "L"
        SbbButtonBar_B06.CausesValidation = False
        SbbButtonBar_B06.Default = True
        SbbButtonBar_B06.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B05)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B06)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(428, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'mskcdEnvio
        '
        Me.mskcdEnvio.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdEnvio.Caption = "Número do Envio:"
        Me.mskcdEnvio.ConsiderNullAsZero = False
        Me.mskcdEnvio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdEnvio.HelpButton = True
        Me.mskcdEnvio.KeyPreview = True
        Me.mskcdEnvio.Location = New System.Drawing.Point(42, 97)
        Me.mskcdEnvio.Mask = "####"
        Me.mskcdEnvio.Name = "mskcdEnvio"
        Me.mskcdEnvio.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdEnvio.Size = New System.Drawing.Size(153, 20)
        Me.mskcdEnvio.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(105, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Vara:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_004
        '
        Me.Label1_004.AutoSize = True
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(53, 123)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(84, 13)
        Me.Label1_004.TabIndex = 16
        Me.Label1_004.Text = "Processo Inicial:"
        Me.Label1_004.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcInicial
        '
        Me.lblProcInicial.BackColor = System.Drawing.Color.White
        Me.lblProcInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcInicial.Location = New System.Drawing.Point(139, 123)
        Me.lblProcInicial.Name = "lblProcInicial"
        Me.lblProcInicial.Size = New System.Drawing.Size(97, 13)
        Me.lblProcInicial.TabIndex = 15
        '
        'Label1_005
        '
        Me.Label1_005.AutoSize = True
        Me.Label1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_005.Location = New System.Drawing.Point(58, 147)
        Me.Label1_005.Name = "Label1_005"
        Me.Label1_005.Size = New System.Drawing.Size(79, 13)
        Me.Label1_005.TabIndex = 14
        Me.Label1_005.Text = "Processo Final:"
        Me.Label1_005.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcFinal
        '
        Me.lblProcFinal.BackColor = System.Drawing.Color.White
        Me.lblProcFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcFinal.Location = New System.Drawing.Point(139, 147)
        Me.lblProcFinal.Name = "lblProcFinal"
        Me.lblProcFinal.Size = New System.Drawing.Size(97, 13)
        Me.lblProcFinal.TabIndex = 13
        '
        'Label1_006
        '
        Me.Label1_006.AutoSize = True
        Me.Label1_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_006.Location = New System.Drawing.Point(59, 171)
        Me.Label1_006.Name = "Label1_006"
        Me.Label1_006.Size = New System.Drawing.Size(78, 13)
        Me.Label1_006.TabIndex = 12
        Me.Label1_006.Text = "Data do Envio:"
        Me.Label1_006.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtEnvio
        '
        Me.lblDtEnvio.BackColor = System.Drawing.Color.White
        Me.lblDtEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtEnvio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtEnvio.Location = New System.Drawing.Point(139, 171)
        Me.lblDtEnvio.Name = "lblDtEnvio"
        Me.lblDtEnvio.Size = New System.Drawing.Size(97, 13)
        Me.lblDtEnvio.TabIndex = 11
        '
        'Label1_007
        '
        Me.Label1_007.AutoSize = True
        Me.Label1_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_007.Location = New System.Drawing.Point(5, 195)
        Me.Label1_007.Name = "Label1_007"
        Me.Label1_007.Size = New System.Drawing.Size(132, 13)
        Me.Label1_007.TabIndex = 10
        Me.Label1_007.Text = "Quantidade de Processos:"
        Me.Label1_007.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblQuantProcessos
        '
        Me.lblQuantProcessos.BackColor = System.Drawing.Color.White
        Me.lblQuantProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantProcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQuantProcessos.Location = New System.Drawing.Point(139, 195)
        Me.lblQuantProcessos.Name = "lblQuantProcessos"
        Me.lblQuantProcessos.Size = New System.Drawing.Size(97, 13)
        Me.lblQuantProcessos.TabIndex = 9
        '
        'frmRelacaoProcessoEnviadoTJ
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(428, 289)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkObservacao)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmbVara)
        Me.Controls.Add(Me.mskcdEnvio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1_004)
        Me.Controls.Add(Me.lblProcInicial)
        Me.Controls.Add(Me.Label1_005)
        Me.Controls.Add(Me.lblProcFinal)
        Me.Controls.Add(Me.Label1_006)
        Me.Controls.Add(Me.lblDtEnvio)
        Me.Controls.Add(Me.Label1_007)
        Me.Controls.Add(Me.lblQuantProcessos)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(168, 99)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelacaoProcessoEnviadoTJ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Relação de Processos Enviados ao TJ"
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkObservacao As PrilaLio.SUCheckBox
    Public WithEvents Frame3 As PrilaLio.SUFrame
    Public WithEvents lblMsgEstado As PrilaLio.SULabel
    Public WithEvents Frame1 As PrilaLio.SUFrameNoBorder
    Public WithEvents optEscolha_001 As PrilaLio.SUOptionButton
    Public WithEvents optEscolha_000 As PrilaLio.SUOptionButton
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents cmbVara As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdEnvio As PrilaLio.BravoVex
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label1_004 As PrilaLio.SULabel
    Public WithEvents lblProcInicial As PrilaLio.SULabel
    Public WithEvents Label1_005 As PrilaLio.SULabel
    Public WithEvents lblProcFinal As PrilaLio.SULabel
    Public WithEvents Label1_006 As PrilaLio.SULabel
    Public WithEvents lblDtEnvio As PrilaLio.SULabel
    Public WithEvents Label1_007 As PrilaLio.SULabel
    Public WithEvents lblQuantProcessos As PrilaLio.SULabel
End Class
