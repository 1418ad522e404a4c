Namespace IXRORA.Dominio
''' <summary>
''' A person's part in a process (table PessoaProcesso); TipoPessoa is the role (Autor, Réu, Advogado...).
''' </summary>
Public Class PessoaProcesso
    Public Property Processo As Processo
    Public Property Pessoa As Pessoa
    Public Property TipoPessoa As TipoPessoa
    Public Property PessoaPrincipal As Boolean
    Public Property Cliente As Boolean
End Class
End Namespace
