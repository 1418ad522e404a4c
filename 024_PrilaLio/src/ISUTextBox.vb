''' <summary>
''' Text box adding only a read-only flag to the base members.
''' </summary>
Public Interface ISUTextBox
    Inherits ISUControl

    Property [ReadOnly] As Boolean

End Interface
