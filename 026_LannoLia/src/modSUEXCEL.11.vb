Option Strict Off
Option Explicit On

imports System.Math
imports VBLibrary
imports LannoLia.clsCore
Imports PrilaLio.DalvevioControls.WebControls

Partial Public Module modSUEXCEL
    'Variaveis utilizadas para facilitar a utilizacao do Open Office
    'Rotinas novas para conexão e manipulação de planilhas no OpenOffice
    Private Function zzzCriaObjeto(ByVal parClasse As String) As Object
        'Variaveis locais
        Dim locRetorno As Object
        'Inicializacao de variaveis locais
        locRetorno = Nothing
        'Faz o processo efetivo de criacao do objeto
        glfCoreReflection.forName(parClasse).CreateObject(locRetorno)
        'Retorna o objeto criado
        Return locRetorno
    End Function
    ''' <summary>
    ''' UNO structs such as PropertyValue must be created through core reflection, not with New.
    ''' </summary>
    Private Function zzzCriaPropriedade(ByVal parName As String, ByVal parValue As Object) As Object
        'Variaveis locais
        Dim locRetorno As Object
        '#############################################################################
        '         Criacao da variavel de retorno
        '#############################################################################
        locRetorno = zzzCriaObjeto("com.sun.star.beans.PropertyValue")
        ' Coloca o nome do argumento
        locRetorno.Name = parName
        ' Coloca o valor
        locRetorno.Value = parValue
        ' retorna o resultado
        Return locRetorno
    End Function
    ''' <summary>
    ''' An empty target frame name and zero search flags dispatch to the provider frame itself.
    ''' </summary>
    Private Sub zzzExecuteDispatch(ByVal parProvider As Object, ByVal parCommand As String, ByVal parProperties As Object)
        ' Locals
        Dim locComandosOpenOffice
        ' Create a DispatchHelper
        locComandosOpenOffice = glfServiceManager.CreateInstance("com.sun.star.frame.DispatchHelper")
        'Executa o comando
        locComandosOpenOffice.executeDispatch(parProvider, parCommand, "", 0, parProperties)
    End Sub
    Private Function zzzImprimePanoFundo() As Boolean
        ' The background is used only when the flag is nonzero, a path is given and that file
        ' exists.
        Return glfParametrosRelatorio.inImprimePanoFundo <> 0 AndAlso
               glfParametrosRelatorio.dsCaminhoFigura <> "" AndAlso
               supArquivoExiste(glfParametrosRelatorio.dsCaminhoFigura)
    End Function
    Private Sub zzzImprimePorPagina(ByVal parImprimirCabecalho As Boolean, ByVal parTitulo As String, ByVal parNomeCliente As String, ByVal parCentralizarPagina As Boolean, ByVal locUsarCabecalhoPadrao As Boolean)
        'Declara variaveis locais
        Dim locNumeroUltimaPagina As Short
        Dim locContaPaginas As Short
        Dim locPropertyValue(1) As Object
        Dim loapPages As Object
        'Inicializa variaveis locais
        loapPages = Nothing
        'Inicio do tratamento de erros
        On Error GoTo zzzImprimePorPagina_Erro
        'Verifica se esta gerando uma planilha para o OpenOffice
        If glfPlanilha = 2 Then
            'Verifica se existe controle de paginas de quebra de pagina na planilha
            'Carrega as linhas de paginas
            Dim locQuebrasPagina() As Object
            locQuebrasPagina = glfCalc.getCurrentController().getActiveSheet().getRowPageBreaks()
            For locIndice As Integer = 0 To VB6ArrayMethods.UBound6(locQuebrasPagina, 1)
                'Qualquer linha maior que a ultima (no caso a propria) e onde a pagina se encerra
                If locQuebrasPagina(locIndice).position > glfNumeroUltimaLinha Then
                    ' The page count is the index of the first row break that lies past the last
                    ' used row, plus one. For example, with breaks at rows 50, 100 and 150 and a
                    ' last row of 120, index 2 matches and 3 pages are printed. If no break lies
                    ' past the last row, the count stays 0 and nothing is printed.
                    locNumeroUltimaPagina = CShort(locIndice + 1)
                    Exit For
                End If
            Next
            'Efetua a impressao de todas as paginas
            For locContaPaginas = 1 To locNumeroUltimaPagina
                'Verifica se ha tratador de eventos e se foi descartado pelo usuário
                If glfTratadorEventos IsNot Nothing Then
                    ' If the handler returns False, the remaining pages are skipped. So is the
                    ' cleanup after the loop: the OpenOffice document is not marked unmodified or
                    ' disposed, and the Excel workbook is not saved again.
                    If Not glfTratadorEventos.Chama("ImpressaoPagina", glfPlanilha, locContaPaginas, locNumeroUltimaPagina) Then
                        'Aborta imprssao da planilha
                        Exit Sub
                    End If
                    'Verifica se eh para imprimir o cabecalho
                    If parImprimirCabecalho Then
                        zzzConfiguraCabecalhoRodapeOpenOffice(parTitulo, parNomeCliente, locUsarCabecalhoPadrao)
                    End If
                End If
                'Cira e preenche um array de propriedades com a planilha padrao
                'Efetua a impressao
                locPropertyValue(0) = zzzCriaPropriedade("Wait", True)
                ' Each print call covers exactly one page. Wait makes the call return only after
                ' the job is done, so the header set for the next page cannot reach one still
                ' printing.
                locPropertyValue(1) = zzzCriaPropriedade("Pages", CStr(locContaPaginas))
                CallByName(glfCalc, "print", VbMethod, locPropertyValue)
            Next
            'Checa se deve alterar o estado de modificacao do documento
            glfCalc.setModified(False)
            CallByName(glfCalc, "Dispose", VbMethod)
        ElseIf glfPlanilha = 1 Then
            'Coloca o MSExcel em estado silencioso para nao dar mensagens de aviso ao usuario
            glfExcel.DisplayAlerts = False
            'Salva o documento
            glfWorkBook.Save()
            'Coloca o MSExcel no estado normal
            glfExcel.DisplayAlerts = True
            'Fecha o documento atual no Excel
            glfWorkSheet = Nothing
            glfWorkBook.Close()
            glfWorkBook = Nothing
            'É preciso buscar o workbook dnovo, so no fechamento/abertura ele considera a modificacao do savePrny
            glfWorkBook = glfExcel.Workbooks.Open(glbNomeDoArquivo)
            glfWorkSheet = glfWorkBook.ActiveSheet
            'Usa esta tratativa pois no servidor o método Get.Document(50) não esta respondendo
            'Entao temos que usar essa tratativa
            'LIB 3770
            On Error Resume Next
            loapPages = glfWorkSheet.PageSetup.Pages
            ' The normal error handler must be restored here, or later errors would be silently
            ' skipped.
            On Error GoTo zzzImprimePorPagina_Erro
            If loapPages IsNot Nothing Then
                ' The count goes into a Short, so more than 32767 pages overflows into the error
                ' handler.
                locNumeroUltimaPagina = loapPages.Count
            Else 'Se não, tenta pelo modelo antigo, caso de erro, significa que é a versão online
                glfWorkSheet.Activate()
                ' Get.Document(50) counts the pages of the active sheet, so the worksheet is
                ' activated first.
                locNumeroUltimaPagina = CShort(glfExcel.ExecuteExcel4Macro("Get.Document(50)"))
            End If
            'Efetua a impressao pagina por pagina
            For locContaPaginas = 1 To locNumeroUltimaPagina
                'Verifica se ha tratador de eventos e se foi descartado pelo usuário
                If glfTratadorEventos IsNot Nothing Then
                    If Not glfTratadorEventos.Chama("ImpressaoPagina", glfPlanilha, locContaPaginas, locNumeroUltimaPagina) Then
                        'Aborta imprssao da planilha
                        Exit Sub
                    End If
                    'Verifica se eh para imprimir o cabecalho
                    If parImprimirCabecalho Then
                        zzzConfiguraCabecalhoRodapeExcel(parTitulo, parNomeCliente, parCentralizarPagina, locUsarCabecalhoPadrao)
                    End If
                End If
                '         Efetua a impressa0 pag por pag com seu cabecalho
                glfWorkSheet.PrintOut(locContaPaginas, locContaPaginas, 1)
            Next
            ' Coloca o MSExcel em estado silencioso para nao dar mensagens de aviso ao usuario
            glfExcel.DisplayAlerts = False
            ' SAlva o documento
            glfWorkBook.Save()
            ' Coloca o MSExcel no estado normal
            glfExcel.DisplayAlerts = True
        End If
        Exit Sub
