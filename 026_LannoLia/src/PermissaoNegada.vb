''' <summary>
''' Record holding a user code, an option string and an integer permission type.
''' </summary>
Public Class PermissaoNegada

    Public Property CdUsuario As Integer

    Public Property ChOpcao As String

    Public Property TpPermissao As Integer

End Class
