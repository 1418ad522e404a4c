Public Interface IPessoaControlador


    ''' <summary>
    ''' The argument order decides the outcome. The first person is replaced by the second, and
    ''' swapping them keeps the other record. ControleProgresso reports progress and allows
    ''' cancellation.
    ''' </summary>
    Sub SubstituirPessoa(ByVal pCodigoPessoaQueSai As Integer, ByVal pCodigoPessoaQueFica As Integer, ByVal pControleProgresso As TORRAVO.Utils.ControleProgresso)
    ''' <summary>
    ''' Both codes are Integer, so swapped arguments compile. The person code comes first.
    ''' </summary>
    Function VerificaSePessoaEstaVinculadaAoProcesso(ByVal codigoPessoa As Integer, ByVal codigoProcesso As Integer) As Boolean

    ''' <summary>
    ''' Método que retorna a pessoa equivalente ao usuário passado como parâmetro
    ''' </summary>
    ''' <param name="pCodigoUsuario">Código do usuário</param>
    ''' <returns>Código da pesssoa correspondente</returns>
    Function RetornaPessoaUsuario(ByVal pCodigoUsuario As Integer) As Integer

    ''' <summary>
    ''' Método que retorna se uma pessoa É procurador 
    ''' </summary>
    ''' <param name="pCodigoPessoa">Código da pessoa</param>
    ''' <returns>Um boolean informando se é ou não procurador</returns>
    Function RetornaPessoaProcurador(ByVal pCodigoPessoa As Integer) As Boolean

End Interface
