' Runs the document-formatting screen, with every editor action chosen by glbtpFormatador: 1
' drives glfInstanciaWord, 2 drives the rtbEditorHTML control and 3 drives glfDocumentoOpenOffice.
' The handlers insert informative or table fields, build report documents from the open OpenOffice
' document, save the chosen formatter for the document selected in tvwDocumentos, and delete a
' formatting record and its files inside one transaction. A timer keeps checking the editor and
' cancels formatting if the editor has gone away. Dialogs pass their result back through the
' shared glbItemSelect. Document keys are read from lstChaves at the selected tree node's Index
' minus one. Each handler sends exceptions to supTrataErro.
Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador

    ''' <summary>
    ''' Asks the user for free text and inserts it as a field with the fixed code "Dig9999_0001" and
    ''' an empty value. The typed text appears only in the title. A desktop environment gets the
    ''' VB6-style input box, and other environments get supInputBox.
    ''' </summary>
    Public Sub cmdOpenIncluiCampoInformativo_Click()

        Dim mlHabilitaBotoes As Boolean

        Dim vlCampo As String
        Dim vlCodigo As String
        Dim vlTitulo As String
        Dim vlValor As String

        Try

            Select Case glbtpFormatador
                Case 1
                    mlHabilitaBotoes = zzzAtivaDocumentoWord()
                Case 2
                    mlHabilitaBotoes = True
                Case 3
                    mlHabilitaBotoes = supDocumentoValidoOpenOffice(glfDocumentoOpenOffice)
            End Select

            ' mlHabilitaBotoes starts as False, so a glbtpFormatador value outside 1 to 3 also
            ' ends formatting here, exactly as a failed editor check does.
            If Not mlHabilitaBotoes Then
                cmdOpenFinalizaFormatacao_Click()
                Exit Sub
            End If

            Call supAppActivate(Me.FormCaption)

            If supAmbienteDesktop() Then
                glbItemSelect = VBLibrary.VB6Methods.InputBox6("A informação digitada neste campo será mostrada no momento da impressão, ocasião em que se fará a inclusão de seu conteúdo." & vbLf & vbLf & "Exemplo: Informe o conteúdo do parecer.", "Formatação de Documentos", "", -1, -1)
            Else
                glbItemSelect = supInputBox("A informação digitada neste campo será mostrada no momento da impressão, ocasião em que se fará a inclusão de seu conteúdo." & vbLf & vbLf & "Exemplo: Informe o conteúdo do parecer.", "Formatação de Documentos", "", "")
            End If

            ' An empty answer skips the insertion but still returns focus to the editor. For
            ' example, typing Parecer gives the title "<Parecer>". The leading "<" is the same
            ' test cmdOpenRelatorioIntegridade uses to label a field as informative.
            If glbItemSelect <> "" Then
                vlCodigo = "Dig9999_0001"
                vlTitulo = "<" & glbItemSelect & ">"
                vlValor = "" 'glbItemSelect não será utilizado no momento da impressão

                Select Case glbtpFormatador
                    Case 1
                        Call modSUFDLIB.supInsereCampoWord(glfInstanciaWord, vlCodigo, vlTitulo, vlValor)
                    Case 2
                        Call modSUFDLIB.supInsereCampoHtml(rtbEditorHTML, vlCodigo, vlTitulo, vlValor)
                    Case 3
                        Call modSUFDLIB.supInsereCampoOpenOffice(glfDocumentoOpenOffice, vlCodigo, vlTitulo, vlValor)
                End Select

            End If
            
            Call supVoltaCampo(cmdCancelar)

            Select Case glbtpFormatador
                Case 1
                    glfInstanciaWord.Activate()
                Case 2
                    Call supVoltaCampo(rtbEditorHTML)
                Case 3
                    Call supAtivaOpenOffice(glfDocumentoOpenOffice)
            End Select

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Loads the queries into a clrInserirCampos form and shows it modally, then parses the
    ''' selection it leaves in glbItemSelect into code, title and value and inserts the field into
    ''' the active editor. picBotoesOpenOffice stays disabled while the dialog is open and is
    ''' re-enabled on both the normal path and the error path.
    ''' </summary>
    Public Sub cmdOpenIncluiCampoTabela_Click()

        Dim mlHabilitaBotoes As Boolean

        Dim vlCampo As String
        Dim vlCodigo As String
        Dim vlFrmInserirCampos As clrInserirCampos
        Dim vlTitulo As String
        Dim vlValor As String

        Try

            Select Case glbtpFormatador
                Case 1
                    mlHabilitaBotoes = zzzAtivaDocumentoWord()
                Case 2
                    'No caso do formatador HTML os campos não são inseridos no documento,
                    'apenas no arquivo texto com as informações da formatação. Portanto,
                    'não é necessário ativar, verificar ou ajustar nada no documento,
                    'o que permite prosseguir sem executar o código acessório abaixo.
                    '
                    mlHabilitaBotoes = True
                Case 3
                    mlHabilitaBotoes = supDocumentoValidoOpenOffice(glfDocumentoOpenOffice)
            End Select

            If Not mlHabilitaBotoes Then
                cmdOpenFinalizaFormatacao_Click()
                Exit Sub
            End If

            ' Blocks the OpenOffice button panel so that no second action can start while the
            ' modal dialog is open.
            picBotoesOpenOffice.Enabled = False

            ' Cleared before the dialog opens so that a stale value cannot be read as a new
            ' selection when the user closes the dialog without choosing.
            glbItemSelect = ""

            Call zzzCarregaQueries(vlFrmInserirCampos)
            Call supAppActivate(Me.FormCaption)
            Call supAbreFormModal(vlFrmInserirCampos, "", True)
            Form.Enabled = True

            If glbItemSelect <> "" Then
            
                ' Parsing drops the first 16 characters, takes the code up to the first "|", and
                ' takes the title up to the next "|". The value is everything after the first ":"
                ' in what remains, with each "|" changed back to ":". Example: the 16-character
                ' prefix plus "C01|Nome|Q:a|b" gives code "C01", title "Nome" and value "a:b". A
                ' selection without "|" makes Left receive -1, which raises an error and ends in
                ' the Catch.
                glbItemSelect = Right(glbItemSelect, VBLibrary.VB6Methods.Len6(glbItemSelect) - 16)
                vlCodigo = Left(glbItemSelect, InStr(glbItemSelect, "|") - 1)
            
                glbItemSelect = Right(glbItemSelect, VBLibrary.VB6Methods.Len6(glbItemSelect) - InStr(glbItemSelect, "|"))
                vlTitulo = Left(glbItemSelect, InStr(glbItemSelect, "|") - 1)
            
                ' The search for ":" starts at the title, so a colon inside the title would move
                ' the start of the value.
                glbItemSelect = Right(glbItemSelect, VBLibrary.VB6Methods.Len6(glbItemSelect) - InStr(glbItemSelect, ":"))
                vlValor = Replace(glbItemSelect, "|", ":")

                Select Case glbtpFormatador
                    Case 1
                        Call modSUFDLIB.supInsereCampoWord(glfInstanciaWord, vlCodigo, vlTitulo, vlValor)
                    Case 2
                        Call modSUFDLIB.supInsereCampoHtml(rtbEditorHTML, vlCodigo, vlTitulo, vlValor)
                    Case 3
                        Call modSUFDLIB.supInsereCampoOpenOffice(glfDocumentoOpenOffice, vlCodigo, vlTitulo, vlValor)
                End Select

            Else

                'Remove da tag de Html o marcador utilizado para posicionar as informações a serem preenchidas
                rtbEditorHTML.Html = rtbEditorHTML.Html?.Replace(PLACEHOLDER_CAMPO_HTML, "")

            End If

            Select Case glbtpFormatador
                Case 1
                    glfInstanciaWord.Activate()
                Case 2
                    Call supVoltaCampo(rtbEditorHTML)
                Case 3
                    Call supAtivaOpenOffice(glfDocumentoOpenOffice)
            End Select

            picBotoesOpenOffice.Enabled = True

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

            picBotoesOpenOffice.Enabled = True

        End Try

    End Sub
    ''' <summary>
    ''' Builds an environment report and opens it as a new document through
    ''' zzzGeraDocumentoOpenOffice. The handler does nothing when formatter 1 is active or when the
    ''' OpenOffice document is no longer valid.
    ''' </summary>
    Public Sub cmdOpenRelatorioInformacoes_Click()

        Dim vlMensagem As String

        Try
            
            If glbtpFormatador = 1 Then
                Exit Sub
            End If

            If Not supDocumentoValidoOpenOffice(glfDocumentoOpenOffice) Then
                Exit Sub
            End If

            ' Each line starts with vbLf and a marker letter ("A" for the heading, "B" for body
            ' rows), and "@" separates a label from its value. This is the layout handed to
            ' zzzGeraDocumentoOpenOffice. Only the Windows version is computed; the other values
            ' are fixed text.
            vlMensagem = ""
            vlMensagem = vlMensagem & vbLf & "A1. Informações do Ambiente"
            vlMensagem = vlMensagem & vbLf & "B "
            vlMensagem = vlMensagem & vbLf & "BVersão do Windows         @" & supPresumeVersaoWindows()
            vlMensagem = vlMensagem & vbLf & "BVersão do LibreOffice     @1.1.2"
            vlMensagem = vlMensagem & vbLf & "BCo-processador matemático @Sim"
            vlMensagem = vlMensagem & vbLf & "BEspaço disponível em disco@Indisponível"
            vlMensagem = vlMensagem & vbLf & "B "
            vlMensagem = vlMensagem & vbLf & "B "

            Call zzzGeraDocumentoOpenOffice(glfOpenOffice, vlMensagem, "Relatório de Informações do Documento")

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Lists every text field of the OpenOffice document in a report, each one classified by the
    ''' text that getPresentation(False) returns.
    ''' </summary>
    Public Sub cmdOpenRelatorioIntegridade_Click()

        Dim vlMensagem As String
        Dim vlICampos As String
        Dim vlCampos

        Try

            If glbtpFormatador = 1 Then
                Exit Sub
            End If

            If Not supDocumentoValidoOpenOffice(glfDocumentoOpenOffice) Then
                Exit Sub
            End If

            vlMensagem = ""
            vlMensagem = vlMensagem & vbLf & "A1. Campos Inseridos"
            vlMensagem = vlMensagem & vbLf & "B "

            ' vlCampos has no declared type, so the UNO enumeration is used through late binding.
            ' The loop ends when hasMoreElements returns False.
            vlCampos = glfDocumentoOpenOffice.getTextFields.CreateEnumeration

            Do While vlCampos.hasMoreElements

                vlICampos = vlCampos.nextElement.getPresentation(False)

                ' The "[" test runs first, so a text that starts with "<" and also contains "["
                ' counts as a table field. Example: "Cliente [Q1]" becomes "Cliente" padded with
                ' spaces to 35 characters, followed by "@Campo de Tabela". Longer names are cut at
                ' 35 characters.
                If InStr(vlICampos, "[") <> 0 Then
                    vlMensagem = vlMensagem & vbLf & "B" & Microsoft.VisualBasic.Left(Trim(Microsoft.VisualBasic.Left(vlICampos, InStr(vlICampos, "[") - 1)) & Space(35), 35)
                    vlMensagem = vlMensagem & "@Campo de Tabela"
                ElseIf Left(vlICampos, 1) = "<" Then
                    vlMensagem = vlMensagem & vbLf & "B" & Left(vlICampos & Space(35), 35)
                    vlMensagem = vlMensagem & "@Campo informativo"
                Else
                    vlMensagem = vlMensagem & vbLf & "B" & Left(vlICampos & Space(35), 35)
                    vlMensagem = vlMensagem & "@Campo do LibreOffice"
                End If

            Loop

            vlMensagem = vlMensagem & vbLf & "B "
            vlMensagem = vlMensagem & vbLf & "B "

            Call zzzGeraDocumentoOpenOffice(glfOpenOffice, vlMensagem, "Relatório de Verificação de Campos")

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    Public Sub cmdOpenVerificaIntegridade_Click()

        Try

            Call zzzVerificaIntegridade()

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' When cmdVolta.Tag is "&lt;ok&gt;", saves the formatter chosen in the option buttons for the
    ''' selected document, clears the form and reselects the same tree node so its data reloads.
    ''' Every exit, including a failed save, switches the presentation back with
    ''' zzzAlternaApresentacaoFormulario(False).
    ''' </summary>
    Public Sub cmdVolta_Click()

        Dim vlChave As String
        Dim vlCodDocumento As Short, vlDia As Short, vlMes As Short, vlReload As Short
        Dim vlTpFormatador As Short

        Dim vlNode As Object

        Try

            If cmdVolta.Tag = "<ok>" Then

                vlReload = tvwDocumentos.SelectedItem.Index
                ' Tree node Index is 1-based and lstChaves is 0-based, hence the minus one. A key
                ' holds three 4-character parts, so "000100020003" gives 1, 2 and 3.
                vlChave = lstChaves.List(vlReload - 1)

                vlCodDocumento = CShort(Left(vlChave, 4))
                vlDia = CShort(Mid(vlChave, 5, 4))
                vlMes = CShort(Mid(vlChave, 9, 4))

                ' The options do not map in order: _000 gives 1, _001 gives 3 and _002 gives 2. If
                ' no option is selected, vlTpFormatador is still 0 when it is saved.
                If optFormatadorP_000.Value Then
                    vlTpFormatador = 1
                ElseIf optFormatadorP_001.Value Then
                    vlTpFormatador = 3
                ElseIf optFormatadorP_002.Value Then
                    vlTpFormatador = 2
                End If

                If Not xxxAltera_FD_FormataDocumento(vlCodDocumento, vlDia, vlMes, vlTpFormatador) Then
                    Call zzzAlternaApresentacaoFormulario(False)
                    Exit Sub
                End If

                Call zzzLimpaForm()

                ' Reselection goes by the saved Index, not by the key, so it relies on
                ' zzzLimpaForm keeping the node order. Calling tvwDocumentos_Click repeats what a
                ' user click would load.
                For Each vlNode In tvwDocumentos.Nodes
                    If vlNode.Index = vlReload Then
                        vlNode.Selected = True
                        If supAmbienteDesktop() Then
                            vlNode.EnsureVisible()
                        End If
                        Call tvwDocumentos_Click()
                        Exit For
                    End If
                Next

            End If

            Call zzzAlternaApresentacaoFormulario(False)

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Sets up state used by the other handlers. Permission flags come from supInStr looking for
    ''' "permitida" in the global permission text. glfPath is set only when empty and always ends
    ''' with a backslash, so "C:\Dados" becomes "C:\Dados\".
    ''' </summary>
    Public Sub Form_Load()

        Try

            'Inicializações de variáveis.
            '
            glfPermissaoGravacao = CShort(supInStr(glbPermissaoGravacao, "permitida"))
            glfPermissaoExclusao = CShort(supInStr(glbPermissaoExclusao, "permitida"))

            glfTag = glbChOpcao

            If glfPath = "" Then
                glfPath = glbPathDatabase & If(Right(glbPathDatabase, 1) = "\", "", "\")
            End If

            'Atribuição de ícones aos Botões da tela.
            '
            Call supAtribuiPermissaoBotoes(Form)

            'Torna os Labels transparentes.
            '
            Call supTornaLabelTransparente(Form)

            'Centraliza o Form a ser apresentado.
            '
            Call supCentralizaForm(Form)

            ' Runs last, after permissions and layout are set, so that the form starts empty.
            Call zzzLimpaForm()

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        ' Shift 7 is Ctrl+Alt+Shift. This key combination sets the cancel
        ' marker in glfCampo.
        If Shift = 7 And KeyCode = Keys.C Then
            glfCampo = "#CANCELADO#"
        End If

    End Sub
    ''' <summary>
    ''' Assigning True to the Short Cancel stores -1, and any nonzero value stops the unload while
    ''' glfProcessando is nonzero.
    ''' </summary>
    Public Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        'Checa se existe processamento em andamento.
        If glfProcessando <> 0 Then
            Call supSMsgBox("Existe um processo de Formatação de Documento em operação.", vbExclamation + vbOKOnly)
            Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Codes 8 and below pass unchanged, which keeps Backspace working. Other keys are uppercased
    ''' and accepted only if they are A to Z or 0 to 9, so "a" becomes "A" while "-" or an accented
    ''' letter beeps and is discarded by setting KeyAscii to 0.
    ''' </summary>
    Public Sub msknmArquivoFisico_KeyPress(ByRef KeyAscii As Short)

        If KeyAscii > 8 Then
            KeyAscii = Asc(UCase(VBLibrary.VB6VariantMethods.Chr6(KeyAscii)))
            If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890", VBLibrary.VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
                Beep()
                KeyAscii = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Leaving the field toward cmdCancelaCopia skips the check for a filled field, so the user can
    ''' cancel the copy. Both later branches just exit, so any effect comes from supValidaCampo and
    ''' supCampoPreenchido themselves.
    ''' </summary>
    Public Sub msknmArquivoFisico_LostFocus()

        Try

            'Validação do Campo.
            '
            If Not supValidaCampo(msknmArquivoFisico) Then
                Exit Sub
            End If

            If Form.ActiveControl6 Is cmdCancelaCopia Then
                Exit Sub
            End If

            'Checa se o campo selecionado foi preenchido.
            '
            If Not supCampoPreenchido(msknmArquivoFisico) Then

                'Retornando o campo
                '
                Exit Sub

            End If

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Follows the same pattern as msknmArquivoFisico_LostFocus: validate, skip if focus moves to
    ''' cmdCancelaCopia, then check that the field is filled.
    ''' </summary>
    Public Sub msknmDocumentoPara_LostFocus()

        Try

            'Validação do Campo.
            '
            If Not supValidaCampo(msknmDocumentoPara) Then
                Exit Sub
            End If

            If Form.ActiveControl6 Is cmdCancelaCopia Then
                Exit Sub
            End If

            'Checa se o campo selecionado foi preenchido.
            '
            If Not supCampoPreenchido(msknmDocumentoPara) Then

                'Retornando o campo
                '
                Exit Sub

            End If

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the selected formatting record. After confirmation it reads the physical file path,
    ''' then in one transaction removes the file record, the field-query rows and the document row
    ''' and writes a log. Files on disk are deleted only after the commit, so a rollback never
    ''' leaves database rows that point to deleted files.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        Dim vlNomeArquivoFisico As String
        Dim vlcdDocumento As Short
        Dim vlDiaFormata As Short
        Dim vlMesFormata As Short
        Dim vlLinha As String
        Dim vlSequencia As Short
        Dim vlEmTransacao As Boolean

        Dim vlRs As VBLibrary.DAORecordset

        Try

            If Not supConfirmaExclusao() Then
                Exit Sub
            End If

            vlLinha = lstChaves.List(tvwDocumentos.SelectedItem.Index - 1)

            ' The three 4-character key parts are converted to Short implicitly.
            vlcdDocumento = Left(vlLinha, 4)
            vlDiaFormata = Mid(vlLinha, 5, 4)
            vlMesFormata = Mid(vlLinha, 9, 4)

            'Consulta FD_FormataDocumento
            '
            If Not xxxConsulta_FD_FormataDocumento(vlcdDocumento, vlDiaFormata, vlMesFormata, vlRs) Then
                Exit Sub
            End If

            vlNomeArquivoFisico = supPathCombine(glfPath, Trim(vlRs("nmSubDiretorio").Value), vlRs("nmArquivoFisico").Value)
            ' The recordset is closed before the transaction begins, and only the combined path is
            ' kept from it.
            vlRs.Close()

            Call supBeginTrans()
            ' vlEmTransacao lets the Catch roll back only while the transaction is open, never
            ' after the commit.
            vlEmTransacao = True

            'Exclusão do Arquivo Físico (associado ao Banco de Dados).
            '
            If Not xxxApaga_FD_FormataArquivo(vlcdDocumento, vlDiaFormata, vlMesFormata) Then
                Call supRollback()
                Exit Sub
            End If

            'Exclusão das tabelas.
            '
            If Not xxxApaga_FD_FormataDocumentoCampoQuery(vlcdDocumento, vlDiaFormata, vlMesFormata) Then
                Call supRollback()
                Exit Sub
            End If

            'Exclusão das tabelas.
            '
            If Not xxxApaga_FD_FormataDocumento(vlcdDocumento, vlDiaFormata, vlMesFormata) Then
                Call supRollback()
                Exit Sub
            End If

            'Gravação do Log.
            '
            If Not glfIgnoraLog Then
                Dim log As String
                log = "EXC - cdTipoDocumento: " & vlcdDocumento
                log &= " nrDocumento = " & vlDiaFormata
                log &= " nrSequencia = " & vlMesFormata
                log &= " dsDocumento: " & tvwDocumentos.Nodes(tvwDocumentos.SelectedItem.Index - 1).Text

                If Not supLogAtualizacao(glfTag, log) Then
                    Call supRollback()
                    Exit Sub
                End If

            End If

            Call supCommitTrans()
            vlEmTransacao = False

            ' Both the .DOC and the .SXW name are checked, because either may exist for the same
            ' base path.
            If supArquivoExiste(vlNomeArquivoFisico & ".DOC") Then
                Call supExcluiArquivo(vlNomeArquivoFisico & ".DOC")
            End If

            If supArquivoExiste(vlNomeArquivoFisico & ".SXW") Then
                Call supExcluiArquivo(vlNomeArquivoFisico & ".SXW")
            End If

            Call zzzCarregaDocumentos()
            Call supLimpaForm(Form)


        Catch expException As System.Exception

            If vlEmTransacao Then
                vlEmTransacao = False
                Call supRollback()
            End If

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Clears the form and puts focus back on the document tree.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            Call zzzLimpaForm()
            Call supVoltaCampo(tvwDocumentos)

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Dispatches toolbar buttons by name. Any name other than "Formata", "Copia" or "Propriedades"
    ''' is ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        Select Case parEvento

            Case "Formata"

                Call zzzBotaoFormata()

            Case "Copia"

                Call zzzBotaoCopia()

            Case "Propriedades"

                Call zzzBotaoPropriedades()

        End Select

    End Sub
    ''' <summary>
    ''' Polls the active editor. Formatter 2 has no check here. Formatter 1 cancels if either the
    ''' Word instance or its document is invalid. Formatter 3 cancels if the desktop is invalid, and
    ''' if only the document is invalid it disables the timer before cancelling, so that the next
    ''' tick does not repeat the cancel.
    ''' </summary>
    Public Sub timConsultaEditor_Timer()

        Try

            Select Case glbtpFormatador
                Case 1
                    If Not supInstanciaWordValida(glfInstanciaWord) Or Not zzzDocumentoValidoWord() Then
                        cmdCancelar_Click()
                        Exit Sub
                    End If
                Case 3
                    If Not supDesktopValidoOpenOffice(glfOpenOffice) Then
                        cmdCancelar_Click()
                        Exit Sub
                    End If
                    If Not supDocumentoValidoOpenOffice(glfDocumentoOpenOffice) Then
                        timConsultaEditor.Enabled = False
                        cmdCancelar_Click()
                    End If
            End Select

            Exit Sub

        Catch expException As System.Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
End Class
