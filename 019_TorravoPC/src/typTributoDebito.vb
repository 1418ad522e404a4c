''' <summary>
''' Mirrors typConsultaTributoDebito field for field, yet cannot be assigned to it directly.
''' </summary>
Friend Structure typTributoDebito
    Dim cdTributo As Integer
    Dim dsTributo As String
    Dim Valor As Decimal
    Dim ValorOriginal As Decimal
    Dim ValorJuro As Decimal
    Dim ValorCorrecao As Decimal
    Dim ValorMulta As Decimal

End Structure
