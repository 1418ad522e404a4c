' Validates the Clientes and Outras Pessoas party grids of the process form and writes the
' process, its certidões and its people to the database through SQL text built in the shared
' glbSQL variable. The 1-based arrays locProcesso_PessoaClientes, locProcesso_PessoaOutras and
' locProcesso_Certidao hold the grid contents and are read here by validation and by the insert
' routines. The form-level counter locContador is shared by several of the loops below. Statements
' run through supCreateRecordset, and lookups read their row from glbSnapShot. Role codes follow
' the messages: 1 is Autor, 2 is Réu, 14 is Apelante and 15 is Apelado.
Imports LannoLia
Imports VBLibrary

Partial Class frmProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Returns True only when every Clientes row has a person, a type and an indicator, a nonzero
    ''' CPF/CNPJ, exactly one principal per role, and a consistent opposing party in Outras Pessoas.
    ''' Each failure shows a message, moves focus to the grid and returns False. An empty Clientes
    ''' grid skips the If block and falls through to MsgObrigatorio.
    ''' </summary>
    Public Function funVerificaPessoaClientes() As Boolean
        On Error GoTo TrataErro

        Dim locCont2 As Short, locCont3 As Short
        Dim locContPrincipalCliente As Short

        Dim locAutor, locRu As Boolean
        Dim locApelante, locApelado As Boolean

        Dim locNaoObrigatorioApelAutor, locNaoObrigatorioApelRu As Boolean

        funVerificaPessoaClientes = False

        ' UBound6 of 0 means no rows, because the arrays are used from index 1.
        If VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1) > 0 Then
            'Verifica se todas as pessoas informadas foram selecionadas
            For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                ' A row with cdPessoa 0 was added to the grid but no person was picked, so it is
                ' treated the same as an empty grid.
                If locProcesso_PessoaClientes(locContador).cdPessoa = 0 Then
                    GoTo MsgObrigatorio
                Else
                    ' Focus is placed on the missing cell of the offending row: column 3 for the
                    ' type here and column 4 for the indicator below.
                    If locProcesso_PessoaClientes(locContador).dsTipoPessoa = "" Then
                        supSMsgBox("Informe o tipo de pessoa!", vbExclamation)
                        supVoltaCampo(trgPessoaClientes)
                        trgPessoaClientes.RowIndex = locContador
                        trgPessoaClientes.ColumnIndex = 3

                        Exit Function
                    End If
                    If locProcesso_PessoaClientes(locContador).inPrincipal = "" Then
                        supSMsgBox("Informe o indicador da pessoa!", vbExclamation)
                        supVoltaCampo(trgPessoaClientes)
                        trgPessoaClientes.RowIndex = locContador
                        trgPessoaClientes.ColumnIndex = 4

                        Exit Function
                    End If
                End If
            Next

            If VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1) > 0 Then
                'Verificar se há mais que um cliente com inPrincipal = sim para o mesmo indicador
                For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                    ' A zero document number stops validation because the person's registration
                    ' has to be fixed outside this form.
                    If locProcesso_PessoaClientes(locContador).nrCpfCnpj = 0 Then
                        supSMsgBox("Cliente " & locProcesso_PessoaClientes(locContador).nmPessoa & " está com documento CPF/CNPJ zerado. " & _
                                   "Deve ser corrigido o cadastro da pessoa.", vbExclamation)
                        GoTo MsgInvalido
                    End If
                    locContPrincipalCliente = 0

                    ' locCont3 keeps the current client's role code for the cross-checks against
                    ' Outras Pessoas later in this iteration.
                    locCont3 = locProcesso_PessoaClientes(locContador).inTipoPessoa
                    'Veririca se ha ao menos um cliente com inPrincipal = sim
                    For locCont2 = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                        If locProcesso_PessoaClientes(locContador).inTipoPessoa = locProcesso_PessoaClientes(locCont2).inTipoPessoa Then
                            If locProcesso_PessoaClientes(locCont2).inPrincipal = "Sim" Then
                                locContPrincipalCliente = locContPrincipalCliente + 1
                            End If
                        End If
                    Next
                    If locContPrincipalCliente > 1 Then
                        supSMsgBox("Informe apenas 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaClientes(locContador).inTipoPessoa) & " como Principal", vbExclamation)
                        GoTo MsgInvalido
                    Else
                        If locContPrincipalCliente = 0 Then
                            supSMsgBox("Informe ao menos 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaClientes(locContador).inTipoPessoa) & " como Principal na grade de Clientes", vbExclamation)
                            GoTo MsgInvalido
                        End If
                    End If

                    'Verifica se há autor/ru/apelante/apelado selecionado na lista do cliente
                    ' e nos demais não deve haver um Autor/Ru/Apelante/Apelado selecionado
                    If locProcesso_PessoaClientes(locContador).inTipoPessoa = 1 Or locProcesso_PessoaClientes(locContador).inTipoPessoa = 14 Then
                        ' A client on the plaintiff side (1 or 14) forbids any Autor or Apelante
                        ' in Outras Pessoas. The flag turns True as soon as one such row exists.
                        For locCont2 = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                            If locProcesso_PessoaOutras(locCont2).inTipoPessoa = 1 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 14 Then
                                locNaoObrigatorioApelAutor = True
                            End If
                        Next
                        If locNaoObrigatorioApelAutor = True Then
                            supSMsgBox(ProcuraNmTipoPessoa(locProcesso_PessoaClientes(locContador).inTipoPessoa) & " informado na grade Clientes. Não é permitido informar Autor nem Apelante na grade Outras Pessoas!", vbExclamation)
                            GoTo MsgInvalido
                        End If
                    ElseIf locProcesso_PessoaClientes(locContador).inTipoPessoa = 2 Or locProcesso_PessoaClientes(locContador).inTipoPessoa = 15 Then
                        ' Same rule for the defendant side: a client with role 2 or 15 forbids Réu
                        ' or Apelado rows in Outras Pessoas.
                        For locCont2 = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                            If locProcesso_PessoaOutras(locCont2).inTipoPessoa = 2 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 15 Then
                                locNaoObrigatorioApelRu = True
                            End If
                        Next
                        If locNaoObrigatorioApelRu = True Then
                            supSMsgBox(ProcuraNmTipoPessoa(locProcesso_PessoaClientes(locContador).inTipoPessoa) & " informado na grade Clientes. Não é permitido informar Réu nem Apelado na grade Outras Pessoas!", vbExclamation)
                            GoTo MsgInvalido
                        End If
                    End If

                    'Verifica se há mais de 1 Autor/Ru/Apelante/Apelado como Principal nas outras pessoas
                    For locCont2 = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                        ' Execution only reaches this point when the client count is exactly 1.
                        ' Any Outras row of the same role that is also marked Sim therefore makes
                        ' two principals for that role in the process.
                        If (locCont3 = locProcesso_PessoaOutras(locCont2).inTipoPessoa) And (locProcesso_PessoaOutras(locCont2).inPrincipal = "Sim") And (locContPrincipalCliente > 0) Then
                            supSMsgBox("Existem mais de 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaClientes(locContador).inTipoPessoa) & " como Principal neste Processo. Informe apenas 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locCont2).inTipoPessoa) & " como Principal!", vbExclamation)
                            GoTo MsgInvalido
                        End If

                        ' Trial roles (1, 2) and appeal roles (14, 15) cannot be mixed. A client
                        ' with a trial role rejects any appeal role among the other people, and
                        ' the reverse also holds.
                        If locCont3 = 1 And (locProcesso_PessoaOutras(locCont2).inTipoPessoa = 14 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 15) Then
                            supSMsgBox("Autor selecionado como cliente. Não é permitido no mesmo processo selecionar Apelante ou Apelado!", vbExclamation)
                            GoTo MsgInvalido
                        ElseIf locCont3 = 2 And (locProcesso_PessoaOutras(locCont2).inTipoPessoa = 15 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 14) Then
                            supSMsgBox("Réu selecionado como cliente. Não é permitido no mesmo processo selecionar Apelante ou Apelado!", vbExclamation)
                            GoTo MsgInvalido
                        ElseIf locCont3 = 14 And (locProcesso_PessoaOutras(locCont2).inTipoPessoa = 1 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 2) Then
                            supSMsgBox("Apelante selecionado como cliente. Não é permitido no mesmo processo selecionar Réu ou Autor!", vbExclamation)
                            GoTo MsgInvalido
                        ElseIf locCont3 = 15 And (locProcesso_PessoaOutras(locCont2).inTipoPessoa = 2 Or locProcesso_PessoaOutras(locCont2).inTipoPessoa = 1) Then
                            supSMsgBox("Apelado selecionado como cliente. Não é permitido no mesmo processo selecionar Réu ou Autor!", vbExclamation)
                            GoTo MsgInvalido
                        End If

                        ' Records which roles appear in Outras Pessoas so the opposing party can
                        ' be required after the loop.
                        Select Case locProcesso_PessoaOutras(locCont2).inTipoPessoa
                            Case 1
                                locAutor = True
                            Case 2
                                locRu = True
                            Case 14
                                locApelante = True
                            Case 15
                                locApelado = True
                        End Select
                    Next

                    ' Each client role needs its counterpart among the other people. For example,
                    ' a Réu client (2) passes only if some Outras row has role 1.
                    If locCont3 = 2 And locAutor = False Then
                        supSMsgBox("Réu informado como Cliente. É obrigatório informar o Autor na grade Outras Pessoas.", vbExclamation)
                        GoTo MsgInvalido
                    End If
                    If locCont3 = 1 And locRu = False Then
                        supSMsgBox("Autor informado como Cliente. É obrigatório informar o Réu na grade Outras Pessoas.", vbExclamation)
                        GoTo MsgInvalido
                    End If
                    If locCont3 = 15 And locApelante = False Then
                        supSMsgBox("Apelado informado como Cliente. É obrigatório informar o Apelante na grade Outras Pessoas.", vbExclamation)
                        GoTo MsgInvalido
                    End If
                    If locCont3 = 14 And locApelado = False Then
                        supSMsgBox("Apelante informado como Cliente. É obrigatório informar o Apelado na grade Outras Pessoas.", vbExclamation)
                        GoTo MsgInvalido
                    End If

                    'Reinicializa variaveis auxiliares
                    locContPrincipalCliente = 0
                    ' The role flags must be cleared here, or a role seen for one client would
                    ' satisfy the counterpart check for the next client row.
                    locAutor = False
                    locRu = False
                    locApelante = False
                    locApelado = False
                Next
            End If

            funVerificaPessoaClientes = True

            Exit Function

        End If

