Imports VBLibrary

''' <summary>
''' Flat is 0, so an unset value means Flat, not Default.
''' </summary>
<VB6Object("bravoVex.Appearance")>
Public Enum BravoVexAppearance
    <VB6Name("enuFlat")> Flat
    <VB6Name("enu3D")> [Default]
    ' Other names that the forms give these values.
    sum3D = [Default]
End Enum
