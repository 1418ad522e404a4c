' Builds the process dossier report (Prontuário do Processo) into a worksheet through the supXLS
' helpers. Filter fields take either a range of process codes or a distribution number, plus area,
' action type and subject. Field handlers keep the filters consistent: a distribution number and a
' code range exclude each other, and blanking a parent code clears the codes that depend on it.
' The Imprime handler validates the range and runs the query held in glbSQL, then calls
' funInicializaImpressao once. It then prints each process with its optional sections before
' sizing columns, setting up the page and finalizing. State shared across handlers lives in form
' fields such as locLinha, locPrimeiraPagina, locCdProcesso, locSGUFMunicipio and the snpProcesso
' recordset.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VB6
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modSUEXCEL
Imports TORRAVO.Utils
Imports LannoLia
Partial Friend Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Returns the highest nrSequencia recorded in Andamento for the given process, reading the
    ''' result from glbSnapShot; for sequences 3 and 7 it returns 7, and with no rows MAX is null so
    ''' the default of 1 stays.
    ''' </summary>
    Private Function MaiorSequencia(ByVal parcdProcesso As Integer) As Double
        On Error GoTo Trata_Erro

        Dim locAux As String

        locAux = "Select Max(nrSequencia) as MaxnrSequencia from Andamento where cdprocesso = " & parcdProcesso
        MaiorSequencia = 1
        ' A positive return from supCreateRecordset is treated as failure and raised as error
        ' 32000 so it reaches Trata_Erro.
        If supCreateRecordset(locAux, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("MaxnrSequencia")) Then
            MaiorSequencia = glbSnapShot("MaxnrSequencia").Value
        End If

        glbSnapShot.Close()

        Exit Function
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' supVerificaErro decides recovery: 1 re-runs the failing statement through Resume, 2
        ' clears the form, and other values just leave the function.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Opens the report and prints its header, returning True only when supXLSInicializaRelatorio
    ''' succeeded. It must run once before any process is printed, since it sets the start row, the
    ''' header bounds and locPrimeiraPagina that the print loop relies on.
    ''' </summary>
    Public Function funInicializaImpressao() As Boolean
        funInicializaImpressao = False

        ' On success the hourglass stays on; the Finaliza block of the print handler restores it.
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        ' Printing starts on worksheet row 2; locLinha is the running row shared with the section
        ' printers.
        locLinha = 2
        ' Header tokens in <@...@> form: the version shaped by @@@.@@.@@, the municipality name in
        ' upper case, the user code padded to three digits plus .XLS (user 7 gives 007.XLS), and
        ' the current time as hh:mm, followed by fixed layout tags passed unchanged.
        locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@>" _
         & "<@" & UCase(glbNmPrefeitura.Value) & "@>" _
         & "<@" & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@>" _
         & "<@" & VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@>" _
         & "<ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1><REPETE:03>"
        If glbIdImprimeLogoRelatorios Then
            locParametro = locParametro & "<LOGO>"
        End If
        ' Bitwise Not makes this test true only when the call yields True (-1), so this branch is
        ' the success path.
        If (Not supXLSInicializaRelatorio(10, locParametro, False)) = 0 Then
            ' Header bounds are zeroed before ImprimeCabecalho runs; the ending row is zeroed only
            ' after it.
            glbCabecLinIni = 0
            glbCabecColIni = 0
            glbCabecColFim = 0
            ImprimeCabecalho()
            glbCabecLinFim = 0
            ' Lets the print loop skip the page break before the first process.
            locPrimeiraPagina = True
            funInicializaImpressao = True
        Else
            ' On failure the cursor is restored and the form reset, and the function returns
            ' False.
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supLimpaForm(Me)
        End If
    End Function
    ''' <summary>
    ''' Leave handlers of this kind only hand the control to supValidaCampo and ignore its result.
    ''' </summary>
    Private Sub chImprimeCertidoes_Leave() Handles chImprimeCertidoes.Leave
        Call supValidaCampo(chImprimeCertidoes)
    End Sub

    Private Sub chImprimeCustas_Leave() Handles chImprimeCustas.Leave
        Call supValidaCampo(chImprimeCustas)
    End Sub

    Private Sub chImprimeObservacao_Leave() Handles chImprimeObservacao.Leave
        Call supValidaCampo(chImprimeObservacao)
    End Sub
    ''' <summary>
    ''' Enables or disables the people options according to the box, then applies the resets after
    ''' the If.
    ''' </summary>
    Private Sub chImprimepessoas_Click() Handles chImprimepessoas.Click
        If chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked Then
            optAutorReu.Enabled = True
            optPessoasSelecionadas.Enabled = True
            chTodos.Enabled = True
            lstTipoPessoa.Enabled = True
            lstTipoPessoa.Clear()
            Call MontaListBoxTipoPessoa()
        Else
            optAutorReu.Enabled = False
            optPessoasSelecionadas.Enabled = False
            chTodos.Value = System.Windows.Forms.CheckState.Unchecked
            chTodos.Enabled = False
            lstTipoPessoa.Clear()
            lstTipoPessoa.Enabled = False
        End If
        ' Runs in both branches, so the box always ends with the autor/réu option selected and
        ' chTodos and the type list disabled, the list cleared.
        optAutorReu.Value = True
        optPessoasSelecionadas.Value = False
        chTodos.Enabled = False
        lstTipoPessoa.Clear()
        lstTipoPessoa.Enabled = False
    End Sub
    Private Sub chImprimepessoas_Leave() Handles chImprimepessoas.Leave
        Call supValidaCampo(chImprimepessoas)
    End Sub
    Private Sub chkImprimeJuntada_Leave() Handles chkImprimeJuntada.Leave
        Call supValidaCampo(chkImprimeJuntada)
    End Sub
    ''' <summary>
    ''' Selects or deselects every list entry to match chTodos, then moves the list cursor to the
    ''' first entry.
    ''' </summary>
    Private Sub chTodos_Click() Handles chTodos.Click
        For locContador = 0 To lstTipoPessoa.ListCount - 1
            If chTodos.Value = System.Windows.Forms.CheckState.Checked Then
                lstTipoPessoa.Selected(locContador) = True
            Else
                lstTipoPessoa.Selected(locContador) = False
            End If
        Next locContador
        lstTipoPessoa.ListIndex = 0
    End Sub
    Private Sub chTodos_Leave() Handles chTodos.Leave
        Call supValidaCampo(chTodos)
    End Sub
    ''' <summary>
    ''' On the first paint after Form_Load sets glfprimeiraVez, clears the form once through
    ''' supLimpaForm; later paints do nothing.
    ''' </summary>
    Private Sub Form_Paint()
        If glfprimeiraVez Then
            glfprimeiraVez = False
            supLimpaForm(Me)
        End If
    End Sub

    Private Sub lstTipoPessoa_Leave() Handles lstTipoPessoa.Leave
        Call supValidaCampo(lstTipoPessoa)
    End Sub

    ''' <summary>
    ''' Val returns 0 for empty or non-numeric text, so blanking the area clears the action type and
    ''' subject that depend on it.
    ''' </summary>
    Private Sub mskCdArea_Change() Handles mskCdArea.Change
        If Val(mskCdArea.Text) = 0 Then
            mskCdTipoAcao.Clear()
            mskcdAssunto.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A zero or empty final code re-enables the distribution number. A non-zero one is kept only
    ''' when the initial code is filled, the process exists and the final code is not below the
    ''' initial one; the distribution number is then cleared and locked.
    ''' </summary>
    Private Sub mskcdProcessoFinal_Leave() Handles mskcdProcessoFinal.Leave
        If supValidaCampo(mskcdProcessoFinal) Then
            If Val(mskcdProcessoFinal.Text) = 0 Then
                mskNrDistribuicao.Clear()
                mskNrDistribuicao.Enabled = True
            Else
                If supCampoPreenchido(mskcdProcessoInicial) Then

                    glbSQL = "SELECT CdProcesso FROM Processo"
                    glbSQL = glbSQL & " WHERE cdProcesso = " & Val(mskcdProcessoFinal.Text)
                    ' Success path: bitwise Not makes this test true only when the call yields
                    ' True.
                    If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)) = 0 Then
                        If snpProcesso.EOF Then
                            snpProcesso.Close()
                            supSMsgBox("Processo não cadastrado!", vbExclamation)
                            supVoltaCampo(mskcdProcessoFinal)
                            Exit Sub
                        End If
                        snpProcesso.Close()
                        ' Example: initial 50 with final 40 fails here and sends focus back to the
                        ' final field.
                        If Val(mskcdProcessoInicial.Text) > 0 And Val(mskcdProcessoFinal.Text) > 0 Then
                            If Val(mskcdProcessoFinal.Text) < Val(mskcdProcessoInicial.Text) Then
                                supSMsgBox("O processo final não pode ser menor que o processo inicial.", vbExclamation)
                                supVoltaCampo(mskcdProcessoFinal)
                                Exit Sub
                            End If
                        End If
                        mskNrDistribuicao.Clear()
                        mskNrDistribuicao.Enabled = False
                    Else
                        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
                    End If
                Else
                    ' Without an initial code the final code is discarded.
                    mskcdProcessoFinal.Clear()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanking the action type clears the subject, which belongs to it.
    ''' </summary>
    Private Sub mskCdTipoAcao_Change() Handles mskCdTipoAcao.Change
        If Val(mskCdTipoAcao.Text) = 0 Then
            mskcdAssunto.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A filled distribution number clears and locks both range fields; an empty one reopens them
    ''' and stops, since there is nothing to look up.
    ''' </summary>
    Private Sub mskNrDistribuicao_Leave() Handles mskNrDistribuicao.Leave
        If supValidaCampo(mskNrDistribuicao) Then
            If Trim(mskNrDistribuicao.Text) <> "" Then
                mskcdProcessoInicial.Clear()
                mskcdProcessoInicial.Enabled = False
                mskcdProcessoFinal.Clear()
                mskcdProcessoFinal.Enabled = False
            Else
                mskcdProcessoInicial.Clear()
                mskcdProcessoInicial.Enabled = True
                mskcdProcessoFinal.Clear()
                mskcdProcessoFinal.Enabled = True
                Exit Sub
            End If
            ' Double quotes inside the typed number are doubled so the text stays one quoted SQL
            ' literal; A"B becomes "A""B".
            glbSQL = "Select * from Processo where nrDistribuicao = " & Chr(34) & Replace(mskNrDistribuicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)) = 0 Then
                If snpProcesso.EOF Then
                    snpProcesso.Close()
                    supSMsgBox("Número da Distribuição inexistente.", vbExclamation)
                    supVoltaCampo(mskNrDistribuicao)
                    Exit Sub
                Else
                    ' For SP, when more than one process shares the number, the
                    ' Distribuicao_Processo lookup opens seeded with that number and the chosen
                    ' code appears in mskCdProcessoSelecionado. Outside SP that field is cleared
                    ' and hidden. locSGUFMunicipio is loaded in the Limpa handler.
                    If locSGUFMunicipio = "SP" Then
                        If snpProcesso.RecordCount > 1 Then
                            glbItemSelect = mskNrDistribuicao.Text
                            funConsultaTabela("Distribuicao_Processo")
                            If Not String.IsNullOrEmpty(glbItemSelect) Then
                                mskCdProcessoSelecionado.Visible = True
                                mskCdProcessoSelecionado.Text = glbItemSelect
                            End If
                        End If
                    Else
                        mskCdProcessoSelecionado.Clear()
                        mskCdProcessoSelecionado.Visible = False
                    End If
                    snpProcesso.Close()
                End If
            Else
                Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            End If
        End If
    End Sub
    Private Sub mskUltimosAndamentos_Leave() Handles mskUltimosAndamentos.Leave
        Call supValidaCampo(mskUltimosAndamentos)
    End Sub
    Private Sub optAutorReu_Leave() Handles optAutorReu.Leave
        Call supValidaCampo(optAutorReu)
    End Sub
    Private Sub optPessoasSelecionadas_Leave() Handles optPessoasSelecionadas.Leave
        Call supValidaCampo(optPessoasSelecionadas)
    End Sub

    ''' <summary>
    ''' With people printing on, walks the distinct processes that have linked people; for each one
    ''' it opens a one-process snpProcesso and jumps into the shared ImprimeProcessos loop, and
    ''' ProximaPessoa brings control back to advance the outer recordset. Otherwise a single
    ''' Processo query feeds the same loop directly.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Dim snpPessoaProcesso As DAORecordset

        Try
            ' Both range ends must be given together and in order; Val reads an empty field as 0,
            ' so a fully empty range passes.
            If Val(mskcdProcessoInicial.Text) = 0 And Val(mskcdProcessoFinal.Text) > 0 Then
                supSMsgBox("Informe o código do processo inicial!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                Exit Sub
            ElseIf Val(mskcdProcessoFinal.Text) = 0 And Val(mskcdProcessoInicial.Text) > 0 Then
                supSMsgBox("Informe o código do processo final!", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
                Exit Sub
            ElseIf Val(mskcdProcessoInicial.Text) > 0 And Val(mskcdProcessoFinal.Text) > 0 Then
                If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                    supSMsgBox("O processo inicial não pode ser maior que o processo final.", vbExclamation)
                    supVoltaCampo(mskcdProcessoInicial)
                    Exit Sub
                ElseIf Val(mskcdProcessoFinal.Text) < Val(mskcdProcessoInicial.Text) Then
                    supSMsgBox("O processo final não pode ser menor que o processo inicial.", vbExclamation)
                    supVoltaCampo(mskcdProcessoFinal)
                    Exit Sub
                End If
            End If

            If chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked Then

                glbSQL = "SELECT DISTINCT PessoaProcesso.cdProcesso "
                glbSQL = glbSQL & " FROM PessoaProcesso "
                glbSQL = glbSQL & " INNER JOIN Processo "
                glbSQL = glbSQL & " ON PessoaProcesso.cdProcesso = Processo.cdProcesso "
                ' glbSQL goes through funFiltrosProcesso before execution; a False result stops
                ' printing with no message here.
                If Not funFiltrosProcesso() Then
                    Exit Sub
                End If
                If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso)) <> 0 Then
                    Exit Sub
                End If
                ' No rows: warn, reset the form and cursor, and stop before the report is opened.
                If snpPessoaProcesso.EOF Then
                    Call supSMsgBox("Não há informações com os filtros selecionados!", vbExclamation)
                    supLimpaForm(Me)
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    snpPessoaProcesso.Close()
                    Exit Sub
                ElseIf Not funInicializaImpressao() Then
                    Exit Sub
                End If
                ' Each iteration replaces snpProcesso with the single process row for the current
                ' code and leaves the loop through GoTo; the inner loop comes back through
                ' ProximaPessoa.
                Do While Not snpPessoaProcesso.EOF
                    glbSQL = "SELECT * FROM Processo "
                    glbSQL = glbSQL & " WHERE cdprocesso = " & snpPessoaProcesso("cdProcesso").Value
                    If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)) <> 0 Then
                        Exit Sub
                    End If
                    GoTo ImprimeProcessos
