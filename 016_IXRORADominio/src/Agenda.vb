' Holds one appointment's date, text and type, tied to a person and, where CodigoProcesso has a
' value, to a process.
Namespace IXRORA.Dominio
''' <summary>
''' An appointment (table Agenda).
''' </summary>
Public Class Agenda
    Public Property Codigo As Integer
    Public Property DataCompromisso As Date
    Public Property DescricaoCompromisso As String
    Public Property TipoCompromisso As String
    Public Property CodigoPessoa As Integer
    ''' <summary>
    ''' CodigoProcesso and the other nullable fields below are Nothing where the appointment has no
    ''' such value.
    ''' </summary>
    Public Property CodigoProcesso As Integer?
    Public Property Baixado As Boolean?
    Public Property CodigoTipoCompromisso As Short?
    Public Property CodigoCompromisso As Short?
End Class
End Namespace
