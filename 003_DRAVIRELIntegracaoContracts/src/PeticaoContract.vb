' Contract with year, number, filing date, process number, OAB registration, procurator name and
' status, plus a list of CertidaoDividaAtivaContract items. It inherits ID from
' EntidadeBaseContract.
Imports System.Runtime.Serialization

<DataContract()>
Public Class PeticaoContract
    Inherits EntidadeBaseContract

    <DataMember()>
    Public Property Ano As Short

    <DataMember()>
    Public Property Numero As Integer

    ''' <summary>
    ''' Nullable, so an absent date serializes as null instead of a default date.
    ''' </summary>
    <DataMember()>
    Public Property DataAjuizamento As DateTime?

    <DataMember()>
    Public Property NumeroProcessoDistribuicao As String

    <DataMember()>
    Public Property IncricaoOAB As String

    <DataMember()>
    Public Property NomeProcurador As String

    <DataMember()>
    Public Property Situacao As Short

    <DataMember()>
    Public Property CertidoesDividaAtiva As IEnumerable(Of CertidaoDividaAtivaContract)

End Class
