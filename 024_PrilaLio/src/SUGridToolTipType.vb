' Grid tool tip sources numbered None 0 to FetchEvent 4. Of the aliases, ttProprio equals Text and
' the other seven equal Column.
Imports VBLibrary

<VB6Object("TrGrid.EnumToolTipType")>
Public Enum SUGridToolTipType
    <VB6Name("TTT_Nenhum")> None
    <VB6Name("TTT_TextoFixo")> Text
    <VB6Name("TTT_ColunaGrid")> Column
    <VB6Name("TTT_ColunaRecorset")> Recordset
    <VB6Name("TTT_FetchToolTipEvent")> FetchEvent
    ' Other names that the forms give these values.
    ttProprio = Text
    GridEllipsis_Cte = Column
    Show = Column
    suCellText = Column
    SUGridToolTipAlways = Column
    suGridTooltipTruncated = Column
    SUTipTip = Column
    vbToolTipColumn = Column
End Enum
