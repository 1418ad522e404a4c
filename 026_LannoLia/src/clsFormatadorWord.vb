''' <summary>
''' Fills a template through Word's automation, as clsFormatadorOpen does through LibreOffice: each form field that
''' supInsereCampoWord left (its name says the kind and query, its StatusText the "Msk:" mask) is replaced by its value,
''' a repetitive field fills one table row per record. Repeated ProcessaImpressao calls append the template to the same
''' document until FinalizaImpressao saves, shows or prints it.
''' </summary>
Friend Class clsFormatadorWord
    Inherits clsFormatadorDocumento

    ''' <summary>
    ''' Word's enumeration values, passed as plain numbers because the Word objects are late bound.
    ''' 0 is the document format for SaveAs and 7 the page break for InsertBreak. 12 and 14 are the
    ''' Information queries "inside a table" and "row number at the end of the range".
    ''' </summary>
    Private Const WD_FORMAT_DOCUMENT As Integer = 0
    Private Const WD_PAGE_BREAK As Integer = 7
    Private Const WD_WITH_IN_TABLE As Integer = 12
    Private Const WD_END_OF_RANGE_ROW_NUMBER As Integer = 14

    ''' <summary>
    ''' These fields live across calls. A glfDocumento that is not Nothing makes the next
    ''' ProcessaImpressao append the template to it instead of opening Word again, until
    ''' FinalizaImpressao clears both fields.
    ''' </summary>
    Private glfWord As Object
    Private glfDocumento As Object

    Public Overrides ReadOnly Property ExtensaoArquivo As String
        Get
            Return ".DOC"
        End Get
    End Property

    Public Overrides ReadOnly Property PrefixoTemp As String
        Get
            Return "doc"
        End Get
    End Property

    ''' <summary>
    ''' The implicit conversion requires parDialog to be a VB6CommonDialog at run time, otherwise
    ''' this assignment throws.
    ''' </summary>
    Public Overrides Sub ConfiguraDialog(ByVal parDialog As PrilaLio.SUCommonDialog)
        Dim cd As VBLibrary.VB6CommonDialog

        cd = parDialog
        With cd
            .DefaultExt = "DOC"
            .FileName = "*.DOC"
            .Filter = "Documentos do Microsoft Word|*.DOC"
        End With
    End Sub

    Public Overrides Sub ProcessaImpressao()
        Dim lfCampo As Object
        Dim lfSelecao As Object
        Dim lsIdentificador As String
        Dim lsCampo As String
        Dim Var_x As Short

        Try
            ' After a cancellation the document is left as it is, and FinalizaImpressao, which
            ' tests the same flag, neither saves nor prints it.
            If RelatorioCancelado = True Then Return

            ' Both flags start as True, so a failure while loading Word or opening the template,
            ' including the Exit Sub below, leaves the run marked as ended and the document marked
            ' to be closed. TerminaProcesso turns False only once the template is in place.
            FechaDocumento = True
            TerminaProcesso = True
            CarregaQueriesInternas()

            If glfDocumento Is Nothing Then
                AtualizaProgresso("1) Carregando o Microsoft Word.", 10)
                If Not supCarregaWord(glfWord) Then Exit Sub

                AtualizaProgresso("2) Executando a abertura do documento.", 15)
                glfDocumento = supAbreDocumentoWord(glfWord, glbFormataDocumento.nmModelo, "<senha-do-modelo>", False, False, True)
                AtivaAplicacao()
            Else
                ' The template is appended after a page break, so every run fills the same document.
                AtualizaProgresso("1) Continuando o processamento.", 10)
                ' Collapse(0) moves the range to the end of the content. Content is read again
                ' after the break so that the file goes in after the page break and not before it.
                lfSelecao = glfDocumento.Content
                lfSelecao.Collapse(0)
                lfSelecao.InsertBreak(WD_PAGE_BREAK)
                lfSelecao = glfDocumento.Content
                lfSelecao.Collapse(0)
                lfSelecao.InsertFile(glbFormataDocumento.nmModelo)
            End If

            TerminaProcesso = False

            ' With nrTotalCampos at zero the fields stay in the document untouched.
            If glbFormataDocumento.nrTotalCampos <> 0 Then
                AtualizaProgresso("3) Realizando a troca do conteúdo dos campos incluídos.", 17)

                ' Replaced fields leave the collection, so the first field is taken until none is left.
                Do While glfDocumento.FormFields.Count > 0
                    ' A cancellation stops with some fields still unreplaced and marks the
                    ' document to be closed.
                    If GeracaoCancelada() Then
                        FechaDocumento = True
                        Exit Do
                    End If

                    lfCampo = glfDocumento.FormFields(1)
                    ' The identifier is "name@", followed by the StatusText mask unless the name
                    ' starts with "Dig", followed by "%01" for "Rep" fields. For example, name
                    ' "RepX" with StatusText "Msk:9" gives "RepX@Msk:9%01", and lsCampo becomes
                    ' "RepX", the text before the first "@" (one "@" is always present).
                    lsIdentificador = CStr(lfCampo.Name) & "@"
                    If Left(lsIdentificador, 3) <> "Dig" Then lsIdentificador &= CStr(lfCampo.StatusText)
                    If Left(lsIdentificador, 3) = "Rep" Then lsIdentificador &= "%01"
                    lsCampo = Left(lsIdentificador, InStr(lsIdentificador, "@") - 1)

                    ' The Range is taken before Delete so the value lands where the field stood.
                    ' Deleting the field also drops it from FormFields, and that is what ends the
                    ' loop.
                    lfSelecao = lfCampo.Range
                    lfCampo.Delete()

                    Dim strProp As String = ""
                    Dim intCodigoQuery As Short = 0
                    Dim shtColuna As Short

                    ProcessaNomeCampo(lsIdentificador, strProp, intCodigoQuery, shtColuna)

                    ' Only fields that have a query code and a property get a value. Because the
                    ' identifier always contains at least "@", every other field reaches the
                    ' ElseIf and is logged, without a marker in the text.
                    If intCodigoQuery > 0 AndAlso strProp <> "" Then
                        ' IndiceQuery gives -1 for an unknown query code. A "Tab" field then only
                        ' logs the error, while a "Rep" field also writes the error marker into
                        ' the document.
                        Var_x = IndiceQuery(intCodigoQuery)
                        If Left(lsIdentificador, 3) = "Tab" Then
                            AtualizaCampo("Campo de Tabela: " & lsCampo)
                            If Var_x = -1 Then
                                AdicionaErro("Query: " & intCodigoQuery & " não encontrada. Registro: " & strProp)
                            Else
                                ' Var_x returning as -1 marks a failed lookup, and strProp then
                                ' holds the text that zzzInsereErro logs and replaces with the
                                ' marker.
                                supRetornaConteudoCampo(Var_x, strProp, intCodigoQuery)
                                If Var_x = -1 Then zzzInsereErro(lfSelecao, strProp) Else InsereConteudo(lfSelecao, strProp, lfSelecao)
                            End If
                        ElseIf Left(lsIdentificador, 3) = "Rep" Then
                            AtualizaCampo("Campo Repetitivo: " & lsCampo)
                            If Var_x = -1 Then
                                zzzInsereErro(lfSelecao, "Query: " & intCodigoQuery & " não encontrada. Registro: " & strProp)
                            Else
                                zzzPreencheRepetitivo(lfSelecao, Var_x, strProp, intCodigoQuery, lsCampo)
                            End If
                        Else
                            AtualizaCampo("Campo Informativo: " & strProp)
                            ' Informative fields are looked up by property name in
                            ' glbCampoInformativo, and the query index found above is discarded.
                            Var_x = IndiceCampoInformativo(strProp)
                            If Var_x = -1 Then
                                zzzInsereErro(lfSelecao, "Registro Inválido: " & lsIdentificador)
                            Else
                                InsereConteudo(lfSelecao, glbCampoInformativo(Var_x).dsResposta, lfSelecao)
                            End If
                        End If
                    ElseIf lsIdentificador <> "" Then
                        AdicionaErro("Registro Inválido: " & lsIdentificador)
                    End If
                Loop
            End If

            ' Errors gathered during the run can still end the process, through VerificaErros.
            If TerminaProcesso = False AndAlso VerificaErros() Then TerminaProcesso = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' A repetitive field fills its table column with one row per record of its query, adding rows at the end of the
    ''' table as needed, and rewinds the query for the fields that follow.
    ''' </summary>
    Private Sub zzzPreencheRepetitivo(parSelecao As Object, parQuery As Short, parProp As String, parCodigoQuery As Short, parCampo As String)
        Dim lfTabela As Object = Nothing
        Dim liLinha As Integer
        Dim liColuna As Integer
        Dim lbPrimeiro As Boolean = True

        ' Outside a table lfTabela stays Nothing, and each record is written into the field's own
        ' range in turn.
        If parSelecao.Information(WD_WITH_IN_TABLE) Then
            lfTabela = parSelecao.Tables(1)
            liLinha = CInt(parSelecao.Information(WD_END_OF_RANGE_ROW_NUMBER))
            liColuna = CInt(parSelecao.Cells(1).ColumnIndex)
        End If

        With glbMatrizSnapShot(parQuery)
            Do While Not .EOF
                AtualizaCampo("Campo Repetitivo: " & parCampo & " (" & .AbsolutePosition & " de " & .RecordCount & ")")
                If GeracaoCancelada() Then Exit Do

                ' Fresh copies are needed for every record, because supRetornaConteudoCampo
                ' overwrites both values.
                Dim Var_x As Short = parQuery
                Dim strProp As String = parProp
                supRetornaConteudoCampo(Var_x, strProp, parCodigoQuery)
                If Var_x = -1 Then
                    AdicionaErro(strProp)
                    Exit Do
                End If

                ' The first record fills the field's own cell, and each later record goes one row
                ' lower in the same column, adding rows past the table's end. For example, a field
                ' in row 2 of a 3-row table with 4 records fills rows 2 and 3 and then adds rows 4
                ' and 5.
                If lbPrimeiro OrElse lfTabela Is Nothing Then
                    InsereConteudo(parSelecao, strProp, parSelecao)
                    lbPrimeiro = False
                Else
                    liLinha += 1
                    If liLinha > lfTabela.Rows.Count Then lfTabela.Rows.Add()
                    Dim lfCelula = lfTabela.Cell(liLinha, liColuna).Range
                    InsereConteudo(lfCelula, strProp, lfCelula)
                End If
                .MoveNext()
            Loop
            ' The rewind also happens after a cancellation or an error, so later fields on the
            ' same query start from the first record.
            .MoveFirst()
        End With
    End Sub

    Public Overrides Sub FinalizaImpressao()
        Dim lsNomeArquivo As String

        Try
            If RelatorioCancelado = False AndAlso glfDocumento IsNot Nothing Then
                ' Without file output the document still has to be saved, so it goes to a
                ' temporary ".DOC" name.
                lsNomeArquivo = If(SaidaArquivo, glbFormataDocumento.nmArquivoSaida, zzzObtemArquivoTemporario("DOC"))
                glfDocumento.SaveAs(FileName:=lsNomeArquivo, FileFormat:=WD_FORMAT_DOCUMENT, AddToRecentFiles:=0)

                ' Output to the screen leaves Word visible with the document open, so it is not
                ' closed below.
                If SaidaVideo Then
                    glfWord.Visible = True
                    glfDocumento.Activate()
                    FechaDocumento = False
                Else
                    FechaDocumento = True
                End If

                If SaidaImpressora Then
                    Dim lsImpressora As String = ImpressoraSelecionada()
                    If lsImpressora <> "" Then glfWord.ActivePrinter = lsImpressora
                    ' A copy count of zero or less prints nothing.
                    For Var_x As Integer = 1 To glbFormataDocumento.nrCopiasImprimir
                        glfDocumento.PrintOut()
                    Next
                End If
            End If

            ' Output to a file without the screen always closes the document, whatever was set
            ' above.
            If SaidaArquivo = True AndAlso SaidaVideo = False Then FechaDocumento = True

            If FechaDocumento AndAlso glfDocumento IsNot Nothing Then
                glfDocumento.Close(False)
                ' Word quits only when no document is left open in it.
                If glfWord.Documents.Count = 0 Then glfWord.Quit()
            End If

            ' The next ProcessaImpressao opens a fresh document.
            glfDocumento = Nothing
            glfWord = Nothing
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>Saves a Word document as PDF through Word (format 17, wdFormatPDF).</summary>
    Public Overrides Function SalvaDocumentoComoPDF(ByVal parOrigem As String, parDestino As String) As Boolean
        ' Uses its own Word instance and document, separate from glfWord and glfDocumento. It
        ' returns False only when Word cannot be loaded, and other failures propagate as
        ' exceptions.
        Dim lfWord As Object = Nothing
        Dim lfDocumento As Object

        If Not supCarregaWord(lfWord) Then Return False
        lfDocumento = supAbreDocumentoWord(lfWord, parOrigem, "", True, False, True)
        lfDocumento.SaveAs(FileName:=parDestino, FileFormat:=17)
        lfDocumento.Close(False)
        If lfWord.Documents.Count = 0 Then lfWord.Quit()
        Return True
    End Function

    Protected Overrides Sub InsereImagem(ByVal parSelecao As Object, ByVal parConteudo As String, ByVal parObjeto As Object)
        ' parConteudo is an image file path, and that file is deleted once it has been added, so
        ' it no longer exists after the call.
        parSelecao.InlineShapes.AddPicture(parConteudo)
        supExcluiArquivo(parConteudo)
    End Sub

    Protected Overrides Sub InsereTexto(ByVal parSelecao As Object, ByVal parConteudo As String)
        ' Setting Text replaces the whole range, including any text that was already there.
        parSelecao.Text = parConteudo
    End Sub

    Private Sub zzzInsereErro(ByVal parSelecao As Object, ByVal parErro As String)
        AdicionaErro(parErro)
        ' The error goes to the error list, and a fixed marker text goes into the document at the
        ' field's position.
        InsereConteudo(parSelecao, "### E R R O ###", Nothing)
    End Sub

    Private Function zzzObtemArquivoTemporario(ByVal parTipoArquivo As String) As String
        ' The file type becomes the extension, so "DOC" gives a temporary name ending in ".DOC".
        Return supGetTempFileName(supGetTempPath(), parTipoArquivo, 0) & "." & parTipoArquivo
    End Function

End Class
