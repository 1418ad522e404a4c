''' <summary>
''' Tab control: current Tab plus per-tab visibility (the default property), caption and enabled
''' state.
''' </summary>
Public Interface ISUSSTab
    Inherits ISUControl

    Property Tab As Short
    Default Property TabVisible(index As Short) As Boolean
    Property TabCaption(index As Short) As String
    Property TabEnabled(index As Short) As Boolean

End Interface
