Namespace IXRORA.Negocio
    ''' <summary>
    ''' Outcome for one certidão of a batch; Excecao is the failure message, Nothing when it went through.
    ''' </summary>
    Public Class DTOResultadoProcessamentoCDA
        Public Property ID As Integer
        Public Property Ano As Short
        Public Property Numero As Integer
        Public Property Nome As String
        Public Property Valor As Decimal
        Public Property Situacao As Short
        Public Property Excecao As String
    End Class
End Namespace
