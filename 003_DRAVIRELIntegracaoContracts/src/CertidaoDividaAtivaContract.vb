' Data contract for a record holding year, number, amount, generated XML and PDF content,
' generation and update dates, and several short status codes. It inherits ID from
' EntidadeBaseContract, so a serialized instance carries that ID alongside these members.
Imports System.Runtime.Serialization

<DataContract()>
Public Class CertidaoDividaAtivaContract
    Inherits EntidadeBaseContract

    <DataMember()>
    Public Property Ano As Short

    <DataMember()>
    Public Property Numero As Integer

    <DataMember()>
    Public Property Nome As String

    <DataMember()>
    Public Property Valor As Decimal

    <DataMember()>
    Public Property XML As String

    ''' <summary>
    ''' The DataContract serializer writes a byte array as base64 text in XML.
    ''' </summary>
    <DataMember()>
    Public Property PDF As Byte()

    <DataMember()>
    Public Property DataGeracao As Date

    <DataMember()>
    Public Property DataAtualizacao As Date

    <DataMember()>
    Public Property NumeroVersao As Short

    <DataMember()>
    Public Property Excecao As String

    <DataMember()>
    Public Property TipoCadastro As Short

    <DataMember()>
    Public Property NumeroCadastro As Int64

    <DataMember()>
    Public Property ValorUfir As Decimal

    <DataMember()>
    Public Property Situacao As Short

    <DataMember()>
    Public Property FaseCobranca As Short

End Class
