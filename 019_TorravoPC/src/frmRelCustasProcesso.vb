' Builds a spreadsheet report of court-case costs. The Imprime handler assembles a grouped SQL
' query over Processo and Custas and lets funFiltrosRelatorio validate the filter fields and
' insert the case range. It then walks the result and writes rows through the supXLS helpers, with
' locLinha tracking the next sheet row. For each case a second query fetches the principal
' parties, and the analytical layout runs a third query for the individual costs. ImprimeCabecalho
' shares locLinha and locImprimiCabecalho with the handler and is called only after the report has
' been initialised. Limpa_Form disables Imprime, and leaving mskcdProcessoInicial enables it
' again.
Imports VBLibrary
Imports LannoLia

Partial Friend Class frmRelCustasProcesso
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Reused for each case to read its principal parties, and opened and closed within each pass
    ''' of the main loop.
    ''' </summary>
    Dim snpPessoa As DAORecordset
    ''' <summary>
    ''' Next sheet row to write. Each supXLSPulaLinha call receives it and moves it forward, so
    ''' every write in this form goes through this one counter.
    ''' </summary>
    Dim locLinha As Integer
    ''' <summary>
    ''' snpProcesso holds one grouped row per case. snpCustas holds the individual costs of the
    ''' current case and is used only in the analytical layout.
    ''' </summary>
    Dim snpCustas, snpTipoCustas, snpProcesso As DAORecordset
    ''' <summary>
    ''' Set to 1 by the Imprime handler just before the first header is written.
    ''' </summary>
    Dim locImprimiCabecalho As Short
    Dim locParametro As String
    ''' <summary>
    ''' Running sums printed in the final Total row. They are fields, so the Imprime handler zeroes
    ''' them before each run.
    ''' </summary>
    Dim locTotalCustas, locTotalCausa As Double

    Public Sub New()
        MyBase.New()
        ' Wires the button bar's Imprime event to sbbButtonBar_Imprime, which has no Handles
        ' clause of its own.
        AddHandler sbbButtonBar.Imprime, AddressOf sbbButtonBar_Imprime
    End Sub

    ''' <summary>
    ''' Writes the title and column headers at locLinha and advances locLinha past them. The layout
    ''' depends on optTipoRelatorio.
    ''' </summary>
    Sub ImprimeCabecalho()
        On Error GoTo TrataErro
        ' A value of 1 means the report title has not been written yet. Setting it to 2 makes
        ' later calls write only the column headers.
        If locImprimiCabecalho = 1 Then
            supXLSImprimeCelula("Custas por Processo", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
            locImprimiCabecalho = 2
        End If
        ' Merges columns 1 to 7 of the current row, whether or not the title was just written on
        ' it.
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 7)
        supXLSPulaLinha(4, locLinha)
        ' Synthetic layout uses one header row of eight columns. Column 5 has an empty header
        ' because it carries the "(C)" client mark beside the party name in column 6.
        If optTipoRelatorio(1).Value = True Then
            supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Núm Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Dt.Inclusão", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Dt.Distrib.", locLinha, 4, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("", locLinha, 5, "C", 10, XL_ESTILO.XL_NEGRITO)
            If optListar(0).Value = True Then
                supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
            Else
                supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
            End If
            supXLSImprimeCelula("Valor da Causa ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Total das Custas ", locLinha, 8, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSPintaCelulas(locLinha, 1, locLinha, 8, enuIndiceCores.CINZA_25)
        Else
            ' Analytical layout uses two header rows. The first holds the case data and the
            ' Autor/Apelante party. The second holds the Réu/Apelado party and the Data, Valor and
            ' Tipo columns that each cost line fills.
            supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Núm. Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Valor da Causa ", locLinha, 5, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Total das Custas ", locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Dt.Inclusão", locLinha, 7, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Dt.Distrib.", locLinha, 8, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSPulaLinha(1, locLinha)
            supXLSImprimeCelula("", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Data", locLinha, 5, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Valor das Custa ", locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Tipo de Custas", locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
            ' Merges columns 7 and 8 so "Tipo de Custas" spans both columns of the first header
            ' row.
            supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
            ' Paints from locLinha - 1 so that both header rows written in this branch turn grey,
            ' not just the second.
            supXLSPintaCelulas(locLinha - 1, 1, locLinha, 8, enuIndiceCores.CINZA_25)
        End If
        supXLSPulaLinha(4, locLinha)
        Exit Sub
TrataErro:
        ' The error is reported here and not raised, so the caller carries on from wherever
        ' locLinha stopped.
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
    End Sub
    ''' <summary>
    ''' Restores the defaults: the first option of the interval, order and Listar groups, and the
    ''' synthetic layout, optTipoRelatorio(1).
    ''' </summary>
    Sub Limpa_Form()
        mskcdProcessoInicial.Text = ""
        mskcdProcessoFinal.Text = ""
        mskVlCustasIni.Text = ""
        mskvlCustasFin.Text = ""
        optIntervaloPor(0).Value = True
        optIntervaloOrdem(0).Value = True
        optListar(0).Value = True
        optTipoRelatorio(1).Value = True
        ' Imprime stays disabled until focus leaves mskcdProcessoInicial.
        sbbButtonBar.ButtonEnabled("Imprime") = False
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    End Sub
    ''' <summary>
    ''' Checks the filter fields in order and stops at the first problem, showing a message and
    ''' returning focus to that field. Returns True only after any case range has been added to
    ''' glbSQL.
    ''' </summary>
    Function funFiltrosRelatorio() As Boolean
        Try
            If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "" Then
                supSMsgBox("Informe o código do Processo Inicial!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskcdProcessoFinal.Text = "" And mskcdProcessoInicial.Text <> "" Then
                supSMsgBox("Informe o código do Processo Final!", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskcdProcessoInicial.Text <> "" AndAlso mskcdProcessoFinal.Text = "" Then
                mskcdProcessoFinal.Text = mskcdProcessoInicial.Text
            End If
            ' Val of an empty text is 0, so leaving both case fields empty passes this check and
            ' adds no case filter.
            If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                funFiltrosRelatorio = False
                Exit Function
            End If
            If mskVlCustasIni.Text = "" And mskvlCustasFin.Text <> "" Then
                supSMsgBox("Informe o Valor das Custas Inicial!", vbExclamation)
                supVoltaCampo(mskVlCustasIni)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskvlCustasFin.Text = "" And mskVlCustasIni.Text <> "" Then
                supSMsgBox("Informe o Valor das Custas Final!", vbExclamation)
                supVoltaCampo(mskvlCustasFin)
                funFiltrosRelatorio = False
                Exit Function
            End If
            ' The same applies here: two empty value fields compare as 0 > 0 and pass.
            If Val(mskVlCustasIni.Text) > Val(mskvlCustasFin.Text) Then
                supSMsgBox("Custa do Processo inicial não pode ser maior que custa do processo final!", vbExclamation)
                supVoltaCampo(mskVlCustasIni)
                funFiltrosRelatorio = False
                Exit Function
            End If
            ' Reached only when both case fields hold text or both are empty, so the range is
            ' added only when both were filled.
            If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text <> "" Then
                ' Appends with a leading "and", so glbSQL must already hold a WHERE clause before
                ' this is called. CLng(Val(...)) turns the masked text into an integer before it
                ' is concatenated.
                glbSQL = glbSQL & " and Processo.cdProcesso BETWEEN " & CLng(Val(mskcdProcessoInicial.Text)) & " AND " & CLng(Val(mskcdProcessoFinal.Text))
            End If
            funFiltrosRelatorio = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funFiltrosRelatorio = False
        End Try
    End Function
    ''' <summary>
    ''' One entry per process with costs, in the order chosen, with its costs' total filtered by the
    ''' value range. The synthetic report lists the principal party chosen in Listar; the analytical
    ''' one lists both principal parties and each cost.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime()
        Dim locAutor As String = ""
        Dim locReu As String = ""
        Dim locMarcaAutor As String = ""
        Dim locMarcaReu As String = ""

        On Error GoTo TrataErro

        ' Grouping by case makes vlTotalCustas the sum of that case's costs. The INNER JOIN leaves
        ' out cases that have no cost rows.
        glbSQL = "SELECT Processo.cdProcesso, Processo.nrDistribuicao, Processo.dtInclusao, Processo.dtDistribuicao, Processo.vlCausa,"
        glbSQL = glbSQL & " SUM(Custas.vlDasCustas) AS vlTotalCustas"
        glbSQL = glbSQL & " FROM Processo INNER JOIN Custas ON Processo.cdProcesso = Custas.cdProcesso"
        ' Besides excluding null costs, this WHERE gives funFiltrosRelatorio's appended " and ..."
        ' a clause to attach to.
        glbSQL = glbSQL & " WHERE Custas.vlDasCustas Is Not Null"
        ' The case filter must be inserted after WHERE and before GROUP BY. If validation fails,
        ' no query is run.
        If Not funFiltrosRelatorio() Then Exit Sub
        glbSQL = glbSQL & " GROUP BY Processo.cdProcesso, Processo.nrDistribuicao, Processo.dtInclusao, Processo.dtDistribuicao, Processo.vlCausa"
        ' Checking only the initial field is enough, because funFiltrosRelatorio has already
        ' rejected a range with one side empty. HAVING tests the case total, not single costs. For
        ' example, costs of 100 and 250 total 350, so a 300 to 400 range keeps the case even
        ' though neither cost lies inside it. CDbl reads the masked text before
        ' supConverteNumeroFormatoAmericano formats it for the SQL.
        If mskVlCustasIni.Text <> "" Then
            glbSQL = glbSQL & " HAVING SUM(Custas.vlDasCustas) BETWEEN " & supConverteNumeroFormatoAmericano(CDbl(mskVlCustasIni.Text))
            glbSQL = glbSQL & " AND " & supConverteNumeroFormatoAmericano(CDbl(mskvlCustasFin.Text))
        End If
        ' optIntervaloPor(1) sorts by the cost total and any other choice sorts by case code. The
        ' DESC below applies to whichever of the two was chosen.
        If optIntervaloPor(1).Value = True Then
            glbSQL = glbSQL & " ORDER BY SUM(Custas.vlDasCustas)"
        Else
            glbSQL = glbSQL & " ORDER BY Processo.cdProcesso"
        End If
        If optIntervaloOrdem(1).Value = True Then
            glbSQL = glbSQL & " DESC"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

        ' With no matching case the recordset is closed and the pointer restored before anything
        ' is written.
        If snpProcesso.EOF Then
            supSMsgBox("Não há Custas cadastradas com os filtros selecionados!", vbExclamation)
            snpProcesso.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Writing starts at row 2.
        locLinha = 2
        ' Places the version, the upper-cased prefeitura name, the user code and the time between
        ' <@ and @> markers, followed by fixed layout tags. The user code is padded to three
        ' digits, so a user code of 7 gives "007.XLS", and the time is written as hh:mm.
        locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@><@" & UCase(glbNmPrefeitura.Value) & "@><@" & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@><@" & VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"
        If glbIdImprimeLogoRelatorios Then
            locParametro = locParametro & "<LOGO>"
        End If

        ' If the report cannot be initialised, the Else branch closes snpProcesso and nothing is
        ' written.
        If supXLSInicializaRelatorio(2, locParametro, False) Then
            glbCabecLinIni = 0
            glbCabecColIni = 0
            glbCabecColFim = 0
            ' Setting 1 makes the first ImprimeCabecalho call write the report title as well as
            ' the column headers.
            locImprimiCabecalho = 1
            Call ImprimeCabecalho()
            locTotalCustas = 0
            locTotalCausa = 0

            Do While Not snpProcesso.EOF

                ' The principal parties: types 1 and 14 are Autor/Apelante, 2 and 15 Réu/Apelado;
                ' "(C)" marks the party that is the client.
                locAutor = ""
                locReu = ""
                locMarcaAutor = ""
                locMarcaReu = ""
                glbSQL = "SELECT cdPessoa, inTipoPessoa, inCliente FROM PessoaProcesso WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
                ' Chr(34) wraps the S in double quotes to form the string literal.
                glbSQL = glbSQL & " AND inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then Exit Sub
                ' Each match overwrites the name, so with several principal parties on one side
                ' the last one read is shown. Its "(C)" mark is set if any of them is a client,
                ' because the mark is never cleared inside this loop.
                Do While Not snpPessoa.EOF
                    If snpPessoa("inTipoPessoa").Value = 1 Or snpPessoa("inTipoPessoa").Value = 14 Then
                        locAutor = ProcuraPessoa(snpPessoa("cdPessoa").Value)
                        If snpPessoa("inCliente").Value = "S" Then locMarcaAutor = "(C)"
                    ElseIf snpPessoa("inTipoPessoa").Value = 2 Or snpPessoa("inTipoPessoa").Value = 15 Then
                        locReu = ProcuraPessoa(snpPessoa("cdPessoa").Value)
                        If snpPessoa("inCliente").Value = "S" Then locMarcaReu = "(C)"
                    End If
                    snpPessoa.MoveNext()
                Loop
                snpPessoa.Close()

                ' Synthetic layout writes one row per case. Columns 5 and 6 take the party chosen
                ' by optListar, matching the header written by ImprimeCabecalho.
                If optTipoRelatorio(1).Value = True Then
                    supXLSImprimeCelula(snpProcesso("cdProcesso").Value, locLinha, 1, "C", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
                    supXLSImprimeCelula(snpProcesso("nrDistribuicao").Value, locLinha, 2, "D", 8, , , , , , 0)
                    supXLSImprimeCelula(snpProcesso("dtInclusao").Value, locLinha, 3, "C", 8, , , , , , XL_FORMATO.XL_DATA2)
                    supXLSImprimeCelula(snpProcesso("dtDistribuicao").Value, locLinha, 4, "C", 8, , , , , , XL_FORMATO.XL_DATA2)
                    If optListar(0).Value = True Then
                        supXLSImprimeCelula(locMarcaReu, locLinha, 5, "C", 8, , , , , , 0)
                        supXLSImprimeCelula(locReu, locLinha, 6, "E", 8, , , , , , 0)
                    Else
                        supXLSImprimeCelula(locMarcaAutor, locLinha, 5, "C", 8, , , , , , 0)
                        supXLSImprimeCelula(locAutor, locLinha, 6, "E", 8, , , , , , 0)
                    End If
                    supXLSImprimeCelula(snpProcesso("vlCausa").Value, locLinha, 7, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                    supXLSImprimeCelula(snpProcesso("vlTotalCustas").Value, locLinha, 8, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                    supXLSPulaLinha(1, locLinha)
                Else
                    supXLSImprimeCelula(snpProcesso("cdProcesso").Value, locLinha, 1, "C", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
                    supXLSImprimeCelula(snpProcesso("nrDistribuicao").Value, locLinha, 2, "D", 8, , , , , , 0)
                    supXLSImprimeCelula(locMarcaAutor, locLinha, 3, "C", 8, , , , , , 0)
                    supXLSImprimeCelula(locAutor, locLinha, 4, "E", 8, , , , , , 0)
                    supXLSImprimeCelula(snpProcesso("vlCausa").Value, locLinha, 5, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                    supXLSImprimeCelula(snpProcesso("vlTotalCustas").Value, locLinha, 6, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                    supXLSImprimeCelula(snpProcesso("dtInclusao").Value, locLinha, 7, "C", 8, , , , , , XL_FORMATO.XL_DATA2)
                    supXLSImprimeCelula(snpProcesso("dtDistribuicao").Value, locLinha, 8, "C", 8, , , , , , XL_FORMATO.XL_DATA2)
                    supXLSPulaLinha(1, locLinha)
                    ' locLinha is not advanced after these cells, so the first cost lands on the
                    ' same row as the Réu/Apelado party.
                    supXLSImprimeCelula(locMarcaReu, locLinha, 3, "C", 8, , , , , , 0)
                    supXLSImprimeCelula(locReu, locLinha, 4, "E", 8, , , , , , 0)

                    ' Each cost of the process, under Data, Valor das Custas and Tipo de Custas.
                    glbSQL = "SELECT dtTipoCustas, vlDasCustas, cdTipoCustas FROM Custas WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
                    ' Costs are listed by date and then by sequence number within the same date.
                    glbSQL = glbSQL & " ORDER BY dtTipoCustas, nrSequencia"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustas) Then Exit Sub
                    Do While Not snpCustas.EOF
                        supXLSImprimeCelula(snpCustas("dtTipoCustas").Value, locLinha, 5, "D", 8, , , , , , XL_FORMATO.XL_DATA2)
                        supXLSImprimeCelula(snpCustas("vlDasCustas").Value, locLinha, 6, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                        ' Appending "" turns a null cost-type code into an empty string before the
                        ' lookup.
                        supXLSImprimeCelula(ProcuraTipoCustas(snpCustas("cdTipoCustas").Value & ""), locLinha, 7, "E", 8, , , , , , 0)
                        ' Merges columns 7 and 8 for the cost type, as the header does.
                        supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
                        supXLSPulaLinha(1, locLinha)
                        snpCustas.MoveNext()
                    Loop
                    snpCustas.Close()
                    supXLSPulaLinha(1, locLinha)
                End If

                ' A null vlCausa counts as 0, so causes of 1000, null and 500 total 1500.
                ' vlTotalCustas needs no such guard, because the WHERE and the INNER JOIN give
                ' every grouped row at least one non-null cost to sum.
                locTotalCausa = locTotalCausa + If(IsNull(snpProcesso("vlCausa")), 0, snpProcesso("vlCausa").Value)
                locTotalCustas = locTotalCustas + snpProcesso("vlTotalCustas").Value
                snpProcesso.MoveNext()
            Loop
            snpProcesso.Close()

            ' Leaves one blank row, then writes the totals under the two value columns of the
            ' chosen layout: 7 and 8 for synthetic, 5 and 6 for analytical.
            supXLSPulaLinha(1, locLinha)
            If optTipoRelatorio(1).Value = True Then
                supXLSImprimeCelula("Total ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO)
                supXLSImprimeCelula(locTotalCausa, locLinha, 7, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                supXLSImprimeCelula(locTotalCustas, locLinha, 8, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
            Else
                supXLSImprimeCelula("Total ", locLinha, 4, "D", 8, XL_ESTILO.XL_NEGRITO)
                supXLSImprimeCelula(locTotalCausa, locLinha, 5, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
                supXLSImprimeCelula(locTotalCustas, locLinha, 6, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
            End If

            ' Completes the report, passing the page-break setting, the title and the prefeitura
            ' name.
            supXLSFinalizaRelatorio(glbQuebraPagina, "Custas por Processo", glbNmPrefeitura.Value, False, True)
        Else
            snpProcesso.Close()
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro
        ' Resets the fields and options, then returns focus to the first filter field.
        Limpa_Form()
        supVoltaCampo(mskcdProcessoInicial)
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 uses Resume to re-run the statement that raised the error. A result of 2
        ' clears the form. Any other result ends the handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub Form_Load()
        On Error GoTo TrataErro
        ' The help IDs, label transparency and button permissions are applied before the form is
        ' positioned and reset.
        subPoeHelpContexIdObjetos(Me)
        supTornaLabelTransparente(Me)
        supAtribuiPermissaoBotoes(Me)
        ' Centres the form inside the MDI parent's client area, because StartPosition is Manual.
        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
        ' Runs after supAtribuiPermissaoBotoes, so Imprime ends up disabled whatever the
        ' permission step set.
        Limpa_Form()
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick
        On Error GoTo TrataErro
        ' The final-case lookup opens only after the initial case has been filled in.
        If Not supCampoPreenchido(mskcdProcessoInicial) Then
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        ' The lookup returns its choice through the global glbItemSelect, which is read straight
        ' after the call.
        funConsultaTabela("Pessoa_Processo")
        ' An empty glbItemSelect means no row was chosen in the lookup, so focus stays on the
        ' field.
        If glbItemSelect <> vbNullString Then
            mskcdProcessoFinal.Text = glbItemSelect
            ' Tabbing out moves on to the next field, and leaving mskcdProcessoInicial this way
            ' enables Imprime.
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoFinal)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End If
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the final-case button, this lookup opens without any precondition.
    ''' </summary>
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick
        On Error GoTo TrataErro
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")
        If glbItemSelect <> vbNullString Then
            mskcdProcessoInicial.Text = glbItemSelect
            ' Tabbing out fires mskcdProcessoInicial_Leave, which enables Imprime.
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoInicial)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End If
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave
        ' Enables Imprime on any exit from the field, even when it is empty. The emptiness and
        ' range checks are left to funFiltrosRelatorio.
        sbbButtonBar.ButtonEnabled("Imprime") = True
    End Sub
    ''' <summary>
    ''' Index is not used. The state is read from optTipoRelatorio(0), so a click on either button
    ''' gives the same result.
    ''' </summary>
    Private Sub optTipoRelatorio_Click(ByRef Index As Short)
        ' With optTipoRelatorio(0) the header prints both principal parties on two rows, so the
        ' Listar choice does not apply and is disabled.
        If optTipoRelatorio(0).Value = True Then
            optListar(0).Enabled = False
            optListar(1).Enabled = False
        Else
            ' In the synthetic layout Listar decides which principal party fills columns 5 and 6,
            ' so the choice is enabled again.
            optListar(0).Enabled = True
            optListar(1).Enabled = True
        End If
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optIntervaloOrdem = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloOrdem_001, optIntervaloOrdem_000})
        optIntervaloPor = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloPor_001, optIntervaloPor_000})
        optTipoRelatorio = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoRelatorio_001, optTipoRelatorio_000})
        optListar = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optListar_000, optListar_001})
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
