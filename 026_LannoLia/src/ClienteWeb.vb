' Downloads a URL's body as a string through a WebClient created and disposed on each call,
' optionally with server credentials and a proxy.
Imports System.Net

Friend NotInheritable Class ClienteWeb

  Public Shared Function DownloadString(url As String, usuario As String, senha As String, dominio As String, proxy As String, usuarioProxy As String, senhaProxy As String) As String
    Using cliente As New WebClient()
      If Not String.IsNullOrEmpty(usuario) OrElse Not String.IsNullOrEmpty(senha) Then
        cliente.Credentials = New NetworkCredential(usuario, senha, dominio)
      End If

      If Not String.IsNullOrEmpty(proxy) Then
        cliente.Proxy = New WebProxy(proxy)

        ' Proxy credentials are set only when a proxy address was given; a proxy password alone is
        ' ignored without a proxy user.
        If Not String.IsNullOrEmpty(usuarioProxy) Then
          cliente.Proxy.Credentials = New NetworkCredential(usuarioProxy, senhaProxy)
        End If
      End If

      Return cliente.DownloadString(url)
    End Using
  End Function

End Class
