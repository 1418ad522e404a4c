Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Class CryptographyHelper

#Region " Public Methods "

    ''' <summary>
    ''' Gera um hash sha1 a partir de um texto
    ''' </summary>
    ''' <param name="text">A ser processado</param>
    ''' <returns>Hash sha1 em string hex lowercase</returns>
    Public Shared Function GetHashSha1(ByVal text As String) As String

        ' Hashes the UTF-8 bytes. The result is 40 lowercase hex characters, two per byte.
        Using sha1 = New SHA1CryptoServiceProvider()

            Dim bt As Byte() = sha1.ComputeHash(Encoding.UTF8.GetBytes(text))

            Dim sb As New Text.StringBuilder()
            For Each b As Byte In bt
                sb.Append(b.ToString("x2").ToLower())
            Next
            Return sb.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Returns a raw PKCS#1 v1.5 signature over SHA-1. Text is encoded as ISO-8859-1, so characters
    ''' outside Latin-1 become "?" before hashing. The certificate needs an RSA private key usable
    ''' as RSACryptoServiceProvider.
    ''' </summary>
    Public Shared Function CreateSignaturePKCS1(ByVal text As String, ByVal certificate As X509Certificate2) As Byte()

        '*** transforma o texto em bytes.
        Dim bytesText As Byte() = Encoding.GetEncoding("ISO-8859-1").GetBytes(text)

        '*** recupera a chave privada do certificado.
        Dim rsaAlgoritm As RSACryptoServiceProvider = certificate.PrivateKey

        '*** utiliza o padrão PKCS1
        Dim rsaPKCS1SignatureFormatter As New RSAPKCS1SignatureFormatter(rsaAlgoritm)

        '*** gera o hash do documento.
        Dim hash As Byte() = Nothing
        ' The hash is computed separately, so SetHashAlgorithm below must name the same algorithm.
        Using sha1 = New SHA1CryptoServiceProvider()
            '*** gera um hash sha-1 do documento.
            hash = sha1.ComputeHash(bytesText)
        End Using

        '*** seta o padrão de encriptação do hash para SHA-1.
        rsaPKCS1SignatureFormatter.SetHashAlgorithm("SHA1")

        '*** gera a assinatura a partir do hash.
        Dim assinatura As Byte() = rsaPKCS1SignatureFormatter.CreateSignature(hash)

        Return assinatura
    End Function

    ''' <summary>
    ''' Codifica um arquivo a partir de seu caminho físico
    ''' </summary>
    Public Shared Function EncodeFileToBase64(ByVal filePath As String) As String

        Dim arrayBytes As Byte()
        Dim fileBase64Encoded As String

        ' Open FileStream to read file
        Using stream = New FileStream(filePath, FileMode.Open, FileAccess.Read)

            ' Create a byte array of file stream length
            arrayBytes = New Byte(stream.Length - 1) {}

            ' Read file block contents into the byte array
            stream.Read(arrayBytes, 0, Convert.ToInt32(stream.Length))

            ' Convert file contents to a base64string
            fileBase64Encoded = Convert.ToBase64String(arrayBytes, Base64FormattingOptions.InsertLineBreaks)
        End Using

        ' Base64 with a line break inserted every 76 characters.
        Return fileBase64Encoded
    End Function

    Public Shared Sub DecodeFileFromBase64(ByVal fileBase64Encoded As String, ByVal fileOutputPath As String)

        ' Invalid Base64 throws here, before the output file is created or truncated.
        Dim arrayBytes As Byte() = Convert.FromBase64String(fileBase64Encoded)

        ' FileMode.Create overwrites an existing file, and FileShare.None locks it until it is
        ' closed.
        Using fileStrm As New FileStream(fileOutputPath, FileMode.Create, FileAccess.Write, FileShare.None)

            fileStrm.Write(arrayBytes, 0, arrayBytes.Length)
            fileStrm.Close()
        End Using
    End Sub

#End Region

End Class
