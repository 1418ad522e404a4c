' The VB6 graphics of forms, picture boxes, user controls and the printer: ScaleMode and custom scales, CurrentX/Y,
' Line, Circle, PSet, Print, Cls, PaintPicture, TextWidth/TextHeight. What is drawn on a control is kept in an image
' that the control paints (as AutoRedraw), what is drawn on the printer is kept per page until EndDoc.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports VBLibrary.VBRUN

Friend MustInherit Class VB6Canvas

    ''' <summary>
    ''' The mode in force; in any mode but vbUser the scale is derived from the surface size and
    ''' TwipsPerPixel, and the fields below are not read for width and height.
    ''' </summary>
    Private _scaleMode As ScaleModeConstants = ScaleModeConstants.vbTwips
    ''' <summary>
    ''' Origin and extent of a user scale. Left and top stay 0 outside vbUser because the ScaleMode
    ''' setter clears them, so FixUserScale starts a user scale at the origin. Width and height are
    ''' only read while the mode is vbUser.
    ''' </summary>
    Private _scaleLeft, _scaleTop, _scaleWidth, _scaleHeight As Single

    Public Property CurrentX As Single
    Public Property CurrentY As Single
    Public Property ForeColor As Color = SystemColors.WindowText
    Public Property FillColor As Color = Color.Black
    Public Property FillStyle As FillStyleConstants = FillStyleConstants.vbFSTransparent
    Public Property DrawWidth As Integer = 1
    Public Property DrawStyle As DrawStyleConstants = DrawStyleConstants.vbSolid
    Public Property DrawMode As DrawModeConstants = DrawModeConstants.vbCopyPen
    Public Property FontTransparent As Boolean = True
    Public MustOverride Property Font As Font

    ''' <summary>Size of the drawing surface in its pixels.</summary>
    Protected MustOverride ReadOnly Property SurfaceSize As SizeF

    ''' <summary>Twips in one pixel of the surface.</summary>
    Protected MustOverride ReadOnly Property TwipsPerPixel As Single

    ''' <summary>Runs a drawing on the surface.</summary>
    Protected MustOverride Sub Draw(action As Action(Of Graphics))

    Public MustOverride Sub Clear(backColor As Color)

