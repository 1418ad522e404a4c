' A municipality with its UF and the separate code the TJ uses.
Namespace IXRORA.Dominio
Public Class Municipio
    Public Property Codigo As Integer
    Public Property Nome As String
    Public Property UF As UnidadeFederacao
    Public Property CodigoMunicipioTJ As Integer
End Class
End Namespace
