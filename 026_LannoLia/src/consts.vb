''' <summary>
''' Flag indicando tipo dos botões de uma mensagem
''' </summary>
''' <remarks></remarks>
<Flags> _
Public Enum enumTipoMensagem
    ''' <summary>
    ''' Exibe botões : OK
    ''' </summary>
    suOK = &H0&

    ''' <summary>
    ''' Exibe botões : OK e Cancelar
    ''' </summary>
    suOKCancel = &H1&


    ''' <summary>
    ''' Exibe botões : Abortar, Repetir e Ignorar
    ''' </summary>
    suAbortaTentaContinua = &H2

    ''' <summary>
    ''' Exibe botões : Sim, Não e Cancelar
    ''' </summary>
    suSimNaoCancelar = &H3

    ''' <summary>
    ''' Exibe botões : Sim e Não
    ''' </summary>
    suSimNao = &H4

    ''' <summary>
    ''' Exibe botões : Repetir e Cancelar
    ''' </summary>
    suTentaNovamente = &H5


    ''' <summary>
    ''' Exibe botões : Abortar, Repetir e Ignorar
    ''' </summary>
    suOutrosBotoes = &H6

    ''' <summary>
    ''' Exibe botões : Ajuda e Ok
    ''' </summary>
    suAjuda = &H4000

    ''' <summary>
    ''' Exibe botões : SUExcelSaida
    ''' </summary>
    suSuExcelSaida = &H8000&

    ''' <summary>
    ''' Exibe mensagem com ícone [Exclamação]
    ''' </summary>
    suExclamacao = &H30

    ''' <summary>
    ''' Exibe mensagem com ícone [Informação]
    ''' </summary>
    suInformacao = &H40

    ''' <summary>
    ''' Exibe mensagem com ícone [Crítico]
    ''' </summary>
    suCritico = &H10

    ''' <summary>
    ''' Este botão será o default da mensagem
    ''' </summary>
    suPrimeiroBotao = &H0&

    ''' <summary>
    ''' Este botão será o default da mensagem
    ''' </summary>
    suSegundoBotao = &H100&

    ''' <summary>
    ''' Este botão será o default da mensagem
    ''' </summary>
    suTerceiroBotao = &H200&

    ''' <summary>
    ''' Este botão será o default da mensagem
    ''' </summary>
    suQuartoBotao = &H300&

    ' The kinds of message that frmMensagem shows (clsMensagem.Tipo): the button sets and icons above combined, and
    ' the sets whose captions the caller gives (Personalizado).
    suOKCancela = suOKCancel
    suSimNaoCancela = suSimNaoCancelar
    suQuestionamento = &H20
    suSimNaoQuestionamento = suSimNao Or suQuestionamento
    suPersonalizado = suOutrosBotoes
    suCriticoPersonalizado = suCritico Or suPersonalizado
    suQuestionamentoPersonalizado = suQuestionamento Or suPersonalizado
    suExclamacaoPersonalizado = suExclamacao Or suPersonalizado
    suInformacaoPersonalizado = suInformacao Or suPersonalizado
    OKCancelado = &H7
    suPersonalizadoBt2 = &H8
    OKCanceladoPersonal = &H9
End Enum

