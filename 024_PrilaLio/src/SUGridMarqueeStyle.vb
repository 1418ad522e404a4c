' Grid marquee styles numbered Dashed 0 to None 5. Every later member is an alias of one of these
' six; HeaderInvisible and HeaderOnly both equal None.
Imports VBLibrary

<VB6Object("TrGrid.tpMarqueeStyle")>
Public Enum SUGridMarqueeStyle
    <VB6Name("BordaTracejada")> Dashed
    <VB6Name("BordaDupla")> Border
    <VB6Name("CelulaIluminada")> Cell
    <VB6Name("LinhaIluminada")> Row
    <VB6Name("LinCelIluminadas")> RowAndCell
    <VB6Name("Nenhum")> None
    ' Other names that the forms give these values.
    DottedCellBorder = Dashed
    DottedRow = Dashed
    WholeRowDotted = Dashed
    Solid = Border
    SUGridSolid = Border
    HighlightCell = Cell
    MarqueeHighlightCell = Cell
    HeaderDataRows = Row
    suGridMarqueeRowMarquee = Row
    RowColColumnRow = RowAndCell
    HeaderInvisible = None
    HeaderOnly = None
End Enum
