' Reads the query grid into a list of text rows, with the column titles first, and writes that
' list as a printed report or a file. zzzLinhasConsulta is the single reader of the grid.
' zzzLinhasAlinhadas turns its rows into fixed-width lines for the report, text, PDF and Writer
' outputs, while HTML, XLSX, Word and Calc take the rows cell by cell. Each export first calls
' zzzExibeDialogoSalvar and returns False if that fails; the chosen name is then read from
' dlgPesquisa.FileName. Reading the grid moves its ReferenceRow to the last row.
Imports System.IO
Imports OfficeOpenXml

' The exports of the query's result that the button bar offers (sbbButtonBar_OutrosEventos) besides CSV and XML: each
' asks for the file as zzzExportaParaCSV does, writes the grid's title row and rows, and returns True when written.
Partial Class frmConsultaBancoDados

    ''' <summary>The grid's column titles followed by its rows, as text (ColumnText reads the ReferenceRow).</summary>
    Private Function zzzLinhasConsulta() As List(Of String())
        ' The result always holds at least the title row, even when the grid has no rows.
        Dim locLinhas As New List(Of String())
        Dim locCampos(trgConsulta.Columns - 1) As String

        For locColuna As Short = 1 To trgConsulta.Columns
            locCampos(locColuna - 1) = trgConsulta.ColumnName(locColuna)
        Next
        locLinhas.Add(locCampos)
        For locLinha As Integer = 1 To trgConsulta.Rows
            ' ColumnText reads the ReferenceRow, so the row has to be set before its columns are
            ' read.
            trgConsulta.ReferenceRow = locLinha
            ' ReDim gives each row a fresh array; reusing the previous array would leave every
            ' entry of the list pointing at the same array.
            ReDim locCampos(trgConsulta.Columns - 1)
            For locColuna As Short = 1 To trgConsulta.Columns
                locCampos(locColuna - 1) = trgConsulta.ColumnText(locColuna)
            Next
            locLinhas.Add(locCampos)
        Next
        Return locLinhas
    End Function

    ''' <summary>Each column as wide as its longest text, so the text export and the PDF line up.</summary>
    Private Function zzzLinhasAlinhadas(parLinhas As List(Of String())) As List(Of String)
        ' Row 0 is the title row, so its length fixes the number of columns.
        Dim locLarguras(parLinhas(0).Length - 1) As Integer
        Dim locResultado As New List(Of String)

        For Each locCampos In parLinhas
            For locColuna = 0 To locCampos.Length - 1
                locLarguras(locColuna) = Math.Max(locLarguras(locColuna), Len(locCampos(locColuna)))
            Next
        Next
        For Each locCampos In parLinhas
            ' Example: titles {"Id","Nome"} and row {"7","Ana Maria"} give widths 2 and 9, so the
            ' lines are "Id Nome" and "7  Ana Maria". TrimEnd drops the padding of the last
            ' column.
            locResultado.Add(String.Join(" ", locCampos.Select(Function(t, i) t.PadRight(locLarguras(i)))).TrimEnd())
        Next
        Return locResultado
    End Function

    ''' <summary>
    ''' The button bar's "Imprime": the result as a text report, with the "Consulta" layout of zzzDefineRelatorio, whose
    ''' fields take the values in order (supVerificaMacro): the title's the client's name, the header's the query's title.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Try
            zzzDefineRelatorio()
            ' The rows are printed and the report finished only when supInicializaRelatorio
            ' succeeds.
            If supInicializaRelatorio(0, "<@" & supNomePrefeitura() & "@><@" & glfConsulta.TituloConsulta(glfConsultaAtual) & "@>", Nothing) Then
                For Each locTexto In zzzLinhasAlinhadas(zzzLinhasConsulta())
                    supImprimeLinha(locTexto, "")
                Next
                supFinalizaRelatorio(Nothing)
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Function zzzExportaParaTXT() As Boolean
        Try
            If Not zzzExibeDialogoSalvar("txt", "Arquivo texto") Then Return False
            modGenericas.supMouseHourglass()
            ' Written in Encoding.Default, unlike the HTML, which is UTF-8 to match its meta tag.
            File.WriteAllLines(dlgPesquisa.FileName, zzzLinhasAlinhadas(zzzLinhasConsulta()), System.Text.Encoding.Default)
            Return True
        Catch ex As IOException
            ' An IOException passes Err.Number to zzzTestaAberturaArquivo, and its answer is
            ' returned; any other error goes to supTrataErro and returns False.
            Return zzzTestaAberturaArquivo(Err.Number)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    Private Function zzzExportaParaHTML() As Boolean
        Dim locHtml As New System.Text.StringBuilder
        Dim locLinhas As List(Of String())

        Try
            If Not zzzExibeDialogoSalvar("htm", "Página HTML") Then Return False
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasConsulta()
            ' The title and every cell are HTML-encoded, so text holding < or & cannot break the
            ' markup.
            locHtml.AppendLine("<HTML><HEAD><META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html; charset=utf-8""><TITLE>" & Net.WebUtility.HtmlEncode(Me.Text) & "</TITLE></HEAD><BODY>")
            locHtml.AppendLine("<TABLE BORDER=1 CELLSPACING=0>")
            For locIndice = 0 To locLinhas.Count - 1
                ' Row 0 holds the column titles, so it gets header cells.
                Dim locCelula As String = If(locIndice = 0, "TH", "TD")
                locHtml.Append("<TR>")
                For Each locTexto In locLinhas(locIndice)
                    locHtml.Append("<" & locCelula & ">" & Net.WebUtility.HtmlEncode(locTexto) & "</" & locCelula & ">")
                Next
                locHtml.AppendLine("</TR>")
            Next
            locHtml.AppendLine("</TABLE></BODY></HTML>")
            File.WriteAllText(dlgPesquisa.FileName, locHtml.ToString(), System.Text.Encoding.UTF8)
            Return True
        Catch ex As IOException
            Return zzzTestaAberturaArquivo(Err.Number)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>The spreadsheet is written through EPPlus: titles in bold on the first row, then the rows.</summary>
    Private Function zzzExportaParaXLS() As Boolean
        Dim locLinhas As List(Of String())

        Try
            If Not zzzExibeDialogoSalvar("xlsx", "Microsoft Excel") Then Return False
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasConsulta()
            Using locPacote As New ExcelPackage()
                Dim locPlanilha = locPacote.Workbook.Worksheets.Add("Consulta")
                For locLinha = 0 To locLinhas.Count - 1
                    For locColuna = 0 To locLinhas(locLinha).Length - 1
                        Dim locTexto As String = locLinhas(locLinha)(locColuna)
                        Dim locNumero As Double
                        ' Title cells always stay text. A data cell that parses in the current
                        ' culture becomes a number, e.g. "1.234,50" under a comma-decimal culture
                        ' stores 1234.5; any other cell stays text.
                        If locLinha > 0 AndAlso Double.TryParse(locTexto, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, locNumero) Then
                            ' EPPlus cells are 1-based, so list row 0 and column 0 go to cell (1,
                            ' 1).
                            locPlanilha.Cells(locLinha + 1, locColuna + 1).Value = locNumero
                        Else
                            locPlanilha.Cells(locLinha + 1, locColuna + 1).Value = locTexto
                        End If
                    Next
                Next
                locPlanilha.Row(1).Style.Font.Bold = True
                ' Dimension is Nothing when nothing was written, as when the grid has no columns;
                ' AutoFit is then skipped.
                If locPlanilha.Dimension IsNot Nothing Then locPlanilha.Cells(locPlanilha.Dimension.Address).AutoFitColumns()
                locPacote.SaveAs(New FileInfo(dlgPesquisa.FileName))
            End Using
            Return True
        Catch ex As IOException
            Return zzzTestaAberturaArquivo(Err.Number)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>The PDF is written by the framework's own PDF writer (clsPDF), in Courier, one line per row.</summary>
    Private Function zzzExportaParaPDF() As Boolean
        Const LINHAS_POR_PAGINA As Integer = 60
        Dim locPDF As New clsPDF
        Dim locLinhas As List(Of String)
        Dim locNaPagina As Integer

        Try
            If Not zzzExibeDialogoSalvar("pdf", "Documento PDF") Then Return False
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasAlinhadas(zzzLinhasConsulta())
            With locPDF
                .EnderecoFisicoDocumento = dlgPesquisa.FileName
                .Titulo = Me.Text
                .AvisaTerminoAquivo = False
                .AbrirAposGerarPDF = False
                .ConfiguraUnidade = enuUnidadeString.suMilimetros
                .ConfiguraFormatoPagina = enuFormatoPagina.suA4
                ' The longest line decides the orientation, e.g. a 120-character line gives
                ' landscape. The title line is always present, so Max never sees an empty list.
                .ConfiguraOrientacaoPagina = If(locLinhas.Max(Function(l) l.Length) > 110, enuOrientacaoPDF.suPaisagemPDF, enuOrientacaoPDF.suRetratoPDF)
                .InicializaDocumento()
                .ConfiguraFonte(enuFonte.suCourier, 7)
                For Each locTexto In locLinhas
                    ' After 60 lines a new page starts, and the line counter goes back to 0.
                    If locNaPagina = LINHAS_POR_PAGINA Then
                        .NovaPagina()
                        .ConfiguraFonte(enuFonte.suCourier, 7)
                        locNaPagina = 0
                    End If
                    ' Millimetres, as set above: the first line of a page is at 10 mm and each
                    ' next line is 4.5 mm lower, e.g. the third line is at 19 mm.
                    .ImprimeLinha(locTexto, 10, 10 + locNaPagina * 4.5)
                    locNaPagina += 1
                Next
                .FinalizaDocumento()
            End With
            Return True
        Catch ex As IOException
            Return zzzTestaAberturaArquivo(Err.Number)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>The Word document is written through Word's automation: a table with the titles and the rows.</summary>
    Private Function zzzExportaParaDOC() As Boolean
        ' Word's format code for a standard document, passed to SaveAs.
        Const WD_FORMAT_DOCUMENT As Integer = 0
        Dim locWord As Object = Nothing
        Dim locJaAberta As Boolean = False
        Dim locDocumento As Object
        Dim locTabela As Object
        Dim locLinhas As List(Of String())

        Try
            If Not zzzExibeDialogoSalvar("doc", "Microsoft Word") Then Return False
            ' locJaAberta tells whether Word was already running before this call; Finally relies
            ' on it.
            If Not modSUFDLIB.supCarregaWord(locWord, locJaAberta) Then
                glbGenericas.EmiteMensagem("O Microsoft Word não está instalado no computador ou a sua instalação está corrompida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasConsulta()
            locDocumento = locWord.Documents.Add()
            ' Inserted at the start of the new document, with one table row per list row and as
            ' many columns as the title row has.
            locTabela = locDocumento.Tables.Add(locDocumento.Range(0, 0), locLinhas.Count, locLinhas(0).Length)
            For locLinha = 0 To locLinhas.Count - 1
                For locColuna = 0 To locLinhas(locLinha).Length - 1
                    locTabela.Cell(locLinha + 1, locColuna + 1).Range.Text = locLinhas(locLinha)(locColuna)
                Next
            Next
            ' Word table rows are 1-based, so row 1 is the title row.
            locTabela.Rows(1).Range.Font.Bold = True
            locDocumento.SaveAs(dlgPesquisa.FileName, WD_FORMAT_DOCUMENT)
            locDocumento.Close(False)
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        Finally
            ' Finally runs on success and on error, and it quits Word only when this call started
            ' it, so a Word the user already had open keeps running.
            If locWord IsNot Nothing AndAlso Not locJaAberta Then locWord.Quit()
        End Try
    End Function

    ''' <summary>The Writer document is written through LibreOffice's UNO: one text line per row.</summary>
    Private Function zzzExportaParaSXW() As Boolean
        Dim locLinhas As List(Of String)
        Dim locOpenOffice As tyfOpenOffice_Private
        Dim locDocumento As Object
        Dim locTexto As Object
        Dim locCursor As Object

        Try
            If Not zzzExibeDialogoSalvar("sxw", "Documento do LibreOffice Writer") Then Return False
            If Not zzzCarregaOpenOffice(locOpenOffice) Then Return False
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasAlinhadas(zzzLinhasConsulta())
            ' A new blank Writer document, opened with Hidden so that no window appears.
            locDocumento = locOpenOffice.Desktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, {zzzCriaPropriedadeOpenOffice(locOpenOffice, "Hidden", True)})
            locTexto = locDocumento.GetText
            locCursor = locTexto.createTextCursor
            locCursor.CharFontName = "Courier New"
            ' All lines go in one insertString call, joined by line feeds, in the cursor's Courier
            ' New font.
            locTexto.insertString(locCursor, String.Join(vbLf, locLinhas), False)
            CallByName(locDocumento, "storeAsURL", CallType.Method, "file:///" & Replace(dlgPesquisa.FileName, "\", "/"), {zzzCriaPropriedadeOpenOffice(locOpenOffice, "Overwrite", True)})
            CallByName(locDocumento, "Dispose", CallType.Method)
            zzzDescarregaOpenOffice(locOpenOffice)
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>The Calc spreadsheet is written through LibreOffice's UNO: one cell per value.</summary>
    Private Function zzzExportaParaSXC() As Boolean
        Dim locLinhas As List(Of String())
        Dim locOpenOffice As tyfOpenOffice_Private
        Dim locDocumento As Object
        Dim locPlanilha As Object

        Try
            If Not zzzExibeDialogoSalvar("sxc", "Planilha do LibreOffice Calc") Then Return False
            If Not zzzCarregaOpenOffice(locOpenOffice) Then Return False
            modGenericas.supMouseHourglass()
            locLinhas = zzzLinhasConsulta()
            locDocumento = locOpenOffice.Desktop.loadComponentFromURL("private:factory/scalc", "_blank", 0, {zzzCriaPropriedadeOpenOffice(locOpenOffice, "Hidden", True)})
            locPlanilha = locDocumento.getSheets().getByIndex(0)
            For locLinha = 0 To locLinhas.Count - 1
                For locColuna = 0 To locLinhas(locLinha).Length - 1
                    ' getCellByPosition takes column and then row, both 0-based, the reverse of
                    ' the Cells(row, column) order in the XLSX export. Every value is written as a
                    ' string.
                    locPlanilha.getCellByPosition(locColuna, locLinha).setString(locLinhas(locLinha)(locColuna))
                Next
            Next
            CallByName(locDocumento, "storeAsURL", CallType.Method, "file:///" & Replace(dlgPesquisa.FileName, "\", "/"), {zzzCriaPropriedadeOpenOffice(locOpenOffice, "Overwrite", True)})
            CallByName(locDocumento, "Dispose", CallType.Method)
            zzzDescarregaOpenOffice(locOpenOffice)
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

End Class
