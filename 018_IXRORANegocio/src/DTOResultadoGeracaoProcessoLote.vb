Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Outcome of one process of a batch generation, with the certidões it holds.
    ''' </summary>
    Public Class DTOResultadoGeracaoProcessoLote
        Public Property CodigoProcesso As Integer
        Public Property Certidoes As List(Of CertidaoDividaAtiva)
        Public Property Excecao As String
        Public Property HasException As Boolean
    End Class
End Namespace
