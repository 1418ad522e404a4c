' The enumerations that the framework and its callers name, with the members they use. Where a value reaches a file,
' a database row or another program, it is the one that place reads (noted on the enum); the rest are plain sequences.

''' <summary>How supCreateRecordset opens a statement; 1-5 as dorsaBex.suTipoRecordset (019 also passes 2 and 4).</summary>
Public Enum TipoRecordset
    RECORDSET_DYNASET = 1
    RECORDSET_SNAPSHOT = 2
    RECORDSET_TABLE = 3
    RECORDSET_EXECUTE = 4
    RECORDSET_EXECUTESQL = 5
    RECORDSET_DYNAMIC = 6
End Enum

''' <summary>Database platform, as the INI's [DATABASE] PLATAFORMA (2 = SQL Server).</summary>
Public Enum Plataforma
    Access = 1
    SQLServer = 2
    Oracle = 3
End Enum

Public Enum TipoPlataforma
    tpSQLSERVER = Plataforma.SQLServer
End Enum

''' <summary>Excel's ColorIndex of its standard palette (the Excel path hands it on as is; 0 = none).</summary>
Public Enum enuIndiceCores
    PRETO = 1
    BRANCO = 2
    VERMELHO = 3
    VERDE_BRILHANTE = 4
    AZUL = 5
    AMARELO = 6
    ROSA = 7
    TURQUESA = 8
    VERMELHO_ESCURO = 9
    VERDE = 10
    AZUL_ESCURO = 11
    AMARELO_ESCURO = 12
    VIOLETA = 13
    AZUL_PETROLEO = 14
    CINZA_25 = 15
    CINZA_50 = 16
    AZUL_CEU = 33
    TURQUESA_CLARO = 34
    VERDE_CLARO = 35
    AMARELO_CLARO = 36
    AZUL_PALIDO = 37
    ROSA_CLARO = 38
    LAVANDA = 39
    MARROM_CLARO = 40
    AZUL_CLARO = 41
    VERDE_AGUA = 42
    LIMA = 43
    OURO = 44
    LARANJA_CLARO = 45
    LARANJA = 46
    CINZA_AZULADO = 47
    CINZA_40 = 48
    AZUL_PETROLEO_ESCURO = 49
    VERDE_MAR = 50
    VERDE_ESCURO = 51
    VERDE_OLIVA = 52
    MARROM = 53
    AMEIXA_ESCURO = 54
    INDIGO = 55
    CINZA_80 = 56
End Enum

''' <summary>Number format of a spreadsheet cell (0 = none).</summary>
Public Enum XL_FORMATO
    XL_PADRAO = 1
    XL_PADRAO1
    XL_PADRAO2
    XL_PADRAO3
    XL_MOEDA
    XL_MOEDA1
    XL_MOEDA2
    XL_MOEDA3
    XL_CONTABIL
    XL_CONTABIL1
    XL_CONTABIL2
    XL_CONTABIL3
    XL_HORA1
    XL_HORA2
    XL_DATA_HORA
    XL_DATA1
    XL_DATA2
    XL_DATA3
    XL_DATA4
    XL_DATA_EXTENSO
    XL_NUMERO_SIMPLES
    XL_PERSONALIZADO
End Enum

''' <summary>Font style of a spreadsheet cell (0 = regular).</summary>
Public Enum XL_ESTILO
    XL_NEGRITO = 1
    XL_ITALICO
    XL_SUBLINHADO
End Enum

''' <summary>Outer borders of a spreadsheet range (0 = none).</summary>
Public Enum XL_BORDAEXTERNA
    XL_BORDASUPERIOR = 1
    XL_BORDAINFERIOR
    XL_BORDAESQUERDA
    XL_BORDADIREITA
    XL_BORDASUPERIORINFERIOR
    XL_BORDAESQUERDADIREITA
    XL_BORDASUPERIORESQUERDA
    XL_BORDASUPERIORDIREITA
    XL_BORDAINFERIORESQUERDA
    XL_BORDAINFERIORDIREITA
    XL_BORDASUPERIORESQUERDADIREITA
    XL_BORDAINFERIORESQUERDADIREITA
    XL_BORDASUPERIORESQUERDAINFERIOR
    XL_BORDASUPERIORDIREITAINFERIOR
    XL_BORDASUPERIORESQUERDADIREITAINFERIOR
End Enum

