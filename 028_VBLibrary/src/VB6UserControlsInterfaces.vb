' Interfaces for user controls, fixed-length strings, transparent controls and control containers.
' A container converts coordinates between its scale and pixels in both directions, scales widths
' and heights, and hands out Graphics objects.
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Interface IVB6UserControl

    ''' <summary>
    ''' ObjectIsInitializing can be set by callers as well as read.
    ''' </summary>
    Property ObjectIsInitializing() As Boolean

    ''' <summary>
    ''' Bound controls are exposed as a read-only List of IVB6BoundControl.
    ''' </summary>
    ReadOnly Property BoundControls() As List(Of IVB6BoundControl)

End Interface

Public Interface IVB6FixedString
    Property Value() As String
End Interface

''' <summary>
''' Gives hit testing and client-point conversion for controls that can be transparent.
''' </summary>
Public Interface IVB6TransparentControl
    Function ContainsPoint(pt As Point) As Boolean
    Function IsTransparent() As Boolean
    Function ToClientPoint(pt As Point) As Point
    Property IsBackgroundControl() As Boolean
End Interface

Public Interface IVB6ControlContainer

    Sub Invalidate()

    ''' <summary>
    ''' Both directions take the same isSize flag, and the Y conversions add ignoreMenu.
    ''' </summary>
    Function ToPixelsX(x As Single, Optional isSize As Boolean = False) As Integer
    Function ToPixelsY(y As Single, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Integer

    Function FromPixelsX(x As Integer, Optional isSize As Boolean = False) As Single
    Function FromPixelsY(y As Integer, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Single

    ''' <summary>
    ''' fromScale and toScale both default to -1 when omitted.
    ''' </summary>
    Function ScaleX(width As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single
    Function ScaleY(height As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single

    ''' <summary>
    ''' ReleaseGraphics takes the kind of Graphics that AllocateGraphics returns, and
    ''' AllocateGraphics can be given a default Graphics.
    ''' </summary>
    Function AllocateGraphics(Optional defaultGraphics As System.Drawing.Graphics = Nothing) As Graphics
    Sub ReleaseGraphics(gr As Graphics)

    Property ScaleMode() As VBRUN.ScaleModeConstants
End Interface
