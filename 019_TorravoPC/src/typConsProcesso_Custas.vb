''' <summary>
''' A cost line of a process: type code, description, date, and value as text.
''' </summary>
Friend Structure typConsProcesso_Custas
    Dim cdTipoCustas As Short
    Dim dstpCustas As String
    Dim dtTipoCustas As String
    Dim vlCustas As String
End Structure
