' Adapts the VB6OptionButton base to the member set of the Threed.SSOption control named in its
' VB6Object attribute. It re-raises clicks and mouse actions through the library's VB6 event
' dispatchers and takes part in data binding through IVB6BoundControl. Many hidden, obsolete
' properties return a fixed value and discard assignments, so code that uses them still compiles
' and runs. Binding state lives in private fields: setting DataSource or DataMember asks VB6Utils
' to resolve the real data source, and BoundValue links the selected state to OptionValue.
' Picture-related members are routed to the base ImageAlign, MaskColor and UseMaskColor.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design


Imports VBLibrary.Events
Imports VBLibrary.Compatibility
Imports VBLibrary.Support
Imports VBLibrary.Interfaces

''' <summary>
''' The VB6Object attribute sets Value as the default member and lists default property values. Its
''' IgnoreMembers list names MouseIcon, OptionBtnGraphics and the pattern-like entry Picture.+.
''' </summary>
<DefaultEvent("Click")> <ToolboxItem(False)> <VB6Object("Threed.SSOption", DefaultMember:="Value", DefaultPropertyValues:="TabStop=True,BackColor=&H8000000F,ForeColor=&H80000012", IgnoreMembers:="MouseIcon|Picture.+|OptionBtnGraphics")> Public Class VB6SSOption
    Inherits VB6OptionButton
    Implements IVB6BoundControl

#Region "Events"
    ''' <summary>
    ''' Shadows the base Click with a handler that takes a Short by reference. OnClickEvent raises
    ''' it by the name "Click", so the event name and that string must stay the same.
    ''' </summary>
    Public Shadows Event Click As VBLibrary.Events.VB6ByrefShortEventHandler

    <Obsolete()> Public Shadows Event DblClick As VBLibrary.Events.VB6ByrefShortEventHandler
    Public Shadows Event MouseDown As VBLibrary.Events.VB6MouseEventHandler
    Public Shadows Event MouseUp As VBLibrary.Events.VB6MouseEventHandler
    Public Shadows Event MouseEnter As VB6ByValMouseEventHandler
    ''' <summary>
    ''' A new event rather than a shadow, because the base has no event of this name. OnMouseLeave
    ''' raises it under the name "MouseExit".
    ''' </summary>
    Public Event MouseExit As VB6ByValMouseEventHandler
    Public Shadows Event MouseMove As VBLibrary.Events.VB6MouseEventHandler

    <Obsolete()> Public Event PictureFrameChanged As VBLibrary.Events.VB6EventHandler


    <Obsolete()> Public Event MarqueeCycleBegin As VBLibrary.Events.VB6EventHandler

    <Obsolete()> Public Event MarqueeCycleEnd As VBLibrary.Events.VB6EventHandler

