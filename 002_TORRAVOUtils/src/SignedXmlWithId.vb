Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.Cryptography.Xml

''' <summary>
''' Classe que tem como objetivo sobrescrever a classe original de assinatura de documentos XML com o método para que 
''' seja possível assinar tags que não sejam identificadas por ID. Para isso é enviada a tag 'Id' da declaração.
''' </summary>
Public Class SignedXmlWithId : Inherits SignedXml

#Region "Purpose"

    Public Sub New(xml As XmlDocument)
        MyBase.New(xml)
    End Sub

    Public Sub New(xmlElement As XmlElement)
        MyBase.New(xmlElement)
    End Sub

#End Region

    Public Overrides Function GetIdElement(ByVal doc As XmlDocument, ByVal id As String) As XmlElement
        Dim element As XmlElement = MyBase.GetIdElement(doc, id)
        If element Is Nothing Then
            ' Falls back to any element with an "Id" attribute when the base lookup finds none.
            ' The id goes into the XPath as is, so it must not contain a double quote.
            element = TryCast(doc.SelectSingleNode("//*[@Id=""" & id & """]"), XmlElement)
        End If
        Return element
    End Function
End Class
