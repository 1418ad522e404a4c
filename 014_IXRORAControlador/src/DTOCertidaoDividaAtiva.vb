''' <summary>
''' A certidão de dívida ativa as the screens show it. The Valor* parts sum the lançamentos of its last version and
''' are Nothing when that is unknown.
''' </summary>
Public Class DTOCertidaoDividaAtiva
    Public Property ID As Integer
    Public Property Ano As Short
    Public Property Numero As Integer
    Public Property Nome As String
    Public Property CPFCNPJ As String
    Public Property Valor As Decimal
    Public Property ValorUfir As Decimal
    Public Property ValorPrincipal As Double?
    Public Property ValorJuros As Double?
    Public Property ValorCorrecao As Double?
    Public Property ValorMulta As Double?
    Public Property DataGeracao As Date
    Public Property DataAtualizacao As Date
    Public Property Situacao As IXRORA.Dominio.CertidaoDividaAtivaSituacao
    Public Property NumeroVersao As Short
    Public Property Integrado As Boolean
    Public Property TipoCadastro As Short
    Public Property NumeroCadastro As Long
    Public Property XML As IXRORA.Dominio.CertidaoDividaAtivaXML
    Public Property PDF As Byte()
End Class
