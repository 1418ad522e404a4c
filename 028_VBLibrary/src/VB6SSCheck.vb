' Makes a checkbox control that presents a Threed.SSCheck-style surface on top of VB6CheckBox.
' WinForms mouse and click notifications are routed into named VB6-style events through dispatcher
' classes, and the mouse state is read through VB6Utils.GetMouseInfo. Some SSCheck properties map
' onto base members such as MaskColor, UseMaskColor, ThreeState and ImageAlign. Most of the others
' are hidden from the designer, return a constant and ignore writes. Value converts between the
' base check state and the -1 that a checked two-state box reports, and widening conversions let
' the control pass to and from VB6Variant.
Option Strict On
Option Explicit On

Imports VBLibrary.Utils
Imports VBRUN

''' <summary>
''' The VB6Object attribute names Value as the default member, lists default BackColor and ForeColor
''' settings, and gives a pattern of member names to leave out.
''' </summary>
<System.ComponentModel.DefaultEvent("Click")>
<System.ComponentModel.ToolboxItem(False)>
<VB6Object("Threed.SSCheck", DefaultMember:="Value", DefaultPropertyValues:="BackColor=&H8000000F,ForeColor=&H80000012", IgnoreMembers:="MouseIcon|Picture.+|CheckBoxGraphics")>
Public Class VB6SSCheck
    Inherits VB6CheckBox

    ''' <summary>
    ''' Backing store for TagVariant; it is Nothing until something is assigned.
    ''' </summary>
    Private _TagVariant As Object

#Region "SSCheck Events"

    ''' <summary>
    ''' Raised only through VB6ByrefShortEventDispatcher with the literal name "Click" in
    ''' OnClickEvent, so renaming the event would require changing that string as well.
    ''' </summary>
    Public Shadows Event Click As VBLibrary.Events.VB6ByrefShortEventHandler

    <Obsolete()>
    Public Event MarqueeCycleBegin As VBLibrary.Events.VB6EventHandler

    <Obsolete()>
    Public Event MarqueeCycleEnd As VBLibrary.Events.VB6EventHandler

    Public Shadows Event MouseDown As VBLibrary.Events.VB6MouseEventHandler

    ''' <summary>
    ''' MouseEnter and MouseExit take ByVal mouse arguments because their handlers pass True for
    ''' useByvalDelegate; MouseExit is raised from OnMouseLeave.
    ''' </summary>
    Public Shadows Event MouseEnter As VB6ByValMouseEventHandler

    Public Event MouseExit As VB6ByValMouseEventHandler

    Public Shadows Event MouseMove As VBLibrary.Events.VB6MouseEventHandler

    Public Shadows Event MouseUp As VBLibrary.Events.VB6MouseEventHandler

    <Obsolete()>
    Public Event PictureFrameChanged As VBLibrary.Events.VB6EventHandler

    ''' <summary>
    ''' Shared helper that reads the current button, shift and x/y values for ctrl, then raises the
    ''' event named by eventName through the ByVal or ByRef mouse dispatcher. Because the event is
    ''' looked up by its string name, eventName must match an event declared on ctrl's type.
    ''' </summary>
    Friend Shared Sub DispatchMouseEvent(ByVal ctrl As IVB6Control, ByVal eventName As String, ByVal useByvalDelegate As Boolean)
        Dim button As Short, shift As Short
        Dim x As Single, y As Single
        VB6Utils.GetMouseInfo(ctrl, button, shift, x, y, 1)
        ' The early Return keeps the event from also being raised through the ByRef dispatcher.
        If useByvalDelegate Then
            VB6ByValMouseEventDispatcher.Raise(ctrl, eventName, button, shift, x, y)
            Return
        End If
        VBLibrary.Events.VB6MouseEventDispatcher.Raise(ctrl, eventName, button, shift, x, y)
    End Sub

    ''' <summary>
    ''' Value here is this class's Overloads property, so a checked two-state box passes -1 rather
    ''' than 1. For example, with ThreeState False and the box checked, clickValue is -1. The
    ''' argument is a local copy, so any change a handler makes to it never reaches Value.
    ''' </summary>
    Protected Overrides Sub OnClickEvent()
        Dim clickValue As Short = CShort(Value)
        VBLibrary.Events.VB6ByrefShortEventDispatcher.Raise(Me, "Click", clickValue)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' IgnoreThisEvent is set before MyBase.OnMouseDown so that it is already in place while
        ' the base handler runs. The shadowing MouseDown is raised after the base call returns.
        VB6Utils.IgnoreThisEvent = "MouseDown"
        MyBase.OnMouseDown(e)
        DispatchMouseEvent(Me, "MouseDown", False)
    End Sub

    ''' <summary>
    ''' Enter and Leave do not set IgnoreThisEvent, unlike the Down, Move and Up overrides.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseEnter(eventargs)
        DispatchMouseEvent(Me, "MouseEnter", True)
    End Sub

    ''' <summary>
    ''' The WinForms leave notification is published under the SSCheck name "MouseExit".
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseLeave(eventargs)
        DispatchMouseEvent(Me, "MouseExit", True)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Same ordering as OnMouseDown: mark the event name, run the base handler, then raise the
        ' shadowing MouseMove.
        VB6Utils.IgnoreThisEvent = "MouseMove"
        MyBase.OnMouseMove(e)
        DispatchMouseEvent(Me, "MouseMove", False)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Same ordering as OnMouseDown, applied to MouseUp.
        VB6Utils.IgnoreThisEvent = "MouseUp"
        MyBase.OnMouseUp(e)
        DispatchMouseEvent(Me, "MouseUp", False)
    End Sub

#End Region

    ''' <summary>
    ''' Wraps the control in a VB6Variant so that code working with variants can hold it.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal obj As VB6SSCheck) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6SSCheck)(obj)
    End Operator

    ''' <summary>
    ''' Unwraps a VB6Variant back into the control through VB6Variant.ConvertToType.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6SSCheck
        Return VB6Variant.ConvertToType(Of VB6SSCheck)(var)
    End Operator

    ''' <summary>
    ''' Passes the path unchanged to APIWrappers.PlayWaveFile; no check is made here that the file
    ''' exists.
    ''' </summary>
    Public Sub PlaySoundFile(ByVal soundFile As String)
        APIWrappers.PlayWaveFile(soundFile)
    End Sub

#Region "SSCheck Properties"

    ''' <summary>
    ''' Hidden, obsolete property kept only so the SSCheck name exists: reads always return False
    ''' and writes are discarded.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property ActiveColors As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Converts between the Threed and VBRUN enums by numeric value. A setting therefore
    ''' round-trips only when both enums give the same number to the same alignment.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Alignment As Threed.Constants_AlignTo
        Get
            Return CType(MyBase.Alignment, Threed.Constants_AlignTo)
        End Get
        Set(value As Threed.Constants_AlignTo)
            MyBase.Alignment = CType(value, VBRUN.AlignmentConstants)
        End Set
    End Property

    ''' <summary>
    ''' Always reads as ssOpaque; assigned values are dropped.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property BackStyle As Threed.Constants_BackStyle
        Get
            Return Threed.Constants_BackStyle.ssOpaque
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property CaptionStyle As Threed.Constants_CaptionStyle
        Get
            Return Threed.Constants_CaptionStyle.ssStandard
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' Always Nothing; the setter ignores the image.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property CheckBoxGraphics As Image
        Get
            Return Nothing
        End Get
        Set(value As Image)
        End Set
    End Property

    ''' <summary>
    ''' The getter reflects MaskColor, but the setter discards the value. To change the mask, use
    ''' PictureMaskColor or PictureMaskColorSource.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property CheckBoxMaskColor As System.Drawing.Color
        Get
            Return Me.MaskColor
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property CheckBoxUseMask As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always Nothing; assigned bindings are dropped.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property DataBindings As VB6DataBindings
        Get
            Return Nothing
        End Get
        Set(value As VB6DataBindings)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property Font3D As Threed.Constants_Font3D
        Get
            Return Threed.Constants_Font3D.ssNoneFont3D
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' The Marquee properties are fixed: each getter returns a constant and each setter ignores its
    ''' value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property MarqueeDelay As Short
        Get
            Return CShort(120)
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property MarqueeDirection As Threed.Constants_MarqueeDirection
        Get
            Return Threed.Constants_MarqueeDirection.ssMDRightToLeft
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property MarqueeScrollAmount As Short
        Get
            Return CShort(1)
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property MarqueeStyle As Threed.Constants_MarqueeStyle
        Get
            Return Threed.Constants_MarqueeStyle.ssNoneMarquee
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' Returns the control itself.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public ReadOnly Property [Object] As Object
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Picture only to attach designer, localization and binary-format attributes;
    ''' both accessors forward straight to MyBase.Picture.
    ''' </summary>
    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Image), Nothing)>
    <System.ComponentModel.Localizable(True)>
    <VB6BinaryProperty(VB6BinaryFormat.ByteArray1, -1, -1)>
    Public Shadows Property Picture As Image
        Get
            Return MyBase.Picture
        End Get
        Set(value As Image)
            MyBase.Picture = value
        End Set
    End Property

    ''' <summary>
    ''' The getter groups ImageAlign by column: any left alignment reads as ssPALeftOfCaption, any
    ''' right alignment as ssPARightOfCaption, and the three center alignments as ssPAJustify. The
    ''' setter writes one representative per value, so round trips normalise the position. For
    ''' example, BottomLeft reads as ssPALeftOfCaption, and writing that value back stores
    ''' MiddleLeft. A value outside the three cases leaves ImageAlign unchanged.
    ''' </summary>
    Public Property PictureAlignment As Threed.Constants_PictureAlignment
        Get
            Select Case Me.ImageAlign
                Case Drawing.ContentAlignment.TopLeft, Drawing.ContentAlignment.MiddleLeft, Drawing.ContentAlignment.BottomLeft
                    Return Threed.Constants_PictureAlignment.ssPALeftOfCaption

                Case Drawing.ContentAlignment.TopRight, Drawing.ContentAlignment.MiddleRight, Drawing.ContentAlignment.BottomRight
                    Return Threed.Constants_PictureAlignment.ssPARightOfCaption

                Case Else
                    Return Threed.Constants_PictureAlignment.ssPAJustify
            End Select
        End Get
        Set(value As Threed.Constants_PictureAlignment)
            Select Case value
                Case Threed.Constants_PictureAlignment.ssPALeftOfCaption
                    Me.ImageAlign = Drawing.ContentAlignment.MiddleLeft
                Case Threed.Constants_PictureAlignment.ssPARightOfCaption
                    Me.ImageAlign = Drawing.ContentAlignment.MiddleRight
                Case Threed.Constants_PictureAlignment.ssPAJustify
                    Me.ImageAlign = Drawing.ContentAlignment.TopCenter
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The picture animation and frame properties return fixed numbers and ignore writes.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property PictureAnimationCount As Short
        Get
            Return CShort(0)
        End Get
        Set
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property PictureAnimationDelay As Short
        Get
            Return CShort(60)
        End Get
        Set
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property PictureAnimationEnabled As Boolean
        Get
            Return True
        End Get
        Set
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property PictureFrame As Short
        Get
            Return CShort(1)
        End Get
        Set
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property PictureFrames As Short
        Get
            Return CShort(0)
        End Get
        Set
        End Set
    End Property


    ''' <summary>
    ''' Both this property and PictureMaskColorSource read and write the same MaskColor, so setting
    ''' either one changes what the other returns.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PictureMaskColor As System.Drawing.Color
        Get
            Return Me.MaskColor
        End Get
        Set
            Me.MaskColor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PictureMaskColorSource As System.Drawing.Color
        Get
            Return Me.MaskColor
        End Get
        Set
            Me.MaskColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards directly to UseMaskColor.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PictureUseMask As Boolean
        Get
            Return Me.UseMaskColor
        End Get
        Set
            Me.UseMaskColor = Value
        End Set
    End Property

    ''' <summary>
    ''' The StringConverter lets the designer edit the value as text. The Nothing default means the
    ''' designer persists it only when it has been set.
    ''' </summary>
    <System.ComponentModel.Category("Misc")>
    <System.ComponentModel.DefaultValue(CStr(Nothing))>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.StringConverter))>
    Public Property TagVariant As Object
        Get
            Return Me._TagVariant
        End Get
        Set(value As Object)
            Me._TagVariant = value
        End Set
    End Property

    ''' <summary>
    ''' Alias for ThreeState. Changing it also changes how Value reads and writes the grayed state.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property TripleState As Boolean
        Get
            Return Me.ThreeState
        End Get
        Set(value As Boolean)
            Me.ThreeState = value
        End Set
    End Property

    ''' <summary>
    ''' Reads return -1 when the box is two-state and checked, and otherwise the base value. Writes
    ''' map vbUnchecked to unchecked, and map vbGrayed to grayed only when ThreeState is on,
    ''' otherwise to checked. Any other value, including -1 and vbChecked, becomes checked. For
    ''' example, in two-state mode, setting vbGrayed stores checked and reading back yields -1.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Value As VBRUN.CheckBoxConstants
        Get
            If (Not Me.ThreeState) AndAlso MyBase.Value = VBRUN.CheckBoxConstants.vbChecked Then
                Return CType(-1, VBRUN.CheckBoxConstants)
            Else
                Return MyBase.Value
            End If

        End Get
        Set(value As VBRUN.CheckBoxConstants)
            Select Case value
                Case VBRUN.CheckBoxConstants.vbUnchecked
                    MyBase.Value = VBRUN.CheckBoxConstants.vbUnchecked
                Case VBRUN.CheckBoxConstants.vbGrayed
                    If Me.ThreeState Then
                        MyBase.Value = VBRUN.CheckBoxConstants.vbGrayed
                    Else
                        MyBase.Value = VBRUN.CheckBoxConstants.vbChecked
                    End If

                Case Else
                    MyBase.Value = VBRUN.CheckBoxConstants.vbChecked
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Always False; writes have no effect.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete()>
    Public Property Windowless As Boolean
        Get
            Return False
        End Get
        Set
        End Set
    End Property
#End Region

End Class
