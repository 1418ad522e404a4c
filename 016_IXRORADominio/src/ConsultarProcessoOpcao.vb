Namespace IXRORA.Dominio
''' <summary>
''' Opção de consultar um processo no TJ.
''' </summary>
Public Enum ConsultarProcessoOpcao
    ''' <summary>
    ''' Consulta dados do documento.
    ''' </summary>
    documento = 0
    ''' <summary>
    ''' Consulta Cabeçalhos e os cabeçalhos dos documentos do processo.
    ''' </summary>
    incluirCabecalho = 1
    ''' <summary>
    ''' Consulta Cabeçalhos e o conteúdo dos documentos do processo.
    ''' </summary>
    incluirDocumentos = 2
    DocumentoASerConsultado = documento
    DadosBasico = incluirCabecalho
    Movimentacoes = incluirCabecalho
    Documentos = incluirDocumentos
    TodosDocumentos = incluirDocumentos
    IntegracaoTgalnovioDocumento = documento
    IntegracaoTgalnovioBasico = incluirCabecalho
    IntegracaoTgalnovioDocumentos = incluirDocumentos
End Enum
End Namespace
