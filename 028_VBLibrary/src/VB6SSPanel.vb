' Builds a panel control on top of VB6Label that can draw a flood fill, a bar or a growing circle
' showing a percentage, with optional percentage text. The flood setters store their value and
' redraw at once through UpdatePercentage. OnPaint calls the same routine after the base label
' paints, so the fill is drawn again on every repaint. The mouse and resize overrides forward to
' shared dispatch helpers by event name, so the shadowed events declared here are raised under
' matching names. Many properties only keep the interface: their getters return fixed values and
' their setters discard input. Alignment, bevel, back style and background picture settings are
' translated onto the label's own properties.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing
Imports VBLibrary.Events

<DefaultEvent("Click")> _
<ToolboxItem(False)> _
<VB6Object("Threed.SSPanel", DefaultMember:="Caption", DefaultPropertyValues:="BackColor=&H8000000F,ForeColor=&H80000012", IgnoreMembers:="AutoSize|MouseIcon|Picture*.", TranslateMembers:="AutoSize=AutoSize6")> _
Public Class VB6SSPanel
	Inherits VB6Label

#Region "Events"
	<Obsolete()> _
	Public Event MarqueeCycleBegin As VB6EventHandler
	<Obsolete()> _
	Public Event MarqueeCycleEnd As VB6EventHandler
	''' <summary>
	''' The mouse events are not raised directly in this class; the overrides below pass their names
	''' as strings to VB6SSCheck.DispatchMouseEvent, so each name must match an event declared here.
	''' </summary>
	Public Event MouseDown As VB6MouseEventHandler
	''' <summary>
	''' MouseEnter and MouseExit shadow the base events and use the ByVal mouse handler type;
	''' OnMouseLeave dispatches under the name "MouseExit".
	''' </summary>
	Public Shadows Event MouseEnter As VB6ByValMouseEventHandler
	Public Shadows Event MouseExit As VB6ByValMouseEventHandler
	Public Event MouseMove As VB6MouseEventHandler
	Public Event MouseUp As VB6MouseEventHandler
	<Obsolete()> _
	Public Event PictureFrameChanged As VB6EventHandler
	Public Shadows Event Resize As VB6EventHandler
#End Region ' Events

