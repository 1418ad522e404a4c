''' <summary>
''' The pattern is a negative lookahead, so any inherited member whose name matches one of the
''' listed names is left out of the UserDocument surface and every other inherited member is kept.
''' </summary>
<ComponentModel.DefaultEvent("Click")> _
<VB6Object("VB.UserDocument", InheritedMembers:="(?!AccessKeys|Ambient|BackStyle|BorderStyle|ClipBehavior|ContainerControls|ContainerHWnd|DataMembers|Enabled|EventsFrozen|Extender|HitBehavior|MaskColor|MaskPicture|ParentControls|PropertyPages|CanPropertyChange|DataMemberChanged|Size|AccessKeyPress|AmbientChanged|GetDataMember|HitTest).+")> _
Public Class VB6UserDocument
    Inherits VB6UserControl
    <Obsolete()> _
    Public Event Scroll As VBLibrary.Events.VB6EventHandler 'Occurs when the user scrolls through an object by clicking the scroll arrows or by dragging the scroll box of a ScrollBar control. The Scroll event occurs only while you are dragging the scroll box with the mouse, you can use the Change event to run procedures when the user drags the scroll box or clicks the scroll arrows.
    Public Shared Widening Operator CType(ByVal obj As VB6UserDocument) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6UserDocument)(obj)
    End Operator
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6UserDocument
        Return VB6Variant.ConvertToType(Of VB6UserDocument)(var)
    End Operator
    Public Sub PrintForm()
        ' To print a picture of the user control first draw the whole control
        ' into a bitmap
        With CType(Me, UserControl)
            Dim controlWidth = .Width
            Dim controlHeight = .Height
            ' Bitmap throws ArgumentException when width or height is zero, so a control or client
            ' area that is collapsed to zero size makes this method fail instead of printing
            ' nothing.
            Using bm As New Bitmap(controlWidth, controlHeight)
                Dim rect As New Rectangle(0, 0, controlWidth, controlHeight)
                ' DrawToBitmap renders the whole control, including any border, so the client area
                ' sits at an offset inside bm and must be cut out below.
                DrawToBitmap(bm, rect)
                ' Then create the target bitmap using only the client area size
                Dim clientWidth = Me.ClientSize.Width
                Dim clientHeight = Me.ClientSize.Height
                Dim bi As New Bitmap(clientWidth, clientHeight)
                ' Translate client origin to screen coordinates
                Dim clientorig As New Point(0, 0)
                clientorig = PointToScreen(clientorig)
                ' Then to bitmap coordinates
                Dim ctlorig As Point = If(.Parent Is Nothing, .Location, .Parent.PointToScreen(.Location))
                Dim left = clientorig.X - ctlorig.X
                Dim top = clientorig.Y - ctlorig.Y
                ' Then draw a Rectangle using the above weird coordinates to extract the image from the bitmap.
                Using g As Graphics = Graphics.FromImage(bi)
                    rect = New Rectangle(left, top, clientWidth, clientHeight)
                    ' GraphicsUnit.Pixel keeps the source rectangle in bm pixels, so the copy is
                    ' not rescaled by the bitmaps' DPI.
                    g.DrawImage(bm, 0, 0, rect, GraphicsUnit.Pixel)
                End Using
                ' bi is passed on before the Using block ends, and only bm is disposed there.
                VB6Utils.ProcessPrintForm(bi)
            End Using
        End With
    End Sub
    ''' <summary>
    ''' The body is empty, so old callers compile but the viewport never moves.
    ''' </summary>
    <Obsolete()> _
    Public Sub SetViewport(ByVal left As Single, ByVal top As Single)
    End Sub
    ''' <summary>
    ''' Browsable(False) and Hidden keep these settings out of the property grid and out of
    ''' designer-generated code.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Property ContinuousScroll As Boolean = True 'Returns or sets a value indicating whether scrolling is continuous or delayed.
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Property HScrollSmallChange As Single = 225 'Unit: Twips Returns or sets the amount that the value of a ScrollBar changes when you click a scroll arrow. The HScrollSmallChange determines how much the HScroll bar changes when the user clicks a scroll arrow. For example, setting the HScrollSmallChange property to 100 (twips) causes the value of an HScroll bar to increase by 100 each time a user clicks the down or right arrow. The HScrollSmallChange can be set to a value from -32767 to 32767.
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Property MinWidth As Single = 1000 'Returns or sets the minimum width of the document form. 
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Property ScrollBars As VBRUN.ScrollBarConstants = VBRUN.ScrollBarConstants.vbBoth 'Returns or sets a value indicating whether the document form has a horizontal scroll bar, a vertical scroll bar, both, or neither (none). 
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public ReadOnly Property ViewportHeight As Single 'Returns the height of the visible portion of the document.
        Get
            ' Because ViewportLeft and ViewportTop are always 0, the viewport is the whole
            ' control. Values are in Width/Height units, not the twips used by the SmallChange
            ' properties.
            Return Me.Height
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public ReadOnly Property ViewportLeft As Single 'Returns the coordinate of the left edge of the visible portion of a document relative to the left edge.
        Get
            Return 0
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public ReadOnly Property ViewportTop As Single 'Returns the coordinate of the top edge of the visible portion of a document relative to its top edge.
        Get
            Return 0
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public ReadOnly Property ViewportWidth As Single 'Returns the width of the visible portion of the document.
        Get
            Return Me.Width
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Property VScrollSmallChange As Single = 225 'Unit : Twips Returns or sets the amount that the value of a ScrollBar changes when you click a scroll arrow. The VScrollSmallChange determines how much the VScroll bar changes when the user clicks a scroll arrow. For example, setting the VScrollSmallChange property to 100 (twips) causes the value of a VScroll bar to increase by 100 each time a user clicks the down or right arrow. The VScrollSmallChange can be set to a value from -32767 to 32767.
End Class
