Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Text
Imports System.Xml
Imports System.Xml.Linq
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.security

''' <summary>
''' Finds the certificates that the parameters name in the X509 stores and signs XML messages and
''' PDF documents with them (CertificadoServico, 018's SAJ and TJ services).
''' </summary>
Public Class CertificateHelper

    ''' <summary>
    ''' The store location as the parameters keep it, by name ("LocalMachine", "CurrentUser").
    ''' </summary>
    Public Shared Function GetStoreLocation(storeLocation As String) As StoreLocation
        Return CType([Enum].Parse(GetType(StoreLocation), storeLocation), StoreLocation)
    End Function

    ''' <summary>
    ''' The store name as the parameters keep it, by name ("My", "Root", ...).
    ''' </summary>
    Public Shared Function GetStoreName(storeName As String) As StoreName
        Return CType([Enum].Parse(GetType(StoreName), storeName), StoreName)
    End Function

    ''' <summary>
    ''' The first certificate of the store whose friendly name matches, case aside. Where the store
    ''' keeps no friendly names (Mono's), the subject's common name is matched instead.
    ''' </summary>
    Public Shared Function GetCertificateLocalMachine(friendlyName As String, storeLocation As StoreLocation,
                                                      storeName As StoreName) As X509Certificate2
        Dim store As New X509Store(storeName, storeLocation)
        store.Open(OpenFlags.ReadOnly)
        Dim certificados = store.Certificates.OfType(Of X509Certificate2)().ToList()
        store.Close()

        Dim certificado = If(certificados.FirstOrDefault(Function(x) String.Equals(x.FriendlyName, friendlyName, StringComparison.OrdinalIgnoreCase)),
                             certificados.FirstOrDefault(Function(x) String.Equals(x.GetNameInfo(X509NameType.SimpleName, False), friendlyName, StringComparison.OrdinalIgnoreCase)))

        If certificado Is Nothing Then
            Throw New Exception(String.Format("Não foi possível localizar o certificado digital ""{0}"".{1}Observe se os parâmetros estão corretamente configurados na tela de parâmetros ou contate o administrador do sistema.", friendlyName, Environment.NewLine))
        End If
        Return certificado
    End Function

    ''' <summary>
    ''' Lets the user pick a certificate of the store; Nothing when none was chosen.
    ''' </summary>
    Public Shared Function GetCertificateBySelection(storeLocation As StoreLocation, storeName As StoreName) As X509Certificate2
        Using selector As New CertificateSelector(storeLocation, storeName)
            selector.ShowDialog()
            Return selector.Certificate
        End Using
    End Function

    ''' <summary>
    ''' An enveloped signature over the whole document (reference ""), canonical XML, with the
    ''' certificate in its KeyInfo.
    ''' </summary>
    Public Shared Function XMLSignature(xml As String, certificate As X509Certificate2) As SignedXml
        Dim documento As New XmlDocument()
        documento.XmlResolver = Nothing
        documento.Load(xml.GetStream())

        Dim assinatura As New SignedXml(documento) With {.SigningKey = certificate.PrivateKey}

        Dim referencia As New Reference() With {.Uri = String.Empty}
        referencia.AddTransform(New XmlDsigEnvelopedSignatureTransform())
        referencia.AddTransform(New XmlDsigC14NTransform())
        assinatura.AddReference(referencia)

        Dim keyInfo As New KeyInfo()
        keyInfo.AddClause(New KeyInfoX509Data(certificate))
        assinatura.KeyInfo = keyInfo

        assinatura.ComputeSignature()
        Return assinatura
    End Function

    ''' <summary>
    ''' Signs the document as XMLSignature does and puts the Signature element right after the
    ''' root's child named tag, written unindented in ISO-8859-1.
    ''' </summary>
    Public Shared Function XmlSignatureAfterTag(xml As String, tag As String, certificate As X509Certificate2) As String
        Dim documento = XElement.Load(xml.GetStream())
        Dim elemento = documento.Element(tag)
        If elemento Is Nothing Then Throw New ArgumentException(tag, NameOf(tag))

        Dim assinatura = XMLSignature(xml, certificate)
        elemento.AddAfterSelf(XElement.Load(assinatura.Signature.GetXml().OuterXml.GetStream()))

        Dim escritor As New StringWriterWithEncoding(Encoding.GetEncoding("ISO-8859-1"))
        Using xmlWriter = System.Xml.XmlWriter.Create(escritor, New XmlWriterSettings() With {.Indent = False, .NewLineHandling = NewLineHandling.None})
            documento.Save(xmlWriter)
        End Using
        Return escritor.ToString()
    End Function

    ''' <summary>
    ''' Writes the PDF, signed (detached CMS, SHA-1) with the certificate, to outputPath,
    ''' overwriting it; earlier signatures of the document are kept.
    ''' </summary>
    Public Shared Sub PDFSignature(document As Byte(), outputPath As String, reason As String, contact As String,
                                   location As String, certificate As X509Certificate2)
        Dim cadeia = {New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(certificate.RawData)}
        Dim assinatura As IExternalSignature = New X509Certificate2Signature(certificate, "SHA-1")

        Using saida As New FileStream(outputPath, FileMode.Create, FileAccess.Write)
        Dim aparencia = PdfStamper.CreateSignature(New PdfReader(document),
                                                   saida,
                                                   ChrW(0), Nothing, True).SignatureAppearance
        aparencia.Reason = reason
        aparencia.Contact = contact
        aparencia.Location = location
        aparencia.SignatureRenderingMode = PdfSignatureAppearance.RenderingMode.DESCRIPTION

        MakeSignature.SignDetached(aparencia, assinatura, cadeia, Nothing, Nothing, Nothing, 0, CryptoStandard.CMS)
        End Using
    End Sub

    ''' <summary>
    ''' The ICP-Brasil data of the certificate (holder, CNPJ, responsible person ...), read by
    ''' ICPBrasilPropriedades.
    ''' </summary>
    Public Shared Function GetCertificateData(certificate As X509Certificate2) As DadosCertificado
        Dim valores = ExtrairValores(certificate)
        Dim dados As New DadosCertificado()
        For Each propriedade In ICPBrasilPropriedades.Valores
            propriedade.Preencher(dados, valores)
        Next
        Return dados
    End Function

    ''' <summary>
    ''' The otherName entries of the subject alternative name by OID: octet strings read as
    ''' ISO-8859-1 text, string types as they are. Empty when the certificate has no such extension.
    ''' </summary>
    Private Shared Function ExtrairValores(certificate As X509Certificate2) As IDictionary(Of String, String)
        Dim valores As New Dictionary(Of String, String)

        Dim extensao = certificate.Extensions("2.5.29.17")
        If extensao Is Nothing Then Return valores

        For Each nome In GeneralNames.GetInstance(Asn1Object.FromByteArray(extensao.RawData)).GetNames()
            If nome.TagNo <> GeneralName.OtherName Then Continue For

            Dim sequencia = Asn1Sequence.GetInstance(nome.Name)
            Dim oid = DerObjectIdentifier.GetInstance(sequencia(0)).Id
            Dim valor = Asn1TaggedObject.GetInstance(sequencia(1)).GetExplicitBaseObject()

            If TypeOf valor Is Asn1OctetString Then
                valores(oid) = Encoding.GetEncoding("ISO-8859-1").GetString(DirectCast(valor, Asn1OctetString).GetOctets())
            ElseIf TypeOf valor Is IAsn1String Then
                valores(oid) = DirectCast(valor, IAsn1String).GetString()
            End If
        Next
        Return valores
    End Function

End Class
