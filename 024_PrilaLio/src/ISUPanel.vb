''' <summary>
''' A panel control, with no members of its own beyond ISUControl.
''' </summary>
Public Interface ISUPanel
    Inherits ISUControl
End Interface
