' Builds a spreadsheet agenda report from the appointments already listed in the form's locAgenda
' array. The print handler builds one SQL query that is limited to those agenda codes and to the
' form's filters. It then opens frmAgendaQuebra so the user can choose a sort order through
' glbAgendaQuebra, and walks the result writing cells through the supXLS helpers. The shared row
' counter locLinha drives page breaks and group headers. Process appointments trigger a second
' query per record for the process's principal parties, and any runtime error is routed to
' TrataErro.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports LannoLia
Imports PrilaLio
Imports IXRORA.Dominio

Partial Friend Class frmAgenda
	Inherits PrilaLio.SUForm


	''' <summary>
	''' Runs when the button bar raises Imprime; it needs an earlier search to have filled
	''' locAgenda, since only those agenda codes are reported.
	''' </summary>
	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        ' Any runtime error jumps to TrataErro, where Resume may re-run the failing statement.
        On Error GoTo TrataErro

        Dim locEstilo As String = ""
        Dim Codigo As Short
        Dim locNmPessoaAutor As String = ""
        Dim locNmPessoaReu As String = ""
        ' Despite its name, this variable is reused below only as a flag telling whether the WHERE
        ' clause has been opened yet.
        Dim locInFoneEnderecoPrincipal As String = ""
        Dim locNmFoneEnderecoAutor As String = ""
        Dim locNmFoneEnderecoReu As String = ""


        ' The loop below starts at index 1, so an upper bound of 0 means there are no entries; the
        ' user is told no search was made and the form is reset.
        If VB6ArrayMethods.UBound6(locAgenda, 1) = 0 Then
            supSMsgBox("Nenhuma consulta foi realizada!", vbOKOnly + vbExclamation)
            LimpaForm()
            Exit Sub
        End If

        glbSQL = "SELECT DISTINCT dtCompromisso, inTipoCompromisso, inBaixado, dscompromisso, nrdistribuicao, Agenda.cdprocesso, dtdistribuicao, dtinclusao,"
        glbSQL = glbSQL & " cdorgao, cdvara, cdTipoCompromisso, cdCompromisso, Agenda.cdPessoa "
        glbSQL = glbSQL & " FROM Agenda "
        glbSQL = glbSQL & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
        glbSQL = glbSQL & " LEFT JOIN PessoaProcesso ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
        locInFoneEnderecoPrincipal = ""
        ' For agenda codes 5 and 9 this builds " WHERE (Agenda.cdAgenda = 5 OR Agenda.cdAgenda =
        ' 9)"; the parentheses make the later AND filters apply to the whole OR group rather than
        ' only to its last term.
        For locContador = 1 To VB6ArrayMethods.UBound6(locAgenda, 1)
            If locInFoneEnderecoPrincipal = "" Then
                glbSQL = glbSQL & " WHERE (Agenda.cdAgenda = " & CStr(locAgenda(locContador).cdAgenda)
                locInFoneEnderecoPrincipal = "where"
            Else
                glbSQL = glbSQL & " OR Agenda.cdAgenda = " & CStr(locAgenda(locContador).cdAgenda)
            End If
        Next locContador
        ' Because of the early exit above, at least one code was added, so the group opened by
        ' WHERE is closed here.
        If locInFoneEnderecoPrincipal <> "" Then
            glbSQL = glbSQL & ")"
        End If

        ' Index 0 applies no filter; indexes 1 and 2 compare inTipoCompromisso with the text
        ' values "1" and "2", quoted with double quotes as SQL string literals.
        If cboCompromissoFiltro.ListIndex <> 0 Then
            If cboCompromissoFiltro.ListIndex = 1 Then
                glbSQL = glbSQL & " AND intipocompromisso = " & Chr(34) & "1" & Chr(34)
            ElseIf cboCompromissoFiltro.ListIndex = 2 Then
                glbSQL = glbSQL & " AND inTipocompromisso = " & Chr(34) & "2" & Chr(34)
            End If
        End If

        ' Index 0 shows every status; 1 keeps open items ("N") and 2 keeps closed ones ("S").
        If cmbSituacao.ListIndex <> 0 Then
            If cmbSituacao.ListIndex = 1 Then
                glbSQL = glbSQL & " AND inbaixado = " & Chr(34) & "N" & Chr(34)
            ElseIf cmbSituacao.ListIndex = 2 Then
                glbSQL = glbSQL & " AND inbaixado = " & Chr(34) & "S" & Chr(34)
            End If
        End If

        ' Val turns empty or non-numeric text into 0, which skips this filter; Format with "0"
        ' writes the number without decimals.
        If Val(mskcdProcesso.Text) <> 0 Then
            glbSQL = glbSQL & " AND Agenda.cdProcesso = " & Format(Val(mskcdProcesso.Text), "0")
        End If

        ' Period index 0 covers the single day picked on Calendario, and any other index uses the
        ' two masked date boxes. Both bounds are rewritten as month/day/year inside # delimiters
        ' for the date comparison.
        If cmbPeriodo.ListIndex = 0 Then
            ' The day spans 00:00:00 to 23:59:59.
            locdtInicial = CStr(Calendario.Day) & "/" & CStr(Calendario.Month) & "/" & CStr(Calendario.Year) & " " & "00:00:00"
            locdtFinal = CStr(Calendario.Day) & "/" & CStr(Calendario.Month) & "/" & CStr(Calendario.Year) & " " & "23:59:59"
            glbSQL = glbSQL & " AND dtcompromisso BETWEEN #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy HH:MM:SS", 0, 0) & "# AND #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy HH:MM:SS", 0, 0) & "#"
        Else
            locdtInicial = mskdtinicial.Text & " " & "00:00:00"
            locdtFinal = mskdtfinal.Text & " " & "23:59:59"
            glbSQL = glbSQL & " AND dtcompromisso BETWEEN #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy HH:MM:SS", 0, 0) & "# AND #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy HH:MM:SS", 0, 0) & "#"
        End If


        ' The -1 argument shows the form modally, so execution waits here until frmAgendaQuebra
        ' closes and has had the chance to set glbAgendaQuebra.
        My.Forms.frmAgendaQuebra.Show(-1, Nothing)

        ' A value of 1 sorts by date and 2 sorts by person; any other value leaves the query
        ' without an ORDER BY.
        If glbAgendaQuebra = 1 Then
            glbSQL = glbSQL & " ORDER BY dtCompromisso"
        ElseIf glbAgendaQuebra = 2 Then
            glbSQL = glbSQL & " ORDER BY cdPessoa"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgenda) Then Exit Sub

        ' An empty result closes the recordset, clears the form and restores the mouse pointer
        ' before returning.
        If snpAgenda.EOF Then
            Call supSMsgBox("Não há nenhuma agenda a ser impressa!", vbOKOnly + vbExclamation)
            Call supLimpaForm(Me)
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            snpAgenda.Close()
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' locLinha is the current sheet row. It is passed to supXLSPulaLinha and supXLSNovaPagina
        ' whenever rows are skipped or a page starts, and the page arithmetic below reads it.
        locLinha = 2

        '*********************************************************************************************
        'inicia relatorio
        '*********************************************************************************************
        locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@>" & "<@" & UCase(glbNmPrefeitura.Value) & "@>" & "<@" & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@>" & "<@" & VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@>" & "<ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1><REPETE:03>"

        If glbIdImprimeLogoRelatorios = True Then
            locParametro = locParametro & "<LOGO>"
        End If

        ' When the report cannot be initialised, nothing is printed and execution falls through to
        ' the pointer reset and form clear at the end.
        If Not supXLSInicializaRelatorio(11, locParametro, False) Then
        Else
            glbCabecLinIni = 0
            glbCabecColIni = 0
            glbCabecColFim = 0
            locImprimirCabecalho = 1
            glbCabecLinFim = 0

            ' locEstilo and Codigo hold the key of the current group; starting them empty and at 0
            ' makes the first record print a header, unless its cdPessoa is 0.
            locEstilo = ""
            Codigo = 0

            Do While Not snpAgenda.EOF

                ' Pages are found by integer division with a lookahead of 2 rows. With 50 lines
                ' per page and locLinha 49, the current page is Int(49/50)=0 and the future one is
                ' Int(51/50)=1, so a new page and header start before writing.
                loctotPaginasAtual = CShort(Int(locLinha / glbnrLinhasPorPagina))
                loctotPaginasFutur = CShort(Int((locLinha + 2) / glbnrLinhasPorPagina))
                'verifica se com o que ainda será impresso haverá quebra de página
                'se sim, imprime cabeçalho
                If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
                    supXLSNovaPagina(locLinha)
                    ImprimeCabecalho()
                End If

                ' A classification of 0 starts a new header whenever the day (dd/mm/yyyy) changes;
                ' any other value does so whenever cdPessoa changes.
                If glbAgendaClassificacao = 0 Then
                    If locEstilo <> VB6Methods.Format6(snpAgenda!dtCompromisso.Value, "dd/mm/yyyy", 0, 0) Then
                        locEstilo = VB6Methods.Format6(snpAgenda!dtCompromisso.Value, "dd/mm/yyyy", 0, 0)
                        ImprimeCabecalho()
                    End If
                Else
                    If Codigo <> snpAgenda!cdPessoa.Value Then
                        Codigo = snpAgenda!cdPessoa.Value
                        ImprimeCabecalho()
                    End If
                End If


                'Próximas colunas com os dados
                supXLSImprimeCelula(VB6Methods.Format6(snpAgenda!dtCompromisso.Value, "dd/mm/yyyy", 0, 0), locLinha, 1, "E", 8, 0, "", 0, 0, "", XL_FORMATO.XL_DATA_HORA)
                ' The first line of an entry holds the date in column 1, the time in column 2 and
                ' the description in column 3; the person's name goes on the next line.
                supXLSImprimeCelula(VB6Methods.Format6(snpAgenda!dtCompromisso.Value, "hh:mm", 0, 0), locLinha, 2, "E", 8, 0, "", 0, 0, "", XL_FORMATO.XL_HORA1)
                ' CR/LF pairs in the description become spaces so the text stays in one cell line.
                supXLSImprimeCelula(Replace(snpAgenda!dsCompromisso.Value, vbCrLf, " "), locLinha, 3, "E", 8, 0, "", 0, 0, "", 0, "", False)
                supXLSPulaLinha(1, locLinha)
                supXLSImprimeCelula(ProcuraPessoa(snpAgenda!cdPessoa.Value), locLinha, 3, "E", 8, 0, "", 0, 0)

                'verifica se com o que ainda será impresso haverá quebra de página
                'se sim, imprime cabeçalho
                loctotPaginasAtual = CShort(Int(locLinha / glbnrLinhasPorPagina))
                ' The page check is repeated here because the block that follows can add up to
                ' three more lines.
                loctotPaginasFutur = CShort(Int((locLinha + 2) / glbnrLinhasPorPagina))
                If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
                    supXLSNovaPagina(locLinha)
                    ImprimeCabecalho()
                End If

                ' Appointments of type "1" are tied to a process and get a four-line block with
                ' parties, status, dates and court data; all others get only a status line.
                If snpAgenda!inTipoCompromisso.Value = "1" Then
                    supXLSImprimeCelula(snpAgenda!cdProcesso, locLinha, 4, "E", 8, 0, "", 0, 0)

                    ' This reads only the principal parties of the process. Types 1 or 14 fill the
                    ' defendant column and types 2 or 15 fill the plaintiff column; when several
                    ' match, the last one read is printed.
                    glbSQL = "SELECT cdPessoa, inTipoPessoa, inCliente from PessoaProcesso "
                    glbSQL = glbSQL & " where cdProcesso = " & snpAgenda!cdProcesso.Value
                    glbSQL = glbSQL & " and PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then Exit Sub
                    If snpPessoaProcesso.EOF = False Then
                        Do While snpPessoaProcesso.EOF = False
                            If snpPessoaProcesso!inTipoPessoa.Value = 1 Or snpPessoaProcesso!inTipoPessoa.Value = 14 Then
                                locNmPessoaReu = ProcuraPessoa(snpPessoaProcesso!cdPessoa.Value)
                                If snpPessoaProcesso!inCliente.Value = "S" Then
                                    locNmFoneEnderecoReu = "(C)"
                                End If
                            Else
                                If snpPessoaProcesso!inTipoPessoa.Value = 2 Or snpPessoaProcesso!inTipoPessoa.Value = 15 Then
                                    locNmPessoaAutor = ProcuraPessoa(snpPessoaProcesso!cdPessoa.Value)
                                    If snpPessoaProcesso!inCliente.Value = "S" Then
                                        locNmFoneEnderecoAutor = "(C)"
                                    End If
                                End If
                            End If
                            snpPessoaProcesso.MoveNext()
                        Loop
                    End If
                    ' "(C)" marks a party flagged as client; each marker is cleared right after it
                    ' is printed so it does not carry into the next entry.
                    snpPessoaProcesso.Close()
                    supXLSImprimeCelula(locNmFoneEnderecoReu, locLinha, 5, "E", 8, 0, "", 0, 0, "", 0)
                    locNmFoneEnderecoReu = ""
                    supXLSImprimeCelula(locNmPessoaReu, locLinha, 6, "E", 8, 0, "", 0, 0, "", 0)
                    supXLSPulaLinha(1, locLinha)

                    supXLSImprimeCelula(If(snpAgenda!inbaixado.Value = "N", "Em aberto", "Baixado"), locLinha, 3, "E", 8, 0, "", 0, 0)
                    ' The distribution number is written with a 25-digit zero-filled pattern.
                    supXLSImprimeCelula(snpAgenda!nrDistribuicao, locLinha, 4, "E", 8, 0, "", 0, 0, 99, "0000000000000000000000000")
                    supXLSImprimeCelula(locNmFoneEnderecoAutor, locLinha, 5, "C", 8, 0, "", 0, 0, "", 0)
                    locNmFoneEnderecoAutor = ""
                    supXLSImprimeCelula(locNmPessoaAutor, locLinha, 6, "E", 8, 0, "", 0, 0, "", 0)
                    supXLSPulaLinha(1, locLinha)

                    ' cdTipoCompromisso 1, 2 and 3 map to the labels deadline, hearing and
                    ' summons; any other code leaves column 3 empty on this line.
                    If snpAgenda!cdTipoCompromisso.Value = 1 Then
                        supXLSImprimeCelula("Prazo", locLinha, 3, "E", 8, 0, "", 0, 0)
                    ElseIf snpAgenda!cdTipoCompromisso.Value = 2 Then
                        supXLSImprimeCelula("Audiência", locLinha, 3, "E", 8, 0, "", 0, 0)
                    ElseIf snpAgenda!cdTipoCompromisso.Value = 3 Then
                        supXLSImprimeCelula("Intimação", locLinha, 3, "E", 8, 0, "", 0, 0)
                    End If
                    supXLSImprimeCelula(snpAgenda!dtInclusao, locLinha, 4, "E", 8, 0, "", 0, 0, "", XL_FORMATO.XL_DATA_HORA, "", False)
                    ' The body lookup runs only when cdOrgao is not null; the court lookup below
                    ' passes 0 when cdVara is null.
                    If IsNull(snpAgenda!cdOrgao) = False Then
                        supXLSImprimeCelula(ProcuraOrgao(snpAgenda!cdOrgao.Value), locLinha, 6, "E", 8, 0, "", 0, 0, "", 0)
                    End If

                    supXLSPulaLinha(1, locLinha)
                    ' The specific appointment name is resolved from the pair of type code and
                    ' appointment code.
                    supXLSImprimeCelula(ProcuraTipoCompromisso(snpAgenda!cdTipoCompromisso.Value, snpAgenda!cdCompromisso.Value), locLinha, 3, "E", 8, 0, "", 0, 0)
                    supXLSImprimeCelula(snpAgenda!dtDistribuicao, locLinha, 4, "E", 8, 0, "", 0, 0, "", XL_FORMATO.XL_DATA_HORA, "", False)
                    'verifica se existe o orgao do processo
                    If IsNull(snpAgenda!cdOrgao) = False Then
                        supXLSImprimeCelula(ProcuraVara(snpAgenda!cdOrgao.Value, If(IsNull(snpAgenda!cdVara) = True, 0, snpAgenda!cdVara.Value)), locLinha, 6, "E", 8, 0, "", 0, 0, "", 0)
                    End If

                Else
                    supXLSPulaLinha(1, locLinha)
                    supXLSImprimeCelula(If(snpAgenda!inbaixado.Value = "N", "Em aberto", "Baixado"), locLinha, 3, "E", 8, 0, "", 0, 0)
                End If
                ' After moving to the next record, two rows are skipped to leave a gap between
                ' entries.
                snpAgenda.MoveNext()
                'total de linhas de uma agenda
                supXLSPulaLinha(2, locLinha)
            Loop

            'Ajuste da coluna
            supXLSAjustaColuna(1, 7)
            supXLSAjustaColuna(2, 6)
            ' The description column gets the widest setting because it holds the free text of
            ' each appointment.
            supXLSAjustaColuna(3, 30)
            supXLSAjustaColuna(4, 22)
            supXLSAjustaColuna(5, 3)
            supXLSAjustaColuna(6, 25)
            'Ajustes da página
            supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)
            'Finaliza relatório
            supXLSFinalizaRelatorio(glbQuebraPagina, "Custas por Processos", glbNmPrefeitura.Value, False, True)
        End If

        ' Reached both after a finished report and after a failed initialisation; in both cases
        ' the pointer is restored and the form cleared.
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Call supLimpaForm(Me)
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        ' When supVerificaErro returns 1, Resume retries the failing statement; 2 clears the form;
        ' any other value just leaves the handler.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

End Class
