' Ways of leaving a control, numbered suNoInformation 0 through suAccessKey 3.
Imports VBLibrary

<VB6Object("bravoVex.ExitMethod")>
Public Enum BravoVexExitMethod
    suNoInformation
    suTab
    suMouse
    suAccessKey
End Enum
