' Finishes a spreadsheet report that was built earlier through one of three back ends chosen by
' glfPlanilha: 1 drives Microsoft Excel by automation, 2 drives OpenOffice Calc through UNO calls,
' and 3 writes the file with the EPPlus library. supXLSFinalizaRelatorio works entirely on
' module-level state (workbook, sheet, output mode glbSaida, file name, report parameters). It
' first saves the file, then applies page breaks, headers and footers, the background picture and
' repeated title rows. Next it saves, prints, previews or exports to PDF, then optionally
' publishes the result. It always ends by restoring the default printer and clearing the
' running-report state.
Imports System.IO
Imports System.Xml.XPath

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

Imports VB = Microsoft.VisualBasic

Imports OfficeOpenXml
Imports OfficeOpenXml.Drawing
Imports OfficeOpenXml.Drawing.Chart

Imports VBLibrary

Partial Public Module modSUEXCEL

    Public Sub supXLSFinalizaRelatorio(Optional ByVal parQuebraPagina As String = "", _
                                       Optional ByVal parTitulo As String = "", _
                                       Optional ByVal parNomeCliente As String = "", _
                                       Optional ByVal parCentralizarPagina As Boolean = False, _
                                       Optional ByVal parImprimirCabecalho As Boolean = True)

        Dim linhaatual As String
        Dim linhaVertical As Integer
        Dim colunaHorizontal As Short

        Dim i As Short

        Dim cell As Object
        Dim rowObj As Object
        Dim sca As Object

        Dim noImprimeCabecalho As Boolean

        ' ReDim parray(1) gives two slots, 0 and 1, but only slot 0 is ever filled, and only for
        ' encrypted OpenOffice output; otherwise the array goes to storeAsURL and the preview
        ' dispatch with empty entries.
        Dim parray() As Object
        ReDim parray(1)

        Dim parTipoArquivoTB As String = ""

        Dim parURL As String = ""

        ' Any error jumps to TrataErro, which either retries the failing statement or falls
        ' through to the cleanup at TerminoSub.
        On Error GoTo TrataErro

        supMouseDefault()

        ' An interrupted run skips all saving and output and goes straight to the printer and form
        ' cleanup.
        If glfExecucaoInterrompida Then GoTo TerminoSub

        If glfPlanilha = 2 Then 'OpenOffice
            parURL = "file:///" & VB.Replace(glbNomeDoArquivo, "\", "/")
            If glbSaida <> 3 Then
                ' The password property and sheet protection apply only when no glbCaminhoPlanilha
                ' is set.
                If glfParametrosRelatorio.inSaidaCriptografada = 1 And glbCaminhoPlanilha = "" Then
                    parray(0) = zzzCriaPropriedade("Password", "<REPORT_PASSWORD>")
                    Call glfPlanilhaAtual.Protect("<SHEET_PASSWORD>")
                End If
                ' A failure of storeAsURL is ignored so the report still goes on to its page setup
                ' and output.
                On Error Resume Next
                Call CallByName(glfCalc, "storeAsURL", VbMethod, parURL, parray)
                On Error GoTo TrataErro
            End If
        ElseIf glfPlanilha = 1 Then 'MS Office
            ' Excel writes the final file only when glbCaminhoPlanilha is empty. The old file is
            ' deleted even for PDF output, but SaveAs is skipped then, because ExportAsFixedFormat
            ' writes the file later.
            If glbCaminhoPlanilha = "" Then 'Salva arquivo definitivo
                Call supExcluiArquivo(glbNomeDoArquivo)
                If glbSaida <> 3 Then
                    On Error Resume Next
                    glfExcel.DisplayAlerts = False
                    If glfParametrosRelatorio.inSaidaCriptografada = 1 Then
                        ' The sheet is protected first; the extra SaveAs arguments are Excel's
                        ' open password and write-reservation password.
                        Call glfWorkBook.ActiveSheet.Protect(Password:="<REPORT_PASSWORD>", DrawingObjects:=True, Contents:=True, Scenarios:=True)
                        Call glfWorkBook.SaveAs(glbNomeDoArquivo, , "<REPORT_PASSWORD>", "<SHEET_PASSWORD>")
                    Else
                        Call glfWorkBook.SaveAs(glbNomeDoArquivo)
                    End If
                    glfExcel.DisplayAlerts = True
                    On Error GoTo TrataErro
                End If
            End If
        End If

        ' Each entry in parQuebraPagina is either "row" or "row|column". For example, "25|8"
        ' breaks before row 25 and column 8, "40" breaks only at row 40, and "|8" gives Val("") =
        ' 0, so only the column break is made; zero always means no break.
        If VB6Methods.Len6(parQuebraPagina) > 0 Then
            glbItemSelect = parQuebraPagina
            ' The loop ends only when glbItemSelect becomes empty, so supRetiraRetorno must take
            ' one entry off glbItemSelect on every pass.
            Do While glbItemSelect <> ""
                linhaatual = supRetiraRetorno()
                If InStr(1, linhaatual, "|") = 0 Then
                    linhaVertical = Val(linhaatual)
                    colunaHorizontal = 0
                Else
                    linhaVertical = Val(Mid(linhaatual, 1, InStr(1, linhaatual, "|") - 1))
                    colunaHorizontal = Val(Mid(linhaatual, InStr(1, linhaatual, "|") + 1, VB6Methods.Len6(linhaatual)))
                End If

                If glfPlanilha = 2 Then 'OpenOffice
                    If linhaVertical <> 0 Then
                        ' Calc row and column collections are zero-based, so row 25 becomes index
                        ' 24.
                        linhaVertical = linhaVertical - 1
                        rowObj = glfPlanilhaAtual.GetRows().getByIndex(linhaVertical)
                        rowObj.IsStartOfNewPage = True
                        rowObj = Nothing
                    End If

                    If colunaHorizontal <> 0 Then
                        colunaHorizontal = colunaHorizontal - 1
                        cell = glfPlanilhaAtual.GetColumns().getByIndex(colunaHorizontal)
                        cell.IsStartOfNewPage = True
                        cell = Nothing
                    End If
                ElseIf glfPlanilha = 1 Then 'MS Office
                    If linhaVertical <> 0 Then
                        With glfWorkSheet.HPageBreaks
                            ' Excel's page-break collections take the one-based number unchanged
                            ' and insert the break before the given cell.
                            Call .Add(Before:=glfWorkSheet.Cells(linhaVertical, 1))
                        End With
                    End If

                    If colunaHorizontal <> 0 Then
                        With glfWorkSheet.VPageBreaks
                            Call .Add(Before:=glfWorkSheet.Cells(1, colunaHorizontal))
                        End With
                    End If
                ElseIf glfPlanilha = 3 Then 'EPPlus
                    If linhaVertical <> 0 Then
                        ' The number is reduced by one before indexing here too, as in the
                        ' OpenOffice branch.
                        linhaVertical = linhaVertical - 1
                        glfEPPlusPlanilhaAtual.Row(linhaVertical).PageBreak = True
                    End If

                    If colunaHorizontal <> 0 Then
                        colunaHorizontal = colunaHorizontal - 1
                        glfEPPlusPlanilhaAtual.Column(colunaHorizontal).PageBreak = True
                    End If
                End If
            Loop
        End If

        If parImprimirCabecalho Then
            ' The header counts as empty only when the centre, left and right header texts are all
            ' blank after trimming.
            noImprimeCabecalho = (VB6Methods.Len6(VB.Trim(glfCabecalhoCentral)) = 0 And VB6Methods.Len6(VB.Trim(glfCabecalhoEsquerdo)) = 0 And VB6Methods.Len6(VB.Trim(glfCabecalhoDireito)) = 0)

            If glfPlanilha = 2 Then 'OpenOFfice
                Call zzzConfiguraCabecalhoRodapeOpenOffice(parTitulo, parNomeCliente, noImprimeCabecalho)
            ElseIf glfPlanilha = 1 Then ' MS Office
                Call zzzConfiguraCabecalhoRodapeExcel(parTitulo, parNomeCliente, parCentralizarPagina, noImprimeCabecalho)
            ElseIf glfPlanilha = 3 Then 'EPPlus
                Call zzzConfiguraCabecalhoRodapeEPPlus(parTitulo, parNomeCliente, parCentralizarPagina, noImprimeCabecalho)
            End If
        End If

        ' When a logo is printed, the repeated title range grows by one row, e.g. rows 3 to 5
        ' become rows 3 to 6.
        If glfImprimeLogo And glfNumeroRepeteFim > 0 Then
            glfNumeroRepeteFim = glfNumeroRepeteFim + 1
        End If

        If glfPlanilha = 2 Then 'OpenOffice
            If zzzImprimePanoFundo() Then
                Dim pageStyles, MasterPage1

                pageStyles = glfCalc.StyleFamilies().getByName("PageStyles")
                MasterPage1 = pageStyles.getByIndex(0)
                MasterPage1.HeaderIsOn() = True
                MasterPage1.HeaderShared() = True
                MasterPage1.HeaderBackGraphicURL = "file:///" & VB.Replace(glfParametrosRelatorio.dsCaminhoFigura, "\", "/")
                MasterPage1.HeaderBackGraphicLocation = 10

                If glfParametrosRelatorio.nrLinhaAposTitulo > 0 Then
                    ' Calc page sizes are in hundredths of a millimetre, so each line adds 0.5 cm;
                    ' for example, 4 lines give 2000, which is 2 cm.
                    MasterPage1.HeaderHeight = CLng((glfParametrosRelatorio.nrLinhaAposTitulo * 0.5) * 1000)
                End If
            End If

            ' CellRangeAddress rows are zero-based, hence the minus one; with only a logo, just
            ' the first row (index 0) repeats.
            sca = zzzCriaObjeto("com.sun.star.table.CellRangeAddress")
            sca.StartRow = 0
            If glfNumeroRepeteFim > 0 Then
                sca.StartRow = glfNumeroRepeteInicio - 1
                sca.EndRow = glfNumeroRepeteFim - 1
                glfPlanilhaAtual.PrintTitleRows = True
                glfPlanilhaAtual.TitleRows = sca
            ElseIf glfImprimeLogo Then
                sca.EndRow = 0
                glfPlanilhaAtual.PrintTitleRows = True
                glfPlanilhaAtual.TitleRows = sca
            End If
            sca = Nothing

            ' The document is stored before printing so the saved file holds the final page setup;
            ' PDF output skips this and is written by storeToURL below.
            If glbSaida <> 3 Then
                Call CallByName(glfCalc, "store", VbMethod)
            End If

            frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Relatório gerado"
            ' Calc prints to the device currently held by Impressora rather than its own default
            ' printer.
            Call glfCalc.setPrinter(VB6Methods.Array6(zzzCriaPropriedade("Name", Impressora.DeviceName())))

            If glbSaida = 1 Then 'Imprime
                If glbImpressaoPorPagina Then
                    Call zzzImprimePorPagina(parImprimirCabecalho, parTitulo, parNomeCliente, parCentralizarPagina, noImprimeCabecalho)
                Else
                    Call CallByName(glfCalc, "print", VbMethod, VB6Methods.Array6(zzzCriaPropriedade("Wait", True)))
                End If
            ElseIf glbSaida = 0 Then 'Pre-Visualizacao
                Dim framecontainer As Object
                ' The frame window is made visible first so the PrintPreview dispatch has a window
                ' to act on.
                framecontainer = glfCalc.getCurrentController.getFrame()
                framecontainer.getComponentWindow().setVisible(True)

                'coloca o open office como a "janela ativa"
                Call EnableWindow(glfhWnd, True)

                'executa o comando de Visualizacao
                Call zzzExecuteDispatch(framecontainer, ".uno:PrintPreview", parray)

                'coloca janela de visualizacao na 'frente'
                Call framecontainer.getContainerWindow.toFront()
                framecontainer = Nothing

                Call CallByName(glfCalc, "store", VbMethod)


                Call ShowWindow(glfhWnd, 3)

                'mantem a macro executando ate que o usuario feche a janela de preview.
                On Error Resume Next
                ' Polls every 200 ms. Once the user closes the document, reading isReadOnly raises
                ' an error; under Resume Next that sets Err.Number and ends the wait.
                Do While Not glfCalc.isReadOnly
                    If Err.Number Then Exit Do
                    Call System.Threading.Thread.Sleep(200)
                Loop
            ElseIf glbSaida = 2 Then 'Salva
                Call CallByName(glfCalc, "store", VbMethod)
            ElseIf glbSaida = 3 Then 'Salva em PDF
                Call CallByName(glfCalc, "storeToURL", VbMethod, parURL, VB6Methods.Array6(zzzCriaPropriedade("FilterName", "calc_pdf_Export")))
            End If

            ' Shutdown calls run under Resume Next so that a document or desktop that is already
            ' closed does not send control into the error handler.
            On Error Resume Next

            Call EnableWindow(glfhWnd, True)
            Call CallByName(glfCalc, "setModified", VbMethod, False)
            Call CallByName(glfCalc, "Dispose", VbMethod)
            Call CallByName(glfDesktop, "Terminate", VbMethod)

            On Error GoTo TrataErro

            glfPlanilhaAtual = Nothing
            glfCalc = Nothing
            glfDesktop = Nothing
            glfCoreReflection = Nothing
            glfServiceManager = Nothing

        ElseIf glfPlanilha = 1 Then   'Se planilha MsOffice
            If zzzImprimePanoFundo() Then
                'Imagem de fundo
                glfWorkSheet.PageSetup.LeftHeaderPicture.FileName = glfParametrosRelatorio.dsCaminhoFigura

                With glfWorkSheet.PageSetup
                    ' The &G code places the picture from LeftHeaderPicture; it goes on a new line
                    ' when the left header already holds text.
                    .LeftHeader = .LeftHeader & If(glfWorkSheet.PageSetup.LeftHeader = "", "", vbCrLf) & "&G"
                    If glfParametrosRelatorio.nrLinhaAposTitulo > 0 Then
                        ' CLng rounds the centimetres before converting them to points. For
                        ' example, 3 lines give 1.5, which rounds to 2 cm, and 5 lines give 2.5,
                        ' which also rounds to 2 cm, because CLng rounds halves to even.
                        .TopMargin = .TopMargin + glfExcel.Application.CentimetersToPoints(CLng(glfParametrosRelatorio.nrLinhaAposTitulo * 0.5))
                    End If
                End With
            End If

            If glfParametrosRelatorio.inImprimeRodape <> 0 Then
                ' A left footer that is already set is kept; the generated footer line fills only
                ' an empty one.
                If glfWorkSheet.PageSetup.LeftFooter = "" Then
                    glfWorkSheet.PageSetup.LeftFooter = supGeraLinhaRodape(glbInicioImpressao)
                End If
            End If

            'imprime cabecalho de coluna
            If glfNumeroRepeteFim > 0 Then
                ' Builds an absolute row range such as "$3:$5" for the rows repeated on every
                ' printed page.
                glfWorkSheet.PageSetup.PrintTitleRows = "$" & glfNumeroRepeteInicio & ":$" & glfNumeroRepeteFim
            ElseIf glfImprimeLogo Then
                glfWorkSheet.PageSetup.PrintTitleRows = "$1:$1"
            End If

            If glbSaida <> 3 Then
                ' Alerts are turned off so that saving over the file does not stop for a
                ' confirmation prompt.
                glfExcel.DisplayAlerts = False
                Call glfWorkBook.Save()
                glfExcel.DisplayAlerts = True
            End If

            frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Relatório gerado"

            If glbSaida = 1 Then 'Imprime
                If glbImpressaoPorPagina Then
                    Call zzzImprimePorPagina(parImprimirCabecalho, parTitulo, parNomeCliente, parCentralizarPagina, noImprimeCabecalho)
                Else
                    Call glfWorkBook.PrintOut()
                End If
            ElseIf glbSaida = 0 Then 'Pre-Visualizacao
                glfExcel.Visible = True
                Call glfWorkBook.PrintPreview()

            ElseIf glbSaida = 3 Then 'Salva em PDF
                On Error Resume Next
                glfExcel.DisplayAlerts = False
                ' Format 0 is PDF. If the export raises any error, the user is warned and the
                ' workbook is saved instead with ".pdf" replaced case-insensitively, e.g. Rel.PDF
                ' becomes Rel.xls.
                Call glfWorkBook.ExportAsFixedFormat(0, glbNomeDoArquivo)
                If Err.Number > 0 Then
                    Call supSMsgBox("Esta versão do Microsoft Excel não suporta a exportação para PDF. O arquivo será salvo no formato original.", vbExclamation)
                    Call glfWorkBook.SaveAs(VB.Replace(glbNomeDoArquivo, ".pdf", ".xls", , , VB.CompareMethod.Text))
                End If
                On Error GoTo TrataErro
            End If

            ' The workbook is closed and Excel quit on every output path, so preview and printing
            ' must finish before this point.
            Call glfWorkBook.Close()
            Call glfExcel.Quit()

            glfWorkSheet = Nothing
            glfWorkBook = Nothing
            glfExcel = Nothing

        ElseIf glfPlanilha = 3 Then 'EPPlus
            If glfParametrosRelatorio.inImprimePanoFundo <> 0 And glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                ' The picture is inserted only if the file exists; page layout view is switched on
                ' so the header picture is visible when the file opens.
                If VB6Methods.Dir6(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
                    Dim parImagem As System.Drawing.Image

                    parImagem = System.Drawing.Image.FromFile(glfParametrosRelatorio.dsCaminhoFigura)
                    glfEPPlusPlanilhaAtual.HeaderFooter.OddHeader.InsertPicture(parImagem, OfficeOpenXml.PictureAlignment.Left)
                    glfEPPlusPlanilhaAtual.View.PageLayoutView = True
                End If
            End If

            If glfParametrosRelatorio.inImprimeRodape <> 0 Then
                ' As in the Excel branch, only an empty left footer receives the generated footer
                ' line.
                If glfEPPlusPlanilhaAtual.HeaderFooter.OddFooter.LeftAlignedText = "" Then
                    glfEPPlusPlanilhaAtual.HeaderFooter.OddFooter.LeftAlignedText = supGeraLinhaRodape(glbInicioImpressao)
                End If
            End If

            'imprime cabecalho de coluna
            If glfNumeroRepeteFim > 0 Then
                glfEPPlusPlanilhaAtual.PrinterSettings.RepeatRows = New OfficeOpenXml.ExcelAddress("$" & glfNumeroRepeteInicio & ":$" & glfNumeroRepeteFim)
            ElseIf glfImprimeLogo Then
                glfEPPlusPlanilhaAtual.PrinterSettings.RepeatRows = New OfficeOpenXml.ExcelAddress("$1:$1")
            End If

            Dim parArquivo As FileInfo

            parArquivo = New FileInfo(glbNomeDoArquivo)
            ' EPPlus output always uses A4 paper. An encrypted report is saved with a password,
            ' and any other report is saved plainly to glbNomeDoArquivo.
            glfEPPlusPlanilhaAtual.PrinterSettings.PaperSize = ePaperSize.A4
            If glfParametrosRelatorio.inSaidaCriptografada = 1 Then
                Call glfPacoteEPPlus.SaveAs(parArquivo, "<REPORT_PASSWORD>")
            Else
                Call glfPacoteEPPlus.SaveAs(parArquivo)
            End If
            Call supEscondeProgresso()

            ' EPPlus has no preview of its own, so preview opens the saved file instead.
            If glbSaida = 0 Then
                Call supAbreArquivo(Nothing, glbNomeDoArquivo)
            End If
        End If

        If glbSaida = 3 Then 'Salva em PDF
            ' This uses the new parameter set glbNovoParametrosRelatorio, not
            ' glfParametrosRelatorio, to decide whether the PDF is opened; it is published in
            ' either case.
            If glbNovoParametrosRelatorio.inSaidaRelatorio <> 0 Then
                ShellExecute(0, "", glbNomeDoArquivo, "", "", SW_NORMAL)
            End If

            Call zzzPublicaGD(glbNomeDoArquivo, glbNovoParametrosRelatorio, glfAssinantes)
        End If

        If glbPublicaTB Then
            ' The type label is PDF for any PDF output, XLS for Excel or EPPlus, and SWC for
            ' OpenOffice.
            If glbSaida = 3 Then
                parTipoArquivoTB = "PDF"
            ElseIf glfPlanilha = 1 Or glfPlanilha = 3 Then
                parTipoArquivoTB = "XLS"
            Else
                parTipoArquivoTB = "SWC"
            End If

            Call supPublicaTB(glbNomeDoArquivo, parTipoArquivoTB, glbParametrosTB)
        End If

TerminoSub:
        ' Restores the first printer whose device name matches glfNomeImpressora as the default;
        ' nothing changes if none matches.
        For i = 0 To VisualBasic6_Support.Printers6.Count - 1
            If VisualBasic6_Support.Printers6.Item(i).DeviceName = glfNomeImpressora Then
                Impressora.DefaultPrinter = VisualBasic6_Support.Printers6.Item(i)
                Exit For
            End If
        Next

        If supAmbienteDesktop() Then
            Call VB6Methods.Unload6(frmCancelaRelatorio)
        Else
            Call supEscondeProgresso()
        End If

        ' These resets run on normal completion, on interruption and after a handled error, since
        ' every path reaches TerminoSub.
        glfTratadorEventos = Nothing
        glfRelatorioExecutando = 0

        Exit Sub

' When zzzTrataExecucaoInterrompida returns False, control resumes at the cleanup. Otherwise,
' Resume runs the failing statement again.
TrataErro:
        If Not zzzTrataExecucaoInterrompida(Err(), "supXLSFinalizaRelatorio") Then
            Resume TerminoSub
        Else
            Resume
        End If
    End Sub

End Module
