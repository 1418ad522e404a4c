' VB6 control arrays: elements by their VB6 Index (the "_NNN" ending of their names), Load/Unload of elements, and the
' form's <array>_<event>(Index, ...) procedures joined to the events of every element.
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>
''' A non-generic view of VB6ControlArray(Of T), so the registry, the joiner and the Controls
''' collection can work with arrays of any element type.
''' </summary>
Friend Interface IVB6ControlArray
    ReadOnly Property Name As String
    Sub AddArrayHandler(eventName As String, target As Object, method As MethodInfo)
    Function LoadElement(index As Short) As Object
    Sub UnloadElement(element As Object)
    Function ElementAt(index As Short) As Object
    Function Elements() As IEnumerable(Of Object)
    Sub Rebind(current As IDictionary(Of String, Object))
End Interface

<VB6Object("VB.ControlArray", DefaultMember:="Item")>
Public Class VB6ControlArray(Of T As Class)
    Implements IEnumerable(Of T), IVB6ControlArray

    ''' <summary>
    ''' Keyed by VB6 Index, so the keys stay ascending: Keys(0) is LBound, the last key is UBound,
    ''' and enumeration runs in index order. Gaps between indexes are allowed.
    ''' </summary>
    Private ReadOnly _items As New SortedList(Of Short, T)()
    ''' <summary>
    ''' Every form procedure joined so far, as event name, target and method. Add replays them on
    ''' each element that joins later.
    ''' </summary>
    Private ReadOnly _handlers As New List(Of Tuple(Of String, Object, MethodInfo))()
    ''' <summary>
    ''' Every delegate actually attached to an element, so Unload can detach that element's
    ''' handlers.
    ''' </summary>
    Private ReadOnly _joined As New List(Of Tuple(Of T, EventInfo, [Delegate]))()
    ''' <summary>
    ''' Taken from the first element name that ends in _number; it stays empty when no element's
    ''' name does, and Load builds the copies' names from it.
    ''' </summary>
    Private _name As String = ""

    ''' <summary>The elements; each one's Index is the number that ends its name (optX_002 is optX(2)).</summary>
    Public Sub New(ParamArray items As T())
        ' An element's position among the arguments, used as its index when its name has no
        ' number.
        Dim position As Short = 0
        For Each element In items
            Dim index As Short = position
            Dim name As String = ElementName(element)
            Dim underscore As Integer = name.LastIndexOf("_"c)
            Dim number As Short
            ' underscore > 0 skips names that begin with "_". "optX_002" gives 2 and the name
            ' "optX"; "Command1", or a suffix that is not a Short, keeps the position.
            If underscore > 0 AndAlso Short.TryParse(name.Substring(underscore + 1), number) Then
                index = number
                If _name.Length = 0 Then _name = name.Substring(0, underscore)
            End If
            ' Add overwrites an existing key, so a later element with the same index replaces an
            ' earlier one. The elements (a, b_005, c) get 0, 5 and 2.
            Add(index, element)
            position += 1S
        Next
    End Sub

    ''' <summary>
    ''' Only Control and ToolStripItem names are read here; any other element gives "", which has no
    ''' number, so it is placed by position.
    ''' </summary>
    Private Shared Function ElementName(item As Object) As String
        Dim c = TryCast(item, Control)
        If c IsNot Nothing Then Return If(c.Name, "")
        Dim ts = TryCast(item, ToolStripItem)
        If ts IsNot Nothing Then Return If(ts.Name, "")
        Return ""
    End Function

    ''' <summary>
    ''' The single way elements enter the array (constructor, Load, Rebind). It stores the element,
    ''' stamps its index, registers it, and then joins the stored handlers, so late elements get the
    ''' same procedures.
    ''' </summary>
    Private Sub Add(index As Short, item As T)
        _items(index) = item
        ' Join and UnloadElement read this index back through GetControlIndex.
        VB6Utils.SetControlIndex(item, index)
        VB6ControlArrayRegistry.Register(item, Me)
        For Each h In _handlers
            Join(item, h.Item1, h.Item2, h.Item3)
        Next
    End Sub

    Public ReadOnly Property Name As String Implements IVB6ControlArray.Name
        Get
            Return _name
        End Get
    End Property

    ''' <summary>The element whose Index is index (error 340 when there is none).</summary>
    Default Public ReadOnly Property Item(index As Integer) As T
        Get
            Dim found As T = Nothing
            ' CShort throws an overflow for an index outside the Short range, before any lookup.
            If Not _items.TryGetValue(CShort(index), found) Then Err.Raise(340, , "Control array element '" & index & "' doesn't exist")
            Return found
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    Public Function LBound() As Short
        ' An empty array gives LBound 0 and UBound -1, so a For from LBound To UBound runs no
        ' times.
        Return If(_items.Count = 0, 0S, _items.Keys(0))
    End Function

    Public Function UBound() As Short
        Return If(_items.Count = 0, -1S, _items.Keys(_items.Count - 1))
    End Function

    Public Function Exists(index As Integer) As Boolean
        Return _items.ContainsKey(CShort(index))
    End Function

    ''' <summary>VB6 Load of a new element: a copy of the first element, not yet visible, beside it.</summary>
    Public Function Load(index As Integer) As T
        ' An index that is already loaded raises 360; an empty array raises 340, because there is
        ' no element to copy.
        If _items.ContainsKey(CShort(index)) Then Err.Raise(360, , "Object already loaded")
        If _items.Count = 0 Then Err.Raise(340)
        ' The element with the lowest index is the model for the copy.
        Dim model As T = _items.Values(0)
        ' optX with index 7 gives "optX_007", the same form the constructor parses, so Join looks
        ' for optX_007_Click.
        Dim element As T = CType(VB6ControlArrayRegistry.CloneElement(model, _name & "_" & index.ToString("000")), T)
        ' Add joins the stored array handlers to the new copy as well.
        Add(CShort(index), element)
        Return element
    End Function

    ''' <summary>VB6 Unload of an element that Load created.</summary>
    Public Sub Unload(index As Integer)
        ' Item raises 340 when the index is not loaded.
        Dim element As T = Item(index)
        ' Taken as a list first, because _joined shrinks inside the loop.
        For Each j In _joined.Where(Function(x) x.Item1 Is element).ToList()
            j.Item2.RemoveEventHandler(element, j.Item3)
            _joined.Remove(j)
        Next
        _items.Remove(CShort(index))
        ' Removed from the registry, so ArrayOf no longer finds the element.
        VB6ControlArrayRegistry.Remove(element)
        Dim c = TryCast(element, Control)
        If c IsNot Nothing Then
            ' The control is taken off its parent before it is disposed.
            If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
            c.Dispose()
        End If
        Dim ts = TryCast(element, ToolStripItem)
        If ts IsNot Nothing Then ts.Dispose()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        ' A snapshot, so a Load or Unload inside a For Each does not break the enumeration.
        Return _items.Values.ToList().GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    ''' <summary>Joins a form's procedure (Index first) to the event eventName of every element, and of those loaded later.</summary>
    Friend Sub AddArrayHandler(eventName As String, target As Object, method As MethodInfo) Implements IVB6ControlArray.AddArrayHandler
        ' Stored first, so elements loaded later are joined too, through Add.
        _handlers.Add(Tuple.Create(eventName, target, method))
        For Each element In _items.Values
            Join(element, eventName, target, method)
        Next
    End Sub

    Private Sub Join(element As T, eventName As String, target As Object, method As MethodInfo)
        ' An element whose event the form handles with a procedure of its own (optX_002_Click) keeps that one alone.
        If VB6EventJoiner.FindProcedure(target.GetType(), Nothing, ElementName(element) & "_" & eventName) IsNot Nothing Then Return
        Dim ev As EventInfo = VB6EventJoiner.FindEvent(element.GetType(), eventName)
        If ev Is Nothing Then Return
        ' The element's index at join time is built into the handler as a constant: the element at
        ' 3 always passes 3.
        Dim handler As [Delegate] = VB6EventJoiner.MakeHandler(ev.EventHandlerType, target, method, VB6Utils.GetControlIndex(element))
        ' MakeHandler gives Nothing when the procedure's parameter count fits neither form, and
        ' that event is then left unjoined.
        If handler Is Nothing Then Return
        ev.AddEventHandler(element, handler)
        ' Recorded so Unload can detach it.
        _joined.Add(Tuple.Create(element, ev, handler))
    End Sub

    Private Function LoadElement(index As Short) As Object Implements IVB6ControlArray.LoadElement
        Return Load(index)
    End Function

    Private Sub UnloadElement(element As Object) Implements IVB6ControlArray.UnloadElement
        ' The index stamped on the element leads back to its key.
        Unload(VB6Utils.GetControlIndex(element))
    End Sub

    Private Function ElementAt(index As Short) As Object Implements IVB6ControlArray.ElementAt
        Dim found As T = Nothing
        ' Gives Nothing for a missing index instead of raising, so Controls(name, index) can
        ' choose to Load.
        _items.TryGetValue(index, found)
        Return found
    End Function

    Private Function Elements() As IEnumerable(Of Object) Implements IVB6ControlArray.Elements
        Return _items.Values.Cast(Of Object)()
    End Function

    ''' <summary>Each element whose name now belongs to another object of the form (a second build) is that object.</summary>
    Private Sub Rebind(current As IDictionary(Of String, Object)) Implements IVB6ControlArray.Rebind
        ' The keys are copied first, because Add writes into _items during the loop.
        For Each index In _items.Keys.ToList()
            Dim element As T = _items(index)
            Dim replacement As Object = Nothing
            ' An element is replaced only when its name now maps to a different object of type T;
            ' the new one keeps the same index.
            If current.TryGetValue(ElementName(element), replacement) AndAlso replacement IsNot element AndAlso TypeOf replacement Is T Then
                ' The old element leaves the registry; Add registers the new one and joins the
                ' stored handlers to it.
                VB6ControlArrayRegistry.Remove(element)
                Add(index, DirectCast(replacement, T))
            End If
        Next
    End Sub

