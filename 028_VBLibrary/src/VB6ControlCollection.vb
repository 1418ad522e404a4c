' VB6's Controls collection of a form: every control on it (inside containers too), its menu items and components,
' by position, by name, or an element of a control array by name and index.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms

<VB6Object("VB.Controls", DefaultMember:="Item")>
Public Class VB6ControlCollection
    Implements IEnumerable

    Private ReadOnly _owner As Control

    Friend Sub New(owner As Control)
        _owner = owner
    End Sub

    Private Function AllControls() As List(Of Object)
        Dim result As New List(Of Object)()
        AddControls(_owner, result)
        Dim container = TryCast(_owner, IVB6ComponentContainer)
        If container IsNot Nothing AndAlso container.ComponentsNET IsNot Nothing Then
            For Each c As IComponent In container.ComponentsNET.Components
                If Not result.Contains(c) Then result.Add(c)
            Next
        End If
        ' The components given this form as their ParentForm (timers, image lists) are among its controls too.
        If container IsNot Nothing Then
            For Each c In container.Components6
                If Not result.Contains(c) Then result.Add(c)
            Next
        End If
        Return result
    End Function

    Private Shared Sub AddControls(parent As Control, result As List(Of Object))
        For Each c As Control In parent.Controls
            result.Add(c)
            Dim strip = TryCast(c, ToolStrip)
            If strip IsNot Nothing Then AddItems(strip.Items, result)
            If c.HasChildren AndAlso (Not TypeOf c Is UserControl OrElse TypeOf c Is VB6PictureBox) Then AddControls(c, result)
        Next
    End Sub

    Private Shared Sub AddItems(items As ToolStripItemCollection, result As List(Of Object))
        For Each item As ToolStripItem In items
            result.Add(item)
            Dim dropDown = TryCast(item, ToolStripDropDownItem)
            If dropDown IsNot Nothing Then AddItems(dropDown.DropDownItems, result)
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return AllControls().Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Object
        Get
            Return AllControls()(index)
        End Get
    End Property

    ''' <summary>The control named name, or the control array of that name.</summary>
    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Dim array As Object = FindArray(name)
            If array IsNot Nothing Then Return array
            For Each c In AllControls()
                If String.Equals(NameOf6(c), name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Err.Raise(730, , "Control '" & name & "' not found")
            Return Nothing
        End Get
    End Property

    ''' <summary>The element index of the control array name; VB6 Load makes a new element when it has none yet.</summary>
    Default Public ReadOnly Property Item(name As String, index As Integer) As Object
        Get
            Dim array = TryCast(FindArray(name), IVB6ControlArray)
            If array Is Nothing Then
                Err.Raise(730, , "Control '" & name & "' not found")
            End If
            Dim element As Object = array.ElementAt(CShort(index))
            If element Is Nothing Then element = array.LoadElement(CShort(index))
            Return element
        End Get
    End Property

    Private Function FindArray(name As String) As Object
        Dim t As Type = _owner.GetType()
        Do While t IsNot Nothing AndAlso t IsNot GetType(Form)
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase)
            If f IsNot Nothing AndAlso TypeOf f.GetValue(_owner) Is IVB6ControlArray Then Return f.GetValue(_owner)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Shared Function NameOf6(c As Object) As String
        If TypeOf c Is Control Then Return CType(c, Control).Name
        If TypeOf c Is ToolStripItem Then Return CType(c, ToolStripItem).Name
        Dim hasName = TryCast(c, IVB6HasParentForm)
        If hasName IsNot Nothing Then Return hasName.Name6
        Return ""
    End Function

    ''' <summary>Puts a control on the form.</summary>
    Public Sub Add(control As Control)
        _owner.Controls.Add(control)
    End Sub

    ''' <summary>
    ''' VB6 Add(ProgID, Name, Container): makes a control (or a Timer or other component) of the class that answers to
    ''' the ProgID, gives it its name and puts it on the form, or in container.
    ''' </summary>
    Public Function Add(progId As String, name As String, Optional container As Object = Nothing) As Object
        Dim item As Object = VB6Methods.CreateObject6(progId)
        Dim ctrl = TryCast(item, Control)
        If ctrl IsNot Nothing Then
            ctrl.Name = name
            CType(If(container, _owner), Control).Controls.Add(ctrl)
        Else
            Dim component = TryCast(item, IVB6HasParentForm)
            If component IsNot Nothing Then
                component.Name6 = name
                component.ParentForm = TryCast(_owner, IVB6ComponentContainer)
            End If
        End If
        Return item
    End Function

    ''' <summary>Takes a control (by position, name or itself) off the form.</summary>
    Public Sub Remove(indexOrName As Object)
        Dim c As Object = If(TypeOf indexOrName Is Control, indexOrName, If(TypeOf indexOrName Is String, Item(CStr(indexOrName)), Item(CInt(indexOrName))))
        Dim ctrl = TryCast(c, Control)
        If ctrl IsNot Nothing AndAlso ctrl.Parent IsNot Nothing Then ctrl.Parent.Controls.Remove(ctrl)
    End Sub

    Public Function Contains(value As Object) As Boolean
        Return AllControls().Contains(value)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return AllControls().GetEnumerator()
    End Function

End Class
