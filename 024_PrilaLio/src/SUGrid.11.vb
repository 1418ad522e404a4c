' Defines, inside SUGrid, two numbered enums, a disposable holder for a Graphics borrowed from the
' control, and a set of dispatcher classes that carry grid events between typed delegates and
' untyped Object arrays. Each dispatcher fixes a slot layout, for example Row in slot 0 and Col in
' slot 1, and has three paths over it. EventHandler packs typed values and hands the array to the
' inherited Interceptor. The shared Raise packs the same layout and calls VB6Utils.DispatchEvent
' for a named event on a sender. Dispatch unpacks the array and invokes either the plain delegate
' or the indexed ArrayEventHandler. For every ByRef parameter, Dispatch writes the handler's value
' back into the array and EventHandler or Raise copies it out, so the three methods of one
' dispatcher must agree on positions and boxed types.
Imports VBLibrary

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

    ''' <summary>
    ''' The members carry explicit numbers 0 to 4, so reordering or inserting members does not
    ''' change the integer that any of them stands for.
    ''' </summary>
    Friend Enum ValidationType
        eComplete = 0
        eFilledField = 1
        eAutoValidate = 2
        eValidateCell = 3
        eFilledFieldOnly = 4
    End Enum

    ''' <summary>
    ''' These members get implicit values 0 to 3 in declaration order, so inserting a member before
    ''' another shifts the numbers of all later ones.
    ''' </summary>
    Friend Enum EventType
        eNone
        eRowInsert
        eRowDelete
        eOther
    End Enum

    Partial Private NotInheritable Class DrawTarget
        Implements IDisposable

        ''' <summary>
        ''' The same parTarget is assigned to both m_cc and m_gs, which the properties expose as
        ''' IVB6ControlContainer and IVB6GraphicsSupport. A Graphics is allocated right away, so
        ''' each DrawTarget holds one graphics object from construction until Dispose, and every
        ''' instance should be disposed, for example through a Using block.
        ''' </summary>
        Public Sub New(ByVal parTarget As VB6UserControl)
            m_cc = parTarget
            m_gs = parTarget
            ' The graphics is requested with Nothing as the argument. It is given back only
            ' through ReleaseGraphics in Dispose, so skipping Dispose leaves it with this object.
            m_gr = m_cc.AllocateGraphics(Nothing)
        End Sub

        Public ReadOnly Property ControlContainer() As IVB6ControlContainer
            Get
                Return m_cc
            End Get
        End Property

        ''' <summary>
        ''' Returns the object allocated in the constructor. The field is not cleared by Dispose, so
        ''' after disposal this still returns the released graphics.
        ''' </summary>
        Public ReadOnly Property Graphics() As System.Drawing.Graphics
            Get
                Return m_gr
            End Get
        End Property

        Public ReadOnly Property GraphicsSupport() As IVB6GraphicsSupport
            Get
                Return m_gs
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The m_disposed flag makes repeated Dispose calls release the graphics only once, so
            ' a second call does not hand the same object back to the container twice.
            If Not m_disposed Then
                m_cc.ReleaseGraphics(m_gr)
                m_disposed = True
            End If
            ' SuppressFinalize sits outside the guard and runs on every call, which is harmless
            ' when repeated.
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Layout is args(0) = Row as a boxed Integer and args(1) = Col as a boxed Short, both input
    ''' only. Nothing is written back.
    ''' </summary>
    Public Class CellEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        ''' <summary>
        ''' DirectCast on a boxed value does no conversion, so args(1) must hold a Short. A boxed
        ''' Integer there throws InvalidCastException. An index below zero selects the plain
        ''' CellEventHandler, and zero or above selects ArrayEventHandler with the index first. For
        ''' example, index -1 calls handler(Row, Col) and index 2 calls handler(2, Row, Col).
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)

            If index < 0 Then
                DirectCast(handler, CellEventHandler).Invoke(Row, Col)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col)
            End If
        End Sub

        ''' <summary>
        ''' The index is ByRef, but Dispatch passes its own ByVal parameter. A change a handler
        ''' makes to index therefore stays in Dispatch's local copy and reaches no caller.
        ''' </summary>
        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short)

        ''' <summary>
        ''' Dim args(1) creates two slots, 0 and 1. Both values are ByVal, so nothing is read back
        ''' after the interceptor runs.
        ''' </summary>
        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short)
            Dim args(1) As Object
            args(0) = Row
            args(1) = Col
            Interceptor.DispatchEvent(args)
        End Sub

        ''' <summary>
        ''' Shared entry point that needs no dispatcher instance. It routes a named event from
        ''' sender with the same two-slot layout that Dispatch reads.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short)
            Dim args(1) As Object
            args(0) = Row
            args(1) = Col
            VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub
    End Class

    ''' <summary>
    ''' Single-slot layout with args(0) = Col as a boxed Short. There is no write-back because the
    ''' value is input only.
    ''' </summary>
    Public Class ColEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        ''' <summary>
        ''' A negative index calls ColEventHandler(Col). Otherwise ArrayEventHandler(index, Col) is
        ''' called.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Col As Short = DirectCast(args(0), Short)

            If index < 0 Then
                DirectCast(handler, ColEventHandler).Invoke(Col)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Col)
            End If
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Col As Short)

        ''' <summary>
        ''' The array literal builds the one-element layout inline. Col keeps its Short type when
        ''' boxed, which the DirectCast in Dispatch requires.
        ''' </summary>
        Public Sub EventHandler(ByVal Col As Short)
            Interceptor.DispatchEvent(New Object() {Col})
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Col As Short)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {Col})
        End Sub
    End Class

    ''' <summary>
    ''' Single-slot layout with args(0) = Row as a boxed Integer, input only.
    ''' </summary>
    Public Class RowEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)

            If index < 0 Then
                DirectCast(handler, RowEventHandler).Invoke(Row)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row)
            End If
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer)

        Public Sub EventHandler(ByVal Row As Integer)
            Interceptor.DispatchEvent(New Object() {Row})
        End Sub

        ''' <summary>
        ''' The typed Integer parameter widens a Short or Byte argument before boxing, so the
        ''' DirectCast to Integer in Dispatch still succeeds.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {Row})
        End Sub
    End Class

    ''' <summary>
    ''' Seven input-only slots: Row (Integer), Col (Short), X, Y, W and H (each a boxed Single), and
    ''' Context (any Object, passed through uncast). Boxing a Double into a coordinate slot makes
    ''' Dispatch throw.
    ''' </summary>
    Public Class CellDrawEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        ''' <summary>
        ''' A negative index calls CellDrawEventHandler. Otherwise the index is prepended for
        ''' ArrayEventHandler. Nothing is written back, since every parameter of both delegates is
        ''' ByVal.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim X As Single = DirectCast(args(2), Single)
            Dim Y As Single = DirectCast(args(3), Single)
            Dim W As Single = DirectCast(args(4), Single)
            Dim H As Single = DirectCast(args(5), Single)
            Dim Context As Object = args(6)

            If index < 0 Then
                DirectCast(handler, CellDrawEventHandler).Invoke(Row, Col, X, Y, W, H, Context)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, X, Y, W, H, Context)
            End If
        End Sub

        ''' <summary>
        ''' X, Y, W, H and Context have no modifier, which in Visual Basic means ByVal, matching the
        ''' plain delegate.
        ''' </summary>
        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short, X As Single, Y As Single, W As Single, H As Single, Context As Object)

        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal Context As Object)
            ' Dim args(6) allocates seven slots, 0 through 6, one per value in the order Dispatch
            ' reads them.
            Dim args(6) As Object
            args(0) = Row
            args(1) = Col
            args(2) = X
            args(3) = Y
            args(4) = W
            args(5) = H
            args(6) = Context
            Interceptor.DispatchEvent(args)
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short, ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal Context As Object)
            Dim args(6) As Object
            args(0) = Row
            args(1) = Col
            args(2) = X
            args(3) = Y
            args(4) = W
            args(5) = H
            args(6) = Context
            VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub
    End Class

    ''' <summary>
    ''' Four in/out slots: Row (Integer), Col (Short), Value (String) and Cancel (Boolean). Any of
    ''' them changed by a handler travels back to whoever raised the event.
    ''' </summary>
    Public Class CellValidateEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        ''' <summary>
        ''' The handler receives locals, so its ByRef edits land only in those locals until the
        ''' write-back below copies them into args.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim Value As String = DirectCast(args(2), String)
            Dim Cancel As Boolean = DirectCast(args(3), Boolean)

            If index < 0 Then
                DirectCast(handler, CellValidateEventHandler).Invoke(Row, Col, Value, Cancel)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, Value, Cancel)
            End If

            ' This write-back carries changes out. For example, a handler that sets Cancel to True
            ' changes the local, args(3) becomes True, and Raise then copies True into its
            ' caller's Cancel. Without these lines every edit would be lost.
            args(0) = Row
            args(1) = Col
            args(2) = Value
            args(3) = Cancel
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)

        ''' <summary>
        ''' The values are packed, the interceptor runs, and all four slots are read back into the
        ''' ByRef parameters. A changed Value or Cancel therefore reaches the code that invoked this
        ''' handler.
        ''' </summary>
        Public Sub EventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Value
            args(3) = Cancel
            Interceptor.DispatchEvent(args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Value = DirectCast(args(2), String)
            Cancel = DirectCast(args(3), Boolean)
        End Sub

        ''' <summary>
        ''' The caller passes its variables ByRef and gets the array's final contents back after
        ''' VB6Utils.DispatchEvent returns. Slot types must stay Integer, Short, String and Boolean
        ''' for those DirectCasts to succeed.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Value
            args(3) = Cancel
            VB6Utils.DispatchEvent(sender, eventName, args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Value = DirectCast(args(2), String)
            Cancel = DirectCast(args(3), Boolean)
        End Sub

    End Class

    ''' <summary>
    ''' Same four-slot in/out scheme as the validate dispatcher, with GoNext (Boolean) in slot 2
    ''' instead of a string value.
    ''' </summary>
    Public Class CellWillChangeEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim GoNext As Boolean = DirectCast(args(2), Boolean)
            Dim Cancel As Boolean = DirectCast(args(3), Boolean)

            If index < 0 Then
                DirectCast(handler, CellWillChangeEventHandler).Invoke(Row, Col, GoNext, Cancel)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, GoNext, Cancel)
            End If

            ' All four locals are copied back so that a handler's changes to Row, Col, GoNext or
            ' Cancel reach the raising side.
            args(0) = Row
            args(1) = Col
            args(2) = GoNext
            args(3) = Cancel
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)

        ''' <summary>
        ''' Reads all four slots back after the interceptor so the ByRef parameters reflect any
        ''' handler changes.
        ''' </summary>
        Public Sub EventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = GoNext
            args(3) = Cancel
            Interceptor.DispatchEvent(args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            GoNext = DirectCast(args(2), Boolean)
            Cancel = DirectCast(args(3), Boolean)
        End Sub

        ''' <summary>
        ''' Raising code gets the possibly changed Row, Col, GoNext and Cancel through its ByRef
        ''' arguments.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = GoNext
            args(3) = Cancel
            VB6Utils.DispatchEvent(sender, eventName, args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            GoNext = DirectCast(args(2), Boolean)
            Cancel = DirectCast(args(3), Boolean)
        End Sub
    End Class

    ''' <summary>
    ''' Three input-only slots: Row (Integer), Col (Short) and Button (a boxed Short, so an Integer
    ''' button value must be narrowed before boxing).
    ''' </summary>
    Public Class ClickExtEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim Button As Short = DirectCast(args(2), Short)

            ' A negative index calls the plain delegate. Otherwise ArrayEventHandler receives the
            ' index first. Nothing is written back.
            If index < 0 Then
                DirectCast(handler, ClickExtEventHandler).Invoke(Row, Col, Button)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, Button)
            End If
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)

        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Button
            Interceptor.DispatchEvent(args)
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Button
            VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub
    End Class

    ''' <summary>
    ''' Same first three slots as the extended-click layout plus Cancel (Boolean) in slot 3. Cancel
    ''' is the only value that flows back.
    ''' </summary>
    Public Class ClickOnPointEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim Button As Short = DirectCast(args(2), Short)
            Dim Cancel As Boolean = DirectCast(args(3), Boolean)

            If index < 0 Then
                DirectCast(handler, ClickOnPointEventHandler).Invoke(Row, Col, Button, Cancel)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, Button, Cancel)
            End If

            ' Only Cancel is written back because it is the sole ByRef parameter in both
            ' delegates. Row, Col and Button stay as they were sent.
            args(3) = Cancel
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)

        ''' <summary>
        ''' After the interceptor, only args(3) is read back into Cancel.
        ''' </summary>
        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Button
            args(3) = Cancel
            Interceptor.DispatchEvent(args)
            Cancel = DirectCast(args(3), Boolean)
        End Sub

        ''' <summary>
        ''' A handler setting Cancel to True is visible to the raising code through its ByRef Cancel
        ''' once DispatchEvent returns.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Button
            args(3) = Cancel
            VB6Utils.DispatchEvent(sender, eventName, args)
            Cancel = DirectCast(args(3), Boolean)
        End Sub

    End Class


    ''' <summary>
    ''' Three in/out slots: Row (Integer), Col (Short) and Value (String). A handler can set or
    ''' change any of them.
    ''' </summary>
    Public Class FetchEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim Value As String = DirectCast(args(2), String)

            If index < 0 Then
                DirectCast(handler, FetchEventHandler).Invoke(Row, Col, Value)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, Value)
            End If

            ' Copies all three locals back, so a Value assigned by the handler reaches the caller.
            ' Without this the raiser would keep its original Value.
            args(0) = Row
            args(1) = Col
            args(2) = Value
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)

        ''' <summary>
        ''' Packs the three values, runs the interceptor and reads all three back.
        ''' </summary>
        Public Sub EventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Value
            Interceptor.DispatchEvent(args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Value = DirectCast(args(2), String)
        End Sub

        ''' <summary>
        ''' Each ByRef argument receives the array's final slot contents after DispatchEvent.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Value
            VB6Utils.DispatchEvent(sender, eventName, args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Value = DirectCast(args(2), String)
        End Sub

    End Class


    ''' <summary>
    ''' Layout: Status (SUGridCellStatusFlags), NotUsed (Short), Row (Integer) and Col (Short) are
    ''' input only. FgColor and BgColor (Integer) and FontStyle are in/out in slots 4 to 6.
    ''' </summary>
    Public Class FetchAttributesEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Status As SUGridCellStatusFlags = DirectCast(args(0), SUGridCellStatusFlags)
            Dim NotUsed As Short = DirectCast(args(1), Short)
            Dim Row As Integer = DirectCast(args(2), Integer)
            Dim Col As Short = DirectCast(args(3), Short)
            Dim FgColor As Integer = DirectCast(args(4), Integer)
            Dim BgColor As Integer = DirectCast(args(5), Integer)
            ' FontStyle is read through CInt and CType rather than DirectCast, so slot 6 accepts
            ' any value convertible to Integer. Status, by contrast, must be boxed as exactly
            ' SUGridCellStatusFlags.
            Dim FontStyle As SUGridFontStyle = CType(CInt(args(6)), SUGridFontStyle)

            If index < 0 Then
                DirectCast(handler, FetchAttributesEventHandler).Invoke(Status, NotUsed, Row, Col, FgColor, BgColor, FontStyle)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Status, NotUsed, Row, Col, FgColor, BgColor, FontStyle)
            End If

            ' Only slots 4 to 6 are written back, matching the ByRef parameters. Storing the
            ' enum-typed local puts a SUGridFontStyle into slot 6.
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Status As SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)

        ''' <summary>
        ''' Reads back only the two colors and the font style after the interceptor. Slot 6 is read
        ''' with DirectCast, so it must then hold a SUGridFontStyle.
        ''' </summary>
        Public Sub EventHandler(ByVal Status As SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
            Dim args(6) As Object
            args(0) = Status
            args(1) = NotUsed
            args(2) = Row
            args(3) = Col
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
            Interceptor.DispatchEvent(args)
            FgColor = DirectCast(args(4), Integer)
            BgColor = DirectCast(args(5), Integer)
            FontStyle = DirectCast(args(6), SUGridFontStyle)
        End Sub

        ''' <summary>
        ''' The caller's FgColor, BgColor and FontStyle receive whatever the handlers left in slots
        ''' 4 to 6.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Status As SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
            Dim args(6) As Object
            args(0) = Status
            args(1) = NotUsed
            args(2) = Row
            args(3) = Col
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
            VB6Utils.DispatchEvent(sender, eventName, args)
            FgColor = DirectCast(args(4), Integer)
            BgColor = DirectCast(args(5), Integer)
            FontStyle = DirectCast(args(6), SUGridFontStyle)
        End Sub

    End Class

    ''' <summary>
    ''' Same layout and write-back as the attributes dispatcher, except slot 1 carries Content as a
    ''' String instead of a Short.
    ''' </summary>
    Public Class FetchAttributesExtEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Status As SUGridCellStatusFlags = DirectCast(args(0), SUGridCellStatusFlags)
            Dim Content As String = DirectCast(args(1), String)
            Dim Row As Integer = DirectCast(args(2), Integer)
            Dim Col As Short = DirectCast(args(3), Short)
            Dim FgColor As Integer = DirectCast(args(4), Integer)
            Dim BgColor As Integer = DirectCast(args(5), Integer)
            ' Same CInt and CType read as the attributes dispatcher, so slot 6 tolerates any
            ' integer-convertible value on the way in.
            Dim FontStyle As SUGridFontStyle = CType(CInt(args(6)), SUGridFontStyle)

            If index < 0 Then
                DirectCast(handler, FetchAttributesExtEventHandler).Invoke(Status, Content, Row, Col, FgColor, BgColor, FontStyle)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Status, Content, Row, Col, FgColor, BgColor, FontStyle)
            End If

            ' Only the colors and font style return to the array, since Content, Row and Col are
            ' ByVal.
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Status As SUGridCellStatusFlags, ByVal Content As String, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)

        Public Sub EventHandler(ByVal Status As SUGridCellStatusFlags, ByVal Content As String, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
            Dim args(6) As Object
            args(0) = Status
            args(1) = Content
            args(2) = Row
            args(3) = Col
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
            Interceptor.DispatchEvent(args)
            FgColor = DirectCast(args(4), Integer)
            BgColor = DirectCast(args(5), Integer)
            FontStyle = DirectCast(args(6), SUGridFontStyle)
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Status As SUGridCellStatusFlags, ByVal Content As String, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
            Dim args(6) As Object
            args(0) = Status
            args(1) = Content
            args(2) = Row
            args(3) = Col
            args(4) = FgColor
            args(5) = BgColor
            args(6) = FontStyle
            VB6Utils.DispatchEvent(sender, eventName, args)
            FgColor = DirectCast(args(4), Integer)
            BgColor = DirectCast(args(5), Integer)
            FontStyle = DirectCast(args(6), SUGridFontStyle)
        End Sub

    End Class

    ''' <summary>
    ''' Layout: Row (Integer) and Col (Short) are input, and ThePicture (Image) in slot 2 is in/out.
    ''' DirectCast of Nothing to Image yields Nothing, so an empty picture passes through.
    ''' </summary>
    Public Class FetchPictureEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim ThePicture As Image = DirectCast(args(2), Image)

            If index < 0 Then
                DirectCast(handler, FetchPictureEventHandler).Invoke(Row, Col, ThePicture)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, ThePicture)
            End If

            ' The write-back lets a handler supply or replace the image. The raiser sees it
            ' through its ByRef ThePicture.
            args(2) = ThePicture
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short, ByRef ThePicture As Image)

        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short, ByRef ThePicture As Image)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = ThePicture
            Interceptor.DispatchEvent(args)
            ThePicture = DirectCast(args(2), Image)
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short, ByRef ThePicture As Image)
            Dim args(2) As Object
            args(0) = Row
            args(1) = Col
            args(2) = ThePicture
            VB6Utils.DispatchEvent(sender, eventName, args)
            ThePicture = DirectCast(args(2), Image)
        End Sub
    End Class

    ''' <summary>
    ''' Layout: Row, Col and ColumnText (String) are input, and Value (String) in slot 3 is the only
    ''' in/out slot.
    ''' </summary>
    Public Class FetchToolTipEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim ColumnText As String = DirectCast(args(2), String)
            Dim Value As String = DirectCast(args(3), String)

            If index < 0 Then
                DirectCast(handler, FetchToolTipEventHandler).Invoke(Row, Col, ColumnText, Value)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, ColumnText, Value)
            End If

            ' Only Value is copied back, so a text set by the handler reaches the caller.
            args(3) = Value
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)

        Public Sub EventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = ColumnText
            args(3) = Value
            Interceptor.DispatchEvent(args)
            Value = DirectCast(args(3), String)
        End Sub

        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = ColumnText
            args(3) = Value
            VB6Utils.DispatchEvent(sender, eventName, args)
            Value = DirectCast(args(3), String)
        End Sub
    End Class

    ''' <summary>
    ''' Four in/out slots: Row, Col, Bookmark and Value. Bookmark is cast to Object, which never
    ''' fails, so any value or Nothing is accepted there.
    ''' </summary>
    Public Class FetchUnBoundEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Row As Integer = DirectCast(args(0), Integer)
            Dim Col As Short = DirectCast(args(1), Short)
            Dim Bookmark As Object = DirectCast(args(2), Object)
            Dim Value As String = DirectCast(args(3), String)

            If index < 0 Then
                DirectCast(handler, FetchUnBoundEventHandler).Invoke(Row, Col, Bookmark, Value)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Row, Col, Bookmark, Value)
            End If

            ' Every slot, including Bookmark, is written back so a handler can change all four.
            args(0) = Row
            args(1) = Col
            args(2) = Bookmark
            args(3) = Value
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String)

        ''' <summary>
        ''' Reads all four slots back after the interceptor into the ByRef parameters.
        ''' </summary>
        Public Sub EventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Bookmark
            args(3) = Value
            Interceptor.DispatchEvent(args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Bookmark = DirectCast(args(2), Object)
            Value = DirectCast(args(3), String)
        End Sub

        ''' <summary>
        ''' The caller's Row, Col, Bookmark and Value receive the array's final contents once
        ''' DispatchEvent returns.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String)
            Dim args(3) As Object
            args(0) = Row
            args(1) = Col
            args(2) = Bookmark
            args(3) = Value
            VB6Utils.DispatchEvent(sender, eventName, args)
            Row = DirectCast(args(0), Integer)
            Col = DirectCast(args(1), Short)
            Bookmark = DirectCast(args(2), Object)
            Value = DirectCast(args(3), String)
        End Sub

    End Class

    ''' <summary>
    ''' Layout: Reason (boxed as exactly SUGridExitReason) in slot 0 is input, and Cancel (Boolean)
    ''' in slot 1 is in/out.
    ''' </summary>
    Public Class LeavingEventDispatcher
        Inherits Events.VB6EventDispatcherBase

        Public Overrides Sub Dispatch(ByVal handler As System.Delegate, ByVal index As Short, ByVal ParamArray args() As Object)
            Dim Reason As SUGridExitReason = DirectCast(args(0), SUGridExitReason)
            Dim Cancel As Boolean = DirectCast(args(1), Boolean)

            If index < 0 Then
                DirectCast(handler, LeavingEventHandler).Invoke(Reason, Cancel)
            Else
                DirectCast(handler, ArrayEventHandler).Invoke(index, Reason, Cancel)
            End If

            ' Cancel is the only ByRef value, so it is the only slot written back.
            args(1) = Cancel
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Reason As SUGridExitReason, ByRef Cancel As Boolean)

        Public Sub EventHandler(ByVal Reason As SUGridExitReason, ByRef Cancel As Boolean)
            Dim args(1) As Object
            args(0) = Reason
            args(1) = Cancel
            Interceptor.DispatchEvent(args)
            Cancel = DirectCast(args(1), Boolean)
        End Sub

        ''' <summary>
        ''' A handler that sets Cancel to True is seen by the raising code through its ByRef Cancel.
        ''' </summary>
        Public Overloads Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Reason As SUGridExitReason, ByRef Cancel As Boolean)
            Dim args(1) As Object
            args(0) = Reason
            args(1) = Cancel
            VB6Utils.DispatchEvent(sender, eventName, args)
            Cancel = DirectCast(args(1), Boolean)
        End Sub
    End Class

    ''' <summary>
    ''' These are the plain handler types each Dispatch casts to when the index is negative. Their
    ''' ByRef parameters are exactly the slots that Dispatch writes back, so changing one requires
    ''' matching changes in that dispatcher's ArrayEventHandler, Dispatch, EventHandler and Raise.
    ''' </summary>
    Public Delegate Sub CellDrawEventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal Context As Object)
    Public Delegate Sub CellEventHandler(ByVal Row As Integer, ByVal Col As Short)
    Public Delegate Sub CellValidateEventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)
    Public Delegate Sub CellWillChangeEventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)
    Public Delegate Sub ClickExtEventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)
    Public Delegate Sub ClickOnPointEventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)
    Public Delegate Sub ColEventHandler(ByVal Col As Short)
    Public Delegate Sub FetchAttributesEventHandler(ByVal Status As SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
    Public Delegate Sub FetchAttributesExtEventHandler(ByVal Status As SUGridCellStatusFlags, ByVal Content As String, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
    Public Delegate Sub FetchEventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)
    Public Delegate Sub FetchPictureEventHandler(ByVal Row As Integer, ByVal Col As Short, ByRef ThePicture As Image)
    Public Delegate Sub FetchToolTipEventHandler(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)
    Public Delegate Sub FetchUnBoundEventHandler(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String)
    Public Delegate Sub LeavingEventHandler(ByVal Reason As SUGridExitReason, ByRef Cancel As Boolean)
    Public Delegate Sub RowEventHandler(ByVal Row As Integer)
End Class
