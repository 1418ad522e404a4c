Namespace IXRORA.Negocio
    ''' <summary>
    ''' The process a certidão is linked to, with its procurator.
    ''' </summary>
    Public Class DTODetalhesProcesso
        Public Property Codigo As Integer
        Public Property DataDistribuicao As Date?
        Public Property NumeroDistribuicao As String
        Public Property NumeroOABProcurador As String
        Public Property NomeProcurador As String
    End Class
End Namespace
