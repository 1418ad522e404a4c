<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSenha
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSenha))
        Me.chkLembrar = New PrilaLio.SUCheckBox()
        Me.picCadeado = New PrilaLio.SUPictureBox()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.mskNovaSenha = New PrilaLio.BravoVex()
        Me.mskDsSenha = New PrilaLio.BravoVex()
        Me.mskNmUsuario = New PrilaLio.BravoVex()
        Me.Line1 = New PrilaLio.SULine()
        Me.Line2 = New PrilaLio.SULine()
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNovaSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDsSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkLembrar
        '
        Me.chkLembrar.BackColor = System.Drawing.SystemColors.Control
        Me.chkLembrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLembrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLembrar.Location = New System.Drawing.Point(20, 112)
        Me.chkLembrar.Name = "chkLembrar"
        Me.chkLembrar.Size = New System.Drawing.Size(101, 17)
        Me.chkLembrar.TabIndex = 5
        Me.chkLembrar.Text = "&Lembrar-me"
        '
        'picCadeado
        '
        Me.picCadeado.AutoRedraw = True
        Me.picCadeado.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picCadeado.BackColor = System.Drawing.SystemColors.Control
        Me.picCadeado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picCadeado.BorderStyle = VBLibrary.VB6BorderStyleConstants.None1
        Me.picCadeado.Enabled = False
        Me.picCadeado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCadeado.Location = New System.Drawing.Point(17, 13)
        Me.picCadeado.Name = "picCadeado"
        Me.picCadeado.Size = New System.Drawing.Size(67, 73)
        Me.picCadeado.TabIndex = 6
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.HelpContextID = 990010000
        Me.cmdOK.Location = New System.Drawing.Point(173, 108)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(83, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&Entra"
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 990010000
        Me.cmdCancela.Location = New System.Drawing.Point(260, 108)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(79, 25)
        Me.cmdCancela.TabIndex = 4
        Me.cmdCancela.Text = "&Cancela"
        '
        'mskNovaSenha
        '
        Me.mskNovaSenha.Caption = "Nova Senha:"
        Me.mskNovaSenha.ConsiderNullAsZero = False
        Me.mskNovaSenha.Enabled = False
        Me.mskNovaSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNovaSenha.HelpContextID = 990010003
        Me.mskNovaSenha.Location = New System.Drawing.Point(92, 64)
        Me.mskNovaSenha.MaxLength = 39
        Me.mskNovaSenha.Name = "mskNovaSenha"
        Me.mskNovaSenha.PasswordChar = "*"
        Me.mskNovaSenha.Size = New System.Drawing.Size(246, 19)
        Me.mskNovaSenha.TabIndex = 2
        Me.mskNovaSenha.Text = ""
        '
        'mskDsSenha
        '
        Me.mskDsSenha.Caption = "Senha:"
        Me.mskDsSenha.ConsiderNullAsZero = False
        Me.mskDsSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDsSenha.HelpContextID = 990010002
        Me.mskDsSenha.Location = New System.Drawing.Point(120, 38)
        Me.mskDsSenha.MaxLength = 39
        Me.mskDsSenha.Name = "mskDsSenha"
        Me.mskDsSenha.PasswordChar = "*"
        Me.mskDsSenha.Size = New System.Drawing.Size(218, 19)
        Me.mskDsSenha.TabIndex = 1
        Me.mskDsSenha.Text = ""
        '
        'mskNmUsuario
        '
        Me.mskNmUsuario.Caption = "Usuário:"
        Me.mskNmUsuario.ConsiderNullAsZero = False
        Me.mskNmUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmUsuario.HelpContextID = 990010001
        Me.mskNmUsuario.Location = New System.Drawing.Point(116, 12)
        Me.mskNmUsuario.MaxLength = 30
        Me.mskNmUsuario.Name = "mskNmUsuario"
        Me.mskNmUsuario.Size = New System.Drawing.Size(222, 19)
        Me.mskNmUsuario.TabIndex = 0
        Me.mskNmUsuario.Text = ""
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Name = "Line1"
        Me.Line1.Name6 = "Line1"
        Me.Line1.ParentForm = Me
        Me.Line1.X1 = CType(0.0!, Single)
        Me.Line1.X2 = CType(6000.0!, Single)
        Me.Line1.Y1 = CType(1440.0!, Single)
        Me.Line1.Y2 = CType(1440.0!, Single)
        '
        'Line2
        '
        Me.Line2.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2.Name = "Line2"
        Me.Line2.Name6 = "Line2"
        Me.Line2.ParentForm = Me
        Me.Line2.X1 = CType(0.0!, Single)
        Me.Line2.X2 = CType(6000.0!, Single)
        Me.Line2.Y1 = CType(1455.0!, Single)
        Me.Line2.Y2 = CType(1455.0!, Single)
        '
        'frmSenha
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedDialog
        Me.ClientSize = New System.Drawing.Size(354, 143)
        Me.HelpContextID = 990010000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(258, 329)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmSenha"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.Manual
        Me.Text = "Identificação do Usuário"
        Me.Controls.Add(Me.chkLembrar)
        Me.Controls.Add(Me.picCadeado)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.mskNovaSenha)
        Me.Controls.Add(Me.mskDsSenha)
        Me.Controls.Add(Me.mskNmUsuario)
        CType(Me.picCadeado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNovaSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDsSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkLembrar As PrilaLio.SUCheckBox
    Public WithEvents picCadeado As PrilaLio.SUPictureBox
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents mskNovaSenha As PrilaLio.BravoVex
    Public WithEvents mskDsSenha As PrilaLio.BravoVex
    Public WithEvents mskNmUsuario As PrilaLio.BravoVex
    Public WithEvents Line1 As PrilaLio.SULine
    Public WithEvents Line2 As PrilaLio.SULine
End Class
