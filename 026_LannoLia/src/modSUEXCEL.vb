' Adds worksheets to a report spreadsheet and stores header and footer texts, branching on
' glfPlanilha to one of three back ends: a late-bound Calc object, a late-bound Excel workbook, or
' an EPPlus package. Module-level fields hold the state these routines share, such as the chosen
' back end and the interrupted-execution flag. The public constants give codes for the back end,
' window display states and output targets. supXLSAdicionaPlanilha does nothing once
' glfExecucaoInterrompida has been set.
Option Strict Off
Option Explicit On

Imports OfficeOpenXml

Partial Public Module modSUEXCEL
	''' <summary>
	''' Codes stored in glfPlanilha that select the back end; any other value makes
	''' supXLSAdicionaPlanilha add no sheet at all.
	''' </summary>
	Public Const PLANILHA_EXCEL As Short = 1
	Public Const PLANILHA_LIBRE As Short = 2
	Public Const PLANILHA_EPPLUS As Short = 3
	''' <summary>
	''' nCmdShow values for the ShowWindow declaration below.
	''' </summary>
	Public Const SW_SHOWMINIMIZED As Short = 2
	Public Const SW_SHOWMAXIMIZED As Short = 3
    Public Const SAIDA_VIDEO As Short = 0
    Public Const SAIDA_IMPRESSORA As Short = 1
    Public Const SAIDA_ARQUIVO As Short = 2
    Public Const SAIDA_PDF As Short = 3

    Public glbCaminhoPlanilha As String = ""
    Public glbNomeDoArquivo As String = ""
    Public glbQuebraPagina As String = ""
    Public glbImpressaoPorPagina As Boolean
    Public glbCabecColFim As Short
    Public glbCabecColIni As Short
    Public glbCabecLinFim As Short
    Public glbCabecLinIni As Short
    Public glbnrMargemCabecInferior As Double
    Public glbnrMargemCabecSuperior As Double
    Public glbnrMargemDireita As Double
    Public glbnrMargemEsquerda As Double
    Public glbnrMargemInferior As Double
    Public glbnrMargemSuperior As Double
    Public glbnrOrientacao As Short
    Public glbnrLinhasPorPagina As Short
    Public glbSaida As Short
    Friend glbGeracaoAlternativa As Boolean 'UPGRADE_NOTE: Declaração do membro alterada para evitar o erro de compilação BC30389. 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C4D317F4-CD95-4A3A-A2D6-A34055F2A417"'

    Private Const msoLanguageIDEnglishUS As Short = 1033
    Private Const msoLanguageIDSpanish As Short = 1034
    Private Const msoLanguageIDBrazilianPortuguese As Short = 1046
    Private Const msoLanguageIDUI As Short = 2

    Private glfAssinantes As New clsContainer

    Private glfCabecalhoCentral As String = ""
    Private glfCabecalhoDireito As String = ""
    Private glfCabecalhoEsquerdo As String = ""
    Private glfCabecalho1 As String = ""
    Private glfCabecalho2 As String = ""
    Private glfCabecCentro As String = ""
    Private glfCabecDireito As String = ""
    Private glfCabecEsquerdo As String = ""
	Private glfExcel As Object
	Private glfCalc As Object
	Private glfCoreReflection As Object
	Private glfDesktop As Object
	Private glfServiceManager As Object
	Private glfExecucaoInterrompida As Boolean
	Private glfhWnd As Integer
	Private glfMensagemExecucaoInterrompida As Boolean
	Private glfNomeImpressora As String = ""
	Private glfNumeroRepeteFim As Short
	Private glfNumeroRepeteInicio As String = ""
	Private glfNumeroUltimaLinha As Integer
	Private glfPacoteEPPlus As OfficeOpenXml.ExcelPackage
	Private glfParametrosRelatorio As typParametrosRelatorio
	Private glfPlanilha As Short
	Private glfPlanilhaAtual As Object
	Private glfRelatorioExecutando As Short
	Private glfRodapeCentral As String = ""
	Private glfRodapeDireito As String = ""
	Private glfRodapeEsquerdo As String = ""
	Private glfTamanhoFontePadrao As Single
	Private glfTitulo As String = ""
	Private glfTratadorEventos As IChamavel
	Private glfUltimaLinha As Boolean
	''' <summary>
	''' Win32 ShowWindow from user32, declared here with an Integer window handle.
	''' </summary>
	Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer

	
	''' <summary>
	''' parPosicao is used differently by each back end: Calc receives it as the insert position,
	''' Excel places the new sheet after the sheet at that index, and EPPlus ignores it and appends
	''' at the end.
	''' </summary>
	Public Sub supXLSAdicionaPlanilha(ByVal parPlanilha As String, ByVal parPosicao As Short)
		
		On Error GoTo Trata_Erro
		
		Dim objWorksheet As Object = Nothing
		
		' After an earlier error has marked the run as interrupted, further sheet additions are
		' skipped without any message.
		If glfExecucaoInterrompida Then
			Exit Sub
		End If
		
		If glfPlanilha = PLANILHA_LIBRE Then
			' Calc counts sheet positions from zero, whereas the Excel Worksheets collection used
			' below counts from one.
			glfCalc.Sheets.insertNewByName(parPlanilha, parPosicao)
		ElseIf glfPlanilha = PLANILHA_EXCEL Then 
			objWorksheet = glfWorkBook.Worksheets.Add(After:=glfWorkBook.Worksheets(parPosicao))
			objWorksheet.Name = parPlanilha
			' Copying the active sheet's Visible value keeps the new sheet hidden whenever the
			' active sheet is hidden.
			objWorksheet.Visible = glfWorkBook.ActiveSheet.Visible
			
			'Para liberar memoria, setar para nothing as variaveis de objeto globais
			objWorksheet = Nothing
        ElseIf glfPlanilha = PLANILHA_EPPLUS Then
            ' EPPlus appends the new sheet after the existing ones and raises an error if a sheet
            ' with that name already exists.
            glfEPPlusPlanilhaAtual.Workbook.Worksheets.Add(parPlanilha)
        End If
		 
		Exit Sub
		
Trata_Erro: 
		
		' If the handler returns True, Resume runs the failing statement again; otherwise the
		' routine ends without passing the error on.
		If zzzTrataExecucaoInterrompida(Err, "supXLSAdicionaPlanilha") Then
			Resume
		End If
	End Sub
	
	''' <summary>
	''' Reads six header and footer tags from parParametros. Each call receives the field's current
	''' value as its third argument, and its result overwrites that field. Every line assigns a
	''' different field, so the order of the calls does not matter.
	''' </summary>
	Public Sub supXLSGravaParametros(ByVal parParametros As String)
		glfCabecalhoEsquerdo = zzzRetornaConteudoTag("CABECALHOESQUERDO", parParametros, glfCabecalhoEsquerdo)
		glfCabecalhoCentral = zzzRetornaConteudoTag("CABECALHOCENTRAL", parParametros, glfCabecalhoCentral)
		glfCabecalhoDireito = zzzRetornaConteudoTag("CABECALHODIREITO", parParametros, glfCabecalhoDireito)
		glfRodapeEsquerdo = zzzRetornaConteudoTag("RODAPEESQUERDO", parParametros, glfRodapeEsquerdo)
		glfRodapeCentral = zzzRetornaConteudoTag("RODAPECENTRAL", parParametros, glfRodapeCentral)
		glfRodapeDireito = zzzRetornaConteudoTag("RODAPEDIREITO", parParametros, glfRodapeDireito)
	End Sub
	
End Module
