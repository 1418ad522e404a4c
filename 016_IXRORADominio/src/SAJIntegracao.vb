' Links a code to one Processo and to three nullable IntegracaoStatus values, each of which stays
' Nothing until it is assigned.
Namespace IXRORA.Dominio
Public Class SAJIntegracao

    Public Property Codigo As Long
    Public Property Processo As Processo

    Public Property StatusPeticaoInicial As IntegracaoStatus?
    Public Property StatusPeticaoIntermediaria As IntegracaoStatus?
    Public Property StatusIntimacao As IntegracaoStatus?

End Class
End Namespace
