' One entry in DadosCDAe's Lancamento list, holding tax data, dates, a ValoresCDAe, an
' InscricaoCDAe and a list of infraction notices.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class LancamentoCDAe
    Property FatoGerador As String
    Property CodigoTributo As Short
    Property DescricaoTributo As String

    Property Ano As Integer
    Property DataLancamento As DateTime
    Property DataVencimento As DateTime

    Property Valores As ValoresCDAe

    Property Inscricao As InscricaoCDAe

    ''' <summary>
    ''' Serialized as an AutosInfracao wrapper with AutoInfracao children.
    ''' </summary>
    <XmlArrayItem("AutoInfracao")>
    Property AutosInfracao As List(Of AutoInfracaoCDAe)

End Class
End Namespace
