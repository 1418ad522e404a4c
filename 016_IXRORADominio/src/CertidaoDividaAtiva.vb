' Holds one certificate record as plain mutable properties: year and number, value totals,
' generation and update dates, status, an integration flag, version, registry type and number,
' optional PDF bytes and linked processes.
Namespace IXRORA.Dominio
Public Class CertidaoDividaAtiva
    Inherits EntidadeBase

    Property Ano As Int16
    Public Property Numero() As Integer
    Property XML As CertidaoDividaAtivaXML
    Property ValorTotal As Double
    Property ValorUfir As Double
    Property DataGeracao As Date
    Property DataAtualizacao As Date
    Property Situacao As CertidaoDividaAtivaSituacao
    Property Integrado As Boolean

    Public Property NumeroVersao As Short

    Public Property TipoCadastro As Short
    Public Property NumeroCadastro As Long

    Public Property ArquivoPDF As Byte()

    Public Property Processos As IEnumerable(Of Processo)

    ''' <summary>
    ''' Kept as raw text alongside the typed XML property.
    ''' </summary>
    Public Property TextXML As String

End Class
End Namespace
