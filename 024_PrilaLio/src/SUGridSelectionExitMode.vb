Imports VBLibrary

''' <summary>
''' Hide is 0, so an unset value means Hide.
''' </summary>
<VB6Object("TrGrid.tpAoSair")>
Public Enum SUGridSelectionExitMode
    <VB6Name("EscondeSelecao")> Hide
    <VB6Name("MantemSelecao")> Show
    <VB6Name("ZeraRowColumnIndex")> Clear
    ' Other names that the forms give these values.
    PressingEnter = Hide
    NextRow = Show
    First = Clear
End Enum
