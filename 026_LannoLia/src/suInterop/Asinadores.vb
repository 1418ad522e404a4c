' Signs a PDF in place with a certificate from the Windows store, and provides SHA-1 hashing and
' TripleDES text encryption helpers. AssinaComCertificado finds the certificate, builds its chain,
' converts the chain to BouncyCastle form and picks a timestamp server from it. It then calls Sign
' to write a signed copy to a temporary file, which replaces the original. Neither class holds
' state; every call reopens the stores and creates fresh crypto providers.
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.security
Imports Org.BouncyCastle.Security

Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Namespace suInterop
Friend NotInheritable Class AssinadorPdf

  Public Shared Sub AssinaComCertificado(arquivo As String, certificado As String, tamanho As Integer)
    Dim store As X509Store = Nothing
    Dim cert As X509Certificate2 = Nothing
    Dim chain As List(Of Org.BouncyCastle.X509.X509Certificate)
    Dim tsaClient As ITSAClient
    Dim tsaUrl As String

    ' CurrentUser is searched before LocalMachine. The first certificate whose friendly name
    ' equals the text, or whose subject contains it, wins; both checks ignore case.
    Dim arrStore = New StoreLocation() {StoreLocation.CurrentUser, StoreLocation.LocalMachine}
    For Each lo In arrStore
      Dim lojaAtual = New X509Store(StoreName.My, lo)
      lojaAtual.Open(OpenFlags.ReadOnly)
      Dim se = lojaAtual.Certificates.GetEnumerator()
      While se.MoveNext()
        Dim c = se.Current
        If String.Equals(c.FriendlyName, certificado, StringComparison.OrdinalIgnoreCase) OrElse c.SubjectName.Name.IndexOf(certificado, StringComparison.OrdinalIgnoreCase) >= 0 Then
          cert = c
          store = lojaAtual
          Exit While
        End If
      End While
      ' The matching store is left open so it can be closed after the chain is built; stores
      ' without a match are closed here.
      If Not store Is Nothing Then
        Exit For
      End If
      lojaAtual.Close()
    Next

    ' Reached when neither store matched; the exception text reaches callers through Rotinas.Erro.
    If cert Is Nothing Then
      Throw New Exception(String.Format("Certificado {0} não foi encontrado.", certificado))
    End If

    chain = New List(Of Org.BouncyCastle.X509.X509Certificate)()
    Dim ch = New X509Chain()
    ch.Build(cert)
    Dim cte = ch.ChainElements.GetEnumerator()
    While cte.MoveNext()
      Dim c = cte.Current
      chain.Add(DotNetUtilities.FromX509Certificate(c.Certificate))
    End While

    store.Close()

    tsaClient = Nothing
    ' The first chain certificate that carries a timestamp-authority URL supplies the timestamp
    ' client; if none does, signing proceeds without a timestamp.
    For k As Integer = 0 To chain.Count - 1
      tsaUrl = CertificateUtil.GetTSAURL(chain(k))
      If Not tsaUrl Is Nothing Then
        tsaClient = New TSAClientBouncyCastle(tsaUrl)
        Exit For
      End If
    Next

    Dim temp As String = arquivo & ".tmp"

    Dim crlList = New List(Of ICrlClient)()

    crlList.Add(New CrlClientOnline(chain))

    ' tamanho is the space reserved for the signature; AssinaPdf passes 0, which leaves the
    ' estimate to iText.
    Sign(arquivo, temp, chain, cert, "SHA-1", CryptoStandard.CMS, Nothing, tsaClient, tamanho)

    ' The original is replaced only after Sign returns, so a failed signing leaves it untouched,
    ' though the .tmp file may remain.
    File.Delete(arquivo)
    File.Move(temp, arquivo)
  End Sub

  Private Shared Sub Sign(src As String, dst As String, chain As ICollection(Of Org.BouncyCastle.X509.X509Certificate), pk As X509Certificate2, algorithm As String, sigtype As CryptoStandard, crlList As ICollection(Of ICrlClient), tsaClient As ITSAClient, estimatedSize As Integer)
    Dim signature As New X509Certificate2Signature(pk, algorithm)

    Using reader As New PdfReader(src)
      Using os As FileStream = New FileStream(dst, FileMode.Create)
        ' ChrW(0) keeps the source PDF's version.
        Dim stamper As PdfStamper = PdfStamper.CreateSignature(reader, os, ChrW(0))
        Dim appearance As PdfSignatureAppearance = stamper.SignatureAppearance
        appearance.SignDate = DateTime.Now
        appearance.Reason = "Não informado"
        appearance.Location = "Não informado"

        Dim ocsp = New OcspClientBouncyCastle(Nothing)

        MakeSignature.SignDetached(appearance, signature, chain, crlList, ocsp,
                                   tsaClient, estimatedSize, sigtype)
      End Using
    End Using
  End Sub

End Class

Friend NotInheritable Class CalculadorHash

   Public Shared Function ComputaSHA1(entrada As String) As String
      Using servico = New SHA1CryptoServiceProvider()
         Dim bd As Byte() = Encoding.UTF8.GetBytes(entrada)
         Return Convert.ToBase64String(servico.ComputeHash(bd))
      End Using
   End Function

   Public Shared Function ComputaSHA1Hex(entrada As String) As String
      Using servico = New SHA1CryptoServiceProvider()
         Dim bd As Byte() = Encoding.UTF8.GetBytes(entrada)
         Return BitConverter.ToString(servico.ComputeHash(bd)).Replace("-", String.Empty)
      End Using
   End Function

   ''' <summary>
   ''' Encrypts the UTF-8 text with TripleDES in ECB mode with PKCS7 padding, keyed by the 16-byte
   ''' MD5 digest of chave, and returns Base64. For example, 5 bytes of text pad to one 8-byte
   ''' block, which gives 12 Base64 characters.
   ''' </summary>
   Public Shared Function CriptografaMD5(texto As String, chave As String) As String
      Using servico = New TripleDESCryptoServiceProvider()
         servico.Mode = CipherMode.ECB
         servico.Padding = PaddingMode.PKCS7

         Using md5 = New MD5CryptoServiceProvider()
            servico.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(chave))
         End Using

         Dim scripto = servico.CreateEncryptor()
         Dim buffer = Encoding.UTF8.GetBytes(texto)
         Dim resultado = scripto.TransformFinalBlock(buffer, 0, buffer.Length)
         Return Convert.ToBase64String(resultado, 0, resultado.Length)
      End Using
   End Function

   ''' <summary>
   ''' Reverses CriptografaMD5 and needs the same chave; a wrong key usually fails on padding and
   ''' throws.
   ''' </summary>
   Public Shared Function DescriptografaMD5(texto As String, chave As String) As String
      Using servico = New TripleDESCryptoServiceProvider()
         servico.Mode = CipherMode.ECB
         servico.Padding = PaddingMode.PKCS7

         Using md5 = New MD5CryptoServiceProvider()
            servico.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(chave))
         End Using

         Dim scripto = servico.CreateDecryptor()
         Dim buffer = Convert.FromBase64String(texto)
         Dim resultado = scripto.TransformFinalBlock(buffer, 0, buffer.Length)
         Return Encoding.UTF8.GetString(resultado)
      End Using
   End Function

End Class
End Namespace
