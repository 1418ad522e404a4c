' Filter contract with initial and final bounds for year, number, distribution number and
' distribution date. Unlike the numeric bounds, the distribution-number bounds are plain strings.
Imports System.Runtime.Serialization

<DataContract()>
Public Class FiltrosPeticaoContract

    <DataMember()>
    Public Property AnoInicial As Short

    <DataMember()>
    Public Property NumeroInicial As Integer

    <DataMember()>
    Public Property AnoFinal As Short

    <DataMember()>
    Public Property NumeroFinal As Integer

    <DataMember()>
    Public Property NumeroDistribuicaoInicial As String

    <DataMember()>
    Public Property NumeroDistribuicaoFinal As String

    <DataMember()>
    Public Property DataDistribuicaoInicial As Date

    <DataMember()>
    Public Property DataDistribuicaoFinal As Date

End Class