''' <summary>Inner borders of a spreadsheet range (0 = none).</summary>
Public Enum XL_BORDAINTERNA
    XL_BORDAINT_HORIZONTAL = 1
    XL_BORDAINT_VERTICAL
    XL_BORDAINT_AMBAS
End Enum

''' <summary>Chart style of clsGrafico; a value no style knows keeps the chart as it is.</summary>
Public Enum enuEstiloGrafico
    GraficoPizza = 1
    GraficoBarrasVerticais2D
    GraficoBarrasVerticais2DObsoleto
    GraficoBarrasVerticais3D
    GraficoBarrasVerticais3DObsoleto
    GraficoBarrasHorizontais2DComLegenda
    GraficoBarrasHorizontais3DComLegenda
    GraficoLinhas
    GraficoLinhasObsoleto
    GraficoArea
    GraficoAreaObsoleto
    GraficoBarrasHorizontais2DSemLegenda
    GraficoBarrasHorizontais3DSemLegenda
    GraficoLinhasPolar
    GraficoBarrasHorizontais2DComplementares
    GraficoBarrasHorizontais3DComplementares
    GraficoBarrasVerticais2DComplementares
    GraficoBarrasVerticais3DComplementares
    GraficoBarrasHorizontais3DSobrepostas
    GraficoBarrasVerticais3DSobrepostas
End Enum

''' <summary>Page orientation, as the printer's (1 portrait, 2 landscape).</summary>
Public Enum enuOrientacao
    suRetrato = 1
    suPaisagem = 2
    Retrato = suRetrato
End Enum

''' <summary>Report output, as ParametrosRelatorio.inSaidaPadrao (1 printer, 2 file, 3 PDF); 4 exports the viewed report to PDF.</summary>
Public Enum enuTipoSaidaImpressao
    suImpressora = 1
    suArquivo = 2
    suImpressoraPDF = 3
    supdf = 4
End Enum

Public Enum enuOpcaoImpressao
    suImpressaoFrente = 1
End Enum

Public Enum enuFaceImpressao
    suFrente = 1
    suVerso = 2
End Enum

Public Enum enuVerificacaoFonte
    suVerificaTudo = 0
End Enum

''' <summary>Barcode of a report line (its number is written into the line as &lt;CODIGOBARRAS=n&gt;).</summary>
Public Enum enuCodigoBarras
    enuCode128 = 1
    enuIntercalado2de5 = 2
End Enum

Public Enum enuCodigoBarrasPDF
    suCodigoBarrasRegular = 1
    suCodigoBarras128C = 2
End Enum

' The settings of the PDF writer (clsPDF).
Public Enum enuUnidadeString
    suPontos = 1
    suMilimetros
    suCentimetros
End Enum

Public Enum enuVisaoPDF
    suEscondeMenu = 1
    suEscondeToolBar
    suEscondeJanelaUI
    suTituloDocumentoMenu
    suCentralizaJanela
    suJanelaFIT
End Enum

Public Enum enuOrientacaoPDF
    suRetratoPDF = 1
    suPaisagemPDF = 2
End Enum

Public Enum enuModoDesenho
    suNormalDesenho = 0
    suDesenho
    suBordaComDesenho
End Enum

Public Enum enuLayout
    suPadraoLayout = 0
    suUma
    suContinua
    suDuas
End Enum

Public Enum enuFonte
    suArial = 1
    suCourier
    suSymbol
    suTimes
    suZapfdingbats
End Enum

Public Enum enuEstiloFonte
    suNormal = 0
    suNegrito
    suItalico
    suNegritoItalico
    suSublinhado
End Enum

Public Enum enuCor
    suNenhumaCor = 0
    suPreto
    suAzul
End Enum

Public Enum enuAlinhamento
    suAlinhamentoEsquerda = 0
    suAlinhamentoDireita
    suAlinhamentoCentro
    suAlinhamentoJustificado
End Enum

Public Enum enuBordaCelula
    suNenhuma = 0
    suTodas
    suSuperior
    suInferior
    suEsquerda
    suDireita
End Enum

Public Enum enuEstiloLinha
    suContinuo = 0
    suTracejado1
    suTracejado2
    suTracejado3
End Enum

''' <summary>Column types of clsGridData.</summary>
Public Enum enuGridColumnType
    enuColString = 0
    enuColLong
    enuColCurrency
    enucolDate
    enuColTime
    enuColBoolean
    enuColCombo
    enuColImage
