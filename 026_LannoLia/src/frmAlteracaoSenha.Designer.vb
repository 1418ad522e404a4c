<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAlteracaoSenha
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlteracaoSenha))
        Me.picCadeado = New PrilaLio.SUPictureBox()
        Me.cmdConfirma = New PrilaLio.SUCommandButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.mskConfirmacaoSenha = New PrilaLio.BravoVex()
        Me.mskNovaSenha = New PrilaLio.BravoVex()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Line1_001 = New PrilaLio.SULine()
        Me.Line2_001 = New PrilaLio.SULine()
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskConfirmacaoSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNovaSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picCadeado
        '
        Me.picCadeado.AutoRedraw = True
        Me.picCadeado.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCadeado.BackColor = System.Drawing.SystemColors.Control
        Me.picCadeado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCadeado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCadeado.Enabled = False
        Me.picCadeado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCadeado.Location = New System.Drawing.Point(8, 8)
        Me.picCadeado.Name = "picCadeado"
        Me.picCadeado.Size = New System.Drawing.Size(75, 73)
        Me.picCadeado.TabIndex = 4
        '
        'cmdConfirma
        '
        Me.AcceptButton = Me.cmdConfirma
        Me.cmdConfirma.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirma.HelpContextID = 990280000
        Me.cmdConfirma.Location = New System.Drawing.Point(160, 94)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(77, 25)
        Me.cmdConfirma.TabIndex = 2
        Me.cmdConfirma.Text = "C&onfirma"
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 990280000
        Me.cmdCancela.Location = New System.Drawing.Point(248, 94)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(77, 25)
        Me.cmdCancela.TabIndex = 3
        Me.cmdCancela.Text = "&Cancela"
        '
        'mskConfirmacaoSenha
        '
        Me.mskConfirmacaoSenha.Caption = "Confirmação:"
        Me.mskConfirmacaoSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfirmacaoSenha.HelpContextID = 990280002
        Me.mskConfirmacaoSenha.Location = New System.Drawing.Point(90, 60)
        Me.mskConfirmacaoSenha.MaxLength = 39
        Me.mskConfirmacaoSenha.Name = "mskConfirmacaoSenha"
        Me.mskConfirmacaoSenha.PasswordChar = "*"
        Me.mskConfirmacaoSenha.Size = New System.Drawing.Size(235, 19)
        Me.mskConfirmacaoSenha.TabIndex = 1
        Me.mskConfirmacaoSenha.Text = ""
        '
        'mskNovaSenha
        '
        Me.mskNovaSenha.Caption = "Senha:"
        Me.mskNovaSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNovaSenha.HelpContextID = 990280001
        Me.mskNovaSenha.Location = New System.Drawing.Point(118, 34)
        Me.mskNovaSenha.MaxLength = 39
        Me.mskNovaSenha.Name = "mskNovaSenha"
        Me.mskNovaSenha.PasswordChar = "*"
        Me.mskNovaSenha.Size = New System.Drawing.Size(207, 19)
        Me.mskNovaSenha.TabIndex = 0
        Me.mskNovaSenha.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(92, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Digite e redigite a sua senha."
        '
        'Line1_001
        '
        Me.Line1_001.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1_001.Name = "Line1_001"
        Me.Line1_001.Name6 = "Line1_001"
        Me.Line1_001.ParentForm = Me
        Me.Line1_001.X1 = 0!
        Me.Line1_001.X2 = 5400.0!
        Me.Line1_001.Y1 = 1290.0!
        Me.Line1_001.Y2 = 1290.0!
        '
        'Line2_001
        '
        Me.Line2_001.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2_001.Name = "Line2_001"
        Me.Line2_001.Name6 = "Line2_001"
        Me.Line2_001.ParentForm = Me
        Me.Line2_001.X1 = 0!
        Me.Line2_001.X2 = 5400.0!
        Me.Line2_001.Y1 = 1305.0!
        Me.Line2_001.Y2 = 1305.0!
        '
        'frmAlteracaoSenha
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(334, 124)
        Me.HelpContextID = 990280000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(269, 166)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmAlteracaoSenha"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Senha"
        Me.Controls.Add(Me.picCadeado)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.mskConfirmacaoSenha)
        Me.Controls.Add(Me.mskNovaSenha)
        Me.Controls.Add(Me.Label1)
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskConfirmacaoSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNovaSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picCadeado As PrilaLio.SUPictureBox
    Public WithEvents cmdConfirma As PrilaLio.SUCommandButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents mskConfirmacaoSenha As PrilaLio.BravoVex
    Public WithEvents mskNovaSenha As PrilaLio.BravoVex
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Line1_001 As PrilaLio.SULine
    Public WithEvents Line2_001 As PrilaLio.SULine
End Class
