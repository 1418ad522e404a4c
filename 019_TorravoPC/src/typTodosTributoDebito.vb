''' <summary>
''' Repeats typTributoDebito's seven fields after eight identifying ones; tpCadastro is Integer here
''' but Short in typGeraProcessoLote.
''' </summary>
Friend Structure typTodosTributoDebito
    Dim tpCadastro As Integer
    Dim nrCadastro As Double
    Dim nrDigitoCadatro As String
    Dim anoDebito As Short
    Dim cdDivida As Short
    Dim dsDivida As String
    Dim cdSubDivida As Short
    Dim nrParcela As Short
    Dim cdTributo As Integer
    Dim dsTributo As String
    Dim Valor As Decimal
    Dim ValorOriginal As Decimal
    Dim ValorJuro As Decimal
    Dim ValorCorrecao As Decimal
    Dim ValorMulta As Decimal
End Structure
