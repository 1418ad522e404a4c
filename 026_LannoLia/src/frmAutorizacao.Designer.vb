<VBLibrary.VB6Object("dorsaBex.frmAutorizacao")>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAutorizacao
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutorizacao))
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.mskDsSenha = New PrilaLio.BravoVex()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.mskNmUsuario = New PrilaLio.BravoVex()
        Me.picCadeado = New PrilaLio.SUPictureBox()
        Me.mskSenhaTemporaria = New PrilaLio.BravoVex()
        Me.lblMensagem = New PrilaLio.SULabel()
        Me.Line1 = New PrilaLio.SULine()
        Me.Line2 = New PrilaLio.SULine()
        CType(Me.mskDsSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSenhaTemporaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(244, 106)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(78, 25)
        Me.cmdCancela.TabIndex = 4
        Me.cmdCancela.Text = "&Cancela"
        '
        'mskDsSenha
        '
        Me.mskDsSenha.Caption = "Senha:"
        Me.mskDsSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDsSenha.HelpContextID = 990220002
        Me.mskDsSenha.Location = New System.Drawing.Point(85, 71)
        Me.mskDsSenha.MaxLength = 99
        Me.mskDsSenha.Name = "mskDsSenha"
        Me.mskDsSenha.PasswordChar = "*"
        Me.mskDsSenha.Size = New System.Drawing.Size(237, 19)
        Me.mskDsSenha.TabIndex = 1
        Me.mskDsSenha.Text = ""
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(162, 106)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        '
        'mskNmUsuario
        '
        Me.mskNmUsuario.Caption = "Usuário:"
        Me.mskNmUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmUsuario.HelpButton = True
        Me.mskNmUsuario.HelpContextID = 990220001
        Me.mskNmUsuario.Location = New System.Drawing.Point(81, 44)
        Me.mskNmUsuario.MaxLength = 30
        Me.mskNmUsuario.Name = "mskNmUsuario"
        Me.mskNmUsuario.Size = New System.Drawing.Size(241, 19)
        Me.mskNmUsuario.TabIndex = 0
        Me.mskNmUsuario.Text = ""
        '
        'picCadeado
        '
        Me.picCadeado.AutoRedraw = True
        Me.picCadeado.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCadeado.BackColor = System.Drawing.SystemColors.Control
        Me.picCadeado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCadeado.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picCadeado.Enabled = False
        Me.picCadeado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCadeado.Location = New System.Drawing.Point(8, 19)
        Me.picCadeado.Name = "picCadeado"
        Me.picCadeado.Size = New System.Drawing.Size(67, 73)
        Me.picCadeado.TabIndex = 6
        '
        'mskSenhaTemporaria
        '
        Me.mskSenhaTemporaria.Caption = "Senha Temporária:"
        Me.mskSenhaTemporaria.ConsiderNullAsZero = False
        Me.mskSenhaTemporaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSenhaTemporaria.Location = New System.Drawing.Point(28, 144)
        Me.mskSenhaTemporaria.MaxLength = 10
        Me.mskSenhaTemporaria.Name = "mskSenhaTemporaria"
        Me.mskSenhaTemporaria.PasswordChar = "*"
        Me.mskSenhaTemporaria.Size = New System.Drawing.Size(293, 19)
        Me.mskSenhaTemporaria.StringCase = PrilaLio.BravoVexStringCase.MaskUpper
        Me.mskSenhaTemporaria.TabIndex = 2
        Me.mskSenhaTemporaria.Text = ""
        Me.mskSenhaTemporaria.Visible = False
        '
        'lblMensagem
        '
        Me.lblMensagem.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblMensagem.AutoSize = False
        Me.lblMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem.Location = New System.Drawing.Point(98, 8)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(205, 29)
        Me.lblMensagem.TabIndex = 5
        Me.lblMensagem.Text = "O acesso a esta opção requer a autorização de um usuário qualificado."
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Name = "Line1"
        Me.Line1.Name6 = "Line1"
        Me.Line1.ParentForm = Me
        Me.Line1.X1 = 0!
        Me.Line1.X2 = 5500!
        Me.Line1.Y1 = 1470!
        Me.Line1.Y2 = 1470!
        '
        'Line2
        '
        Me.Line2.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2.Name = "Line2"
        Me.Line2.Name6 = "Line2"
        Me.Line2.ParentForm = Me
        Me.Line2.X1 = -120!
        Me.Line2.X2 = 5500!
        Me.Line2.Y1 = 1485!
        Me.Line2.Y2 = 1485!
        '
        'frmAutorizacao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(330, 135)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 990220000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(433, 284)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmAutorizacao"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Autorização"
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.mskDsSenha)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.mskNmUsuario)
        Me.Controls.Add(Me.picCadeado)
        Me.Controls.Add(Me.mskSenhaTemporaria)
        Me.Controls.Add(Me.lblMensagem)
        CType(Me.mskDsSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSenhaTemporaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents mskDsSenha As PrilaLio.BravoVex
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents mskNmUsuario As PrilaLio.BravoVex
    Public WithEvents picCadeado As PrilaLio.SUPictureBox
    Public WithEvents mskSenhaTemporaria As PrilaLio.BravoVex
    Public WithEvents lblMensagem As PrilaLio.SULabel
    Public WithEvents Line1 As PrilaLio.SULine
    Public WithEvents Line2 As PrilaLio.SULine
End Class
