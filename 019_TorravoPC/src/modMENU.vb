' Declares a menu entry point whose body is empty, so calling it has no effect.
Option Explicit On

Module modMENU

    Public Sub subIncluiMenus(ByVal parOpção As String)

    End Sub

End Module
