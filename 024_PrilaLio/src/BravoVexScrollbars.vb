' Scroll bar settings with explicit values from Horizontal 0 to None 4, each tied to a VB6 name;
' the rest are aliases. suHorizontal, suVertical and suNone reappear as member names equal to the
' values that carry those VB6 names.
Imports VBLibrary

<VB6Object("bravoVex.Scrollbars")>
Public Enum BravoVexScrollbars
    <VB6Name("suHorizontal")> Horizontal = 0
    <VB6Name("suVertical")> Vertical = 1
    <VB6Name("suAutomatic")> Automatic = 2
    <VB6Name("suBoth")> Both = 3
    <VB6Name("suNone")> None = 4
    ' Other names that the forms give these values.
    bravoVexScrollbarHorizontal = Horizontal
    mskHorizontal = Horizontal
    slTop = Horizontal
    suHorizontal = Horizontal
    suScrollBarHorizontal = Horizontal
    Top = Horizontal
    pgScrollbarsVertical = Vertical
    ''' <summary>
    ''' Right equals Vertical and Top equals Horizontal here; neither names a side of the screen.
    ''' </summary>
    Right = Vertical
    sumsRight = Vertical
    sumVertical = Vertical
    suVertical = Vertical
    Auto = Automatic
    All = Both
    seBoth = Both
    Natural = None
    NotValid = None
    Padrao = None
    ssbNone = None
    SU_None = None
    suDefault = None
    suNone = None
    toNone = None
    VbSBNone = None
End Enum
