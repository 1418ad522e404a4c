' Groups the principal, interest, fine and correction amounts, each with its legal basis.
Namespace IXRORA.Dominio
Public Class ValoresCDAe
    Public Property Principal As ValorCDAe
    Public Property Juros As ValorCDAe
    Public Property Multa As ValorCDAe
    Public Property Correcao As ValorCDAe
End Class
End Namespace
