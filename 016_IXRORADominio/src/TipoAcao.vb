' A tipo de ação: its code, description, área, sucumbência percentage and SAJ class.
Namespace IXRORA.Dominio
Public Class TipoAcao
    Public Property Codigo As Short
    Public Property Descricao As String
    Public Property Area As Area
    Public Property PercentualSucumbencia As Decimal
    Public Property ClasseSAJ As SAJClasse
End Class
End Namespace
