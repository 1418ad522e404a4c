' Builds text in one StringBuilder: Adiciona appends and returns this same instance so calls can
' be chained, Texto reads the whole text, and Limpa empties it.
Option Explicit On
Imports System.Text
Imports VBLibrary

Namespace JalbeniaInfra

   <VB6ObjectAttribute("JalbeniaInfra.MontaString")>
   Public Class MontaString
      Private ReadOnly _buffer As New StringBuilder()

      Public ReadOnly Property Texto As String
         Get
            Return _buffer.ToString()
         End Get
      End Property

      Public Sub Limpa()
         _buffer.Clear()
      End Sub

      Public Function Adiciona(ByVal parTexto As String) As MontaString
         _buffer.Append(parTexto)
         Return Me
      End Function

      <Obsolete> _
      Public Sub Adiciona(ByVal parTexto As String, parDelimitador As String)
         ' Appends the text and then the delimiter, so "a" with ";" yields "a;".
         _buffer.Append(parTexto).Append(parDelimitador)
      End Sub
   End Class
End Namespace