' Reached from the cdPessoa = 0 check or when the Clientes grid has no rows. It switches to tab 2
' and focuses the first cell.
MsgObrigatorio:
        supSMsgBox("É obrigatório informar no mínimo uma pessoa na grade Clientes.", vbExclamation)
        tabProcesso.Tab = 2
        trgPessoaClientes.ColumnIndex = 1
        trgPessoaClientes.RowIndex = 1
        supVoltaCampo(trgPessoaClientes)

        Exit Function

' Shared exit for rule violations whose message was already shown. It returns False with the
' Clientes grid focused.
MsgInvalido:
        tabProcesso.Tab = 2
        supVoltaCampo(trgPessoaClientes)

        Exit Function

TrataErro:

        ' supVerificaErro decides the recovery. Code 1 retries the failing statement, and code 2
        ' clears the form and then retries. Any other code leaves the function returning False.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Resume
        End Select

    End Function

    ''' <summary>
    ''' Looks up the description of an action type by area and type code. It returns an empty string
    ''' when the query fails or finds no row.
    ''' </summary>
    Public Function ProcuraTipoAcao(ByVal PAREA As String, ByVal PTIPOACAO As String) As String
        On Error GoTo TrataErro

        ProcuraTipoAcao = ""

        ' Val turns both parameters into numbers, so non-numeric text becomes 0 and no match is
        ' found.
        glbSQL = "SELECT DSTIPOACAO FROM TIPOACAO WHERE CDAREA = " & Val(PAREA) & " AND CDTIPOACAO = " & Val(PTIPOACAO)
        ' For snapshot queries supCreateRecordset signals success with -1, and the row is then
        ' read from the shared glbSnapShot.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not glbSnapShot.EOF Then
                ProcuraTipoAcao = glbSnapShot("dsTipoAcao").Value
            End If
            ' The snapshot is closed only when it was opened, so glbSnapShot does not stay open
            ' for the next lookup.
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Only code 1 retries here. Other codes end the function with its current result, which is
        ' normally the empty string.
        If supVerificaErro(Err) = 1 Then
            Resume
        End If

    End Function

    ''' <summary>
    ''' Composes the UPDATE for the current process from the form fields into glbSQL. This method
    ''' does not execute the statement.
    ''' </summary>
    Public Sub subAlterarProcesso()
        glbSQL = "UPDATE Processo SET "
        ' Empty optional fields are written as the SQL keyword Null. Filled numeric fields go in
        ' unquoted.
        glbSQL = glbSQL & " cdOrgao = " & If(mskcdOrgao.Text = "", "Null", mskcdOrgao.Text)
        glbSQL = glbSQL & ", cdVara = " & If(mskcdVara.Text = "", "Null", mskcdVara.Text)
        ' Text values are wrapped in double quotes after supDuplicaAspas doubles any quote inside
        ' them.
        glbSQL = glbSQL & ", nrDistribuicao = " & If(mskNrDistribuicao.Text = "", "Null", """" & supDuplicaAspas(Trim(mskNrDistribuicao.Text)) & """")
        ' Only index 0 maps to "A". Every other index maps to "J", including -1 when nothing is
        ' selected.
        If cmbInNatureza.ListIndex = 0 Then
            glbSQL = glbSQL & ", inNatureza = ""A"""
        Else
            glbSQL = glbSQL & ", inNatureza = ""J"""
        End If
        ' Dates go in as #MM/DD/YYYY# literals, whatever the display format of the masked field.
        glbSQL = glbSQL & ", dtInclusao = " & If(mskdtInclusao.Text = "", "Null", "#" & VB6Methods.Format6(mskdtInclusao.Text, "MM/DD/YYYY", 0, 0) & "# ")
        glbSQL = glbSQL & ", dtdistribuicao = " & If(mskDtDistribuicao.Text = "", "Null", "#" & VB6Methods.Format6(mskDtDistribuicao.Text, "MM/DD/YYYY", 0, 0) & "# ")
        glbSQL = glbSQL & ", nrFolhas = " & If(mskNrFolhas.Text = "", "Null", mskNrFolhas.Text)
        ' The values go through supConverteNumeroFormatoAmericano before entering the SQL text.
        glbSQL = glbSQL & ", vlSucumbenciaCalculado = " & supConverteNumeroFormatoAmericano(mskvlsucumbCalculado.Text)
        glbSQL = glbSQL & ", nrVolumes = " & If(mskNrVolumes.Text = "", "Null", mskNrVolumes.Text)
        glbSQL = glbSQL & ", nrPasta = " & If(mskNrPasta.Text = "", "Null", """" & supDuplicaAspas(mskNrPasta.Text) & """")
        glbSQL = glbSQL & ", vlSucumbenciaRecebido = " & supConverteNumeroFormatoAmericano(mskvlSucumbRecebido.Text)
        ' Indexes 0 to 3 map to "1" to "4". Any other index leaves inTipoProcedimento out of the
        ' statement, so the column keeps its stored value.
        If cmbTipoProcedimento.ListIndex = 0 Then
            glbSQL = glbSQL & ", inTipoProcedimento = ""1"""
        ElseIf cmbTipoProcedimento.ListIndex = 1 Then
            glbSQL = glbSQL & ", inTipoProcedimento = ""2"""
        ElseIf cmbTipoProcedimento.ListIndex = 2 Then
            glbSQL = glbSQL & ", inTipoProcedimento = ""3"""
        ElseIf cmbTipoProcedimento.ListIndex = 3 Then
            glbSQL = glbSQL & ", inTipoProcedimento = ""4"""
        End If
        ' An empty field becomes 0 before conversion, so these monetary columns are never set to
        ' Null.
        glbSQL &= ", vlCausa = " & supConverteNumeroFormatoAmericano(If(mskvlCausa.Text = "", 0, mskvlCausa.Text))
        glbSQL = glbSQL & ", cdArea = " & mskCdArea.Text
        glbSQL = glbSQL & ", cdTipoAcao = " & mskCdTipoAcao.Text
        glbSQL = glbSQL & ", cdAssunto = " & mskcdAssunto.Text
        glbSQL = glbSQL & ", cdProcessoOrigem = " & If(mskcdprocessoOrigem.Text = "", "Null", mskcdprocessoOrigem.Text)
        glbSQL = glbSQL & ", dsObservacao = " & If(mskdsObservacao.Text = "", "Null", """" & supDuplicaAspas(mskdsObservacao.Text) & """")
        glbSQL = glbSQL & ", idNivelSigilo = " & If(Trim(mskTJENivelSigilo.Text) = "", "NULL", Trim(mskTJENivelSigilo.Text))
        glbSQL = glbSQL & ", inPrioridade = " & funTJEValorPrioridade(cmbTJEPrioridade.Text)
        ' The update timestamp comes from the server clock, not from the workstation.
        glbSQL = glbSQL & ", dtAtualizacao =  #" & VB6Methods.Format6(funRetornaDataHoraServidor(), "MM/DD/YYYY hh:mm ", 0, 0) & "# "
        glbSQL &= ", vlPedidoCausa = " & supConverteNumeroFormatoAmericano(If(mskvlPedidoCausa.Text = "", 0, mskvlPedidoCausa.Text))
        glbSQL &= ", vlEstimado = " & supConverteNumeroFormatoAmericano(If(mskvlEstimado.Text = "", 0, mskvlEstimado.Text))
        glbSQL = glbSQL & ", inProbabilidadePerda = " & funValorProbabilidade(cmbProbabilidadePerda.Text)
        glbSQL = glbSQL & ", nrSeqPasta = " & If(msknrSeqPasta.Text = "", "Null", msknrSeqPasta.Text)
        If cmbTipoPrefixoPasta.Text <> "" Then
            ' Takes the text before the first hyphen as the code. For example, "12-Abc" gives 12.
            glbSQL = glbSQL & ", cdTipoPrefixoPasta = " & Mid(cmbTipoPrefixoPasta.Text, 1, InStr(1, cmbTipoPrefixoPasta.Text, "-") - 1)
        Else
            glbSQL = glbSQL & ", cdTipoPrefixoPasta = NULL "
        End If
        glbSQL = glbSQL & " WHERE "
        ' The statement is limited to the process currently shown in mskcdProcesso.
        glbSQL = glbSQL & "cdprocesso = " & mskcdProcesso.Text
    End Sub

    ''' <summary>
    ''' Resyncs which certidões belong to this process and returns False if any statement fails.
    ''' </summary>
    Public Function funIncluirCertidao() As Boolean
        On Error GoTo TrataErro

        funIncluirCertidao = False

            ' First detaches every certidão from this process, so any certidão no longer listed in
            ' locProcesso_Certidao stays unlinked after the loop below.
            glbSQL = "UPDATE Certidao SET "
            glbSQL = glbSQL & " cdProcesso = Null"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdProcesso = " & mskcdProcesso.Text

            ' For execute calls a result greater than 0 is treated as failure, and the function
            ' exits returning False.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                Exit Function
            End If

        If VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) > 0 Then
            ' Re-links each listed certidão, identified by year plus number, to this process.
            For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
                glbSQL = "UPDATE Certidao SET "
                glbSQL = glbSQL & " cdProcesso = " & mskcdProcesso.Text
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " dtAnoCertidao = " & locProcesso_Certidao(locContador).AnoCertidao
                glbSQL = glbSQL & " AND nrCertidao = " & locProcesso_Certidao(locContador).nrCertidao

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    Exit Function
                End If
            Next
        End If


        funIncluirCertidao = True

        Exit Function

TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Code 1 retries the statement. Code 2 clears the form without retrying, and the function
        ' returns False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Replaces all PessoaProcesso rows of this process with the current contents of both grids and
    ''' returns False on the first failed statement.
    ''' </summary>
    Public Function funIncluirPessoaProcesso() As Boolean
        On Error GoTo TrataErro

        funIncluirPessoaProcesso = False

        ' The delete runs first, so people removed from the grids disappear and re-saving does not
        ' duplicate rows. A failure here aborts before any insert.
        glbSQL = "DELETE FROM PessoaProcesso WHERE cdProcesso = " & mskcdProcesso.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)

            ' Rows without a chosen person (cdPessoa 0) are skipped, not inserted.
            If locProcesso_PessoaClientes(locContador).cdPessoa > 0 Then
                glbSQL = "INSERT INTO PessoaProcesso ("
                glbSQL = glbSQL & "cdProcesso, "
                glbSQL = glbSQL & "cdPessoa, "
                glbSQL = glbSQL & "inTipoPessoa, "
                glbSQL = glbSQL & "inPrincipalPessoa, "
                glbSQL = glbSQL & "inCliente) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdProcesso.Text
                glbSQL = glbSQL & ", " & locProcesso_PessoaClientes(locContador).cdPessoa
                glbSQL = glbSQL & ", " & locProcesso_PessoaClientes(locContador).inTipoPessoa
                ' The grid's "Sim" becomes "S" and any other value becomes "N" in
                ' inPrincipalPessoa.
                If locProcesso_PessoaClientes(locContador).inPrincipal = "Sim" Then
                    glbSQL = glbSQL & ", ""S"""
                Else
                    glbSQL = glbSQL & ", ""N"""
                End If
                ' Rows from the Clientes grid are stored with inCliente = "S".
                glbSQL = glbSQL & ", ""S"""

                glbSQL = glbSQL & ")"
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    Exit Function
                End If
            End If

        Next

        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)

            ' Same insert for Outras Pessoas, also skipping rows with cdPessoa 0.
            If locProcesso_PessoaOutras(locContador).cdPessoa > 0 Then
                glbSQL = "INSERT INTO PessoaProcesso ("
                glbSQL = glbSQL & "cdProcesso, "
                glbSQL = glbSQL & "cdPessoa, "
                glbSQL = glbSQL & "inTipoPessoa, "
                glbSQL = glbSQL & "inPrincipalPessoa, "
                glbSQL = glbSQL & "inCliente) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdProcesso.Text
                glbSQL = glbSQL & ", " & locProcesso_PessoaOutras(locContador).cdPessoa
                glbSQL = glbSQL & ", " & locProcesso_PessoaOutras(locContador).inTipoPessoa
                If locProcesso_PessoaOutras(locContador).inPrincipal = "Sim" Then
                    glbSQL = glbSQL & ", ""S"""
                Else
                    glbSQL = glbSQL & ", ""N"""
                End If
                ' Other people are told apart from clients by a Null inCliente.
                glbSQL = glbSQL & ", " & "Null"
                glbSQL = glbSQL & ")"
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    Exit Function
                End If
            End If

        Next

        funIncluirPessoaProcesso = True

        Exit Function

TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Code 1 retries. Code 2 clears the form, and the function returns False even if some
        ' inserts already ran.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Maps the priority label in the combo to its stored code. For example, "Réu Preso" gives "2",
    ''' and any unknown or empty label gives the text NULL, which subAlterarProcesso puts unquoted
    ''' into the UPDATE so the column becomes null.
    ''' </summary>
    Private Function funTJEValorPrioridade(ByVal pardsPrioridade As String) As String

        Select Case pardsPrioridade
            Case "Idoso"
                funTJEValorPrioridade = "1"
            Case "Réu Preso"
                funTJEValorPrioridade = "2"
            Case "Deficiente Físico"
                funTJEValorPrioridade = "3"
            Case "Antecipação de Tutela"
                funTJEValorPrioridade = "4"
            Case Else
                funTJEValorPrioridade = "NULL"
        End Select

    End Function
End Class
