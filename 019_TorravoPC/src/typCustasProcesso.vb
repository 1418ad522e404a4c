''' <summary>
''' Holds a Decimal amount with a short type code; dtInclusao is stored as text.
''' </summary>
Friend Structure typCustasProcesso
    Public vldasCustas As Decimal
    Public cdTipoCustas As Short
    Public dsCustas As String
    Public dtInclusao As String
End Structure
