' Outcomes of leaving a control, numbered suNoExit 0 through suControlIsInvisible 6.
Imports VBLibrary

<VB6Object("bravoVex.ExitMode")>
Public Enum BravoVexExitMode
    suNoExit
    suBackward
    suForward
    suSomewhereInsideForm
    suOutOfCurrentForm
    suError
    suControlIsInvisible
End Enum
