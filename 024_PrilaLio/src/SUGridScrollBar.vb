' Grid scroll bar use: Never 0, Aways 1 and Automatic 2, followed by aliases. The aliases fold
' other scroll bar names onto these three. Horizontal equals Never, while Both and Vertical equal
' Aways.
Imports VBLibrary

<VB6Object("TrGrid.UsaScrollBar")>
Public Enum SUGridScrollBar
    <VB6Name("Nunca")> Never
    <VB6Name("Sempre")> Aways
    <VB6Name("Automatico")> Automatic
    ' Other names that the forms give these values.
    Disabled = Never
    Horizontal = Never
    None = Never
    pgScrollbarNone = Never
    sbNone = Never
    scNone = Never
    sgNone = Never
    sgrNone = Never
    ssbNone = Never
    suGridEnableNoScrollbar = Never
    suGridScrollNone = Never
    suNoScrollbars = Never
    SUScrollbarNone = Never
    ugrdNokeyoutScrollbar = Never
    vbSBHFixed = Never
    VbSBNone = Never
    VGRID_SCROLLBAR_NONE = Never
    AssumeYes = Aways
    Both = Aways
    enabled = Aways
    Vertical = Aways
    auto = Automatic
    Dynamic = Automatic
    suGridScrollBarAuto = Automatic
End Enum
