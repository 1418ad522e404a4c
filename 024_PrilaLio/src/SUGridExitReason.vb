' Reasons for leaving the grid, numbered OutsideClick 0 to EmptyLine 3.
Imports VBLibrary

<VB6Object("TrGrid.EnumMotSaidaGrid")>
Public Enum SUGridExitReason
    <VB6Name("TclClickFora")> OutsideClick
    <VB6Name("TclShiftTab")> ShiftTab
    <VB6Name("TclTab")> Tab
    <VB6Name("LinhaVazia")> EmptyLine
End Enum
