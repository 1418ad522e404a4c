' Handles the process query screen: it starts a spreadsheet report, builds the SQL filter from the
' screen fields, moves through the process and progress record sets, and switches tabs from
' buttons. funInicializaImpressao sets locLinha to 2 and then calls ImprimeCabecalho, which writes
' from that row, so the header always follows report setup. funFiltrosProcesso rebuilds
' locCondicoes on each call and appends the WHERE clause to locSentenca, after whatever that
' already holds. Each navigation handler checks the record set's position, fills the fields, and
' uses the same error routine.
Imports System.Text
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support
Imports LannoLia

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm


    Public Function funInicializaImpressao() As Boolean

        ' Stays False unless the report starts, so the caller can stop before writing any rows.
        Dim locRetorno As Boolean

        locRetorno = False

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The header title goes on row 2.
        locLinha = 2

        ' Builds the tag string given to the report start: the current version, the upper-cased
        ' glbNmPrefeitura value, the user code padded to three digits (7 gives "007"), the time,
        ' and fixed layout tags.
        locParametro = "<@" & Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) _
                    & "@><@" & UCase(glbNmPrefeitura.Value) _
                    & "@><@" & Format6(glbCdUsuario, "000", 0, 0) _
                    & ".XLS@><@" & Format6(Now, "hh:mm", 0, 0) _
                    & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1><REPETE:03>"

        If glbIdImprimeLogoRelatorios Then
            locParametro = locParametro & "<LOGO>"
        End If

        ' The first argument, 10, is passed as is. All header state depends on this call
        ' succeeding.
        If supXLSInicializaRelatorio(10, locParametro, False) = True Then

            ' Header bounds are cleared before ImprimeCabecalho runs. glbCabecLinFim is only
            ' cleared after the header rows are written.
            glbCabecLinIni = 0
            glbCabecColIni = 0
            glbCabecColFim = 0

            ImprimeCabecalho()

            glbCabecLinFim = 0
            ' The hourglass is left on in this branch. It is reset only on failure.
            locPrimeiraPagina = True

            locRetorno = True

        Else

            ' On failure the cursor is restored and the form is cleared, and False is returned.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Me)

        End If

        Return locRetorno

    End Function

    Public Sub ImprimeCabecalho()

        Try

            ' Writes the title centered at row locLinha, column 1, and merges columns 1 to 13 of
            ' that row. locLinha is then passed to supXLSPulaLinha with 3.
            Call supXLSImprimeCelula("Prontuário do Processo", locLinha, 1, "C", 11, , , , , , , , , 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            Call supXLSPulaLinha(3, locLinha)

        Catch ex As Exception
            ' Errors only show a message. The caller of ImprimeCabecalho is not told that the
            ' header failed.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Function funFiltrosProcesso() As Boolean

        Dim locTipoPessoa As String
        locTipoPessoa = ""

        Try

            ' Cleared on every call, so repeated searches do not stack conditions. locSentenca is
            ' not cleared here.
            locCondicoes.Clear()

            ' A range needs both ends. Either end given alone stops with a message and returns
            ' focus to the missing field.
            If (mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "") Then
                supSMsgBox("Informe o código do processo inicial!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                Return False
            End If

            If (mskcdProcessoFinal.Text = "" And mskcdProcessoInicial.Text <> "") Then
                supSMsgBox("Informe o código do processo final!", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
                Return False
            End If

            ' Val of empty text is 0, so two empty fields pass (0 > 0 is false). Text with no
            ' leading number also gives 0.
            If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                Return False
            End If

            ' Both codes go in as numbers through Val. For example, 10 and 20 give
            ' "Processo.cdprocesso BETWEEN 10 AND 20".
            If (mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text <> "") Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append(String.Format("Processo.cdprocesso BETWEEN {0} AND {1}", _
                                                    Val(mskcdProcessoInicial.Text), _
                                                    Val(mskcdProcessoFinal.Text)))
            End If

            If Not (mskNrDistribuicao.Text = "") Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' Each single quote is doubled, so the text stays inside the quoted literal. This
                ' is the only filter compared as text.
                locCondicoes.Append(String.Format("nrDistribuicao = '{0}'", Replace(mskNrDistribuicao.Text, "'", "''")))
            End If

            If Not (mskCdArea.Text = "") Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append(String.Format("Processo.cdarea = {0}", Val(mskCdArea.Text)))
            End If

            If Not (mskCdTipoAcao.Text = "") Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append(String.Format("Processo.cdTipoAcao = {0}", Val(mskCdTipoAcao.Text)))
            End If

            If Not (mskcdAssunto.Text = "") Then
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append(String.Format("Processo.cdAssunto = {0}", Val(mskcdAssunto.Text)))
            End If

            If Not (String.IsNullOrEmpty(mskCdPessoa.Text)) Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' Opens two parentheses. Both branches below must close them: one branch closes
                ' them with "))", the other with ")))".
                locCondicoes.Append(String.Format("((PessoaProcesso.cdPessoa = {0}", Val(mskCdPessoa.Text)))
                ' When chTodos.Value is -1, every list item is marked selected before it is read,
                ' so all person types join the filter.
                For locContador = 0 To lstTipoPessoa.ListCount - 1
                    If chTodos.Value = -1 Then
                        lstTipoPessoa.Selected(locContador) = True
                    End If
                    If lstTipoPessoa.Selected(locContador) Then
                        ' Builds a "#"-prefixed list of ItemData values, for example "#1#3" for
                        ' items with data 1 and 3.
                        locTipoPessoa = locTipoPessoa & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next
                If locTipoPessoa <> "" Then
                AdicionarANDouOR(locCondicoes, " AND ")
                ' Splitting "#1#3" on "#" gives "", "1" and "3". Entry 0 is always empty, so the
                ' first type is taken from index 1 and the loop starts at 2.
                Dim locTipos = Split6(locTipoPessoa, "#", -1, CompareMethod.Binary)
                ' With "#1#3" this adds " (PessoaProcesso.inTipoPessoa = 1 OR
                ' PessoaProcesso.inTipoPessoa = 3)))". This closes the inner group and the two
                ' opened for the person.
                locCondicoes.Append(String.Format(" (PessoaProcesso.inTipoPessoa = {0}", locTipos(1)))
                For locContador = 2 To UBound6(locTipos, 1)
                    locCondicoes.Append(String.Format(" OR PessoaProcesso.inTipoPessoa = {0}", locTipos(locContador)))
                Next
                locCondicoes.Append(")))")
                Else
                ' With no type selected, only the person code is filtered, and the two opening
                ' parentheses are closed.
                locCondicoes.Append("))")
                End If
            End If

            ' With no field filled in, no WHERE clause is added, so locSentenca is left
            ' unfiltered.
            If locCondicoes.Length > 0 Then
                locSentenca.Append(String.Format(" WHERE {0}", locCondicoes.ToString))
            End If

            Return True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Return False
        End Try

    End Function

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        ' All the handlers below share one error routine. supVerificaErro result 1 retries the
        ' failing statement with Resume, result 2 clears the form, and any other value just
        ' leaves.
        On Error GoTo TratarErro

        Limpa_Form()
        supVoltaCampo(mskcdProcessoInicial)

        Exit Sub

TratarErro:

        ' The cursor is reset first, because the error may have come while the hourglass was
        ' showing.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub


    Private Sub cmdPrimeiraSequencia_Click() Handles cmdPrimeiraSequencia.Click

        On Error GoTo TratarErro

        ' GetFocus is compared with the button's window handle, so the click does nothing unless
        ' this button holds the focus.
        If GetFocus <> cmdPrimeiraSequencia.hWnd Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The BOF check on snpAndamento runs before MoveFirst. The message shows only when the set
        ' is already before its first record.
        If snpAndamento.BOF Then
            Call supSMsgBox("Inicio de arquivo!", vbExclamation)
        Else

            snpAndamento.MoveFirst()
            PreencheCamposAndamento()

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    Private Sub cmdPrimeiroProcesso_Click() Handles cmdPrimeiroProcesso.Click

        On Error GoTo TratarErro

        If GetFocus <> cmdPrimeiroProcesso.hWnd Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Here MoveFirst runs before the BOF check, so the message shows only if the set is still
        ' at BOF after moving.
        snpProcesso.MoveFirst()

        If snpProcesso.BOF = True Then
            supSMsgBox("Inicio de arquivo!", vbExclamation)
        Else
            ' Old general data is cleared before PreencheCampos fills the fields from the current
            ' record.
            subLimpaDadosGerais()
            PreencheCampos()
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmdProcessoAnterior_Click() Handles cmdProcessoAnterior.Click

        On Error GoTo TratarErro

        If GetFocus <> cmdProcessoAnterior.hWnd Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If snpProcesso.BOF = False Then
            ' Moving back from the first record lands on BOF. The inner check then returns to the
            ' first record, so the cursor always ends on a valid row.
            snpProcesso.MovePrevious()
            If Not snpProcesso.BOF = True Then
                subLimpaDadosGerais()
                PreencheCampos()
            Else
                snpProcesso.MoveFirst()
                supSMsgBox("Inicio de arquivo!", vbExclamation)
            End If
        Else
            ' Already at BOF: the set is put back on the first record before the message.
            snpProcesso.MoveFirst()
            supSMsgBox("Inicio de arquivo!", vbExclamation)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    Private Sub cmdProcessoPosterior_Click() Handles cmdProcessoPosterior.Click

        On Error GoTo TratarErro

        If GetFocus <> cmdProcessoPosterior.hWnd Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If snpProcesso.EOF = False Then
            snpProcesso.MoveNext()
            ' Moving past the last record lands on EOF. MoveLast(0) then returns to the last row
            ' so later reads still work.
            If Not snpProcesso.EOF = True Then
                subLimpaDadosGerais()
                PreencheCampos()
            Else
                supSMsgBox("Final de arquivo!", vbExclamation)
                snpProcesso.MoveLast(0)
            End If
        Else
            supSMsgBox("Final de arquivo!", vbExclamation)
            snpProcesso.MoveLast(0)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    Private Sub cmdS_Click() Handles cmdS.Click

        On Error GoTo TratarErro

        ' Selects tab 1 of picConsulta through supTabDialog, then runs the panel's MouseUp handler
        ' with the same tab number and 9999 as the first argument.
        Call supTabDialog(Me.picConsulta, locTabItensConsulta, 1, 0, 0)
        Call picConsulta_MouseUp(9999, 1, 0, 0)

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmdT_Click() Handles cmdT.Click

        On Error GoTo TratarErro

        ' Selects tab 3 of picTabsInterna, then runs its MouseUp handler with tab 3.
        Call supTabDialog(Me.picTabsInterna, locTabItem, 3, 0, 0)
        Call picTabsInterna_MouseUp(9999, 3, 0, 0)

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmdU_Click() Handles cmdU.Click

        On Error GoTo TratarErro

        ' Selects tab 5 of picTabsInterna, then runs its MouseUp handler with tab 5.
        Call supTabDialog(Me.picTabsInterna, locTabItem, 5, 0, 0)
        Call picTabsInterna_MouseUp(9999, 5, 0, 0)

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmdUltimoProcesso_Click() Handles cmdUltimoProcesso.Click

        On Error GoTo TratarErro

        If GetFocus <> cmdUltimoProcesso.hWnd Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' EOF is checked after MoveLast, so the message shows only if the set is still at EOF
        ' after the move.
        snpProcesso.MoveLast(0)
        If snpProcesso.EOF = True Then
            supSMsgBox("Final de arquivo!", vbExclamation)
        Else
            subLimpaDadosGerais()
            PreencheCampos()
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub CmdA_Click() Handles cmdA.Click

        On Error GoTo TratarErro

        ' Selects tab 2 of picConsulta, then runs its MouseUp handler with tab 2.
        Call supTabDialog(Me.picConsulta, locTabItensConsulta, 2, 0, 0)
        Call picConsulta_MouseUp(9999, 2, 0, 0)

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmdV_Click() Handles cmdV.Click

        On Error GoTo TratarErro

        ' Selects tab 3 of picTabsInternaAndamentos, then runs that panel's MouseUp handler with
        ' tab 3.
        Call supTabDialog(Me.picTabsInternaAndamentos, locTabItemAndamentos, 3, 0, 0)
        Call picTabsInternaAndamentos_MouseUp(9999, 3, 0, 0)

        Exit Sub

TratarErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

End Class
