' Menu separator class that adds nothing to its VB6MenuSeparator base.
Imports VBLibrary

Public Class SUMenuSeparator
    Inherits VB6MenuSeparator

End Class