#End Region

    ''' <summary>
    ''' Passes -1 when the button is selected and 0 otherwise, in the VB6 style of True and False.
    ''' For example, clicking a button that becomes selected gives Value = True, so handlers receive
    ''' -1. The dispatcher gets the value by reference, so a handler may change it, but the change
    ''' is not read back here.
    ''' </summary>
    Protected Overrides Sub OnClickEvent()
        Dim KeyAscii As Short = CShort(IIf(Value, -1, 0))
        VBLibrary.Events.VB6ByrefShortEventDispatcher.Raise(Me, "Click", KeyAscii)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The event name goes into VB6Utils.IgnoreThisEvent before the base handler runs, so
        ' anything the base checks during that call sees "MouseDown". The class's own dispatch
        ' runs only after the base returns. OnMouseMove and OnMouseUp use the same order, but the
        ' enter and leave handlers do not set the flag.
        VB6Utils.IgnoreThisEvent = "MouseDown"
        MyBase.OnMouseDown(e)
        ' The shared VB6SSCheck helper does the dispatch. The last argument is False for down,
        ' move and up, whose events use VB6MouseEventHandler. It is True for enter and exit, whose
        ' events use the ByVal handler type.
        VB6SSCheck.DispatchMouseEvent(Me, "MouseDown", False)
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal eventargs As EventArgs)
        MyBase.OnMouseEnter(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseEnter", True)
    End Sub
    ''' <summary>
    ''' The framework's leave notification is published under the VB6 name "MouseExit" rather than
    ''' "MouseLeave".
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As EventArgs)
        MyBase.OnMouseLeave(eventargs)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseExit", True)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseMove"
        MyBase.OnMouseMove(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseMove", False)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        VB6Utils.IgnoreThisEvent = "MouseUp"
        MyBase.OnMouseUp(e)
        VB6SSCheck.DispatchMouseEvent(Me, "MouseUp", False)
    End Sub


#Region "Manual Additions"
    ''' <summary>
    ''' Boxes the control into a VB6Variant through ConvertFromType. The reverse operator below
    ''' unwraps a VB6Variant back into this type through ConvertToType.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal obj As VB6SSOption) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6SSOption
        Return VB6Variant.ConvertToType(Of VB6SSOption)(var)
    End Operator
    ''' <summary>
    ''' Hands the path unchanged to APIWrappers.PlayWaveFile. The control's state plays no part.
    ''' </summary>
    Public Sub PlaySoundFile(ByVal soundFile As String)
        VBLibrary.APIWrappers.PlayWaveFile(soundFile)
    End Sub
#End Region

#Region "win property and event declarations"

#End Region


    ''' <summary>
    ''' Like the other hidden, obsolete properties in this class, the getter returns a constant and
    ''' the setter discards its value.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Property ActiveColors() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Converts between Constants_AlignTo and VBRUN.AlignmentConstants by numeric value only. The
    ''' two enums must therefore keep matching member numbers.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shadows Property Alignment() As VBLibrary.Threed.Constants_AlignTo
        Get
            Return CType(MyBase.Alignment, VBLibrary.Threed.Constants_AlignTo)
        End Get
        Set(ByVal setval As VBLibrary.Threed.Constants_AlignTo)
            MyBase.Alignment = CType(setval, VBRUN.AlignmentConstants)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Shadows Property BackStyle() As VBLibrary.Threed.Constants_BackStyle
        Get
            Return VBLibrary.Threed.Constants_BackStyle.ssOpaque
        End Get
        Set(ByVal Value As VBLibrary.Threed.Constants_BackStyle)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns OptionValue when the button is selected. When it is not selected, it
    ''' returns a new Exception instance instead of a string. The setter selects the button only
    ''' when the incoming value equals OptionValue ignoring case. For example, with OptionValue
    ''' "Yes", an incoming "yes" sets Value to True, while "No" sets it to False.
    ''' </summary>
    Private Property BoundValue() As Object Implements IVB6BoundControl.BoundValue
        Get
            If Value Then
                Return OptionValue
            Else
                Return New Exception
            End If
        End Get
        Set(ByVal setval As Object)
            Value = String.Compare(FixNullString(setval), OptionValue, True) = 0

        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Property CaptionStyle() As VBLibrary.Threed.Constants_CaptionStyle
        Get
            Return VBLibrary.Threed.Constants_CaptionStyle.ssStandard
        End Get
        Set(ByVal Value As VBLibrary.Threed.Constants_CaptionStyle)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Shadows Property DataBindings() As VB6DataBindings
        Get
            Return Nothing
        End Get
        Set(ByVal Value As VB6DataBindings)
        End Set
    End Property

    ''' <summary>
    ''' Only stores and returns the flag; nothing in this class sets it on its own.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shadows Property DataChanged As Boolean Implements IVB6BoundControl.DataChanged
        Get
            Return _DataChanged
        End Get
        Set(ByVal Value As Boolean)
            _DataChanged = Value
        End Set
    End Property
    ''' <summary>
    ''' The name is normalised through FixNullString0 before it is stored. VB6Utils.SetDataField(Me)
    ''' is then called, so the binding can read the new name back through this property.
    ''' </summary>
    <CategoryAttribute("Data")> <DefaultValueAttribute("")> Public Shadows Property DataField() As String Implements IVB6BoundControl.DataField
        Get
            Return _dataField
        End Get
        Set(ByVal Value As String)
            _dataField = VB6Support.FixNullString0(Value)
            VB6Utils.SetDataField(Me)
        End Set
    End Property

    ''' <summary>
    ''' The format object is created lazily on first read. Assigning Nothing therefore makes the
    ''' next read return a fresh default instance rather than Nothing.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shadows Property DataFormat As VBLibrary.VB6StdDataFormat Implements IVB6BoundControl.DataFormat
        Get
            If _dataFormat Is Nothing Then
                _dataFormat = New VBLibrary.VB6StdDataFormat
            End If
            Return _dataFormat
        End Get
        Set(ByVal Value As VBLibrary.VB6StdDataFormat)
            _dataFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores whatever SetDataFormatValues returns for the control and input, not the raw string
    ''' passed in.
    ''' </summary>
    <Browsable(False)> <DefaultValueAttribute("")> Public Shadows Property DataFormatValues() As String
        Get
            Return _dataFormatValues
        End Get
        Set(ByVal Value As String)
            _dataFormatValues = VB6Utils.SetDataFormatValues(Me, Value)
        End Set
    End Property


    ''' <summary>
    ''' After storing the member name, it resolves the real data source again using both the current
    ''' DataSource and DataMember. Because of this, setting the two properties in either order ends
    ''' with both taken into account.
    ''' </summary>
    <CategoryAttribute("Data")> <DefaultValueAttribute("")> Public Shadows Property DataMember() As String Implements IVB6BoundControl.DataMember
        Get
            Return _dataMember
        End Get
        Set(ByVal Value As String)
            _dataMember = VB6Support.FixNullString0(Value)
            VB6Utils.SetRealDataSource(Me, _realDataSource, DataSource, DataMember)
        End Set
    End Property

    ''' <summary>
    ''' Stores the source and then resolves the real data source with the same call as DataMember.
    ''' The designer edits this property through DataSourceEditor and DataSourceConverter.
    ''' </summary>
    <CategoryAttribute("Data")> <DefaultValueAttribute(GetType(Object), CStr(Nothing))> <Editor(GetType(VBLibrary.Support.DataSourceEditor), GetType(System.Drawing.Design.UITypeEditor))> <TypeConverterAttribute(GetType(VBLibrary.Support.DataSourceConverter))> Public Shadows Property DataSource() As Object Implements IVB6BoundControl.DataSource
        Get
            Return _dataSource
        End Get
        Set(ByVal Value As Object)
            _dataSource = Value
            VB6Utils.SetRealDataSource(Me, _realDataSource, DataSource, DataMember)
        End Set
    End Property

    ''' <summary>
    ''' Reports ssNoneFont3D and discards assignments.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property Font3D() As VBLibrary.Threed.Constants_Font3D
        Get
            Return CType(VBLibrary.Threed.Constants_Font3D.ssNoneFont3D, VBLibrary.Threed.Constants_Font3D)
        End Get
        Set(ByVal Value As VBLibrary.Threed.Constants_Font3D)
        End Set
    End Property


    ''' <summary>
    ''' Reports a fixed delay of 120 and discards assignments, like the other marquee properties
    ''' that follow.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property MarqueeDelay() As Short
        Get
            Return CType(120, Short)
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property MarqueeDirection() As VBLibrary.Threed.Constants_MarqueeDirection
        Get
            Return CType(VBLibrary.Threed.Constants_MarqueeDirection.ssMDRightToLeft, VBLibrary.Threed.Constants_MarqueeDirection)
        End Get
        Set(ByVal Value As VBLibrary.Threed.Constants_MarqueeDirection)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property MarqueeScrollAmount() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property MarqueeStyle() As VBLibrary.Threed.Constants_MarqueeStyle
        Get
            Return CType(VBLibrary.Threed.Constants_MarqueeStyle.ssNoneMarquee, VBLibrary.Threed.Constants_MarqueeStyle)
        End Get
        Set(ByVal Value As VBLibrary.Threed.Constants_MarqueeStyle)
        End Set
    End Property


    ''' <summary>
    ''' Returns the control itself. The brackets let the keyword Object serve as a property name.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public ReadOnly Property [Object]() As Object
        Get
            Return Me
        End Get
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Property OptionBtnGraphics() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
        End Set
    End Property

    ''' <summary>
    ''' Reads the shared MaskColor but discards assignments. To change the color, use
    ''' PictureMaskColor or PictureMaskColorSource.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Property OptionBtnMaskColor() As System.Drawing.Color
        Get
            Return MaskColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Public Property OptionBtnUseMask() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property


    ''' <summary>
    ''' The value BoundValue compares against and returns. The backing field starts as Nothing until
    ''' this setter runs, and the setter passes every assignment through FixNullString.
    ''' </summary>
    <DefaultValueAttribute("")> <CategoryAttribute("Data")> Public Overloads Property OptionValue() As String
        Get
            Return _optionValue
        End Get
        Set(ByVal Value As String)
            _optionValue = VBLibrary.Support.FixNullString(Value)
        End Set
    End Property


    ''' <summary>
    ''' Passes straight through to the base Picture. The VB6BinaryProperty attribute describes how
    ''' the image is stored as a byte array.
    ''' </summary>
    <CategoryAttribute("Appearance")> <Localizable(True)> <VB6BinaryProperty(VBLibrary.VB6BinaryFormat.ByteArray1, -1, -1)> <DefaultValueAttribute(GetType(System.Drawing.Image), CStr(Nothing))> Public Overloads Property Picture() As System.Drawing.Image
        Get
            Return MyBase.Picture
        End Get
        Set(ByVal Value As System.Drawing.Image)
            MyBase.Picture = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter reduces the nine ImageAlign positions to three. Any left column gives
    ''' ssPALeftOfCaption, any right column gives ssPARightOfCaption, and the centre column gives
    ''' ssPAJustify. The setter picks one fixed position for each: MiddleLeft, MiddleRight or
    ''' TopCenter. An unlisted value leaves ImageAlign unchanged. For example, if ImageAlign is
    ''' BottomLeft and the property is read and written back, it becomes MiddleLeft.
    ''' </summary>
    Property PictureAlignment() As VBLibrary.Threed.Constants_PictureAlignment
        Get
            Select Case ImageAlign
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    Return Threed.Constants_PictureAlignment.ssPALeftOfCaption
                Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                    Return Threed.Constants_PictureAlignment.ssPARightOfCaption
                Case Else
                    Return Threed.Constants_PictureAlignment.ssPAJustify
            End Select
        End Get
        Set(ByVal setval As VBLibrary.Threed.Constants_PictureAlignment)
            Select Case setval
                Case VBLibrary.Threed.Constants_PictureAlignment.ssPALeftOfCaption
                    ImageAlign = ContentAlignment.MiddleLeft
                Case VBLibrary.Threed.Constants_PictureAlignment.ssPARightOfCaption
                    ImageAlign = ContentAlignment.MiddleRight
                Case VBLibrary.Threed.Constants_PictureAlignment.ssPAJustify
                    ImageAlign = ContentAlignment.TopCenter
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Reports no animation frames and discards assignments, like the animation properties that
    ''' follow.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property PictureAnimationCount() As Short
        Get
            Return CType(0, Short)
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property PictureAnimationDelay() As Short
        Get
            Return CType(60, Short)
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property PictureAnimationEnabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property PictureFrame() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Obsolete()> Overloads Property PictureFrames() As Short
        Get
            Return 0
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property

    ''' <summary>
    ''' This property and PictureMaskColorSource both read and write the same MaskColor, so setting
    ''' one changes what the other returns.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureMaskColor() As System.Drawing.Color
        Get
            Return MaskColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MaskColor = Value
        End Set
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureMaskColorSource() As System.Drawing.Color
        Get
            Return MaskColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MaskColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps directly onto the base UseMaskColor flag.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overloads Property PictureUseMask() As Boolean
        Get
            Return UseMaskColor
        End Get
        Set(ByVal Value As Boolean)
            UseMaskColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes, through IVB6BoundControl only, the field that DataSource and DataMember pass to
    ''' SetRealDataSource.
    ''' </summary>
    Private Property RealDataSource() As VBLibrary.IVB6DataSource Implements IVB6BoundControl.RealDataSource
        Get
            Return _realDataSource
        End Get
        Set(ByVal Value As VBLibrary.IVB6DataSource)
            _realDataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds any object. The StringConverter lets the designer edit it as text.
    ''' </summary>
    <CategoryAttribute("Misc")> <TypeConverter(GetType(System.ComponentModel.StringConverter))> <DefaultValueAttribute(CStr(Nothing))> Property TagVariant() As Object
        Get
            Return _TagVariant
        End Get
        Set(ByVal Value As Object)
            _TagVariant = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports False and discards assignments.
    ''' </summary>
    <Obsolete()> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> <Browsable(False)> Property Windowless() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

#Region "win declarations"
    ''' <summary>
    ''' Backing state for the data-binding members above. The string fields start empty, while the
    ''' object and format fields start as Nothing.
    ''' </summary>
    Private _DataChanged As Boolean
    Private _dataField As String = ""
    Private _dataFormat As VBLibrary.VB6StdDataFormat
    Private _dataFormatValues As String = ""
    Private _dataMember As String = ""
    Private _dataSource As Object
    Private _TagVariant As Object
    Private _realDataSource As VBLibrary.IVB6DataSource
    Private _optionValue As String
#End Region
End Class
