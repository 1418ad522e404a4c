<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssinantesGD
    Inherits PrilaLio.SUForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgAssinantes = New PrilaLio.SUGrid()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAssinantes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(620, 40)
        Me.sbbButtonBar.TabIndex = 0
        '
        'trgAssinantes
        '
        Me.trgAssinantes.Location = New System.Drawing.Point(8, 48)
        Me.trgAssinantes.Name = "trgAssinantes"
        Me.trgAssinantes.Size = New System.Drawing.Size(604, 260)
        Me.trgAssinantes.TabIndex = 1
        '
        'frmAssinantesGD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 316)
        Me.Controls.Add(Me.trgAssinantes)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmAssinantesGD"
        Me.Text = "Assinantes do Documento"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAssinantes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents trgAssinantes As PrilaLio.SUGrid

End Class
