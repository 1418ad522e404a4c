' Declares the VB6 alignment values Left 0, Right 1 and Center 2, numbered implicitly in declared
' order, each tied to its VB6 name. Every later member is an alias equal to Left or Right.
Imports VBLibrary

<VB6Object("bravoVex.Alignment")>
Public Enum BravoVexAlignment
    <VB6Name("enuLeft")> Left
    <VB6Name("enuRight")> Right
    <VB6Name("enuCenter")> Center
    ' Other names that the forms give these values.
    bravoVexAlignLeftJustify = Left
    bravoVexAlignmentLeft = Left
    bravoVexLeftAlignment = Left
    Esquerda = Left
    lefT_ = Left
    LeftCaption = Left
    LeftJustified = Left
    LeftJustify = Left
    mskLeftJustify = Left
    saLeftJustify = Left
    suLeft = Left
    suLeftJustify = Left
    vbLeftJustify = Left
    VbMskLeft = Left
    ''' <summary>
    ''' Right aliases start here; no alias equals Center.
    ''' </summary>
    bravoVexRightAlignment = Right
    Direita = Right
    R = Right
    RIGHT_JUSTIFY = Right
    RightJustify = Right
    su_AlignRight = Right
    sumaRight = Right
    sumRightJustify = Right
    suRight = Right
    suRightJustify = Right
    taRightJustify = Right
    toRightMid = Right
End Enum
