' Exposes the form's report-cancelled flag as a read-only property to code within the assembly.
Imports System.Drawing.Printing
Imports VBLibrary
Imports PrilaLio

Partial Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    Friend ReadOnly Property ImpressaoCancelada() As Boolean
        Get
            ' Returns the field's current value without changing it.
            Return glfRelatorioCancelado
        End Get
    End Property

End Class
