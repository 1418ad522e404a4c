' Plain record carried by CertidaoDividaAtivaXML.Cancelamento; XmlSerializer writes each property
' as a child element.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class CancelamentoCDAe
    Property AnoProcesso As Short
    Property NumeroProcesso As Integer

    Property CodigoMotivo As Integer
    Property DescricaoMotivo As String

    Property DataCancelamento As DateTime
    Property Usuario As String

End Class
End Namespace
