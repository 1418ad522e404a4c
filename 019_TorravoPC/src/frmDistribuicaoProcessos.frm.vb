Option Explicit On

Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Partial Class frmDistribuicaoProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Prepares the simulation tab: it copies the checked processes into
    ''' locProcessosParaDistribuir, shows their count, average, minimum and maximum claim value, and
    ''' loads the procurator lawyers into locSimulacao in the order chosen by locORDERSimulacao. It
    ''' returns True only when it reaches the end, and False when nothing is selected, a query
    ''' cannot be opened or no procurator exists.
    ''' </summary>
    Private Function funGuiaSimulacao() As Boolean

        On Error GoTo SaidaErr

        funGuiaSimulacao = False

        Dim varContador As Short
        Dim varValorMedio As Double
        Dim varMenorValor As Double
        Dim varMaiorValor As Double
        Dim varDistri As Short

        varContador = 0
        varValorMedio = 0
        varMenorValor = 0
        varMaiorValor = 0
        varDistri = 1

        cmdSimulacao.Enabled = True

        ' Emptying locDistribuicao discards any earlier distribution result, so
        ' funGuiaDistribuicao refuses to run until the array is filled again.
        ReDim locDistribuicao(0)

        'Limpa o Grid
        trgDistribuicao.Rows = 0
        trgDistribuicao.Refresh(0)

        'Zera a somatória dos Valores
        locSomaValores = 0

        ' The loop sets this flag, and the check after the loop uses it to stop before dividing by
        ' a zero count.
        locExisteProcessoSelecionado = False

        'Quantidade de Participantes selecionados
        For locContador = 1 To UBound6(locProcessosSelecionados, 1)

            If locProcessosSelecionados(locContador).inSelecionado = True Then

                ' varDistri starts at 1, so slot 0 stays unused and each checked process grows the
                ' array by one. For example, if rows 1 to 5 exist and rows 2 and 4 are checked,
                ' they land in slots 1 and 2 and the upper bound ends at 2.
                ReDim Preserve locProcessosParaDistribuir(varDistri)

                locProcessosParaDistribuir(varDistri).cdProcesso = locProcessosSelecionados(locContador).cdProcesso
                locProcessosParaDistribuir(varDistri).cdPessoaReu = locProcessosSelecionados(locContador).cdPessoaReu
                locProcessosParaDistribuir(varDistri).vlCausa = locProcessosSelecionados(locContador).vlCausa

                varDistri = varDistri + 1
                varContador = varContador + 1

                'Somatória dos Valores
                locSomaValores = locSomaValores + locProcessosSelecionados(locContador).vlCausa

                'Menor Valor
                If varContador > 1 Then
                    ' The first checked process seeds the minimum because varContador is 1 at that
                    ' point; after that, only strictly smaller values replace it.
                    If locProcessosSelecionados(locContador).vlCausa < varMenorValor Then
                        varMenorValor = locProcessosSelecionados(locContador).vlCausa
                    End If
                Else
                    varMenorValor = locProcessosSelecionados(locContador).vlCausa
                End If

                'Maior Valor
                If varMaiorValor <> 0 Then
                    ' Zero stands for "not yet set" here, so a leading value of 0 is replaced by
                    ' the next checked value. For example, values 0, 500 and 300 give a maximum of
                    ' 500.
                    If locProcessosSelecionados(locContador).vlCausa > varMaiorValor Then
                        varMaiorValor = locProcessosSelecionados(locContador).vlCausa
                    End If
                Else
                    varMaiorValor = locProcessosSelecionados(locContador).vlCausa
                End If

                locExisteProcessoSelecionado = True

            End If

        Next

        ' Returns False and sends the user back to the selection tab and grid, so no average is
        ' computed over zero processes.
        If locExisteProcessoSelecionado = False Then

            supSMsgBox("Selecione os Processos a serem Distribuidos!", MsgBoxStyle.Exclamation)
            sstDistProcessos.Tab = 1
            trgProcessosSelecionados.SetFocus()
            Exit Function

        End If

        'Valor Médio
        varValorMedio = locSomaValores / varContador

        'Imprime os valores
        lblQtdProcessos.Caption = varContador
        ' Formats with thousands separators and two decimals; the minimum and maximum labels below
        ' use the same mask.
        lblValorMedio.Caption = Format6(varValorMedio, "###,###,##0.00", 0, 0)
        lblMenorValor.Caption = Format6(varMenorValor, "###,###,##0.00", 0, 0)
        lblMaiorValor.Caption = Format6(varMaiorValor, "###,###,##0.00", 0, 0)

        ' locORDERSimulacao is 0 only after Limpa_Form, so the ordering is read from
        ' ParametroSistema once per cleared form and kept for later simulations. A Null column
        ' gives 1, and a table with no row leaves it at 0, which adds no ORDER BY below.
        If locORDERSimulacao = 0 Then

            'Carrega o último ORDER utilizado no sorteio
            glbSQL = "SELECT inUltimoOrder FROM ParametroSistema"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Function
            End If

            If snpParametroSistema.EOF = False Then

                If IsNull(snpParametroSistema("inUltimoOrder")) Then

                    locORDERSimulacao = 1

                Else

                    locORDERSimulacao = snpParametroSistema("inUltimoOrder").Value    'Atribui o último ORDER utilizado no sorteio

                End If

            End If

            snpParametroSistema.Close()

        End If


        'Preenche o Grid de Simulação
        glbSQL = "SELECT * FROM Pessoa INNER JOIN Advogado "
        glbSQL += "ON Pessoa.cdPessoa = Advogado.cdPessoa "
        ' The join keeps only people who are lawyers, and this filter keeps only those marked as
        ' procurators.
        glbSQL += "WHERE inProcurador = """ & "S" & """"

        ' Orderings 1 to 6 are, in turn: OAB number ascending, person code descending, name
        ' ascending, OAB descending, code ascending and name descending. Any other value leaves
        ' the query unordered.
        If locORDERSimulacao = 1 Then

            glbSQL += "ORDER BY nrOAB"

        ElseIf locORDERSimulacao = 2 Then

            glbSQL += "ORDER BY Pessoa.cdPessoa DESC"

        ElseIf locORDERSimulacao = 3 Then

            glbSQL += "ORDER BY naPessoa"

        ElseIf locORDERSimulacao = 4 Then

            glbSQL += "ORDER BY nrOAB DESC"

        ElseIf locORDERSimulacao = 5 Then

            glbSQL += "ORDER BY Pessoa.cdPessoa"

        ElseIf locORDERSimulacao = 6 Then

            glbSQL += "ORDER BY naPessoa DESC"

        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Function
        End If

        If Not snpAdvogado.EOF Then

            ' The array is sized by RecordCount and filled from index 1, with the recordset
            ' stepping forward once per slot. Only the lawyer code is set here; the quantidade of
            ' each entry is not touched.
            ReDim locSimulacao(snpAdvogado.RecordCount)

            For locContador = 1 To UBound6(locSimulacao, 1)

                locSimulacao(locContador).cdPessoaAdvogado = snpAdvogado("cdPessoa").Value

                'Avança
                snpAdvogado.MoveNext()
            Next

            ' Sizes the simulation grid to one row per loaded lawyer.
            trgSimulacao.Rows = UBound6(locSimulacao, 1)
            trgSimulacao.Refresh(0)

        Else

            ' With no procurator, the simulation button is disabled and the function returns False
            ' after closing the recordset.
            supSMsgBox("Não existem Advogados cadastrados como Procuradores!", MsgBoxStyle.Exclamation)
            cmdSimulacao.Enabled = False
            snpAdvogado.Close()
            Exit Function

        End If

        snpAdvogado.Close()

        funGuiaSimulacao = True

        Exit Function
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome. A result of 1 retries the failing statement through
        ' Resume, 2 clears the form through supLimpaForm, and any other value falls out of the
        ' function with the False set at its start. The same handler closes every method below.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Checks each simulated assignment in locDistribuicao against PessoaProcesso. When the
    ''' assigned lawyer is already a party to the process, the case moves to the lawyer with the
    ''' smallest non-zero count in locSimulacao. When that lawyer is also a party, the case is
    ''' marked blocked instead. It returns True after all rows, and False when no simulation exists
    ''' or a query cannot be opened.
    ''' </summary>
    Private Function funGuiaDistribuicao() As Boolean

        On Error GoTo SaidaErr

        funGuiaDistribuicao = False

        Dim varMenor As Integer
        Dim varContador As Short
        Dim varCdPessoaAdvogado As Integer
        Dim varDistribuicao As Boolean

        cmdDistribuir.Enabled = True

        ' An upper bound of 0 means only the unused slot 0 exists, so the user is sent to the
        ' simulation tab and the function returns False.
        If UBound6(locDistribuicao, 1) = 0 Then

            supSMsgBox("Realize a Simulação dos Processos a serem Distribuidos!", MsgBoxStyle.Exclamation)
            sstDistProcessos.Tab = 2
            Exit Function

        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Every iteration reuses the shared snpPessoaProcesso recordset. In the conflict branch,
        ' the first recordset is closed before the second query reopens the variable, and the
        ' Close after the branch releases whichever one is open.
        For locContador = 1 To UBound6(locDistribuicao, 1)

            glbSQL = "SELECT inTipoPessoa FROM PessoaProcesso "
            glbSQL = glbSQL & " WHERE cdProcesso = " & locDistribuicao(locContador).cdProcesso
            glbSQL = glbSQL & " AND cdPessoa = " & locDistribuicao(locContador).cdPessoaAdvogado

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then
                GoTo SaidaErr
            End If

            ' A row here means the assigned lawyer already appears in the process. With no row,
            ' the assignment stands and the loop only closes the recordset.
            If Not snpPessoaProcesso.EOF Then

                snpPessoaProcesso.Close()

                ' The search starts at 99999 and uses a strict less-than, so lawyers with a count
                ' of 0 are skipped and the first lawyer in locSimulacao order wins ties. For
                ' example, counts 3, 0, 2 and 2 pick the third lawyer.
                varMenor = 99999

                'Procura Advogado que está com menos processos
                For varContador = 1 To UBound6(locSimulacao, 1)

                    If Val(locSimulacao(varContador).quantidade) <> 0 Then

                        If Val(locSimulacao(varContador).quantidade) < varMenor Then

                            varMenor = CInt(Val(locSimulacao(varContador).quantidade))
                            varCdPessoaAdvogado = locSimulacao(varContador).cdPessoaAdvogado

                        End If

                    End If

                Next

                'Verifica por existência de advogados no processo
                glbSQL = "SELECT inTipoPessoa FROM PessoaProcesso "
                glbSQL = glbSQL & " WHERE cdProcesso = " & locDistribuicao(locContador).cdProcesso
                glbSQL = glbSQL & " AND cdPessoa = " & varCdPessoaAdvogado

                ' Runs the same party check for the chosen candidate before the case is moved.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then
                    GoTo SaidaErr
                End If

                If snpPessoaProcesso.EOF = True Then

                    ' The counts follow the case, so the next reassignment sees the new load.
                    For varContador = 1 To UBound6(locSimulacao, 1)
                        If locSimulacao(varContador).cdPessoaAdvogado = locDistribuicao(locContador).cdPessoaAdvogado Then locSimulacao(varContador).quantidade -= 1
                        If locSimulacao(varContador).cdPessoaAdvogado = varCdPessoaAdvogado Then locSimulacao(varContador).quantidade += 1
                    Next
                    ' Moving the case is finished by pointing the distribution row at the new
                    ' lawyer.
                    locDistribuicao(locContador).cdPessoaAdvogado = varCdPessoaAdvogado

                Else

                    ' Both the original lawyer and the candidate are parties to this case, so the
                    ' assignment stays unchanged. The row is flagged through inbloqueada, and
                    ' varDistribuicao triggers the warning after the loop.
                    locDistribuicao(locContador).inbloqueada = True
                    varDistribuicao = True

                End If

            End If

            snpPessoaProcesso.Close()
        Next

        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' Resetting the row count and refreshing redraws the grid with the reassigned lawyers and
        ' the blocked flags.
        trgDistribuicao.Rows = UBound6(locDistribuicao, 1)
        trgDistribuicao.Refresh(0)

        If varDistribuicao = True Then

            supSMsgBox("Os processos destacados na cor Vermelha não poderão ser distribuídos! " & _
                       "A pessoa do advogado/procurador sorteado já consta como participante do mesmo processo. " & _
                       "Sugerimos selecionar outro advogado/procurador para estes casos!", MsgBoxStyle.Exclamation)
        End If

        ' The function reports success even when some rows ended up blocked; only the message
        ' tells the user about them.
        funGuiaDistribuicao = True

        Exit Function
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Function

