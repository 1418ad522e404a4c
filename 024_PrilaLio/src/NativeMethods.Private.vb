' Declares the user32 GetFocus call, which returns the focused window's handle.
Imports System
Imports System.Security

Friend Class NativeMethods

    Public Declare Function GetFocus Lib "user32" () As System.IntPtr
End Class
