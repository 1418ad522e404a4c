''' <summary>
''' Adds no members; MDI screens get all behaviour from PrilaLio.SUMdiForm through this type.
''' </summary>
Public Class SUMdiForm
    Inherits PrilaLio.SUMdiForm

End Class
