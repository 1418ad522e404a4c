' Handles the buttons of a document-formatting controller: exporting or importing one stored model
' through a file beside its physical file, batch-importing every model a query returns, and
' closing an editing session held in Word, an HTML editor or OpenOffice. Single export and import
' read the model key from the lstChaves entry paired with the selected tree node. The closing
' routine builds a marker plus field list and stores it in glfCampo before calling
' zzzFinalizaFormatacao, then tears down the editor. That step is driven by the shared state
' glbtpFormatador, glfNmModelo, glfProcessando and the Word or OpenOffice instances.
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.DAOExceptionConstants

Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador

#Region "Atributos"

    ''' <summary>
    ''' Source of the HTML that is saved when glbtpFormatador is 2.
    ''' </summary>
    Public WithEvents rtbEditorHTML As ISURichTextBox
    ''' <summary>
    ''' The three option buttons choose the format code used for export and import: P_000 gives 1,
    ''' P_001 gives 3 and P_002 gives 2.
    ''' </summary>
    Public WithEvents optFormatadorP_000 As ISUOptionButton
    Public WithEvents optFormatadorP_001 As ISUOptionButton
    Public WithEvents optFormatadorP_002 As ISUOptionButton

#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Writes the selected model to a file named after the model's physical file, with the
    ''' extension of the chosen format, asking before an existing file is replaced.
    ''' </summary>
    Public Sub cmdExporta_Click()
        Dim shTpFormatador As Short
        Dim siTpFormatador As Short
        Dim liNrSequencia As Short
        Dim lsNmArquivo As String
        Dim liTipoFormatacao As Short

        lsNmArquivo = ""

        Try
            ' The key is split by fixed position: characters 1-4, 5-8 and 9-12, each converted to
            ' Short. For example, "000100020003" yields 1, 2 and 3. The list is read at Index - 1
            ' because tree node indexes start at 1 and list entries at 0.
            shTpFormatador = Left(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 4)
            siTpFormatador = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 5, 4)
            liNrSequencia = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4)

            ' If no option is selected, liTipoFormatacao stays 0 and is passed on unchanged.
            If optFormatadorP_000.Value = True Then
                liTipoFormatacao = 1

            ElseIf optFormatadorP_001.Value = True Then
                liTipoFormatacao = 3

            ElseIf optFormatadorP_002.Value = True Then
                liTipoFormatacao = 2

            End If

            ' The last four characters of the tag are dropped, which removes a dot plus a
            ' three-letter extension. A tag of "modelo.abc" becomes "modelo", followed by "." and
            ' the extension returned for the chosen format.
            lsNmArquivo = String.Concat(Left(lblnmArquivoFisicoP.Tag, VB6Methods.Len6(lblnmArquivoFisicoP.Tag) - 4),
                                       ".",
                                       zzzRetornaExtensao(liTipoFormatacao))
            If supArquivoExiste(lsNmArquivo) = True Then
                ' Answering No leaves before the hourglass is shown, so nothing is written.
                If supFMsgBox(String.Concat("O arquivo """, lsNmArquivo, """ já existe, deseja sobrescrevê-lo?"), vbExclamation + vbYesNo, 0) = vbNo Then
                    Exit Sub
                End If
            End If

            supMouseHourglass()

            ' Receives the target file name together with the three key parts and the format; a
            ' False result is reported as a failed export.
            If Not supLeDocumentoBanco(lsNmArquivo,
                                       shTpFormatador,
                                       siTpFormatador,
                                       liNrSequencia,
                                       liTipoFormatacao) Then
                supSMsgBox("Não foi possível exportar o documento.", MsgBoxStyle.Exclamation)

            Else
                supSMsgBox(String.Concat("O modelo foi exportado com sucesso para o arquivo """, lsNmArquivo, """."), MsgBoxStyle.Information)

            End If

            supMouseDefault()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected model back from the file that export would produce, so the file name is
    ''' derived exactly as in cmdExporta_Click.
    ''' </summary>
    Public Sub cmdImporta_Click()
        Dim shTpFormatador As Short
        Dim siTpFormatador As Short
        Dim liNrSequencia As Short
        Dim lsNmArquivo As String
        Dim liTipoFormatacao As Short

        lsNmArquivo = ""

        Try
            shTpFormatador = Left(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 4)
            siTpFormatador = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 5, 4)
            liNrSequencia = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4)

            If optFormatadorP_000.Value = True Then
                liTipoFormatacao = 1

            ElseIf optFormatadorP_001.Value = True Then
                liTipoFormatacao = 3

            ElseIf optFormatadorP_002.Value = True Then
                liTipoFormatacao = 2

            End If

            lsNmArquivo = String.Concat(Left(lblnmArquivoFisicoP.Tag, VB6Methods.Len6(lblnmArquivoFisicoP.Tag) - 4),
                                        ".",
                                        zzzRetornaExtensao(liTipoFormatacao))
            ' Import cannot proceed without the source file, so a missing file ends the routine
            ' before the cursor changes.
            If supArquivoExiste(lsNmArquivo) = False Then
                supSMsgBox(String.Concat("Não foi possível localizar o arquivo """, lsNmArquivo, """."), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            supMouseHourglass()

            ' The sixth argument is False here, while the batch import passes True in the same
            ' position.
            If Not zzzImportaDocumento(CType(shTpFormatador, Short),
                                       CType(siTpFormatador, Short),
                                       CType(liNrSequencia, Short),
                                       CType(liTipoFormatacao, Short),
                                       lsNmArquivo,
                                       False,
                                       True,
                                       CType(7, Short)) Then
                supSMsgBox("Não foi possível importar o documento.", MsgBoxStyle.Exclamation)

            Else
                supSMsgBox("O documento foi importado com sucesso.", MsgBoxStyle.Information)

            End If

            supMouseDefault()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Imports every model returned by xxxConsulta_FD_FormataDocumento_Tudo, one list-view row
    ''' each. A failure on one record does not stop the loop, so every row gets a status and a
    ''' single summary message follows.
    ''' </summary>
    Public Sub cmdImportaTudo_Click()
        Dim lsNmArquivo As String
        Dim lbErro As Boolean
        Dim lbSaveAs As Boolean
        Dim liResposta As Short
        Dim lrsGenerica As DAORecordset
        Dim loListItem As VB6ListItem
        Dim loListSubItem As VB6ListSubItem

        Try
            lsNmArquivo = ""
            lbErro = False
            lbSaveAs = True
            liResposta = vbNo

            ' The list is cleared first, so its rows always match the current run.
            lvwDocumentos.ListItems.Clear()

            ' The query fills lrsGenerica; a False result ends the routine before the cursor is
            ' changed.
            If Not xxxConsulta_FD_FormataDocumento_Tudo(lrsGenerica) Then Exit Sub

            supMouseHourglass()

            Do While Not lrsGenerica.EOF
                ' Appending "" turns a Null description into an empty string; the image index is
                ' the format code plus 2.
                loListItem = lvwDocumentos.ListItems.Add(-1, Nothing,
                                                         lrsGenerica("dsDocumento").Value & "",
                                                         0,
                                                         lrsGenerica("inTipoFormatacao").Value + 2)

                ' Two subitems are added and loListSubItem keeps the second, which later receives
                ' the status text; the first is filled through SubItems(1).
                loListSubItem = loListItem.ListSubItems.Add(-1, Nothing, Nothing, Nothing, Nothing)
                loListSubItem = loListItem.ListSubItems.Add(-1, Nothing, Nothing, Nothing, Nothing)

                ' The relative name gains the subdirectory and a backslash only when the trimmed
                ' subdirectory is non-blank. For example, "cartas" and "aviso" give
                ' "cartas\aviso." plus the extension, while a blank subdirectory gives "aviso."
                ' plus the extension.
                lsNmArquivo = If(Trim(lrsGenerica("nmSubDiretorio").Value) = "", "", String.Concat(Trim(lrsGenerica("nmSubDiretorio").Value), "\")) &
                              lrsGenerica("nmArquivoFisico").Value & "." &
                              zzzRetornaExtensao(lrsGenerica("inTipoFormatacao").Value)

                loListItem.SubItems(1) = lsNmArquivo
                ' The visible column keeps the relative name; the check and the import use the
                ' full path, built by direct concatenation, so glfPath must end in a separator.
                lsNmArquivo = String.Concat(glfPath, lsNmArquivo)

                If supArquivoExiste(lsNmArquivo) = False Then
                    lbErro = True
                    loListSubItem.Text = "Não encontrado"

                ElseIf Not zzzImportaDocumento(CType(lrsGenerica("cdTipoDocumento").Value, Short),
                                               CType(lrsGenerica("nrDocumento").Value, Short),
                                               CType(lrsGenerica("nrSequencia").Value, Short),
                                               CType(lrsGenerica("inTipoFormatacao").Value, Short),
                                               lsNmArquivo,
                                               True,
                                               lbSaveAs,
                                               liResposta) Then

                    lbErro = True
                    loListSubItem.Text = "Não importado"

                Else
                    loListSubItem.Text = "OK"

                End If

                lrsGenerica.MoveNext()
            Loop

            ' Closing and releasing the recordset happens only after every record has been
            ' visited.
            lrsGenerica.Close()
            lrsGenerica = Nothing

            supMouseDefault()

            If lbErro Then
                supSMsgBox("Um ou mais documentos não foram importados.", MsgBoxStyle.Exclamation)
            Else
                supSMsgBox("Todos os documentos foram importados com sucesso.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            ' On an error the recordset is closed if it was obtained and the cursor is restored
            ' before the error handler runs.
            If lrsGenerica IsNot Nothing Then lrsGenerica.Close()
            supMouseDefault()
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Ends an editing session. The result becomes one marker: "#CANCELADO#", "#F I N A L I Z A#"
    ''' (read-only), "#NÃO SALVO#", or "#SALVO#1" followed by the field list. Every path except
    ''' Cancel goes through the shared tear-down at final.
    ''' </summary>
    Public Sub cmdOpenFinalizaFormatacao_Click()
        Dim lbReadOnly As Boolean
        Dim loBookmark As Object
        Dim loBookmarks As Object
        Dim lsNmArquivo As String
        Dim liResposta As Short
        Dim lsBookmark As String
        Dim loTextField As Object

        On Error GoTo trataErro

        supMouseHourglass()

        ' The editor polling timer is stopped so it does not fire while the session is being
        ' closed; Cancel turns it back on.
        If supAmbienteDesktop() Then timConsultaEditor.Enabled = False

        If Not zzzVerificaIntegridade() Then
            glfCampo = "#CANCELADO#"
        End If

        ' The cancel marker is honoured whether the integrity check failed now or glfCampo already
        ' held it on entry.
        If glfCampo = "#CANCELADO#" Then
            lsBookmark = glfCampo

        Else
            glfCampo = ""
            lsBookmark = ""
            ' HTML content is never treated as read-only.
            Select Case glbtpFormatador
                Case 1 : lbReadOnly = glfInstanciaWord.ActiveDocument.ReadOnly
                Case 2 : lbReadOnly = False
                Case 3 : lbReadOnly = glfDocumentoOpenOffice.isReadOnly
            End Select
            If lbReadOnly Then
                supSMsgBox(String.Concat("O documento ", glfNmModelo, " é somente leitura, e não pode ser salvo."), MsgBoxStyle.Critical)
                lsBookmark = "#F I N A L I Z A#"
                GoTo final
            End If

            ' lbReadOnly is reused here to mean "has unsaved changes". HTML always counts as
            ' changed, so the save question is always asked for it.
            Select Case glbtpFormatador
                Case 1 : lbReadOnly = Not (glfInstanciaWord.ActiveDocument.Saved)
                Case 2 : lbReadOnly = True
                Case 3 : lbReadOnly = glfDocumentoOpenOffice.isModified
            End Select
            If lbReadOnly Then
                liResposta = supFMsgBox("Deseja salvar as alterações para efetuadas no documento?", vbQuestion + vbYesNoCancel, 0)
                If liResposta = vbNo Then
                    lsBookmark = "#NÃO SALVO#"
                    GoTo final
                ElseIf liResposta = vbCancel Then
                    If supAmbienteDesktop() Then timConsultaEditor.Enabled = True
                    supMouseDefault()
                    Exit Sub
                End If
            End If

            Select Case glbtpFormatador
                Case 1
                    ' Each non-empty bookmark is selected and its field read through loTextField.
                    ' For Word versions below 10.0, the field is refreshed only when the
                    ' selection's BookmarkID is 0. Names starting with "Dig" also carry their
                    ' default text, so the list looks like "\r\nNome\r\nDigCPF|000".
                    For Each loBookmark In glfInstanciaWord.ActiveDocument.Bookmarks
                        If Not loBookmark.Empty Then
                            loBookmark.Select()
                            If Val(Left(glfInstanciaWord.Version, 4)) < Val("10.0") Then
                                If glfInstanciaWord.Selection.BookmarkID = 0 Then
                                    loTextField = glfInstanciaWord.Dialogs(353)
                                    loTextField.Update()
                                End If
                            Else
                                loTextField = glfInstanciaWord.Dialogs(353)
                                loTextField.Update()
                            End If
                            If Left(loTextField.Name, 3) = "Dig" Then
                                lsBookmark &= vbCrLf & loTextField.Name & "|" & loTextField.TextDefault
                            Else
                                lsBookmark &= vbCrLf & loTextField.Name
                            End If
                        End If
                    Next loBookmark

                    glfInstanciaWord.DefaultSaveFormat = ""
                    ' The document is saved in place with the open password SENHA_DOCUMENTO and an
                    ' empty write password.
                    glfInstanciaWord.ActiveDocument.Password = SENHA_DOCUMENTO
                    glfInstanciaWord.ActiveDocument.WritePassword = ""
                    glfInstanciaWord.ActiveDocument.SaveAs(FileFormat:=0)

                Case 2
                    Dim lsHtml As String = rtbEditorHTML.Html
                    ' A @font-face block for the bundled sucd128m.ttf is prepended only when the
                    ' HTML does not already reference that file, so repeated saves do not stack
                    ' copies.
                    If Not lsHtml.Contains("sucd128m.ttf") Then
                        lsHtml = "<style>
                                      @font-face {
                                          font-family: 'Codigo de Barras';
                                          src: local('assets/fonts/sucd128m.ttf'),
                                                 url('assets/fonts/sucd128m.ttf');
                                      }
                                      </style>" + lsHtml
                    End If
                    ' Content that the shared model pattern does not match is wrapped in a body
                    ' element before the fields are extracted.
                    If Not clsFormatadorHtml.shaModeloRegex.IsMatch(lsHtml) Then
                        lsHtml = $"<body>{lsHtml}</body>"
                    End If
                    lsBookmark = zzzRetornaCamposHTML(lsHtml, lsBookmark)
                    ' The old model is deleted first because the writer opens in append mode, so
                    ' the write then replaces the file instead of extending it.
                    supExcluiArquivo(glfNmModelo)
                    Dim writer = My.Computer.FileSystem.OpenTextFileWriter(glfNmModelo, True)
                    writer.WriteLine(lsHtml)
                    writer.Close()

                Case 3
                    loBookmarks = glfDocumentoOpenOffice.getTextFields.CreateEnumeration
                    Do While loBookmarks.hasMoreElements
                        loBookmark = loBookmarks.nextElement
                        ' Only fields with a non-empty presentation are listed. lsNmArquivo is
                        ' reused here to hold the field name.
                        If loBookmark.getPresentation(False) <> "" Then
                            lsNmArquivo = ""
                            If VB6Methods.Len6(loBookmark.getTextFieldMaster.Name) = 0 Then
                                ' When the field master has no name, the name comes from Hint
                                ' instead, with errors ignored for fields that lack that property.
                                ' The normal handler is restored right after.
                                On Error Resume Next
                                lsNmArquivo = loBookmark.Hint
                                On Error GoTo trataErro
                            Else
                                lsNmArquivo = loBookmark.getTextFieldMaster.Name
                            End If

                            If VB6Methods.Len6(lsNmArquivo) Then
                                If Left(lsNmArquivo, 3) = "Dig" Then
                                    lsBookmark &= String.Concat(vbCrLf, lsNmArquivo, "|") & loBookmark.getPresentation(False)
                                Else
                                    lsBookmark = String.Concat(lsBookmark, vbCrLf, lsNmArquivo)
                                End If
                            End If
                        End If
                        loBookmark = Nothing
                    Loop
                    loBookmarks = Nothing

                    ' The document is stored back to its own URL with the document password passed
                    ' as a load/store property.
                    CallByName(glfDocumentoOpenOffice, "storeAsURL", CallType.Method,
                               glfDocumentoOpenOffice.GetUrl, VB6Methods.Array6(supCriaPropriedadeOpenOffice(glfOpenOffice, "Password", SENHA_DOCUMENTO)))
            End Select

            ' For example, fields "Nome" and "DigCPF" with value "000" give
            ' "#SALVO#1\r\nNome\r\nDigCPF|000".
            lsBookmark = String.Concat("#SALVO#1", lsBookmark)
        End If

final:
        supFechaBarraFormatador(picBotoesOpenOffice, 0)

        Select Case glbtpFormatador
            Case 1
                ' If Word or its document is no longer usable, the session is reset and the form
                ' closed without calling zzzFinalizaFormatacao.
                If Not supInstanciaWordValida(glfInstanciaWord) Or Not zzzDocumentoValidoWord() Then
                    supMouseDefault()
                    glfProcessando = 0
                    zzzApagaModeloTemporario()
                    supFechaForm(Me.Form)
                    Exit Sub
                End If

                If zzzAtivaDocumentoWord() Then
                    ' Marking the document as saved lets Close run without prompting. glfCampo is
                    ' set ahead of zzzFinalizaFormatacao so the marker is in place when it runs.
                    glfInstanciaWord.ActiveDocument.Saved = True
                    glfCampo = lsBookmark
                    zzzFinalizaFormatacao()

                    glfInstanciaWord.ActiveDocument.Close()
                    ' Word is quit only when no other documents remain open in that instance.
                    If glfInstanciaWord.Documents.Count = 0 Then
                        glfInstanciaWord.Quit()
                    End If

                    zzzApagaModeloTemporario()
                End If

            Case 2
                glfCampo = lsBookmark
                zzzFinalizaFormatacao()
                zzzApagaModeloTemporario()
                ' The HTML model file written above is removed once finalization has run.
                supExcluiArquivo(glfNmModelo)

            Case 3
                ' With no usable OpenOffice desktop, the form is closed without finalizing and
                ' without deleting the temporary model.
                If Not supDesktopValidoOpenOffice(glfOpenOffice) Then
                    supMouseDefault()
                    glfProcessando = 0
                    supFechaForm(Me.Form)
                    Exit Sub
                End If

                If supDocumentoValidoOpenOffice(glfDocumentoOpenOffice) Then
                    ' Clearing the modified flag keeps the later release from treating the
                    ' document as having unsaved changes.
                    glfDocumentoOpenOffice.setModified(False)
                    glfCampo = lsBookmark
                    zzzFinalizaFormatacao()

                    CallByName(glfDocumentoOpenOffice, "Dispose", CallType.Method)
                    glfDocumentoOpenOffice = Nothing
                End If
                supDescarregaOpenOffice(glfOpenOffice)
                zzzApagaModeloTemporario()

        End Select

        ' Clearing glfProcessando and switching the form's presentation back ends the session for
        ' normal and marker paths alike.
        glfProcessando = 0

        zzzAlternaApresentacaoFormulario(False)
        supMouseDefault()
        ' Exit Sub keeps the normal path from falling into the error handler below.
        Exit Sub

trataErro:
        If supTrataErro(Err, "") Then Stop
    End Sub
#End Region

End Class
