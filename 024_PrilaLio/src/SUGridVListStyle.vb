Imports VBLibrary

<VB6Object("TrGrid.enuVLstStyle")>
Public Enum SUGridVListStyle
    <VB6Name("GVLS_TEXT")> Text
    <VB6Name("GVLS_COMBO")> Combo
    <VB6Name("GVLS_RADIO")> Radio
    ''' <summary>
    ''' Mask is 15, which contains the Combo (1) and Radio (2) bits. Values from 16 up are single
    ''' bits.
    ''' </summary>
    <VB6Name("GVLS_MASK")> [Mask] = 15
    <VB6Name("GVLS_TRANSLATE")> Translate = 16
    <VB6Name("GVLS_VALIDATE")> Validate = 32
    <VB6Name("GVLS_CYCLE")> Cycle = 64
    <VB6Name("GVLS_SORTCOMBO")> Sorted = 128
End Enum
