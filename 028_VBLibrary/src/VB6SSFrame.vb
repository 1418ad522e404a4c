' Makes a WinForms frame that stands in for a VB6 three-dimensional frame control, built on
' VB6Frame. Of its VB6 properties, 24 are kept only so converted code compiles: they are hidden
' from the designer, marked obsolete, return a fixed value and discard writes. Only
' PictureBackground, PictureBackgroundStyle and TagVariant hold real state, the first two by
' mapping onto the base background image and layout. The mouse overrides let the base class run
' its handlers first, then pass the control and a VB6 event name to VB6SSCheck.DispatchMouseEvent.
' Widening operators convert the control to and from VB6Variant.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports VBLibrary.APIWrappers

''' <summary>
''' DefaultEvent makes a designer double-click create a Click handler, and ToolboxItem(False) keeps
''' the control out of the toolbox. The VB6Object attribute records the VB6 type name, default
''' colour values, Caption as the default member and a pattern of members to ignore, for whatever
''' code reads that attribute.
''' </summary>
<DefaultEvent("Click"), ToolboxItem(False), VB6Object("Threed.SSFrame", DefaultPropertyValues:="BackColor=&H8000000F,ForeColor=&H80000012", DefaultMember:="Caption", IgnoreMembers:="MouseIcon|Picture*.")> Public Class VB6SSFrame
    Inherits VB6Frame

    ''' <summary>
    ''' Backing store for TagVariant; it starts as Nothing and this class never reads or writes it
    ''' anywhere else.
    ''' </summary>
    Private _TagVariant As Object

    ''VB6 OBJECT METHODS 

    Public Sub PlaySoundFile(ByVal soundFile As String)
        ' The path is handed to the wrapper unchanged, with no check for an empty or missing file
        ' in this method.
        APIWrappers.PlayWaveFile(soundFile)
    End Sub

     ''VB6 OBJECT PROPERTIES NOT IMPLEMENTED IN .NET

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property ActiveColors() As Boolean
        Get
            ' Pattern for every no-op property below: Browsable(False) hides it from the property
            ' grid, the Hidden serialization setting keeps the designer from writing it to
            ' generated code, and Obsolete raises a compiler warning wherever converted code still
            ' uses it. The getter always returns the same constant, so a value written earlier is
            ' never read back.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property Alignment() As Threed.Constants_AlignFrameText
        Get
            Return Threed.Constants_AlignFrameText.ssTopLeft
        End Get
        Set(ByVal Value As Threed.Constants_AlignFrameText)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property BackStyle() As Threed.Constants_BackStyle
        Get
            Return Threed.Constants_BackStyle.ssOpaque
        End Get
        Set(ByVal Value As Threed.Constants_BackStyle)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property CaptionStyle() As Threed.Constants_CaptionStyle
        Get
            Return Threed.Constants_CaptionStyle.ssStandard
        End Get
        Set(ByVal Value As Threed.Constants_CaptionStyle)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property DataBindings() As VB6DataBindings
        Get
            ' Callers get Nothing rather than a bindings object, so code that dereferences
            ' DataBindings needs a null check.
            Return Nothing
        End Get
        Set(ByVal Value As VB6DataBindings)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property Font3D() As Threed.Constants_Font3D
        Get
            Return Threed.Constants_Font3D.ssNoneFont3D
        End Get
        Set(ByVal Value As Threed.Constants_Font3D)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property MarqueeDelay() As Short
        Get
            ' Reads give 120 even right after assigning another value, because the setter drops
            ' its argument.
            Return 120
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property MarqueeDirection() As Threed.Constants_MarqueeDirection
        Get
            Return Threed.Constants_MarqueeDirection.ssMDRightToLeft
        End Get
        Set(ByVal Value As Threed.Constants_MarqueeDirection)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property MarqueeScrollAmount() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property MarqueeStyle() As Threed.Constants_MarqueeStyle
        Get
            Return Threed.Constants_MarqueeStyle.ssNoneMarquee
        End Get
        Set(ByVal Value As Threed.Constants_MarqueeStyle)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public ReadOnly Property [Object]() As Object
        Get
            ' Converted code that reached the underlying object through .Object gets this control
            ' itself, so member calls on it still resolve.
            Return Me
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property Picture() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureAlignment() As Threed.Constants_PictureAlignment
        Get
            Return Threed.Constants_PictureAlignment.ssPALeftOfCaption
        End Get
        Set(ByVal Value As Threed.Constants_PictureAlignment)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureAnimationCount() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureAnimationDelay() As Short
        Get
            Return 60
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureAnimationEnabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            'NOOP
        End Set
    End Property
    ''' <summary>
    ''' With a default of Nothing, the designer only serializes this property when an image has
    ''' actually been assigned.
    ''' </summary>
    <Category("Appearance"), DefaultValue(GetType(System.Drawing.Image), Nothing)> Public Property PictureBackground() As System.Drawing.Image
        Get
            ' A direct pass-through to the base background image, so setting it here or through
            ' BackgroundImage has the same effect.
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            MyBase.BackgroundImage = Value
        End Set
    End Property
    <Category("Appearance"), DefaultValue(0)> Public Property PictureBackgroundStyle() As Threed.Constants_PictureBackgroundStyle
        Get
            ' Only Tile and Stretch have their own VB6 values. Center, None and Zoom all read back
            ' as ssCentered, so a layout set on the base class is not always reported exactly.
            Select Case MyBase.BackgroundImageLayout
                Case System.Windows.Forms.ImageLayout.Tile
                    Return Threed.Constants_PictureBackgroundStyle.ssTiled
                Case System.Windows.Forms.ImageLayout.Stretch
                    Return Threed.Constants_PictureBackgroundStyle.ssStretched
                Case Else
                    Return Threed.Constants_PictureBackgroundStyle.ssCentered
            End Select
        End Get
        Set(ByVal Value As Threed.Constants_PictureBackgroundStyle)
            ' The mapping is lossy. Writing ssStretchedHiRes stores Stretch, which reads back as
            ' ssStretched. Any value not listed in these cases leaves the current layout
            ' unchanged.
            Select Case Value
                Case Threed.Constants_PictureBackgroundStyle.ssCentered
                    MyBase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
                Case Threed.Constants_PictureBackgroundStyle.ssStretched, Threed.Constants_PictureBackgroundStyle.ssStretchedHiRes
                    MyBase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
                Case Threed.Constants_PictureBackgroundStyle.ssTiled
                    MyBase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Tile
            End Select
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureBackgroundUseMask() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureFrame() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureMaskColor() As System.Drawing.Color
        Get
            Return System.Drawing.Color.Black
        End Get
        Set(ByVal Value As System.Drawing.Color)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureMaskColorSource() As System.Drawing.Color
        Get
            Return System.Drawing.Color.Black
        End Get
        Set(ByVal Value As System.Drawing.Color)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property PictureUseMask() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property ShadowColor() As Threed.Constants_ShadowColor
        Get
            Return Threed.Constants_ShadowColor.ssDarkGrey
        End Get
        Set(ByVal Value As Threed.Constants_ShadowColor)
            'NOOP
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property ShadowStyle() As Threed.Constants_ShadowStyle
        Get
            Return Threed.Constants_ShadowStyle.ssInsetShadow
        End Get
        Set(ByVal Value As Threed.Constants_ShadowStyle)
            'NOOP
        End Set
    End Property
    ''' <summary>
    ''' StringConverter makes the property grid edit the value as text, so a designer-set value is a
    ''' String. Code can still assign any object, and it is returned unchanged.
    ''' </summary>
    <Category("Misc"), TypeConverter(GetType(System.ComponentModel.StringConverter)), DefaultValue(CType(Nothing, String))> Public Property TagVariant() As Object
        Get
            Return _TagVariant
        End Get
        Set(ByVal Value As Object)
            _TagVariant = Value
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete()> Public Property Windowless() As Boolean
        Get
            ' Always reports False, and the frame stays a normal windowed control whatever is
            ' assigned.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'NOOP
        End Set
    End Property

    '' VB6 EVENTS
    <Obsolete()> Public Event MarqueeCycleBegin As VBLibrary.Events.VB6EventHandler
    ''' <summary>
    ''' These obsolete events exist so that converted handlers for them still compile.
    ''' </summary>
    <Obsolete()> Public Event MarqueeCycleEnd As VBLibrary.Events.VB6EventHandler
    ''' <summary>
    ''' MouseDown, MouseMove and MouseUp use VB6MouseEventHandler, while MouseEnter and MouseExit
    ''' use the ByVal handler type. The overrides below pass False for the first group and True for
    ''' the second, matching that split.
    ''' </summary>
    Public Event MouseDown As VBLibrary.Events.VB6MouseEventHandler
    Public Event MouseEnter As VB6ByValMouseEventHandler
    Public Event MouseExit As VB6ByValMouseEventHandler
    Public Event MouseMove As VBLibrary.Events.VB6MouseEventHandler
    Public Event MouseUp As VBLibrary.Events.VB6MouseEventHandler
    <Obsolete()> Public Event PictureFrameChanged As VBLibrary.Events.VB6EventHandler

    ''OVERRIDES

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The shared flag is set before the base call, so anything that reads
        ' VB6Utils.IgnoreThisEvent while the base handlers run sees this event's name.
        VB6Utils.IgnoreThisEvent = "MouseDown"
        MyBase.OnMouseDown(e)
        ' Dispatch runs only after the base handlers have finished, so the base event is raised
        ' first and the VB6-style MouseDown second.
        VB6SSCheck.DispatchMouseEvent(Me, "MouseDown", False)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        ' Unlike the down, move and up overrides, enter and leave do not set
        ' VB6Utils.IgnoreThisEvent, so it keeps whatever value an earlier mouse event left there.
        MyBase.OnMouseEnter(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseEnter", True)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseLeave(eventargs)
        ' The .NET leave notification is passed on under the VB6 name MouseExit, the name of the
        ' event declared above, not MouseLeave.
        VB6SSCheck.DispatchMouseEvent(Me, "MouseExit", True)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Move follows the same order as down: flag first, then the base handlers, then the VB6
        ' dispatch. Keeping that order matters if code run by the base call checks the flag.
        VB6Utils.IgnoreThisEvent = "MouseMove"
        MyBase.OnMouseMove(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseMove", False)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Up completes the down, move and up group, each of which labels the flag with its own
        ' event name before dispatching.
        VB6Utils.IgnoreThisEvent = "MouseUp"
        MyBase.OnMouseUp(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseUp", False)
    End Sub

    ''VB6 CONVERSIONS

    Public Shared Widening Operator CType(ByVal obj As VB6SSFrame) As VB6Variant
        ' Because the operator is widening, a VB6SSFrame can be assigned to a VB6Variant without
        ' an explicit cast. The generic helper does the conversion for this exact type.
        Return VB6Variant.ConvertFromType(Of VB6SSFrame)(obj)
    End Operator

    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6SSFrame
        ' The reverse direction is also widening, so converted code can assign a VB6Variant
        ' straight to a VB6SSFrame variable. Whether a non-frame value converts is up to
        ' ConvertToType.
        Return VB6Variant.ConvertToType(Of VB6SSFrame)(var)
    End Operator

End Class
