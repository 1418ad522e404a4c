' Defines two ways a grid inserts lines, Default 0 and TabOnly 1, tagged with VB6 names, followed
' by aliases that fold many other spellings into those two values.
Imports VBLibrary

''' <summary>
''' Default is 0, so an unset value means Default.
''' </summary>
<VB6Object("TrGrid.enuTipoInsereLinha")>
Public Enum SUGridLineInsertType
    <VB6Name("suPadrao")> [Default]
    <VB6Name("suSomenteTAB")> TabOnly
    ' Other names that the forms give these values.
    AFTER_LAST_LINE = [Default]
    AfterFocused = [Default]
    Append = [Default]
    AtBeginning = [Default]
    BeforeCurrentLine = [Default]
    Below = [Default]
    Bottom = [Default]
    Current = [Default]
    [End] = [Default]
    gitAddAtEnd = [Default]
    GridLineAppend = [Default]
    InsertAtTheEnd = [Default]
    InsertBeforeCurrent = [Default]
    InsertBottom = [Default]
    Last = [Default]
    pgInsertAfter = [Default]
    sgiAutoInsert = [Default]
    Standard = [Default]
    SUAppend = [Default]
    suFromBottom = [Default]
    SUGridAppend = [Default]
    suGridInsertAtEnd = [Default]
    SUGridLineInsertAfterCurrent = [Default]
    suLineInsertEnd = [Default]
    trBottom = [Default]
    ugrdLineInsertDefined = [Default]
    VbLIEndOfGrid = [Default]
    ''' <summary>
    ''' Invisible, No and None all equal TabOnly, value 1.
    ''' </summary>
    Invisible = TabOnly
    No = TabOnly
    None = TabOnly
    suGridInsertNever = TabOnly
    suGridLineInsertClear = TabOnly
    VGRID_INSERT_NONE = TabOnly
End Enum
