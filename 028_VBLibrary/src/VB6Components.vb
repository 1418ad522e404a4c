' VB6 components without a window of their own: the Timer and the ImageList.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events

''' <summary>VB6 Timer: raises Timer every Interval milliseconds while Enabled (Interval 0 stops it).</summary>
<VB6Object("VB.Timer"), DefaultEvent("Timer")>
Public Class VB6Timer
    Inherits VB6Component

    ''' <summary>
    ''' The Windows Forms timer that does the ticking; its Enabled is set only by Apply, from
    ''' _enabled and _interval together.
    ''' </summary>
    Private WithEvents _timer As New Timer()
    ''' <summary>
    ''' The VB6 Enabled as the caller set it, kept apart from _timer.Enabled because the timer can
    ''' stay stopped while this is True, with Interval 0 or in design mode.
    ''' </summary>
    Private _enabled As Boolean = True

    ''' <summary>
    ''' Raised by name through VB6EventDispatcher from OnTick, not directly from this class.
    ''' </summary>
    Public Event Timer As VB6EventHandler

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(container As IContainer)
        Me.New()
        ' When a container is given, the component is also added to it, so it is disposed along
        ' with that container.
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    <DefaultValue(True)>
    Public Property Enabled As Boolean
        Get
            Return _enabled
        End Get
        Set(value As Boolean)
            _enabled = value
            ' Apply works out the running state again, so Enabled True with Interval 0 leaves the
            ' timer stopped.
            Apply()
        End Set
    End Property

    <DefaultValue(0)>
    Public Property Interval As Integer
        Get
            ' Because Apply never starts the timer unless _interval is positive, this returns
            ' _interval when it is above 0 and 0 otherwise; Interval = -5 reads back as 0.
            Return If(_timer.Enabled OrElse _interval > 0, _interval, 0)
        End Get
        Set(value As Integer)
            _interval = value
            ' Setting 0 stops the timer but leaves the old value in _timer.Interval; the next
            ' positive value replaces it.
            Apply()
        End Set
    End Property
    Private _interval As Integer

    Private Sub Apply()
        ' Only positive values reach _timer.Interval, because the Windows Forms Timer rejects an
        ' interval below 1; 0 or less only stops the ticking.
        If _interval > 0 Then _timer.Interval = _interval
        ' The timer runs only when it is enabled, has a positive interval and is not in design
        ' mode, so it never fires in the designer. Enabled True with Interval 250 ticks every 250
        ' ms at run time.
        _timer.Enabled = _enabled AndAlso _interval > 0 AndAlso Not VB6Utils.IsDesignMode
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs) Handles _timer.Tick
        VB6EventDispatcher.Raise(Me, "Timer")
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The inner timer is disposed only on explicit disposal, and before the base class runs
        ' its own disposal.
        If disposing Then _timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class

