Imports System.IO
Imports System.Text.RegularExpressions
Imports VBLibrary

' The rest of the document formatting controller: opening the selected document in its editor, copying a document,
' the integrity check of the Word fields, and the helpers that the conversions and the saving call.
Partial Public Class clrFormatacaoDocumento

    Public Sub New(ByVal parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>The extension of a document of formatter parTipo: 1 Word, 2 HTML, 3 LibreOffice.</summary>
    Private Function zzzRetornaExtensao(ByVal parTipo As Short) As String
        Select Case parTipo
            Case 1 : Return "doc"
            Case 2 : Return "htm"
            Case Else : Return "sxw"
        End Select
    End Function

    ''' <summary>The tree's document keys: type (1-4), number (5-8) and sequence (9-12) of the selected node.</summary>
    Private Sub zzzChaveSelecionada(ByRef parTipo As Short, ByRef parNumero As Short, ByRef parSequencia As Short)
        Dim locChave As String = lstChaves.List(tvwDocumentos.SelectedItem.Index - 1)
        parTipo = CShort(Left(locChave, 4))
        parNumero = CShort(Mid(locChave, 5, 4))
        parSequencia = CShort(Mid(locChave, 9, 4))
    End Sub

    ''' <summary>
    ''' Opens the selected document for formatting: its stored copy (or its file, or a new one) is taken to a
    ''' temporary model, opened in the editor of its formatter (Word, LibreOffice or the HTML editor), and the
    ''' formatting panel is shown; the editor is watched by timConsultaEditor until the formatting ends.
    ''' </summary>
    Private Sub zzzProcessaFormatacao()
        Dim locTipo, locNumero, locSequencia As Short
        Dim locDocumento As DAORecordset = Nothing
        Dim locExtensao As String

        Try
            zzzChaveSelecionada(locTipo, locNumero, locSequencia)
            If Not xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento(locTipo, locNumero, locSequencia, locDocumento) Then Exit Sub
            If locDocumento.EOF Then
                locDocumento.Close()
                supSMsgBox("Erro de integridade: as informações do documento em formatação não foram encontradas no sistema.", vbExclamation + vbOKOnly)
                Exit Sub
            End If

            supMouseHourglass()
            locExtensao = zzzRetornaExtensao(glbtpFormatador)
            glfNmArquivo = Trim(locDocumento("nmArquivoFisico").Value & "")
            Dim locArquivoFisico As String = supPathCombine(glfPath, Trim(locDocumento("nmSubDiretorio").Value & ""), glfNmArquivo & "." & locExtensao)
            lblnmArquivoFisico.Caption = locArquivoFisico
            lblNrVersao.Caption = locDocumento("nrVersaoDocumento").Value & ""
            lbldtAtualizacao.Caption = VB6Methods.Format6(locDocumento("dtAtualizacaoModeloPadrao").Value, "DD/MM/YYYY", 0, 0)
            locDocumento.Close()

            ' The model is a temporary copy (".TMP." in its name, so zzzApagaModeloTemporario removes it).
            glfNmModelo = supPathCombine(supGetTempPath(), "", glfNmArquivo & ".TMP." & locExtensao)
            supExcluiArquivo(glfNmModelo)
            If xxxExiste_FD_FormataArquivo(locTipo, locNumero, locSequencia, glbtpFormatador) Then
                lblnmArquivoFisico.Caption = DOCUMENTO_ARMAZENADO
                If Not supLeDocumentoBanco(glfNmModelo, locTipo, locNumero, locSequencia, glbtpFormatador) Then Exit Sub
            ElseIf supArquivoExiste(locArquivoFisico) Then
                File.Copy(locArquivoFisico, glfNmModelo, True)
            ElseIf glbtpFormatador = 2 Then
                zzzCriaArquivoHtmlVazio(glfNmModelo)
            End If

            glfCampo = ""
            Select Case glbtpFormatador
                Case 1
                    If Not supCarregaWord(glfInstanciaWord) Then Exit Sub
                    glfDocumentoWord = supAbreDocumentoWord(glfInstanciaWord, glfNmModelo, SENHA_DOCUMENTO, False, False, False)
                    lblnrVersaoWord.Caption = glfInstanciaWord.Version
                    glfInstanciaWord.Visible = True
                Case 2
                    rtbEditorHTML.Html = File.ReadAllText(glfNmModelo)
                Case 3
                    If Not supCarregaOpenOffice(glfOpenOffice) Then Exit Sub
                    glfDocumentoOpenOffice = supAbreDocumentoOpenOffice(glfOpenOffice, glfNmModelo, SENHA_DOCUMENTO, False, False, False)
            End Select

            zzzAlternaApresentacaoFormulario(True)
            If supAmbienteDesktop() AndAlso glbtpFormatador <> 2 Then
                zzzPreparaEdicao()
                ' The field panel (its tool window, which Finaliza Formatação closes) and the cancel button.
                supCriaBarraFormatador(picBotoesOpenOffice)
                cmdCancelar.Enabled = True
                timConsultaEditor.Enabled = True
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        Finally
            supMouseDefault()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the document shown in the copy panel to a new customised document of the same type and number (the next
    ''' sequence), named as typed: its record, its stored copy or file, and the queries of its fields.
    ''' </summary>
    Public Sub cmdConfirmaCopia_Click()
        Dim locTipo, locNumero, locSequencia, locNovaSequencia As Short
        Dim locDocumento As DAORecordset = Nothing
        Dim locCampos As DAORecordset = Nothing
        Dim locDados As New clsContainer
        Dim locTemporario As String

        Try
            If Not supCampoPreenchido(msknmDocumentoPara) OrElse Not supCampoPreenchido(msknmArquivoFisico) Then Exit Sub
            zzzChaveSelecionada(locTipo, locNumero, locSequencia)
            If Not xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento(locTipo, locNumero, locSequencia, locDocumento) Then Exit Sub
            If locDocumento.EOF Then
                locDocumento.Close()
                supSMsgBox("Erro de integridade: as informações do documento em formatação não foram encontradas no sistema.", vbExclamation + vbOKOnly)
                Exit Sub
            End If

            locNovaSequencia = CShort(Math.Max(xxxRetorna_FD_FormataDocumento_MAX_nrSequencia(locTipo, locNumero), 0S) + 1)
            With locDados
                .Fields("cdTipoDocumento").AsInteger = locTipo
                .Fields("nrDocumento").AsInteger = locNumero
                .Fields("nrSequencia").AsInteger = locNovaSequencia
                .Fields("dsDocumento").AsString = Trim(msknmDocumentoPara.Text)
                .Fields("nmSubDiretorio").AsString = Trim(locDocumento("nmSubDiretorio").Value & "")
                .Fields("nmArquivoFisico").AsString = Trim(msknmArquivoFisico.Text)
                .Fields("inTipoFormatacao").AsInteger = CInt(locDocumento("inTipoFormatacao").Value)
                .Fields("nrVersaoFormatador").AsString = locDocumento("nrVersaoFormatador").Value & ""
                .Fields("nrVersaoModeloPadrao").AsString = locDocumento("nrVersaoModeloPadrao").Value & ""
                .Fields("dtAtualizacaoModeloPadrao").AsDate = If(supIsNull(locDocumento("dtAtualizacaoModeloPadrao")), Today, CDate(locDocumento("dtAtualizacaoModeloPadrao").Value))
                .Fields("nrVersaoDocumento").AsInteger = 1
                .Fields("dsQuerysUtilizadas").AsString = locDocumento("dsQuerysUtilizadas").Value & ""
                .Fields("nrTotalCampos").AsInteger = CInt(Val(locDocumento("nrTotalCampos").Value & ""))
                .Fields("inPermiteCopia").AsInteger = CInt(Val(locDocumento("inPermiteCopia").Value & ""))
            End With
            locDocumento.Close()

            supBeginTrans()
            If Not xxxInsere_FD_FormataDocumento(locDados) Then
                supRollback()
                Exit Sub
            End If

            ' The document itself: its stored copy when there is one, else its file.
            locTemporario = supGeraNomeTemporario("cpy") & "." & zzzRetornaExtensao(CShort(locDados.Fields("inTipoFormatacao").AsInteger))
            If supLeDocumentoBanco(locTemporario, locTipo, locNumero, locSequencia, CShort(locDados.Fields("inTipoFormatacao").AsInteger)) OrElse
               (supArquivoExiste(lblArquivoFisicoDe.Caption) AndAlso zzzCopiaArquivo(lblArquivoFisicoDe.Caption, locTemporario)) Then
                If Not supGravaDocumentoBanco(locTemporario, locTipo, locNumero, locNovaSequencia, CShort(locDados.Fields("inTipoFormatacao").AsInteger)) Then
                    supExcluiArquivo(locTemporario)
                    supRollback()
                    Exit Sub
                End If
                supExcluiArquivo(locTemporario)
            End If

            ' The queries of the fields follow the copy.
            If Not supConsultaSQL("SELECT * FROM FD_FormataDocumentoCampoQuery WHERE cdTipoDocumento = " & locTipo &
                                  " AND nrDocumento = " & locNumero & " AND nrSequencia = " & locSequencia, 512, Nothing, locCampos) Then
                supRollback()
                Exit Sub
            End If
            Do Until locCampos.EOF
                Dim locCampo As New clsContainer
                locCampo.Fields("cdTipoDocumento").AsInteger = locTipo
                locCampo.Fields("nrDocumento").AsInteger = locNumero
                locCampo.Fields("nrSequencia").AsInteger = locNovaSequencia
                locCampo.Fields("nrQuery").AsInteger = CInt(locCampos("nrQuery").Value)
                locCampo.Fields("nrCampo").AsInteger = CInt(locCampos("nrCampo").Value)
                locCampo.Fields("nmCampoWord").AsString = locCampos("nmCampoWord").Value & ""
                locCampo.Fields("dsPergunta").AsString = locCampos("dsPergunta").Value & ""
                If Not xxxInsere_FD_FormataDocumentoCampoQuery(locCampo) Then
                    locCampos.Close()
                    supRollback()
                    Exit Sub
                End If
                locCampos.MoveNext()
            Loop
            locCampos.Close()

            If Not glfIgnoraLog AndAlso Not supLogAtualizacao(glfTag, "INC - cdTipoDocumento: " & locTipo & " nrDocumento = " & locNumero &
                                                              " nrSequencia = " & locNovaSequencia & " dsDocumento: " & locDados.Fields("dsDocumento").AsString) Then
                supRollback()
                Exit Sub
            End If
            supCommitTrans()

            cmdCancelaCopia_Click()
            zzzCarregaDocumentos()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Shared Function zzzCopiaArquivo(parOrigem As String, parDestino As String) As Boolean
        File.Copy(parOrigem, parDestino, True)
        Return True
    End Function

    ''' <summary>
    ''' After the conversion of a document: its node gets its text back (without "(Convertendo) ") and the temporary
    ''' files of the conversion are removed.
    ''' </summary>
    Private Sub zzzTrataNodeExcluiArquivo(ByVal parNode As Object, ByVal parTextoOriginal As String, ByVal parArquivoTemporario As String)
        parNode.Text = parTextoOriginal
        parNode.Bold = False
        If parArquivoTemporario <> "" Then
            supExcluiArquivo(parArquivoTemporario)
            supExcluiArquivo(Replace(parArquivoTemporario, "tmp", "htm"))
        End If
    End Sub

    ''' <summary>
    ''' The fields of a Word document keep in their format "CRC:" and the check of their name, default text and mask
    ''' (supInsereCampoWord): a field changed by hand fails, and the document is not saved. The other formatters keep
    ''' no check.
    ''' </summary>
    Private Function zzzVerificaIntegridade() As Boolean
        Dim locAlterados As New List(Of String)

        If glbtpFormatador <> 1 OrElse Not zzzDocumentoValidoWord() Then Return True
        For Each locCampo In glfDocumentoWord.FormFields
            Dim locEsperado As String = "CRC:" & supCalculaCRC(locCampo.Name & locCampo.TextInput.Default & locCampo.StatusText)
            If CStr(locCampo.TextInput.Format) <> locEsperado Then locAlterados.Add(CStr(locCampo.Name))
        Next
        If locAlterados.Count = 0 Then Return True

        supSMsgBox("Os campos a seguir foram alterados fora da formatação e devem ser excluídos e incluídos novamente:" & vbCrLf &
                   String.Join(vbCrLf, locAlterados), vbExclamation)
        Return False
    End Function

    ''' <summary>
    ''' The HTML that a conversion saved, made self-contained: the pictures that it refers to by a file next to it are
    ''' put into the page (data URI), so the document keeps them when it is stored.
    ''' </summary>
    Private Shared Function zzzTrataHtml(ByVal parHtml As String, ByVal parCaminho As String) As String
        Dim locPasta As String = Path.GetDirectoryName(parCaminho)

        Return Regex.Replace(parHtml, "(<img\b[^>]*\bsrc\s*=\s*"")([^""]+)("")", Function(m)
                                                                                         Dim locArquivo = Path.Combine(locPasta, Uri.UnescapeDataString(m.Groups(2).Value).Replace("/", Path.DirectorySeparatorChar))
                                                                                         If m.Groups(2).Value.StartsWith("data:") OrElse Not File.Exists(locArquivo) Then Return m.Value
                                                                                         Dim locTipo = LCase(Path.GetExtension(locArquivo).TrimStart("."c))
                                                                                         If locTipo = "jpg" Then locTipo = "jpeg"
                                                                                         Return m.Groups(1).Value & "data:image/" & locTipo & ";base64," & zzzConverteImagemBase64(locArquivo) & m.Groups(3).Value
                                                                                     End Function, RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Takes the first line off parCampo (lines are separated by CR LF) and returns it.</summary>
    Private Function zzzRetornaLinhaString(ByRef parCampo As String) As String
        Dim locPosicao As Integer = InStr(parCampo, vbCrLf)
        Dim locLinha As String

        If locPosicao = 0 Then
            locLinha = parCampo
            parCampo = ""
        Else
            locLinha = Left(parCampo, locPosicao - 1)
            parCampo = Mid(parCampo, locPosicao + 2)
        End If
        Return locLinha
    End Function

    ''' <summary>
    ''' Adds to parCampos the fields of an HTML document (its "[name:NN:mask]" tags), one per line as the Word and
    ''' LibreOffice fields: "name", or "name|text" for the typed-in (Dig) fields.
    ''' </summary>
    Private Function zzzRetornaCamposHTML(ByVal parHtml As String, ByVal parCampos As String) As String
        For Each locCampo As Match In clsFormatadorHtml.shaCamposRegex.Matches(parHtml)
            Dim locNome As String = locCampo.Groups(1).Value
            If Left(locNome, 3) = "Dig" Then
                parCampos &= vbCrLf & locNome & "|" & locCampo.Groups(3).Value
            Else
                parCampos &= vbCrLf & locNome
            End If
        Next
        Return parCampos
    End Function

    ''' <summary>The title of window parHandle.</summary>
    Private Function zzzRetornaTituloJanela(ByVal parHandle As Integer) As String
        Dim locTamanho As Integer = GetWindowTextLength(parHandle)
        Dim locTitulo As String

        If locTamanho <= 0 Then Return ""
        locTitulo = Space(locTamanho + 1)
        locTamanho = GetWindowText(parHandle, locTitulo, locTamanho + 1)
        Return Left(locTitulo, locTamanho)
    End Function

End Class
