' Façade registered for COM that exposes the PDF signing, XML validation, hashing, encryption,
' token and download helpers without letting exceptions escape. Every public method clears the
' stored error and delegates. On failure it records the exception message and returns False or an
' empty string, so callers check Erro after each call.
Imports VBLibrary

Namespace suInterop
<VB6Object("suInterop.Rotinas")>
Public NotInheritable Class Rotinas

   ''' <summary>
   ''' Holds only the last call's message; it is Nothing until the first call and is overwritten by
   ''' every later one.
   ''' </summary>
   Private _erro As String

   Private Sub LimpaErro()
      _erro = String.Empty
   End Sub

   Private Sub TrataErro(ex As Exception)
      _erro = ex.Message
   End Sub

   ''' <summary>
   ''' Empty after a successful call, the exception message after a failed one.
   ''' </summary>
   Public ReadOnly Property Erro As String
      Get
         Return _erro
      End Get
   End Property

   Public Function AssinaPdf(arquivo As String, certificado As String) As Boolean
      Try
         LimpaErro()
         ' Size 0 lets the signing library choose how much space to reserve for the signature.
         AssinadorPdf.AssinaComCertificado(arquivo, certificado, 0)
         Return True
      Catch ex As Exception
         TrataErro(ex)
         Return False
      End Try
   End Function

   Public Function AssinaPdfComTamanho(arquivo As String, certificado As String, tamanho As Integer) As Boolean
      Try
         LimpaErro()
         AssinadorPdf.AssinaComCertificado(arquivo, certificado, tamanho)
         Return True
      Catch ex As Exception
         TrataErro(ex)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' False can mean either that a signature is missing or invalid or that an error occurred; only
   ''' Erro tells them apart.
   ''' </summary>
   Public Function ValidaXml(arquivo As String) As Boolean
      Try
         LimpaErro()
         Return ValidadorXml.Valida(arquivo)
      Catch ex As Exception
         TrataErro(ex)
         Return False
      End Try
   End Function

   Public Function ComputaSHA1(entrada As String) As String
      Try
         LimpaErro()
         Return CalculadorHash.ComputaSHA1(entrada)
      Catch ex As Exception
         TrataErro(ex)
         Return String.Empty
      End Try
   End Function

   Public Function ComputaSHA1Hex(entrada As String) As String
      Try
         LimpaErro()
         Return CalculadorHash.ComputaSHA1Hex(entrada)
      Catch ex As Exception
         TrataErro(ex)
         Return String.Empty
      End Try
   End Function

   Public Function CriptografaMD5(texto As String, chave As String) As String
      Try
         LimpaErro()
         Return CalculadorHash.CriptografaMD5(texto, chave)
      Catch ex As Exception
         TrataErro(ex)
         Return String.Empty
      End Try
   End Function

   Public Function DescriptografaMD5(texto As String, chave As String) As String
      Try
         LimpaErro()
         Return CalculadorHash.DescriptografaMD5(texto, chave)
      Catch ex As Exception
         TrataErro(ex)
         Return String.Empty
      End Try
   End Function

   Public Function ValidaToken(token As String, chave As String) As Boolean
      Try
         LimpaErro()
         Return ValidadorToken.Valida(token, chave)
      Catch ex As Exception
         TrataErro(ex)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Network, credential and HTTP errors from the download all become an empty string, with the
   ''' message in Erro.
   ''' </summary>
   Public Function DownloadString(url As String, usuario As String, senha As String, dominio As String, proxy As String, usuarioProxy As String, senhaProxy As String) As String
      Try
         LimpaErro()
         Return ClienteWeb.DownloadString(url, usuario, senha, dominio, proxy, usuarioProxy, senhaProxy)
      Catch ex As Exception
         TrataErro(ex)
         Return String.Empty
      End Try
   End Function

End Class
End Namespace
