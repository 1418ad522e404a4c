' Appends text lines to a log file through File.AppendAllLines, which creates the file when it
' does not exist.
Imports System.IO

Public Class LogHelper

#Region " Public Methods "

    Public Shared Sub Add(ByVal fileName As String, ByVal text As String)

        Add(fileName, New String() {text})
    End Sub

    Public Shared Sub Add(ByVal fileName As String, ByVal textLines As IEnumerable(Of String))

        File.AppendAllLines(fileName, textLines)
    End Sub

#End Region

End Class
