' Wraps one graphical focus button as a toolbar entry and groups such entries in a collection that
' relays their events. Each SUButtonBarButton owns its SUFocusButton. A click on it runs Execute
' and raises ButtonExecute. Property setters raise PropertyChanged, mostly only when the value
' actually changes. SUButtonBarButtons hooks both events on every button it adds and re-raises
' them with the button as sender, so one subscription on the collection covers all buttons. A Tag
' containing the substring "negada" sets PermissionDenied, which forces the button disabled.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports VBLibrary

<VB6Object("suButtonBar.Button")>
Public Class SUButtonBarButton
    Implements INotifyPropertyChanged
    Implements ISUControl

    Private m_accessKey As String = ""
    Private m_enabled As Boolean = True
    Private m_permissionDenied As Boolean
    Private m_picture As Drawing.Image
    Private m_separatorAfter As Boolean
    Private m_tag As String = ""
    Private m_text As String = ""
    Private m_visible As Boolean = True

    ''' <summary>
    ''' Created with the button and never replaced, so the WithEvents handlers below stay attached
    ''' for the button's whole life.
    ''' </summary>
    Private WithEvents m_control As New SUFocusButton

    Public Event ButtonExecute(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#Region "Ctors"
    Public Sub New()
        MyBase.New
        Me.CausesValidation = True
        ' Graphical style with the image above the text. The AccessKey setter relies on this
        ' layout by putting the mnemonic on a second line.
        Me.m_control.Style = VBRUN.ButtonConstants.vbButtonGraphical
        Me.m_control.TextImageRelation = TextImageRelation.ImageAboveText
    End Sub
#End Region

#Region "Propiedades de diseño"
    <DefaultValue("")>
    Public Property AccessKey() As String
        Get
            Return Me.m_accessKey
        End Get
        Set(ByVal Value As String)
            Me.m_accessKey = Value
            ' Only this setter writes the inner control's caption. The leading line break puts the
            ' mnemonic on its own line under the image. For example, AccessKey "G" gives a caption
            ' of a line break followed by "&G".
            Me.m_control.Text = vbCrLf & "&" & Value
        End Set
    End Property

    <DefaultValue(True)>
    Public Property CausesValidation() As Boolean

    Friend ReadOnly Property Control() As SUFocusButton
        Get
            Return Me.m_control
        End Get
    End Property

    <DefaultValue(False)>
    Public Property [Default]() As Boolean

    Public Property Enabled() As Boolean Implements ISUControl.Enabled
        Get
            Return Me.m_enabled
        End Get
        Set(ByVal value As Boolean)
            ' A denied permission overrides any request to enable, so Enabled = True is turned
            ' into False while PermissionDenied is set.
            If m_permissionDenied Then value = False
            ' PropertyChanged is raised only on a real change; setting the same value again is
            ' silent.
            If Me.m_enabled <> value Then
                Me.m_enabled = value
                Me.m_control.Enabled = value
                Me.OnPropertyChanged("Enabled")
            End If
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IsExecuting() As Boolean

    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Name() As String Implements ISUControl.Name
        Get
            ' The interface name is taken from the caption text. The setter below ignores
            ' assignments, so Name always follows Text.
            Return Me.Text
        End Get
        Set(ByVal value As String)
            ' Propiedad requerida por la interfaz ISUControl. Sin efecto en este control.
        End Set
    End Property

    <DefaultValue(False)>
    Public Property PermissionDenied() As Boolean
        Get
            Return Me.m_permissionDenied
        End Get
        Set(ByVal Value As Boolean)
            ' Clearing the flag does not re-enable the button; Enabled must be set to True
            ' afterwards.
            Me.m_permissionDenied = Value
            If Value Then
                Me.Enabled = False
            End If
        End Set
    End Property

    <DefaultValue(CType(Nothing, Object))>
    Public Property Picture() As Drawing.Image
        Get
            Return Me.m_picture
        End Get
        Set(ByVal value As Drawing.Image)
            Me.m_picture = value
            ' Unlike the other setters, this raises PropertyChanged even when the same image is
            ' assigned again.
            Me.OnPropertyChanged("Picture")
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <VB6TranslateAttribute("Picture")>
    <Obsolete()>
    Public Property PictureEx() As System.Drawing.Image

    <DefaultValue(False)>
    Public Property SeparatorAfter() As Boolean
        Get
            Return Me.m_separatorAfter
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_separatorAfter <> Value Then
                Me.m_separatorAfter = Value
                Me.OnPropertyChanged("SeparatorAfter")
            End If
        End Set
    End Property

    <DefaultValue("")>
    Public Property Tag() As String Implements ISUControl.Tag
        Get
            Return Me.m_tag
        End Get
        Set(ByVal Value As String)
            Me.m_tag = Value
            ' The search is case-insensitive and recomputes the flag on every assignment. For
            ' example, Tag "acceso NEGADA" gives InStr > 0, so PermissionDenied becomes True and
            ' the button is disabled. A later Tag without the substring clears the flag but leaves
            ' the button disabled.
            Me.PermissionDenied = (InStr(1, Value, "negada", Microsoft.VisualBasic.CompareMethod.Text) > 0)
        End Set
    End Property

    Public Property Text() As String Implements ISUControl.Text
        Get
            Return Me.m_text
        End Get
        Set(ByVal Value As String)
            If Me.m_text <> Value Then
                Me.m_text = Value
                Me.OnPropertyChanged("Text")
            End If
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete()>
    Public Property UnMaskedPicture() As Drawing.Image

    <DefaultValue(True)>
    Public Property Visible() As Boolean Implements ISUControl.Visible
        Get
            Return Me.m_visible
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_visible <> Value Then
                Me.m_visible = Value
                Me.OnPropertyChanged("Visible")
            End If
        End Set
    End Property
#End Region

#Region "Miembros públicos de la clase"
    Public Sub Execute()
        ' Raised on every call, whatever the Enabled state; callers that invoke Execute directly
        ' must check Enabled themselves.
        RaiseEvent ButtonExecute(Me, New EventArgs())
    End Sub
    Public Overrides Function ToString() As String
        Return Me.Text
    End Function
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Implementación de control"
    Private Sub m_control_Click() Handles m_control.Click
        Me.Execute()
    End Sub

    ''' <summary>
    ''' Copies this button's CausesValidation to the control's parent as the mouse passes over it.
    ''' This way the parent's validation setting follows the button under the pointer before it is
    ''' clicked.
    ''' </summary>
    Private Sub m_control_MouseMove(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles m_control.MouseMove
        Dim parent As System.Windows.Forms.Control = TryCast(Me.m_control.Parent, System.Windows.Forms.Control)
        If Not parent Is Nothing Then parent.CausesValidation = Me.CausesValidation
    End Sub
#End Region

End Class


<VB6Object("suButtonBar.Buttons", DefaultMember:="Item")>
Public Class SUButtonBarButtons
    Inherits VBLibrary.OneIndexedList(Of SUButtonBarButton)
    Implements INotifyPropertyChanged
    Implements ISUCollection(Of ISUControl)

    Public Event ButtonAdded(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ButtonExecute(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Properties are assigned in a fixed order. Tag comes after Enabled and PermissionDenied, so a
    ''' tag containing "negada" still disables a button requested as enabled.
    ''' </summary>
    Public Overloads Function Add(ByVal name As String,
                                  Optional ByVal accessKey As String = "",
                                  Optional ByVal causesValidation As Boolean = True,
                                  Optional ByVal enabled As Boolean = True,
                                  Optional ByVal visible As Boolean = True,
                                  Optional ByVal picture As System.Drawing.Image = Nothing,
                                  Optional ByVal tag As String = "",
                                  Optional ByVal [default] As Boolean = False) As SUButtonBarButton
        Dim button As New SUButtonBarButton
        button.AccessKey = accessKey
        button.CausesValidation = causesValidation
        button.Default = [default]
        button.Enabled = enabled
        button.Text = name
        button.PermissionDenied = False
        button.SeparatorAfter = False
        button.Tag = tag
        button.Visible = visible
        button.Picture = picture
        Me.Add(button)
        Return button
    End Function
    ''' <summary>
    ''' Hooks the button's events before storing it. ButtonAdded fires before MyBase.Add, so its
    ''' handlers run while the button is not yet counted in the list.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As SUButtonBarButton)
        AddHandler item.ButtonExecute, AddressOf ButtonExecute_Handler
        AddHandler item.PropertyChanged, AddressOf PropertyChanged_Handler
        Me.OnButtonAdded(item)
        MyBase.Add(item)
    End Sub
    ''' <summary>
    ''' Shadows the base method so that every element passes through Add and gets its handlers and
    ''' ButtonAdded event.
    ''' </summary>
    Public Shadows Sub AddRange(ByVal collection As IEnumerable(Of SUButtonBarButton))
        For Each button In collection
            Me.Add(button)
        Next
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As SUButtonBarButton
        Get
            ' Any failure of the base indexer, such as an out-of-range index, yields Nothing
            ' instead of an exception.
            Try
                Return MyBase.Item(index)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Default Public Overloads ReadOnly Property Item(ByVal key As String) As SUButtonBarButton
        Get
            ' Matches the caption ignoring case and returns the first match, or Nothing when none
            ' matches.
            Return Me.Find(Function(b) String.Equals(b.Text, key, System.StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    Private Sub ButtonExecute_Handler(ByVal sender As Object, ByVal e As EventArgs)
        ' Passes the original sender through, so subscribers receive the button that was clicked,
        ' not this collection.
        RaiseEvent ButtonExecute(sender, e)
    End Sub
    Private Sub PropertyChanged_Handler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Protected Sub OnButtonAdded(ByVal button As SUButtonBarButton)
        ' The new button, not the collection, is passed as the sender.
        RaiseEvent ButtonAdded(button, New EventArgs)
    End Sub

#Region "ISUCollection"
    ''' <summary>
    ''' The explicit interface members delegate to the public indexers and so keep their
    ''' Nothing-on-miss behaviour.
    ''' </summary>
    Private ReadOnly Property ISUItem(index As Integer) As ISUControl Implements ISUCollection(Of ISUControl).Item
        Get
            Return Me.Item(index)
        End Get
    End Property
    Private ReadOnly Property ISUItem(key As String) As ISUControl Implements ISUCollection(Of ISUControl).Item
        Get
            Return Me.Item(key)
        End Get
    End Property
#End Region

End Class
