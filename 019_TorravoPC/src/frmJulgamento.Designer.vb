<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJulgamento
    Inherits PrilaLio.SUForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonBar_Button01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SbbButtonBar_Button02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJulgamento))
        Me.cmbSituacao = New PrilaLio.SUComboBox()
        Me.cmbJulgamento = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskProcesso = New PrilaLio.BravoVex()
        Me.Label3 = New PrilaLio.SULabel()
        Me.lblDistribuicao = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSituacao
        '
        Me.cmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSituacao.Location = New System.Drawing.Point(136, 122)
        Me.cmbSituacao.Locked6 = True
        Me.cmbSituacao.Name = "cmbSituacao"
        Me.cmbSituacao.Size = New System.Drawing.Size(119, 21)
        Me.cmbSituacao.TabIndex = 3
        '
        'cmbJulgamento
        '
        Me.cmbJulgamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbJulgamento.Location = New System.Drawing.Point(136, 94)
        Me.cmbJulgamento.Locked6 = True
        Me.cmbJulgamento.Name = "cmbJulgamento"
        Me.cmbJulgamento.Size = New System.Drawing.Size(197, 21)
        Me.cmbJulgamento.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBar_Button01.AccessKey = "G"
        SbbButtonBar_Button01.Default = True
        SbbButtonBar_Button01.Enabled = False
        SbbButtonBar_Button01.Text = "Grava"
        SbbButtonBar_Button02.AccessKey = "L"
        SbbButtonBar_Button02.CausesValidation = False
        SbbButtonBar_Button02.Default = True
        SbbButtonBar_Button02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Button01)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Button02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(411, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'mskProcesso
        '
        Me.mskProcesso.AutoRedraw = True
        Me.mskProcesso.Caption = "Processo:"
        Me.mskProcesso.ConsiderNullAsZero = False
        Me.mskProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcesso.HelpButton = True
        Me.mskProcesso.KeyPreview = True
        Me.mskProcesso.Location = New System.Drawing.Point(78, 48)
        Me.mskProcesso.MaxLength = 25
        Me.mskProcesso.Name = "mskProcesso"
        Me.mskProcesso.Size = New System.Drawing.Size(243, 20)
        Me.mskProcesso.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(30, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 15)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Situação:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDistribuicao
        '
        Me.lblDistribuicao.BackColor = System.Drawing.SystemColors.Window
        Me.lblDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistribuicao.Location = New System.Drawing.Point(136, 75)
        Me.lblDistribuicao.Name = "lblDistribuicao"
        Me.lblDistribuicao.Size = New System.Drawing.Size(249, 13)
        Me.lblDistribuicao.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Número da Distribuição:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(30, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Julgamento:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmJulgamento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(411, 161)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbSituacao)
        Me.Controls.Add(Me.cmbJulgamento)
        Me.Controls.Add(Me.mskProcesso)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDistribuicao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(113, 176)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmJulgamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Julgamento"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmbSituacao As PrilaLio.SUComboBox
    Public WithEvents cmbJulgamento As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents mskProcesso As PrilaLio.BravoVex
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents lblDistribuicao As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
