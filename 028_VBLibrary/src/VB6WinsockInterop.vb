' Wraps a late-bound COM object, created by its ProgID, as a component, and forwards each method
' and property to it by name through reflection or CallByName. The constructor builds an event
' dispatcher around this instance first and hands it to the object's Initialize method. The data
' methods pick a suffixed member name from the runtime type of the value, for example SendData_Str
' for a String. The two dispatcher classes unpack event argument arrays into typed handler calls
' and copy by-reference values back into the array, so changes made by handlers reach the code
' that raised the event.
Option Explicit On

''' <summary>
''' The TranslateEvents pairs match Close and Connect to CloseEvent6 and ConnectEvent6, the two
''' events declared below under those names.
''' </summary>
<VB6Object("MSWinsockLib.Winsock", AlternateName:="MSWinsock.Winsock.1", IgnoreMembers:="Left|Top", DefaultMember:="RemoteHost", DependsOnComClasses:="VB6SupportLib.Winsock", TranslateEvents:="Close=CloseEvent6,Connect=ConnectEvent6")>
<System.ComponentModel.ToolboxItem(True)>
<System.Drawing.ToolboxBitmap(GetType(System.Diagnostics.Process))>
<System.ComponentModel.DefaultEvent("Error")>
Public Class VB6Winsock
    Inherits VB6Component

    Public Event CloseEvent6 As Global.VBLibrary.Events.VB6EventHandler
    Public Event ConnectEvent6 As Global.VBLibrary.Events.VB6EventHandler
    Public Event ConnectionRequest As Global.VBLibrary.Events.VB6IntegerEventHandler
    Public Event DataArrival As Global.VBLibrary.Events.VB6IntegerEventHandler
    Public Event [Error] As VB6WinsockErrorEventHandler
    Public Event SendComplete As Global.VBLibrary.Events.VB6EventHandler
    Public Event SendProgress As VB6WinsockSendProgressEventHandler

    ''' <summary>
    ''' This is held as Object, so every member is resolved at run time, and a misspelled name fails
    ''' only when it is called.
    ''' </summary>
    Private _control As Object
    Dim _eventDispatcher As VB6OcxEventDispatcher

    Sub New()
        ' The dispatcher must exist before Initialize runs because it is the single argument
        ' passed to it.
        _eventDispatcher = New VB6OcxEventDispatcher(Me)
        _control = CreateObject("VB6SupportLib.Winsock")
        Me.Invoke("Initialize", New Object() {_eventDispatcher})
    End Sub

    Public Sub AboutBox()
        Invoke("AboutBox")
    End Sub

    Public Sub Accept(requestID As Integer)
        Invoke("Accept", New Object() {requestID})
    End Sub

    ''' <summary>
    ''' The -1 defaults are forwarded unchanged to the control. This overload is chosen when LocalIP
    ''' is omitted or numeric, and the String overload when the IP is given as text.
    ''' </summary>
    Public Sub Bind(Optional LocalPort As Integer = -1, Optional LocalIP As Integer = -1)
        Invoke("Bind", New Object() {LocalPort, LocalIP})
    End Sub

    Public Sub Bind(LocalPort As Integer, LocalIP As String)
        Invoke("Bind", New Object() {LocalPort, LocalIP})
    End Sub

    Public Sub Close()
        Invoke("Close")
    End Sub

    ''' <summary>
    ''' An empty host and a port of -1 are passed through as given when the caller omits them.
    ''' </summary>
    Public Sub Connect(Optional RemoteHost As String = "", Optional RemotePort As Integer = -1)
        Invoke("Connect", New Object() {RemoteHost, RemotePort})
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The empty Catch swallows any failure from the control's own Dispose, so the fields are
        ' still cleared and the base Dispose always runs. After this, any member call fails
        ' because _control is Nothing.
        Try
            Invoke("Dispose")
        Catch
        Finally
            _control = Nothing
            _eventDispatcher = Nothing
        End Try
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The runtime type of data selects the member. Short maps to _Int and Integer to _Lng. The
    ''' value passed in serves only to choose the type, and it is then replaced with what the
    ''' control returned. Nothing, or any other type, throws ArgumentException. For example, data
    ''' holding "" calls GetData_Str, and data then receives the received text.
    ''' </summary>
    Public Sub GetData(ByRef data As Object, Optional typ As Short = -1, Optional maxLen As Integer = -1)
        Dim args = {data, typ, maxLen}
        Dim name As String
        If TypeOf (data) Is Byte Then
            name = "GetData_Byte"
        ElseIf TypeOf (data) Is Byte() Then
            name = "GetData_ByteArr"
        ElseIf TypeOf (data) Is Short Then
            name = "GetData_Int"
        ElseIf TypeOf (data) Is Integer Then
            name = "GetData_Lng"
        ElseIf TypeOf (data) Is Single Then
            name = "GetData_Sng"
        ElseIf TypeOf (data) Is Double Then
            name = "GetData_Dbl"
        ElseIf TypeOf (data) Is Date Then
            name = "GetData_Date"
        ElseIf TypeOf (data) Is String Then
            name = "GetData_Str"
        Else
            Throw New ArgumentException("Unsupported data type")
        End If
        Invoke(name, args)
        ' InvokeMember copies by-reference results back into the args array, so element 0 holds
        ' the value the control wrote.
        data = args(0)
    End Sub

    Public Sub Listen()
        Invoke("Listen")
    End Sub

    ''' <summary>
    ''' Both operators delegate to VB6Variant's generic conversion helpers, in each direction.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6Winsock
        Return VB6Variant.ConvertToType(Of VB6Winsock)(var)
    End Operator

    Public Shared Widening Operator CType(obj As VB6Winsock) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6Winsock)(obj)
    End Operator

    Private Sub Invoke(name As String)
        ' Passing Nothing as the argument array invokes the member with no arguments.
        Invoke(name, Nothing)
    End Sub

    Private Sub Invoke(name As String, args As Object())
        ' IgnoreCase lets the member names above differ in case from the control's. The flags
        ' accept static or instance and public or non-public members alike.
        _control.GetType() _
                .InvokeMember(name, _
                              System.Reflection.BindingFlags.IgnoreCase Or _
                              System.Reflection.BindingFlags.Instance Or _
                              System.Reflection.BindingFlags.Static Or _
                              System.Reflection.BindingFlags.Public Or _
                              System.Reflection.BindingFlags.NonPublic Or _
                              System.Reflection.BindingFlags.InvokeMethod, _
                              Nothing, _
                              _control, _
                              args)
    End Sub

    Private Function InvokeGet(Of T)(name As String) As T
        ' CallByName returns Object, which is converted to T on return. A value that cannot
        ' convert throws at that point.
        Return CallByName(_control, name, CallType.Get)
    End Function

    Private Sub InvokeSet(name As String, value As Object)
        ' CallType.Let performs a value assignment to the named property.
        CallByName(_control, name, CallType.Let, value)
    End Sub

    ''' <summary>
    ''' Uses the same type-to-suffix dispatch as GetData, calling the PeekData_ members and writing
    ''' element 0 back into data in the same way.
    ''' </summary>
    Public Sub PeekData(ByRef data As Object, Optional typ As Short = -1, Optional maxLen As Integer = -1)
        Dim args As Object() = {data, typ, maxLen}
        Dim name As String
        If TypeOf (data) Is Byte Then
            name = "PeekData_Byte"
        ElseIf TypeOf (data) Is Byte() Then
            name = "PeekData_ByteArr"
        ElseIf TypeOf (data) Is Short Then
            name = "PeekData_Int"
        ElseIf TypeOf (data) Is Integer Then
            name = "PeekData_Lng"
        ElseIf TypeOf (data) Is Single Then
            name = "PeekData_Sng"
        ElseIf TypeOf (data) Is Double Then
            name = "PeekData_Dbl"
        ElseIf TypeOf (data) Is Date Then
            name = "PeekData_Date"
        ElseIf TypeOf (data) Is String Then
            name = "PeekData_Str"
        Else
            Throw New ArgumentException("Unsupported data type")
        End If
        Invoke(name, args)
        data = args(0)
    End Sub

    Public Sub SendData(data As Byte)
        ' Each typed overload maps straight to one suffixed member. The suffixes match those used
        ' by GetData and PeekData.
        Invoke("SendData_Byte", New Object() {data})
    End Sub

    Public Sub SendData(data As Date)
        Invoke("SendData_Date", New Object() {data})
    End Sub

    Public Sub SendData(data As Double)
        Invoke("SendData_Dbl", New Object() {data})
    End Sub

    Public Sub SendData(data As Short)
        Invoke("SendData_Int", New Object() {data})
    End Sub

    Public Sub SendData(data As Integer)
        Invoke("SendData_Lng", New Object() {data})
    End Sub

    ''' <summary>
    ''' Overload resolution lands here when the argument's static type is Object. This overload
    ''' re-dispatches on the runtime type to a typed overload. For example, a boxed Short 5 goes
    ''' through CShort to SendData(Short) and then to SendData_Int. Nothing, or an unlisted type,
    ''' throws ArgumentException.
    ''' </summary>
    Public Sub SendData(data As Object)
        If TypeOf (data) Is Byte Then
            SendData(CByte(data))
        ElseIf TypeOf (data) Is Short Then
            SendData(CShort(data))
        ElseIf TypeOf (data) Is Integer Then
            SendData(CInt(data))
        ElseIf TypeOf (data) Is Single Then
            SendData(CSng(data))
        ElseIf TypeOf (data) Is Double Then
            SendData(CDbl(data))
        ElseIf TypeOf (data) Is Date Then
            SendData(CDate(data))
        ElseIf TypeOf (data) Is String Then
            SendData(CStr(data))
        ElseIf TypeOf (data) Is Byte() Then
            SendData(CType(data, Byte()))
        Else
            Throw New ArgumentException("Unsupported data type")
        End If
    End Sub

    Public Sub SendData(data As Single)
        Invoke("SendData_Sng", New Object() {data})
    End Sub

    Public Sub SendData(data As String)
        Invoke("SendData_Str", New Object() {data})
    End Sub

    Public Sub SendData(data As Byte())
        Invoke("SendData_ByteArr", New Object() {data})
    End Sub

    ''' <summary>
    ''' Hidden from the property grid and never written into designer code, so this value exists
    ''' only at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property BytesReceived As Integer
        Get
            Return InvokeGet(Of Integer)("BytesReceived")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property LocalHostName As String
        Get
            Return InvokeGet(Of String)("LocalHostName")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property LocalIP As String
        Get
            Return InvokeGet(Of String)("LocalIP")
        End Get
    End Property

    ''' <summary>
    ''' With DefaultValue(0), the designer serializes the port only when it differs from 0.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("Behavior")>
    Public Property LocalPort As Integer
        Get
            Return InvokeGet(Of Integer)("LocalPort")
        End Get
        Set(value As Integer)
            InvokeSet("LocalPort", value)
        End Set
    End Property

    ''' <summary>
    ''' Value 0 of the enum is treated as the default, so only other protocols are written to
    ''' designer code.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("Behavior")>
    Public Property Protocol As MSWinsockLib.ProtocolConstants
        Get
            Return InvokeGet(Of MSWinsockLib.ProtocolConstants)("Protocol")
        End Get
        Set(value As MSWinsockLib.ProtocolConstants)
            InvokeSet("Protocol", value)
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("Behavior")>
    Public Property RemoteHost As String
        Get
            Return InvokeGet(Of String)("RemoteHost")
        End Get
        Set(value As String)
            InvokeSet("RemoteHost", value)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property RemoteHostIP As String
        Get
            Return InvokeGet(Of String)("RemoteHostIP")
        End Get
    End Property

    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("Behavior")>
    Public Property RemotePort As Integer
        Get
            Return InvokeGet(Of Integer)("RemotePort")
        End Get
        Set(value As Integer)
            InvokeSet("RemotePort", value)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SocketHandle As Integer
        Get
            Return InvokeGet(Of Integer)("SocketHandle")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property State As Short
        Get
            ' The control's State value is read and returned as a Short.
            Return InvokeGet(Of Short)("State")
        End Get
    End Property

End Class

''' <summary>
''' Relays the seven-argument Error event. The array order is Number, Description, Scode, Source,
''' HelpFile, HelpContext and CancelDisplay, and Dispatch, EventHandler and Raise all rely on these
''' positions.
''' </summary>
Public Class VB6WinsockErrorEventDispatcher
    Inherits Global.VBLibrary.Events.VB6EventDispatcherBase

    Public Overrides Sub Dispatch(handler As [Delegate], index As Short, ParamArray args() As Object)
        Dim Number As Short = CShort(args(0))
        Dim Description As String = CStr(args(1))
        Dim Scode As Integer = CInt(args(2))
        Dim Source As String = CStr(args(3))
        Dim HelpFile As String = CStr(args(4))
        Dim HelpContext As Integer = CInt(args(5))
        Dim CancelDisplay As Boolean = CBool(args(6))
        ' A negative index selects the plain handler signature. Otherwise the array form is used,
        ' which receives the index as its first argument.
        If index < 0 Then
            CType(handler, VB6WinsockErrorEventHandler).Invoke(Number, Description, Scode, Source, HelpFile, HelpContext, CancelDisplay)
        Else
            CType(handler, ArrayEventHandler).Invoke(index, Number, Description, Scode, Source, HelpFile, HelpContext, CancelDisplay)
        End If
        ' Only Description and CancelDisplay are by-reference in the handler, so only these two
        ' are copied back for the code that dispatched the array.
        args(1) = Description
        args(6) = CancelDisplay
    End Sub

    Public Sub EventHandler(Number As Short, _
                            ByRef Description As String, _
                            Scode As Integer, _
                            Source As String, _
                            HelpFile As String, _
                            HelpContext As Integer, _
                            ByRef CancelDisplay As Boolean)
        ' The by-reference parameters are boxed into the array, dispatched, and then read back.
        ' For example, a handler that sets CancelDisplay to True leaves True in args(6), and the
        ' caller's CancelDisplay becomes True.
        Dim args As Object() = {Number, Description, Scode, Source, HelpFile, HelpContext, CancelDisplay}
        Interceptor.DispatchEvent(args)
        Description = CStr(args(1))
        CancelDisplay = CBool(args(6))
    End Sub

    Public Overloads Shared Sub Raise(sender As IVB6Component, _
                                      eventName As String, _
                                      Number As Short, _
                                      ByRef Description As String, _
                                      Scode As Integer, _
                                      Source As String, _
                                      HelpFile As String, _
                                      HelpContext As Integer, _
                                      ByRef CancelDisplay As Boolean)
        Dim args = {Number, Description, Scode, Source, HelpFile, HelpContext, CancelDisplay}
        ' This matches EventHandler except that it dispatches through VB6Utils using the given
        ' sender and event name.
        VB6Utils.DispatchEvent(sender, eventName, args)
        Description = CStr(args(1))
        CancelDisplay = CBool(args(6))
    End Sub


    ''' <summary>
    ''' This is the handler shape used when index is 0 or more.
    ''' </summary>
    Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal Number As Short, ByRef Description As String, ByVal Scode As Integer, ByVal Source As String, ByVal HelpFile As String, ByVal HelpContext As Integer, ByRef CancelDisplay As Boolean)
End Class

''' <summary>
''' Relays SendProgress with bytesSent at index 0 and bytesRemaining at index 1. Both are by value,
''' so nothing is copied back after dispatch.
''' </summary>
Public Class VB6WinsockSendProgressEventDispatcher
    Inherits Global.VBLibrary.Events.VB6EventDispatcherBase

    Public Overrides Sub Dispatch(handler As [Delegate], index As Short, ParamArray args() As Object)
        Dim bytesSent As Integer = CInt(args(0))
        Dim bytesRemaining As Integer = CInt(args(1))
        If index < 0 Then
            CType(handler, VB6WinsockSendProgressEventHandler).Invoke(bytesSent, bytesRemaining)
        Else
            CType(handler, ArrayEventHandler).Invoke(index, bytesSent, bytesRemaining)
        End If
    End Sub

    Public Sub EventHandler(bytesSent As Integer, bytesRemaining As Integer)
        Interceptor.DispatchEvent(New Object() {bytesSent, bytesRemaining})
    End Sub

    Public Overloads Shared Sub Raise(sender As IVB6Component, _
                                      eventName As String, _
                                      bytesSent As Integer, _
                                      bytesRemaining As Integer)
        ' The array literal is inferred as Object(), so the two counts are boxed in the order
        ' Dispatch reads them.
        VB6Utils.DispatchEvent(sender, eventName, {bytesSent, bytesRemaining})
    End Sub


    Public Delegate Sub ArrayEventHandler(ByRef index As Short, ByVal bytesSent As Integer, ByVal bytesRemaining As Integer)
End Class
