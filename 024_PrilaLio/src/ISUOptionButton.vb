' Option button raising Click, with both Checked and Value booleans.
Imports VBLibrary.Events

Public Interface ISUOptionButton
    Inherits ISUControl

    Event Click As VB6EventHandler

    Property Checked As Boolean
    Property Value As Boolean

End Interface
