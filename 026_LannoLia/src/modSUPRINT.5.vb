' Drives page layout and the end of a report run through shared module state: the current printer
' object, the open output file number, the line and page counters and the report parameters.
' supImpressao is the per-line entry point: it writes a line to the printer or to the output file
' and counts it. On a form feed or a full page it prints the footer, and it calls
' supImprimeCabecalhos to start the next page. supImprimeCabecalhos advances the page number,
' emits margin, title and header lines, and on first use derives the lines per page from the
' height those headers took. supFinalizaRelatorio comes last: it adds the closing text and final
' footer, closes the file or print job, sends the output to preview, raw PCL printing, PDF
' conversion or publishing, and writes back printer settings.
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports LibGraficoWin
Imports LannoLia.modSUCFGPRN
Imports Newtonsoft.Json
Imports LannoLia.clsLibServidor
Imports VBLibrary
Imports OfficeOpenXml
Imports System.Net.Mail
Imports LannoLia.clsControleEnvioBuscaParcial
Imports OtpNet
Imports System.Xml.Serialization

Partial Public Module modSUPRINT
    ''' <summary>
    ''' True when the current printer object is the PDF implementation; supFinalizaRelatorio uses
    ''' this to decide whether to publish, dispose and replace that object.
    ''' </summary>
    Function supEhImpressoraPDF() As Boolean
        supEhImpressoraPDF = TypeOf Impressora Is clsImpressoraPDF
    End Function
    ''' <summary>
    ''' Under On Error Resume Next a failing step does not stop the routine, so later cleanup such
    ''' as closing the progress form still runs; the only explicit error test is after opening the
    ''' PCL file, and a file number of -1 means there is nothing to finish.
    ''' </summary>
    Public Sub supFinalizaRelatorio(Optional ByVal parConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing)
        'Exibe o rodapé final, fecha o arquivo de saída e imprime, se necessário
        Dim lngLen As Integer
        Dim hPrinter As IntPtr
        Dim inNumeroBytes As Short
        Dim strFontName As New VB6FixedString(1)
        Dim inIndice As Integer
        Dim intRetorno As Short
        Dim udtDocInfo As DOC_INFO_1
        Dim strNomeImpressora As String
        Dim lngRet As Integer
        Dim strImpressao As String
        Dim objImpressora As clsImpressoraPDF
        Dim inUnidade As Short
        Dim objSeguranca As clsSeguranca
        ' The security object is created up front but used only when the report parameters ask for
        ' a signature on the output file.
        objSeguranca = New clsSeguranca
        On Error Resume Next

        If glfNumeroFile = -1 Then Exit Sub

        glbNaoExibirMensagemEstouroLinha = False

        ' Word wrap is first called with False to count the lines the closing text needs; if that
        ' exceeds the lines left, a form feed goes through supImpressao so the text starts on a
        ' fresh page, and the second call with True prints it.
        If Trim(glfParametrosRelatorio.dsTextoFinal) <> "" And ((Not IsNull6(glfParametrosRelatorio.dsTextoFinal))) Then

            ' Columns per line are the usable width divided by the width of "R": a width of 12000
            ' units and an "R" of 120 units give 100 columns, with Fix dropping any remainder.
            inUnidade = (Impressora.ScaleWidth - Impressora.ScaleLeft) 'Calcula a quantidade de unidades disponíveis em uma linha
            inUnidade = Fix(inUnidade / Impressora.TextWidth("R")) 'e em função do "R", calcula a quantidade de colunas disponíveis

            If supWordWrapString(glfParametrosRelatorio.dsTextoFinal, inUnidade, 0, False) > glbLinhasRestantes Then
                strImpressao = Chr6(CShort(12))
                supImpressao(strImpressao, glfNumeroFile, "")
            End If

            glbErro = supWordWrapString(glfParametrosRelatorio.dsTextoFinal, inUnidade, 0, True)
        End If

        ' The footer is skipped when the last printed line already broke the page, because
        ' supImpressao printed that page's footer itself, and when the run was cancelled.
        If Not (glbRelatorioCancelado) And Not (glbSaltouPagina) Then
            supImprimeRodape(glfNumeroFile)
        End If

        ' A positive file number means output went to a disk file, which is closed before the
        ' signature step reads it; otherwise output went to the printer, whose document is
        ' discarded on cancel or ended normally.
        If glfNumeroFile > 0 Then 'Imprime em arquivo
            FileClose6(glfNumeroFile)
            If glfParametrosRelatorio.inUtilizaAssinatura Then
                If Not supEhDLL() Then
                    frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Realizando a assinatura do arquivo"
                    frmCancelaRelatorio.lblPrimeiraLinha(0).Refresh()
                End If
                objSeguranca.InsereAssinaturaMD5Arquivo(glbNomeArquivoDisco)
                objSeguranca = Nothing
            End If
        ElseIf glbRelatorioCancelado Then
            Impressora.KillDoc()
        Else
            Impressora.EndDoc()
        End If

        If glfParametrosRelatorio.inSaidaRelatorio = 1 And Not glfDesconsiderarCopias Then
            zzzAlteraNumeroCopias(glfNrCopias)
        End If

        ' A zero paper size leaves the printer's paper size as it is.
        If glfTamanhoPapel <> 0 Then
            Impressora.PaperSize = glfTamanhoPapel
        End If

        supMouseDefault()

        ' The progress form is unloaded and the running flag cleared before the cancel check, so
        ' both happen even for a cancelled run; preview, PCL printing, PDF conversion, orientation
        ' and default printer handling and PDF publishing below run only for completed reports.
        Unload6(frmCancelaRelatorio)
        glfRelatorioExecutando = False

        If glbRelatorioCancelado Then Exit Sub

        If glfParametrosRelatorio.inSaidaRelatorio = enuSaidaRelatorio.D Then
            If glfVisualizaRelatorio Then
                supMouseDefault()
                ' The preview is modal when PCL printing follows or when the RelatorioNaoModal
                ' property is not set; a modal preview returns only after it closes, before the
                ' PCL block below deletes the disk file.
                supVisualizacaoRelatorio(glbImprimeRelatorioPCL OrElse (Not CBool(supRetornaPropriedade("RelatorioNaoModal", False))), glbNomeArquivoDisco)
            End If
        End If

        If glbImprimeRelatorioPCL Then 'Imprime via PCL
            ' glbFontName here holds the path of the PCL file converted from the report file; it
            ' then serves as the job name and as the file streamed to the printer, and is deleted
            ' at Saida.
            glbFontName = supConverteFormatoRELparaPCL
            ' A name starting with "\\" is a network printer path used as is; any other name must
            ' resolve to a port, and an empty glfLinhaTrabalho skips printing while still deleting
            ' both files.
            If Left(glfNomeImpressora, 2) <> "\\" Then
                If Not supCarregaDrivePortaImpressora(glfNomeImpressora, glfLinhaDetalhe, glfLinhaTrabalho) Then
                    supSMsgBox("Não foi possível determinar a porta de impressão da impressora " & glfNomeImpressora, vbExclamation)
                    glfLinhaTrabalho = ""
                End If
            Else
                glfLinhaTrabalho = glfNomeImpressora
            End If

            If glfLinhaTrabalho <> "" Then

                Dim intCopiasImpressao As Integer

                ' The PCL file is sent once per copy, each copy as its own spooler job; when
                ' copies are ignored a single job is sent.
                If Not glfDesconsiderarCopias Then
                    intCopiasImpressao = glfParametrosRelatorio.nrCopias
                Else
                    intCopiasImpressao = 1
                End If
                For intRetorno = 1 To intCopiasImpressao
                    strImpressao = Impressora.DeviceName
                    ' Each failure below releases what has been acquired so far (open file, page,
                    ' document, printer handle) in reverse order before jumping to Saida, and a
                    ' failure in any copy abandons the remaining copies.
                    If OpenPrinter(strImpressao, hPrinter, IntPtr.Zero) = 0 Then
                        supSMsgBox("Não foi possível encontrar a impressora. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    udtDocInfo.pDocName = glbFontName
                    udtDocInfo.pOutputFile = ""
                    ' The RAW data type makes the spooler pass the PCL bytes to the printer
                    ' unchanged.
                    udtDocInfo.pDatatype = "RAW"
                    'Cria o trabalho de impressão
                    lngRet = StartDocPrinter(hPrinter, 1, udtDocInfo)
                    If lngRet = 0 Then
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível criar o trabalho de impressão. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    'Inicializa a página de impressão. Todo envio de dados deve ocorrer entre a chamada
                    'desta API e a chamada da API EndPagePrinter
                    If StartPagePrinter(hPrinter) = 0 Then
                        EndDocPrinter(hPrinter)
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível iniciar a página de impressão. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    ' The file is read through a one-character fixed string, so the loop runs LOF6
                    ' times and each WritePrinter call sends one character; a 5000-byte file means
                    ' 5000 calls.
                    inNumeroBytes = FreeFile6(0)
                    ' The error number is cleared before the open because, with On Error Resume
                    ' Next active, a leftover error from an earlier step would otherwise be read
                    ' as an open failure.
                    Err().Number = 0
                    FileOpen6(inNumeroBytes, glbFontName, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, -1)

                    If Err().Number > 0 Then
                        EndPagePrinter(hPrinter)
                        EndDocPrinter(hPrinter)
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível abrir o arquivo " & glbFontName & ". O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    'Repete até o final do arquivo
                    For inIndice = 1 To LOF6(inNumeroBytes)
                        'Obtém um registro. O número de registro é opcional, se for omitido é usado o
                        'registro seguinte ao último acessado (com GET). Pode começar com qualquer registro;

                        FileGet6(inNumeroBytes, strFontName, -1, False, False)

                        'Envia o dado para impressão
                        If WritePrinter(hPrinter, strFontName.Value, Len6(strFontName.Value), lngLen) = 0 Then
                            FileClose6(inNumeroBytes)
                            EndPagePrinter(hPrinter)
                            EndDocPrinter(hPrinter)
                            ClosePrinter(hPrinter)
                            supSMsgBox("Não foi possível enviar os dados para a impressora. O relatório não será impresso.", vbExclamation)
                            GoTo Saida
                        End If
                    Next

                    FileClose6(inNumeroBytes)

                    'Envia o dado para impressão
                    strFontName.Value = Chr(27) 'Comando para resetar a impressora
                    ' The two-character reset sequence is sent as two separate one-character
                    ' writes after the file, and only then are the page and document ended.
                    If WritePrinter(hPrinter, strFontName.Value, Len6(strFontName.Value), lngLen) = 0 Then
                        EndPagePrinter(hPrinter)
                        EndDocPrinter(hPrinter)
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível enviar os dados para a impressora. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    strFontName.Value = "E" 'Sai do comando PCL
                    If WritePrinter(hPrinter, strFontName.Value, Len6(strFontName.Value), lngLen) = 0 Then
                        EndPagePrinter(hPrinter)
                        EndDocPrinter(hPrinter)
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível enviar os dados para a impressora. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If
                    If EndPagePrinter(hPrinter) = 0 Then
                        EndDocPrinter(hPrinter)
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível terminar a página de impressão. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If
                    If EndDocPrinter(hPrinter) = 0 Then
                        ClosePrinter(hPrinter)
                        supSMsgBox("Não foi possível terminar o trabalho de impressão. O relatório não será impresso.", vbExclamation)
                        GoTo Saida
                    End If

                    ClosePrinter(hPrinter)
                Next
            End If
Saida:
            ' Both the report file and the converted PCL file are deleted on every path that
            ' reaches this label, whether all copies printed or a step failed.
            supExcluiArquivo(glbNomeArquivoDisco)
            supExcluiArquivo(glbFontName)
        ElseIf glfParametrosRelatorio.inSaidaRelatorio = enuSaidaRelatorio.PDF And Not (parConfiguracaoRelatorio Is Nothing) Then
            supConverteFormatoRELparaPDF(parConfiguracaoRelatorio, 1, Nothing)
            supExcluiArquivo(glbNomeArquivoDisco)
        End If
        ' Unless the report uses the printer's own default orientation, the printer's orientation
        ' attribute is set from glfOrientacao: 2 writes landscape, 1 portrait, and any other value
        ' writes nothing.
        If glfParametrosRelatorio.inOrientacao <> enuOrientacaoFolha.suPadraoImpressora Then
            If glfOrientacao = 2 Then
                If supGravaUnicoAtributoImpressora(glfNomeImpressora, enuAtributoImpressora.Orientacao, enuOrientacaoFolha.suPaisagem) Then
                End If
            ElseIf glfOrientacao = 1 Then
                supGravaUnicoAtributoImpressora(glfNomeImpressora, enuAtributoImpressora.Orientacao, enuOrientacaoFolha.suRetrato)
            End If
        End If
        ' A non-empty glfNmImpressoraPadrao is made the system default printer; failure only shows
        ' a warning.
        If glfNmImpressoraPadrao <> "" Then
            If Not supTornaImpressoraPadrao(glfNmImpressoraPadrao) Then
                supSMsgBox("Não foi possível determinar a impressora cadastrada como padrão.", vbExclamation)
            End If
        End If
        ' For PDF output the produced file is published, passed to supPublicaTB when glbPublicaTB
        ' is set, and downloaded outside the desktop environment; the PDF printer object is then
        ' disposed and replaced by a new clsImpressoraClass.
        If supEhImpressoraPDF() Then
            objImpressora = Impressora
            Call zzzPublicaGD(objImpressora.Arquivo, glfParametrosRelatorio, glfAssinantes)

            If glbPublicaTB Then
                supPublicaTB(objImpressora.Arquivo, "PDF", glbParametrosTB)
            End If

            If Not supAmbienteDesktop() Then
                supBaixaArquivo(objImpressora.Arquivo, "application/pdf")
            End If

            objImpressora.Dispose()
            objImpressora = Nothing
            Impressora = Nothing
            Impressora = New clsImpressoraClass
        End If
        glbDefinicaoAtributosImpressoraAtiva = False
        supMouseDefault()
    End Sub
    ''' <summary>
    ''' Returns True only when this line filled the page, after the footer was printed and
    ''' glbSaltouPagina set; it returns False for normal lines, form feeds, cancellation and errors.
    ''' parLinhaImpressao is ByRef and is reset to 132 spaces after use, handing the caller a blank
    ''' buffer.
    ''' </summary>
    Public Function supImpressao(ByRef parLinhaImpressao As String, ByVal parNumeroFile As Short, ByVal parParametro As String) As Boolean
        'Imprime uma determinada linha, controlando o número de linhas por página e exibindo
        'o cabecalho, se necessário

        Try
            ' Cleared on each call so glbSaltouPagina reports a page break caused by this call
            ' only; supFinalizaRelatorio reads it to avoid a second footer.
            glbSaltouPagina = 0
            supVerificaCancelamento()

            If glbRelatorioCancelado Then
                Return (False)
            End If

            ' A form feed closes the current page and opens the next instead of being printed; the
            ' footer is skipped while glbNumeroLinha holds -1000, the value supImprimeCabecalhos
            ' sets at its start.
            If parLinhaImpressao = vbFormFeed Then 'Salto de Página
                If glbNumeroLinha <> -1000 Then 'Se não acabou de imprimir um cabeçalho
                    supImprimeRodape(parNumeroFile)
                End If

                frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Gerando a página " & Trim(Str6(glbNumeroPagina)) & " do relatório"
                frmCancelaRelatorio.lblPrimeiraLinha(0).Refresh()

                ' On the printer a new page is started; for file output the form feed record is
                ' written only when double-sided printing is off, or when this is the back face
                ' and the back layout is fixed.
                If glfDeveSaltarPagina Then
                    If parNumeroFile = 0 Then
                        Impressora.NewPage()
                    Else
                        If glfImpressaoFrenteVerso.Habilitada = False Or (glfFaceImpressao = enuFaceImpressao.suVerso And glfImpressaoFrenteVerso.VersoFixo) Then
                            zzzPrint(parNumeroFile, PARM_PCL & Chr6(CShort(12)))
                        End If
                    End If
                End If
                parLinhaImpressao = Space(132)
                supImprimeCabecalhos()
                glbSaltouPagina = True
                Return (False)

            End If

            ' When the previous call asked for composition (fw nonzero), this line is overlaid
            ' onto the text accumulated in fv: fv is padded to the new length and the trimmed text
            ' is written at its own column. fv "ABC" and the line "     XY" give "ABC  XY", with
            ' XY written from column 6.
            If fw <> 0 Then
                If Len6(parLinhaImpressao) > Len6(fv) Then
                    fv = fv & Space(Len6(parLinhaImpressao) - Len6(fv))
                End If
                If Len6(Trim(parLinhaImpressao)) > 0 Then
                    Mid(fv, Len6(parLinhaImpressao) - Len6(LTrim(parLinhaImpressao)) + 1, Len6(Trim(parLinhaImpressao))) = Trim(parLinhaImpressao)
                End If
            Else
                fv = parLinhaImpressao
            End If

            ' fw comes from this call's parameter, so it decides both how this line is printed
            ' below and whether the next call composes onto fv.
            fw = supInStr(parParametro, VOLTA_INICIO_LINHA)
            Impressora.FontTransparent = True
            ' A transparent font and the transparent background mode on the device context keep
            ' overlaid text from painting over what is already drawn.
            SetBkMode(Impressora.hDC, 1)

            If parNumeroFile = 0 Then 'Imprime na impressora
                If ((InStr(parParametro, NEGRITO)) And (glbImprimeNegrito)) Then
                    Impressora.FontBold = True
                End If

                ' With composition pending, fv is drawn now only when glbNuncaFazComposicao is
                ' set; otherwise nothing is drawn and fv keeps accumulating. A normal line is
                ' printed and Y moves down by glbDiferencaSaltoLinha only if that stays within the
                ' page height.
                If fw <> 0 Then 'Deve imprimir a seguinte linha de impressão com todo o conteúdo da string fv
                    If glbNuncaFazComposicao Then
                        Impressora.Imprime(Space(glbMargemEsquerda) & supConverteAcento(fv), False)
                        Impressora.CurrentX = 0
                    End If
                Else
                    Impressora.Imprime(Space(glbMargemEsquerda) & supConverteAcento(fv), True)
                    If Impressora.CurrentY + glbDiferencaSaltoLinha <= Impressora.Height Then
                        Impressora.CurrentY += glbDiferencaSaltoLinha
                    End If
                End If

                ' Bold is switched off after each line, so NEGRITO affects only the line it is
                ' passed with.
                Impressora.FontBold = False

            Else 'Imprime em arquivo

                ' For file output, a parameter containing IMPRIME_PCL marks the composed text as a
                ' raw PCL block: it is written tagged "<PCL>" only in PCL mode, and in either case
                ' the normal text write is skipped. Any other parameter is written as a command
                ' record before the text.
                If parParametro <> "" Then
                    If supInStr(parParametro, IMPRIME_PCL) Then
                        If glbImprimeRelatorioPCL Then
                            zzzPrint(parNumeroFile, PARM_PCL & "<PCL>" & fv)
                        End If
                        GoTo ProximaLinha
                    End If
                    zzzPrint(parNumeroFile, PARM_PCL & parParametro) 'Envia os comandos PCL para o arquivo
                End If

                ' A font record is written only when the printer font differs from the last one
                ' written, and the cached name and size are updated so each change appears once.
                If Impressora.FontName <> glfFontName Or Impressora.FontSize <> glfFontSize Then
                    zzzPrint(parNumeroFile, PARM_PCL & PARM_PCL & "<" & Trim(Impressora.FontName) & "> <" & Trim(Impressora.FontSize) & ">")
                    glfFontName = Impressora.FontName
                    glfFontSize = Impressora.FontSize
                End If

                ' File output writes parLinhaImpressao, not the composed fv, prefixed by the left
                ' margin spaces.
                zzzPrint(parNumeroFile, Space(glbMargemEsquerda) & supConverteAcento(parLinhaImpressao))

            End If

ProximaLinha:
            parLinhaImpressao = Space(132)

            ' Remaining lines are computed before the counter advances: with 60 lines per page and
            ' glbNumeroLinha at 58, 2 remain. supFinalizaRelatorio compares this with the wrapped
            ' closing text.
            glbLinhasRestantes = glfLinhasPorPagina - glbNumeroLinha

            If (Not fw) And (Not glfSemConceitoLinhas) Then
                glbNumeroLinha = glbNumeroLinha + 1
            End If

            ' With 60 lines per page, the line that moves the counter from 60 to 61 prints the
            ' footer and returns True.
            If glbNumeroLinha > glfLinhasPorPagina Then
                glbSaltouPagina = True
                supImprimeRodape(parNumeroFile)
                Return (True)
            End If
            Return (False)

        Catch objException As Exception
            If Not glbRelatorioCancelado Then
                supSMsgBox("Não foi possível efetuar a impressão. A operação foi cancelada pelo usuário ou ocorreu algum problema técnico na impressora.", vbExclamation)
            End If
            glbRelatorioCancelado = True
            Return (False)
        End Try

    End Function
    ''' <summary>
    ''' supImpressao calls this after each form feed. Header line heights are summed in
    ''' intTamanhoDoTopo so that, while the report has no fixed lines per page, the count can be
    ''' derived; the result is stored back into the parameters, so later pages reuse it.
    ''' </summary>
    Public Sub supImprimeCabecalhos()
        'Imprime os cabeçalhos da página
        Dim intUnidade As Short
        Dim intTamanhoDoTopo As Decimal
        Dim intTttt As Short
        Dim parString As String = ""

        Try
            glbNumeroPagina = glbNumeroPagina + 1
            ' -1000 marks the header as in progress for supImpressao's form feed check; it is
            ' replaced by 1 once all header lines are out, so data lines on each page are counted
            ' from 1.
            glbNumeroLinha = -1000
            intTamanhoDoTopo = 0
            ' Odd pages give 1 and even pages 0; this face value selects the duplex macro below
            ' and the form feed rule in supImpressao.
            glfFaceImpressao = glbNumeroPagina Mod 2

            If glfImpressaoFrenteVerso.Habilitada And Not (glfImpressaoFrenteVerso.VersoFixo) Then
                glbFaceImpressao = glfFaceImpressao
            End If

            ' File output gets "<I>" before and "<F>" after the header lines, bracketing them in
            ' the file.
            If glfNumeroFile > 0 Then
                zzzPrint(glfNumeroFile, PARM_PCL & "<I>")
            End If

            ' Only when glbSequenciaPCL is not empty, in PCL mode each page starts with a PCL
            ' record: with duplex, front pages and fixed-back layouts use MacroFrente and other
            ' pages MacroVerso; without duplex glbSequenciaPCL itself is used.
            If (glbImprimeRelatorioPCL) And (glbSequenciaPCL <> "") Then
                parString = PARM_PCL & "<PCL>"
                If glfImpressaoFrenteVerso.Habilitada Then
                    If (glfFaceImpressao = enuFaceImpressao.suFrente) Or glfImpressaoFrenteVerso.VersoFixo Then
                        parString = parString & glfImpressaoFrenteVerso.MacroFrente
                    Else
                        parString = parString & glfImpressaoFrenteVerso.MacroVerso
                    End If
                Else
                    parString = parString & glbSequenciaPCL
                End If

                zzzPrint(glfNumeroFile, parString)
            End If

            ' The background picture is loaded into the progress form's picture box and printed
            ' from there at the configured position and size; a failure only warns and the header
            ' continues.
            If Trim(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
                frmCancelaRelatorio.picFigura.Picture = LoadPicture6(glfParametrosRelatorio.dsCaminhoFigura, Nothing, Nothing, Nothing, Nothing)

                frmCancelaRelatorio.picFigura.Tag = glfParametrosRelatorio.dsCaminhoFigura

                If Not supImprimeFiguraComID(frmCancelaRelatorio.picFigura, CSng(glfParametrosRelatorio.vlCoordenadaXFigura), CSng(glfParametrosRelatorio.vlCoordenadaYFigura), CSng(glfParametrosRelatorio.vlComprimentoFigura), CSng(glfParametrosRelatorio.vlAlturaFigura), "CABECALHO", 1) Then
                    supSMsgBox("Ocorreu um erro durante a impressão do pano de fundo do relatório.", vbExclamation)
                End If
            End If

            ' Each top margin line adds one line height to intTamanhoDoTopo: glfTamanhoUmaLinha
            ' when glbDiferencaSaltoLinha is positive, otherwise the height of "R" in the current
            ' font.
            For glbInd = 1 To glbMargemSuperior
                supImprimeLinha(" ", "")
                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
            Next

            If Trim(glfTitulo) <> "" Then
                glfLinhaTrabalho = glfTitulo
                supVerificaParametrosDefault(glfLinhaTrabalho)
                ' Each header block picks its own font, falling back to the defaults when the
                ' parameter is empty or Nothing, and is followed by its configured count of blank
                ' lines, each also added to the top height.
                Impressora.FontName = If(glfParametrosRelatorio.dsFonteDoTitulo = "", glfFonteDefault, glfParametrosRelatorio.dsFonteDoTitulo)
                Impressora.FontSize = If(glfParametrosRelatorio.nrTamanhoFonteTitulo = Nothing, glfTamanhoFonteDefault, glfParametrosRelatorio.nrTamanhoFonteTitulo)

                supImprimeLinha(glfLinhaTrabalho, NEGRITO)
                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))

                glbInd = glfParametrosRelatorio.nrLinhaAposTitulo
                Do While glbInd <> 0
                    glfLinhaTrabalho = ""
                    supImprimeLinha(glfLinhaTrabalho, "")
                    intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
                    glbInd = glbInd - 1
                Loop
            End If

            If Trim(glfCabecalho1) <> "" Then
                glfLinhaTrabalho = glfCabecalho1

                supVerificaParametrosDefault(glfLinhaTrabalho)

                Impressora.FontName = If(glfParametrosRelatorio.dsFonteCabecalhoLinha1 = "", glfFonteDefault, glfParametrosRelatorio.dsFonteCabecalhoLinha1)
                Impressora.FontSize = If(glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha1 = Nothing, glfTamanhoFonteDefault, glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha1)

                supImprimeLinha(glfLinhaTrabalho, NEGRITO)
                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))

                glbInd = glfParametrosRelatorio.nrLinhasAposCabecalhoLinha1
                Do While glbInd <> 0
                    glfLinhaTrabalho = ""
                    supImprimeLinha(glfLinhaTrabalho, "")
                    intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
                    glbInd = glbInd - 1
                Loop
            End If

            If Trim(glfCabecalho2) <> "" Then
                glfLinhaTrabalho = glfCabecalho2

                supVerificaParametrosDefault(glfLinhaTrabalho)

                Impressora.FontName = If(glfParametrosRelatorio.dsFonteCabecalhoLinha2 = "", glfFonteDefault, glfParametrosRelatorio.dsFonteCabecalhoLinha2)
                Impressora.FontSize = If(glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha2 = Nothing, glfTamanhoFonteDefault, glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha2)

                supImprimeLinha(glfLinhaTrabalho, NEGRITO)
                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))

                glbInd = glfParametrosRelatorio.nrLinhasAposCabecalhoLinha2
                Do While glbInd <> 0
                    glfLinhaTrabalho = ""
                    supImprimeLinha(glfLinhaTrabalho, "")
                    intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
                    glbInd = glbInd - 1
                Loop
            End If


            If glfNumeroFile > 0 Then
                zzzPrint(glfNumeroFile, PARM_PCL & "<F>")
            End If

            ' The data font is set before the dash line and detail header, so they and the "R"
            ' height used below are measured in it.
            Impressora.FontName = If(glfParametrosRelatorio.dsFonteDados = "", glfFonteDefault, glfParametrosRelatorio.dsFonteDados)
            Impressora.FontSize = If(glfParametrosRelatorio.nrTamanhoFonteDados = Nothing, glfTamanhoFonteDefault, glfParametrosRelatorio.nrTamanhoFonteDados)

            If glfLinhasNaPrinter Then
                glfLinhaTrabalho = glfTracos
                supImprimeLinha(glfLinhaTrabalho, "")

                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
            End If

            If Trim(glfCabecalhoLinhaDetalhe) <> "" Then
                glfLinhaTrabalho = glfCabecalhoLinhaDetalhe

                supImprimeLinha(glfLinhaTrabalho, NEGRITO)

                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))

                ' The detail header is followed by either a blank line or the dash line, and that
                ' line also counts in the top height.
                If Not (glfLinhasNaPrinter) Then
                    glfLinhaTrabalho = ""
                    supImprimeLinha(glfLinhaTrabalho, "")
                Else
                    glfLinhaTrabalho = glfTracos
                    supImprimeLinha(glfLinhaTrabalho, "")
                End If
                intTamanhoDoTopo = intTamanhoDoTopo + If(glbDiferencaSaltoLinha > 0, glfTamanhoUmaLinha, Impressora.TextHeight("R"))
            End If

            glbNumeroLinha = 1

            ' Lines per page are derived only while the parameter is zero. A ScaleHeight of 10000,
            ' ScaleTop 0, top 1000 and an "R" 200 high give 45 lines; unless glfNaoDescontaLinha
            ' is set, 5% removes Fix(2.25)=2, leaving 43, and a footer takes 2 more, leaving 41.
            If glfParametrosRelatorio.nrLinasPorPagina = 0 Then
                If glbDiferencaSaltoLinha = 0 Then
                    intUnidade = Fix((Impressora.ScaleHeight - Impressora.ScaleTop - intTamanhoDoTopo) / Impressora.TextHeight("R"))
                Else
                    intUnidade = Fix((Impressora.ScaleHeight - Impressora.ScaleTop - intTamanhoDoTopo) / glfTamanhoUmaLinha)
                    Impressora.ScaleMode = 1
                End If

                If Not (glfNaoDescontaLinha) Then
                    intUnidade = intUnidade - Fix(intUnidade * 0.05)
                End If

                If glfImprimeRodape Then
                    intUnidade = intUnidade - 2
                End If

                glfParametrosRelatorio.nrLinasPorPagina = intUnidade
                glfLinhasPorPagina = intUnidade

                If Not (glbDiferencaSaltoLinha = 0) Then
                    Impressora.ScaleMode = 7
                End If
            End If

            ' Each new page starts with its full count of lines available.
            glbLinhasRestantes = glfLinhasPorPagina

        Catch ex As Exception
            ' The header ends early on an error; supTrataErro's result decides whether execution
            ' halts at Stop.
            If supTrataErro(Err(), "") Then Stop
        End Try
    End Sub
End Module
