''' <summary>
''' Result of generating one process in a batch; Certidoes starts as an empty list, and HasException
''' flags Excecao.
''' </summary>
Public Class DTORetornoGeracaoProcessoEmLote
    Public Property CodigoProcesso As Integer
    Public Property Certidoes As List(Of DTOCertidaoDividaAtiva)
    Public Property Excecao As String
    Public Property HasException As Boolean

    Public Sub New()
        Certidoes = New List(Of DTOCertidaoDividaAtiva)
    End Sub
End Class
