' Cell status values: Current 1, HighlightedRow 2, Changed 4 and SelectedRow 8 are powers of two.
' Normal is 0 and Empty is -2.
Imports VBLibrary

<VB6Object("TrGrid.EnumStatusCell")>
Public Enum SUGridCellStatusFlags
    <VB6Name("GFS_CURCELL")> Current = 1
    <VB6Name("GFS_HIGHROW")> HighlightedRow = 2
    <VB6Name("GFS_CHANGED")> Changed = 4
    <VB6Name("GFS_SELECTED")> SelectedRow = 8
    <VB6Name("GFS_NORMAL")> Normal = 0
    <VB6Name("GFS_SEMDADOS")> [Empty] = -2
End Enum
