<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelTabelasGerais
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optClassificacao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optClassificacao_000, Me.optClassificacao_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public optClassificacao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
    Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelTabelasGerais))
    Me.fra = New PrilaLio.SUFrame()
    Me.optClassificacao_000 = New PrilaLio.SUOptionButton()
    Me.optClassificacao_001 = New PrilaLio.SUOptionButton()
    Me.cboTabelasGerais = New PrilaLio.SUComboBox()
    Me.sbbButtonBar = New PrilaLio.SUButtonBar()
    Me.Label1 = New PrilaLio.SULabel()
    Me.fra.SuspendLayout()
    CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
    Me.SuspendLayout
    '
    'fra
    '
    Me.fra.BackColor = System.Drawing.SystemColors.Control
    Me.fra.Controls.Add(Me.optClassificacao_000)
    Me.fra.Controls.Add(Me.optClassificacao_001)
    Me.fra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fra.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fra.Location = New System.Drawing.Point(15, 81)
    Me.fra.Name = "fra"
    Me.fra.Size = New System.Drawing.Size(289, 49)
    Me.fra.TabIndex = 3
    Me.fra.TabStop = false
    Me.fra.Text = "Classificação"
    '
    'optClassificacao_000
    '
    Me.optClassificacao_000.BackColor = System.Drawing.SystemColors.Control
    Me.optClassificacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optClassificacao_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optClassificacao_000.Location = New System.Drawing.Point(40, 24)
    Me.optClassificacao_000.Name = "optClassificacao_000"
    Me.optClassificacao_000.Size = New System.Drawing.Size(91, 18)
    Me.optClassificacao_000.TabIndex = 1
    Me.optClassificacao_000.TabStop = true
    Me.optClassificacao_000.Text = "Alfabética"
    Me.optClassificacao_000.UseVisualStyleBackColor = false
    '
    'optClassificacao_001
    '
    Me.optClassificacao_001.BackColor = System.Drawing.SystemColors.Control
    Me.optClassificacao_001.Checked = true
    Me.optClassificacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optClassificacao_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optClassificacao_001.Location = New System.Drawing.Point(176, 24)
    Me.optClassificacao_001.Name = "optClassificacao_001"
    Me.optClassificacao_001.Size = New System.Drawing.Size(99, 18)
    Me.optClassificacao_001.TabIndex = 2
    Me.optClassificacao_001.TabStop = true
    Me.optClassificacao_001.Text = "Numérica"
    Me.optClassificacao_001.UseVisualStyleBackColor = false
    '
    'cboTabelasGerais
    '
    Me.cboTabelasGerais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboTabelasGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboTabelasGerais.Location = New System.Drawing.Point(56, 51)
    Me.cboTabelasGerais.Locked6 = true
    Me.cboTabelasGerais.Name = "cboTabelasGerais"
    Me.cboTabelasGerais.Size = New System.Drawing.Size(217, 21)
    Me.cboTabelasGerais.Sorted = true
    Me.cboTabelasGerais.TabIndex = 0
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.AutoRedraw = true
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    SuButtonBarButton1.AccessKey = "I"
    SuButtonBarButton1.[Default] = true
    SuButtonBarButton1.Text = "Imprime"
    SuButtonBarButton2.AccessKey = "L"
    SuButtonBarButton2.CausesValidation = false
    SuButtonBarButton2.[Default] = true
    SuButtonBarButton2.Text = "Limpa"
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
    Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.KeyPreview = true
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(319, 39)
    Me.sbbButtonBar.TabIndex = 4
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(8, 56)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(41, 13)
    Me.Label1.TabIndex = 5
    Me.Label1.Text = "Tabela:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'frmRelTabelasGerais
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(319, 140)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.fra)
    Me.Controls.Add(Me.cboTabelasGerais)
    Me.Controls.Add(Me.Label1)
    Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
    Me.KeyPreview = true
    Me.Location = New System.Drawing.Point(159, 262)
    Me.MaxButton = false
    Me.MDIChild = true
    Me.Name = "frmRelTabelasGerais"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Gerais"
    Me.fra.ResumeLayout(false)
    CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)

End Sub
    Public WithEvents fra As PrilaLio.SUFrame
    Public WithEvents optClassificacao_000 As PrilaLio.SUOptionButton
    Public WithEvents optClassificacao_001 As PrilaLio.SUOptionButton
    Public WithEvents cboTabelasGerais As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
