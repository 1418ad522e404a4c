<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNomeFonte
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNomeFonte))
        Me.dlgFonte = New PrilaLio.SUCommonDialog()
        Me.SuspendLayout()
        '
        'dlgFonte
        '
        Me.dlgFonte.Name = "dlgFonte"
        Me.dlgFonte.Name6 = "dlgFonte"
        Me.dlgFonte.ParentForm = Me
        '
        'frmNomeFonte
        '
        Me.ClientSize = New System.Drawing.Size(132, 121)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = Nothing
        Me.Location = New System.Drawing.Point(458, 138)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmNomeFonte"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents dlgFonte As PrilaLio.SUCommonDialog
End Class