zzzImprimePorPagina_Erro:
        ' Resume retries the failing statement when the handler returns True. Otherwise the sub
        ' ends without reporting failure.
        If zzzTrataExecucaoInterrompida(Err, "zzzImprimePorPagina") Then Resume
    End Sub
    Private Function zzzInicializaAmbiente(ByVal parNumeroRelatorio As Short, ByVal parParametros As String) As Boolean
        'Declara variaveis locais
        Dim locSaidaXLS As Short
        Dim locAposTitulo As Short
        Dim locNomeArquivo As String
        'Inicializa variaveis locais
        locNomeArquivo = ""
        'Efetua inicializacao padrao
        Try
            glfTitulo = ""
            glfCabecalho1 = ""
            glfCabecalho2 = ""
            glbNomeArquivoDisco = ""
            glbNumeroLinha = 1 'Linha de impressao Online = 1 (nao confundir com visuallinha)
            ' As the text reports do (modSUPRINT.7): a 99 left by a report cancelled before stops only that report.
            glbSaltouPagina = parNumeroRelatorio
            'Inicializa assinantes
            If Not supInStr(parParametros, "<NAO_EDITA_ASSINANTES>") Then glfAssinantes.DeleteAll()
            'LIB 8060
            'Cria area para receber nome da impressora
            glfNomeImpressora = String6(80, " ")
            'Recupera nome da impressora
            Dim locTamStringRecuperada As Short
            ' This reads the default printer from the [windows] section, with "*" returned when
            ' none is set. The value has the form name,driver,port, and the return is the number
            ' of characters copied into the 80-character buffer.
            locTamStringRecuperada = GetProfileString("windows", "device", "*", glfNomeImpressora, 80)
            ' Only the desktop aborts without a printer. On a server the report continues.
            If supAmbienteDesktop() AndAlso
               Trim(Left(glfNomeImpressora, locTamStringRecuperada)) = "*" Then
                'Sai do aplicativo e avisa ao usuario que nao ha impressora configurada
                'e para faze-la atraves da configuracao de impressora no prprio Windows
                supMsgBox("Não foi possível executar a impressão pois não existe impressora configurada para o seu equipamento." & vbCr & "Favor configurá-la através da função de configuração de impressoras do Windows.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
                'Aborta a saida dos dados
                Return False
            ElseIf InStr(glfNomeImpressora, ",") > 0 Then
                'Corta o nome no primeiro "," que aparecer depois de um nome simples
                glfNomeImpressora = Left(glfNomeImpressora, InStr(glfNomeImpressora, ",") - 1)
            End If
            'LIB 7778
            If glbnrOrientacao <> 1 And glbnrOrientacao <> 2 Then
                glbnrOrientacao = 1
            End If
            If supAmbienteDesktop() Then
                Load6(frmConfiguracoesRelatorioXLS)
                'Se for solicitada a impressao direta coloca no frame Saida apenas o tag DIRETO
                locSaidaXLS = CShort(Val(zzzRetornaConteudoTag("DIRETO", parParametros, "-1")))
                If locSaidaXLS <> -1 Then
                    frmConfiguracoesRelatorioXLS.Tag = "#DIRETO#"
                    frmConfiguracoesRelatorioXLS.optSaida(locSaidaXLS).Value = True
                End If
                'Coloca o nome do arquivo no formato default ou o que vier no parametro "Nome=
                'Para o OpenOfice
                If glbCaminhoPlanilha <> "" Then 'WSS 995
                    locNomeArquivo = glbCaminhoPlanilha 'WSS 995
                ElseIf glfParametrosRelatorio.dsNomeArquivo <> "" Then
                    locNomeArquivo = glfParametrosRelatorio.dsNomeArquivo
                    ' Everything after the last dot is replaced. For example, "Rel.xlsx" becomes
                    ' "Rel.xls". With no dot, Left returns "" and the name becomes just the
                    ' extension. A fixed spreadsheet path keeps its own extension.
                    locNomeArquivo = Left(locNomeArquivo, InStrRev(locNomeArquivo, ".")) & If(glfPlanilha = 2, "swc", "xls")
                End If
                'Efetua tratativa para exibir o codigo do usuario no nome do arquivo, se isto for especificado
                locNomeArquivo = Replace(locNomeArquivo, "@@@", Format6(glbCdUsuario, "000", 0, 0))
                frmConfiguracoesRelatorioXLS.mskNmArquivo.Text = locNomeArquivo
                ' The Tag keeps the extension of the proposed name.
                frmConfiguracoesRelatorioXLS.mskNmArquivo.Tag = System.IO.Path.GetExtension(locNomeArquivo)
                ' In direct mode, pressing OK in code skips showing the options dialog.
                If frmConfiguracoesRelatorioXLS.Tag = "#DIRETO#" Then 'LIB 5902
                    frmConfiguracoesRelatorioXLS.cmdOK.Value = True
                ElseIf frmConfiguracoesRelatorioXLS.Tag = "#PROTEGE#" Then
                    frmConfiguracoesRelatorioXLS.MostraJanela(parNumeroRelatorio, parParametros, glfAssinantes)
                Else
                    If glfParametrosRelatorio.inSaidaRelatorio = 1 Then 'LIB 5902
                        frmConfiguracoesRelatorioXLS.optSaida(1).Value = True
                    Else
                        frmConfiguracoesRelatorioXLS.optSaida(0).Value = True
                    End If
                    If glbCaminhoPlanilha <> "" Then 'WSS 995
                        ' With a fixed path, the file frame is disabled so the user cannot change
                        ' the name.
                        frmConfiguracoesRelatorioXLS.fraArquivo.Enabled = False 'WSS 964
                    End If
                    frmConfiguracoesRelatorioXLS.msknrMargemSuperior.Text = Format6(glbnrMargemSuperior, "#0.00", 0, 0)
                    frmConfiguracoesRelatorioXLS.msknrMargemEsquerda.Text = Format6(glbnrMargemEsquerda, "#0.00", 0, 0)
                    frmConfiguracoesRelatorioXLS.msknrMargemInferior.Text = Format6(glbnrMargemInferior, "#0.00", 0, 0)
                    frmConfiguracoesRelatorioXLS.msknrMargemDireita.Text = Format6(glbnrMargemDireita, "#0.00", 0, 0)
                    frmConfiguracoesRelatorioXLS.msknrMargemCabecSuperior.Text = glbnrMargemCabecSuperior
                    frmConfiguracoesRelatorioXLS.msknrMargemCabecInferior.Text = glbnrMargemCabecInferior
                    If glbnrOrientacao = 1 Then
                        frmConfiguracoesRelatorioXLS.optRetrato.Value = True
                        frmConfiguracoesRelatorioXLS.optPaisagem.Value = False
                    Else
                        frmConfiguracoesRelatorioXLS.optRetrato.Value = False
                        frmConfiguracoesRelatorioXLS.optPaisagem.Value = True
                    End If
                    'LIB 4665 - Início
                    If glbnrPaginaInicial > 0 Then
                        frmConfiguracoesRelatorioXLS.msknrPrimeiraPagina.Text = glbnrPaginaInicial
                        frmConfiguracoesRelatorioXLS.msknrPrimeiraPagina.Enabled = False
                    End If
                    ' The first page field is locked when the parameters carry PAGINAFINAL or lack
                    ' PAGINAATUAL.
                    If InStr(UCase(parParametros), "<@PAGINAFINAL@>") > 0 Or InStr(UCase(parParametros), "<@PAGINAATUAL@>") = 0 Then
                        frmConfiguracoesRelatorioXLS.msknrPrimeiraPagina.Enabled = False
                    End If
                    'LIB 4665 - Fim
                    frmConfiguracoesRelatorioXLS.Caption &= " (" & Trim(Str6(parNumeroRelatorio)) & ")"
                    glbPublicaTB = (supRetornaParametro(frmConfiguracoesRelatorioXLS.MostraJanela(parNumeroRelatorio, parParametros, glfAssinantes), "PUBLICA_TB", "") = "SIM")
                End If
            Else
                glbPublicaTB = False
                'LIB 5072
                'Coloca o nome do arquivo no formato default ou o que vier no parametro "Nome=
                If glbCaminhoPlanilha <> "" Then 'WSS 995
                    locNomeArquivo = glbCaminhoPlanilha 'WSS 995
                ElseIf glfParametrosRelatorio.dsNomeArquivo <> "" Then
                    locNomeArquivo = glfParametrosRelatorio.dsNomeArquivo
                End If
                'Efetua tratativa para exibir o codigo do usuario no nome do arquivo, se isto for especificado
                locNomeArquivo = Replace(locNomeArquivo, "@@@", Format6(glbCdUsuario, "000", 0, 0))
                ' On the server the extension is always forced to xlsx, including for the fixed
                ' spreadsheet path.
                locNomeArquivo = Left(locNomeArquivo, InStrRev(locNomeArquivo, ".")) & "xlsx"
                'LIB 5072 - Fim
                glbNomeDoArquivo = zzzObtemCaminhoXLSWeb(locNomeArquivo)
            End If
            If glbPublicaTB Then
                ' This takes the text between "<PUBLICA_TB|" and the next ">". For example,
                ' "<PUBLICA_TB|abc>" gives "abc".
                locAposTitulo = InStr(parParametros, "<PUBLICA_TB|") + Len6("<PUBLICA_TB|")
                glbParametrosTB = Mid(parParametros, locAposTitulo, InStr(locAposTitulo, parParametros, ">") - locAposTitulo)
            End If
            'Faz tratamento para saida para Previa OCX
            If glbSaltouPagina = 99 Or Len6(Trim(glbNomeDoArquivo)) = 0 Then
                Return False
            End If
            'LIB 7778 - Fim
            Return True
        Catch ex As Exception
            ' False is returned whether or not the handler stops execution.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function
End Module
