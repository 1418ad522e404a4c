' Attaches to an existing native window handle and sends each message it receives to a
' caller-supplied delegate, whose return value becomes the message result. The delegate can pass a
' message on to the window's previous procedure through CallWindowProc. Dispose releases the
' handle once, and later calls do nothing.
Option Explicit On

Public Class VB6WindowSubclasser
    Inherits System.Windows.Forms.NativeWindow
    Implements IDisposable

    Private ReadOnly _processMessage As VB6WindowsSubclassWndProc
    Private _disposedValue As Boolean

    Public Sub New(hWnd As Integer, processMessage As VB6WindowsSubclassWndProc)
        ' This check runs before AssignHandle, so a missing callback fails before the window is
        ' subclassed.
        If processMessage Is Nothing Then Throw New ArgumentException("Callback delegate can't be Nothing")
        _processMessage = processMessage
        ' From here on, WndProc receives every message sent to this window.
        MyBase.AssignHandle(New IntPtr(hWnd))
    End Sub

    Public Function CallWindowProc(hWnd As Integer, msg As Integer, wParam As Integer, lParam As Integer) As Integer
        Dim m As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(New IntPtr(hWnd),
                                                                                      msg,
                                                                                      New IntPtr(wParam),
                                                                                      New IntPtr(lParam))
        ' DefWndProc hands the message to the procedure that was in place before AssignHandle.
        MyBase.DefWndProc(m)
        Return m.Result.ToInt32
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _disposedValue Then Return
        MyBase.ReleaseHandle()
        _disposedValue = True
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim result As Integer = _processMessage.Invoke(m.HWnd.ToInt32, _
                                                       m.Msg, _
                                                       m.WParam.ToInt32, _
                                                       m.LParam.ToInt32)
        ' MyBase.WndProc is not called, so the original procedure runs only if the delegate calls
        ' CallWindowProc itself.
        m.Result = New IntPtr(result)
    End Sub
End Class
