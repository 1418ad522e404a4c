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
    ' Other names that the forms give these values.
    AlwaysDefault = Text
    sgVLDisabled = Text
    sgVLTextOnly = Text
    Standard = Text
    ComboList = Combo
    DropDown = Combo
    Picture = Translate
    sgVLPictureOnly = Translate
    Checkbox = Translate Or Cycle
End Enum

''' <summary>
''' Other names that the forms give the VList style, with SUGridVListStyle's values. A check box column shows the
''' picture of its value and turns to the next value on a click; a key list stores the key and shows its text.
''' </summary>
Public Enum SUGridListStyle
    SUCheckbox = SUGridVListStyle.Translate Or SUGridVListStyle.Cycle
    SUListFirstImp = SUGridVListStyle.Combo Or SUGridVListStyle.Translate
End Enum

Public Enum SUGridItemComboListType
    Standard = SUGridVListStyle.Text
End Enum

Public Enum VListStyleConstants
    VbVLDefault = SUGridVListStyle.Text
    VbVLDownBmpOnly = SUGridVListStyle.Translate
End Enum