End Enum

''' <summary>Field types of clsContainer (its XML keeps the number).</summary>
Public Enum enuContainerDataType
    enuUnknown = 0
    enuString
    enuLong
    enuCurrency
    enuDate
    enuBoolean
    enuTime
    enuObject
    enuCalculado
End Enum

''' <summary>Filter operators of clsContainer (kept in its filter's Oper field).</summary>
Public Enum enuContainerComparisonOperator
    enuIgual = 0
    enuDiferente
    enuMaior
    enuMenor
    enuMaiorIgual
    enuMenorigual
    enuLikeIniciaCom
    enuLikeEntre
    enuLikeTerminaCom
    enuIn
    enuNotIn
End Enum

''' <summary>Kind of a macro action (SU_MacroAcao.Tipo); MacroAcaoMouse is the last (clsMacro.EnuCountMacroAcaoTipo).</summary>
Public Enum enuMacroAcao
    MacroAcaoNenhum = 0
    MacroAcaoAtalho
    MacroAcaoDigitacao
    MacroAcaoCaixaCombo
    MacroAcaoSequencia
    MacroAcaoFimSequencia
    MacroAcaoMensagem
    MacroAcaoLog
    MacroAcaoGrid
    MacroAcaoMouse
End Enum

''' <summary>Where a macro action's value comes from; MacroTipoValorExpressao is the last.</summary>
Public Enum enuMacroTipoValor
    MacroTipoValorFixo = 0
    MacroTipoValorCampo
    MacroTipoValorExpressao
End Enum

''' <summary>Button that closed frmMensagem.</summary>
Public Enum enumBotaoSelecionado
    OK = 1
    Cancelado
    Sim
    Nao
    Personalizado
End Enum

Public Enum enumIconesPadrao
    IcoCritico = 1
    IcoQuestionamento
    IcoExclamacao
    IcoInformacao
End Enum

Public Enum enumQuantidadeBotao
    Um = 1
    Dois
    Tres
End Enum

''' <summary>Picture of frmProgresso.</summary>
Public Enum enuImagemProgresso
    SemImagem = 0
    Impressao
    Processo
    Customizado
    Informacao
End Enum

''' <summary>Screens that clsAbertura.AbreForm opens.</summary>
Public Enum enuJanelaSistema
    suJanelaAutorizacaoTemporaria = 1
    mnuAutorizacaoTemporaria = suJanelaAutorizacaoTemporaria
End Enum

''' <summary>
''' How frmProgramasExternos opens: the list with its "Adicionar novo..." node (suPadrao, which the menu's Adicionar
''' opens as suAdiciona), or the programs past the menu's ten (suMais).
''' </summary>
Public Enum enuTipoJanela
    suPadrao = 0
    suMais
    suAdiciona = suPadrao
End Enum

Public Enum enuModoAberturaZip
    suNovo = 0
    suLeitura
End Enum

''' <summary>Where clsServidorCOM creates its objects.</summary>
Public Enum enuServidorCOM
    eServidorCOM = 0
    eServidorNET
    eServidorVB6
End Enum

''' <summary>Supplies the tpAutorizacao bits of AutorizacaoTemporaria_Menu: 1 entry, 2 saving, 4 deletion.</summary>
Public Enum enmAutorizacaoTemporaria_Acesso
    Entrada = 1
    Gravacao = 2
    EntradaGravacao = 3
    Exclusao = 4
    EntradaExclusao = 5
    ExclusaoGravacao = 6
    Todos = 7
End Enum

''' <summary>AutorizacaoTemporaria.inEstado, as clsSeguranca.VerificaAutorizacaoTemporaria writes it (4 = accesses used up).</summary>
Public Enum enmEstadoAutorizacaoTemporaria
    NuncaUtilizada = 0
    JaUtilizada = 1
    CorrompidaUsoAdulterado = 2
    ExpiradaPorTempo = 3
End Enum

''' <summary>Log.tpEvento, as frmEventos lists it (1..8).</summary>
Public Enum enumEventoLog
    Acesso = 1
    Saida = 2
    LoginExec = 3
    Logoff = 4
    Delete = 5
    AcaoInterna = 6
    DeleteNaoRemovivel = 7
    EntradaMalSucedida = 8
End Enum

''' <summary>Page size of the PDF writer; any other value is A4.</summary>
Public Enum enuFormatoPagina
    suA4 = 0
    suA3
    suA5
    suLetter
    suLegal
