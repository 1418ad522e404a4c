Imports PrilaLio
<VBLibrary.VB6Object("dorsaBex.frmVisualizacaoRelatorioXLS")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVisualizacaoRelatorioXLS
    Inherits PrilaLio.SUForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVisualizacaoRelatorioXLS))
        Me.dlgSelectFile = New PrilaLio.SUCommonDialog()
        Me.SuspendLayout()
        '
        'dlgSelectFile
        '
        Me.dlgSelectFile.DefaultExt = ".Rel"
        Me.dlgSelectFile.DialogTitle = "Arquivos"
        Me.dlgSelectFile.Name = "dlgSelectFile"
        Me.dlgSelectFile.Name6 = "dlgSelectFile"
        Me.dlgSelectFile.ParentForm = Me
        '
        'frmVisualizacaoRelatorioXLS
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbBSNone
        Me.ClientSize = New System.Drawing.Size(189, 87)
        Me.HelpContextID = 10
        Me.Icon = Nothing
        Me.Location = New System.Drawing.Point(168, 240)
        Me.Name = "frmVisualizacaoRelatorioXLS"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents dlgSelectFile As PrilaLio.SUCommonDialog
End Class
