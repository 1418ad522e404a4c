' Base class for remoted objects whose lease never expires, because InitializeLifetimeService
' returns Nothing, which .NET remoting treats as an infinite lifetime.
Imports System.Security.Permissions

''' <summary>
''' ObjectLifeTime
''' </summary>
<Runtime.InteropServices.ComVisible(True)>
Public Class InfiniteLifetimeMarshalByRefObject
    Inherits MarshalByRefObject
    <SecurityPermissionAttribute(SecurityAction.Demand, Flags:=SecurityPermissionFlag.Infrastructure)>
    Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class
