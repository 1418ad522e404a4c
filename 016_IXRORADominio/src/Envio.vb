Namespace IXRORA.Dominio
''' <summary>
''' A shipment of processes to the court (table Envio).
''' </summary>
Public Class Envio
    Public Property Codigo As Long
    Public Property CodigoProcessoInicial As Integer
    Public Property CodigoProcessoFinal As Integer
    Public Property Data As Date
    Public Property QuantidadeCertidoes As Integer
    Public Property QuantidadeProcessos As Integer
End Class
End Namespace
