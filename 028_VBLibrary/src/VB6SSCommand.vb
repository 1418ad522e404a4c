' Presents a VB6CommandButton under the Threed.SSCommand member set. Each mouse and validation
' override runs the base handler first and then forwards the event to
' VB6SSCheck.DispatchMouseEvent or VB6Utils.DispatchValidate. Alignment and PictureAlignment
' translate between Threed.Constants_Alignment and ContentAlignment, while the picture and mask
' properties write through to the base button. Most remaining properties are hidden, obsolete
' stubs whose getters return fixed values and whose setters discard input. The only state kept
' here is the picture alignment, the tag variant and a flag that guards SetControlImage against
' re-entry.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

''' <summary>
''' The VB6Object attribute records the mapping metadata: Value is the default member, BackColor and
''' ForeColor get listed defaults, AutoSize, MouseIcon and any member matching Shape.* are ignored,
''' and AutoSize is translated to AutoSize6 (the stub defined below).
''' </summary>
<DefaultEvent("Click"), ToolboxItem(False), VB6Object("Threed.SSCommand", DefaultMember:="Value", DefaultPropertyValues:="BackColor=&H8000000F,ForeColor=&H80000012", IgnoreMembers:="AutoSize|MouseIcon|Shape.*", TranslateMembers:="AutoSize=AutoSize6")> Public Class VB6SSCommand
    Inherits VB6CommandButton

#Region "Events"
    ''' <summary>
    ''' These obsolete events, MarqueeCycleBegin, MarqueeCycleEnd and PictureFrameChanged, have no
    ''' RaiseEvent anywhere in this class.
    ''' </summary>
    <Obsolete> Event MarqueeCycleBegin As VBLibrary.Events.VB6EventHandler
    <Obsolete> Event MarqueeCycleEnd As VBLibrary.Events.VB6EventHandler
    ''' <summary>
    ''' Shadows hides the inherited WinForms events of the same name behind the VB6-style handler
    ''' signatures; this class itself contains no RaiseEvent for them.
    ''' </summary>
    Shadows Event MouseDown As VBLibrary.Events.VB6MouseEventHandler
    Event MouseEnter As VB6ByValMouseEventHandler
    Event MouseExit As VB6ByValMouseEventHandler
    Shadows Event MouseMove As VBLibrary.Events.VB6MouseEventHandler
    Shadows Event MouseUp As VBLibrary.Events.VB6MouseEventHandler
    <Obsolete> Event PictureFrameChanged As VBLibrary.Events.VB6EventHandler
    Shadows Event Validate As VBLibrary.Events.VB6CancelEventHandler
#End Region

#Region "Methods"
    ''' <summary>
    ''' PerformClick goes through the normal button click path, so Click handlers run as for a user
    ''' click.
    ''' </summary>
    Sub DoClick()
        MyBase.PerformClick()
    End Sub
    ''' <summary>
    ''' MouseDown, MouseMove and MouseUp share one order: set VB6Utils.IgnoreThisEvent to the event
    ''' name, run the base handler, then call DispatchMouseEvent with False. The name is set before
    ''' the base call, so the base handler runs with it already in place.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseDown"
        MyBase.OnMouseDown(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseDown", False)
    End Sub
    ''' <summary>
    ''' Enter and leave differ from the button events: no IgnoreThisEvent marker is set, and the
    ''' dispatch flag is True.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseEnter(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseEnter", True)
    End Sub
    ''' <summary>
    ''' The WinForms MouseLeave is reported under the name "MouseExit", matching the MouseExit event
    ''' declared above.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseLeave(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseExit", True)
    End Sub
    ''' <summary>
    ''' Same marker, base call and dispatch order as OnMouseDown, for "MouseMove".
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseMove"
        MyBase.OnMouseMove(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseMove", False)
    End Sub
    ''' <summary>
    ''' Same order again, for "MouseUp".
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseUp"
        MyBase.OnMouseUp(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseUp", False)
    End Sub
    ''' <summary>
    ''' One CancelEventArgs instance goes to both the base handler and DispatchValidate, so a Cancel
    ''' set by the base handlers is already visible when DispatchValidate runs.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        VB6Utils.DispatchValidate(Me, e)
    End Sub
    ''' <summary>
    ''' Both conversions delegate to VB6Variant, which lets the control be passed where a VB6Variant
    ''' is expected and read back from one.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal obj As VB6SSCommand) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6SSCommand
        Return VB6Variant.ConvertToType(Of VB6SSCommand)(var)
    End Operator
    ''' <summary>
    ''' The path is passed unchanged to APIWrappers.PlayWaveFile.
    ''' </summary>
    Sub PlaySoundFile(ByVal soundFile As String)
        APIWrappers.PlayWaveFile(soundFile)
    End Sub

    ' Same as the inherited one, but preserve the TextAlign value
    Private _insideSetControlImage As Boolean
    ''' <summary>
    ''' Re-applies the base image while keeping the caption alignment. A nested call made while the
    ''' flag is set returns at once, so a re-entry triggered by the base call or by the TextAlign
    ''' write below cannot recurse.
    ''' </summary>
    Protected Overrides Sub SetControlImage()
        If _insideSetControlImage Then Exit Sub
        _insideSetControlImage = True

        ' TextAlign is captured before the base call and written back after it, so whatever the
        ' base routine does to TextAlign is undone.
        Dim align As System.Drawing.ContentAlignment = MyBase.TextAlign
        MyBase.SetControlImage()
        MyBase.TextAlign = align
        _insideSetControlImage = False
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Hidden obsolete stub: the empty getter returns False and the setter discards the value.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property ActiveColors() As Boolean
        Get
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Maps the nine ContentAlignment values to their Threed equivalents, for example MiddleRight
    ''' reads back as ssRightMiddle.
    ''' </summary>
    Property Alignment() As Threed.Constants_Alignment
        Get
            Select Case MyBase.TextAlign
                Case ContentAlignment.TopLeft
                    Alignment = Threed.Constants_Alignment.ssLeftTop
                Case ContentAlignment.MiddleLeft
                    Alignment = Threed.Constants_Alignment.ssLeftMiddle
                Case ContentAlignment.BottomLeft
                    Alignment = Threed.Constants_Alignment.ssLeftBottom
                Case ContentAlignment.TopRight
                    Alignment = Threed.Constants_Alignment.ssRightTop
                Case ContentAlignment.MiddleRight
                    Alignment = Threed.Constants_Alignment.ssRightMiddle
                Case ContentAlignment.BottomRight
                    Alignment = Threed.Constants_Alignment.ssRightBottom
                Case ContentAlignment.TopCenter
                    Alignment = Threed.Constants_Alignment.ssCenterTop
                Case ContentAlignment.MiddleCenter
                    Alignment = Threed.Constants_Alignment.ssCenterMiddle
                Case ContentAlignment.BottomCenter
                    Alignment = Threed.Constants_Alignment.ssCenterBottom
                ' Any TextAlign outside the nine listed cases reads back as ssLeftTop.
                Case Else
                    Alignment = Threed.Constants_Alignment.ssLeftTop
            End Select
        End Get
        Set(ByVal Value As Threed.Constants_Alignment)
            ' Only the nine position values change TextAlign. Any other value, such as
            ' ssLeftOfCaption, leaves TextAlign as it was.
            Select Case Value
                Case Threed.Constants_Alignment.ssLeftTop
                    MyBase.TextAlign = ContentAlignment.TopLeft
                Case Threed.Constants_Alignment.ssLeftMiddle
                    MyBase.TextAlign = ContentAlignment.MiddleLeft
                Case Threed.Constants_Alignment.ssLeftBottom
                    MyBase.TextAlign = ContentAlignment.BottomLeft
                Case Threed.Constants_Alignment.ssRightTop
                    MyBase.TextAlign = ContentAlignment.TopRight
                Case Threed.Constants_Alignment.ssRightMiddle
                    MyBase.TextAlign = ContentAlignment.MiddleRight
                Case Threed.Constants_Alignment.ssRightBottom
                    MyBase.TextAlign = ContentAlignment.BottomRight
                Case Threed.Constants_Alignment.ssCenterTop
                    MyBase.TextAlign = ContentAlignment.TopCenter
                Case Threed.Constants_Alignment.ssCenterMiddle
                    MyBase.TextAlign = ContentAlignment.MiddleCenter
                Case Threed.Constants_Alignment.ssCenterBottom
                    MyBase.TextAlign = ContentAlignment.BottomCenter
            End Select
        End Set
    End Property
    ''' <summary>
    ''' From here on, properties marked Obsolete and Browsable(False) are stubs hidden from the
    ''' designer and never serialized. Each getter returns a fixed value, or the type default when
    ''' its body is empty, and each setter drops its input.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property AutoRepeat() As Boolean
        Get
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' AutoSize6 receives VB6 AutoSize through TranslateMembers. It always reads as
    ''' ssNoneAutoSizeButton, whatever was assigned.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property AutoSize6() As Threed.Constants_AutoSizeButton
        Get
            Return Threed.Constants_AutoSizeButton.ssNoneAutoSizeButton
        End Get
        Set(ByVal Value As Threed.Constants_AutoSizeButton)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property BackStyle() As Threed.Constants_BackStyle
        Get
            Return Threed.Constants_BackStyle.ssOpaque
        End Get
        Set(ByVal Value As Threed.Constants_BackStyle)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property BevelWidth() As Short
        Get
            Return 2
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property ButtonStyle() As Threed.Constants_ButtonStyle
        Get
            Return Threed.Constants_ButtonStyle.ssFollowOS
        End Get
        Set(ByVal Value As Threed.Constants_ButtonStyle)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property CaptionStyle() As Threed.Constants_CaptionStyle
        Get
            Return Threed.Constants_CaptionStyle.ssStandard
        End Get
        Set(ByVal Value As Threed.Constants_CaptionStyle)
        End Set
    End Property
    ''' <summary>
    ''' The empty getter returns Nothing, so DataBindings never yields a bindings object.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property DataBindings() As VB6DataBindings
        Get
        End Get
        Set(ByVal Value As VB6DataBindings)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property Font3D() As Threed.Constants_Font3D
        Get
            Return Threed.Constants_Font3D.ssNoneFont3D
        End Get
        Set(ByVal Value As Threed.Constants_Font3D)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property MarqueeDelay() As Short
        Get
            Return 120
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property MarqueeDirection() As Threed.Constants_MarqueeDirection
        Get
            Return Threed.Constants_MarqueeDirection.ssMDRightToLeft
        End Get
        Set(ByVal Value As Threed.Constants_MarqueeDirection)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property MarqueeScrollAmount() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property MarqueeStyle() As Threed.Constants_MarqueeStyle
        Get
            Return Threed.Constants_MarqueeStyle.ssNoneMarquee
        End Get
        Set(ByVal Value As Threed.Constants_MarqueeStyle)
        End Set
    End Property
    ''' <summary>
    ''' Returns the control itself, so Object and the control are the same reference.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads ReadOnly Property [Object]() As Object
        Get
            Return Me
        End Get
    End Property
    ''' <summary>
    ''' Outline is browsable, unlike the other stubs, but it still always reads True and ignores
    ''' assignments.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property Outline() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Picture is stored in the base control; the VB6BinaryProperty attribute gives its byte-array
    ''' serialization format.
    ''' </summary>
    <Category("Appearance"), DefaultValue(GetType(Image), Nothing), Localizable(True), VB6BinaryProperty(VB6BinaryFormat.ByteArray1, -1, -1)> Overloads Property Picture() As Image
        Get
            Return MyBase.Picture
        End Get
        Set(ByVal Value As Image)
            ' Style is switched before the image is assigned. Nothing selects vbButtonStandard and
            ' any image selects vbButtonGraphical, so clearing the picture also returns the button
            ' to standard style.
            MyBase.Style = CType(IIf(Value Is Nothing, VBRUN.ButtonConstants.vbButtonStandard, VBRUN.ButtonConstants.vbButtonGraphical), VBRUN.ButtonConstants)
            MyBase.Picture = Value
        End Set
    End Property
    ''' <summary>
    ''' Keeps the exact value last assigned, starting at ssCenterMiddle, because several Threed
    ''' values collapse onto one ContentAlignment and could not be recovered from ImageAlign.
    ''' </summary>
    Dim _pictureAlignment As Threed.Constants_Alignment = Threed.Constants_Alignment.ssCenterMiddle
    Overloads Property PictureAlignment() As Threed.Constants_Alignment
        Get
            Return _pictureAlignment
        End Get
        Set(ByVal Value As Threed.Constants_Alignment)
            ' Picture position is applied through ImageAlign, independently of the caption's
            ' TextAlign.
            Select Case Value
                Case Threed.Constants_Alignment.ssLeftTop
                    ImageAlign = ContentAlignment.TopLeft
                ' The caption-relative values fold into side positions, for example
                ' ssLeftOfCaption places the image at MiddleLeft, the same as ssLeftMiddle.
                Case Threed.Constants_Alignment.ssLeftMiddle, Threed.Constants_Alignment.ssLeftOfCaption
                    ImageAlign = ContentAlignment.MiddleLeft
                Case Threed.Constants_Alignment.ssLeftBottom
                    ImageAlign = ContentAlignment.BottomLeft
                Case Threed.Constants_Alignment.ssRightTop
                    ImageAlign = ContentAlignment.TopRight
                Case Threed.Constants_Alignment.ssRightMiddle, Threed.Constants_Alignment.ssRightOfCaption
                    ImageAlign = ContentAlignment.MiddleRight
                Case Threed.Constants_Alignment.ssRightBottom
                    ImageAlign = ContentAlignment.BottomRight
                Case Threed.Constants_Alignment.ssCenterTop, Threed.Constants_Alignment.ssTopOfCaption
                    ImageAlign = ContentAlignment.TopCenter
                Case Threed.Constants_Alignment.ssCenterMiddle
                    ImageAlign = ContentAlignment.MiddleCenter
                Case Threed.Constants_Alignment.ssCenterBottom, Threed.Constants_Alignment.ssBottomOfCaption
                    ImageAlign = ContentAlignment.BottomCenter
            End Select
            ' The value is stored even when no case matched, so the getter returns what was set.
            ' After setting ssLeftOfCaption it reads ssLeftOfCaption, not ssLeftMiddle.
            _pictureAlignment = Value
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureAnimationCount() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureAnimationDelay() As Short
        Get
            Return 60
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureAnimationEnabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' The empty getter returns Nothing, and any image assigned is discarded.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureDisabled() As Image
        Get
        End Get
        Set(ByVal Value As Image)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureDisabledFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureDn() As Image
        Get
        End Get
        Set(ByVal Value As Image)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureDnFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureFrame() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property PictureFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    ''' <summary>
    ''' PictureMaskColor and PictureMaskColorSource both read and write the base MaskColor, so
    ''' setting either one changes what both return.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureMaskColor() As Color
        Get
            Return MyBase.MaskColor
        End Get
        Set(ByVal Value As Color)
            MyBase.MaskColor = Value
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureMaskColorSource() As Color
        Get
            Return MyBase.MaskColor
        End Get
        Set(ByVal Value As Color)
            MyBase.MaskColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the base UseMaskColor, which controls whether MaskColor is treated as transparent in
    ''' the image.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureUseMask() As Boolean
        Get
            Return MyBase.UseMaskColor
        End Get
        Set(ByVal Value As Boolean)
            MyBase.UseMaskColor = Value
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property RoundedCorners() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property Shape() As Image
        Get
        End Get
        Set(ByVal Value As Image)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property ShapeSize() As Threed.Constants_ShapeSize
        Get
            Return Threed.Constants_ShapeSize.ssControlToShape
        End Get
        Set(ByVal Value As Threed.Constants_ShapeSize)
        End Set
    End Property
    ''' <summary>
    ''' Holds whatever was last assigned, objects included, with no conversion on get or set.
    ''' </summary>
    Dim _TagVariant As Object ' Holds any VB6 variant, including objects
    ''' <summary>
    ''' The StringConverter lets the designer edit the value as text; code may still assign any
    ''' object.
    ''' </summary>
    <Category("Misc"), DefaultValue(CStr(Nothing)), TypeConverter(GetType(StringConverter))> Public Property TagVariant() As Object
        Get
            Return _TagVariant
        End Get
        Set(ByVal value As Object)
            _TagVariant = value
        End Set
    End Property
    ''' <summary>
    ''' Always reads False; assigned values are dropped.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete> Overloads Property Windowless() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
#End Region

End Class
