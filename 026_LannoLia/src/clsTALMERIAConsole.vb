' Console form of clsTALMERIAWin that replaces message boxes and error handling with timestamped
' lines appended to the text file named at construction, so no user is ever prompted.
Imports System.IO

Public Class clsTALMERIAConsole
  Inherits LannoLia.clsTALMERIAWin

  Private ReadOnly glfArquivoSaida As String
  Public Sub New(parArquivoSaida As String)
    glfArquivoSaida = parArquivoSaida
  End Sub

  Public Overrides Sub supMsgBox(ByVal parMensagem As String, ByVal parEstilo As Integer, ByVal parTitulo As String)
    zzzLog("supMsgBox", parMensagem)
  End Sub

  Public Overrides Sub supSMsgBox(ByVal parMsg As String, ByVal parOpcoes As Integer)
    zzzLog("supSMsgBox", parMsg)
  End Sub

  Public Overrides Function supFMsgBox(ByVal parMsg As String, ByVal parOpcoes As Integer, ByVal parOpcaoPadrao As Integer) As Integer
    zzzLog("supFMsgBox", parMsg)
    ' Answers as though the user picked the default option.
    Return parOpcaoPadrao
  End Function

  Public Overrides Function supTrataErro(ByVal parErr As Object) As Boolean
    Dim parErro As ErrObject = CType(parErr, ErrObject)
    ' The null-conditional call gives an empty text instead of failing when no exception is
    ' attached.
    zzzLog("supTrataErro", parErro.GetException()?.ToString)
    Return False
  End Function

  Private Sub zzzLog(parRotina As String, parTexto As String)
    ' An empty or Nothing path turns logging off; otherwise each call appends a line such as "time
    ' - supMsgBox - text".
    If Not String.IsNullOrEmpty(glfArquivoSaida) Then
      File.AppendAllText(glfArquivoSaida, String.Format("{0} - {1} - {2}{3}", Now, parRotina, parTexto, vbCrLf))
    End If
  End Sub
End Class
