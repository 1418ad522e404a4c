' Holds one X509 certificate and signs XML elements and PDF files. The certificate is either given
' to a constructor directly or loaded through CertificateHelper by friendly name, store location
' and store name. In the second case CarregaCertificado rejects it unless Verify passes.
' AssinarXML needs the certificate set first and adds an enveloped XML signature inside each
' element with the requested tag. AssinarPDF hands its work to a COM object created by ProgID and
' does not use the stored certificate.
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml

Public Class CertificadoServico : Implements ICertificadoServico

#Region "Purpose"

    Private _certificateHelper As CertificateHelper

    ''' <summary>
    ''' Creates the helper on first use, so the parameterless constructor still has one when
    ''' CarregaCertificado runs.
    ''' </summary>
    Private Property CertificateHelper() As CertificateHelper
        Get
            If _certificateHelper Is Nothing Then
                _certificateHelper = New CertificateHelper()
            End If
            Return _certificateHelper
        End Get
        Set(value As CertificateHelper)
            _certificateHelper = value
        End Set
    End Property

#End Region

    Sub New()
    End Sub

    Sub New(certificateHelper As CertificateHelper)
        Me.CertificateHelper = certificateHelper
    End Sub

    ''' <summary>
    ''' Stores the certificate as given, without the Verify check that CarregaCertificado applies.
    ''' </summary>
    Sub New(certificadoDigital As X509Certificate2)
        Me.CertificadoDigital = certificadoDigital
    End Sub

    Sub New(nomeAmigavel As String, local As StoreLocation, grupo As StoreName)

        CarregaCertificado(nomeAmigavel, local, grupo)
    End Sub

    Public Sub CarregaCertificado(nomeAmigavel As String, local As StoreLocation, grupo As StoreName) _
        Implements ICertificadoServico.CarregaCertificado

        Dim certificado = CertificateHelper.GetCertificateLocalMachine(nomeAmigavel, local, grupo)

        '***retorna erro caso o certificado não seja válido.
        If Not certificado.Verify() Then Throw New Exception(String.Format("Certificado digital configurado inválido.{0}Observe se os parâmetros estão corretamente configurados na tela de parâmetros ou contate o administrador do sistema.", Environment.NewLine))

        ' Assigned only after Verify succeeds, so a failed load keeps any certificate set before.
        CertificadoDigital = certificado
    End Sub

#Region "Implements ICertificadoServico"

    Private _certificadoDigital As X509Certificate2
    Public Property CertificadoDigital() As X509Certificate2
        Get
            Return _certificadoDigital
        End Get
        Private Set(value As X509Certificate2)
            _certificadoDigital = value
        End Set
    End Property

    Public Function AssinarXML(xml As String, tagAssinada As String, assinaturaId As String) As String _
        Implements ICertificadoServico.AssinarXML

        If CertificadoDigital Is Nothing Then Throw New Exception("Certificado digital não carregado.")

        Dim documentoXMLAssinar = New XmlDocument()
        ' With no resolver, external resources referenced by the input are not fetched while
        ' loading.
        documentoXMLAssinar.XmlResolver = Nothing
        documentoXMLAssinar.Load(xml.GetStream())

        Dim elementosMensagem As XmlNodeList = documentoXMLAssinar.GetElementsByTagName(tagAssinada)

        For Each ElementoMensagem As XmlElement In elementosMensagem

            Dim uriTagAssinada As String = Nothing
            ' Each matched element needs an Id attribute, otherwise GetNamedItem yields Nothing
            ' and reading Value throws.
            uriTagAssinada = ElementoMensagem.Attributes.GetNamedItem("Id").Value

            Dim assinador = New SignedXmlWithId(ElementoMensagem)
            assinador.SigningKey = CertificadoDigital.PrivateKey
            ' Every element signed in one call gets this same signature Id.
            assinador.Signature.Id = assinaturaId

            ' The reference points at the element by its Id, e.g. Id "NFe1" gives "#NFe1", which
            ' SignedXmlWithId resolves by XPath when the attribute is not a declared ID.
            Dim referencia = New Reference(String.Concat("#", uriTagAssinada))

            ' The enveloped transform drops the Signature element from the digest, which is needed
            ' because it is appended inside the element it signs.
            referencia.AddTransform(New XmlDsigEnvelopedSignatureTransform())
            referencia.AddTransform(New XmlDsigC14NTransform())

            assinador.AddReference(referencia)

            Dim keyInfo = New KeyInfo()
            keyInfo.AddClause(New KeyInfoX509Data(CertificadoDigital))

            assinador.KeyInfo = keyInfo

            assinador.ComputeSignature()
            ElementoMensagem.AppendChild(assinador.GetXml())
        Next

        Return documentoXMLAssinar.OuterXml
    End Function

    ''' <summary>
    ''' Assina um documento PDF digitalmente.
    ''' </summary>
    ''' <param name="caminhoArquivoPDF">Caminho físico do arquivo PDF.</param>
    ''' <param name="aliasCertificado">Apelido do certificado utilizado para assinatura.</param>
    ''' <param name="tamanhoAssinatura">Tamanho da assinatura.</param>
    Public Sub AssinarPDF(caminhoArquivoPDF As String, aliasCertificado As String, tamanhoAssinatura As Long) Implements ICertificadoServico.AssinarPDF

        Dim assinadorPDF = VBLibrary.VB6Methods.CreateObject6("suInterop.Rotinas", "")

        ' The size is multiplied by 1024 before the call, so 8 is passed as 8192.
        If Not assinadorPDF.AssinaPdfComTamanho(caminhoArquivoPDF, aliasCertificado, tamanhoAssinatura * 1024) Then
            Throw New Exception("Não foi possível assinar o arquivo PDF digitalmente. Erro: " & assinadorPDF.Erro)
        End If

    End Sub

#End Region

End Class
