Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Contrato com funcionalidades para manipulação de documentos de consulta a um processo do Tgalnovio de Justiça.
    ''' </summary>
    Public Interface IConsultaProcessoTJDocumentoServico
        ''' <summary>
        ''' Incluir documento de uma consulta já realizada ao Tgalnovio de Justiça
        ''' </summary>
        ''' <param name="pProcessoTJ">Dados do documento de consulta</param>
        ''' <param name="pOpcao">Dados do errado da consulta, se o resultado é válido.</param>
        ''' <returns>True, se a operação foi efetuada com sucesso, caso contrário, False.</returns>
        Function Adicionar(pProcessoTJ As ConsultaProcessoTJDocumento, pOpcao As ConsultarProcessoOpcao) As Boolean

        ''' <summary>
        ''' Retorna uma consulta realizada ao Tgalnovio de Justiça, conforme parâmetros
        ''' informados
        ''' </summary>
        ''' <param name="pNumero">Número do processo</param>
        ''' <remarks> Parâmetros obrigatórios: 
        ''' pNumero.
        ''' </remarks>
        ''' <returns>Documentos do processo</returns>
        Function Obter(pNumero As String) As List(Of ConsultaProcessoTJDocumento)

        ''' <summary>
        ''' Retorna um documento de uma consulta realizada ao Tgalnovio de Justiça, conforme parâmetros
        ''' informados
        ''' </summary>
        ''' <param name="pNumero">Número do processo</param>
        ''' <param name="pDocumento">Número do documento</param>
        ''' <remarks> Parâmetros obrigatórios: 
        ''' pNumero, pDocumento.
        ''' </remarks>
        ''' <returns>Dados do documento de processo</returns>
        Function Obter(pNumero As String, pDocumento As Long) As ConsultaProcessoTJDocumento
    End Interface

End Namespace
