Friend Structure typConsProcesso_Certidao
    Dim AnoCertidao As Short
    Dim nrCertidao As Integer
    Dim nrCadastro As Double
    Dim dtEmissao As String
    Dim naPessoa As String
    Dim Valor As Double
    ''' <summary>
    ''' The parts of the value are Nothing when the certidão has no data entry.
    ''' </summary>
    Dim ValorOriginal As Double?
    Dim ValorJuro As Double?
    Dim ValorMulta As Double?
    Dim ValorCorrecao As Double?
End Structure
