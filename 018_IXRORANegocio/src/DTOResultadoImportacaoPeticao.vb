Namespace IXRORA.Negocio
    ''' <summary>
    ''' Outcome of importing one petition of the AR as a process.
    ''' </summary>
    Public Class DTOResultadoImportacaoPeticao
        Public Property Ano As Short
        Public Property Numero As Integer
        Public Property NumeroDistribuicao As String
        Public Property DataDistribuicao As Date
        Public Property Excecao As String
        Public Property HasException As Boolean
    End Class
End Namespace
