' Carries a name, a short type code and an untyped value for ICampoXml, with no logic of its own.
Imports VBLibrary
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoXmlDao")>
Public Class CampoXmlDao
    Implements ICampoXml

    Public Property Nome() As String Implements ICampoXml.Nome

    Public Property Tipo() As Short Implements ICampoXml.Tipo

    Public Property Valor() As Object Implements ICampoXml.Valor

End Class
End Namespace
