Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Filters of CertidaoDividaAtivaServico.ConsultarCDA; a bound left at 0 (or Situacao at Nothing) does not filter.
    ''' </summary>
    Public Class DTOConsultaCDA
        Public Property AnoInicial As Short
        Public Property AnoFinal As Short
        Public Property NumeroInicial As Integer
        Public Property NumeroFinal As Integer
        Public Property CpfCnpj As String
        Public Property ValorMinimo As Decimal
        Public Property ValorMaximo As Decimal
        Public Property Situacao As CertidaoDividaAtivaSituacao?
        Public Property Integrada As Boolean
        Public Property TipoCadastro As Short
        Public Property NumeroCadastroInicial As Long
        Public Property NumeroCadastroFinal As Long
    End Class
End Namespace
