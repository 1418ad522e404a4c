' Shape class that adds nothing to its VB6Shape base.
Imports VBLibrary
Public Class SUShape
    Inherits VB6Shape

End Class
