Namespace IXRORA.Dominio
''' <summary>
''' Data of a party of a process for the TJ (table ParteProcesso).
''' </summary>
Public Class ParteProcesso
    Public Property AssistenciaJudiciaria As Boolean
    Public Property IntimacaoPendente As Boolean
    Public Property RelacaoParte As RelacaoParte
End Class
End Namespace
