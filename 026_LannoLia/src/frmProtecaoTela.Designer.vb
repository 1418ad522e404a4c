<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProtecaoTela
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
        Me.Text1 = New PrilaLio.SUTextBox()
        Me.timProtecaoTela = New PrilaLio.SUTimer(Me.components)
        Me.imgExibicao = New PrilaLio.SUImage()
        CType(Me.imgExibicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(152, -100)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(37, 19)
        Me.Text1.TabIndex = 0
        Me.Text1.Text = "Text1"
        '
        'timProtecaoTela
        '
        Me.timProtecaoTela.Enabled = False
        Me.timProtecaoTela.Interval = 100
        Me.timProtecaoTela.Name = "timProtecaoTela"
        Me.timProtecaoTela.Name6 = "timProtecaoTela"
        Me.timProtecaoTela.ParentForm = Me
        '
        'imgExibicao
        '
        Me.imgExibicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgExibicao.Location = New System.Drawing.Point(7, 6)
        Me.imgExibicao.Name = "imgExibicao"
        Me.imgExibicao.Size = New System.Drawing.Size(50, 50)
        Me.imgExibicao.Stretch = False
        Me.imgExibicao.Visible = False
        '
        'frmProtecaoTela
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbBSNone
        Me.ClientSize = New System.Drawing.Size(158, 121)
        Me.Location = New System.Drawing.Point(317, 253)
        Me.Name = "frmProtecaoTela"
        Me.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.imgExibicao)
        CType(Me.imgExibicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Text1 As PrilaLio.SUTextBox
    Public WithEvents timProtecaoTela As PrilaLio.SUTimer
    Public WithEvents imgExibicao As PrilaLio.SUImage
End Class
