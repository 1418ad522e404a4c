''' <summary>
''' Holds a Short selection flag and year and a Decimal value; dtCertidao and inOrigemDados are
''' text.
''' </summary>
Friend Structure typExcCertidaoLote
    Dim inSelecionado As Short
    Dim AnoCertidao As Short
    Dim nrCertidao As Integer
    Dim dtCertidao As String
    Dim cdPessoa As Integer
    Dim nmPessoa As String
    Dim vlCertidao As Decimal
    Dim inOrigemDados As String
End Structure
