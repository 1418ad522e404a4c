' Wraps the object handed to the ControleVB base constructor and forwards Caption gets and sets to
' it on every access, caching nothing.
Namespace Controles
Public Class LabelVB
    Inherits Torravo.Extensao.Controles.ControleVB

    Public Sub New(ByVal comObject As Object)
        MyBase.New(comObject)
    End Sub

    Public Property Caption As String
        Get
            Return ComObject.Caption
        End Get
        Set(ByVal value As String)
            ComObject.Caption = value
        End Set
    End Property

End Class
End Namespace
