''' <summary>
''' vlCertidao sits beside vlCertidaoOriginal, Juro, Correcao and Multa, all Decimal; nothing here
''' enforces that they sum, and IsOld is a plain Boolean.
''' </summary>
Friend Structure typProcesso_Certidao
    Dim AnoCertidao As Short
    Dim nrCertidao As Integer
    Dim dtCertidao As String
    Dim nmPessoa As String
    Dim qtDebitos As Short
    Dim vlCertidao As Decimal
    Dim vlCertidaoOriginal As Decimal
    Dim vlCertidaoJuro As Decimal
    Dim vlCertidaoCorrecao As Decimal
    Dim vlCertidaoMulta As Decimal
    Dim inOrigemDados As String
    Dim IsOld As Boolean
End Structure