#Region "Scale"

    Public Property ScaleMode As ScaleModeConstants
        Get
            Return _scaleMode
        End Get
        Set(value As ScaleModeConstants)
            _scaleMode = value
            ' Leaving vbUser drops the user origin so the built-in modes measure from the top-left
            ' corner; switching to vbUser keeps whatever origin was last set.
            If value <> ScaleModeConstants.vbUser Then _scaleLeft = 0 : _scaleTop = 0
        End Set
    End Property

    ''' <summary>
    ''' Gives how many units of a mode make one surface pixel. Example with TwipsPerPixel 15: points
    ''' 0.75, inches about 0.0104, HiMetric 15*2540/1440, about 26.46, and twips 15. Any mode not
    ''' listed, vbUser included, falls to twips.
    ''' </summary>
    Private Function UnitsPerPixelOf(mode As ScaleModeConstants) As Single
        If mode = ScaleModeConstants.vbPixels Then Return 1
        Dim twips As Single = TwipsPerPixel
        Select Case mode
            Case ScaleModeConstants.vbPoints : Return twips / 20
            Case ScaleModeConstants.vbInches : Return twips / 1440
            Case ScaleModeConstants.vbMillimeters : Return twips / 56.7F
            Case ScaleModeConstants.vbCentimeters : Return twips / 567
            Case ScaleModeConstants.vbCharacters : Return twips / 120
            Case ScaleModeConstants.vbHimetric : Return twips * 2540 / 1440
            Case Else : Return twips
        End Select
    End Function

    Public Property ScaleLeft As Single
        Get
            Return _scaleLeft
        End Get
        Set(value As Single)
            FixUserScale() : _scaleLeft = value
        End Set
    End Property

    Public Property ScaleTop As Single
        Get
            Return _scaleTop
        End Get
        Set(value As Single)
            FixUserScale() : _scaleTop = value
        End Set
    End Property

    Public Property ScaleWidth As Single
        Get
            If _scaleMode = ScaleModeConstants.vbUser Then Return _scaleWidth
            ' Derived from the live surface size, so resizing the owner changes ScaleWidth; for
            ' example 400 pixels at 15 twips per pixel reads as 6000.
            Return SurfaceSize.Width * UnitsPerPixelOf(_scaleMode)
        End Get
        Set(value As Single)
            FixUserScale() : _scaleWidth = value
        End Set
    End Property

    Public Property ScaleHeight As Single
        Get
            If _scaleMode = ScaleModeConstants.vbUser Then Return _scaleHeight
            Return SurfaceSize.Height * UnitsPerPixelOf(_scaleMode)
        End Get
        Set(value As Single)
            FixUserScale() : _scaleHeight = value
        End Set
    End Property

    ''' <summary>Setting a scale property turns the scale into a user scale that starts from the current one.</summary>
    Private Sub FixUserScale()
        If _scaleMode = ScaleModeConstants.vbUser Then Return
        _scaleWidth = ScaleWidth : _scaleHeight = ScaleHeight
        _scaleMode = ScaleModeConstants.vbUser
    End Sub

    ''' <summary>VB6 Scale (x1, y1)-(x2, y2): a user scale; with no arguments, back to twips.</summary>
    Public Sub Scale(ParamArray args() As Single)
        ' Fewer than four values count as the no-argument form; going through the ScaleMode setter
        ' also resets the origin to 0,0.
        If args Is Nothing OrElse args.Length < 4 Then
            ScaleMode = ScaleModeConstants.vbTwips
            Return
        End If
        _scaleMode = ScaleModeConstants.vbUser
        _scaleLeft = args(0) : _scaleTop = args(1)
        ' Width and height may be negative. For example, Scale (0, 100)-(100, 0) gives a height of
        ' -100, which turns the y axis upward in ToPixelsY.
        _scaleWidth = args(2) - args(0) : _scaleHeight = args(3) - args(1)
    End Sub

    ''' <summary>
    ''' With isSize the value is a distance, so the ScaleLeft offset is skipped. Example in user
    ''' mode with left 0, width 100 and a 400-pixel surface: x=25 gives 100 pixels. A zero user
    ''' width returns 0 instead of dividing by zero.
    ''' </summary>
    Public Function ToPixelsX(x As Single, Optional isSize As Boolean = False) As Single
        If _scaleMode = ScaleModeConstants.vbUser Then
            If _scaleWidth = 0 Then Return 0
            Return (x - If(isSize, 0, _scaleLeft)) * SurfaceSize.Width / _scaleWidth
        End If
        Return x / UnitsPerPixelOf(_scaleMode)
    End Function

    Public Function ToPixelsY(y As Single, Optional isSize As Boolean = False) As Single
        If _scaleMode = ScaleModeConstants.vbUser Then
            If _scaleHeight = 0 Then Return 0
            Return (y - If(isSize, 0, _scaleTop)) * SurfaceSize.Height / _scaleHeight
        End If
        Return y / UnitsPerPixelOf(_scaleMode)
    End Function

    ''' <summary>
    ''' Inverse of ToPixelsX; a surface with zero width yields 0 in user mode rather than a division
    ''' by zero.
    ''' </summary>
    Public Function FromPixelsX(x As Single, Optional isSize As Boolean = False) As Single
        If _scaleMode = ScaleModeConstants.vbUser Then
            If SurfaceSize.Width = 0 Then Return 0
            Return x * _scaleWidth / SurfaceSize.Width + If(isSize, 0, _scaleLeft)
        End If
        Return x * UnitsPerPixelOf(_scaleMode)
    End Function

    Public Function FromPixelsY(y As Single, Optional isSize As Boolean = False) As Single
        If _scaleMode = ScaleModeConstants.vbUser Then
            If SurfaceSize.Height = 0 Then Return 0
            Return y * _scaleHeight / SurfaceSize.Height + If(isSize, 0, _scaleTop)
        End If
        Return y * UnitsPerPixelOf(_scaleMode)
    End Function

    ''' <summary>VB6 ScaleX/ScaleY: a width from one scale mode to another (from HiMetric and to this object's scale by default).</summary>
    Public Function ScaleX(width As Single, fromScale As Integer, toScale As Integer) As Single
        ' A fromScale of -1 means HiMetric; vbUser goes through this object's current scale.
        ' Example at 15 twips per pixel: 2540 HiMetric is 96 pixels, which gives 1440 when
        ' converted to twips.
        Dim pixels As Single = If(fromScale = ScaleModeConstants.vbUser, ToPixelsX(width, True), width / UnitsPerPixelOf(If(fromScale = -1, ScaleModeConstants.vbHimetric, CType(fromScale, ScaleModeConstants))))
        ' A toScale of -1 or vbUser converts to this object's own current mode, whatever it is,
        ' because FromPixelsX handles the built-in modes as well.
        If toScale = -1 OrElse toScale = ScaleModeConstants.vbUser Then Return FromPixelsX(pixels, True)
        Return pixels * UnitsPerPixelOf(CType(toScale, ScaleModeConstants))
    End Function

    Public Function ScaleY(height As Single, fromScale As Integer, toScale As Integer) As Single
        Dim pixels As Single = If(fromScale = ScaleModeConstants.vbUser, ToPixelsY(height, True), height / UnitsPerPixelOf(If(fromScale = -1, ScaleModeConstants.vbHimetric, CType(fromScale, ScaleModeConstants))))
        If toScale = -1 OrElse toScale = ScaleModeConstants.vbUser Then Return FromPixelsY(pixels, True)
        Return pixels * UnitsPerPixelOf(CType(toScale, ScaleModeConstants))
    End Function

#End Region

#Region "Drawing"

    Private Function MakePen(color As Color) As Pen
        ' DrawWidth counts surface pixels and is not scaled; anything below 1 still draws one
        ' pixel wide.
        Dim pen As New Pen(color, Math.Max(1, DrawWidth))
        Select Case DrawStyle
            Case DrawStyleConstants.vbDash : pen.DashStyle = DashStyle.Dash
            Case DrawStyleConstants.vbDot : pen.DashStyle = DashStyle.Dot
            Case DrawStyleConstants.vbDashDot : pen.DashStyle = DashStyle.DashDot
            Case DrawStyleConstants.vbDashDotDot : pen.DashStyle = DashStyle.DashDotDot
            ' Invisible keeps the drawing calls running but with a transparent pen, so nothing
            ' shows; any other style leaves the pen solid.
            Case DrawStyleConstants.vbInvisible : pen.Color = Color.Transparent
        End Select
        Return pen
    End Function

    Private Function ColorOf(color As Object) As Color
        ' Nothing and Integer.MinValue both stand for "no colour given" and fall back to
        ' ForeColor. A Color passes through unchanged, and anything else is handed to
        ' VB6Support.FromOleColor6.
        If color Is Nothing OrElse (TypeOf color Is Integer AndAlso CInt(color) = Integer.MinValue) Then Return ForeColor
        If TypeOf color Is Color Then Return CType(color, Color)
        Return VB6Support.FromOleColor6(color)
    End Function

    ''' <summary>VB6 Line [Step](x1, y1)-[Step](x2, y2), color, [B[F]]; CurrentX/Y go to the end point.</summary>
    Public Sub Line(options As GraphicsOptions, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Object = Nothing)
        ' Step on the start point is relative to CurrentX/Y. Step on the end point is relative to
        ' the resolved start: with CurrentX/Y at 10,10, Step(5,5)-Step(20,0) runs from 15,15 to
        ' 35,15.
        If (options And GraphicsOptions.Relative) <> 0 Then x1 += CurrentX : y1 += CurrentY
        If (options And GraphicsOptions.RelativeEnd) <> 0 Then x2 += x1 : y2 += y1
        Dim c As Color = ColorOf(color)
        Dim p1 As New PointF(ToPixelsX(x1), ToPixelsY(y1))
        Dim p2 As New PointF(ToPixelsX(x2), ToPixelsY(y2))
        Dim filled As Boolean = (options And GraphicsOptions.BoxFilled) <> 0
        Dim box As Boolean = filled OrElse (options And GraphicsOptions.BoxOutline) <> 0
        ' The properties are copied into locals so that the drawing lambda uses the values from
        ' the time of the call rather than reading the properties itself.
        Dim fill As Color = FillColor
        Dim style As FillStyleConstants = FillStyle
        Draw(Sub(g)
                 Using pen = MakePen(c)
                     If box Then
                         ' Normalising with Min/Max lets the two corners come in any order,
                         ' including with a flipped user scale.
                         Dim r = RectangleF.FromLTRB(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y))
                         If filled Then
                             ' BF fills with the line colour, not FillColor.
                             Using b As New SolidBrush(c)
                                 g.FillRectangle(b, r)
                             End Using
                         Else
                             ' An outline box is filled with FillColor only when FillStyle is
                             ' solid; other fill styles leave it unfilled. The outline is drawn
                             ' after the fill so the fill does not cover it.
                             If style = FillStyleConstants.vbFSSolid Then
                                 Using b As New SolidBrush(fill)
                                     g.FillRectangle(b, r)
                                 End Using
                             End If
                             g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                         End If
                     Else
                         g.DrawLine(pen, p1, p2)
                     End If
                 End Using
             End Sub)
        ' CurrentX/Y are kept in scale units at the resolved end point, so a following Line -(x,
        ' y) continues from there.
        CurrentX = x2 : CurrentY = y2
    End Sub

    ''' <summary>VB6 Line -(x2, y2): from CurrentX/Y.</summary>
    Public Sub Line(options As GraphicsOptions, x2 As Single, y2 As Single, Optional color As Integer = Integer.MinValue)
        ' The end is resolved against CurrentX/Y here, and then both Step flags are cleared so
        ' that the main overload does not add the offsets a second time.
        If (options And GraphicsOptions.RelativeEnd) <> 0 Then x2 += CurrentX : y2 += CurrentY
        Line(options And Not (GraphicsOptions.Relative Or GraphicsOptions.RelativeEnd), CurrentX, CurrentY, x2, y2, If(color = Integer.MinValue, Nothing, CObj(color)))
    End Sub

    Public Sub Circle(options As GraphicsOptions, x As Single, y As Single, radius As Single, Optional color As Object = Nothing, Optional arcStart As Double = 0, Optional arcEnd As Double = 2 * Math.PI, Optional aspect As Single = 1)
        If (options And GraphicsOptions.Relative) <> 0 Then x += CurrentX : y += CurrentY
        Dim c As Color = ColorOf(color)
        ' The radius is a distance in x-scale units and is used for both axes before the aspect is
        ' applied.
        Dim rx As Single = ToPixelsX(radius, True)
        Dim ry As Single = rx * aspect
        ' When aspect is above 1, the radius goes to the vertical axis. Example: radius 100 pixels
        ' with aspect 2 first gives ry 200, then ry 100 and rx 50.
        If aspect > 1 Then ry = rx : rx = ry / aspect
        Dim center As New PointF(ToPixelsX(x), ToPixelsY(y))
        ' The angles are turned into negative degrees because GDI+ sweeps clockwise on a y-down
        ' surface. Example: arcStart 0 and arcEnd π/2 give a start of 0 and a sweep of -90, a
        ' quarter arc from three o'clock up to twelve. The signs of the arguments are dropped by
        ' Math.Abs.
        Dim startDeg As Single = CSng(-Math.Abs(arcStart) * 180 / Math.PI)
        Dim sweep As Single = CSng(-(Math.Abs(arcEnd) - Math.Abs(arcStart)) * 180 / Math.PI)
        ' A full circle is recognised when the span equals 2π within 0.0001; only a full circle is
        ' filled and drawn as an ellipse.
        Dim full As Boolean = Math.Abs(Math.Abs(arcEnd) - Math.Abs(arcStart) - 2 * Math.PI) < 0.0001
        Dim fill As Color = FillColor
        Dim style As FillStyleConstants = FillStyle
        Draw(Sub(g)
                 Dim r As New RectangleF(center.X - rx, center.Y - ry, rx * 2, ry * 2)
                 If full AndAlso style = FillStyleConstants.vbFSSolid Then
                     Using b As New SolidBrush(fill)
                         g.FillEllipse(b, r)
                     End Using
                 End If
                 Using pen = MakePen(c)
                     If full Then g.DrawEllipse(pen, r) Else g.DrawArc(pen, r, startDeg, sweep)
                 End Using
             End Sub)
        ' After the drawing, CurrentX/Y are left at the centre, not on the arc.
        CurrentX = x : CurrentY = y
    End Sub

    Public Sub PSet(options As GraphicsOptions, x As Single, y As Single, Optional color As Object = Nothing)
        If (options And GraphicsOptions.Relative) <> 0 Then x += CurrentX : y += CurrentY
        Dim c As Color = ColorOf(color)
        Dim p As New PointF(ToPixelsX(x), ToPixelsY(y))
        ' The point becomes a DrawWidth-sized square whose top-left corner sits on the pixel.
        Dim size As Single = Math.Max(1, DrawWidth)
        Draw(Sub(g)
                 Using b As New SolidBrush(c)
                     g.FillRectangle(b, p.X, p.Y, size, size)
                 End Using
             End Sub)
        CurrentX = x : CurrentY = y
    End Sub

    ''' <summary>
    ''' VB6 Print: writes the values at CurrentX/Y. Values are separated by tabs (","); a final ";" (passed as the
    ''' last argument) keeps the position on the line, otherwise the next Print starts on a new line.
    ''' </summary>
    Public Sub Print(ParamArray arguments() As Object)
        ' Only a final argument that is exactly the string ";" keeps the position; it is then left
        ' out of the printed text.
        Dim stayOnLine As Boolean = arguments IsNot Nothing AndAlso arguments.Length > 0 AndAlso TypeOf arguments(arguments.Length - 1) Is String AndAlso CStr(arguments(arguments.Length - 1)) = ";"
        Dim parts As New List(Of String)
        If arguments IsNot Nothing Then
            For i As Integer = 0 To arguments.Length - 1 - If(stayOnLine, 1, 0)
                parts.Add(VB6Support.FixNullString6(arguments(i)))
            Next
        End If
        Dim text As String = String.Join(vbTab, parts)
        If text.Length > 0 Then
            Dim f As Font = Font
            Dim c As Color = ForeColor
            Dim p As New PointF(ToPixelsX(CurrentX), ToPixelsY(CurrentY))
            Draw(Sub(g)
                     Using b As New SolidBrush(c)
                         g.DrawString(text, f, b, p, StringFormat.GenericTypographic)
                     End Using
                 End Sub)
        End If
        ' After text with ";" the position advances by the text's width. Otherwise it returns to
        ' the left edge (ScaleLeft in a user scale) and moves down by the text's height, measured
        ' on "X" for an empty line so that an empty Print still advances one line.
        If stayOnLine Then
            CurrentX += TextWidth(text)
        Else
            CurrentX = If(_scaleMode = ScaleModeConstants.vbUser, _scaleLeft, 0)
            CurrentY += TextHeight(If(text.Length = 0, "X", text))
        End If
    End Sub

    Public Sub PaintPicture(picture As Image, x1 As Single, y1 As Single, Optional width1 As Object = Nothing, Optional height1 As Object = Nothing, Optional x2 As Object = Nothing, Optional y2 As Object = Nothing, Optional width2 As Object = Nothing, Optional height2 As Object = Nothing)
        If picture Is Nothing Then Return
        ' Without a destination size the picture keeps its natural size. For example, 200 pixels
        ' at 192 dpi become 100 pixels at 96 dpi, then 1500 twips at 15 twips per pixel, which is
        ' 100 pixels on a surface with 15 twips per pixel.
        Dim dest As New RectangleF(ToPixelsX(x1), ToPixelsY(y1),
                                   If(IsGiven(width1), ToPixelsX(CSng(width1), True), picture.Width * 96.0F / picture.HorizontalResolution * VB6Utils.TwipsPerPixelX / TwipsPerPixel),
                                   If(IsGiven(height1), ToPixelsY(CSng(height1), True), picture.Height * 96.0F / picture.VerticalResolution * VB6Utils.TwipsPerPixelY / TwipsPerPixel))
        ' Source offsets and sizes go through this surface's scale as distances; omitted values
        ' select the whole image, in the image's pixels.
        Dim src As New RectangleF(If(IsGiven(x2), ToPixelsX(CSng(x2), True), 0), If(IsGiven(y2), ToPixelsY(CSng(y2), True), 0),
                                  If(IsGiven(width2), ToPixelsX(CSng(width2), True), picture.Width), If(IsGiven(height2), ToPixelsY(CSng(height2), True), picture.Height))
        Draw(Sub(g) g.DrawImage(picture, dest, src, GraphicsUnit.Pixel))
    End Sub

    ''' <summary>
    ''' Not given: missing, or what the callers pass for it (-32768, Single.MinValue, and the -1 of width2 and height2
    ''' that 024's grid and 026's forms pass for the whole picture).
    ''' </summary>
    Private Shared Function IsGiven(value As Object) As Boolean
        ' IsNumeric is checked before CSng so that a non-numeric value counts as given instead of
        ' failing the conversion.
        Return value IsNot Nothing AndAlso Not VB6VariantMethods.IsMissing6(value) AndAlso Not (IsNumeric(value) AndAlso (CSng(value) = -32768.0F OrElse CSng(value) = Single.MinValue OrElse CSng(value) = -1.0F))
    End Function

    Public Function TextWidth(text As String) As Single
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            ' It measures with the same GenericTypographic format that Print draws with, so the
            ' advance after Print matches the drawn text.
            Dim size = g.MeasureString(If(text, ""), Font, PointF.Empty, StringFormat.GenericTypographic)
            Return FromPixelsX(size.Width * TwipsPerPixelFactor(g, True), True)
        End Using
    End Function

    Public Function TextHeight(text As String) As Single
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            ' The line count is taken from Lf characters; Nothing or an empty string still counts
            ' as one line.
            Dim lines As Integer = Math.Max(1, If(text, "").Split(ControlChars.Lf).Length)
            Return FromPixelsY(Font.GetHeight(g) * lines * TwipsPerPixelFactor(g, False), True)
        End Using
    End Function

    ''' <summary>Screen pixels measured on a bitmap, to pixels of this surface.</summary>
    Private Function TwipsPerPixelFactor(g As Graphics, horizontal As Boolean) As Single
        ' The measurement is made at the bitmap's dpi. Example: at 96 dpi one measured pixel is 15
        ' twips, so a surface with 15 twips per pixel gets a factor of 1.
        Return (1440.0F / If(horizontal, g.DpiX, g.DpiY)) / TwipsPerPixel
    End Function

