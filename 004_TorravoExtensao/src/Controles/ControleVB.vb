Namespace Controles
''' <summary>
''' Base of the wrappers over a control of a VB6 form (LabelVB, TextBoxVB): holds the control
''' and reaches its properties through late binding.
''' </summary>
Public Class ControleVB

    Private ReadOnly _comObject As Object

    Public Sub New(ByVal comObject As Object)
        _comObject = comObject
    End Sub

    Public ReadOnly Property ComObject As Object
        Get
            Return _comObject
        End Get
    End Property

End Class
End Namespace
