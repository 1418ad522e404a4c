' Line shape class that adds nothing to its VB6Line base.
Imports VBLibrary

Public Class SULine
    Inherits VB6Line

End Class