ProximaPessoa:
                    snpPessoaProcesso.MoveNext()
                Loop
            Else
                glbSQL = "SELECT * FROM Processo "
                If Not funFiltrosProcesso() Then
                    Exit Sub
                End If
                If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)) <> 0 Then
                    Exit Sub
                End If
                If snpProcesso.EOF Then
                    Call supSMsgBox("Não há informações com os filtros selecionados!", vbExclamation)
                    supLimpaForm(Me)
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    snpProcesso.Close()
                    Exit Sub
                ElseIf Not funInicializaImpressao() Then
                    Exit Sub
                End If
            End If

ImprimeProcessos:
            ' Rows whose cdProcesso equals locCdProcesso are skipped; that field is maintained
            ' outside this method.
            Do While Not snpProcesso.EOF
                If locCdProcesso <> snpProcesso("cdProcesso").Value Then
                    ' Every process after the first starts a new page at the current row.
                    If Not locPrimeiraPagina Then supXLSNovaPagina(locLinha)

                    ' Sections print in a fixed order: process data, people, juntada,
                    ' correspondence addresses, certificates with property addresses, costs, then
                    ' latest movements. A False from funImprimeProcesso or funImprimePessoa jumps
                    ' to Finaliza, so column sizing and finalizing are skipped.
                    If funImprimeProcesso() Then
                        If chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked Then
                            If Not funImprimePessoa() Then
                                GoTo Finaliza
                            End If
                        End If
                        If chkImprimeJuntada.Value = System.Windows.Forms.CheckState.Checked Then
                            Call subImprimeJuntada(snpProcesso("cdProcesso").Value, locLinha)
                        End If
                        If chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked Then
                            Call subImprimeEnderCorrespondencia()
                        End If
                        If chImprimeCertidoes.Value = System.Windows.Forms.CheckState.Checked Then
                            Call subImprimeCertidao()
                            Call subImprimeEnderImovelCadastro()
                        End If
                        If chImprimeCustas.Value = System.Windows.Forms.CheckState.Checked Then
                            Call subImprimeCustas()
                        End If
                        ' The movement count defaults to 999 in Limpa; 0 or empty skips the
                        ' section.
                        If Val(mskUltimosAndamentos.Text) > 0 Then
                            Call subImprimeAndamento()
                        End If
                    Else
                        GoTo Finaliza
                    End If
                End If
                snpProcesso.MoveNext()
                ' Cleared after the first row so the page break above applies from the second
                ' process on.
                locPrimeiraPagina = False
            Loop
            ' In people mode, control returns to ProximaPessoa while the outer recordset has rows.
            ' Once it reaches EOF, the outer loop ends and falls through to ImprimeProcessos with
            ' snpProcesso already at EOF, then arrives here to close it.
            If chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked Then
                If Not snpPessoaProcesso.EOF Then
                    GoTo ProximaPessoa
                End If
                snpPessoaProcesso.Close()
            End If
            snpProcesso.Close()

            ' Widths for the thirteen report columns, set after all rows are written.
            Call supXLSAjustaColuna(1, 5)
            Call supXLSAjustaColuna(2, 9)
            Call supXLSAjustaColuna(3, 9)
            Call supXLSAjustaColuna(4, 9)
            Call supXLSAjustaColuna(5, 4)
            Call supXLSAjustaColuna(6, 9)
            Call supXLSAjustaColuna(7, 9)
            Call supXLSAjustaColuna(8, 7)
            Call supXLSAjustaColuna(9, 9)
            Call supXLSAjustaColuna(10, 8)
            Call supXLSAjustaColuna(11, 10)
            Call supXLSAjustaColuna(12, 8)
            Call supXLSAjustaColuna(13, 9)

            Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, _
                                    glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)
            ' Finishes the report titled Prontuário do Processo with the municipality name;
            ' reached only when every process printed successfully.
            Call supXLSFinalizaRelatorio(glbQuebraPagina, "Prontuário do Processo", glbNmPrefeitura.Value, False, True)

