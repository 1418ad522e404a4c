''' <summary>
''' A frame control that declares nothing beyond ISUControl.
''' </summary>
Public Interface ISUFrame
    Inherits ISUControl
End Interface
