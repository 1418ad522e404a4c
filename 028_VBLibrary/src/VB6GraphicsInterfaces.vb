' A graphics container adds a settable scale rectangle to IVB6ControlContainer, and graphics
' support adds drawing state (colors, style, font, current position) and drawing calls. Drawing
' calls take a GraphicsOptions value first.
Imports System.Drawing
Imports VBRUN

Public Interface IVB6GraphicsContainer
    Inherits IVB6ControlContainer

    Property ScaleHeight() As Single
    Property ScaleLeft() As Single
    Property ScaleTop() As Single
    Property ScaleWidth() As Single
End Interface

Public Interface IVB6GraphicsSupport
    Property ForeColor() As Color
    Property BackColor() As Color
    Property DrawStyle() As DrawStyleConstants
    Property Font() As Font
    Property CurrentX() As Single
    Property CurrentY() As Single

    ''' <summary>
    ''' The arc defaults to the range 0 to 2π radians, a full circle, and aspect defaults to 1.
    ''' </summary>
    Sub Circle(options As GraphicsOptions, x As Single, y As Single, radius As Single, Optional color As Object = Nothing, Optional arcStart As Double = 0, Optional arcEnd As Double = 6.283185307179586, Optional aspect As Single = 1)
    ''' <summary>
    ''' This overload takes only an end point, and its Integer color defaults to Integer.MinValue;
    ''' the next overload takes both ends and an Object color defaulting to Nothing.
    ''' </summary>
    Sub Line(options As GraphicsOptions, x2 As Single, y2 As Single, Optional color As Integer = -2147483648)
    Sub Line(options As GraphicsOptions, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Object = Nothing)
    Sub Print(ParamArray arguments() As Object)
    Sub PSet(options As GraphicsOptions, x As Single, y As Single, Optional color As Object = Nothing)
    Sub Scale(ParamArray args() As Single)
    Function TextHeight(text As String) As Single
    Function TextWidth(text As String) As Single
End Interface
