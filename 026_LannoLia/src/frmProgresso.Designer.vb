<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgresso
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

    Public lblMensagem As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgresso))
        Me.pgbProgresso = New PrilaLio.SUProgressBar()
        Me.timTempo = New PrilaLio.SUTimer(Me.components)
        Me.aniImagem = New PrilaLio.SUImage()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.lblMensagem_004 = New PrilaLio.SULabel()
        Me.lblMensagem_003 = New PrilaLio.SULabel()
        Me.Line2 = New PrilaLio.SULine()
        Me.Line1 = New PrilaLio.SULine()
        Me.lblMensagem_002 = New PrilaLio.SULabel()
        Me.lblMensagem_001 = New PrilaLio.SULabel()
        Me.Shape1 = New PrilaLio.SUShape()
        CType(Me.aniImagem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pgbProgresso
        '
        Me.pgbProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pgbProgresso.Location = New System.Drawing.Point(48, 76)
        Me.pgbProgresso.Name = "pgbProgresso"
        Me.pgbProgresso.Size = New System.Drawing.Size(33, 13)
        Me.pgbProgresso.TabIndex = 6
        Me.pgbProgresso.Visible = False
        '
        'timTempo
        '
        Me.timTempo.Enabled = False
        Me.timTempo.Interval = 1000
        Me.timTempo.Name = "timTempo"
        Me.timTempo.Name6 = "timTempo"
        Me.timTempo.ParentForm = Me
        '
        'aniImagem
        '
        Me.aniImagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aniImagem.Location = New System.Drawing.Point(2, 48)
        Me.aniImagem.Name = "aniImagem"
        Me.aniImagem.Size = New System.Drawing.Size(36, 35)
        Me.aniImagem.Stretch = False
        Me.aniImagem.TabIndex = 4
        Me.aniImagem.TabStop = False
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(100, 92)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(69, 25)
        Me.cmdCancela.TabIndex = 2
        Me.cmdCancela.Text = "&Cancela"
        '
        'lblMensagem_004
        '
        Me.lblMensagem_004.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblMensagem_004.AutoSize = True
        Me.lblMensagem_004.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem_004.Location = New System.Drawing.Point(132, 68)
        Me.lblMensagem_004.Name = "lblMensagem_004"
        Me.lblMensagem_004.Size = New System.Drawing.Size(5, 13)
        Me.lblMensagem_004.TabIndex = 5
        '
        'lblMensagem_003
        '
        Me.lblMensagem_003.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblMensagem_003.AutoSize = True
        Me.lblMensagem_003.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem_003.Location = New System.Drawing.Point(132, 48)
        Me.lblMensagem_003.Name = "lblMensagem_003"
        Me.lblMensagem_003.Size = New System.Drawing.Size(5, 13)
        Me.lblMensagem_003.TabIndex = 3
        '
        'Line2
        '
        Me.Line2.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2.Name = "Line2"
        Me.Line2.Name6 = "Line2"
        Me.Line2.ParentForm = Me
        Me.Line2.X1 = 615.0!
        Me.Line2.X2 = 615.0!
        Me.Line2.Y1 = 0!
        Me.Line2.Y2 = 1860.0!
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1.Name = "Line1"
        Me.Line1.Name6 = "Line1"
        Me.Line1.ParentForm = Me
        Me.Line1.X1 = 600.0!
        Me.Line1.X2 = 600.0!
        Me.Line1.Y1 = 0!
        Me.Line1.Y2 = 1860.0!
        '
        'lblMensagem_002
        '
        Me.lblMensagem_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblMensagem_002.AutoSize = True
        Me.lblMensagem_002.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem_002.Location = New System.Drawing.Point(132, 28)
        Me.lblMensagem_002.Name = "lblMensagem_002"
        Me.lblMensagem_002.Size = New System.Drawing.Size(5, 13)
        Me.lblMensagem_002.TabIndex = 1
        '
        'lblMensagem_001
        '
        Me.lblMensagem_001.AutoSize = True
        Me.lblMensagem_001.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem_001.Location = New System.Drawing.Point(56, 8)
        Me.lblMensagem_001.Name = "lblMensagem_001"
        Me.lblMensagem_001.Size = New System.Drawing.Size(3, 13)
        Me.lblMensagem_001.TabIndex = 0
        '
        'Shape1
        '
        Me.Shape1.BorderColor = System.Drawing.Color.White
        Me.Shape1.BorderStyle = VBLibrary.VBRUN.BorderStyleConstants.vbTransparent
        Me.Shape1.FillColor = System.Drawing.Color.White
        Me.Shape1.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.Shape1.Height = 1875.0!
        Me.Shape1.Left = 0!
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Name6 = "Shape1"
        Me.Shape1.ParentForm = Me
        Me.Shape1.Top = 0!
        Me.Shape1.Width = 615.0!
        '
        'frmProgresso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(257, 124)
        Me.ControlBox = False
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(337, 278)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmProgresso"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Controls.Add(Me.pgbProgresso)
        Me.Controls.Add(Me.aniImagem)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.lblMensagem_004)
        Me.Controls.Add(Me.lblMensagem_003)
        Me.Controls.Add(Me.lblMensagem_002)
        Me.Controls.Add(Me.lblMensagem_001)
        CType(Me.aniImagem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents pgbProgresso As PrilaLio.SUProgressBar
    Public WithEvents timTempo As PrilaLio.SUTimer
    Public WithEvents aniImagem As PrilaLio.SUImage
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents lblMensagem_004 As PrilaLio.SULabel
    Public WithEvents lblMensagem_003 As PrilaLio.SULabel
    Public WithEvents Line2 As PrilaLio.SULine
    Public WithEvents Line1 As PrilaLio.SULine
    Public WithEvents lblMensagem_002 As PrilaLio.SULabel
    Public WithEvents lblMensagem_001 As PrilaLio.SULabel
    Public WithEvents Shape1 As PrilaLio.SUShape
End Class