''' <summary>VB6 ImageList: the pictures of a .NET ImageList as VB6's 1-based ListImages, by number or key.</summary>
<VB6Object("MSComctlLib.ImageList")>
Public Class VB6ImageList
    Inherits VB6Component
    Implements ISupportInitialize

    ''' <summary>
    ''' Created on the first read of ImageList, so every property below works on one shared instance
    ''' unless a caller assigns another.
    ''' </summary>
    Private _imageList As ImageList

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(container As IContainer)
        Me.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    <Browsable(False)>
    Public Property ImageList As ImageList
        Get
            If _imageList Is Nothing Then _imageList = New ImageList()
            Return _imageList
        End Get
        Set(value As ImageList)
            _imageList = value
        End Set
    End Property

    Public Property MaskColor As Color = Color.Silver
    Public Property BackColor As Color = SystemColors.Window
    Public Property UseMaskColor As Boolean

    Public ReadOnly Property ListImages As VB6ListImages
        Get
            ' A new wrapper on each read over the same ImageList; it holds no state, and picture
            ' tags live in VB6ListImage's shared table.
            Return New VB6ListImages(ImageList)
        End Get
    End Property

    Public Property ImageHeight As Integer
        Get
            Return ImageList.ImageSize.Height
        End Get
        Set(value As Integer)
            ' ImageSize is a Size value, so it is replaced whole, keeping the current width.
            ImageList.ImageSize = New Size(ImageList.ImageSize.Width, value)
        End Set
    End Property

    Public Property ImageWidth As Integer
        Get
            Return ImageList.ImageSize.Width
        End Get
        Set(value As Integer)
            ' Same as ImageHeight, keeping the current height.
            ImageList.ImageSize = New Size(value, ImageList.ImageSize.Height)
        End Set
    End Property

    ''' <summary>
    ''' Nothing is deferred between BeginInit and EndInit; both calls do nothing.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>Raises error 35600 when image (1-based number or key) is not a picture of the list.</summary>
    Public Shared Sub CheckImageIndex(imageList As ImageList, image As Object, raiseError As Boolean)
        ' With raiseError False or no image given, nothing is checked.
        If Not raiseError OrElse image Is Nothing Then Return
        If TypeOf image Is String Then
            If imageList Is Nothing OrElse Not imageList.Images.ContainsKey(CStr(image)) Then Err.Raise(35601, , "Element not found")
        ElseIf IsNumeric(image) Then
            Dim n As Integer = CInt(image)
            ' Number 0 passes as no picture; with 3 pictures, 4 or -1 raises and 1 to 3 pass. CInt
            ' rounds a fractional number first.
            If n <> 0 AndAlso (imageList Is Nothing OrElse n < 1 OrElse n > imageList.Images.Count) Then Err.Raise(35600, , "Index out of bounds")
        End If
    End Sub

End Class

''' <summary>
''' A 1-based view of an ImageList's pictures; each item is made when it is asked for.
''' </summary>
<VB6Object("MSComctlLib.ListImages", DefaultMember:="Item")>
Public Class VB6ListImages
    Implements IEnumerable

    ''' <summary>
    ''' The same ImageList as the owning VB6ImageList, so Add and Remove change it directly.
    ''' </summary>
    Private ReadOnly _imageList As ImageList

    Friend Sub New(imageList As ImageList)
        _imageList = imageList
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _imageList.Images.Count
        End Get
    End Property

    ''' <summary>A picture by its 1-based number or its key.</summary>
    Default Public ReadOnly Property Item(index As Object) As VB6ListImage
        Get
            Dim i As Integer
            If TypeOf index Is String Then
                ' IndexOfKey gives -1 for an unknown key, which raises 35601.
                i = _imageList.Images.IndexOfKey(CStr(index))
                If i < 0 Then Err.Raise(35601, , "Element not found")
            Else
                ' Numbers become 0-based: 1 gives 0, and with 3 pictures 4 gives 3, which raises
                ' 35600.
                i = CInt(index) - 1
                If i < 0 OrElse i >= _imageList.Images.Count Then Err.Raise(35600, , "Index out of bounds")
            End If
            ' The wrapper is tied to the position, not to the picture, so after a Remove it may
            ' refer to a different picture.
            Return New VB6ListImage(_imageList, i)
        End Get
    End Property

    Public Function Add(Optional index As Object = Nothing, Optional key As String = Nothing, Optional picture As Image = Nothing) As VB6ListImage
        ' A missing key is stored as an empty string; the picture is added at the end of the list.
        _imageList.Images.Add(If(key, ""), picture)
        ' After the append, Count - 1 is the new picture's 0-based position; its Index reads back
        ' as Count.
        Return New VB6ListImage(_imageList, _imageList.Images.Count - 1)
    End Function

    ''' <summary>Takes a picture (1-based number or key) out of the list; the later ones move up.</summary>
    Public Sub Remove(index As Object)
        ' Going through Item checks the number or key and raises 35600 or 35601 before anything is
        ' removed; the 1-based Index is then turned back to 0-based.
        Dim i As Integer = Item(index).Index - 1
        _imageList.Images.RemoveAt(i)
        ' Tags are kept by position, so they have to shift down with the pictures.
        VB6ListImage.RemoveTag(_imageList, i)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' The count is read once, when enumeration starts, and each step makes a fresh wrapper.
        Return Enumerable.Range(0, _imageList.Images.Count).Select(Function(i) New VB6ListImage(_imageList, i)).GetEnumerator()
    End Function

End Class

<VB6Object("MSComctlLib.ListImage", DefaultMember:="Index")>
Public Class VB6ListImage

    Private ReadOnly _imageList As ImageList
    ''' <summary>
    ''' The 0-based position in the ImageList; Index adds 1.
    ''' </summary>
    Private ReadOnly _index As Integer

    Friend Sub New(imageList As ImageList, index As Integer)
        _imageList = imageList
        _index = index
    End Sub

    ''' <summary>1-based.</summary>
    Public ReadOnly Property Index As Integer
        Get
            Return _index + 1
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            Return _imageList.Images.Keys(_index)
        End Get
    End Property

    Public ReadOnly Property Picture As Image
        Get
            Return _imageList.Images(_index)
        End Get
    End Property

    ''' <summary>The tags of the pictures, by list and 0-based position (a ListImage is made anew on each reading).</summary>
    Private Shared ReadOnly s_tags As New Runtime.CompilerServices.ConditionalWeakTable(Of ImageList, Dictionary(Of Integer, Object))()

    Public Property Tag As Object
        Get
            Dim tags As Dictionary(Of Integer, Object) = Nothing
            Dim value As Object = Nothing
            ' A picture that was never tagged reads as an empty string, not Nothing.
            If s_tags.TryGetValue(_imageList, tags) AndAlso tags.TryGetValue(_index, value) Then Return value
            Return ""
        End Get
        Set(value As Object)
            ' The first Tag written for a list creates its dictionary.
            s_tags.GetOrCreateValue(_imageList)(_index) = value
        End Set
    End Property

    Friend Shared Sub RemoveTag(imageList As ImageList, index As Integer)
        Dim tags As Dictionary(Of Integer, Object) = Nothing
        If Not s_tags.TryGetValue(imageList, tags) Then Return
        ' The shifted entries are copied out first, because a Dictionary can't be changed while it
        ' is being enumerated.
        Dim moved = tags.Where(Function(t) t.Key > index).ToList()
        tags.Remove(index)
        For Each t In moved
            tags.Remove(t.Key)
            ' Each tag above the removed position moves down one key, so it stays with its
            ' picture.
            tags(t.Key - 1) = t.Value
        Next
    End Sub

    ''' <summary>The picture, as an image to put on a control.</summary>
    Public Function ExtractIcon() As Image
        ' A new Bitmap is a separate image, so the caller can dispose it without touching the
        ' list's picture.
        Return New Bitmap(_imageList.Images(_index))
    End Function

End Class
