' Builds a spreadsheet report of legal processes grouped by lawyer, driven by the filter fields on
' this form. The Imprime button first validates the filters with funVerificaPreenchimentoCampos.
' It then queries the matching lawyers, with the WHERE clause built by subFiltrosRelatorio, and
' for each lawyer runs a second filtered query for their processes. For every process it sums the
' Custas rows, writes the cells through the supXLS routines, and writes per-lawyer totals;
' ImprimeCabecalho repeats the column captions at page breaks. State shared across these steps
' lives in class fields (the row cursor locLinha, the lawyer and process recordsets, the title
' flag and page counters) and in the global glbSQL, which each step appends to. The Leave and
' button handlers of the code fields fill description labels through lookups and the generic
' search, whose answer arrives in glbItemSelect, and they enforce that Área precedes Tipo de Ação
' and Assunto and that Órgão precedes Vara.
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Friend Class frmRelProcessosAdvogado

    Dim snpPessoa As DAORecordset
    ''' <summary>
    ''' Current output row for every supXLS write. It is set to 2 at the start of each report and
    ''' handed to supXLSPulaLinha whenever output moves down, so ImprimeCabecalho and both
    ''' page-break checks read the same running value.
    ''' </summary>
    Dim locLinha As Integer

    ''' <summary>
    ''' Shared by the report loop, which fills it with the current lawyer's processes, and by the
    ''' two process-range search buttons, which fill it with the processes of a chosen person.
    ''' </summary>
    Dim snpProcesso As DAORecordset
    ''' <summary>
    ''' Lawyer rows (cdPessoa, nmPessoa) ordered by name. ImprimeCabecalho reads nmPessoa from its
    ''' current row, so it must stay positioned on the lawyer being printed until that lawyer's
    ''' processes are done.
    ''' </summary>
    Dim snpAdvogado As DAORecordset
    ''' <summary>
    ''' Value 1 means the title block is still due and 2 means it has been written; ImprimeCabecalho
    ''' sets it to 1 after starting a new page and to 2 once the title is out.
    ''' </summary>
    Dim locImprimiCabecalho As Short 'variável de controle de impressão de cabeçalho por página
    Dim locDsArea As String
    Dim locDsTipoAcao As String
    Dim locDsAssunto As String

    ''' <summary>
    ''' Parameter string passed to supXLSInicializaRelatorio, rebuilt on every print.
    ''' </summary>
    Dim locParametro As String
    Dim locCdAdvogado As Integer
    Dim locNovoSql As String
    ''' <summary>
    ''' Page numbers derived from locLinha by the two page-break checks: the page of the current row
    ''' and the page of a row a few lines away. Any difference means a page boundary lies between
    ''' them.
    ''' </summary>
    Dim loctotPaginasAtual As Short, loctotPaginasFutur As Short

    ''' <summary>
    ''' mskcdAdvogado_Leave has no Handles clause, so it is attached here once per form instance;
    ''' without this line the lawyer name lookup and its validation would never run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler mskcdAdvogado.Leave, AddressOf mskcdAdvogado_Leave
    End Sub

    ''' <summary>
    ''' Checks that the range in the visible mode is either empty or complete, and that the chain
    ''' Área, Tipo de Ação, Assunto is filled in order. It returns True only when every check
    ''' passes; otherwise it shows a message, puts focus on the offending field and returns False.
    ''' Only the range chosen by optIntervaloDtProc is checked, so a half-filled hidden range is not
    ''' reported. Example: with Área and Tipo de Ação empty and Assunto 7, the first test is skipped
    ''' and the second fails.
    ''' </summary>
    Function funVerificaPreenchimentoCampos() As Boolean


        ' Errors jump to L1, where supVerificaErro chooses the recovery.
        On Error GoTo L1

        ' Default result, so any early Exit Function reports failure.
        funVerificaPreenchimentoCampos = False

        ' Option 0 means the date range is in use; optIntervaloDtProc_Click shows the matching
        ' frame for the same choice.
        If optIntervaloDtProc(0).Value Then
            If mskDtInclusaoInicial.Text = "" And mskDtInclusaoFinal.Text <> "" Then
                supSMsgBox("Informe a Data Inicial!", vbExclamation)
                supVoltaCampo(mskDtInclusaoInicial)
                Exit Function
            ElseIf mskDtInclusaoInicial.Text <> "" And mskDtInclusaoFinal.Text = "" Then
                supSMsgBox("Informe a data Final!", vbExclamation)
                supVoltaCampo(mskDtInclusaoFinal)
                Exit Function
            End If
        Else
            If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "" Then
                supSMsgBox("Informe o Processo Inicial!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                Exit Function
            ElseIf mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text = "" Then
                supSMsgBox("Informe o Processo Final!", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
                Exit Function
            End If
        End If

        ' A Tipo de Ação without an Área is rejected first, and both captions are blanked because
        ' neither description applies any more.
        If mskCdArea.Text = "" And mskCdTipoAcao.Text <> "" Then
            supSMsgBox("É necessário informar a Área antes de informar o Tipo de Ação!", vbExclamation)
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            supVoltaCampo(mskCdArea)
            Exit Function
        ElseIf mskCdArea.Text = "" Or mskCdTipoAcao.Text = "" Then
            If mskcdAssunto.Text <> "" Then
                supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", vbExclamation)
                lblAssunto.Caption = ""
                supVoltaCampo(mskcdAssunto)
                Exit Function
            End If
        End If

        funVerificaPreenchimentoCampos = True

        Exit Function

L1:
        ' The cursor is reset first so it is not left as an hourglass. A result of 1 from
        ' supVerificaErro re-executes the failing statement with Resume, 2 clears the form with
        ' supLimpaForm, and any other value ends the function with its False result.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Writes the block that opens a lawyer's section: the report title when locImprimiCabecalho is
    ''' 1, the lawyer's name from snpAdvogado, and the column captions for the active layout,
    ''' followed by three blank rows. It is called once for each lawyer with processes, and again
    ''' from the detail loop after a page boundary was crossed. Errors are shown through supSMsgBox
    ''' and swallowed, so the caller carries on at whatever row was reached.
    ''' </summary>
    Sub ImprimeCabecalho()

        Try

            ' Compares the page of the current row with the page of the row nine lines further
            ' down. Example with glbnrLinhasPorPagina = 60 and locLinha = 55: Int(55/60) = 0 and
            ' Int(64/60) = 1, so the block would straddle two pages and a new page is started at
            ' row 55.
            loctotPaginasAtual = Int((locLinha / glbnrLinhasPorPagina))
            loctotPaginasFutur = Int(((locLinha + 9) / glbnrLinhasPorPagina))
            'Se for próxima página, monta esta no ponto de quebra e imprime cabecalho
            If loctotPaginasFutur - loctotPaginasAtual Then
                ' The nonzero difference converts to True, so this runs only when a boundary lies
                ' ahead. Setting the flag to 1 makes the title repeat on the new page.
                Call supXLSNovaPagina(locLinha)
                locImprimiCabecalho = 1
            End If
            'titulo
            If locImprimiCabecalho = 1 Then
                Call supXLSImprimeCelula("Processos por Advogado", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                ' The title is merged over eight columns for the summary layout and over six for
                ' the analytic one.
                If optTipoRelatorio(1).Value Then
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 8)
                Else
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                End If
                Call supXLSPulaLinha(3, locLinha)
                ' Marks the title as written, so later calls before the next page break print only
                ' the lawyer and the column captions.
                locImprimiCabecalho = 2
            End If

            ' The lawyer name comes from the current snpAdvogado row and is merged across columns
            ' 2 to 5.
            Call supXLSImprimeCelula("Advogado: ", locLinha, 1, "D", 9)
            Call supXLSImprimeCelula(snpAdvogado![nmPessoa], locLinha, 2, "E", 9, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 2, locLinha, 5)
            Call supXLSPulaLinha(1, locLinha)

            If optTipoRelatorio(1).Value Then

                ' Summary layout: a single caption row of eight columns, with one process per row
                ' below it. The caption of column 6 follows optListar.
                Call supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Núm. Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Dt. Inclusão", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Dt. Distrib.", locLinha, 4, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                ' Column 5 has an empty caption; the detail loop writes the (C) marker there.
                Call supXLSImprimeCelula("", locLinha, 5, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                If optListar(0).Value Then
                    Call supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Else
                    Call supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                End If
                Call supXLSImprimeCelula("Valor da Causa ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Total das Custas ", locLinha, 8, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                ' Shades the single caption row across the eight columns.
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 8)

            Else

                ' Analytic layout: four caption rows whose columns match the four rows written per
                ' process in the detail loop. Columns 1 and 2 are captioned only on the first row.
                Call supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Núm. Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Natureza", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Número da Pasta", locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Valor da Causa ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)

                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Procedimento", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Dt. Inclusão", locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Total das Custas ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)

                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula(" Órgão", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Situação", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Dt. Distrib.", locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Suc. Calculada ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)

                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula(" Vara", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSImprimeCelula("Fase", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                Call supXLSAgrupaCelulas(locLinha, 6, locLinha, 5)
                Call supXLSImprimeCelula("Suc. Recebida ", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)

                ' Shades all four caption rows at once, from locLinha - 3 to the current row, so
                ' the block above must stay exactly four rows tall.
                Call supXLSPintaCelulas(locLinha - 3, 1, locLinha, 7)

            End If

            ' Three blank rows separate the captions from the first detail row.
            Call supXLSPulaLinha(3, locLinha)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Restores every filter to its default. Codes and descriptions are blanked, Situação is set to
    ''' its second entry, the date range becomes the active interval, the summary layout and the
    ''' first option of each group are selected, and the Imprime button is disabled. It relies on
    ''' Form_Load having filled cmbSituacaoProcesso first, since ListIndex 1 needs at least two
    ''' entries.
    ''' </summary>
    Sub Limpa_Form()

        mskcdAdvogado.Text = ""
        mskCdArea.Text = ""
        mskCdTipoAcao.Text = ""
        mskcdAssunto.Text = ""
        mskcdOrgao.Text = ""
        mskcdVara.Text = ""
        mskcdProcessoInicial.Text = ""
        mskcdProcessoFinal.Text = ""
        mskDtInclusaoInicial.Text = ""
        mskDtInclusaoFinal.Text = ""
        chImprimeAreaTpAcaoAssunto.Value = VBRUN.CheckBoxConstants.vbUnchecked
        ' Index 1 is Ativo because of the order in which Form_Load adds the entries, so by default
        ' only processes with situação "A" are reported.
        cmbSituacaoProcesso.ListIndex = 1
        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        lblAssunto.Caption = ""
        lblOrgao.Caption = ""
        lblVara.Caption = ""
        lblnmAdvogado.Caption = ""
        ' mskCdArea_Leave is the only place that re-enables printing.
        sbbButtonBar.ButtonEnabled("Imprime") = False
        ' Both frames sit in the same area of the form and only one is shown at a time; these
        ' settings match what optIntervaloDtProc_Click does for option 0.
        fraProcesso.Top = 4080
        fraProcesso.Left = 90
        fraData.Top = 3960
        fraData.Left = 360
        optIntervaloDtProc(0).Value = True
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        optListar(0).Value = True
        optIntervalo(0).Value = True
        ' Option 1 of optTipoRelatorio is the summary layout, which keeps optListar enabled.
        optTipoRelatorio(1).Value = True
        optAdvogado(0).Value = True
        fraData.Enabled = True
        fraData.Visible = True
        fraProcesso.Enabled = False
        fraProcesso.Visible = False

    End Sub

    Public Sub subDescricaoLabels()
        Try

            If mskCdArea.Text = "" Then
                lblArea.Caption = "Todos"
            End If
            If mskCdTipoAcao.Text = "" Then
                lblTipoAcao.Caption = "Todos"
            End If
            If mskcdAssunto.Text = "" Then
                lblAssunto.Caption = "Todos"
            End If
            If mskcdOrgao.Text = "" Then
                lblOrgao.Caption = "Todos"
            End If
            If mskcdVara.Text = "" Then
                lblVara.Caption = "Todos"
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the shared filter clauses to glbSQL, which must already hold the SELECT and the FROM
    ''' with its joins. It opens the WHERE clause itself, so callers may only add AND conditions
    ''' afterwards. The lawyer query and each lawyer's process query both go through it, so both see
    ''' the same filters. Codes are inserted with Val, and a field whose Val is 0 adds no condition.
    ''' </summary>
    Public Sub subFiltrosRelatorio()
        Try

            ' The Envio join is needed only when the range filters on the date held in Envio
            ' (optIntervalo 2), and it has to be added before WHERE.
            If optIntervaloDtProc(0).Value = True Then
                If optIntervalo(2).Value Then
                    glbSQL = glbSQL & " INNER JOIN Envio ON Processo.cdEnvio = Envio.cdEnvio"
                End If
            End If

            ' The optAdvogado choice opens the WHERE clause with inTipoPessoa 3, 4, or either one.
            ' Every later condition starts with AND and depends on one of these branches having
            ' run.
            If optAdvogado(0).Value = True Then
                glbSQL = glbSQL & " WHERE PessoaProcesso.inTipoPessoa = 3 "
            ElseIf optAdvogado(1).Value = True Then
                glbSQL = glbSQL & " WHERE PessoaProcesso.inTipoPessoa = 4 "
            ElseIf optAdvogado(2).Value = True Then
                glbSQL = glbSQL & " WHERE (PessoaProcesso.inTipoPessoa = " & 3 & " or " & "PessoaProcesso.inTipoPessoa = " & 4 & ")"
            End If

            ' Only rows marked as principal, inPrincipalPessoa = "S" with the quotes written
            ' through Chr(34), are considered.
            glbSQL = glbSQL & " AND PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)

            ' Example: Área 5 and Tipo de Ação 12, with the other codes empty, append AND cdArea =
            ' 5 AND cdTipoAcao = 12.
            If Val(mskCdArea.Text) <> 0 Then
                glbSQL = glbSQL & " AND cdArea = " & Val(mskCdArea.Text)
            End If

            If Val(mskCdTipoAcao.Text) <> 0 Then
                glbSQL = glbSQL & " AND cdTipoAcao = " & Val(mskCdTipoAcao.Text)
            End If

            If Val(mskcdAssunto.Text) <> 0 Then
                glbSQL = glbSQL & " AND cdAssunto = " & Val(mskcdAssunto.Text)
            End If

            If Val(mskcdOrgao.Text) <> 0 Then
                glbSQL = glbSQL & " AND cdOrgao = " & Val(mskcdOrgao.Text)
            End If

            If Val(mskcdVara.Text) <> 0 Then
                glbSQL = glbSQL & " AND cdVara = " & Val(mskcdVara.Text)
            End If

            ' ListIndex 0 is the blank entry and adds no condition; 1 and 2 restrict the report to
            ' situação "A" or "B".
            If cmbSituacaoProcesso.ListIndex <> 0 Then
                If cmbSituacaoProcesso.ListIndex = 1 Then
                    glbSQL = glbSQL & " and Processo.inSituacaoProcesso = " & Chr(34) & "A" & Chr(34)
                ElseIf cmbSituacaoProcesso.ListIndex = 2 Then
                    glbSQL = glbSQL & " and Processo.inSituacaoProcesso = " & Chr(34) & "B" & Chr(34)
                End If
            End If

            ' Only the visible range mode contributes; the other mode's fields are ignored even if
            ' they are filled.
            If optIntervaloDtProc(0).Value Then
                If mskDtInclusaoInicial.Text <> "" Or mskDtInclusaoFinal.Text <> "" Then
                    ' optIntervalo selects the column filtered by the range: inclusão,
                    ' distribuição, or Envio.dtEnvio.
                    If optIntervalo(0).Value Then
                        ' Dates are formatted month first inside # delimiters, the date literal
                        ' form of this SQL. funVerificaPreenchimentoCampos has already made sure
                        ' both ends are filled whenever either one is.
                        glbSQL = glbSQL & " AND Processo.dtInclusao BETWEEN #" & Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy") & "# AND #" & Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy") & "#"
                    ElseIf optIntervalo(1).Value Then
                        glbSQL = glbSQL & " AND Processo.dtDistribuicao BETWEEN #" & Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy") & "# AND #" & Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy") & "#"
                    ElseIf optIntervalo(2).Value Then
                        glbSQL = glbSQL & " AND ENVIO.dtEnvio BETWEEN #" & Format6(mskDtInclusaoInicial.FormattedText, "mm/dd/yyyy") & "# AND #" & Format6(mskDtInclusaoFinal.FormattedText, "mm/dd/yyyy") & "#"
                    End If
                End If
            Else
                ' Both ends are filled once validation has passed. BETWEEN includes both limits,
                ' so 10 and 20 select processes 10 through 20.
                If mskcdProcessoInicial.Text <> "" Or mskcdProcessoFinal.Text <> "" Then
                    glbSQL = glbSQL & " AND (Processo.cdProcesso BETWEEN " & Val(mskcdProcessoInicial.Text) & " And " & Val(mskcdProcessoFinal.Text) & ")"
                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the whole report. It validates the filters, fetches the distinct lawyers that match
    ''' them, and then, for each lawyer, fetches the matching processes. For each lawyer it prints a
    ''' header, one block per process with its summed Custas, and a totals block. Finally it sets
    ''' column widths and page layout and hands the sheet to supXLSFinalizaRelatorio. Running totals
    ''' are kept in local Doubles and cleared after each lawyer, while the previous Área, Tipo de
    ''' Ação and Assunto codes persist across lawyers.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        Dim snpCustas As DAORecordset
        Dim snpPessoaProcesso As DAORecordset
        Dim decVlTotalCustas As Decimal

        On Error GoTo sbbButtonBar_Imprime_Erro

        Dim locCusto As Double
        Dim locSucumbencia As Double
        Dim locSucumbenciaR As Double
        Dim lociTotalCustas As Double
        Dim locAutor As String = ""
        Dim locRu As String = ""
        Dim locAutora As String = ""
        Dim locRua As String = ""
        ' All three are Short, so they hold codes from -32768 to 32767; they keep the previous
        ' process's codes for the grouping test.
        Dim lngAreaAnterior, lngTipoAcaoAnterior, lngAssuntoAnterior As Short

        ' funVerificaPreenchimentoCampos has already shown its message, so this exit is silent.
        If Not funVerificaPreenchimentoCampos Then
            Exit Sub
        End If

        ' DISTINCT collapses a lawyer linked to several processes into one row.
        glbSQL = "SELECT DISTINCT Advogado.cdPessoa, Pessoa.nmPessoa "
        glbSQL = glbSQL & " FROM ((Advogado "
        glbSQL = glbSQL & " INNER JOIN PessoaProcesso "
        glbSQL = glbSQL & " ON Advogado.cdPessoa = PessoaProcesso.cdPessoa) "
        glbSQL = glbSQL & " INNER JOIN Processo "
        glbSQL = glbSQL & " ON PessoaProcesso.cdProcesso = Processo.cdProcesso) "
        glbSQL = glbSQL & " INNER JOIN Pessoa "
        glbSQL = glbSQL & " ON Advogado.cdPessoa = Pessoa.cdPessoa "

        ' Adds the WHERE clause and the filters, so only lawyers with at least one matching
        ' process are listed.
        Call subFiltrosRelatorio

        ' The single-lawyer filter is added only here, because each process query below is already
        ' restricted to one lawyer.
        If mskcdAdvogado.Text <> "" Then
            glbSQL = glbSQL & " AND Advogado.cdPessoa = " & Val(mskcdAdvogado.Text)
        End If

        glbSQL = glbSQL & " ORDER BY Pessoa.nmPessoa "

        ' A failed query ends the print without a message from this method.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then Exit Sub

        ' No matching lawyer means no report: the user is told, the form is cleared and the
        ' recordset is closed.
        If snpAdvogado.EOF Then
            Call supSMsgBox("Não há processos com os filtros selecionados!", vbExclamation)
            Call supLimpaForm(Me)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            snpAdvogado.Close()
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        'mostra labels
        Call subDescricaoLabels
        ' Row 2 is the first row written.
        locLinha = 2
        ' Combines the version formatted as @@@.@@.@@, the prefeitura name in upper case, the user
        ' code padded to three digits with .XLS appended, and the current time as hh:mm. Each
        ' value is wrapped in <@ @> and followed by fixed layout tags.
        locParametro = "<@" & Format6(VERSAO_ATUAL, "@@@.@@.@@") & "@><@" & UCase(glbNmPrefeitura.Value) & "@><@" & Format6(glbCdUsuario, "000") & ".XLS@><@" & Format6(Now, "hh:mm") & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"

        ' <LOGO> is appended only when the global logo setting is on.
        If glbIdImprimeLogoRelatorios Then
            locParametro = locParametro & "<LOGO>"
        End If
        ' When initialization fails nothing is written, and the method goes straight to restoring
        ' the cursor and clearing the form.
        If Not supXLSInicializaRelatorio(4, locParametro, False) Then
        Else
            ' The header globals and the grouping memory are reset, so values from a previous
            ' report do not affect this one.
            glbCabecLinIni = 0
            glbCabecColIni = 0
            glbCabecColFim = 0
            locImprimiCabecalho = 1
            glbCabecLinFim = 0
            lngAreaAnterior = 0
            lngTipoAcaoAnterior = 0
            lngAssuntoAnterior = 0

            ' Outer loop: one section per lawyer.
            Do While Not snpAdvogado.EOF

                ' Re-initialized to True on each pass because the Dim has an initializer. The
                ' first grouping block of each lawyer therefore follows the header directly, and
                ' later blocks get a blank row before them.
                Dim locIdEmitirCabecalho As Boolean = True

                'início relatório - parte 1 - identificação da comarca e data de emissão

                glbSQL = " SELECT Processo.cdProcesso, Processo.nrDistribuicao, Processo.dtInclusao, "
                glbSQL = glbSQL & " Processo.dtDistribuicao, Pessoa.naPessoa, vlCausa, cdArea,  " '@periódica
                glbSQL = glbSQL & " vlSucumbenciaCalculado, cdTipoAcao, Processo.cdEnvio, vlSucumbenciaRecebido,  " '@periódica
                glbSQL = glbSQL & " cdAssunto, inSituacaoProcesso, inNatureza, nrPasta, inTipoProcedimento, "
                glbSQL = glbSQL & " cdOrgao, cdVara, cdFase "
                glbSQL = glbSQL & " FROM (PessoaProcesso "
                glbSQL = glbSQL & " INNER JOIN Pessoa "
                glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa) "
                glbSQL = glbSQL & " INNER JOIN Processo "
                glbSQL = glbSQL & " ON PessoaProcesso.cdProcesso = Processo.cdProcesso"
                'Aplica filtros no select
                Call subFiltrosRelatorio
                'se for por advogado específico (seleção no filtro)
                glbSQL = glbSQL & " AND PessoaProcesso.cdpessoa = " & snpAdvogado.Fields("cdPessoa").Value

                ' Ordering by cdProcesso fixes the row order. The grouping block below prints
                ' whenever consecutive processes differ, so the same group can appear more than
                ' once for a lawyer.
                glbSQL = glbSQL & " ORDER BY Processo.cdProcesso "

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

                ' The header is printed only for lawyers with at least one process; the totals
                ' block further down is written for every lawyer.
                If Not snpProcesso.EOF Then
                    snpProcesso.MoveFirst()
                    ' snpAdvogado is still on this lawyer, so ImprimeCabecalho prints the right
                    ' name.
                    Call ImprimeCabecalho()
                    Do While Not snpProcesso.EOF

                        'imprime Area, TipoAcao e Assunto
                        If chImprimeAreaTpAcaoAssunto.Value = VBRUN.CheckBoxConstants.vbChecked Then

                            ' A grouping block is printed when any of the three codes differs from
                            ' the previous process. Example: previous 5/12/3 and current 5/12/4
                            ' differ in Assunto, so all three lines are printed again.
                            If Val(lngAreaAnterior) <> Val(snpProcesso.Fields("cdarea").Value) Or _
                               Val(lngTipoAcaoAnterior) <> Val(snpProcesso.Fields("cdtipoacao").Value) Or _
                               Val(lngAssuntoAnterior) <> Val(snpProcesso.Fields("cdassunto").Value) Then

                                ' Separates this block from the previous process rows, except for
                                ' the first block of a lawyer.
                                If Not locIdEmitirCabecalho Then
                                    Call supXLSPulaLinha(1, locLinha)
                                End If

                                Call supXLSImprimeCelula("Área.............: ", locLinha, 1, "E", 8, 0, , , , , 0)
                                ' Descriptions come from the same lookups the Leave handlers use,
                                ' keyed by Área, then by Área and Tipo de Ação, then by all three
                                ' codes.
                                Call supXLSImprimeCelula(snpProcesso.Fields("cdarea").Value & " - " & ProcuraArea(snpProcesso.Fields("cdarea").Value), locLinha, 2, "E", 8, 0, , , , , 0)
                                Call supXLSPulaLinha(1, locLinha)
                                Call supXLSImprimeCelula("Tipo de Ação: ", locLinha, 1, "E", 8, 0, , , , , 0)
                                Call supXLSImprimeCelula(snpProcesso.Fields("cdtipoacao").Value & " - " & ProcuraTipoAcao(snpProcesso.Fields("cdarea").Value, snpProcesso.Fields("cdtipoacao").Value), locLinha, 2, "E", 8, 0, , , , , 0)
                                Call supXLSPulaLinha(1, locLinha)
                                Call supXLSImprimeCelula("Assunto........: ", locLinha, 1, "E", 8, 0, , , , , 0)
                                Call supXLSImprimeCelula(snpProcesso.Fields("cdassunto").Value & " - " & ProcuraAssunto(snpProcesso.Fields("cdarea").Value, snpProcesso.Fields("cdtipoacao").Value, snpProcesso.Fields("cdassunto").Value), locLinha, 2, "E", 8, 0, , , , , 0)
                                ' Two rows are skipped before the first detail line of the group.
                                Call supXLSPulaLinha(2, locLinha)

                                locIdEmitirCabecalho = False

                            End If
                        End If

                        ' Reset for each process, so each row shows only its own Custas.
                        decVlTotalCustas = 0

                        glbSQL = "SELECT * FROM Custas "
                        ' Every Custas row of the process is read and vldasCustas summed; a
                        ' process with no rows keeps a sum of 0.
                        glbSQL = glbSQL & "WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustas) Then
                            Exit Sub
                        End If

                        'soma custas
                        If Not snpCustas.EOF Then
                            Do Until snpCustas.EOF
                                decVlTotalCustas = decVlTotalCustas + snpCustas("vldasCustas").Value
                                snpCustas.MoveNext()
                            Loop
                        End If
                        ' Closed right after summing, because a new recordset is created for each
                        ' process.
                        snpCustas.Close()
                        'fim : soma custas

                        'monta relatório
                        If optTipoRelatorio(1).Value Then
                            'monta relatório
                            Call supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 1, "D", 8, 0, , , , , 0)
                            ' Summary row: process code, distribution number, both dates in
                            ' XL_DATA2 format, the (C) marker, one principal party, the value of
                            ' the case and the summed Custas.
                            Call supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 2, "D", 8, 0, , , , , 0)
                            Call supXLSImprimeCelula(snpProcesso("dtInclusao"), locLinha, 3, "C", 8, 0, , , , , XL_FORMATO.XL_DATA2)
                            Call supXLSImprimeCelula(snpProcesso("dtDistribuicao"), locLinha, 4, "C", 8, 0, , , , , XL_FORMATO.XL_DATA2)

                            ' optListar(1) selects principal persons of type 1 or 14, otherwise of
                            ' type 2 or 15; the analytic layout splits the same pairs into two
                            ' separate lines.
                            glbSQL = "SELECT * from PessoaProcesso where cdProcesso = " & snpProcesso("cdProcesso").Value
                            If optListar(1).Value Then
                                glbSQL = glbSQL & " and (PessoaProcesso.inTipoPessoa = " & 1 & " or " & "PessoaProcesso.inTipoPessoa = " & 14 & ")"
                            Else
                                glbSQL = glbSQL & " and (PessoaProcesso.inTipoPessoa = " & 2 & " or " & "PessoaProcesso.inTipoPessoa = " & 15 & ")"
                            End If
                            glbSQL = glbSQL & " and PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then
                                Exit Sub
                            End If

                            '@periódica
                            If snpPessoaProcesso![incliente].Value = "S" Then
                                ' The (C) marker reflects the incliente value of the first
                                ' matching row.
                                Call supXLSImprimeCelula("(C)", locLinha, 5, "C", 8, 0, , , , , 0)
                            End If

                            ' When several principal persons match, only the first is printed.
                            If Not snpPessoaProcesso.EOF Then
                                Call supXLSImprimeCelula(ProcuraPessoa(snpPessoaProcesso.Fields("cdPessoa").Value), locLinha, 6, "E", 8, 0, , , , , 0)
                            End If
                            'fim alteração @periódica

                            snpPessoaProcesso.Close()
                            ' vlCausa and the summed Custas fill columns 7 and 8, under the
                            ' summary captions.
                            Call supXLSImprimeCelula(snpProcesso("vlCausa"), locLinha, 7, "E", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                            Call supXLSImprimeCelula(decVlTotalCustas, locLinha, 8, "E", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)

                            Call supXLSPulaLinha(1, locLinha)

                            ' Per-lawyer running totals; both are cleared after the totals block.
                            locCusto = locCusto + snpProcesso("vlCausa").Value '@periódica
                            lociTotalCustas = lociTotalCustas + decVlTotalCustas '@periódica

                        Else
                            ' Analytic block: four rows per process, laid out under the four
                            ' caption rows written by ImprimeCabecalho.
                            Call supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 1, "D", 8, 0, , , , , 0)
                            Call supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 2, "D", 8, 0, , , , , 0)
                            glbSQL = "SELECT * from PessoaProcesso where cdProcesso = " & snpProcesso("cdProcesso").Value
                            ' All principal persons of the process are read here, regardless of
                            ' optListar, and split by type below.
                            glbSQL = glbSQL & " and PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then
                                Exit Sub
                            End If

                            If Not snpPessoaProcesso.EOF Then
                                Do Until snpPessoaProcesso.EOF
                                    ' Types 1 and 14 fill locRu and locRua, and types 2 and 15
                                    ' fill locAutor and locAutora. When several rows share a pair,
                                    ' the last one read wins, and the marker becomes (C) when
                                    ' incliente is "S".
                                    If snpPessoaProcesso.Fields("inTipoPessoa").Value = 1 Or snpPessoaProcesso.Fields("inTipoPessoa").Value = 14 Then
                                        locRu = ProcuraPessoa(snpPessoaProcesso.Fields("cdPessoa").Value)
                                        If snpPessoaProcesso![incliente].Value = "S" Then
                                            locRua = "(C)"
                                        End If
                                    ElseIf snpPessoaProcesso.Fields("inTipoPessoa").Value = 2 Or snpPessoaProcesso.Fields("inTipoPessoa").Value = 15 Then
                                        locAutor = ProcuraPessoa(snpPessoaProcesso.Fields("cdPessoa").Value)
                                        If snpPessoaProcesso![incliente].Value = "S" Then
                                            locAutora = "(C)"
                                        End If
                                    End If
                                    snpPessoaProcesso.MoveNext()
                                Loop
                            End If
                            snpPessoaProcesso.Close()
                            ' The marker is cleared right after printing, so it does not carry
                            ' over to the next process.
                            Call supXLSImprimeCelula(locRua, locLinha, 3, "C", 8, 0, , , , , 0)
                            locRua = ""
                            Call supXLSImprimeCelula(locRu, locLinha, 4, "E", 8, 0, , , , , 0)
                            ' inNatureza "A" and "J" map to a text; any other value leaves column
                            ' 5 blank.
                            If snpProcesso.Fields("inNatureza").Value = "A" Then
                                Call supXLSImprimeCelula("Administrativo", locLinha, 5, "E", 8, 0, , , , , 0)
                            ElseIf snpProcesso.Fields("inNatureza").Value = "J" Then
                                Call supXLSImprimeCelula("Judicial", locLinha, 5, "E", 8, 0, , , , , 0)
                            End If
                            Call supXLSImprimeCelula(snpProcesso("nrPasta"), locLinha, 6, "D", 8, 0, , , , , 0)
                            Call supXLSImprimeCelula(snpProcesso("vlCausa"), locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                            Call supXLSPulaLinha(1, locLinha)
                            Call supXLSImprimeCelula(locAutora, locLinha, 3, "C", 8, 0, , , , , 0)
                            locAutora = ""
                            Call supXLSImprimeCelula(locAutor, locLinha, 4, "E", 8, 0, , , , , 0)
                            'tipo de procedimento
                            If snpProcesso("intipoprocedimento").Value = "1" Then
                                ' The codes 1 to 4 of inTipoProcedimento are compared as text; any
                                ' other value leaves the cell blank.
                                Call supXLSImprimeCelula("Cautelar", locLinha, 5, "E", 8, 0, , , , , 0)
                            ElseIf snpProcesso("intipoprocedimento").Value = "2" Then
                                Call supXLSImprimeCelula("Especial", locLinha, 5, "E", 8, 0, , , , , 0)
                            ElseIf snpProcesso("intipoprocedimento").Value = "3" Then
                                Call supXLSImprimeCelula("Ordinário", locLinha, 5, "E", 8, 0, , , , , 0)
                            ElseIf snpProcesso("intipoprocedimento").Value = "4" Then
                                Call supXLSImprimeCelula("Rito Sumário", locLinha, 5, "E", 8, 0, , , , , 0)
                            End If
                            'fim do tipo de procedimento
                            Call supXLSImprimeCelula(snpProcesso("dtInclusao"), locLinha, 6, "D", 8, 0, , , , , XL_FORMATO.XL_DATA2)
                            ' The summed Custas of this process go on the second row, under Total
                            ' das Custas.
                            Call supXLSImprimeCelula(decVlTotalCustas, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)

                            Call supXLSPulaLinha(1, locLinha)

                            'campos exclusivos para judiciais
                            If Not IsNull(snpProcesso("cdOrgao")) Then
                                ' The Órgão description is printed only when the process has an
                                ' Órgão code.
                                Call supXLSImprimeCelula(ProcuraOrgao(snpProcesso.Fields("cdOrgao").Value), locLinha, 4, "E", 8, 0, , , , , 0)
                            End If
                            ' Situação "A" prints Ativo and "B" prints Baixado; other values leave
                            ' the cell blank.
                            If snpProcesso.Fields("inSituacaoProcesso").Value = "A" Then
                                Call supXLSImprimeCelula("Ativo", locLinha, 5, "E", 8, 0, , , , , 0)
                            ElseIf snpProcesso.Fields("inSituacaoProcesso").Value = "B" Then
                                Call supXLSImprimeCelula("Baixado", locLinha, 5, "E", 8, 0, , , , , 0)
                            End If
                            Call supXLSImprimeCelula(snpProcesso("dtDistribuicao"), locLinha, 6, "D", 8, 0, , , , , XL_FORMATO.XL_DATA2)
                            Call supXLSImprimeCelula(snpProcesso("vlSucumbenciaCalculado"), locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2) '@periódica

                            Call supXLSPulaLinha(1, locLinha)

                            ' A Vara is looked up by Órgão and Vara together, so both codes must
                            ' be present.
                            If Not IsNull(snpProcesso("cdOrgao")) And Not IsNull(snpProcesso("cdVara")) Then
                                Call supXLSImprimeCelula(ProcuraVara(snpProcesso.Fields("cdOrgao").Value, snpProcesso.Fields("cdVara").Value), locLinha, 4, "E", 8, 0, , , , , 0)
                            End If
                            If Not IsNull(snpProcesso("cdfase")) Then
                                Call supXLSImprimeCelula(ProcuraFase(snpProcesso.Fields("cdfase").Value), locLinha, 5, "E", 8, 0, , , , , 0)
                                ' The same merge as on the fourth caption row, which keeps the
                                ' Fase cell aligned with its caption.
                                Call supXLSAgrupaCelulas(locLinha, 6, locLinha, 5)
                            End If
                            Call supXLSImprimeCelula(snpProcesso("vlSucumbenciaRecebido"), locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2) '@periódica

                            ' Two rows are skipped, so consecutive processes are separated by a
                            ' blank row.
                            Call supXLSPulaLinha(2, locLinha)

                            ' The analytic totals add the two sucumbência sums to the causa and
                            ' Custas sums.
                            locCusto = locCusto + snpProcesso("vlCausa").Value
                            lociTotalCustas = lociTotalCustas + decVlTotalCustas
                            locSucumbencia = locSucumbencia + snpProcesso("vlSucumbenciaCalculado").Value '@periódica
                            locSucumbenciaR = locSucumbenciaR + snpProcesso("vlSucumbenciaRecebido").Value '@periódica

                        End If

                        ' Page check after a detail block: it compares the page of the current row
                        ' with the page five rows earlier. Example with glbnrLinhasPorPagina = 60:
                        ' a block ending at row 62 gives Int(62/60) = 1 and Int(57/60) = 0, so the
                        ' header is repeated; at row 70 both give 1 and nothing happens.
                        loctotPaginasAtual = Int((locLinha / glbnrLinhasPorPagina))
                        loctotPaginasFutur = Int(((locLinha - 5) / glbnrLinhasPorPagina))
                        'Se for próxima página, monta esta no ponto de quebra e imprime cabecalho
                        If Not (loctotPaginasFutur - loctotPaginasAtual) = 0 Then
                            ' Makes ImprimeCabecalho print the title as well; its own look-ahead
                            ' check may then start another page.
                            locImprimiCabecalho = 1
                            Call ImprimeCabecalho()
                        End If
                        'titulo
                        If locImprimiCabecalho = 1 Then
                            ' ImprimeCabecalho normally sets the flag to 2 already, so this runs
                            ' only if that call left the flag at 1.
                            Call supXLSImprimeCelula("Processos por Advogado", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, , , , , 0)
                            locImprimiCabecalho = 2
                        End If

                        'guarda valores anteriores de área, tipo de ação e assunto
                        lngAreaAnterior = snpProcesso.Fields("cdarea").Value
                        ' These codes are not cleared between lawyers, so the next lawyer's first
                        ' process gets a grouping block only if its codes differ from the last
                        ' ones stored here.
                        lngTipoAcaoAnterior = snpProcesso.Fields("cdtipoacao").Value
                        lngAssuntoAnterior = snpProcesso.Fields("cdassunto").Value
                        snpProcesso.MoveNext()
                    Loop
                End If
                'próximo advogado
                snpAdvogado.MoveNext()

                ' Summary totals: causa and Custas on one row, under columns 7 and 8.
                If optTipoRelatorio(1).Value Then
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Total ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO, , , , , 0)
                    Call supXLSImprimeCelula(locCusto, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSImprimeCelula(lociTotalCustas, locLinha, 8, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSPulaLinha(2, locLinha)
                    'LOCAL
                    locCusto = 0
                    lociTotalCustas = 0
                Else
                    'LOCAL
                    Call supXLSImprimeCelula("Valor Total da Causa ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO, , , , , 0)
                    ' Analytic totals take four rows in columns 6 and 7, after which all four sums
                    ' are cleared for the next lawyer.
                    Call supXLSImprimeCelula(locCusto, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Valor Total das Custas ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO, , , , , 0)
                    Call supXLSImprimeCelula(lociTotalCustas, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Valor Total da Sucumbência Calculada ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO, , , , , 0)
                    Call supXLSImprimeCelula(locSucumbencia, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Valor Total da Sucumbência Recebida ", locLinha, 6, "D", 8, XL_ESTILO.XL_NEGRITO, , , , , 0)
                    Call supXLSImprimeCelula(locSucumbenciaR, locLinha, 7, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
                    Call supXLSPulaLinha(2, locLinha)
                    locCusto = 0
                    lociTotalCustas = 0
                    locSucumbencia = 0
                    locSucumbenciaR = 0
                End If
            Loop
            ' At least one lawyer was processed, so snpProcesso holds the last lawyer's process
            ' query when it is closed here.
            snpProcesso.Close()
            snpAdvogado.Close()

            If optTipoRelatorio(1).Value Then
                ' Widths for the eight summary columns; column 5 is narrow because it holds only
                ' the (C) marker.
                Call supXLSAjustaColuna(1, 9)
                Call supXLSAjustaColuna(2, 21)
                Call supXLSAjustaColuna(3, 10)
                Call supXLSAjustaColuna(4, 9)
                Call supXLSAjustaColuna(5, 4)
                Call supXLSAjustaColuna(6, 21)
                Call supXLSAjustaColuna(7, 15)
                Call supXLSAjustaColuna(8, 16)
            Else 'analítico
                ' Widths for the seven analytic columns: column 3 is narrow for the (C) markers,
                ' and column 4 is the widest for names, Órgão and Vara.
                Call supXLSAjustaColuna(1, 9)
                Call supXLSAjustaColuna(2, 21)
                Call supXLSAjustaColuna(3, 4)
                Call supXLSAjustaColuna(4, 28)
                Call supXLSAjustaColuna(5, 16)
                Call supXLSAjustaColuna(6, 16)
                Call supXLSAjustaColuna(7, 16)
            End If

            ' Margins, header margins and orientation come from global settings.
            Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, _
                                    glbnrMargemSuperior, glbnrMargemInferior, _
                                    glbnrMargemCabecSuperior, glbnrMargemCabecInferior, _
                                    glbnrOrientacao, 85)

            'chama método de finalização do relatório
            Call supXLSFinalizaRelatorio(glbQuebraPagina, "Processos por Advogado", glbNmPrefeitura.Value, False, True)
        End If

        ' Reached after a finished report and also when initialization failed; in both cases the
        ' cursor is restored and the filters are cleared.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Call supLimpaForm(Me)

        Exit Sub

sbbButtonBar_Imprime_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' The same recovery as in the other handlers: 1 retries the failing statement (which can
        ' re-run a query), 2 clears the form, and any other value only leaves the cursor reset.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears the filters back to their defaults and returns focus to the lawyer field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo sbbButtonBar_Limpa_Erro

        Call Limpa_Form()
        Call supVoltaCampo(mskcdAdvogado)

        Exit Sub

sbbButtonBar_Limpa_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Prepares the form. Help ids, transparent labels and button permissions are applied, the form
    ''' is centered inside mdiPrincipal, the Situação combo is filled, and the defaults are set by
    ''' Limpa_Form, which needs the combo entries to exist.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo Form_Load_Erro

        Call subPoeHelpContexIdObjetos(Me)
        Call supTornaLabelTransparente(Me)
        Call supAtribuiPermissaoBotoes(Me)

        ' Centering uses half the parent's client height minus half the form's height; for
        ' example, 6000 and 3000 give a Top of 1500.
        Me.Top = (My.Forms.mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (My.Forms.mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        'carrega combos
        cmbSituacaoProcesso.AddItem("")
        ' Entries are added in the order blank, Ativo, Baixado, which subFiltrosRelatorio relies
        ' on through ListIndex 0, 1 and 2.
        cmbSituacaoProcesso.AddItem("Ativo")
        cmbSituacaoProcesso.AddItem("Baixado")

        Call Limpa_Form()

        Exit Sub

Form_Load_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Opens the generic Advogado search. When the code returned in glbItemSelect is not empty, it
    ''' is placed in the field and Tab moves focus on, so mskcdAdvogado_Leave validates it and fills
    ''' the name.
    ''' </summary>
    Private Sub mskcdAdvogado_ClickButton() Handles mskcdAdvogado.ButtonClick

        On Error GoTo mskcdAdvogado_ClickButton_Erro

        ' Lets pending UI messages run before the search opens.
        Call DoEvents6()

        'rotina criada para chamar o programa de pesquisa genérica
        mskcdAdvogado.Text = ""
        Call funConsultaTabela("Advogado")
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdAdvogado.Text = glbItemSelect
            Call SendKeys("{Tab}")
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskcdAdvogado_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub mskcdAdvogado_Leave()

        Dim snpNmAdvogado As DAORecordset

        On Error GoTo mskcdAdvogado_Leave_Erro

        ' When supValidaCampo returns False, no lookup is done.
        If Not supValidaCampo(mskcdAdvogado) Then
            Exit Sub
        End If

        If mskcdAdvogado.Text <> "" Then
            ' Only a person registered as a lawyer is accepted.
            glbSQL = "SELECT Pessoa.nmPessoa FROM Pessoa INNER JOIN Advogado ON Pessoa.cdPessoa = Advogado.cdPessoa"
            ' CInt(Val(...)) turns the typed text into a number before it goes into the SQL; for
            ' example, "42" becomes 42.
            glbSQL = glbSQL & " WHERE Advogado.cdPessoa = " & CInt(Val(mskcdAdvogado.Text))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpNmAdvogado) Then Exit Sub

            ' For an unknown code, the recordset is closed, the name cleared and focus returned to
            ' the field.
            If snpNmAdvogado.EOF Then
                snpNmAdvogado.Close()
                lblnmAdvogado.Caption = ""
                supSMsgBox("Advogado não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdAdvogado)
                Exit Sub
            End If

            lblnmAdvogado.Caption = snpNmAdvogado("nmPessoa").Value
            snpNmAdvogado.Close()
        Else
            lblnmAdvogado.Caption = "Todos"
        End If

        Exit Sub

mskcdAdvogado_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the Área search. When a code is chosen, it is put in the field and Tab moves focus on
    ''' so mskCdArea_Leave validates it; an empty choice only refocuses the field.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick

        On Error GoTo mskCdArea_ClickButton_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("Area")

        'Se preenchido o código da área, atribui no campo
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdArea.Text = glbItemSelect
        Else
            'Retorna foco ao campo
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        If mskCdArea.Text <> "" Then
            'Retorna foco no campo e executa o validate
            Call supVoltaCampo(mskCdArea)
            Call SendKeys("{TAB}")
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskCdArea_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' A filled code for which ProcuraArea gives an empty description is treated as not registered,
    ''' and an empty field means all areas. Printing is enabled after any successful pass, including
    ''' the empty case.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave

        On Error GoTo mskCdArea_Leave_Erro

        If Not supValidaCampo(mskCdArea) Then
            Exit Sub
        End If

        'Valida a Area a partir do CodArea
        lblArea.Caption = ProcuraArea(mskCdArea.Text)
        If mskCdArea.Text = "" Then
            lblArea.Caption = "Todos"
        ElseIf lblArea.Caption = "" Then
            Call supSMsgBox("Área não cadastrada!", vbExclamation)
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        ' This is the step that makes the Imprime button usable after Limpa_Form disabled it.
        sbbButtonBar.ButtonEnabled("Imprime") = True

        Exit Sub

mskCdArea_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The Assunto search needs both Área and Tipo de Ação, checked through supCampoPreenchido; an
    ''' empty Área also blanks both captions.
    ''' </summary>
    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick

        On Error GoTo mskcdAssunto_ClickButton_Erro

        If Not supCampoPreenchido(mskCdArea) Then
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Exit Sub
        ElseIf Not supCampoPreenchido(mskCdTipoAcao) Then
            Exit Sub
        End If

        Call DoEvents6()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass


        'rotina criada para chamar o programa de pesquisa genérica
        glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text

        ' The search receives Área and Tipo de Ação joined by @ through glbItemSelect; for
        ' example, Área 3 and Tipo 12 give "3@12". On return, the same global holds the chosen
        ' Assunto.
        Call funConsultaTabela("Assunto")

        If glbItemSelect <> Null6 Or glbItemSelect <> "" Then
            mskcdAssunto.Text = glbItemSelect
        Else
            'Retorna foco ao campo
            Call supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If

        'Retorna foco no campo e executa o validate
        Call supVoltaCampo(mskcdAssunto)
        ' Tab is sent only when a code was chosen, so that Leave validates it.
        If mskcdAssunto.Text <> "" Then
            Call SendKeys("{TAB}")
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskcdAssunto_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub


    End Sub

    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo mskcdAssunto_Leave_Erro

        If Not supValidaCampo(mskcdAssunto) Then
            Exit Sub
        End If

        lblAssunto.Caption = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

        ' The same rule as in funVerificaPreenchimentoCampos, applied as soon as the field is
        ' left.
        If mskCdArea.Text = "" Or mskCdTipoAcao.Text = "" Then
            If mskcdAssunto.Text <> "" Then
                supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", vbExclamation)
                lblAssunto.Caption = ""
                supVoltaCampo(mskcdAssunto)
                Exit Sub
            End If
        End If

        If mskcdAssunto.Text <> "" And lblAssunto.Caption = "" Then
            supSMsgBox("Assunto não cadastrado!", vbExclamation)
            lblAssunto.Caption = ""
            supVoltaCampo(mskcdAssunto)
            Exit Sub
        ElseIf mskcdAssunto.Text = "" Then
            lblAssunto.Caption = "Todos"
        End If


        Exit Sub

mskcdAssunto_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the Órgão search; when a code is chosen, Tab moves focus on so mskcdOrgao_Leave looks
    ''' it up.
    ''' </summary>
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

        On Error GoTo mskcdOrgao_ClickButton_Erro

        Call funConsultaTabela("Orgao")
        Call supVoltaCampo(mskcdOrgao)

        'If preenchido o codigo do orgao, atribui no campo
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdOrgao.Text = glbItemSelect
            Call SendKeys("{Tab}")
        End If

        Exit Sub

mskcdOrgao_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave

        On Error GoTo mskcdOrgao_Leave_Erro

        If Not supValidaCampo(mskcdOrgao) Then
            Exit Sub
        End If

        If mskcdOrgao.Text <> "" Then
            lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)
            If lblOrgao.Caption = "" Then
                supSMsgBox("Órgão não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdOrgao)
            End If
        Else
            lblOrgao.Caption = "Todos"
        End If

        Exit Sub

mskcdOrgao_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub mskCdProcInicial_Change()

    End Sub

    ''' <summary>
    ''' Search for the final process. The initial process must be filled first, then a person is
    ''' chosen and that person's processes are read into snpProcesso. A single process is used
    ''' directly, while several open the Processo search. Errors go to the label named after the
    ''' initial-process handler.
    ''' </summary>
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick

        On Error GoTo mskcdProcessoInicial_ClickButton_Erro

        If Not supCampoPreenchido(mskcdProcessoInicial) Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        mskcdProcessoFinal.Text = ""

        ' The person search returns a person code in glbItemSelect, which is placed directly in
        ' the process query.
        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            glbSQL = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & glbItemSelect
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
            If snpProcesso.EOF Then
                Call supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", vbExclamation)
                Call supVoltaCampo(mskcdProcessoFinal)
                Exit Sub
            Else
                ' Moving to the last row first makes RecordCount count every row, since a DAO
                ' snapshot counts only the rows it has visited; MoveFirst then returns to the
                ' start.
                snpProcesso.MoveLast()
                snpProcesso.MoveFirst()
                ' Exactly one process fills the field and tabs out; more than one jumps to the
                ' Processo search below.
                If snpProcesso.RecordCount = 1 Then
                    mskcdProcessoFinal.Text = snpProcesso("cdprocesso").Value
                    snpProcesso.Close()
                    Call SendKeys("{TAB}")
                    Exit Sub
                Else
                    GoTo retornoProcessoInicial
                End If
            End If
        Else
            Call supVoltaCampo(mskcdProcessoFinal)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
retornoProcessoInicial:

        ' Reached only with several processes; snpProcesso is still open from the query above and
        ' is closed once a process is chosen.
        Call funConsultaTabela("Processo")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            ' The field takes its value from supRetiraRetorno rather than directly from
            ' glbItemSelect.
            mskcdProcessoFinal.Text = supRetiraRetorno()
            snpProcesso.Close()
            Call SendKeys("{TAB}")
        Else
            Call supVoltaCampo(mskcdProcessoFinal)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub


mskcdProcessoInicial_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Keeps the range ordered when the final field is left, rejecting a final code below the
    ''' initial one. Example: initial 120 and final 95 are compared as numbers through Val; 95 &lt;
    ''' 120, so focus returns to the final field.
    ''' </summary>
    Private Sub mskcdProcessoFinal_Leave() Handles mskcdProcessoFinal.Leave

        If supValidaCampo(mskcdProcessoFinal) Then
            If mskcdProcessoFinal.Text <> "" Then
                If mskcdProcessoInicial.Text <> "" Then
                    If Val(mskcdProcessoFinal.Text) < Val(mskcdProcessoInicial.Text) Then
                        supSMsgBox("Processo final menor que processo inicial!", vbExclamation)
                        supVoltaCampo(mskcdProcessoFinal)
                        Exit Sub
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The same flow as the final-process search, without a prerequisite and writing to the initial
    ''' field.
    ''' </summary>
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick

        On Error GoTo mskcdProcessoInicial_ClickButton_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        mskcdProcessoInicial.Text = ""

        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            glbSQL = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & glbItemSelect
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
            If snpProcesso.EOF Then
                Call supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", vbExclamation)
                Call supVoltaCampo(mskcdProcessoInicial)
                Exit Sub
            Else
                snpProcesso.MoveLast()
                snpProcesso.MoveFirst()
                If snpProcesso.RecordCount = 1 Then
                    mskcdProcessoInicial.Text = snpProcesso("cdprocesso").Value
                    Call supVoltaCampo(mskcdProcessoInicial)
                    snpProcesso.Close()
                    Call SendKeys("{TAB}")
                    Exit Sub
                Else
                    GoTo retornoProcesso
                End If
            End If
        Else
            Call supVoltaCampo(mskcdProcessoInicial)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

retornoProcesso:

        Call funConsultaTabela("Processo")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdProcessoInicial.Text = supRetiraRetorno()
            Call supVoltaCampo(mskcdProcessoInicial)
            snpProcesso.Close()
            Call SendKeys("{TAB}")
        Else
            Call supVoltaCampo(mskcdProcessoInicial)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub


mskcdProcessoInicial_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Mirror of the final-field check: an initial code greater than the final one is rejected, and
    ''' empty fields are not compared.
    ''' </summary>
    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave

        If supValidaCampo(mskcdProcessoInicial) Then
            If mskcdProcessoInicial.Text <> "" Then
                If mskcdProcessoFinal.Text <> "" Then
                    If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                        supSMsgBox("Processo inicial maior que processo final!", vbExclamation)
                        supVoltaCampo(mskcdProcessoInicial)
                        Exit Sub
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The Tipo de Ação search needs an Área. The Área code is handed to the search in
    ''' glbItemSelect, which then holds the chosen code on return.
    ''' </summary>
    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo mskCdTipoAcao_ClickButton_Erro

        If Not supCampoPreenchido(mskCdArea) Then
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Exit Sub
        End If

        'rotina criada para chamar o programa de pesquisa genérica
        glbItemSelect = mskCdArea.Text

        Call funConsultaTabela("TipoAcao")

        'if preenchido o codigo do tipo de ação, atribui no campo
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdTipoAcao.Text = glbItemSelect
            Call SendKeys("{TAB}")
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskCdTipoAcao_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo mskCdTipoAcao_Leave_Erro

        If Not supValidaCampo(mskCdTipoAcao) Then
            Exit Sub
        End If

        lblTipoAcao.Caption = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)

        If mskCdArea.Text = "" And mskCdTipoAcao.Text <> "" Then
            supSMsgBox("É necessário informar a Área antes de informar o Tipo de Ação!", vbExclamation)
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            supVoltaCampo(mskCdArea)
            Exit Sub
        ElseIf mskCdTipoAcao.Text <> "" And lblTipoAcao.Caption = "" Then
            supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
            lblTipoAcao.Caption = ""
            supVoltaCampo(mskCdTipoAcao)
            Exit Sub
        ElseIf lblTipoAcao.Caption = "" Then
            lblTipoAcao.Caption = "Todos"
        End If


        Exit Sub

mskCdTipoAcao_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The Vara search needs an Órgão, which is passed to the search through glbItemSelect.
    ''' </summary>
    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick

        On Error GoTo mskcdVara_ClickButton_Erro

        If Not supCampoPreenchido(mskcdOrgao) Then  '@2010.2
            lblOrgao.Caption = ""       '@2010.2
            Exit Sub                    '@2010.2
        End If                          '@2010.2


        'rotina criada para chamar o programa de pesquisa generecia
        glbItemSelect = mskcdOrgao.Text

        Call funConsultaTabela("Vara")

        'if preenchido o codigo da vara do orgao, atribui no campo
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdVara.Text = glbItemSelect
            Call SendKeys("{TAB}")
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskcdVara_ClickButton_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)

        End Select
        Exit Sub

    End Sub

    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave

        On Error GoTo mskcdVara_Leave_Erro

        If Not supValidaCampo(mskcdVara) Then
            Exit Sub
        End If

        If mskcdVara.Text <> "" Then
            If mskcdOrgao.Text = "" Then
                supSMsgBox("Órgão não informado!", vbExclamation)
                mskcdVara.Text = ""
                lblVara.Caption = ""
                supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If

            lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)
            If lblVara.Caption = "" Then
                supSMsgBox("Vara não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdVara)
            End If

        Else
            lblVara.Caption = "Todos"
        End If

        Exit Sub

mskcdVara_Leave_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The final date is checked for format with supValidaData, must not be after today, and must
    ''' not precede the initial date.
    ''' </summary>
    Private Sub mskdtInclusaoFinal_Leave() Handles mskDtInclusaoFinal.Leave

        If supValidaCampo((mskDtInclusaoFinal)) Then
            If mskDtInclusaoFinal.Text <> "" Then
                If supValidaData(mskDtInclusaoFinal, mskDtInclusaoFinal) Then
                    ' DateDiff6 with "d" counts days from the typed date to now, so a negative
                    ' count means the date lies in the future.
                    If DateDiff6("d", mskDtInclusaoFinal.FormattedText, Now) < 0 Then
                        supSMsgBox("Data maior que data corrente!", vbExclamation)
                        supVoltaCampo(mskDtInclusaoFinal)
                        Exit Sub
                    ElseIf mskDtInclusaoInicial.Text <> "" Then
                        ' Year-first, zero-padded text sorts in the same order as the dates, so a
                        ' plain string comparison orders them.
                        If Format6(mskDtInclusaoFinal.Text, "yyyy/mm/dd") < Format6(mskDtInclusaoInicial.Text, "yyyy/mm/dd") Then
                            supSMsgBox("Data final menor que a data inicial!", vbExclamation)
                            supVoltaCampo(mskDtInclusaoFinal)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The same checks as for the final date, mirrored: the initial date may be neither in the
    ''' future nor after the final date.
    ''' </summary>
    Private Sub mskdtInclusaoInicial_Leave() Handles mskDtInclusaoInicial.Leave

        If supValidaCampo((mskDtInclusaoInicial)) Then
            If mskDtInclusaoInicial.Text <> "" Then
                If supValidaData(mskDtInclusaoInicial, mskDtInclusaoInicial) Then
                    If DateDiff6("d", mskDtInclusaoInicial.FormattedText, Now) < 0 Then
                        supSMsgBox("Data maior que data corrente!", vbExclamation)
                        supVoltaCampo(mskDtInclusaoInicial)
                        Exit Sub
                    ElseIf mskDtInclusaoFinal.Text <> "" Then
                        If Format6(mskDtInclusaoInicial.Text, "yyyy/mm/dd") > Format6(mskDtInclusaoFinal.Text, "yyyy/mm/dd") Then
                            supSMsgBox("Data inicial maior que data final!", vbExclamation)
                            supVoltaCampo(mskDtInclusaoInicial)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows one range frame, hides and disables the other, and focuses the first field of the
    ''' shown frame. subFiltrosRelatorio and funVerificaPreenchimentoCampos read the same option to
    ''' decide which range applies.
    ''' </summary>
    Private Sub optIntervaloDtProc_Click(ByRef Index As Short)

        If optIntervaloDtProc(0).Value Then
            fraData.Enabled = True
            fraData.Visible = True
            fraProcesso.Enabled = False
            fraProcesso.Visible = False
            supVoltaCampo(mskDtInclusaoInicial)
        ElseIf optIntervaloDtProc(1).Value Then
            fraProcesso.Enabled = True
            fraProcesso.Visible = True
            fraData.Enabled = False
            fraData.Visible = False
            supVoltaCampo(mskcdProcessoInicial)
        End If

    End Sub

    ''' <summary>
    ''' The analytic layout (option 0) lists both parties of each process, so the optListar choice
    ''' between them is disabled; choosing the summary layout enables it again.
    ''' </summary>
    Private Sub optTipoRelatorio_Click(ByRef Index As Short)

        If optTipoRelatorio(0).Value Then
            optListar(0).Enabled = False
            optListar(1).Enabled = False
        Else
            optListar(0).Enabled = True
            optListar(1).Enabled = True
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optAdvogado = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optAdvogado_000, optAdvogado_001, optAdvogado_002})
        optTipoRelatorio = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoRelatorio_000, optTipoRelatorio_001})
        optIntervalo = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervalo_000, optIntervalo_001, optIntervalo_002})
        optIntervaloDtProc = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloDtProc_000, optIntervaloDtProc_001})
        optListar = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optListar_000, optListar_001})
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
