' Runs a process search for this form and shows the results with their money totals. It either
' lists the current user's favorite processes or builds a SELECT from the filter controls. The
' column list and joins go into locSentenca, and each WHERE condition goes into locCondicoes. The
' final text is stored in glbSQL before snpProcesso is opened. A second, aggregate query reuses
' locCondicoes to fill the total labels, and PreencheCampos then shows the first record.
' locConsultaProcFavoritosPressionado picks the path and is reset by the favorites branch, so it
' affects only one call.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Most validation happens on the filter path before any SQL is built. The person-type check is
    ''' the exception: it can still abort after conditions have been partly assembled.
    ''' </summary>
    Public Sub subSelecionaProcessos()

        Dim snpSQL As DAORecordset

        On Error GoTo Erro

        ' Collects the selected person-type codes as "#"-prefixed tokens, which are later split
        ' into arrTipoPessoa.
        Dim sentenca As String
        sentenca = ""
        Dim arrTipoPessoa() As String

        If Not locConsultaProcFavoritosPressionado Then


            ' Only these text boxes and combos count as filters here. Each text must be blank and
            ' each combo at ListIndex 0 before the full-scan confirmation is asked.
            If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text = "" And mskNrDistribuicao.Text = "" And mskCdArea.Text = "" And mskCdTipoAcao.Text = "" And mskcdAssunto.Text = "" And mskcdOrgao.Text = "" And mskcdVara.Text = "" And cmbInNatureza.ListIndex = 0 And cmbTipoProcedimento.ListIndex = 0 And cmbJulgamento.ListIndex = 0 And cmbSituacaoProcesso.ListIndex = 0 And cmbSituacaoEnvio.ListIndex = 0 And cboTipoJUntada.ListIndex = 0 And cmbProbabilidadePerda.ListIndex = 0 And msknrEnvio.Text = "" And mskDtInicial.Text = "" And mskCdPessoa.Text = "" And Trim(msknrPasta.Text) = "" And Trim(mskPesquisaOBS.Text) = "" And mskDtFinal.Text = "" Then

                ' Any answer other than Yes restores the arguments panel on tab 1, focuses the
                ' initial process code and abandons the search.
                If supFMsgBox("ATENÇÃO! A consulta de Processos sem nenhum Filtro implicará na busca de todos os processos, ocasionando lentidão no sistema. Confirma?", vbQuestion + vbYesNo + vbDefaultButton1, 0) <> vbYes Then
                    picArgumentos.Visible = True
                    picConsulta.Visible = False
                    picProcessos.Visible = False
                    Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                    Call supVoltaCampo(mskcdProcessoInicial)
                    Exit Sub
                End If
            End If

            ' The hourglass is set here, so every later exit path, including the error handler,
            ' resets the pointer to vbDefault.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            'VERIFICAR DE EXISTE PROCESSO INICIAL SEM PROCESSO FINAL
            If mskcdProcessoInicial.Text <> "" Then
                ' A lone initial code becomes a one-process range. For example, initial 120 with a
                ' blank final gives BETWEEN 120 AND 120.
                If mskcdProcessoFinal.Text = "" Then
                    mskcdProcessoFinal.Text = mskcdProcessoInicial.Text
                End If
            End If


            'VERIFICAR SE PROCESSO INICIAL É MAIOR QUE PROCESSO FINAL
            If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                ' Val compares the codes as numbers, so "9" against "10" passes, where a text
                ' comparison would reject it. The four calls after the message return the user to
                ' tab 1, focus the offending field and reset the pointer, as in the other checks.
                supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Call supVoltaCampo(mskcdProcessoInicial)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If


            'VERIFICAR SE DATA INICIAL ESTA EM BRANCO
            If mskDtInicial.Text <> "" And mskDtFinal.Text = "" Then
                ' A date range needs both ends; a one-sided date is rejected rather than given a
                ' default.
                supSMsgBox("Informe a data Final!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Call supVoltaCampo(mskDtFinal)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            'VERIFICAR SE DATA FINAL ESTA EM BRANCO
            If mskDtFinal.Text <> "" And mskDtInicial.Text = "" Then
                supSMsgBox("Informe a data Inicial!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Call supVoltaCampo(mskDtInicial)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            'VERIFICAR SE DATA INICIAL É MAIOR QUE DATA FINAL
            If VB6Methods.Format6(mskDtInicial.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskDtFinal.Text, "yyyy/mm/dd", 0, 0) Then
                ' Formatting both dates year-first makes a plain string comparison follow
                ' chronological order.
                supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Call supVoltaCampo(mskDtInicial)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' VERIFICAR SE Tipo Cadastro foi informado
            If Val(Me.mskcdTipoCadastro.Text) = 0 AndAlso Val(Me.mskNrCadastro.Text) <> 0 Then
                ' A cadastro number without its type is rejected, but a type alone is accepted.
                supSMsgBox("O tipo de cadastro deve ser informado!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Call supVoltaCampo(mskcdTipoCadastro)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
        End If

        ' Both buffers are form-level and cleared on every call, so conditions from an earlier or
        ' aborted search never carry over.
        locCondicoes.Clear()
        locSentenca.Clear()
        ' DISTINCT collapses the repeated rows that one-to-many joins, such as Andamento or
        ' PessoaProcesso, produce for one process.
        locSentenca.Append("SELECT DISTINCT Processo.cdProcesso, Processo.cdEnvio, cdOrgao, cdVara, nrDistribuicao, inNatureza, dtInclusao, ")
        locSentenca.Append("                                             dtDistribuicao, nrFolhas, inSituacaoProcesso, vlSucumbenciaCalculado, nrVolumes, nrPasta, ")
        locSentenca.Append("                                             vlSucumbenciaRecebido, cdProcessoSP, inTipoProcedimento, vlCausa, Processo.cdFase, cdArea, ")
        locSentenca.Append("                                             cdTipoAcao, cdAssunto, inRejeitadoTJ, nrRetornoTJ, cdProcessoOrigem, inRejeitadoGeracao, ")
        locSentenca.Append("                                             cdJulgamento, dtAnoExercicio, vlEstimado, vlPedidoCausa, inProbabilidadePerda, ")
        ' The cast limits the observation text to 4000 characters in the result.
        locSentenca.Append("                                             Cast(dsObservacao as VARCHAR(4000)) as dsObservacao ")



        ''------------------------------------------------------------------------- 
        '' TRATAMENTO PARA CONSULTA PROCESSOS FAVORITOS
        ''------------------------------------------------------------------------- 

        If locConsultaProcFavoritosPressionado = True Then
            locSentenca.Append(" FROM PROCESSO ")
            locSentenca.Append(" INNER JOIN ProcessosFavoritos ")
            locSentenca.Append(" ON PROCESSO.cdProcesso = ProcessosFavoritos.cdProcesso ")
            ' On this path the only restriction is the favorites of glbCdUsuario; none of the
            ' filter controls are read for the WHERE.
            locSentenca.Append(" WHERE cdUsuario = " & glbCdUsuario)
            ' Resetting the flag makes the next call go through the filters and their validation
            ' again.
            locConsultaProcFavoritosPressionado = False
        Else
            ''------------------------------------------------------------------------- 
            '' TRATAMENTO PARA CONSULTA POR FILTROS
            ''------------------------------------------------------------------------- 

            If Not String.IsNullOrEmpty(mskCdPessoa.Text) Then
                ' This extra column is valid only because the PESSOAPROCESSO join is added under
                ' the same test; the ENVIO.DTENVIO column is paired with the ENVIO join the same
                ' way.
                locSentenca.Append(", PESSOAPROCESSO.CDPESSOA")
            End If

            'Alterado em 29/03/2013 para adicionar consulta por data de envio
            If optTipoData(2).Value = True And mskDtInicial.Text <> "" And mskDtFinal.Text <> "" Then
                locSentenca.Append(", ENVIO.DTENVIO ")
            End If

            If cboTipoJUntada.ListIndex > 0 Then
                ' When a joined-process type is chosen, ProcessosJuntados is listed as a comma
                ' cross join. Its link to Processo comes from conditions added to the WHERE in the
                ' joined-process section.
                locSentenca.Append(" FROM ProcessosJuntados, PROCESSO ")
            Else
                locSentenca.Append(" FROM PROCESSO ")
            End If

            'Correção feita para o portal para otimizar a consulta
            locSentenca.Append(" LEFT JOIN Andamento ON PROCESSO.CDPROCESSO = ANDAMENTO.CDPROCESSO ")
            If Not String.IsNullOrEmpty(mskCdPessoa.Text) Then
                locSentenca.Append(" INNER JOIN PESSOAPROCESSO ON PROCESSO.CDPROCESSO = PESSOAPROCESSO.CDPROCESSO ")
            End If

            If optTipoData(2).Value = True And mskDtInicial.Text <> "" And mskDtFinal.Text <> "" Then
                locSentenca.Append(" INNER JOIN ENVIO ON PROCESSO.CDENVIO = ENVIO.CDENVIO ")
            End If

            If Not String.IsNullOrEmpty(Me.mskcdTipoCadastro.Text) Then
                ' The certidão tables are joined whenever the type box has any text, even a zero.
                locSentenca.Append(" INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO 
                                  ON Processo.cdProcesso = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                                  INNER JOIN certidao_divida_ativa
                                  ON CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = certidao_divida_ativa.ID ")
            End If

            If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' Both ends pass through fTextoNumericoSQL, so they are written as plain numbers
                ' with no quotes.
                locCondicoes.Append("Processo.cdProcesso BETWEEN " & fTextoNumericoSQL(mskcdProcessoInicial.Text) & " AND " & fTextoNumericoSQL(mskcdProcessoFinal.Text))
            End If

            If Not String.IsNullOrEmpty(Me.mskcdTipoCadastro.Text) AndAlso Val(Me.mskcdTipoCadastro.Text) > 0 Then
                ' These two appends go straight into locSentenca right after the certidão join, so
                ' they extend its ON clause rather than the WHERE. They are also not in
                ' locCondicoes, which the totals query reuses.
                locSentenca.Append(" AND certidao_divida_ativa.TIPO_CADASTRO = " & fTextoNumericoSQL(Me.mskcdTipoCadastro.Text) & " ")
            End If

            If Not String.IsNullOrEmpty(Me.mskNrCadastro.Text) AndAlso Me.mskNrCadastro.Text.Length > 1 Then
                ' The last typed character is dropped before comparing; for example, "12345" is
                ' matched as 1234.
                locSentenca.Append(" AND certidao_divida_ativa.NUMERO_CADASTRO = " & fTextoNumericoSQL(Me.mskNrCadastro.Text.Substring(0, Me.mskNrCadastro.Text.Length - 1)) & " ")
            End If

            If mskNrDistribuicao.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' Text columns are quoted and their apostrophes doubled through
                ' supDuplicaApostrofo, while numeric codes go through fTextoNumericoSQL.
                locCondicoes.Append("Processo.nrDistribuicao = '" & supDuplicaApostrofo(mskNrDistribuicao.Text) & "' ")
            End If

            If mskCdArea.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdarea = " & fTextoNumericoSQL(mskCdArea.Text))
            End If

            If mskCdTipoAcao.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdTipoAcao = " & fTextoNumericoSQL(mskCdTipoAcao.Text))
            End If

            If mskcdAssunto.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdAssunto = " & fTextoNumericoSQL(mskcdAssunto.Text))
            End If

            If mskcdOrgao.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdOrgao = " & fTextoNumericoSQL(mskcdOrgao.Text))
            End If

            If mskcdVara.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdVara = " & fTextoNumericoSQL(mskcdVara.Text))
            End If

            ' Index 4 adds no condition. Index 0 matches a stored 0, and any other index is used
            ' directly as the stored value; for example, index 2 gives inProbabilidadePerda = 2.
            If cmbProbabilidadePerda.ListIndex <> 4 Then
                'Alterado em 26/11/2013 para consultar pelo combo probabilidade de perda: ao selecionar Valor Branco traz os valores vazio da base.
                If cmbProbabilidadePerda.ListIndex <> 0 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inProbabilidadePerda = " & cmbProbabilidadePerda.ListIndex)
                Else
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inProbabilidadePerda = 0 ")
                End If
            End If

            If mskCdPessoa.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' This opens two parentheses, which the ")))" after the person-type list closes
                ' along with the type group.
                locCondicoes.Append("((PessoaProcesso.cdPessoa = " & fTextoNumericoSQL(mskCdPessoa.Text))

                For locContador = 0 To lstTipoPessoa.ListCount - 1
                    ' With chTodos checked, every list entry is also marked selected on screen,
                    ' not just included in the query.
                    If chTodos.Value = True Then lstTipoPessoa.Selected(locContador) = True
                    If lstTipoPessoa.Selected(locContador) = True Then
                        ' For example, selecting the items whose ItemData are 3 and 5 gives
                        ' "#3#5".
                        sentenca = sentenca & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next

                If sentenca = "" Then
                    ' Exiting here leaves partial text in locCondicoes; it is cleared at the start
                    ' of the next call.
                    supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", vbExclamation)
                    Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                    Call picTabs_MouseUp(9999, 1, 0, 0)
                    Call supVoltaCampo(lstTipoPessoa)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                Else
                    AdicionarANDouOR(locCondicoes, " AND ")
                    ' The leading "#" makes element 0 empty: "#3#5" splits into "", "3" and "5".
                    ' So the first type is read from index 1, and the loop adds each remaining
                    ' type with OR.
                    arrTipoPessoa = VB6Methods.Split6(sentenca, "#", -1, CompareMethod.Binary)
                    locCondicoes.Append(" (PessoaProcesso.inTipoPessoa = " & arrTipoPessoa(1))

                    For locContador = 2 To VB6ArrayMethods.UBound6(arrTipoPessoa, 1)
                        locCondicoes.Append(" OR PessoaProcesso.inTipoPessoa = " & arrTipoPessoa(locContador))
                    Next
                    ' For person 7 with types 3 and 5, the result is the cdPessoa test, the
                    ' separator from AdicionarANDouOR, then (inTipoPessoa = 3 OR inTipoPessoa = 5)
                    ' and the three closing parentheses.
                    locCondicoes.Append(")))")
                End If
            End If

            If cmbInNatureza.ListIndex <> 0 Then

                ' Indices beyond 2 fall through and add no nature condition.
                If cmbInNatureza.ListIndex = 1 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inNatureza = 'A' ")
                ElseIf cmbInNatureza.ListIndex = 2 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inNatureza = 'J'")
                End If

            End If

            If cmbTipoProcedimento.ListIndex <> 0 Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' The list index itself is stored as the code, so the combo's item order must
                ' match the codes in the table; the same holds for cmbJulgamento.
                locCondicoes.Append("Processo.inTipoProcedimento = " & cmbTipoProcedimento.ListIndex)
            End If

            If cmbJulgamento.ListIndex <> 0 Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdjulgamento = " & cmbJulgamento.ListIndex)
            End If

            If cmbSituacaoProcesso.ListIndex <> 0 Then

                ' Only indices 1 and 2 map to a situation letter; higher indices add nothing.
                If cmbSituacaoProcesso.ListIndex = 1 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inSituacaoProcesso = 'A'")
                ElseIf cmbSituacaoProcesso.ListIndex = 2 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inSituacaoProcesso = 'B'")
                End If

            End If

            If msknrPasta.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.nrPasta = '" & supDuplicaApostrofo(msknrPasta.Text) & "' ")
            End If

            If cmbSituacaoEnvio.ListIndex <> 0 Then
                If cmbSituacaoEnvio.ListIndex = 1 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inRejeitadoTJ = 'N'")
                ElseIf cmbSituacaoEnvio.ListIndex = 2 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.inRejeitadoTJ = 'S'")
                End If
            End If

            If msknrEnvio.Text <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("Processo.cdEnvio = " & fTextoNumericoSQL(msknrEnvio.Text))
            End If

            'Resolução chamado 131198. [FIX 4/5 RELEASE]
            'Alterada validação que indexada de "&" para "And"

            'ÁREA ALTERADA EM 29/03/2013 PARA A CONSULTA POR DATA DE ENVIO
            If mskDtInicial.Text <> "" And mskDtFinal.Text <> "" Then
                ' The option array picks which date column the range applies to. The bounds cover
                ' the whole first and last day; for example, the same day at both ends spans
                ' 00:00:00.000 to 23:59:59.000.
                If optTipoData(0).Value = True Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.dtInclusao BETWEEN '" & VB6Methods.Format6(mskDtInicial.Text, "yyyy/mm/dd 00:00:00.000", 0, 0) & "' AND '" & VB6Methods.Format6(mskDtFinal.Text, "yyyy/mm/dd 23:59:59.000", 0, 0) & "' ")
                ElseIf optTipoData(1).Value = True Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("Processo.dtDistribuicao BETWEEN '" & VB6Methods.Format6(mskDtInicial.Text, "yyyy/mm/dd 00:00:00.000", 0, 0) & "' AND '" & VB6Methods.Format6(mskDtFinal.Text, "yyyy/mm/dd 23:59:59.000", 0, 0) & "' ")
                ElseIf optTipoData(2).Value = True Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    ' Envio is joined only when option 2 is chosen and both dates are filled,
                    ' which are exactly the conditions for reaching this branch.
                    locCondicoes.Append("Envio.dtEnvio BETWEEN '" & VB6Methods.Format6(mskDtInicial.Text, "yyyy/mm/dd 00:00:00.000", 0, 0) & "' AND '" & VB6Methods.Format6(mskDtFinal.Text, "yyyy/mm/dd 23:59:59.000", 0, 0) & "' ")
                End If
            End If

            'TRATAMENTO PARA PROCESSOS JUNTADOS
            If cboTipoJUntada.ListIndex > 0 Then
                ' Indices 1 and 2 match the process as the joined one, narrowed by idTipoJuntada.
                ' Index 3 matches it as the principal, and index 4 matches either role.
                If cboTipoJUntada.ListIndex < 3 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("ProcessosJuntados.cdProcessoJuntado = Processo.cdProcesso ")

                    If cboTipoJUntada.ListIndex = 1 Then
                        AdicionarANDouOR(locCondicoes, " AND ")
                        locCondicoes.Append("ProcessosJuntados.idTipoJuntada = 'AN'")
                    End If
                    If cboTipoJUntada.ListIndex = 2 Then
                        AdicionarANDouOR(locCondicoes, " AND ")
                        locCondicoes.Append("ProcessosJuntados.idTipoJuntada = 'AP'")
                    End If
                ElseIf cboTipoJUntada.ListIndex = 3 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("ProcessosJuntados.cdProcessoPrincipal = Processo.cdProcesso ")
                ElseIf cboTipoJUntada.ListIndex = 4 Then
                    AdicionarANDouOR(locCondicoes, " AND ")
                    locCondicoes.Append("(( ProcessosJuntados.cdProcessoPrincipal = Processo.cdProcesso ) OR ( ProcessosJuntados.cdProcessoJuntado = Processo.cdProcesso ) )")
                End If
            End If
            If mskPesquisaOBS.Text = "" Then
            Else
                ' MontaSqlSumula runs only when observation text is present, and it runs before
                ' locCondicoes is turned into the WHERE clause.
                MontaSqlSumula()
            End If

            If locCondicoes.Length > 0 Then
                ' A WHERE is written only if at least one condition was added; otherwise every row
                ' the joins produce is returned.
                locSentenca.Append(" Where " & locCondicoes.ToString() & " ")
            End If

        End If

        ' Both the favorites path and the filter path end with the same ordering by process code.
        locSentenca.Append(" ORDER BY Processo.cdProcesso")

        glbSQL = locSentenca.ToString()

        ' supCreateRecordset fills snpProcesso as a snapshot. If it fails, the method only
        ' restores the pointer and leaves, and the previous display is not cleared.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        Else
            Call subLimpaDadosGerais()

            If Not snpProcesso.EOF Then
                locSentenca.Clear()
                ' The label takes the record count before the recordset is walked.
                lblTotalProcessos.Caption = snpProcesso.RecordCount

                ' The totals query rebuilds its FROM and joins from the current controls instead
                ' of reusing the main statement. It then applies the same locCondicoes, so its
                ' sums cover the rows that search selects.
                locSentenca.Append("SELECT Sum(PROCESSO.VLSUCUMBENCIACALCULADO) AS SomaDeVLSUCUMBENCIACALCULADO, Sum(PROCESSO.VLSUCUMBENCIARECEBIDO) AS SomaDeVLSUCUMBENCIARECEBIDO,  Sum(PROCESSO.VLCAUSA) AS SomaDeVLCAUSA")

                If cboTipoJUntada.ListIndex > 0 Then
                    locSentenca.Append(" FROM ProcessosJuntados, PROCESSO ")
                Else
                    locSentenca.Append(" FROM PROCESSO ")
                End If

                'Correção feita para o portal para otimizar a consulta
                locSentenca.Append(" LEFT JOIN ANDAMENTO ON PROCESSO.CDPROCESSO = ANDAMENTO.CDPROCESSO ")

                If optTipoData(2).Value = True And mskDtInicial.Text <> "" And mskDtFinal.Text <> "" Then
                    locSentenca.Append(" INNER JOIN ENVIO ON PROCESSO.CDENVIO = ENVIO.CDENVIO ")
                End If

                If mskCdPessoa.Text <> "" Then
                    locSentenca.Append(" INNER JOIN PESSOAPROCESSO ON PESSOAPROCESSO.CDPROCESSO = PROCESSO.CDPROCESSO ")
                End If

                If locCondicoes.Length > 0 Then
                    locSentenca.Append(" Where " & locCondicoes.ToString() & " ")
                End If

                glbSQL = locSentenca.ToString()

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpSQL) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                Else
                    ' The mask gives two decimals with group separators; for example, 1234567.5
                    ' becomes 1,234,567.50, with separators following the locale.
                    lblTotalVlCausa.Caption = VB6Methods.Format6(snpSQL("SomaDeVLCAUSA").Value, "###,###,##0.00", 0, 0)
                    lblTotalVlSucumbCalculada.Caption = VB6Methods.Format6(snpSQL("SomaDeVLSUCUMBENCIACALCULADO").Value, "###,###,##0.00", 0, 0)
                    lblTotalVlRecebida.Caption = VB6Methods.Format6(snpSQL("SomaDeVLSUCUMBENCIARECEBIDO").Value, "###,###,##0.00", 0, 0)
                    snpSQL.Close()
                End If

                cmdPrimeiroProcesso.Visible = True
                cmdProcessoAnterior.Visible = True
                cmdProcessoPosterior.Visible = True
                cmdUltimoProcesso.Visible = True

                picProcessos.Visible = True
                picTabsInterna.Visible = True

                ' Moving to the last record and back makes the snapshot fully read, and leaves the
                ' cursor on the first process for PreencheCampos.
                snpProcesso.MoveLast(0)
                snpProcesso.MoveFirst()

                PreencheCampos()
            Else
                Call subLimpaDadosGerais()
                ' With no rows, the navigation buttons are hidden and the user is sent back to the
                ' arguments tab.
                cmdPrimeiroProcesso.Visible = False
                cmdProcessoAnterior.Visible = False
                cmdProcessoPosterior.Visible = False
                cmdUltimoProcesso.Visible = False

                supSMsgBox("Não existe consulta para argumentos informados!", vbExclamation)
                Call supTabDialog(picTabs, locTabItens, 1, 0, 0)
                Call picTabs_MouseUp(9999, 1, 0, 0)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A return of 1 resumes at the failing statement and 2 clears the whole form; any other
        ' value ends the method after the pointer reset.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Function fTextoNumericoSQL(ByVal texto As String) As String
        ' Val reads only the leading number, so "12abc" becomes 12 and "" becomes 0. The invariant
        ' culture keeps "." as the decimal separator, so 1.5 is written as "1.5" on any locale.
        Return Val(texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
