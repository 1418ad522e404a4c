' Contract for loading a certificate by friendly name from a store location and group, signing XML
' at a tag with an id, and signing a PDF file.
Imports System.Security.Cryptography.X509Certificates

Public Interface ICertificadoServico
    Sub CarregaCertificado(ByVal nomeAmigavel As String, local As StoreLocation, grupo As StoreName)
    Function AssinarXML(ByVal xml As String, ByVal tagAssinada As String, ByVal assinaturaId As String) As String
    Sub AssinarPDF(ByVal arquivoPDF As String, ByVal aliasCertificado As String, ByVal tamanhoAssinatura As Int64)
End Interface
