' Record of a process number, its last query time and its XML text.
Namespace IXRORA.Dominio
Public Class ConsultaProcessoTJDadoBasico

    Property Numero As String
    Property DataUltimaConsulta As DateTime
    Property TextoXML As String

End Class
End Namespace
