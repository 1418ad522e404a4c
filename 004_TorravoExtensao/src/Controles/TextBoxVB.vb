' Wraps the object handed to the ControleVB base constructor and forwards Caption, Text,
' Description and DescriptionLength to it on every access, with nothing cached, so each read shows
' the wrapped object's current value.
Namespace Controles
Public Class TextBoxVB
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

    Public Property Text() As String
        Get
            ' ToString turns whatever the wrapped Text returns into a String, while the other
            ' properties rely on implicit conversion.
            Return ComObject.Text.ToString
        End Get
        Set(ByVal value As String)
            ComObject.Text = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return ComObject.Description
        End Get
        Set(ByVal Value As String)
            ComObject.Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Short, so a value outside -32768 to 32767 fails to convert.
    ''' </summary>
    Public Property DescriptionLength() As Short
        Get
            Return ComObject.DescriptionLength
        End Get
        Set(ByVal Value As Short)
            ComObject.DescriptionLength = Value
        End Set
    End Property

End Class
End Namespace
