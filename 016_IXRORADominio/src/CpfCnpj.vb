' Wraps one document number whose XML element name, Cpf or Cnpj, is chosen by the TipoDocumento
' value.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class CpfCnpj
    <XmlChoiceIdentifierAttribute("TipoDocumento"), XmlElement("Cpf"), XmlElement("Cnpj")>
    Public Property CpfCnpj As String

    <XmlIgnore>
    Public TipoDocumento As TipoDocumentoCpfCnpj

End Class
End Namespace
