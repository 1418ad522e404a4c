' Main menu class that adds nothing to its VB6MainMenu base.
Imports System.Windows.Forms
Imports VBLibrary

Public Class SUMainMenu
    Inherits VB6MainMenu

End Class
