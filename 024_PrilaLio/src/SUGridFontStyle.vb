' Grid font styles numbered 0 to 8 in declared order. None (VB6 Herdado) is 0, so Normal is 1 and
' Bold is 2; these two have no VB6Name. Later members are aliases of Normal, Bold or Underline.
Imports VBLibrary

<VB6Object("TrGrid.tpFontStyle")>
Public Enum SUGridFontStyle
    <VB6Name("Herdado")> None
    Normal
    Bold
    <VB6Name("Italico")> Italic
    <VB6Name("BoldItalico")> BoldItalic
    <VB6Name("Sublinhado")> Underline
    <VB6Name("SublinhadoBold")> UnderlineBold
    <VB6Name("SublinhadoItalico")> UnderlineItalic
    <VB6Name("SublinhadoBoldItalico")> UnderlineBoldItalic
    ' Other names that the forms give these values.
    REGULAR = Normal
    suFontRegular = Normal
    SUGridFontRegular = Normal
    pgFontStyleBold = Bold
    suFontBold = Bold
    SUGridFontStyleBold = Bold
    ugrdFontStyleBold = Bold
    pgFontStyleUnderline = Underline
End Enum
