Public Interface ISUCommandButton
    Inherits ISUControl
End Interface
