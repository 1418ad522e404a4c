' Checks a time-based one-time token against a shared key, and verifies every XML signature in a
' file. The token check asks a web service for the current time and falls back to the local UTC
' clock on any error. The XML check validates each Signature element against the first X.509
' certificate in its own KeyInfo.
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography.Xml
Imports System.Net
Imports OtpNet
Imports System.Globalization

Namespace suInterop
Friend NotInheritable Class ValidadorToken

  Public Shared Function Valida(token As String, chave As String) As Boolean
    ' Codes are six digits from HMAC-SHA1 over 60-second steps; the window accepts five steps
    ' before and after, about five minutes either way.
    Dim totp As New Totp(System.Text.Encoding.UTF8.GetBytes(chave), 60, OtpHashMode.Sha1, 6)
    Dim remainingTime As Long
    Dim agora As DateTime = GetCurrentTimestamp()
    Return totp.VerifyTotp(agora, token, remainingTime, New VerificationWindow(5, 5))
  End Function

  Private Shared Function GetCurrentTimestamp() As DateTime
    Try
      Dim request As WebRequest = WebRequest.Create("http://token.example/api/Token/GetCurrentTime")
      request.Credentials = New NetworkCredential("token", "<senha>", "DOMINIOEXEMPLO")
      ' The response is read into 22 bytes; quotes are then stripped and the text is parsed in
      ' Brazilian date format, with day before month.
      Dim data As Byte() = New Byte(21) {}
      Using response = request.GetResponse()
        Using stream = response.GetResponseStream()
          stream.Read(data, 0, data.Length)
        End Using
      End Using
      Return DateTime.Parse(System.Text.Encoding.UTF8.GetString(data).Replace("""", ""), CultureInfo.CreateSpecificCulture("pt-BR"))
    Catch erro As Exception
      Return DateTime.UtcNow
    End Try
  End Function

End Class

Friend NotInheritable Class ValidadorXml

  Public Shared Function Valida(arquivo As String) As Boolean
    Dim xml As XmlDocument = New XmlDocument()
    xml.PreserveWhitespace = True
    xml.XmlResolver = Nothing
    xml.Load(arquivo)

    Dim listaAssinaturas = xml.GetElementsByTagName("Signature")
    If listaAssinaturas.Count = 0 Then
      Return False
    End If

    ' Each signature is verified against a copy of its parent element only, and the first failure
    ' returns False.
    For sigIndex As Integer = 0 To listaAssinaturas.Count - 1
      Dim xmlLocal = New XmlDocument()
      xmlLocal.PreserveWhitespace = True
      xmlLocal.XmlResolver = Nothing
      xmlLocal.LoadXml(listaAssinaturas(sigIndex).ParentNode.OuterXml)
      Dim signedXml = New SignedXml(xmlLocal)
      signedXml.LoadXml(DirectCast(listaAssinaturas(sigIndex), XmlElement))

      Dim keyEnumerator = signedXml.KeyInfo.GetEnumerator()
      If Not keyEnumerator.MoveNext() Then
        Return False
      End If

      Dim xdata = TryCast(keyEnumerator.Current, KeyInfoX509Data)
      If xdata Is Nothing OrElse xdata.Certificates.Count = 0 Then
        Return False
      End If

      Dim certificado = DirectCast(xdata.Certificates(0), System.Security.Cryptography.X509Certificates.X509Certificate2)

      If Not signedXml.CheckSignature(certificado.PublicKey.Key) Then
        Return False
      End If
    Next

    Return True
  End Function

  ''' <summary>
  ''' Turns load or parse exceptions into False.
  ''' </summary>
  Public Shared Function ValidaSemErro(arquivo As String) As Boolean
    Try
      Return Valida(arquivo)
    Catch ex As Exception
      Return False
    End Try
  End Function
End Class
End Namespace
