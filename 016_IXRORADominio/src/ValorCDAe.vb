' Pairs an amount, kept as text, with its legal basis.
Namespace IXRORA.Dominio
Public Class ValorCDAe
    Public Property Valor As String
    Public Property FundamentoLegal As String
End Class
End Namespace
