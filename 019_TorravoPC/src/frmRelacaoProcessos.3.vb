' Turns the report form's filter controls into SQL text for a process listing. funFiltrosRelatorio
' rebuilds the shared locWHERE string from scratch on each call and reports through its return
' value whether the filters could be applied. subOrderByRelatorio then appends an ORDER BY clause
' to glbSQL, so it must run only after glbSQL already holds the SELECT and WHERE parts.
' funTextoSQL quotes free text for both builders. chTodos_Click keeps the person-type list in step
' with the "all" checkbox, using the same shared locContador counter as the filter loop.
Imports Torravo.PC.Controlador
Imports LannoLia

Partial Friend Class frmRelacaoProcessos

    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Returns True once locWHERE holds the full filter, or an empty string if no control narrows
    ''' the query. Returns False after showing a message, either when no person type is chosen or
    ''' when an error is caught. In those cases locWHERE may be left half built, so callers must
    ''' check the result before using it.
    ''' </summary>
    Public Function funFiltrosRelatorio() As Boolean
        Dim Limite As Short
        Dim strtipoPessoa As String = ""
        Dim locData() As String
        Dim locLimite As Short

        Try


            ' Cleared first so that a second run of the report does not stack its conditions on
            ' top of the previous run's.
            locWHERE = ""
            'Verifica a opção Reu e Autor 
            If mskCdPessoa.Text = "" Then
                ' With no person code typed, the person-type filter is fixed by the option buttons
                ' as a pair of inTipoPessoa codes, and only the principal person ("S") is kept.
                If optTipoRelatorio(1).Value = True Then 'Reu
                    If optListar(1).Value = True Then 'Empresa e Igreja
                        locWHERE = " where (PessoaProcesso.inTipoPessoa = " & 1 & " or PessoaProcesso.inTipoPessoa = " & 14 & ") and PessoaProcesso.inPrincipalPessoa = ""S"""
                    Else
                        locWHERE = " where (PessoaProcesso.inTipoPessoa = " & 2 & " or PessoaProcesso.inTipoPessoa = " & 15 & ") and PessoaProcesso.inPrincipalPessoa = ""S"""
                    End If
                Else
                    ' This branch uses the same 1/14 pair as the optListar(1) case above.
                    locWHERE = " WHERE (PessoaProcesso.inTipoPessoa = " & 1 & " or PessoaProcesso.inTipoPessoa = " & 14 & ") and PessoaProcesso.inPrincipalPessoa = ""S"""
                End If

            End If
            ' The four optIntervaloDtProc options are tested in order, and only the first one set
            ' adds a filter: date range, process code, distribution number/year, or folder number.
            If optIntervaloDtProc(0).Value = True Then

                ' Only the start field is tested. The end field is formatted as well, and "
                ' 23:59:59" is appended to it so that records from anywhere on the last day still
                ' fall inside BETWEEN.
                If mskDtInclusaoInicial.Text <> "" Then
                    If optIntervalo(0).Value = True Then

                        If locWHERE <> "" Then
                            ' Every filter below follows this pattern: it appends " AND ..." when
                            ' locWHERE already has text, and otherwise opens the clause with "
                            ' where ...". Dates become #-delimited literals in mm/dd/yyyy order,
                            ' whatever the regional format of the mask.
                            locWHERE = locWHERE & " AND Processo.dtInclusao BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0 _
                                                    ) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#"
                        Else
                            locWHERE = " where Processo.dtInclusao BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0 _
                                                   ) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#" & ""
                        End If

                    ElseIf optIntervalo(1).Value = True Then

                        ' Same range, but applied to the distribution date.
                        If locWHERE <> "" Then
                            locWHERE = locWHERE & " AND Processo.dtDistribuicao BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#"
                        Else
                            locWHERE = " where Processo.dtDistribuicao BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#" & ""
                        End If

                    ElseIf optIntervalo(2).Value = True Then

                        ' Same range, applied to the sending date, so the query must join the
                        ' ENVIO table.
                        If locWHERE <> "" Then
                            locWHERE = locWHERE & " AND ENVIO.dtEnvio BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#"
                        Else
                            locWHERE = "where ENVIO.dtEnvio BETWEEN #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & VBLibrary.VB6Methods.Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & " 23:59:59#" & ""
                        End If

                    End If
                End If

            ElseIf optIntervaloDtProc(1).Value = True Then ' Codigo do Processo

                ' Filling either bound is enough. Example: start empty and end "500" gives start
                ' 1, producing " where (Processo.cdProcesso BETWEEN 1 And 500)".
                If mskCdProcInicial.Text <> "" Or mskCdProcFinal.Text <> "" Then
                    If mskCdProcInicial.Text = "" Then
                        ' Missing bounds are written back into the masked fields, so the user sees
                        ' the defaults 1 and 9999999 afterwards.
                        mskCdProcInicial.Text = 1
                    End If
                    If mskCdProcFinal.Text = "" Then
                        mskCdProcFinal.Text = 9999999
                    End If
                    If locWHERE <> "" Then
                        locWHERE = locWHERE & " AND (Processo.cdProcesso BETWEEN " & Val(mskCdProcInicial.Text) & " And " & Val(mskCdProcFinal.Text) & ")"
                    Else
                        locWHERE = " where (Processo.cdProcesso BETWEEN " & Val(mskCdProcInicial.Text) & " And " & Val(mskCdProcFinal.Text) & ")"
                    End If
                End If
            ElseIf optIntervaloDtProc(2).Value = True Then
                'Pesquisa Número da distribuição
                If mskNrProcInicial.Text <> "" Then
                    If locWHERE <> "" Then
                        ' The distribution number is compared as quoted text, not as a number.
                        ' Only the start field is checked, so the end field goes in as whatever it
                        ' holds.
                        locWHERE = locWHERE & " AND (Processo.nrDistribuicao BETWEEN " & funTextoSQL(mskNrProcInicial.Text) & " And " & funTextoSQL(mskNrProcFinal.Text) & ")"
                    Else
                        locWHERE = " where (Processo.nrDistribuicao BETWEEN " & funTextoSQL(mskNrProcInicial.Text) & " And " & funTextoSQL(mskNrProcFinal.Text) & ")"
                    End If
                End If
                ' The year filter is independent of the number range and can be combined with it.
                If mskAnoProcesso.Text <> "" Then

                    If locWHERE <> "" Then
                        locWHERE = locWHERE & " AND ( Processo.DtAnoExercicio = " & Val(mskAnoProcesso.Text) & ")"
                    Else
                        locWHERE = " where (Processo.DtAnoExercicio = " & Val(mskAnoProcesso.Text) & ")"
                    End If

                End If
            ElseIf optIntervaloDtProc(3).Value = True Then

                If msknrPastaInicial.Text <> "" Then

                    If locWHERE <> "" Then
                        ' Folder numbers are also compared as quoted text, so ordering follows
                        ' string comparison.
                        locWHERE = locWHERE & " AND (Processo.nrPasta BETWEEN " & funTextoSQL(msknrPastaInicial.Text) & " And " & funTextoSQL(msknrPastaFinal.Text) & ")"
                    Else
                        locWHERE = " where (Processo.nrPasta BETWEEN " & funTextoSQL(msknrPastaInicial.Text) & " And " & funTextoSQL(msknrPastaFinal.Text) & ")"
                    End If

                End If
            End If
            ' ListIndex 0 adds no filter. Index 1 maps to "A" and index 2 to "J".
            If cmbInNatureza.ListIndex = 1 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND InNatureza = " & Chr(34) & "A" & Chr(34)
                Else
                    locWHERE = " where InNatureza = " & Chr(34) & "A" & Chr(34)
                End If
            ElseIf cmbInNatureza.ListIndex = 2 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND InNatureza = " & Chr(34) & "J" & Chr(34)
                Else
                    locWHERE = " where InNatureza = " & Chr(34) & "J" & Chr(34)
                End If
            End If

            ' The list position itself is written as the procedure code, so the combo's item order
            ' must match the stored inTipoProcedimento values.
            If cmbTipoProcedimento.ListIndex <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND inTipoProcedimento = " & cmbTipoProcedimento.ListIndex
                Else
                    locWHERE = " where inTipoProcedimento = " & cmbTipoProcedimento.ListIndex
                End If
            End If

            ' Index 1 filters on "A" and index 2 on "B". Any other index leaves the situation
            ' unfiltered.
            If cmbSituacaoProcesso.ListIndex = 1 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND inSituacaoProcesso = " & Chr(34) & "A" & Chr(34)
                Else
                    locWHERE = " where inSituacaoProcesso = " & Chr(34) & "A" & Chr(34)
                End If
            ElseIf cmbSituacaoProcesso.ListIndex = 2 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND inSituacaoProcesso = " & Chr(34) & "B" & Chr(34)
                Else
                    locWHERE = " where inSituacaoProcesso = " & Chr(34) & "B" & Chr(34)
                End If
            End If

            ' Index 1 keeps rows whose inRejeitadoTJ is "N", and index 2 keeps those with "S".
            If cmbSituacaoEnvio.ListIndex = 1 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND inRejeitadoTJ = " & Chr(34) & "N" & Chr(34)
                Else
                    locWHERE = " where inRejeitadoTJ = " & Chr(34) & "N" & Chr(34)
                End If
            ElseIf cmbSituacaoEnvio.ListIndex = 2 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND inRejeitadoTJ = " & Chr(34) & "S" & Chr(34)
                Else
                    locWHERE = " where inRejeitadoTJ = " & Chr(34) & "S" & Chr(34)
                End If
            End If

            ' Val turns empty or non-numeric text into 0, and 0 is treated as "no filter". The
            ' same holds for the tipo de ação, assunto, órgão and vara codes below.
            If Val(mskCdArea.Text) <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND cdArea = " & Val(mskCdArea.Text)
                Else
                    locWHERE = " where cdArea = " & Val(mskCdArea.Text)
                End If

            End If
            If Val(mskCdTipoAcao.Text) <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND cdTipoAcao = " & Val(mskCdTipoAcao.Text)
                Else
                    locWHERE = " where cdTipoAcao = " & Val(mskCdTipoAcao.Text)
                End If

            End If
            If Val(mskcdAssunto.Text) <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND cdAssunto = " & Val(mskcdAssunto.Text)
                Else
                    locWHERE = " where cdAssunto = " & Val(mskcdAssunto.Text)
                End If

            End If
            If Val(mskcdOrgao.Text) <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND cdOrgao = " & Val(mskcdOrgao.Text)
                Else
                    locWHERE = " where cdOrgao = " & Val(mskcdOrgao.Text)
                End If

            End If
            If Val(mskcdVara.Text) <> 0 Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " AND cdVara = " & Val(mskcdVara.Text)
                Else
                    locWHERE = " where cdVara = " & Val(mskcdVara.Text)
                End If

            End If
            ' This one tests the text rather than Val, so a typed "0" still adds "Envio.cdEnvio =
            ' 0".
            If mskcdEnvio.Text <> "" Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " And Envio.cdEnvio = " & Val(mskcdEnvio.Text)
                Else
                    locWHERE = " where Envio.cdEnvio = " & Val(mskcdEnvio.Text)
                End If

            End If
            ' Keeps only rows where the two CDA version columns differ.
            If chComCDAAtualizada.Checked = True Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " And CDA.NR_VERSAO <> CDA.NR_VERSAO_SAJ "
                Else
                    locWHERE = " where CDA.NR_VERSAO <> CDA.NR_VERSAO_SAJ "
                End If
            End If
            ' Opens two parentheses here. One more opens before the type list, and all three are
            ' closed together at the end.
            If mskCdPessoa.Text <> "" Then

                If locWHERE <> "" Then
                    locWHERE = locWHERE & " And ((PessoaProcesso.cdPessoa = " & Val(mskCdPessoa.Text)
                Else
                    locWHERE = " where ((PessoaProcesso.cdPessoa = " & Val(mskCdPessoa.Text)
                End If
                Limite = lstTipoPessoa.ListCount - 1

                For locContador = 0 To Limite
                    ' With "all" checked, every item is selected before being read, so every type
                    ' in the list is included.
                    If chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
                        lstTipoPessoa.Selected(locContador) = True
                    End If
                    If lstTipoPessoa.Selected(locContador) = True Then
                        ' Each selected ItemData is prefixed with "#". For example, choosing items
                        ' with ItemData 1 and 14 gives "#1#14".
                        strtipoPessoa = strtipoPessoa & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next locContador

                ' An empty selection stops the filter, puts focus back on the list, and returns
                ' False.
                If strtipoPessoa = "" Then
                    supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", 48)
                    supVoltaCampo(lstTipoPessoa)
                    Return False
                End If

                locWHERE = locWHERE & " AND "
                ' Because of the leading "#", "#1#14" splits into "", "1", "14". The first code is
                ' therefore at index 1, and the loop continues from index 2 up to UBound. The
                ' result is "(PessoaProcesso.inTipoPessoa = 1 OR PessoaProcesso.inTipoPessoa =
                ' 14".
                locData = VBLibrary.VB6Methods.Split6(strtipoPessoa, "#", -1, CompareMethod.Binary)
                locWHERE = locWHERE & " (PessoaProcesso.inTipoPessoa = " & locData(1)
                locLimite = VBLibrary.VB6ArrayMethods.UBound6(locData, 1)
                locContador = 2
                While locContador <= locLimite
                    locWHERE = locWHERE & " OR PessoaProcesso.inTipoPessoa = " & locData(locContador)
                    locContador = locContador + 1
                End While

                ' Closes the type group and the two parentheses opened with the person code.
                locWHERE = locWHERE & ")))"

            End If

            Return True
        Catch excption As Exception
            ' Any runtime error is shown as a translated message, and the filter is reported as
            ' failed.
            supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends directly to glbSQL, so calling it twice would add a second ORDER BY.
    ''' </summary>
    Public Sub subOrderByRelatorio()

        Try

            ' When not a general listing, rows are first grouped by area, action type and subject.
            ' The chosen key then sorts within each group.
            If chkRelacaoGeral.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then

                glbSQL = glbSQL & " ORDER BY Processo.cdArea , Processo.cdTipoAcao, Processo.cdAssunto"
                ' optIntervaloOrdem picks ascending (0) or descending (1), and optIntervaloPor
                ' picks process code (0) or person name (1). Sorting by name needs Pessoa.nmPessoa
                ' to be available in the query already held in glbSQL.
                If optIntervaloOrdem(0).Value = True And optIntervaloPor(0).Value = True Then
                    glbSQL = glbSQL & " , Processo.cdProcesso"
                ElseIf optIntervaloOrdem(1).Value = True And optIntervaloPor(0).Value = True Then
                    glbSQL = glbSQL & " , Processo.cdProcesso DESC"
                ElseIf optIntervaloOrdem(0).Value = True And optIntervaloPor(1).Value = True Then
                    glbSQL = glbSQL & " , Pessoa.nmPessoa"
                ElseIf optIntervaloOrdem(1).Value = True And optIntervaloPor(1).Value = True Then
                    glbSQL = glbSQL & " , Pessoa.nmPessoa DESC"
                End If
            Else

                ' For the general listing, the chosen key is the only sort column.
                glbSQL = glbSQL & " ORDER BY "
                If optIntervaloOrdem(0).Value = True And optIntervaloPor(0).Value = True Then
                    glbSQL = glbSQL & " Processo.cdProcesso"
                ElseIf optIntervaloOrdem(1).Value = True And optIntervaloPor(0).Value = True Then
                    glbSQL = glbSQL & " Processo.cdProcesso DESC"
                ElseIf optIntervaloOrdem(0).Value = True And optIntervaloPor(1).Value = True Then
                    glbSQL = glbSQL & " Pessoa.nmPessoa"
                ElseIf optIntervaloOrdem(1).Value = True And optIntervaloPor(1).Value = True Then
                    glbSQL = glbSQL & " Pessoa.nmPessoa DESC"
                End If

            End If

        Catch excption As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
        End Try
    End Sub 'Encerra a Procedure

    ''' <summary>
    ''' Wraps text in double quotes and doubles any embedded quote so it cannot end the literal
    ''' early. For example, ab"c becomes "ab""c".
    ''' </summary>
    Private Function funTextoSQL(ByVal texto As String) As String
        Return Chr(34) & Replace(texto, Chr(34), Chr(34) & Chr(34)) & Chr(34)
    End Function

    '# Na Seleçao de Todas as Pessoas...
    Private Sub chTodos_Click() Handles chTodos.Click
        Dim Limite As Short

        ' Copies the checkbox state onto every item. With an empty list, Limite is -1 and the loop
        ' does not run.
        Limite = lstTipoPessoa.ListCount - 1
        locContador = 0

        While locContador <= Limite
            If chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
                lstTipoPessoa.Selected(locContador) = True
            Else
                lstTipoPessoa.Selected(locContador) = False
            End If
            locContador = locContador + 1
        End While

    End Sub

End Class
