' Same shape as ConsultaProcessoTJDadoBasico, plus a Long document number.
Namespace IXRORA.Dominio
Public Class ConsultaProcessoTJDocumento

    Property Numero As String
    Property Documento As Long
    Property DataUltimaConsulta As DateTime
    Property TextoXML As String

End Class
End Namespace
