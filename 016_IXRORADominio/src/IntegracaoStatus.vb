Namespace IXRORA.Dominio
''' <summary>
''' Values start at 1, so an unassigned variable holds 0, which matches no member.
''' </summary>
Public Enum IntegracaoStatus
    ''' <summary>
    ''' Todas as cidades do arquivo foram inseridas com sucesso.
    ''' </summary>
    Sucesso = 1
    ''' <summary>
    ''' Uma ou mais cidades do arquivo não foram inseridas.
    ''' </summary>
    SucessoParcial = 2
    ''' <summary>
    ''' Não foi possível inserir as cidades do arquivo.
    ''' </summary>
    Erro = 3
    Enviado = SucessoParcial
    Rejeitado = Erro
End Enum
End Namespace
