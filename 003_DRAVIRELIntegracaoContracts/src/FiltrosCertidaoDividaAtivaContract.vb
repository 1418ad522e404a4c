' Filter contract pairing initial and final bounds for year, number, value and generation date.
' Nothing here enforces that an initial bound is not greater than its final bound.
Imports System.Runtime.Serialization

<DataContract()>
Public Class FiltrosCertidaoDividaAtivaContract

    <DataMember()>
    Public Property AnoInicial As Short

    <DataMember()>
    Public Property NumeroInicial As Integer

    <DataMember()>
    Public Property AnoFinal As Short

    <DataMember()>
    Public Property NumeroFinal As Integer

    <DataMember()>
    Public Property ValorMinimo As Decimal

    <DataMember()>
    Public Property ValorMaximo As Decimal

    <DataMember()>
    Public Property DataGeracaoInicial As Date

    <DataMember()>
    Public Property DataGeracaoFinal As Date

End Class
