Namespace IXRORA.Dominio
''' <summary>
''' A certidão named by the TJ in a process it returns (its number and year).
''' </summary>
Public Class Certidao
    Public Property NumeroCertidao As Integer
    Public Property Ano As Short
End Class
End Namespace
