''' <summary>
''' Holds one permission record's selection flag and four text values; it has no logic.
''' </summary>
Friend Class clsPermissoes
    Friend Property idMarcado As Boolean
    Friend Property cdAutorizacao As String
    Friend Property dtInicial As String
    Friend Property dtFinal As String
    Friend Property nmUsuario As String
End Class
