Imports VBLibrary

''' <summary>
''' None is 0, so an unset value means None.
''' </summary>
<VB6Object("bravoVex.StringCase")>
Public Enum BravoVexStringCase
    <VB6Name("enuNoCase")> None
    <VB6Name("enuLowerCase")> Lower
    <VB6Name("enuUpperCase")> Upper
    ' Other names that the forms give these values.
    MaskUpper = Upper
    smCsMaiuscula = Upper
    SUCapWord = Upper
End Enum
