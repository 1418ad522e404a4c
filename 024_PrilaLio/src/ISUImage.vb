''' <summary>
''' An image control, typed apart but adding no member to ISUControl.
''' </summary>
Public Interface ISUImage
    Inherits ISUControl
End Interface
