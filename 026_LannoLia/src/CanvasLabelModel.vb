''' <summary>
''' Plain data holder for one canvas label: its text, position, font and repeat settings, plus flags
''' for whether it is new or deleted.
''' </summary>
Public Class CanvasLabelModel

    Public Property Deleted As Boolean

    Public Property FontBold As Boolean

    Public Property FontSize As Double

    Public Property LabelDescription As String

    Public Property NewItem As Boolean

    Public Property RepeatedLabelHeight As Double

    Public Property RepeatNumber As Integer

    Public Property Text As String

    Public Property XPosition As Double

    Public Property YPosition As Double

End Class
