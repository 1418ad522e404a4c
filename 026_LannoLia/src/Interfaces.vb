' The contracts of the framework that its classes implement: the desktop/console back end (ISULIB), the forms with a
' controller, the self-tests, the chart and the event sinks. Members are those the implementers and callers use.

''' <summary>Back end of modTALMERIA: messages, forms and fields (clsTALMERIAWin, clsTALMERIAConsole).</summary>
Public Interface ISULIB
    Property BloquearEncerraAplicacao As Boolean
    Function supAbreArquivo(parForm As Object, parArquivo As String) As Integer
    Sub supAbreForm(parMenu As Object, parAction As Action)
    Sub supAbreFormModal(parControlador As SUControlador, parMetodo As String, parPermiteFechar As Boolean)
    Function supAmbienteDesktop() As Boolean
    Sub supAntesLogon()
    Sub supBaixaArquivo(parCaminho As String, parTipo As String)
    Function supCaminhoAplicacao() As String
    Function supCampoPreenchido(parCampo As Object) As Boolean
    Function supCampoPreenchidoAcao(parCampo As Object, parAction As Action) As Boolean
    Function supCampoPreenchidoTab(parCampo As Object, parObjetoTab As Object, parIndiceTab As Short) As Boolean
    Sub supChamadaRemota(parNome As String, ParamArray parArgumentos() As Object)
    Function supChamadaRemota(Of T)(parNome As String, ParamArray parArgumentos() As Object) As T
    Sub supChamaModulo(parCaminho As String, parCaption As String, parParametros As String)
    Sub supConsultaTabela(parTipoConsulta As String, parSQL As String, parLarguraJanela As Single, parDados As Object)
    Sub supEncerraAplicacao()
    Sub supEscondeProgresso()
    Function supExecutaShell(parComando As String, Optional parEstiloJanela As Short = 0) As Integer
    Sub supFechaForm(parForm As Object)
    Function supFechaTodosForms(parMensagem As String) As Boolean
    Function supFMsgBox(parMsg As String, parOpcoes As Integer, parOpcaoPadrao As Integer) As Integer
    Function supFMsgBoxEx(parMsg As String, parOpcoes As Integer, parOpcaoPadrao As Integer, parParametros As String) As Integer
    Sub supGravaTempoSessaoWeb(parMin As Integer)
    Sub supGravaVariavelSessaoWeb(parChave As String, parValor As String)
    Function supInicializaFormModal(Of TForm As ISUFormControlado(Of TControlador), TControlador As SUControlador)() As TControlador
    Function supInicializaGrafico() As IGrafico
    Function supInputBox(parRotulo As String, parTitulo As String, parPadrao As String, parParametros As String) As String
    Sub supLimpaForm(parForm As Object)
    Sub supLimpaObjetosForm(parForm As Object)
    Function supMapPath(parCaminho As String) As String
    Sub supMostraProgresso(parMsg As String, parTitulo As String)
    Sub supMsgBox(parMensagem As String, parEstilo As Integer, parTitulo As String)
    Function supOrientacaoRelatorio() As String
    Sub supProximoCampo(parForm As Object)
    Sub supRetiraEventosMouse()
    Function supRetornaErroTraduzido(parErro As Object) As String
    Function supRetornaTempoSessaoWeb() As String
    Sub supSendKeys(parString As String, parWait As Boolean)
    Sub supSMsgBox(parMsg As String, parOpcoes As Integer)
    Sub supSMsgBoxEx(parMsg As String, parOpcoes As Integer, parParametros As String)
    Function supTrataErro(parErr As Object) As Boolean
    Function supValidaCampo(parCampo As Object) As Boolean
    Function supValidacao(parCampo As Object) As Boolean
    Sub supVoltaCampo(parCampo As Object)
    Sub supVoltaCampoTab(parCampo As Object, parObjetoTab As Object, parIndiceTab As Short)
End Interface

''' <summary>A form that works through a controller (clr*) of type T.</summary>
Public Interface ISUFormControlado(Of T)
    ReadOnly Property Controlador As T
    Function CriaAssociaControlador() As T
End Interface

''' <summary>A class that carries its own check (modXTestes).</summary>
Public Interface ITestavel
    Sub Testa()
End Interface

''' <summary>A chart built item by item and shown (clsGrafico).</summary>
Public Interface IGrafico
    Property Estilo As enuEstiloGrafico
    Property Titulo As String
    Property Rodape As String
    Property Legenda As Boolean
    Property Mascara As String
    Property NumeroSeries As Short
    Property DadosGrafico As Grafico
    Sub AdicionaItem(parSerie As Short, parDescricao As String, ParamArray parValor() As Object)
    Sub AdicionaItemMetodoAntigo(parLinha As String)
    Sub AdicionaLegenda(parSerie As Short, parLegenda As String)
    Sub MostraGrafico()
End Interface

''' <summary>An event sink that the program calls by event name (tracking, spreadsheet pages); False stops the caller.</summary>
Public Interface IChamavel
    Function Chama(parEvento As String, ParamArray parParametros() As Object) As Boolean
End Interface
