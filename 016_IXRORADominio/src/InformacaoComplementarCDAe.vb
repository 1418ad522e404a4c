' Plain name and content pair; both properties serialize as child elements.
Namespace IXRORA.Dominio
Public Class InformacaoComplementarCDAe
    Property Nome As String
    Property Conteudo As String

End Class
End Namespace
