' A string that grows in place: "&" and "+" append to it (as to a String) and it converts to and from String, so the
' code that builds long texts with it reads as string concatenation.
Public Class AutoStringBuilder

    Private ReadOnly glfTexto As New System.Text.StringBuilder

    Public Sub New()
    End Sub

    Public Sub New(parTexto As String)
        glfTexto.Append(parTexto)
    End Sub

    Public Overrides Function ToString() As String
        Return glfTexto.ToString()
    End Function

    Public Shared Operator &(parTexto As AutoStringBuilder, parParte As Object) As AutoStringBuilder
        parTexto.glfTexto.Append(parParte)
        Return parTexto
    End Operator

    Public Shared Operator +(parTexto As AutoStringBuilder, parParte As Object) As AutoStringBuilder
        Return parTexto & parParte
    End Operator

    Public Shared Widening Operator CType(parTexto As String) As AutoStringBuilder
        Return New AutoStringBuilder(parTexto)
    End Operator

    Public Shared Widening Operator CType(parTexto As AutoStringBuilder) As String
        Return If(parTexto Is Nothing, Nothing, parTexto.ToString())
    End Operator

End Class
