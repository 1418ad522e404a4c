''' <summary>
''' Mostly Short and Integer codes; nrCadastro is a Double, and dtInscricao, dtAjuizamento,
''' dtVencimento and dtLancamento are strings, while Short fields reject values above 32767.
''' </summary>
Friend Structure typDividas
    Dim dtAnoCertidao As Short
    Dim nrCertidao As Integer
    Dim tpCadastro As String
    Dim nrCadastro As Double
    Dim nrDigitoCadastro As String
    Dim anoDebito As Short
    Dim cdDivida As Short
    Dim dsDivida As String
    Dim cdSubDivida As Short
    Dim nrParcela As Short
    Dim qtParcelas As Short
    Dim dtInscricao As String
    Dim nrLivro As Short
    Dim nrFolha As Short
    Dim nrInscricao As Integer
    Dim dtAjuizamento As String
    Dim dtVencimento As String
    Dim dtLancamento As String
End Structure