End Class

''' <summary>Which control array an element belongs to.</summary>
Friend Module VB6ControlArrayRegistry

    ''' <summary>
    ''' Weak keys: the table does not keep elements alive after their form drops them.
    ''' </summary>
    Private ReadOnly s_arrays As New ConditionalWeakTable(Of Object, IVB6ControlArray)

    Friend Sub Register(element As Object, array As IVB6ControlArray)
        ' ConditionalWeakTable.Add throws on a key that is already present, so removing first lets
        ' an element be registered again, as Rebind does.
        s_arrays.Remove(element)
        s_arrays.Add(element, array)
    End Sub

    Friend Sub Remove(element As Object)
        s_arrays.Remove(element)
    End Sub

    Friend Function ArrayOf(element As Object) As IVB6ControlArray
        Dim array As IVB6ControlArray = Nothing
        If element IsNot Nothing Then s_arrays.TryGetValue(element, array)
        Return array
    End Function

    ''' <summary>VB6 Unload of a control: an element of a control array leaves it (and its form).</summary>
    Friend Sub Unload(element As Object)
        Dim array As IVB6ControlArray = ArrayOf(element)
        ' Only elements registered through an array can be unloaded; any other control raises 362.
        If array Is Nothing Then Err.Raise(362, , "Can't unload controls created at design time")
        array.UnloadElement(element)
    End Sub

    ''' <summary>
    ''' Properties copied from the model by name; any of these a type lacks is skipped.
    ''' </summary>
    Private ReadOnly s_copied As String() = {"Text", "Font", "ForeColor", "BackColor", "Size", "Location", "Enabled", "Tag", "Anchor", "Image", "Checked", "TextAlign", "BorderStyle", "Caption", "HelpContextID"}

    ''' <summary>A new element like model (same type, its look and place), hidden, beside it.</summary>
    Friend Function CloneElement(model As Object, name As String) As Object
        ' The element type needs a public parameterless constructor.
        Dim element As Object = Activator.CreateInstance(model.GetType())
        For Each propName In s_copied
            Dim p As PropertyInfo = Nothing
            Try
                p = model.GetType().GetProperty(propName, BindingFlags.Instance Or BindingFlags.Public)
            Catch ex As AmbiguousMatchException
                ' GetProperty throws AmbiguousMatchException when more than one public property
                ' has the name, as when one shadows a base's; the first one listed is used.
                p = model.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public).First(Function(x) x.Name = propName)
            End Try
            ' Only plain read-write properties without index parameters are copied.
            If p IsNot Nothing AndAlso p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 Then
                Try
                    ' Reflection wraps a throwing setter in TargetInvocationException; that
                    ' property keeps its default and the rest are still copied.
                    p.SetValue(element, p.GetValue(model, Nothing), Nothing)
                Catch ex As TargetInvocationException
                End Try
            End If
        Next
        Dim c = TryCast(element, Control), mc = TryCast(model, Control)
        If c IsNot Nothing Then
            c.Name = name
            c.Visible = False
            If mc.Parent IsNot Nothing Then
                mc.Parent.Controls.Add(c)
                ' Location is copied, so the copy sits on top of the model; BringToFront keeps it
                ' from being hidden behind the model once it is shown.
                c.BringToFront()
            End If
        End If
        Dim ts = TryCast(element, ToolStripItem), mts = TryCast(model, ToolStripItem)
        If ts IsNot Nothing Then
            ts.Name = name
            ts.Available = False
            Dim owner As ToolStripItemCollection = Nothing
            ' A menu item inside a menu lives in its parent item's DropDownItems; other items live
            ' in the owning strip's Items.
            If TypeOf mts.OwnerItem Is ToolStripDropDownItem Then
                owner = CType(mts.OwnerItem, ToolStripDropDownItem).DropDownItems
            ElseIf mts.Owner IsNot Nothing Then
                owner = mts.Owner.Items
            End If
            If owner IsNot Nothing Then
                Dim lastIndex As Integer = owner.IndexOf(mts)
                Dim array As IVB6ControlArray = ArrayOf(model)
                If array IsNot Nothing Then
                    ' The copy goes after the array's last item in the same collection, so loaded
                    ' items follow the existing ones in order; with elements at 2, 3 and 4 it is
                    ' inserted at 5.
                    For Each other In array.Elements()
                        lastIndex = Math.Max(lastIndex, owner.IndexOf(CType(other, ToolStripItem)))
                    Next
                End If
                owner.Insert(lastIndex + 1, ts)
            End If
        End If
        Return element
    End Function

End Module

''' <summary>Joins event procedures found by name to events, adapting their parameters where the shapes differ.</summary>
Friend Module VB6EventJoiner

    ''' <summary>A procedure of the class (or of its bases down to, not including, stopType) by name, in any case.</summary>
    Friend Function FindProcedure(type As Type, stopType As Type, name As String) As MethodInfo
        Dim t As Type = type
        ' The search stops before stopType, checks the most derived class first, and ignores case,
        ' as VB6 names do.
        Do While t IsNot Nothing AndAlso t IsNot stopType
            For Each m In t.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) Then Return m
            Next
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    ''' <summary>The event named name, the one declared nearest to the type (a VB6 event shadows the .NET one).</summary>
    Friend Function FindEvent(type As Type, name As String) As EventInfo
        Dim t As Type = type
        Do While t IsNot Nothing
            ' DeclaredOnly at each level means the nearest declaration wins over a same-named base
            ' event.
            Dim ev As EventInfo = t.GetEvent(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase)
            If ev IsNot Nothing Then Return ev
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Friend Sub Join(source As Object, ev As EventInfo, target As Object, method As MethodInfo, index As Short?)
        Dim handler As [Delegate] = MakeHandler(ev.EventHandlerType, target, method, index)
        If handler IsNot Nothing Then ev.AddEventHandler(source, handler)
    End Sub

    ''' <summary>
    ''' A handler of delegateType that calls method on target: with the index first when one is given, then the
    ''' event's arguments (ByRef ones written back), or none of them when the procedure takes none.
    ''' </summary>
    Friend Function MakeHandler(delegateType As Type, target As Object, method As MethodInfo, index As Short?) As [Delegate]
        If Not index.HasValue Then
            ' Without an index, exact binding is tried first; with throwOnBindFailure False,
            ' CreateDelegate returns Nothing when the signatures don't fit.
            Dim exact As [Delegate] = [Delegate].CreateDelegate(delegateType, target, method, False)
            If exact IsNot Nothing Then Return exact
        End If
        Dim invoke As MethodInfo = delegateType.GetMethod("Invoke")
        Dim eventParams As ParameterExpression() = invoke.GetParameters().Select(Function(p) Expression.Parameter(p.ParameterType, p.Name)).ToArray()
        Dim procParams As ParameterInfo() = method.GetParameters()
        Dim offset As Integer = If(index.HasValue, 1, 0)
        ' For Click(sender, e) with an index, a procedure taking 3 parameters gets the index and
        ' both arguments, 1 gets the index alone, and 2 gives Nothing.
        Dim passArgs As Boolean = procParams.Length - offset = eventParams.Length
        If Not passArgs AndAlso procParams.Length <> offset Then Return Nothing
        Dim variables As New List(Of ParameterExpression)()
        Dim body As New List(Of Expression)()
        Dim args As New List(Of Expression)()
        Dim afterCall As New List(Of Expression)()
        If index.HasValue Then
            Dim indexType As Type = procParams(0).ParameterType
            ' A ByRef Index is fed from a local variable, so the procedure's changes to it go
            ' nowhere.
            If indexType.IsByRef Then indexType = indexType.GetElementType()
            Dim indexVar As ParameterExpression = Expression.Variable(indexType, "index")
            variables.Add(indexVar)
            ' The Short constant is converted to the procedure's Short or Integer.
            body.Add(Expression.Assign(indexVar, Expression.Convert(Expression.Constant(index.Value), indexType)))
            args.Add(indexVar)
        End If
        If passArgs Then
            For i As Integer = 0 To eventParams.Length - 1
                Dim wanted As Type = procParams(i + offset).ParameterType
                Dim isByRef As Boolean = wanted.IsByRef
                If isByRef Then wanted = wanted.GetElementType()
                Dim given As ParameterExpression = eventParams(i)
                Dim givenType As Type = If(given.Type.IsByRef, given.Type.GetElementType(), given.Type)
                If wanted Is givenType Then
                    args.Add(given)
                Else
                    Dim temp As ParameterExpression = Expression.Variable(wanted, given.Name)
                    variables.Add(temp)
                    ' When no conversion exists between the two types, building the expression
                    ' throws here.
                    body.Add(Expression.Assign(temp, Expression.Convert(given, wanted)))
                    args.Add(temp)
                    ' The converted value is written back only when both the procedure and the
                    ' event take the parameter ByRef.
                    If isByRef AndAlso given.IsByRef Then afterCall.Add(Expression.Assign(given, Expression.Convert(temp, givenType)))
                End If
            Next
        End If
        body.Add(Expression.Call(If(method.IsStatic, Nothing, Expression.Constant(target)), method, args))
        body.AddRange(afterCall)
        ' Ending with Empty makes the block void, so any return value of the call is dropped.
        body.Add(Expression.Empty())
        Return Expression.Lambda(delegateType, Expression.Block(variables, body), eventParams).Compile()
    End Function

    ''' <summary>Joins the form's &lt;array&gt;_&lt;event&gt;(Index, ...) procedures to its control arrays.</summary>
    Friend Sub JoinControlArrays(form As Object, stopType As Type)
        Dim t As Type = form.GetType()
        Dim arrays As New List(Of Tuple(Of String, IVB6ControlArray))()
        Do While t IsNot Nothing AndAlso t IsNot stopType
            For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                ' Comparing against the open generic type matches arrays of any element type.
                If f.FieldType.IsGenericType AndAlso f.FieldType.GetGenericTypeDefinition() Is GetType(VB6ControlArray(Of )) Then
                    Dim array = TryCast(f.GetValue(form), IVB6ControlArray)
                    ' A WithEvents array is held in a field named with a leading "_" (_optX for optX).
                    If array IsNot Nothing Then arrays.Add(Tuple.Create(If(f.Name.StartsWith("_"), f.Name.Substring(1), f.Name), array))
                End If
            Next
            t = t.BaseType
        Loop
        If arrays.Count = 0 Then Return
        Dim methods As New List(Of MethodInfo)()
        t = form.GetType()
        Do While t IsNot Nothing AndAlso t IsNot stopType
            ' Methods of every level up to stopType, where the array procedures are searched for.
            methods.AddRange(t.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly))
            t = t.BaseType
        Loop
        For Each a In arrays
            Dim prefix As String = a.Item1 & "_"
            For Each m In methods
                ' The prefix check ignores case: the array optX matches optX_Click and OPTX_click.
                If Not m.Name.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim ps = m.GetParameters()
                If ps.Length = 0 Then Continue For
                Dim first As Type = ps(0).ParameterType
                If first.IsByRef Then first = first.GetElementType()
                ' The first parameter must be the Short or Integer Index, or the method is not an
                ' array procedure.
                If first IsNot GetType(Short) AndAlso first IsNot GetType(Integer) Then Continue For
                Dim eventName As String = m.Name.Substring(prefix.Length)
                ' A name with another underscore, such as optX_002_Click, belongs to one element,
                ' and Join leaves that element to it.
                If eventName.Length = 0 OrElse eventName.Contains("_") Then Continue For
                a.Item2.AddArrayHandler(eventName, form, m)
            Next
        Next
    End Sub

End Module
