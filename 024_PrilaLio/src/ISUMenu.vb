''' <summary>
''' Menu item with a caption and a help context ID.
''' </summary>
Public Interface ISUMenu
    Inherits ISUControl

    Property Caption As String
    Property HelpContextID As Integer

End Interface