#Region "Procedimentos de Controle do Formulário"

    ''' <summary>
    ''' Returns the form to its initial state: it clears every filter and label, disables the
    ''' simulation and distribution buttons, empties the three work arrays and their grids, and
    ''' shows the first tab.
    ''' </summary>
    Public Sub Limpa_Form()

        On Error GoTo SaidaErr

        mskcdArea.Text = ""
        mskCdTipoAcao.Text = ""
        mskcdAssunto.Text = ""
        mskcdOrgao.Text = ""
        mskcdVara.Text = ""
        mskcdProcessoInicial.Text = ""
        mskcdProcessoFinal.Text = ""
        mskvlCausaInicial.Text = ""
        mskvlCausaFinal.Text = ""
        ' Each combo goes back to its first entry rather than to no selection.
        cmbInNatureza.ListIndex = 0
        cmbTipoProcedimento.ListIndex = 0
        cmbSituacaoProcesso.ListIndex = 0

        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        lblAssunto.Caption = ""
        lblOrgao.Caption = ""
        lblVara.Caption = ""

        cmdMarcador.Caption = "&Marcar todos os processos"

        sstDistProcessos.TabEnabled(3) = True

        'Botões da guia Simulação
        cmdSimulacao.Enabled = False

        'Botões da guia Distribuição
        cmdDistribuir.Enabled = False

        'Botões da guia Totais
        lblQtdProcessos.Caption = ""
        lblValorMedio.Caption = ""
        lblMenorValor.Caption = ""
        lblMaiorValor.Caption = ""

        ' Resetting to 0 makes the next simulation read inUltimoOrder from ParametroSistema again.
        locORDERSimulacao = 0

        ' ReDim to 0 leaves only the unused slot 0, which every loop here treats as empty because
        ' the loops start at 1.
        ReDim locProcessosSelecionados(0)

        trgProcessosSelecionados.Rows = 0
        trgProcessosSelecionados.Refresh(0)

        ReDim locSimulacao(0)

        trgSimulacao.Rows = 0
        trgSimulacao.Refresh(0)

        ReDim locDistribuicao(0)

        trgDistribuicao.Rows = 0
        trgDistribuicao.Refresh(0)

        sstDistProcessos.Tab = 0

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' funConsultaTabela returns the chosen code in glbItemSelect, and an empty value means nothing
    ''' was chosen. The Tab keystroke moves focus on, so the Leave handler validates the new code.
    ''' </summary>
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

        On Error GoTo SaidaErr

        funConsultaTabela("Orgao")

        supVoltaCampo(mskcdOrgao)

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            mskcdOrgao.Text = glbItemSelect

            SendKeys("{Tab}", False)

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave

        On Error GoTo SaidaErr

        If Val(mskcdOrgao.Text) = 0 Then
            lblOrgao.Caption = "Todos"
            Exit Sub
        End If

        If supValidaCampo(mskcdOrgao) = True Then

            If mskcdOrgao.Text <> "" Then

                ' ProcuraOrgao gives an empty description for a code it cannot find, and the check
                ' below treats that as unregistered.
                lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)

                If lblOrgao.Caption = "" Then

                    supSMsgBox("Órgão não cadastrado!", MsgBoxStyle.Exclamation)
                    sstDistProcessos.Tab = 0
                    supVoltaCampo(mskcdOrgao)

                End If

            End If

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick

        On Error GoTo SaidaErr


        ' The final-process lookup only opens once the initial process field is filled.
        If supCampoPreenchido(mskcdProcessoInicial) = False Then

            Exit Sub

        End If


        Screen6.MousePointer = MousePointerConstants.vbHourglass

        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            mskcdProcessoFinal.Text = glbItemSelect
            SendKeys("{TAB}", False)
            Screen6.MousePointer = MousePointerConstants.vbDefault

        Else

            supVoltaCampo(mskcdProcessoFinal)

            Screen6.MousePointer = MousePointerConstants.vbDefault

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoFinal_Leave() Handles mskcdProcessoFinal.Leave

        On Error GoTo SaidaErr

        If supValidaCampo(mskcdProcessoFinal) = False Then

            Exit Sub

        Else

            ' The range is checked only when an initial process is set and the final field is
            ' filled. For example, initial 150 and final 120 is rejected and focus returns to the
            ' field, while 150 and 150 is accepted.
            If Val(mskcdProcessoInicial.Text) > 0 Then

                If supCampoPreenchido(mskcdProcessoFinal) = False Then

                    Exit Sub

                ElseIf Val(mskcdProcessoFinal.Text) < Val(mskcdProcessoInicial.Text) Then

                    supSMsgBox("Processo Final não pode ser menor que o Processo Inicial.", MsgBoxStyle.Exclamation)

                    supVoltaCampo(mskcdProcessoFinal)

                End If

            End If

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick

        On Error GoTo SaidaErr

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            mskcdProcessoInicial.Text = glbItemSelect

            SendKeys("{TAB}", False)

            Screen6.MousePointer = MousePointerConstants.vbDefault

        Else

            supVoltaCampo(mskcdProcessoInicial)

            Screen6.MousePointer = MousePointerConstants.vbDefault

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoInicial_Enter() Handles mskcdProcessoInicial.Enter

        ' Entering the field forces the first tab so the field is visible.
        sstDistProcessos.Tab = 0

    End Sub

    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave

        On Error GoTo SaidaErr

        If supValidaCampo(mskcdProcessoInicial) = False Then

            Exit Sub

        Else

            ' Mirrors the check in the final-process Leave handler: an initial value above a set
            ' final value is rejected.
            If Val(mskcdProcessoFinal.Text) > 0 Then

                If supCampoPreenchido(mskcdProcessoInicial) = False Then

                    Exit Sub

                ElseIf Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then

                    supSMsgBox("Processo Inicial não pode ser maior que o Processo Final.", MsgBoxStyle.Exclamation)

                    supVoltaCampo(mskcdProcessoInicial)

                End If

            End If

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    'Tipo Ação
    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo SaidaErr

        If supCampoPreenchido(mskcdArea) = False Then

            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Exit Sub

        Else

            ' The area code is put in glbItemSelect before the lookup, and the same global then
            ' carries the chosen action-type code back.
            glbItemSelect = mskcdArea.Text

            funConsultaTabela("TipoAcao")

        End If

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            'Senão retornar nada do select de TipoAcao é que não existe o Tipo de Ação
            'Nesta situação não podemos preencher nada

            mskCdTipoAcao.Text = glbItemSelect
            SendKeys("{TAB}", False)

        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo SaidaErr

        If Val(mskCdTipoAcao.Text) = 0 Then
            lblTipoAcao.Caption = "Todos"
            Exit Sub
        End If

        If supValidaCampo(mskCdTipoAcao) = False Then

            Exit Sub

        End If

        ' The description is looked up before the area check, so the missing-area branch below has
        ' to clear the label again.
        lblTipoAcao.Caption = ProcuraTipoAcao(mskcdArea.Text, mskCdTipoAcao.Text)

        'Verifica se Área está preenchida caso seja informada a Tipo de Ação
        If mskcdArea.Text = "" And mskCdTipoAcao.Text <> "" Then

            supSMsgBox("É necessário informar a Área antes de informar o Tipo de Ação!", MsgBoxStyle.Exclamation)
            mskCdTipoAcao.Text = ""
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            sstDistProcessos.Tab = 0
            supVoltaCampo(mskcdArea)

            Exit Sub

        End If

        ' A typed code with an empty description means the action type does not exist for that
        ' area.
        If mskCdTipoAcao.Text <> "" And lblTipoAcao.Caption = "" Then

            supSMsgBox("Tipo de Ação não cadastrado!", MsgBoxStyle.Exclamation)
            lblTipoAcao.Caption = ""
            sstDistProcessos.Tab = 0
            supVoltaCampo(mskCdTipoAcao)

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    'Vara
    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick

        On Error GoTo SaidaErr

        If supCampoPreenchido(mskcdOrgao) = False Then

            lblArea.Caption = ""
            lblOrgao.Caption = ""
            Exit Sub

        Else

            ' As with action types, the Órgão code goes into glbItemSelect before the Vara lookup,
            ' and the chosen Vara code comes back through the same global.
            glbItemSelect = mskcdOrgao.Text

            funConsultaTabela("Vara")

        End If

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdVara.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdVara_Enter() Handles mskcdVara.Enter

        ' When the second tab is showing, focus is redirected to cmbSituacaoProcesso instead of
        ' this field.
        If sstDistProcessos.Tab = 1 Then

            supVoltaCampo(cmbSituacaoProcesso)

        End If

    End Sub

    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave

        On Error GoTo SaidaErr

        If Val(mskcdVara.Text) = 0 Then
            lblVara.Caption = "Todos"
            Exit Sub

        End If

        If supValidaCampo(mskcdVara) = True Then

            If mskcdVara.Text <> "" Then

                ' A Vara is looked up per Órgão, so a Vara typed without an Órgão is cleared and
                ' focus returns to the Órgão field.
                If mskcdOrgao.Text = "" Then

                    supSMsgBox("É necessário informar o Órgão!", MsgBoxStyle.Exclamation)
                    mskcdVara.Text = ""
                    lblVara.Caption = ""
                    sstDistProcessos.Tab = 0

                    supVoltaCampo(mskcdOrgao)

                Else

                    lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)

                    If lblVara.Caption = "" Then

                        supSMsgBox("Vara não cadastrada!", MsgBoxStyle.Exclamation)
                        sstDistProcessos.Tab = 0
                        supVoltaCampo(mskcdVara)

                    End If
                End If

            End If

        End If

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    'Limpar
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo SaidaErr

        ' Clears everything first and then puts focus on the initial process field, which also
        ' switches to the first tab through its Enter handler.
        Call Limpa_Form()

        supVoltaCampo(mskcdProcessoInicial)

        Exit Sub
SaidaErr:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub


End Class
