' Makes a checkbox-derived control act as a VB6-style toggle button that is always drawn in
' graphical style and can work in numbered groups. When one ribbon becomes checked,
' OnCheckedChanged unchecks every other checked ribbon on the same parent that has the same
' nonzero GroupNumber. Click is raised with the value as a Short through a byref dispatcher. The
' mouse overrides set VB6Utils.IgnoreThisEvent, run the base handler and then forward through
' VB6SSCheck.DispatchMouseEvent. Most appearance and animation properties are stubs that return
' fixed values and discard writes, while Value, Alignment and PictureAlignment translate between
' the legacy enums and the base control's state.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Security.Permissions
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports VBRUN

''' <summary>
''' The VB6Object metadata makes Value the default member and lists default values that match the
''' field initializers below (GroupAllowAllUp True, GroupNumber 1). It ignores members matching the
''' listed patterns and maps AutoSize onto AutoSize6, which discards writes.
''' </summary>
<ToolboxItem(False)> <DefaultEvent("Click")> _
<VB6Object("Threed.SSRibbon", DefaultMember:="Value", DefaultPropertyValues:="BackColor=&H8000000F,GroupAllowAllUp=True,GroupNumber=1", IgnoreMembers:="AutoSize|MouseIcon|Picture.+|Shape.*", TranslateMembers:="AutoSize=AutoSize6")> _
Public Class VB6SSRibbon
    Inherits VB6CheckBox
    ''' <summary>
    ''' Shadows the base Click with a byref Short handler, so handlers receive -1 for checked and 0
    ''' for unchecked, as OnClickEvent computes it.
    ''' </summary>
    Public Shadows Event Click As VBLibrary.Events.VB6ByrefShortEventHandler
    ''' <summary>
    ''' Kept only so legacy code that wires these marquee events still compiles, since no member of
    ''' this class raises them.
    ''' </summary>
    <Obsolete()> Public Shadows Event MarqueeCycleBegin As VBLibrary.Events.VB6EventHandler
    <Obsolete()> Public Shadows Event MarqueeCycleEnd As VBLibrary.Events.VB6EventHandler
    Public Shadows Event MouseDown As VBLibrary.Events.VB6MouseEventHandler
    ''' <summary>
    ''' Enter and exit use a by-value mouse handler, and the dispatcher calls that raise them pass
    ''' True rather than False. MouseExit is raised from OnMouseLeave, because the base control has
    ''' no exit event.
    ''' </summary>
    Public Shadows Event MouseEnter As VB6ByValMouseEventHandler
    Public Shadows Event MouseExit As VB6ByValMouseEventHandler
    Public Shadows Event MouseMove As VBLibrary.Events.VB6MouseEventHandler
    Public Shadows Event MouseUp As VBLibrary.Events.VB6MouseEventHandler
    <Obsolete()> Public Shadows Event PictureFrameChanged As VBLibrary.Events.VB6EventHandler

    ''' <summary>
    ''' Only the constructor sets the base Style, because the shadowing Style property below
    ''' discards every write. This keeps the control drawn as a graphical push button.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MyBase.Style = VBRUN.ButtonConstants.vbButtonGraphical
    End Sub

    ''' <summary>
    ''' The base handler runs first, so Value already reflects the new state when the group is
    ''' checked. For example, suppose ribbons A, B and C share group 1 and B is checked. Checking A
    ''' sets B.Value False, and B's own OnCheckedChanged then finds Value False and scans nothing.
    ''' The loop therefore never recurses past one level. GroupAllowAllUp is not read here.
    ''' </summary>
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        If Value Then
            Dim list = VB6Utils.GetControlsOnSameParent(Me)
            ' GetControlsOnSameParent may return Nothing, for instance for a control without a
            ' parent, in which case no sibling is touched.
            If list IsNot Nothing Then
                For Each ctrl In list
                    Dim vb6ctrl As VB6SSRibbon = TryCast(ctrl, VB6SSRibbon)
                    ' Group 0 opts out of exclusivity entirely. The IsNot Me test keeps the newly
                    ' checked ribbon from unchecking itself, and the Value test skips siblings
                    ' that are already up, so unchanged controls raise no events.
                    If vb6ctrl IsNot Nothing AndAlso vb6ctrl.GroupNumber = GroupNumber AndAlso vb6ctrl.Value AndAlso vb6ctrl IsNot Me AndAlso GroupNumber <> 0 Then
                        vb6ctrl.Value = False
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Raises Click through the byref Short dispatcher by event name, so handlers written for the
    ''' legacy signature receive a Short rather than a Boolean.
    ''' </summary>
    Protected Overrides Sub OnClickEvent()
        ' CShort(True) is -1 and CShort(False) is 0, matching the legacy numeric truth values.
        Dim val As Short = CShort(Value)   ' to convert True to -1
        VBLibrary.Events.VB6ByrefShortEventDispatcher.Raise(Me, "Click", val)
    End Sub

    ''' <summary>
    ''' The flag is set to the event's name before the base handler runs, and the dispatcher is
    ''' called after it. The False argument selects the non-by-value mouse dispatch used by
    ''' MouseDown, MouseMove and MouseUp.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseDown"
        MyBase.OnMouseDown(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseDown", False)
    End Sub

    ''' <summary>
    ''' No ignore flag is set for enter and leave, and True selects the by-value handler shape
    ''' declared for MouseEnter and MouseExit.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseEnter(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseEnter", True)
    End Sub

    ''' <summary>
    ''' The Windows Forms leave notification is surfaced under the legacy name MouseExit.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseLeave(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseExit", True)
    End Sub

    ''' <summary>
    ''' Same order as OnMouseDown: set the flag, run the base handler, then dispatch the shadowed
    ''' event.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseMove"
        MyBase.OnMouseMove(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseMove", False)
    End Sub

    ''' <summary>
    ''' Same flag, base and dispatch order as the other button-style mouse events.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseUp"
        MyBase.OnMouseUp(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseUp", False)
    End Sub

    ''' <summary>
    ''' Lets a ribbon be assigned to a VB6Variant implicitly, with the conversion delegated to
    ''' VB6Variant.ConvertFromType.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(ByVal obj As VB6SSRibbon) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6SSRibbon)(obj)
    End Operator
    ''' <summary>
    ''' The reverse widening conversion extracts a ribbon from a VB6Variant via ConvertToType.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(ByVal var As VB6Variant) As VB6SSRibbon
        Return VB6Variant.ConvertToType(Of VB6SSRibbon)(var)
    End Operator

    ''' <summary>
    ''' Forwards the file name unchanged to APIWrappers.PlayWaveFile, with no checks of its own.
    ''' </summary>
    Public Sub PlaySoundFile(ByVal soundFile As String)
        APIWrappers.PlayWaveFile(soundFile)
    End Sub

    ''' <summary>
    ''' ActiveColors is a compatibility stub: it always reads False and ignores writes.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ActiveColors() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' nop
        End Set
    End Property
    ''' <summary>
    ''' Maps the nine text positions between the legacy alignment enum and TextAlign, one to one in
    ''' both directions.
    ''' </summary>
    Public Property Alignment() As Threed.Constants_Alignment
        Get
            Select Case TextAlign
                Case Drawing.ContentAlignment.TopLeft : Return Threed.Constants_Alignment.ssLeftTop
                Case Drawing.ContentAlignment.MiddleLeft : Return Threed.Constants_Alignment.ssLeftMiddle
                Case Drawing.ContentAlignment.BottomLeft : Return Threed.Constants_Alignment.ssLeftBottom
                Case Drawing.ContentAlignment.TopRight : Return Threed.Constants_Alignment.ssRightTop
                Case Drawing.ContentAlignment.MiddleRight : Return Threed.Constants_Alignment.ssRightMiddle
                Case Drawing.ContentAlignment.BottomRight : Return Threed.Constants_Alignment.ssRightBottom
                Case Drawing.ContentAlignment.TopCenter : Return Threed.Constants_Alignment.ssCenterTop
                Case Drawing.ContentAlignment.MiddleCenter : Return Threed.Constants_Alignment.ssCenterMiddle
                Case Drawing.ContentAlignment.BottomCenter : Return Threed.Constants_Alignment.ssCenterBottom
                ' Reached only if TextAlign holds a value outside the nine listed, which then
                ' reads back as ssLeftTop.
                Case Else : Return Threed.Constants_Alignment.ssLeftTop
            End Select
        End Get
        Set(ByVal value As Threed.Constants_Alignment)
            ' Values without a case, such as ssLeftOfCaption, leave TextAlign unchanged rather
            ' than raising an error.
            Select Case value
                Case Threed.Constants_Alignment.ssLeftTop : TextAlign = Drawing.ContentAlignment.TopLeft
                Case Threed.Constants_Alignment.ssLeftMiddle : TextAlign = Drawing.ContentAlignment.MiddleLeft
                Case Threed.Constants_Alignment.ssLeftBottom : TextAlign = Drawing.ContentAlignment.BottomLeft
                Case Threed.Constants_Alignment.ssRightTop : TextAlign = Drawing.ContentAlignment.TopRight
                Case Threed.Constants_Alignment.ssRightMiddle : TextAlign = Drawing.ContentAlignment.MiddleRight
                Case Threed.Constants_Alignment.ssRightBottom : TextAlign = Drawing.ContentAlignment.BottomRight
                Case Threed.Constants_Alignment.ssCenterTop : TextAlign = Drawing.ContentAlignment.TopCenter
                Case Threed.Constants_Alignment.ssCenterMiddle : TextAlign = Drawing.ContentAlignment.MiddleCenter
                Case Threed.Constants_Alignment.ssCenterBottom : TextAlign = Drawing.ContentAlignment.BottomCenter
            End Select
        End Set
    End Property
    ''' <summary>
    ''' AutoSize6 is the target of the AutoSize translation in the class attribute; it always reads
    ''' ssNoneAutoSizeButton and drops writes.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoSize6() As Threed.Constants_AutoSizeButton
        Get
            Return Threed.Constants_AutoSizeButton.ssNoneAutoSizeButton
        End Get
        Set(ByVal value As Threed.Constants_AutoSizeButton)
        End Set
    End Property
    ''' <summary>
    ''' BackStyle is fixed at ssOpaque regardless of what is assigned.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property BackStyle() As Threed.Constants_BackStyle
        Get
            Return Threed.Constants_BackStyle.ssOpaque
        End Get
        Set(ByVal value As Threed.Constants_BackStyle)
        End Set
    End Property
    ''' <summary>
    ''' BevelWidth always reports 2, and assignments have no effect on drawing.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property BevelWidth() As Short
        Get
            Return 2
        End Get
        Set(ByVal value As Short)

        End Set
    End Property
    ''' <summary>
    ''' ButtonStyle always reports ssFollowOS.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property ButtonStyle() As Threed.Constants_ButtonStyle
        Get
            Return Threed.Constants_ButtonStyle.ssFollowOS
        End Get
        Set(ByVal value As Threed.Constants_ButtonStyle)
        End Set
    End Property
    ''' <summary>
    ''' CaptionStyle always reports ssStandard.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CaptionStyle() As Threed.Constants_CaptionStyle
        Get
            Return Threed.Constants_CaptionStyle.ssStandard
        End Get
        Set(ByVal value As Threed.Constants_CaptionStyle)
        End Set
    End Property
    ''' <summary>
    ''' DataBindings always returns Nothing, so callers that read it must handle a Nothing result.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property DataBindings() As VB6DataBindings
        Get
            Return Nothing
        End Get
        Set(ByVal value As VB6DataBindings)
        End Set
    End Property
    ''' <summary>
    ''' Font3D always reports ssNoneFont3D.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Font3D() As Threed.Constants_Font3D
        Get
            Return Threed.Constants_Font3D.ssNoneFont3D
        End Get
        Set(ByVal value As Threed.Constants_Font3D)
        End Set
    End Property

    ''' <summary>
    ''' The True default matches both DefaultValue(True) and the VB6Object default list, so the
    ''' designer does not serialize the default. The value is stored and returned, but
    ''' OnCheckedChanged does not consult it.
    ''' </summary>
    Private _groupAllowAllUp As Boolean = True
    <ComponentModel.Category("Behavior"), DefaultValue(True)> _
    Public Property GroupAllowAllUp() As Boolean
        Get
            Return _groupAllowAllUp
        End Get
        Set(ByVal value As Boolean)
            _groupAllowAllUp = value
        End Set
    End Property

    ''' <summary>
    ''' The default of 1 matches DefaultValue(1) and the VB6Object default list, so new ribbons on
    ''' one parent start in the same exclusive group. Set this to 0 to make a ribbon independent of
    ''' its siblings.
    ''' </summary>
    Private _groupNumber As Short = 1
    <ComponentModel.Category("Behavior"), DefaultValue(1)> _
    Public Property GroupNumber() As Short
        Get
            Return _groupNumber
        End Get
        Set(ByVal value As Short)
            _groupNumber = value
        End Set
    End Property
    ''' <summary>
    ''' The marquee properties from here on return fixed values (delay 120, right-to-left, scroll
    ''' amount 1, no marquee) and discard writes.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property MarqueeDelay() As Short
        Get
            Return 120
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property MarqueeDirection() As Threed.Constants_MarqueeDirection
        Get
            Return Threed.Constants_MarqueeDirection.ssMDRightToLeft
        End Get
        Set(ByVal value As Threed.Constants_MarqueeDirection)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property MarqueeScrollAmount() As Short
        Get
            Return 1
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property MarqueeStyle() As Threed.Constants_MarqueeStyle
        Get
            Return Threed.Constants_MarqueeStyle.ssNoneMarquee
        End Get
        Set(ByVal value As Threed.Constants_MarqueeStyle)
        End Set
    End Property
    ''' <summary>
    ''' Object returns the control itself.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Object]() As Object
        Get
            Return Me
        End Get
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property Outline() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Passes straight through to the base Picture. The binary property attribute describes how the
    ''' image is read from legacy form data.
    ''' </summary>
    <ComponentModel.Localizable(True), ComponentModel.DefaultValue(GetType(Drawing.Image), Nothing), ComponentModel.Category("Appearance"), VB6BinaryProperty(VB6BinaryFormat.ByteArray1, -1, -1)> _
    Public Overloads Property Picture() As Drawing.Image
        Get
            Return MyBase.Picture
        End Get
        Set(ByVal value As Drawing.Image)
            MyBase.Picture = value
        End Set
    End Property

    ''' <summary>
    ''' The chosen enum is kept in its own field because four caption-relative values collapse onto
    ''' the same ImageAlign as other values, so it cannot be recovered from ImageAlign.
    ''' </summary>
    Private _pictureAlignment As Threed.Constants_Alignment = Threed.Constants_Alignment.ssCenterMiddle
    Public Property PictureAlignment() As Threed.Constants_Alignment
        Get
            Return _pictureAlignment
        End Get
        Set(ByVal value As Threed.Constants_Alignment)
            ' For example, ssLeftOfCaption sets ImageAlign to MiddleLeft, just as ssLeftMiddle
            ' does, yet still reads back as ssLeftOfCaption. A value without a case leaves
            ' ImageAlign unchanged.
            Select Case value
                Case Threed.Constants_Alignment.ssLeftTop : ImageAlign = Drawing.ContentAlignment.TopLeft
                Case Threed.Constants_Alignment.ssLeftMiddle, Threed.Constants_Alignment.ssLeftOfCaption : ImageAlign = Drawing.ContentAlignment.MiddleLeft
                Case Threed.Constants_Alignment.ssLeftBottom : ImageAlign = Drawing.ContentAlignment.BottomLeft
                Case Threed.Constants_Alignment.ssRightTop : ImageAlign = Drawing.ContentAlignment.TopRight
                Case Threed.Constants_Alignment.ssRightMiddle, Threed.Constants_Alignment.ssRightOfCaption : ImageAlign = Drawing.ContentAlignment.MiddleRight
                Case Threed.Constants_Alignment.ssRightBottom : ImageAlign = Drawing.ContentAlignment.BottomRight
                Case Threed.Constants_Alignment.ssCenterTop, Threed.Constants_Alignment.ssTopOfCaption : ImageAlign = Drawing.ContentAlignment.TopCenter
                Case Threed.Constants_Alignment.ssCenterMiddle : ImageAlign = Drawing.ContentAlignment.MiddleCenter
                Case Threed.Constants_Alignment.ssCenterBottom, Threed.Constants_Alignment.ssBottomOfCaption : ImageAlign = Drawing.ContentAlignment.BottomCenter
            End Select
            ' The field is stored even when no case matched, so the getter returns what was
            ' assigned, not what is drawn.
            _pictureAlignment = value
        End Set
    End Property
    ''' <summary>
    ''' The animation properties from here on report fixed values (count 0, delay 60, enabled True)
    ''' and drop writes.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureAnimationCount() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureAnimationDelay() As Short
        Get
            Return 60
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureAnimationEnabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' The PictureDisabled and PictureDn images always read Nothing. PictureDnChange reads
    ''' ssNoChange, and the frame counts read 0.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureDisabled() As Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Drawing.Image)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureDisabledFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property

    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureDn() As Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Drawing.Image)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureDnChange() As Threed.Constants_PictureDnChange
        Get
            Return Threed.Constants_PictureDnChange.ssNoChange
        End Get
        Set(ByVal value As Threed.Constants_PictureDnChange)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureDnFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    ''' <summary>
    ''' PictureFrame always reads 1, and PictureFrames reads 0.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureFrame() As Short
        Get
            Return 1
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property


    ''' <summary>
    ''' PictureMaskColor and PictureMaskColorSource both alias the single base MaskColor, so setting
    ''' either one changes what the other returns.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureMaskColor() As Drawing.Color
        Get
            Return MaskColor
        End Get
        Set(ByVal value As Drawing.Color)
            MaskColor = value
        End Set
    End Property

    ''' <summary>
    ''' Same storage as PictureMaskColor, and the last write to either property wins.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureMaskColorSource() As Drawing.Color
        Get
            Return MaskColor
        End Get
        Set(ByVal value As Drawing.Color)
            MaskColor = value
        End Set
    End Property
    ''' <summary>
    ''' PictureUp always reads Nothing. The image actually shown comes from Picture.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureUp() As Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Drawing.Image)

        End Set
    End Property

    ''' <summary>
    ''' PictureUseMask is a direct alias of the base UseMaskColor.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PictureUseMask() As Boolean
        Get
            Return UseMaskColor
        End Get
        Set(ByVal value As Boolean)
            UseMaskColor = value
        End Set
    End Property

    ''' <summary>
    ''' RoundedCorners reads True, Shape reads Nothing and ShapeSize reads ssControlToShape, and
    ''' writes to any of them are dropped.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property RoundedCorners() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Shape() As Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Drawing.Image)
        End Set
    End Property
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ShapeSize() As Threed.Constants_ShapeSize
        Get
            Return Threed.Constants_ShapeSize.ssControlToShape
        End Get
        Set(ByVal value As Threed.Constants_ShapeSize)
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the editor and designer and fixed at graphical. The setter discards input, so
    ''' the base style cannot be changed through this class.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Style() As VBRUN.ButtonConstants
        Get
            Return VBRUN.ButtonConstants.vbButtonGraphical
        End Get
        Set(ByVal Value As VBRUN.ButtonConstants)
            ' nop
        End Set
    End Property

    ''' <summary>
    ''' An auto-implemented property that shadows the base TagVariant. The StringConverter lets the
    ''' designer edit it as text.
    ''' </summary>
    <System.ComponentModel.Category("Misc"), System.ComponentModel.DefaultValue(GetType(Object), Nothing), System.ComponentModel.TypeConverter(GetType(StringConverter))> _
    Public Shadows Property TagVariant() As Object

    ''' <summary>
    ''' Presents the base tri-state value as a Boolean: vbChecked reads True, and any other base
    ''' value, such as vbGrayed, reads False. Writing True or False sets the base to vbChecked or
    ''' vbUnchecked, which drives OnCheckedChanged and the group logic.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(False)> _
    Public Shadows Property Value() As Boolean
        Get
            Return MyBase.Value = VBRUN.CheckBoxConstants.vbChecked
        End Get
        Set(ByVal NewValue As Boolean)
            If NewValue Then
                MyBase.Value = VBRUN.CheckBoxConstants.vbChecked
            Else
                MyBase.Value = VBRUN.CheckBoxConstants.vbUnchecked
            End If
        End Set
    End Property
    ''' <summary>
    ''' Windowless always reads False and ignores writes.
    ''' </summary>
    <Obsolete(), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property Windowless() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
End Class