#End Region

End Class

''' <summary>The canvas of a form, picture box or user control: an image the size of the client area.</summary>
Friend NotInheritable Class VB6ControlCanvas
    Inherits VB6Canvas

    Private ReadOnly _owner As Control
    Private _image As Bitmap
    Private _font As Font

    Public Sub New(owner As Control)
        _owner = owner
        ' The owner's ForeColor is copied once, so later changes to the owner's colour do not
        ' reach the canvas.
        ForeColor = owner.ForeColor
    End Sub

    Public Overrides Property Font As Font
        Get
            ' Until a font is set, and after it is set to Nothing, the owner's current font is
            ' used.
            Return If(_font, _owner.Font)
        End Get
        Set(value As Font)
            _font = value
        End Set
    End Property

    Protected Overrides ReadOnly Property SurfaceSize As SizeF
        Get
            Return _owner.ClientSize
        End Get
    End Property

    Protected Overrides ReadOnly Property TwipsPerPixel As Single
        Get
            ' The horizontal twips-per-pixel value serves both axes.
            Return VB6Utils.TwipsPerPixelX
        End Get
    End Property

    ''' <summary>What has been drawn, Nothing before the first drawing.</summary>
    Public ReadOnly Property Image As Bitmap
        Get
            Return _image
        End Get
    End Property

    Private Function EnsureImage() As Bitmap
        Dim size As Size = _owner.ClientSize
        ' Bitmap needs a positive size, so an empty client area still gets a 1x1 image.
        Dim w As Integer = Math.Max(1, size.Width), h As Integer = Math.Max(1, size.Height)
        ' The image only grows, to cover the larger of its old and the new client size, so
        ' shrinking the owner and enlarging it again keeps what was drawn.
        If _image Is Nothing OrElse _image.Width < w OrElse _image.Height < h Then
            Dim bigger As New Bitmap(Math.Max(w, If(_image Is Nothing, 0, _image.Width)), Math.Max(h, If(_image Is Nothing, 0, _image.Height)))
            If _image IsNot Nothing Then
                Using g = Graphics.FromImage(bigger)
                    ' Old content is copied to the top-left of the larger bitmap before the old
                    ' one is disposed.
                    g.DrawImageUnscaled(_image, 0, 0)
                End Using
                _image.Dispose()
            End If
            _image = bigger
        End If
        Return _image
    End Function

    Protected Overrides Sub Draw(action As Action(Of Graphics))
        Using g = Graphics.FromImage(EnsureImage())
            g.SmoothingMode = SmoothingMode.AntiAlias
            action(g)
        End Using
        ' Invalidate makes the owner repaint, which shows the new drawing through Paint.
        _owner.Invalidate()
    End Sub

    ''' <summary>
    ''' The image is created or grown first; the caller receives the Graphics and is responsible for
    ''' disposing it.
    ''' </summary>
    Public Function AllocateGraphics() As Graphics
        Return Graphics.FromImage(EnsureImage())
    End Function

    Public Overrides Sub Clear(backColor As Color)
        If _image IsNot Nothing Then
            ' Dropping the image leaves nothing for Paint to draw, so the owner's own background
            ' shows; the image is rebuilt by the next drawing.
            _image.Dispose()
            _image = Nothing
        End If
        ' The position returns to 0,0 rather than to ScaleLeft/ScaleTop.
        CurrentX = 0 : CurrentY = 0
        _owner.Invalidate()
    End Sub

    ''' <summary>Paints what was drawn (called from the owner's OnPaint).</summary>
    Public Sub Paint(g As Graphics)
        ' The image is drawn at its stored size from the origin, so any part beyond the current
        ' client area is clipped.
        If _image IsNot Nothing Then g.DrawImageUnscaled(_image, 0, 0)
    End Sub

End Class
