Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Contrato com funcionalidades para manipulação de dados de consulta a um processo do Tgalnovio de Justiça.
    ''' </summary>
    Public Interface IConsultaProcessoTJDadoBasicoServico
        ''' <summary>
        ''' Incluir ou atualizar dados de uma consulta já realizada ao Tgalnovio de Justiça
        ''' </summary>
        ''' <param name="pProcessoTJ">Dados da consulta realizada ao Tgalnovio de Justiça</param>
        ''' <returns>True, se a operação foi efetuada com sucesso, caso contrário, False.</returns>
        Function Adicionar(pProcessoTJ As ConsultaProcessoTJDadoBasico) As Boolean
        ''' <summary>
        ''' Retorna uma consulta realizada ao Tgalnovio de Justiça, conforme parâmetros
        ''' informados
        ''' </summary>
        ''' <param name="pNumero">Número do processo</param>
        ''' <remarks> Parâmetros obrigatórios: 
        ''' pNumero.
        ''' </remarks>
        ''' <returns>Dados do processo</returns>
        Function Obter(pNumero As String) As ConsultaProcessoTJDadoBasico
    End Interface

End Namespace
