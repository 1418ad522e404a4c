''' <summary>
''' Record holding its own code, a user code and an option string.
''' </summary>
Public Class MenuFavorito

    Public Property CdMenuFavorito As Integer

    Public Property CdUsuario As Integer

    Public Property ChOpcao As String

End Class