End Enum

''' <summary>Opening view of a PDF: 0 whole page, 1 page width, 2 actual size (clsPDF's OpenAction).</summary>
Public Enum enuVisualizacao
    suPagina = 0
    suCelula = 1
    suPadrao = 2
End Enum

''' <summary>Spreadsheet engine of modSUEXCEL (glfPlanilha).</summary>
Public Enum e_Tipo_Planilha
    EXCEL = 1
    OPENOFFICE = 2
    EPPLUS = 3
End Enum

''' <summary>Spreadsheet program chosen in the Parameters screen (Usuario.inPlanilha), as glfPlanilha.</summary>
Public Enum ModoPlanilhaEnum
    MicrosoftExcel = e_Tipo_Planilha.EXCEL
    OpenOffice = e_Tipo_Planilha.OPENOFFICE
End Enum

''' <summary>Document formatter (glbtpFormatador): 1 Word, 2 HTML, 3 OpenOffice.</summary>
Public Enum T_Formatador
    tpFor_MSWord = 1
    tpFor_HTML = 2
    tpFor_OpenOffice = 3
End Enum

''' <summary>Alignment of a report column's title and data (ListIndex of the Report Definition lists).</summary>
Public Enum enuAlinhaColunaTitulo
    Esquerda = 0
    Centro = 1
    Direita = 2
End Enum

Public Enum enuAlinhaColunaDados
    Esquerda = 0
    Centro = 1
    Direita = 2
End Enum

''' <summary>Printer attribute of supGravaUnicoAtributoImpressora (modSUCFGPRN's DM_ORIENTATION).</summary>
Public Enum enuAtributoImpressora
    Orientacao = 1
End Enum

''' <summary>ParametrosRelatorio.inOrientacao: 0 follows the printer, 1 portrait, 2 landscape.</summary>
Public Enum enuOrientacaoFolha
    suPadraoImpressora = 0
    suRetrato = 1
    suPaisagem = 2
End Enum

''' <summary>ParametrosRelatorio.inSaidaPadrao: 1 printer, 2 disk, 3 PDF.</summary>
Public Enum enuSaidaRelatorio
    I = 1
    D = 2
    PDF = 3
End Enum

''' <summary>Execution flags (suParametrosExecucao) under the names some callers use: the default execution.</summary>
Public Enum enuTipoBusca
    BUSCA_INTERATIVA = suParametrosExecucao.suExecucaoDefault
End Enum

Public Enum enuExecutaSQL
    enuSemLOG = suParametrosExecucao.suExecucaoDefault
End Enum

Public Enum enuOrigemDados
    OrigemLocal = suParametrosExecucao.suExecucaoDefault
End Enum

''' <summary>HorarioAcesso.tpHorarioAcesso and the entity type of clrGruposUsuarios' events: 1 user, 2 group.</summary>
Public Enum suTipoHorarioAcesso
    suUsuario = 1
    suGrupoUsuario = 2
End Enum

Public Enum suTipoUsuario
    suUsuario = 1
    suGrupoUsuario = 2
End Enum

''' <summary>Document management provider (Parametros "ProvedorGD"); 2 receives the published reports.</summary>
Public Enum eProvedorGestaoDocumentos
    eNenhum = 0
    eDocsManager = 2
End Enum

''' <summary>
''' What frmDetalhesExcecao's MostraJanela returns: OK (0) when the text is no exception's XML and the window is not shown,
''' so its caller shows the text in a message box; 1 debug; -1 once the user has closed the window.
''' </summary>
Public Enum DetalhesExcecaoResultado
    OK = 0
    Depurar = 1
End Enum

''' <summary>Form.Show modes.</summary>
Public Enum enumShowConstants
    vbModeless = 0
    vbModal = 1
End Enum

' The access and creation modes of the Win32 CreateFile.
Public Enum CreateFileAccess
    GENERIC_READ = &H80000000
    GENERIC_WRITE = &H40000000
End Enum

Public Enum CreateFileCreation
    CREATE_ALWAYS = 2
    OPEN_EXISTING = 3
End Enum

Namespace Suporte.Aplicacao
    ''' <summary>Where the program runs (Parametros "AmbienteGD"); RenteVex is a terminal-services client.</summary>
    Public Enum Ambiente
        Desktop = 0
        RenteVex = 1
    End Enum
End Namespace
