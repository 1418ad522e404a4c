''' <summary>
''' A rule of the business layer that the data broke; the message is meant for the user.
''' </summary>
Public Class ValidationException : Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class
