' Defines three grid column kinds, Bound 0, Unbound 1 and Calculated 2, each with a VB6 name, plus
' aliases that reuse those values.
Imports VBLibrary

<VB6Object("TrGrid.EnumTipoColuna")>
Public Enum SUGridColumnType
    <VB6Name("GRD_ColunaBound")> Bound
    <VB6Name("GRD_ColunaUnBound")> Unbound
    <VB6Name("GRD_ColunaCalculate")> Calculated
    ' Other names that the forms give these values.
    pgCharacter = Bound
    SUGridTextColumn = Bound
    Always = Unbound
    Checkbox = Unbound
    ComboBoxAndRead = Unbound
    RegularColumn = Unbound
    suCheckBox = Unbound
    SUGridColumnString = Unbound
    suGridColumnText = Unbound
    suNumerico = Unbound
    Text = Unbound
    TextColumn = Unbound
    Visual = Unbound
    Vlist = Unbound
    Bookmark = Calculated
    suCalculatedField = Calculated
    ''' <summary>
    ''' sugrdcTypeCheckBox maps to Calculated, value 2, while Checkbox and suCheckBox map to
    ''' Unbound, value 1.
    ''' </summary>
    sugrdcTypeCheckBox = Calculated
    SUGridCalculatedColumn = Calculated
    suLogico = Calculated
End Enum
