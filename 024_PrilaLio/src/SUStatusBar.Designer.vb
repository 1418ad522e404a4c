<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SUStatusBar
    Inherits PrilaLio.SUUserControl

    'Descartar substituições do formulário para limpar a lista de componentes.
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
        Me.timRelogio = New PrilaLio.SUTimer(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timRelogio
        '
        Me.timRelogio.Enabled = False
        Me.timRelogio.Interval = 1000
        Me.timRelogio.Name6 = "timRelogio"
        Me.timRelogio.ParentForm = Me
        '
        'SUStatusBar
        '
        Me.AutoRedraw = True
        Me.Name = "SUStatusBar"
        Me.Size = New System.Drawing.Size(222, 47)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents timRelogio As SUTimer
End Class
