' Defines three grid text alignments tagged with VB6 names, followed by aliases that map other
' spellings onto Left, Right or Center.
Imports VBLibrary

''' <summary>
''' Left is 0, Right 1 and Center 2, by declaration order.
''' </summary>
<VB6Object("TrGrid.Alinhamento")>
Public Enum SUGridAlignment
    <VB6Name("Esquerda")> Left
    <VB6Name("Direita")> Right
    <VB6Name("Centrado")> Center
    ' Other names that the forms give these values.
    aLeft = Left
    AlignLeft = Left
    gagLeft = Left
    LEFT_ALIGN = Left
    lefta = Left
    LeftAlign = Left
    saLeftJustify = Left
    suAlignLeft = Left
    sugrdaLeft = Left
    suGridAlignLeftCenter = Left
    suGridHeaderAlignLeft = Left
    SUGridLeft = Left
    suLeft = Left
    taLeftTop = Left
    TEXTO_Esquerda = Left
    ugrdAlignLeft = Left
    VbGridLeft = Left
    VGRID_ALIGNMENT_LEFT = Left
    aRight = Right
    AlignRight = Right
    gagRight = Right
    RightAlign = Right
    suAlignRight = Right
    sugrdaRight = Right
    suGridAlignRightCenter = Right
    SUGridRight = Right
    suRight = Right
    AlignCenter = Center
    CenterAlign = Center
    ''' <summary>
    ''' Default names Center, value 2, not the zero value, so a field left unset reads as Left
    ''' rather than Default.
    ''' </summary>
    [Default] = Center
    gagCenter = Center
    Middle = Center
    pgAlignmentCenter = Center
    pgAlignmentDefault = Center
    suAliCenter = Center
    suAlignCenter = Center
    suCenter = Center
    sugrdaCenter = Center
    SUGridAlignCenter = Center
    suGridAlignCenterCenter = Center
    SUGridCenter = Center
    taCenterMiddle = Center
    TEXTO_Centralizado = Center
    vbGridCenter = Center
    VGRID_ALIGNMENT_CENTER = Center
End Enum
