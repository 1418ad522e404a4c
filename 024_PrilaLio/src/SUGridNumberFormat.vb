Imports VBLibrary

''' <summary>
''' enUS is 0 and ptBR is 1, so an unset value means enUS.
''' </summary>
<VB6Object("TrGrid.EnumFrmtNumerico")>
Public Enum SUGridNumberFormat
    <VB6Name("FNU_Americano")> enUS
    <VB6Name("FNU_Brasileiro")> ptBR
    ' Other names that the forms give these values.
    SUGridAmericano = enUS
End Enum
