Imports VBLibrary

''' <summary>
''' Linked is 0, so an unset value means Linked, not None.
''' </summary>
<VB6Object("TrGrid.grdVinculo")>
Public Enum SUGridDataMode
    <VB6Name("FonteDados")> Linked
    <VB6Name("SemVinculo")> None
    ' Other names that the forms give these values.
    AutoPopulate = Linked
    DataTable = Linked
    DataSource = None
    suArray = None
End Enum
