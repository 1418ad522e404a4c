' Groups the petition, the parties and the document list inside one message body.
Namespace IXRORA.Dominio
Public Class MessageBodyPetInter

    Public Property Peticao() As PeticaoWS

    Public Property Partes() As PartesWS

    Public Property Documentos As List(Of Documento)

End Class
End Namespace
