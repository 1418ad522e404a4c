Imports VBLibrary
Imports PrilaLio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmToken
    Inherits PrilaLio.SUForm

#Region "Form Inherits Controlado"
    Public WithEvents cmdToken As PrilaLio.SUCommandButton
    Public WithEvents picSenha As PrilaLio.SUPictureBox
    Public WithEvents mskUsuario As PrilaLio.BravoVex
    Public WithEvents mskSenha As PrilaLio.BravoVex
    Public WithEvents picToken As PrilaLio.SUPictureBox
    Public WithEvents txtHash As PrilaLio.BravoVex
    Public WithEvents cmdCopia As PrilaLio.SUFocuslessButton
    Public WithEvents mskToken As PrilaLio.BravoVex
    Public WithEvents cmdCola As PrilaLio.SUFocuslessButton
    Public WithEvents picMensagem As PrilaLio.SUPictureBox
    Public WithEvents Image1 As PrilaLio.SUImage
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents cmdConfirma As PrilaLio.SUCommandButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents Line1_001 As PrilaLio.SULine
    Public WithEvents Line2_001 As PrilaLio.SULine
#End Region

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToken))
        Me.cmdToken = New PrilaLio.SUCommandButton()
        Me.picSenha = New PrilaLio.SUPictureBox()
        Me.mskUsuario = New PrilaLio.BravoVex()
        Me.mskSenha = New PrilaLio.BravoVex()
        Me.picToken = New PrilaLio.SUPictureBox()
        Me.txtHash = New PrilaLio.BravoVex()
        Me.cmdCopia = New PrilaLio.SUFocuslessButton()
        Me.mskToken = New PrilaLio.BravoVex()
        Me.cmdCola = New PrilaLio.SUFocuslessButton()
        Me.picMensagem = New PrilaLio.SUPictureBox()
        Me.Image1 = New PrilaLio.SUImage()
        Me.Label2 = New PrilaLio.SULabel()
        Me.cmdConfirma = New PrilaLio.SUCommandButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.Line1_001 = New PrilaLio.SULine()
        Me.Line2_001 = New PrilaLio.SULine()
        CType(Me.picSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picSenha.SuspendLayout()
        CType(Me.mskUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSenha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picToken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picToken.SuspendLayout()
        CType(Me.txtHash, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskToken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMensagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMensagem.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdToken
        '
        Me.cmdToken.BackColor = System.Drawing.SystemColors.Control
        Me.cmdToken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdToken.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdToken.Location = New System.Drawing.Point(12, 178)
        Me.cmdToken.Name = "cmdToken"
        Me.cmdToken.Size = New System.Drawing.Size(77, 25)
        Me.cmdToken.TabIndex = 8
        Me.cmdToken.Text = "&Token"
        Me.cmdToken.UseVisualStyleBackColor = False
        Me.cmdToken.Visible = False
        '
        'picSenha
        '
        Me.picSenha.BackColor = System.Drawing.SystemColors.Control
        Me.picSenha.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picSenha.Controls.Add(Me.mskUsuario)
        Me.picSenha.Controls.Add(Me.mskSenha)
        Me.picSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSenha.ForeColor = System.Drawing.SystemColors.Control
        Me.picSenha.Location = New System.Drawing.Point(19, 55)
        Me.picSenha.Name = "picSenha"
        Me.picSenha.Size = New System.Drawing.Size(337, 65)
        Me.picSenha.TabIndex = 3
        Me.picSenha.Visible = False
        '
        'mskUsuario
        '
        Me.mskUsuario.Caption = "Usuário:"
        Me.mskUsuario.ConsiderNullAsZero = False
        Me.mskUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUsuario.KeyPreview = True
        Me.mskUsuario.Location = New System.Drawing.Point(16, 8)
        Me.mskUsuario.MaxLength = 99
        Me.mskUsuario.Name = "mskUsuario"
        Me.mskUsuario.Size = New System.Drawing.Size(309, 20)
        Me.mskUsuario.TabIndex = 3
        '
        'mskSenha
        '
        Me.mskSenha.Caption = "Senha:"
        Me.mskSenha.ConsiderNullAsZero = False
        Me.mskSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSenha.KeyPreview = True
        Me.mskSenha.Location = New System.Drawing.Point(20, 40)
        Me.mskSenha.MaxLength = 99
        Me.mskSenha.Name = "mskSenha"
        Me.mskSenha.PasswordChar = "*"
        Me.mskSenha.Size = New System.Drawing.Size(305, 20)
        Me.mskSenha.TabIndex = 4
        '
        'picToken
        '
        Me.picToken.AutoRedraw = True
        Me.picToken.BackColor = System.Drawing.SystemColors.Control
        Me.picToken.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picToken.Controls.Add(Me.txtHash)
        Me.picToken.Controls.Add(Me.cmdCopia)
        Me.picToken.Controls.Add(Me.mskToken)
        Me.picToken.Controls.Add(Me.cmdCola)
        Me.picToken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picToken.ForeColor = System.Drawing.SystemColors.Control
        Me.picToken.Location = New System.Drawing.Point(36, 80)
        Me.picToken.Name = "picToken"
        Me.picToken.Size = New System.Drawing.Size(333, 65)
        Me.picToken.TabIndex = 0
        '
        'txtHash
        '
        Me.txtHash.BackColor = System.Drawing.SystemColors.Control
        Me.txtHash.Caption = "Chave:"
        Me.txtHash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHash.KeyPreview = True
        Me.txtHash.Location = New System.Drawing.Point(19, 8)
        Me.txtHash.MaxLength = 32767
        Me.txtHash.Name = "txtHash"
        Me.txtHash.Size = New System.Drawing.Size(281, 20)
        Me.txtHash.TabIndex = 1
        Me.txtHash.Text = "0985100000000"
        '
        'cmdCopia
        '
        Me.cmdCopia.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCopia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCopia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopia.Image = CType(resources.GetObject("cmdCopia.Image"), System.Drawing.Image)
        Me.cmdCopia.Location = New System.Drawing.Point(304, 8)
        Me.cmdCopia.Name = "cmdCopia"
        Me.cmdCopia.Picture = CType(resources.GetObject("cmdCopia.Picture"), System.Drawing.Image)
        Me.cmdCopia.Size = New System.Drawing.Size(19, 19)
        Me.cmdCopia.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdCopia.TabIndex = 2
        Me.cmdCopia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCopia.UseVisualStyleBackColor = False
        '
        'mskToken
        '
        Me.mskToken.Caption = "Token:"
        Me.mskToken.ConsiderNullAsZero = False
        Me.mskToken.ConsiderNumberAsString = True
        Me.mskToken.DataType = PrilaLio.BravoVexDataType.smFxNumero
        Me.mskToken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskToken.HelpContextID = 990280002
        Me.mskToken.KeyPreview = True
        Me.mskToken.Location = New System.Drawing.Point(18, 40)
        Me.mskToken.Mask = "000000"
        Me.mskToken.Name = "mskToken"
        Me.mskToken.Size = New System.Drawing.Size(282, 20)
        Me.mskToken.StringCase = PrilaLio.BravoVexStringCase.smCsMaiuscula
        Me.mskToken.TabIndex = 2
        '
        'cmdCola
        '
        Me.cmdCola.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCola.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCola.Image = CType(resources.GetObject("cmdCola.Image"), System.Drawing.Image)
        Me.cmdCola.Location = New System.Drawing.Point(304, 40)
        Me.cmdCola.Name = "cmdCola"
        Me.cmdCola.Picture = CType(resources.GetObject("cmdCola.Picture"), System.Drawing.Image)
        Me.cmdCola.Size = New System.Drawing.Size(19, 19)
        Me.cmdCola.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdCola.TabIndex = 3
        Me.cmdCola.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCola.UseVisualStyleBackColor = False
        '
        'picMensagem
        '
        Me.picMensagem.BackColor = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.picMensagem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMensagem.Controls.Add(Me.Image1)
        Me.picMensagem.Controls.Add(Me.Label2)
        Me.picMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMensagem.ForeColor = System.Drawing.SystemColors.Control
        Me.picMensagem.Location = New System.Drawing.Point(0, 0)
        Me.picMensagem.Name = "picMensagem"
        Me.picMensagem.Size = New System.Drawing.Size(453, 57)
        Me.picMensagem.TabIndex = 6
        '
        'Image1
        '
        Me.Image1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(12, 9)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(33, 39)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(68, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(349, 49)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "A execução desta ação é restrita à técnicos da GARMETIX. Em caso de dúvidas, entre e" &
    "m contato com a Central de Atendimento do produto."
        '
        'cmdConfirma
        '
        Me.cmdConfirma.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirma.HelpContextID = 990280000
        Me.cmdConfirma.Location = New System.Drawing.Point(240, 178)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(77, 25)
        Me.cmdConfirma.TabIndex = 5
        Me.cmdConfirma.Text = "C&onfirma"
        Me.cmdConfirma.UseVisualStyleBackColor = False
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 990280000
        Me.cmdCancela.Location = New System.Drawing.Point(328, 178)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(77, 25)
        Me.cmdCancela.TabIndex = 7
        Me.cmdCancela.Text = "&Cancela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'Line1_001
        '
        Me.Line1_001.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1_001.Container = CType(Me, Object)
        Me.Line1_001.Name = "Line1_001"
        Me.Line1_001.Name6 = "Line1_001"
        Me.Line1_001.ParentForm = CType(Me, VBLibrary.IVB6ComponentContainer)
        Me.Line1_001.X1 = -60!
        Me.Line1_001.X2 = 7500!
        Me.Line1_001.Y1 = 2550!
        Me.Line1_001.Y2 = 2550!
        '
        'Line2_001
        '
        Me.Line2_001.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2_001.Container = CType(Me, Object)
        Me.Line2_001.Name = "Line2_001"
        Me.Line2_001.Name6 = "Line2_001"
        Me.Line2_001.ParentForm = CType(Me, VBLibrary.IVB6ComponentContainer)
        Me.Line2_001.X1 = -60!
        Me.Line2_001.X2 = 7500!
        Me.Line2_001.Y1 = 2565!
        Me.Line2_001.Y2 = 2565!
        '
        'frmToken
        '
        Me.AcceptButton = Me.cmdConfirma
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.CancelButton = Me.cmdCancela
        Me.ClientSize = New System.Drawing.Size(422, 212)
        Me.Controls.Add(Me.cmdToken)
        Me.Controls.Add(Me.picToken)
        Me.Controls.Add(Me.picSenha)
        Me.Controls.Add(Me.picMensagem)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.cmdCancela)
        Me.HelpContextID = 990280000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(269, 166)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmToken"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Acesso Restrito"
        CType(Me.picSenha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picSenha.ResumeLayout(False)
        CType(Me.mskUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSenha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picToken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picToken.ResumeLayout(False)
        CType(Me.txtHash, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskToken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMensagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMensagem.ResumeLayout(False)
        Me.picMensagem.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