#Region "Instance variables"
	''' <summary>
	''' ClipControls only stores and returns this flag.
	''' </summary>
	Private _ClipControls As Boolean
	Private _TagVariant As Object
	''' <summary>
	''' Starts as Blue to match the DefaultValue on FloodColor, so the designer does not serialize
	''' the default.
	''' </summary>
	Private _floodColor As Color = Color.Blue
	''' <summary>
	''' Kept within 0 to 100 by the FloodPercent setter, which raises an error for anything outside
	''' that range.
	''' </summary>
	Private _floodPercent As Short
	Private _floodShowPct As Boolean
	Private _floodType As Threed.Constants_FloodType
#End Region

#Region "Constructors"
	''' <summary>
	''' With a FixedSingle border, BevelOuter reads as ssInsetBevel. With MiddleCenter text,
	''' Alignment reads as ssCenterMiddle.
	''' </summary>
	Public Sub New()
		BorderStyle = VB6BorderStyleConstants.FixedSingle
		MyBase.TextAlign = ContentAlignment.MiddleCenter
	End Sub
#End Region ' Constructors

#Region "Event handlers"
	Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
		' The event name is stored in VB6Utils.IgnoreThisEvent before the base handler runs; after
		' that, the dispatcher is called with False. MouseMove and MouseUp follow the same order.
		VB6Utils.IgnoreThisEvent = "MouseDown"
		MyBase.OnMouseDown(e)
		VB6SSCheck.DispatchMouseEvent(Me, "MouseDown", False)
	End Sub

	Protected Overrides Sub OnMouseEnter(eventargs As EventArgs)
		MyBase.OnMouseEnter(eventargs)
		' Enter and leave set no ignore marker and pass True to the dispatcher, unlike the button
		' and move events.
		VB6SSCheck.DispatchMouseEvent(Me, "MouseEnter", True)
	End Sub

	Protected Overrides Sub OnMouseLeave(eventargs As EventArgs)
		MyBase.OnMouseLeave(eventargs)
		VB6SSCheck.DispatchMouseEvent(Me, "MouseExit", True)
	End Sub

	Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
		VB6Utils.IgnoreThisEvent = "MouseMove"
		MyBase.OnMouseMove(e)
		VB6SSCheck.DispatchMouseEvent(Me, "MouseMove", False)
	End Sub

	Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
		VB6Utils.IgnoreThisEvent = "MouseUp"
		MyBase.OnMouseUp(e)
		VB6SSCheck.DispatchMouseEvent(Me, "MouseUp", False)
	End Sub

	Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
		' The base label paints first, and the flood is then drawn over it. When a flood type is
		' set, the inset area is refilled with BackColor, so anything the base drew inside it is
		' covered, and only the percentage text shows there.
		MyBase.OnPaint(e)

		UpdatePercentage(e.Graphics)
	End Sub

	Protected Overrides Sub OnResize(e As EventArgs)
		MyBase.OnResize(e)

		' The shadowed Resize event is raised by name through the shared dispatcher, not with
		' RaiseEvent.
		VB6EventDispatcher.Raise(Me, "Resize")
	End Sub
#End Region ' Event handlers

#Region "Implicit conversions"
	Public Shared Widening Operator CType(obj As VB6SSPanel) As VB6Variant
		' Both operators convert through generic VB6Variant helpers, so a panel can be passed
		' wherever a VB6Variant is expected, and back.
		Return VB6Variant.ConvertFromType(Of VB6SSPanel)(obj)
	End Operator

	Public Shared Widening Operator CType(var As VB6Variant) As VB6SSPanel
		Return VB6Variant.ConvertToType(Of VB6SSPanel)(var)
	End Operator
#End Region

#Region "Methods"
	Public Sub PlaySoundFile(soundFile As String)
		' The path is passed straight to APIWrappers.PlayWaveFile; nothing is checked here.
		APIWrappers.PlayWaveFile(soundFile)
	End Sub
#End Region '' Methods

#Region "Helper functions"
	' Update the flood percentage
	Private Sub UpdatePercentage()
		' Used by the property setters outside a paint cycle. It draws on a temporary Graphics
		' from CreateGraphics, which the Using block disposes; the next OnPaint draws the same
		' picture again.
		Using gr As Graphics = CreateGraphics()
			UpdatePercentage(gr)
		End Using
	End Sub

	Private Sub UpdatePercentage(gr As Graphics)
		' With no flood type this returns before erasing anything. This is why the FloodType
		' setter calls Refresh when switching to ssFloodNone: the old fill would otherwise stay
		' visible.
		If FloodType = Threed.Constants_FloodType.ssFloodNone Then Exit Sub

		Dim fillRect As Rectangle = ClientRectangle
		' The fill area is inset 3 pixels on every side. For a 100x50 client area it becomes (3,
		' 3, 94, 44), so Right is 97 and Bottom is 47.
		fillRect = New Rectangle(3, 3, fillRect.Width - 6, fillRect.Height - 6)

		Using backBrush As New SolidBrush(BackColor)
			' The whole inset area is cleared with BackColor first, so a smaller percentage fully
			' replaces a larger fill drawn earlier.
			gr.FillRectangle(backBrush, fillRect)
		End Using

		If FloodType <> Threed.Constants_FloodType.ssFloodNone AndAlso FloodPercent > 0 Then
			Using floodBrush As New SolidBrush(FloodColor)
				Select Case FloodType
					Case Threed.Constants_FloodType.ssLeftToRight
						' Integer division truncates. At 50% of width 94, w = 4700 \ 100 = 47; at
						' 33%, w = 3102 \ 100 = 31.
						Dim w As Integer = (fillRect.Width * FloodPercent) \ 100
						gr.FillRectangle(floodBrush, fillRect.Left, fillRect.Top, w, fillRect.Height)
					Case Threed.Constants_FloodType.ssRightToLeft
						Dim w As Integer = (fillRect.Width * FloodPercent) \ 100
						' The bar is anchored at the right edge. With Right 97 and w 47, it starts
						' at x = 50.
						gr.FillRectangle(floodBrush, fillRect.Right - w, fillRect.Top, w, fillRect.Height)
					Case Threed.Constants_FloodType.ssTopToBottom
						Dim w As Integer = (fillRect.Height * FloodPercent) \ 100
						gr.FillRectangle(floodBrush, fillRect.Left, fillRect.Top, fillRect.Width, w)
					Case Threed.Constants_FloodType.ssBottomToTop
						Dim w As Integer = (fillRect.Height * FloodPercent) \ 100
						' The bar is anchored at the bottom edge. With Bottom 47 and 50% of height
						' 44 (h = 22), it starts at y = 25.
						gr.FillRectangle(floodBrush, fillRect.Left, fillRect.Bottom - w, fillRect.Width, w)
					Case Threed.Constants_FloodType.ssWideningCircle
						Dim midPoint As New Point(fillRect.Left + fillRect.Width \ 2, fillRect.Top + fillRect.Height \ 2)
						' Dividing by 200 gives a radius that is half of percent times the shorter
						' side, so 100% gives a circle as wide as the shorter side. For 94x44 at
						' 50%: 44 * 50 \ 200 = 11, a 22-pixel circle centred on (50, 25).
						Dim rad As Integer = (Math.Min(fillRect.Height, fillRect.Width) * FloodPercent) \ 200
						gr.FillEllipse(floodBrush, midPoint.X - rad, midPoint.Y - rad, rad * 2, rad * 2)
				End Select
			End Using
		End If

		' The text is drawn even when FloodType is ssFloodNone, but only when this routine gets
		' past the early exit above.
		If FloodShowPct Then
			Dim text As String = FloodPercent.ToString() & "%"
			Dim w As Integer = VB6Utils.TextWidth(text, gr, Font)
			Dim h As Integer = VB6Utils.TextHeight(text, gr, Font)
			Dim midPoint As New Point(fillRect.Left + fillRect.Width \ 2, fillRect.Top + fillRect.Height \ 2)
			Using foreBrush As New SolidBrush(ForeColor)
				' The measured width and height are halved with floating division, so the text box
				' is centred on the midpoint to the half pixel.
				gr.DrawString(text, Font, foreBrush, CSng(midPoint.X - w / 2), CSng(midPoint.Y - h / 2))
			End Using
		End If
	End Sub
#End Region ' Helper functions

#Region "Properties"
	''' <summary>
	''' This property and the other Obsolete, hidden properties below keep the interface only: the
	''' getter returns a fixed value and the setter ignores what it is given.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property ActiveColors As Boolean
		Get
			Return False
		End Get
		Set(value As Boolean)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows Property Align As VBRUN.AlignConstants
		Get
			' Docking is read and written through VB6Utils helpers. The base Align is shadowed so
			' they are used instead.
			Return VB6Utils.AlignGet(Me)
		End Get
		Set
			VB6Utils.AlignSet(Me, Value)
		End Set
	End Property

	Public Property Alignment As Threed.Constants_Alignment
		Get
			' Each of the nine ContentAlignment values maps to one alignment constant. The final
			' return is reached only for a TextAlign outside those nine.
			Select Case MyBase.TextAlign
				Case ContentAlignment.TopLeft : Return Threed.Constants_Alignment.ssLeftTop
				Case ContentAlignment.MiddleLeft : Return Threed.Constants_Alignment.ssLeftMiddle
				Case ContentAlignment.BottomLeft : Return Threed.Constants_Alignment.ssLeftBottom
				Case ContentAlignment.TopRight : Return Threed.Constants_Alignment.ssRightTop
				Case ContentAlignment.MiddleRight : Return Threed.Constants_Alignment.ssRightMiddle
				Case ContentAlignment.BottomRight : Return Threed.Constants_Alignment.ssRightBottom
				Case ContentAlignment.TopCenter : Return Threed.Constants_Alignment.ssCenterTop
				Case ContentAlignment.MiddleCenter : Return Threed.Constants_Alignment.ssCenterMiddle
				Case ContentAlignment.BottomCenter : Return Threed.Constants_Alignment.ssCenterBottom
			End Select
			Return Threed.Constants_Alignment.ssLeftTop
		End Get
		Set(value As Threed.Constants_Alignment)
			' A value not listed here leaves TextAlign unchanged, without an error.
			Select Case value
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
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property AutoSize6 As Threed.Constants_AutoSizeButton
		Get
			Return Threed.Constants_AutoSizeButton.ssNoneAutoSizeButton
		End Get
		Set(value As Threed.Constants_AutoSizeButton)
		End Set
	End Property

	<Category("Appearance")> _
	<DefaultValue(1)> _
	Public Shadows Property BackStyle As Threed.Constants_BackStyle
		Get
			' Converted by numeric value between the two enums in both directions, so their
			' members must share underlying values.
			Return CType(MyBase.BackStyle, Threed.Constants_BackStyle)
		End Get
		Set(value As Threed.Constants_BackStyle)
			MyBase.BackStyle = CType(value, VB6BackStyleConstants)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property BevelInner As Threed.Constants_Bevel
		Get
			Return Threed.Constants_Bevel.ssNoneBevel
		End Get
		Set(value As Threed.Constants_Bevel)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property BevelOuter As Threed.Constants_Bevel
		Get
			' Only two states are kept: a FixedSingle border reads as an inset bevel, and any
			' other border reads as no bevel.
			If BorderStyle = VB6BorderStyleConstants.FixedSingle Then
				Return Threed.Constants_Bevel.ssInsetBevel
			Else
				Return Threed.Constants_Bevel.ssNoneBevel
			End If
		End Get
		Set(value As Threed.Constants_Bevel)
			' Any bevel other than ssNoneBevel becomes a FixedSingle border, so a different bevel
			' value reads back as ssInsetBevel.
			If value = Threed.Constants_Bevel.ssNoneBevel Then
				BorderStyle = VB6BorderStyleConstants.None
			Else
				BorderStyle = VB6BorderStyleConstants.FixedSingle
			End If
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property BevelWidth As Short
		Get
			Return 2
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property BorderWidth As Short
		Get
			Return 3
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property CaptionStyle As Threed.Constants_CaptionStyle
		Get
			Return Threed.Constants_CaptionStyle.ssWrapped
		End Get
		Set(value As Threed.Constants_CaptionStyle)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property ClipControls As Boolean
		Get
			Return _ClipControls
		End Get
		Set(value As Boolean)
			_ClipControls = value
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Shadows Property DataBindings As VB6DataBindings
		Get
			' The base DataBindings is shadowed with a property that always returns Nothing and
			' drops assignments.
			Return Nothing
		End Get
		Set(value As VB6DataBindings)
		End Set
	End Property

	<Category("Appearance")> _
	<DefaultValue(GetType(Color), "Blue")> _
	Public Property FloodColor As Color
		Get
			Return _floodColor
		End Get
		Set(value As Color)
			' Redraws only when the colour actually changes, so assigning the same colour again
			' causes no drawing.
			If Not _floodColor.Equals(value) Then
				_floodColor = value
				UpdatePercentage()
			End If
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property FloodFillStyle As Threed.Constants_FloodFillStyle
		Get
			Return Threed.Constants_FloodFillStyle.ssSolid
		End Get
		Set(value As Threed.Constants_FloodFillStyle)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property FloodPercent As Short
		Get
			Return _floodPercent
		End Get
		Set(value As Short)
			If value < 0 OrElse value > 100 Then
				' On an out-of-range value, error 30006 is raised through Err.Raise and the stored
				' percent stays as it was.
				Err.Raise(30006, , "Flood percent must be from 0 to 100")
			Else
				' Setting the current value again skips the redraw.
				If _floodPercent <> value Then
					_floodPercent = value
					UpdatePercentage()
				End If
			End If
		End Set
	End Property

	<Category("Appearance")> _
	<DefaultValue(False)> _
	Public Property FloodShowPct As Boolean
		Get
			Return _floodShowPct
		End Get
		Set(value As Boolean)
			' Toggling the text redraws the inset area at once through UpdatePercentage.
			If _floodShowPct <> value Then
				_floodShowPct = value
				UpdatePercentage()
			End If
		End Set
	End Property

	Public Property FloodType As Threed.Constants_FloodType
		Get
			Return _floodType
		End Get
		Set(value As Threed.Constants_FloodType)
			If _floodType <> value Then
				_floodType = value
				' UpdatePercentage runs first. For ssFloodNone it returns immediately, and Refresh
				' then repaints the whole control to remove the previous fill.
				UpdatePercentage()
				If value = Threed.Constants_FloodType.ssFloodNone Then Refresh()
			End If
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property Font3D As Threed.Constants_Font3D
		Get
			Return Threed.Constants_Font3D.ssNoneFont3D
		End Get
		Set(value As Threed.Constants_Font3D)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows ReadOnly Property hWnd As Integer
		Get
			' The base handle is shadowed with an Integer obtained from VB6Utils.GetControlHandle.
			Return VB6Utils.GetControlHandle(Me)
		End Get
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property MarqueeDelay As Short
		Get
			Return 120
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property MarqueeDirection As Threed.Constants_MarqueeDirection
		Get
			Return Threed.Constants_MarqueeDirection.ssMDRightToLeft
		End Get
		Set(value As Threed.Constants_MarqueeDirection)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property MarqueeScrollAmount As Short
		Get
			Return 1
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property MarqueeStyle As Threed.Constants_MarqueeStyle
		Get
			Return Threed.Constants_MarqueeStyle.ssNoneMarquee
		End Get
		Set(value As Threed.Constants_MarqueeStyle)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Shadows ReadOnly Property [Object] As Object
		Get
			' Returns the panel itself.
			Return Me
		End Get
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property Outline As Boolean
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Shadows Property Picture As Image
		Get
			Return Nothing
		End Get
		Set(value As Image)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureAlignment As Threed.Constants_Alignment
		Get
			Return Threed.Constants_Alignment.ssLeftTop
		End Get
		Set(value As Threed.Constants_Alignment)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureAnimationCount As Short
		Get
			Return 0
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureAnimationDelay As Short
		Get
			Return 60
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureAnimationEnabled As Boolean
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property

	<Category("Appearance")> _
	<DefaultValue(GetType(Image), Nothing)> _
	Public Property PictureBackground As Image
		Get
			' Stored directly in the control's BackgroundImage; no copy is kept here.
			Return BackgroundImage
		End Get
		Set(value As Image)
			BackgroundImage = value
		End Set
	End Property

	<Category("Appearance")> _
	<DefaultValue(0)> _
	Public Property PictureBackgroundStyle As Threed.Constants_PictureBackgroundStyle
		Get
			' Only Tile and Stretch map back to their own constants; None, Center and Zoom layouts
			' all read as ssCentered.
			Select Case BackgroundImageLayout
				Case ImageLayout.Tile : Return Threed.Constants_PictureBackgroundStyle.ssTiled
				Case ImageLayout.Stretch : Return Threed.Constants_PictureBackgroundStyle.ssStretched
				Case Else : Return Threed.Constants_PictureBackgroundStyle.ssCentered
			End Select
		End Get
		Set(value As Threed.Constants_PictureBackgroundStyle)
			Select Case value
				Case Threed.Constants_PictureBackgroundStyle.ssCentered
					BackgroundImageLayout = ImageLayout.Center
				' ssStretchedHiRes has no separate layout: it stretches like ssStretched and reads
				' back as ssStretched.
				Case Threed.Constants_PictureBackgroundStyle.ssStretched, Threed.Constants_PictureBackgroundStyle.ssStretchedHiRes
					BackgroundImageLayout = ImageLayout.Stretch
				Case Threed.Constants_PictureBackgroundStyle.ssTiled
					BackgroundImageLayout = ImageLayout.Tile
			End Select
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureBackgroundUseMask As Boolean
		Get
			Return False
		End Get
		Set(value As Boolean)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureFrame As Short
		Get
			Return 1
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureFrames As Short
		Get
			Return 0
		End Get
		Set(value As Short)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureMaskColor As Color
		Get
			Return Color.Black
		End Get
		Set(value As Color)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureMaskColorSource As Color
		Get
			Return Color.Black
		End Get
		Set(value As Color)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property PictureUseMask As Boolean
		Get
			Return False
		End Get
		Set(value As Boolean)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property RoundedCorners As Boolean
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property ShadowColor As Threed.Constants_ShadowColor
		Get
			Return Threed.Constants_ShadowColor.ssDarkGrey
		End Get
		Set(value As Threed.Constants_ShadowColor)
		End Set
	End Property

	''' <summary>
	''' StringConverter lets the designer edit this object as text; the default is Nothing.
	''' </summary>
	<Category("Misc")> _
	<DefaultValue(CStr(Nothing))> _
	<TypeConverter(GetType(StringConverter))> _
	Public Property TagVariant As Object
		Get
			Return _TagVariant
		End Get
		Set(value As Object)
			' Any object is stored as given and returned unchanged; nothing in this class reads
			' it.
			_TagVariant = value
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete()> _
	Public Property Windowless As Boolean
		Get
			' Always reads False; the setter ignores its value like the other Obsolete
			' placeholders.
			Return False
		End Get
		Set(value As Boolean)
		End Set
	End Property
#End Region ' Properties
End Class
