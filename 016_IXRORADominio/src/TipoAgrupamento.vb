Namespace IXRORA.Dominio
''' <summary>
''' SemAgrupamento is 0, so a default value applies no grouping.
''' </summary>
Public Enum TipoAgrupamento
    ''' <summary>
    ''' Sem Agrupamento.
    ''' </summary>
    SemAgrupamento = 0
    ''' <summary>
    ''' Por Pessoa.
    ''' </summary>
    PorPessoa = 1
    ''' <summary>
    ''' Por Pessoa e Cadastro.
    ''' </summary>
    PorPessoaECadastro = 2
End Enum
End Namespace
