' Registration record nested as LancamentoCDAe.Inscricao; book and page numbers are kept as
' strings.
Namespace IXRORA.Dominio
Public Class InscricaoCDAe
    Property Numero As Integer
    Property Data As DateTime
    Property ProcessoAdministrativo As String
    Property NumeroLivro As String
    Property NumeroFolha As String

End Class
End Namespace
