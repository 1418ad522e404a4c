''' <summary>
''' Builds report documents through a LibreOffice automation session. ProcessaImpressao opens the
''' model document hidden, or appends it after the current content when a session is already open,
''' and replaces its text fields with query, repeating or informative values. FinalizaImpressao then
''' stores, shows and prints the result and decides whether to close the session. The fields
''' glfDocumento and glfOpenOffice carry the document and session between these calls, so
''' ProcessaImpressao must run first, possibly several times to chain models. SalvaDocumentoComoPDF
''' uses its own local session and leaves those fields untouched.
''' </summary>
Friend Class clsFormatadorOpen
    Inherits clsFormatadorDocumento

    ''' <summary>
    ''' The open document component. It is Nothing before the first ProcessaImpressao and is cleared
    ''' at the end of FinalizaImpressao.
    ''' </summary>
    Private glfDocumento As Object
    ''' <summary>
    ''' Session handle. ProcessaImpressao checks whether its Desktop is Nothing to decide between
    ''' loading a new session and appending to the open document, and FinalizaImpressao clears its
    ''' members.
    ''' </summary>
    Private glfOpenOffice As typOpenOffice

    Public Overrides ReadOnly Property ExtensaoArquivo As String
        Get
            Return ".SXW"
        End Get
    End Property

    Public Overrides ReadOnly Property PrefixoTemp As String
        Get
            Return "sxw"
        End Get
    End Property

    ''' <summary>
    ''' Sets the default extension, file pattern and filter on the common dialog so that it proposes
    ''' .SXW files.
    ''' </summary>
    Public Overrides Sub ConfiguraDialog(ByVal parDialog As PrilaLio.SUCommonDialog)
        Dim cd As VBLibrary.VB6CommonDialog

        cd = parDialog
        With cd
            .DefaultExt = "SXW"
            .FileName = "*.SXW"
            .Filter = "Arquivos do LibreOffice|*.SXW"
        End With
    End Sub

    ''' <summary>
    ''' Stores the processed document to the requested output file or to a temporary .SXW file, then
    ''' shows and/or prints it according to the output flags, and closes or keeps the session.
    ''' </summary>
    Public Overrides Sub FinalizaImpressao()
        Dim lsNomeArquivo As String
        Dim propertyValues(2) As Object

        Try

            ' After a cancel nothing is stored, shown or printed, but the cleanup below still runs
            ' with FechaDocumento as it was last set.
            If RelatorioCancelado = False Then

                ' verifica se foi solicitada uma saída em arquivo
                If SaidaArquivo Then
                    lsNomeArquivo = glbFormataDocumento.nmArquivoSaida
                Else
                    ' gera um arquivo temporário com extensão SXW
                    lsNomeArquivo = zzzObtemArquivoTemporario("SXW")
                End If

                ' formata o nome do arquivo para que o LibreOffice entenda o caminho
                lsNomeArquivo = "file:///" & Replace(lsNomeArquivo, "\", "/")

                propertyValues(0) = supCriaPropriedadeOpenOffice(glfOpenOffice, "Overwrite", CShort(-1)) ' TRUE 
                ' CShort of the BloqueioDocumentoFD Boolean yields -1 for True and 0 for False, so
                ' the stored file is marked read-only only when locking is on.
                propertyValues(1) = supCriaPropriedadeOpenOffice(glfOpenOffice, "ReadOnly", CShort(supRetornaPropriedade("BloqueioDocumentoFD", False)))

                ' faz a gravação do arquivo no caminho informado
                CallByName(glfDocumento, "storeAsURL", VbMethod, lsNomeArquivo, propertyValues)

                ' executa a ativação do arquivo com o OpenOffice
                If SaidaVideo Then
                    ' The window was hidden when the model was opened, so it is made visible only
                    ' for screen output.
                    glfDocumento.getCurrentController().getFrame().getComponentWindow.setVisible(True)
                    supAtivaOpenOffice(glfDocumento)
                    ' With locking on, the .uno:EditDoc dispatch is sent to the frame that is now
                    ' shown.
                    If supRetornaPropriedade("BloqueioDocumentoFD", False) Then
                        supExecuteDispatchOpenOffice(glfOpenOffice, glfDocumento.getCurrentController().getFrame(), ".uno:EditDoc")
                    End If
                    ' Keeps the session alive so that the user can work with the visible document.
                    FechaDocumento = False
                Else
                    FechaDocumento = True
                End If

                ' verifica se a impressão está assinalada
                If SaidaImpressora Then
                    Dim lsImpressora As String = ImpressoraSelecionada()

                    Dim Var_x As Integer
                    ' Sends one copy per pass, nrCopiasImprimir times; a count of zero or less
                    ' prints nothing.
                    For Var_x = 1 To glbFormataDocumento.nrCopiasImprimir
                        supImprimeOpenOffice(glfOpenOffice, glfDocumento, 1, lsImpressora)
                    Next
                End If
            End If

            ' This step matters mainly after a cancel: a file-only run always closes the session,
            ' whatever value FechaDocumento had before.
            If SaidaArquivo = True AndAlso SaidaVideo = False Then
                FechaDocumento = True
            End If

            ' The document is disposed before the session is unloaded.
            If FechaDocumento = True Then
                CallByName(glfDocumento, "Dispose", VbMethod)
                supDescarregaOpenOffice(glfOpenOffice)
            End If

            ' References are dropped even when the window stays open, so Desktop becomes Nothing
            ' and the next ProcessaImpressao starts a new session.
            glfDocumento = Nothing
            glfOpenOffice.ServiceManager = Nothing
            glfOpenOffice.CoreReflection = Nothing
            glfOpenOffice.Desktop = Nothing
        Catch ex As Exception
            ' Errors are handed to supTrataErro; Stop breaks into the debugger only when it
            ' returns True.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Opens or appends the model, then walks every text field of the document. Each field is
    ''' removed and its value is written at the spot it occupied.
    ''' </summary>
    Public Overrides Sub ProcessaImpressao()
        Dim lsColunaRepetitiva As String = ""
        Dim lsCampo As String
        Dim Var_x As Short
        Dim intUltimaLinhaInserida As Short

        Dim lfSelecao As Object
        Dim lfSelecaoTabela As Object = Nothing

        Dim daoObjetoCampo As Object

        Try
            If RelatorioCancelado = True Then
                Return
            End If

            ' Closing is the default; FinalizaImpressao may reset it for screen output.
            FechaDocumento = True

            TerminaProcesso = True ' variável utilizada para bloquear a geração dos campos com erro

            CarregaQueriesInternas()

            ' The first call loads the session and opens the model hidden. Later calls append the
            ' model after a control character and a break at the end of the existing text.
            If glfOpenOffice.Desktop Is Nothing Then
                AtualizaProgresso("1) Carregando o LibreOffice.", 10)

                ' A failed load exits quietly, leaving glfDocumento unset.
                If supCarregaOpenOffice(glfOpenOffice) = False Then
                    Exit Sub
                End If

                AtualizaProgresso("2) Executando a abertura do documento.", 15)

                glfDocumento = supAbreDocumentoOpenOffice(glfOpenOffice, glbFormataDocumento.nmModelo, "<senha-do-modelo>", False, False, False)

                glfDocumento.getCurrentController().getFrame().getComponentWindow.setVisible(False)

                AtivaAplicacao()
            Else
                AtualizaProgresso("1) Continuando o processamento.", 10)

                lfSelecao = glfDocumento.getText.createTextCursor
                lfSelecao.gotoEnd(False)

                glfDocumento.getText.insertControlCharacter(lfSelecao, 0, False)
                lfSelecao.BreakType = 4

                lfSelecao.insertDocumentFromURL("file:///" & Replace(glbFormataDocumento.nmModelo, "\", "/"), VBLibrary.VB6Methods.Array6(supCriaPropriedadeOpenOffice(glfOpenOffice, "Password", "<senha-do-modelo>")))

                lfSelecao = Nothing
            End If

            TerminaProcesso = False ' para que os campos com erro possam ser substituídos

            ' With no fields counted, replacement is skipped entirely.
            If glbFormataDocumento.nrTotalCampos <> 0 Then

                Dim daoCampo As Object
                Dim lsConteudo As Object

                AtualizaProgresso("3) Realizando a troca do conteúdo dos campos incluídos.", 17)

                daoCampo = glfDocumento.getTextFields.CreateEnumeration

                Do While daoCampo.hasMoreElements
                    ' A cancel forces the session to close and stops the walk.
                    If GeracaoCancelada() Then
                        FechaDocumento = True
                        Exit Do
                    End If

                    daoObjetoCampo = daoCampo.nextElement
                    ' The field master's name identifies the field. When it is empty, Hint is
                    ' tried instead, and a failed read leaves it empty so that the field is
                    ' skipped.
                    lsConteudo = daoObjetoCampo.getTextFieldMaster.Name

                    If lsConteudo = "" Then
                        ' para compatibilidade da marcação de campos de templates com LO para doc e docx caso utilize leitor zero width char e passe hint como vazio
                        Try
                            lsConteudo = daoObjetoCampo.Hint
                        Catch ex As Exception

                        End Try
                    End If

                    If lsConteudo <> "" Then ' campo

                        Dim lsIdentificador As Object
                        Dim lsFormatoCampo As String
                        Dim daoAncorado As Object
                        Dim daoTexto As Object
                        Dim daoTabela As Object

                        ' The presentation text carries the mask information parsed below.
                        lsFormatoCampo = daoObjetoCampo.getPresentation(False)
                        daoAncorado = daoObjetoCampo.getAnchor

                        daoTexto = daoAncorado.Text

                        daoTabela = Nothing

                        ' TextTable is Empty when the anchor lies outside a table; only then does
                        ' daoTabela stay Nothing.
                        If Not VBLibrary.VB6VariantMethods.IsEmpty6(daoAncorado.TextTable) Then

                            daoTabela = daoAncorado.TextTable

                        End If

                        ' The field is removed first, and a cursor is then opened at its former
                        ' start, so that the inserted value takes the field's place.
                        daoTexto.removeTextContent(daoObjetoCampo)

                        If daoTabela IsNot Nothing Then
                            ' This cell cursor is used only by repeating fields to find their
                            ' starting column and row.
                            lfSelecaoTabela = CallByName(daoTabela, "createCursorByCellName", VbMethod, daoAncorado.Cell.CellName)
                        End If

                        lfSelecao = CallByName(daoTexto, "createTextCursorByRange", VbMethod, daoAncorado.getStart)

                        lsIdentificador = lsConteudo & "@"

                        ' For names not starting with "Dig", two characters after the first "["
                        ' and the text after the first ":" minus its last character are appended.
                        ' Example: name Tab1 with presentation [AB:#,##0] gives Tab1@Msk:AB|#,##0.
                        If Left(lsIdentificador, 3) <> "Dig" Then
                            lsIdentificador &= "Msk:" & Mid(lsFormatoCampo, InStr(lsFormatoCampo, "[") + 1, 2)
                            Dim lsMascara As String = Mid(lsFormatoCampo, InStr(lsFormatoCampo, ":") + 1)
                            lsIdentificador &= "|" & Left(lsMascara, VBLibrary.VB6Methods.Len6(lsMascara) - 1)
                        End If

                        ' The Rep check runs after the mask step, so a repeating field ends up as
                        ' Name@Msk:..|...%01.
                        If Left(lsIdentificador, 3) = "Rep" Then
                            lsIdentificador = lsIdentificador & "%01"
                        End If

                        ' The field name is the text before the first "@".
                        lsCampo = Left(lsIdentificador, InStr(lsIdentificador, "@") - 1)
                        Dim strProp As String = ""
                        Dim intCodigoQuery As Short = 0
                        Dim shtTamanho As Short

                        ProcessaNomeCampo(lsIdentificador, strProp, intCodigoQuery, shtTamanho)

                        ' A field is resolved only when a positive query code and a non-empty
                        ' property came back from ProcessaNomeCampo.
                        If intCodigoQuery > 0 AndAlso strProp <> "" Then
                            If Left(lsIdentificador, 3) = "Tab" Then
                                AtualizaCampo("Campo de Tabela: " & lsCampo)

                                ' IndiceQuery returns -1 for an unknown query code.
                                Var_x = IndiceQuery(intCodigoQuery)

                                If Var_x = -1 Then
                                    AdicionaErro("Query: " & intCodigoQuery & " não encontrada. Registro: " & strProp)
                                Else
                                    ' The code treats Var_x equal to -1 after this call as a
                                    ' failure, with strProp then holding the text reported.
                                    supRetornaConteudoCampo(Var_x, strProp, intCodigoQuery)

                                    If Var_x = -1 Then
                                        zzzInsereErro(lfSelecao, strProp)
                                    Else
                                        InsereConteudo(lfSelecao, strProp, daoAncorado)
                                    End If
                                End If
                            ElseIf Left(lsIdentificador, 3) = "Rep" Then
                                AtualizaCampo("Campo Repetitivo: " & lsCampo)

                                Var_x = IndiceQuery(intCodigoQuery)

                                If Var_x = -1 Then
                                    zzzInsereErro(lfSelecao, "Query: " & intCodigoQuery & " não encontrada. Registro: " & strProp)
                                Else
                                    ' Writes one record per row, going down the column of the
                                    ' field's cell. The first record goes to the field's own cell,
                                    ' and each later one goes to the next row, with a row inserted
                                    ' when the last written row is the table's last. Example: a
                                    ' field in B3 of a three-row table writes B3, then inserts a
                                    ' row at index 3 and writes B4.
                                    With glbMatrizSnapShot(Var_x)
                                        If .EOF = False Then
                                            Dim bolPrimeiraVez As Boolean = False
                                            Dim strPropOriginal As String = strProp
                                            Dim intCodigoQueryOriginal As Short = Var_x

                                            Do While .EOF = False
                                                AtualizaCampo("Campo Repetitivo: " & lsCampo & " (" & .AbsolutePosition & " de " & .RecordCount & ")")

                                                If GeracaoCancelada() = True Then Exit Do

                                                ' Both values are restored on each pass because the
                                                ' call below overwrites them.
                                                Var_x = intCodigoQueryOriginal
                                                strProp = strPropOriginal

                                                supRetornaConteudoCampo(Var_x, strProp, intCodigoQuery)

                                                If Var_x = -1 Then
                                                    AdicionaErro(strProp)
                                                    Exit Do ' se já exibiu um erro, sai do loop
                                                End If

                                                If bolPrimeiraVez Then
                                                    If intUltimaLinhaInserida = daoTabela.getRows.getCount Then
                                                        daoTabela.getRows.insertByIndex(intUltimaLinhaInserida, 1)
                                                    End If

                                                    intUltimaLinhaInserida = intUltimaLinhaInserida + 1
                                                    lfSelecao = daoTabela.getCellByName(lsColunaRepetitiva & intUltimaLinhaInserida).createTextCursor
                                                Else
                                                    bolPrimeiraVez = True

                                                    ' Only the first character of the cell name is taken
                                                    ' as the column, so this works for columns A to Z.
                                                    ' The rest is the row, so B3 gives B and 3.
                                                    lsColunaRepetitiva = Left(lfSelecaoTabela.getRangeName(), 1)
                                                    intUltimaLinhaInserida = CShort(Val(Mid(lfSelecaoTabela.getRangeName(), 2)))
                                                End If

                                                InsereConteudo(lfSelecao, strProp, daoTabela.getCellByName(lsColunaRepetitiva & intUltimaLinhaInserida))

                                                .MoveNext()
                                            Loop
                                            ' Rewinds the snapshot so that later fields on the
                                            ' same query start at its first record again.
                                            .MoveFirst()
                                        End If
                                    End With
                                End If
                            Else ' campo informativo
                                AtualizaCampo("Campo Informativo: " & strProp)

                                ' Informative fields are looked up by property name in
                                ' glbCampoInformativo, and the stored answer text is inserted.
                                Var_x = IndiceCampoInformativo(strProp)

                                If Var_x = -1 Then
                                    zzzInsereErro(lfSelecao, "Registro Inválido: " & lsIdentificador)
                                Else
                                    strProp = glbCampoInformativo(Var_x).dsResposta

                                    InsereConteudo(lfSelecao, strProp, daoAncorado)
                                End If
                            End If
                        ElseIf lsIdentificador <> "" Then
                            AdicionaErro("Registro Inválido: " & lsIdentificador)
                        End If

                        daoTabela = Nothing
                        daoTexto = Nothing
                        daoAncorado = Nothing

                    End If

                    daoObjetoCampo = Nothing

                Loop

                daoCampo = Nothing
            End If

            If TerminaProcesso = False AndAlso VerificaErros() Then
                TerminaProcesso = True ' para que os campos com erro sejam bloqueados de impressão
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Converts parOrigem to PDF at parDestino in a separate session and closes that session
    ''' afterwards. It returns False only when the session fails to load; other errors are not
    ''' caught here.
    ''' </summary>
    Public Overrides Function SalvaDocumentoComoPDF(ByVal parOrigem As String, parDestino As String) As Boolean
        Dim lfOpenOffice As typOpenOffice
        Dim lfDocumento As Object
        Dim propertyValues As Object

        If supCarregaOpenOffice(lfOpenOffice) = False Then
            Return False
        End If

        Dim lsNomeArquivo As String = "file:///" & Replace(parDestino, "\", "/")

        ' storeToURL with the writer_pdf_Export filter writes the PDF and leaves the opened
        ' document itself unchanged.
        propertyValues = VBLibrary.VB6Methods.Array6(supCriaPropriedadeOpenOffice(lfOpenOffice, "FilterName", "writer_pdf_Export"))

        lfDocumento = supAbreDocumentoOpenOffice(lfOpenOffice, parOrigem, "", True, False, True)

        ' faz a gravação do arquivo no caminho informado
        CallByName(lfDocumento, "storeToURL", VbMethod, lsNomeArquivo, propertyValues)

        CallByName(lfDocumento, "Dispose", VbMethod)

        ' The COM reference is released before the session is unloaded.
        Runtime.InteropServices.Marshal.FinalReleaseComObject(lfDocumento)

        supDescarregaOpenOffice(lfOpenOffice)

        Return True
    End Function

    Protected Overrides Sub InsereImagem(ByVal parSelecao As Object, ByVal parConteudo As String, ByVal parObjeto As Object)
        Dim lfCorpo As Object
        Dim lfSelecao As Object
        Dim lfImagem As Object

        ' The image is placed where the passed cursor stands (the field's place), with a new cursor
        ' from the target object's text.
        lfCorpo = parObjeto.getText
        lfSelecao = lfCorpo.createTextCursorByRange(parSelecao)

        lfImagem = zzzImagemOpenOffice(parConteudo)
        lfCorpo.insertTextContent(lfSelecao, lfImagem, True)

        Runtime.InteropServices.Marshal.FinalReleaseComObject(lfImagem)
        Runtime.InteropServices.Marshal.FinalReleaseComObject(lfSelecao)
        Runtime.InteropServices.Marshal.FinalReleaseComObject(lfCorpo)

        ' The image file is deleted once it is inserted, so parConteudo must point at a file that
        ' nothing else still needs.
        supExcluiArquivo(parConteudo)
    End Sub

    Protected Overrides Sub InsereTexto(ByVal parSelecao As Object, ByVal parConteudo As String)
        ' setString replaces whatever range the cursor spans with the value, which is the field's
        ' former spot.
        parSelecao.setString(parConteudo)
    End Sub

    ''' <summary>
    ''' Registers the image in the document's BitmapTable under its file base name, then returns a
    ''' GraphicObject that uses that entry and is sized from the picture. It returns Nothing when an
    ''' error is handled.
    ''' </summary>
    Private Function zzzImagemOpenOffice(ByVal parCaminho As String) As Object
        Try

            Dim lsCaminho As String = "file:///" & Replace(Replace(Trim(parCaminho), "\", "/"), " ", "%20")
            Dim lsNomeGraphic As String = Trim(parCaminho)

            ' The base name is the text after the last backslash, up to its first dot, so
            ' C:\Img\logo.v2.png gives logo.
            lsNomeGraphic = Left(Mid(lsNomeGraphic, InStrRev(lsNomeGraphic, "\") + 1), InStr(Mid(lsNomeGraphic, InStrRev(lsNomeGraphic, "\") + 1), ".") - 1)

            Dim lfImagem As Object = glfDocumento.createInstance("com.sun.star.drawing.BitmapTable")

            Try
                lfImagem.insertByName(lsNomeGraphic, lsCaminho)
            Catch ex As Exception
                ' Only error number 1001 is passed over, and the name is then read back from the
                ' table below. Any other error is rethrown to the outer handler.
                If Err.Number <> 1001 Then Throw
            End Try

            Dim lfObjeto As Object = glfDocumento.createInstance("com.sun.star.text.GraphicObject")

            ' The graphic takes the URL stored in the table entry rather than the raw path.
            lfObjeto.GraphicURL = lfImagem.getByName(lsNomeGraphic)

            Using lfImagemPreviewImage As Image = VBLibrary.VB6Methods.LoadPicture6(parCaminho, Nothing, Nothing, Nothing, Nothing)
                ' Each pixel is 15 twips, given in the 1/100 mm that the document model takes (2540
                ' per 1440 twips). Example: a 200×100 image gives Width 5291 and Height 2645.
                lfObjeto.Height = lfImagemPreviewImage.Height * 15 * 2540 \ 1440
                lfObjeto.Width = lfImagemPreviewImage.Width * 15 * 2540 \ 1440
                lfObjeto.AnchorType = 1
            End Using

            lfImagem = Nothing

            Return lfObjeto
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Records the message in the error list and writes a visible marker at the field's spot in
    ''' place of a value.
    ''' </summary>
    Private Sub zzzInsereErro(ByVal parCursor As Object, ByVal parErro As String)
        AdicionaErro(parErro)
        InsereConteudo(parCursor, "### E R R O ###", Nothing)
    End Sub

    ''' <summary>
    ''' Builds a temporary file name from the temp folder, with the type as prefix, and appends it
    ''' again as the extension, so "SXW" gives a name ending in .SXW.
    ''' </summary>
    Private Function zzzObtemArquivoTemporario(ByVal parTipoArquivo As String) As String
        Return supGetTempFileName(supGetTempPath(), parTipoArquivo, 0) & "." & parTipoArquivo
    End Function

End Class
