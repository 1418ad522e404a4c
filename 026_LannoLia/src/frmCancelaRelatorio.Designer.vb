<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancelaRelatorio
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
    Public WithEvents picFigura As PrilaLio.SUPictureBox
    Public WithEvents fraRelatorio As PrilaLio.SUFrame
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents lblPrimeiraLinha_003 As PrilaLio.SULabel
    Public WithEvents lblnmRelatorio As PrilaLio.SULabel
    Public WithEvents lblPrimeiraLinha_002 As PrilaLio.SULabel
    Public WithEvents lblPrimeiraLinha_001 As PrilaLio.SULabel
    Public WithEvents lblPrimeiraLinha_000 As PrilaLio.SULabel
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.picFigura = New PrilaLio.SUPictureBox()
        Me.fraRelatorio = New PrilaLio.SUFrame()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.lblPrimeiraLinha_003 = New PrilaLio.SULabel()
        Me.lblnmRelatorio = New PrilaLio.SULabel()
        Me.lblPrimeiraLinha_002 = New PrilaLio.SULabel()
        Me.lblPrimeiraLinha_001 = New PrilaLio.SULabel()
        Me.lblPrimeiraLinha_000 = New PrilaLio.SULabel()
        CType(Me.picFigura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraRelatorio.SuspendLayout()
        Me.SuspendLayout()
        '
        'picFigura
        '
        Me.picFigura.AutoRedraw = True
        Me.picFigura.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picFigura.AutoSize = True
        Me.picFigura.BackColor = System.Drawing.SystemColors.Window
        Me.picFigura.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFigura.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6FixedSingle
        Me.picFigura.Enabled = False
        Me.picFigura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFigura.Location = New System.Drawing.Point(8, 210)
        Me.picFigura.Name = "picFigura"
        Me.picFigura.Size = New System.Drawing.Size(59, 51)
        Me.picFigura.TabIndex = 7
        '
        'fraRelatorio
        '
        Me.fraRelatorio.BackColor = System.Drawing.SystemColors.Control
        Me.fraRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraRelatorio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRelatorio.Location = New System.Drawing.Point(8, 3)
        Me.fraRelatorio.Name = "fraRelatorio"
        Me.fraRelatorio.Size = New System.Drawing.Size(278, 169)
        Me.fraRelatorio.TabIndex = 3
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(90, 136)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(98, 25)
        Me.cmdCancela.TabIndex = 5
        Me.cmdCancela.TabStop = False
        Me.cmdCancela.Text = "&Cancela"
        '
        'lblPrimeiraLinha_003
        '
        Me.lblPrimeiraLinha_003.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblPrimeiraLinha_003.AutoSize = False
        Me.lblPrimeiraLinha_003.BackColor = System.Drawing.Color.LightYellow
        Me.lblPrimeiraLinha_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimeiraLinha_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrimeiraLinha_003.Location = New System.Drawing.Point(8, 112)
        Me.lblPrimeiraLinha_003.Name = "lblPrimeiraLinha_003"
        Me.lblPrimeiraLinha_003.Size = New System.Drawing.Size(261, 17)
        Me.lblPrimeiraLinha_003.TabIndex = 6
        '
        'lblnmRelatorio
        '
        Me.lblnmRelatorio.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblnmRelatorio.AutoSize = False
        Me.lblnmRelatorio.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmRelatorio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmRelatorio.Location = New System.Drawing.Point(8, 12)
        Me.lblnmRelatorio.Name = "lblnmRelatorio"
        Me.lblnmRelatorio.Size = New System.Drawing.Size(261, 37)
        Me.lblnmRelatorio.TabIndex = 0
        '
        'lblPrimeiraLinha_002
        '
        Me.lblPrimeiraLinha_002.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblPrimeiraLinha_002.AutoSize = False
        Me.lblPrimeiraLinha_002.BackColor = System.Drawing.Color.LightYellow
        Me.lblPrimeiraLinha_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimeiraLinha_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrimeiraLinha_002.Location = New System.Drawing.Point(8, 92)
        Me.lblPrimeiraLinha_002.Name = "lblPrimeiraLinha_002"
        Me.lblPrimeiraLinha_002.Size = New System.Drawing.Size(261, 17)
        Me.lblPrimeiraLinha_002.TabIndex = 1
        '
        'lblPrimeiraLinha_001
        '
        Me.lblPrimeiraLinha_001.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblPrimeiraLinha_001.AutoSize = False
        Me.lblPrimeiraLinha_001.BackColor = System.Drawing.Color.LightYellow
        Me.lblPrimeiraLinha_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimeiraLinha_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrimeiraLinha_001.Location = New System.Drawing.Point(8, 72)
        Me.lblPrimeiraLinha_001.Name = "lblPrimeiraLinha_001"
        Me.lblPrimeiraLinha_001.Size = New System.Drawing.Size(261, 17)
        Me.lblPrimeiraLinha_001.TabIndex = 2
        '
        'lblPrimeiraLinha_000
        '
        Me.lblPrimeiraLinha_000.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblPrimeiraLinha_000.AutoSize = False
        Me.lblPrimeiraLinha_000.BackColor = System.Drawing.Color.LightYellow
        Me.lblPrimeiraLinha_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimeiraLinha_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrimeiraLinha_000.Location = New System.Drawing.Point(8, 52)
        Me.lblPrimeiraLinha_000.Name = "lblPrimeiraLinha_000"
        Me.lblPrimeiraLinha_000.Size = New System.Drawing.Size(261, 17)
        Me.lblPrimeiraLinha_000.TabIndex = 4
        '
        'frmCancelaRelatorio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(294, 180)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(353, 220)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbArrow
        Me.Name = "frmCancelaRelatorio"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbManual
        Me.Text = "Relatório"
        Me.Controls.Add(Me.picFigura)
        Me.Controls.Add(Me.fraRelatorio)
        Me.fraRelatorio.Controls.Add(Me.cmdCancela)
        Me.fraRelatorio.Controls.Add(Me.lblPrimeiraLinha_003)
        Me.fraRelatorio.Controls.Add(Me.lblnmRelatorio)
        Me.fraRelatorio.Controls.Add(Me.lblPrimeiraLinha_002)
        Me.fraRelatorio.Controls.Add(Me.lblPrimeiraLinha_001)
        Me.fraRelatorio.Controls.Add(Me.lblPrimeiraLinha_000)
        CType(Me.picFigura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraRelatorio.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