' Shared exit for success and for section failures: restore the cursor and reset the filters.
Finaliza:
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supLimpaForm(Me)
        Catch ex As ValidationException
            supSMsgBox(ex.Message, vbCritical)
        Catch ex As Exception
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Select Case supVerificaErro(Err)
                Case 1
                    Exit Sub
                Case 2
                    supLimpaForm(Me)
            End Select
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default filter state: range and distribution fields empty and enabled, area
    ''' chain cleared, every print option checked, last movements at 999, and the selected-process
    ''' field hidden.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro
        mskcdProcessoInicial.Clear()
        mskcdProcessoInicial.Enabled = True
        mskcdProcessoFinal.Clear()
        mskcdProcessoFinal.Enabled = True
        mskNrDistribuicao.Clear()
        mskNrDistribuicao.Enabled = True
        mskCdArea.Clear()
        mskCdTipoAcao.Clear()
        mskcdAssunto.Clear()
        chImprimeObservacao.Value = System.Windows.Forms.CheckState.Unchecked
        chImprimepessoas.Value = System.Windows.Forms.CheckState.Checked
        optAutorReu.Value = True
        optPessoasSelecionadas.Value = False
        chTodos.Value = System.Windows.Forms.CheckState.Unchecked
        chTodos.Enabled = False
        lstTipoPessoa.Clear()
        lstTipoPessoa.Enabled = False
        chImprimeCertidoes.Value = System.Windows.Forms.CheckState.Checked
        chImprimeCustas.Value = System.Windows.Forms.CheckState.Checked
        chkImprimeJuntada.Value = System.Windows.Forms.CheckState.Checked
        ' Observation ends up checked; this overrides the unchecked assignment made earlier.
        chImprimeObservacao.Value = System.Windows.Forms.CheckState.Checked
        mskUltimosAndamentos.Text = 999
        mskUltimosAndamentos.Enabled = True
        mskCdProcessoSelecionado.Clear()
        mskCdProcessoSelecionado.Visible = False
        ' Refreshes the state code that the distribution lookup uses to decide whether the SP
        ' selection applies.
        locSGUFMunicipio = ProcuraUFMunicipioPadrao()
        Call supVoltaCampo(mskcdProcessoInicial)
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Registers help ids, transparent labels and button permissions, centres the form, and arms
    ''' glfprimeiraVez so the first paint clears the fields.
    ''' </summary>
    Private Sub Form_Load()
        'UPGRADE_WARNING: Determine se o evento Form.Load pode liberar um formulário. Clique aqui para obter mais informações:'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)

        Call supTornaLabelTransparente(Me)

        Call supAtribuiPermissaoBotoes(Me)

        ' Centres against the main MDI window's client area before supCentralizaForm applies its
        ' own placement.
        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
        Call supCentralizaForm(Me)
        glfprimeiraVez = True
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Opens the area lookup; a chosen code is written to the field and a TAB moves focus on, which
    ''' fires the Leave validation. The cursor is restored at Sair on every path except a form
    ''' reset.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
        On Error GoTo Trata_Erro

        Call funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdArea.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If

        GoTo Sair

Trata_Erro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
Sair:
        Screen6.MousePointer = MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' A non-zero area must resolve to a description through ProcuraArea; a blank result means it
    ''' is not registered, and focus returns to the field. Zero or empty is accepted.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
        On Error GoTo Trata_Erro
        If supValidaCampo(mskCdArea) Then
            If Val(mskCdArea.Text) <> 0 Then
                mskCdArea.Description = Trim(ProcuraArea(mskCdArea.Text))
                If mskCdArea.Description = "" Then
                    supSMsgBox("Área não cadastrada!", vbExclamation)
                    supVoltaCampo(mskCdArea)
                    Exit Sub
                End If
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The subject lookup needs both area and action type, passed in glbItemSelect as area@type
    ''' (3@12 for area 3, type 12); without them nothing happens.
    ''' </summary>
    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick
        On Error GoTo Trata_Erro

        If supCampoPreenchido(mskCdArea) Then
            If supCampoPreenchido(mskCdTipoAcao) Then
                glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text
                Call funConsultaTabela("Assunto")
                If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then
                    mskcdAssunto.Text = CStr(glbItemSelect)
                    Call SendKeys("{TAB}", False)
                Else
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                End If
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

End Class
