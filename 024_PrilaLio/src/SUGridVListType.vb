Imports VBLibrary

''' <summary>
''' These members carry no VB6Name. Text is 0, Combo 1 and Picture 2.
''' </summary>
<VB6Object("TrGrid.SUGridVListType")>
Public Enum SUGridVListType
    Text
    Combo
    Picture
End Enum
