''' <summary>
''' A certidão of the AR as listed, imported, updated or deleted; Excecao tells why it did not go through.
''' </summary>
Public Class DTOImportacaoCDA
    Public Property ID As Integer
    Public Property Ano As Short
    Public Property Numero As Integer
    Public Property Nome As String
    Public Property Valor As Decimal
    Public Property Situacao As Short
    Public Property Excecao As String
End Class
