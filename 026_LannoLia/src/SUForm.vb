''' <summary>
''' Adds no members; screens get all behaviour from PrilaLio.SUForm through this type.
''' </summary>
Public Class SUForm
    Inherits PrilaLio.SUForm

End Class
