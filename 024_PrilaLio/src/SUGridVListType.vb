' Value list kinds for grid columns: Text 0, Combo 1 and Picture 2. The many aliases fold onto
' these three; CheckBox and BOTH equal Combo, and None equals Text.
Imports VBLibrary

<VB6Object("TrGrid.SUGridVListType")>
Public Enum SUGridVListType
    Text
    Combo
    Picture
    ' Other names that the forms give these values.
    None = Text
    None_ = Text
    Normal = Text
    suGridNoVList = Text
    SUGridVListNothing = Text
    suNone = Text
    UserVList_NoMask = Text
    VString = Text
    BOTH = Combo
    CheckBox = Combo
    fixo = Combo
    FromList = Combo
    Item = Combo
    List = Combo
    suCbxBool = Combo
    suGridStaticList = Combo
    Word = Combo
    LargePicture = Picture
End Enum
