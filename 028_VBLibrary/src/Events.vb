' VB6-style events: the delegates that the forms' handlers match (ByRef arguments as VB6 passed them) and the
' dispatchers that raise an event by name, so that a handler of a control array element gets the element's Index.
Imports System.Windows.Forms

Namespace Events

    ''' <summary>
    ''' Each delegate's parameter list is the one a form's handler must have; the ByRef parameters
    ''' let a handler change a value that the raiser then reads back, as VB6 event arguments did.
    ''' </summary>
    Public Delegate Sub VB6EventHandler()
    Public Delegate Sub VB6MouseEventHandler(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
    Public Delegate Sub VB6KeyEventHandler(ByRef KeyCode As Short, ByRef Shift As Short)
    Public Delegate Sub VB6KeyPressEventHandler(ByRef KeyAscii As Short)
    ''' <summary>
    ''' ByVal delegates: a handler's changes to value stay inside the handler.
    ''' </summary>
    Public Delegate Sub VB6StringEventHandler(value As String)
    Public Delegate Sub VB6IntegerEventHandler(value As Integer)
    Public Delegate Sub VB6ShortEventHandler(value As Short)
    Public Delegate Sub VB6ByrefShortEventHandler(ByRef value As Short)
    Public Delegate Sub VB6ByrefStringEventHandler(ByRef value As String)
    ''' <summary>
    ''' A handler that sets Cancel to True hands True back through the ByRef parameter to the code
    ''' that raised the event.
    ''' </summary>
    Public Delegate Sub VB6CancelEventHandler(ByRef Cancel As Boolean)
    ''' <summary>
    ''' Cancel here is a ByRef Short, unlike the Boolean Cancel of VB6CancelEventHandler, so a
    ''' handler written for one of the two does not match the other.
    ''' </summary>
    Public Delegate Sub VB6QueryUnloadEventHandler(ByRef Cancel As Short, ByRef UnloadMode As Short)
    ''' <summary>
    ''' Source is ByRef like X and Y, so a handler may replace the control as well as the
    ''' coordinates.
    ''' </summary>
    Public Delegate Sub VB6DragDropEventHandler(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
    Public Delegate Sub VB6DragOverEventHandler(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)

    ''' <summary>
    ''' Links a dispatcher's EventHandler sink to the handler it serves and to the control whose Index is passed.
    ''' </summary>
    Public Class VB6EventInterceptor
        ''' <summary>
        ''' Supplies Dispatch, which puts the index in front of the arguments when the handler is an
        ''' array handler.
        ''' </summary>
        Private ReadOnly _dispatcher As VB6EventDispatcherBase
        ''' <summary>
        ''' Either a lone-control delegate or an ArrayEventHandler that takes the index first;
        ''' Dispatch picks the call by the index, not by the delegate's type.
        ''' </summary>
        Private ReadOnly _handler As [Delegate]
        ''' <summary>
        ''' The index is read from this control at each dispatch rather than stored.
        ''' </summary>
        Private ReadOnly _control As Object

        ''' <summary>
        ''' The dispatcher's Interceptor property must point at this object, because the
        ''' dispatcher's EventHandler reaches the handler only through that property.
        ''' </summary>
        Public Sub New(dispatcher As VB6EventDispatcherBase, handler As [Delegate], control As Object)
            _dispatcher = dispatcher
            _handler = handler
            _control = control
        End Sub

        ''' <summary>Calls the handler through the dispatcher, with the control's Index (-1 for a lone control).</summary>
        Public Sub DispatchEvent(ParamArray args() As Object)
            ' args goes on as the same array, so the values the handler writes into it are what
            ' the packing EventHandler reads back.
            _dispatcher.Dispatch(_handler, VB6Utils.GetControlIndex(_control), args)
        End Sub
    End Class

    ''' <summary>
    ''' Calls one handler with the event's arguments packed in args; ByRef arguments are written back into args.
    ''' A negative index calls a lone control's handler, otherwise an array handler that takes the index first.
    ''' </summary>
    Public Class VB6EventDispatcherBase
        ''' <summary>
        ''' Must be set before the control's event is hooked to EventHandler, since every
        ''' EventHandler calls through it; left as Nothing, the first event throws
        ''' NullReferenceException.
        ''' </summary>
        Public Property Interceptor As VB6EventInterceptor

        Public Overridable Sub Dispatch(handler As [Delegate], index As Short, ParamArray args() As Object)
            If index < 0 Then
                VB6Utils.InvokeHandler(handler, args)
            Else
                ' all has args.Length + 1 slots, its upper bound being args.Length. For the four
                ' mouse arguments it holds five, with the Short index in slot 0 to match the ByRef
                ' index As Short that every ArrayEventHandler starts with.
                Dim all(args.Length) As Object
                all(0) = index
                Array.Copy(args, 0, all, 1, args.Length)
                VB6Utils.InvokeHandler(handler, all)
                ' Copies slots 1 to n back so that the handler's ByRef changes reach the caller's
                ' args; whatever the handler writes to the index in slot 0 is dropped.
                Array.Copy(all, 1, args, 0, args.Length)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Dispatcher for events with no arguments; whether a lone or an array handler is called is
    ''' left to its Interceptor.
    ''' </summary>
    Public Class VB6EventDispatcher
        Inherits VB6EventDispatcherBase

        ''' <summary>
        ''' The handler shape for an element of a control array: only the index, ByRef, as Dispatch
        ''' passes it in slot 0.
        ''' </summary>
        Public Delegate Sub ArrayEventHandler(ByRef index As Short)

        ''' <summary>
        ''' The sink to hook to the control's event; the empty ParamArray reaches DispatchEvent as a
        ''' zero-length array, not Nothing.
        ''' </summary>
        Public Sub EventHandler()
            Interceptor.DispatchEvent()
        End Sub

        ''' <summary>
        ''' Raises eventName on sender from code through VB6Utils.DispatchEvent, passing an empty
        ''' argument array rather than Nothing.
        ''' </summary>
        Public Shared Sub Raise(sender As IVB6Component, eventName As String)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {})
        End Sub
    End Class

    Public Class VB6MouseEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)

        Public Sub EventHandler(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
            ' Boxes copies of the four values. The handler can change only these boxes, so they
            ' are read back after the dispatch.
            Dim args As Object() = {Button, Shift, X, Y}
            Interceptor.DispatchEvent(args)
            ' Unboxes the values, which the handler may have changed, into the ByRef parameters,
            ' so the changes reach whoever raised the control's event.
            Button = CShort(args(0)) : Shift = CShort(args(1)) : X = CSng(args(2)) : Y = CSng(args(3))
        End Sub

        ''' <summary>
        ''' The same packing and read-back as EventHandler, for raising the event by name from code;
        ''' the caller's variables receive the handler's changes.
        ''' </summary>
        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
            Dim args As Object() = {Button, Shift, X, Y}
            VB6Utils.DispatchEvent(sender, eventName, args)
            Button = CShort(args(0)) : Shift = CShort(args(1)) : X = CSng(args(2)) : Y = CSng(args(3))
        End Sub
    End Class

    Public Class VB6KeyEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef KeyCode As Short, ByRef Shift As Short)

        Public Sub EventHandler(ByRef KeyCode As Short, ByRef Shift As Short)
            ' The same round trip as the mouse dispatcher: if a handler sets KeyCode to 0, KeyCode
            ' here is 0 after the read-back.
            Dim args As Object() = {KeyCode, Shift}
            Interceptor.DispatchEvent(args)
            KeyCode = CShort(args(0)) : Shift = CShort(args(1))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef KeyCode As Short, ByRef Shift As Short)
            Dim args As Object() = {KeyCode, Shift}
            VB6Utils.DispatchEvent(sender, eventName, args)
            KeyCode = CShort(args(0)) : Shift = CShort(args(1))
        End Sub
    End Class

    Public Class VB6KeyPressEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef KeyAscii As Short)

        Public Sub EventHandler(ByRef KeyAscii As Short)
            ' A handler that sets KeyAscii to 0 leaves 0 in KeyAscii after the read-back below.
            Dim args As Object() = {KeyAscii}
            Interceptor.DispatchEvent(args)
            KeyAscii = CShort(args(0))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef KeyAscii As Short)
            Dim args As Object() = {KeyAscii}
            VB6Utils.DispatchEvent(sender, eventName, args)
            KeyAscii = CShort(args(0))
        End Sub
    End Class

    Public Class VB6IntegerEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, value As Integer)

        ''' <summary>
        ''' value is ByVal, so the ParamArray builds a new one-element array and nothing is read
        ''' back.
        ''' </summary>
        Public Sub EventHandler(value As Integer)
            Interceptor.DispatchEvent(value)
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, value As Integer)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {value})
        End Sub
    End Class

    Public Class VB6ShortEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, value As Short)

        Public Sub EventHandler(value As Short)
            Interceptor.DispatchEvent(value)
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, value As Short)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {value})
        End Sub
    End Class

    Public Class VB6StringEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, value As String)

        Public Sub EventHandler(value As String)
            Interceptor.DispatchEvent(value)
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, value As String)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {value})
        End Sub
    End Class

    Public Class VB6ByrefShortEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef value As Short)

        ''' <summary>
        ''' A round trip for a ByRef Short: packed into one slot, dispatched, then unboxed with
        ''' CShort.
        ''' </summary>
        Public Sub EventHandler(ByRef value As Short)
            Dim args As Object() = {value}
            Interceptor.DispatchEvent(args)
            value = CShort(args(0))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef value As Short)
            Dim args As Object() = {value}
            VB6Utils.DispatchEvent(sender, eventName, args)
            value = CShort(args(0))
        End Sub
    End Class

    Public Class VB6ByrefStringEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef value As String)

        Public Sub EventHandler(ByRef value As String)
            Dim args As Object() = {value}
            Interceptor.DispatchEvent(args)
            value = CStr(args(0))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef value As String)
            Dim args As Object() = {value}
            VB6Utils.DispatchEvent(sender, eventName, args)
            value = CStr(args(0))
        End Sub
    End Class

    Public Class VB6CancelEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Cancel As Boolean)

        ''' <summary>
        ''' Cancel returns through CBool, so the raiser reads True if any handler set it.
        ''' </summary>
        Public Sub EventHandler(ByRef Cancel As Boolean)
            Dim args As Object() = {Cancel}
            Interceptor.DispatchEvent(args)
            Cancel = CBool(args(0))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef Cancel As Boolean)
            Dim args As Object() = {Cancel}
            VB6Utils.DispatchEvent(sender, eventName, args)
            Cancel = CBool(args(0))
        End Sub
    End Class

    Public Class VB6DragDropEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)

        ''' <summary>
        ''' Source makes the round trip with X and Y; CType gives back a Control, or Nothing if the
        ''' handler cleared it.
        ''' </summary>
        Public Sub EventHandler(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
            Dim args As Object() = {Source, X, Y}
            Interceptor.DispatchEvent(args)
            Source = CType(args(0), Control) : X = CSng(args(1)) : Y = CSng(args(2))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
            Dim args As Object() = {Source, X, Y}
            VB6Utils.DispatchEvent(sender, eventName, args)
            Source = CType(args(0), Control) : X = CSng(args(1)) : Y = CSng(args(2))
        End Sub
    End Class

    Public Class VB6DragOverEventDispatcher
        Inherits VB6EventDispatcherBase

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)

        ''' <summary>
        ''' State travels in the fourth slot, after Source, X and Y.
        ''' </summary>
        Public Sub EventHandler(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)
            Dim args As Object() = {Source, X, Y, State}
            Interceptor.DispatchEvent(args)
            Source = CType(args(0), Control) : X = CSng(args(1)) : Y = CSng(args(2)) : State = CShort(args(3))
        End Sub

        Public Shared Sub Raise(sender As IVB6Component, eventName As String, ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)
            Dim args As Object() = {Source, X, Y, State}
            VB6Utils.DispatchEvent(sender, eventName, args)
            Source = CType(args(0), Control) : X = CSng(args(1)) : Y = CSng(args(2)) : State = CShort(args(3))
        End Sub
    End Class


End Namespace

''' <summary>The same dispatcher, where the Threed controls raise their ByVal mouse events.</summary>
Public Class VB6ByValMouseEventDispatcher
    Inherits Events.VB6EventDispatcherBase

    ''' <summary>
    ''' The parameters after the index are ByVal, so the Threed handlers' changes are not written
    ''' back.
    ''' </summary>
    Public Delegate Sub ArrayEventHandler(ByRef index As Short, Button As Short, Shift As Short, X As Single, Y As Single)

    Public Sub EventHandler(Button As Short, Shift As Short, X As Single, Y As Single)
        ' Four ByVal values: the ParamArray makes a new array, and nothing is read back after the
        ' call.
        Interceptor.DispatchEvent(Button, Shift, X, Y)
    End Sub

    Public Shared Sub Raise(sender As IVB6Component, eventName As String, Button As Short, Shift As Short, X As Single, Y As Single)
        VB6Utils.DispatchEvent(sender, eventName, New Object() {Button, Shift, X, Y})
    End Sub
End Class

''' <summary>Raises, on the wrapper that owns it, the events that an ActiveX control sends by name.</summary>
Public Class VB6OcxEventDispatcher
    ''' <summary>
    ''' The wrapper on which each event of this control is raised by name.
    ''' </summary>
    Private ReadOnly _owner As IVB6Component

    Public Sub New(owner As IVB6Component)
        _owner = owner
    End Sub

    ''' <summary>
    ''' args is handed on as the same array, so a caller that passes its own Object() can read it
    ''' after the call, as this file's Raise methods do with theirs.
    ''' </summary>
    Public Sub RaiseEvent6(eventName As String, ParamArray args() As Object)
        VB6Utils.DispatchEvent(_owner, eventName, args)
    End Sub
End Class

''' <summary>
''' Only Description and CancelDisplay are ByRef, so a handler's changes reach the raiser only for
''' those two; the other error fields are ByVal.
''' </summary>
Public Delegate Sub VB6WinsockErrorEventHandler(Number As Short, ByRef Description As String, Scode As Integer, Source As String, HelpFile As String, HelpContext As Integer, ByRef CancelDisplay As Boolean)
Public Delegate Sub VB6WinsockSendProgressEventHandler(bytesSent As Integer, bytesRemaining As Integer)
