''' <summary>
''' Holds a code, a description and five Decimal amounts; Dim fields in a Structure are public.
''' </summary>
Friend Structure typConsultaTributoDebito
    Dim cdTributo As Integer
    Dim dsTributo As String
    Dim Valor As Decimal
    Dim ValorOriginal As Decimal
    Dim ValorJuro As Decimal
    Dim ValorCorrecao As Decimal
    Dim ValorMulta As Decimal
End Structure
