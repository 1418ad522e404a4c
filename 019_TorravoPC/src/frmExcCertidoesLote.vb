' Lets the user filter tax certificates (Certidao), list the matches in a grid and delete the
' marked ones together with their DebitoCertidao and TributoDebito rows. Switching to the second
' tab drives the flow. funMontaSQLCertidao validates the filters, builds a grouped query and
' appends the HAVING clause from subFiltrosRelatorio, then opens snpCertidao. SubInserenaGrid
' turns that recordset into the locCertidao array, and the virtual grid reads and writes the array
' through Fetch and ValidateCell. cmdExclui_Click then deletes every marked element inside one
' transaction. The form-level fields snpCertidao, locCertidao and locContador are shared across
' these methods, so the grid must be loaded before marking or deleting.
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Friend Class frmExcCertidoesLote
    ''' <summary>
    ''' Shared recordset. funMontaSQLCertidao opens it with the grouped certificate query, and
    ''' SubInserenaGrid reads it to the end and closes it. The two certificate-number lookup buttons
    ''' reuse it for a person's certificates.
    ''' </summary>
    Dim snpCertidao As VBLibrary.DAORecordset
    ''' <summary>
    ''' HAVING clause rebuilt by subFiltrosRelatorio and appended after the GROUP BY of the main
    ''' query. An empty value means no filter, although the process filter always adds a condition.
    ''' </summary>
    Dim locWHERE As String

    ''' <summary>
    ''' Tab captions filled in Form_Load at indices 1 and 2; index 0 is left unused.
    ''' </summary>
    Dim locTabItens() As String
    ''' <summary>
    ''' One element per distinct certificate, used from index 1. Element 0 is never filled, so the
    ''' upper bound equals the number of grid rows, and grid row n reads element n.
    ''' </summary>
    Dim locCertidao() As typExcCertidaoLote
    ''' <summary>
    ''' Form-level counter. It is the loop index in cmdExclui_Click and cmdMarcaDesmarca_Click, and
    ''' the current element while SubInserenaGrid fills the array.
    ''' </summary>
    Dim locContador As Integer

    ''' <summary>
    ''' Builds locWHERE from each filled filter, with the first condition starting with HAVING and
    ''' each later one with AND. HAVING is needed because the text follows GROUP BY and one filter
    ''' compares Sum(vlTributo). Each range takes its end field as it stands, so the callers set
    ''' default ends before this runs.
    ''' </summary>
    Public Sub subFiltrosRelatorio()
        ' Reset so that repeated tab switches do not pile up conditions from earlier queries.
        locWHERE = ""

        'Argumentos de Consulta
        If mskAnoCertidaoInicial.Text <> "" Then
            ' Every filter below repeats this test: a non-empty locWHERE means a condition already
            ' exists, so join with AND; otherwise open the clause with HAVING.
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (Certidao.dtAnoCertidao BETWEEN " & mskAnoCertidaoInicial.Text & " And " & mskAnoCertidaoFinal.Text & ")"
            Else
                locWHERE = locWHERE & " HAVING (Certidao.dtAnoCertidao BETWEEN " & " " & mskAnoCertidaoInicial.Text & " AND " & mskAnoCertidaoFinal.Text & ")"
            End If
        End If
        If mskNrCertidaoInicial.Text <> "" Then
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (certidao.nrCertidao BETWEEN " & mskNrCertidaoInicial.Text & " And " & mskNrCertidaoFinal.Text & ")"
            Else
                locWHERE = locWHERE & " HAVING (certidao.nrCertidao BETWEEN " & " " & mskNrCertidaoInicial.Text & " AND " & mskNrCertidaoFinal.Text & ")"
            End If
        End If
        If mskdtCertidaoInicial.Text <> "" Then
            If locWHERE <> "" Then
                ' Both dates are reformatted as month/day/year and wrapped in # delimiters to form
                ' date literals inside the SQL text.
                locWHERE = locWHERE & " AND (certidao.dtEmissao BETWEEN #" & Format6(mskdtCertidaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & Format6(mskdtCertidaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#)"
            Else
                locWHERE = locWHERE & " HAVING (certidao.dtEmissao BETWEEN #" & Format6(mskdtCertidaoInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "# AND #" & Format6(mskdtCertidaoFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#)"
            End If
        End If
        If mskCdPessoa.Text <> "" Then
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND Certidao.CdPessoa  = " & mskCdPessoa.Text
            Else
                locWHERE = locWHERE & " HAVING Certidao.CdPessoa  = " & mskCdPessoa.Text
            End If
        End If
        If mskContrGlobal.Text <> "" Then
            If locWHERE <> "" Then
                ' Single quotes in the typed value are doubled, so a quote stays part of the
                ' string literal.
                locWHERE = locWHERE & String.Format(" AND nrContribuinteGlobal  = '{0}'", Replace(mskContrGlobal.Text, "'", "''"))
            Else
                locWHERE = locWHERE & String.Format(" HAVING nrContribuinteGlobal  = '{0}'", Replace(mskContrGlobal.Text, "'", "''"))
            End If
        End If
        If mskvlCertidaoInicial.Text <> "" Then
            If locWHERE <> "" Then
                ' Compares the summed tribute value of the whole certificate group, which only a
                ' HAVING clause can do.
                locWHERE = locWHERE & " AND (Sum ( TributoDebito.vlTributo ) BETWEEN " & mskvlCertidaoInicial.Text & " And " & mskvlCertidaoFinal.Text & ")"
            Else
                locWHERE = locWHERE & " HAVING (Sum ( TributoDebito.vlTributo ) BETWEEN " & mskvlCertidaoInicial.Text & " And " & mskvlCertidaoFinal.Text & ")"
            End If
        End If
        ' Option 0 keeps origin "M" and option 1 keeps origin "I". Any other option, such as index
        ' 2 chosen by subLimpa_Form, adds no origin condition.
        If optOrigem(0).Value = True Then
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (Certidao.inOrigemDados= ""M"")"
            Else
                locWHERE = locWHERE & " HAVING (Certidao.inOrigemDados= ""M"")"
            End If
        ElseIf optOrigem(1).Value = True Then
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (Certidao.inOrigemDados = ""I"")"
            Else
                locWHERE = locWHERE & " HAVING (Certidao.inOrigemDados = ""I"")"
            End If
        End If
        ' A process condition is added on every call. "Without process" keeps certificates with no
        ' cdProcesso. Otherwise only certificates linked to a process with no distribution number
        ' and no distribution date are kept, so certificates whose process was distributed are
        ' never listed.
        If optSemProcesso.Value = True Then
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (Certidao.cdProcesso is Null)"
            Else
                locWHERE = locWHERE & " HAVING (Certidao.cdProcesso is Null)"
            End If

        Else
            If locWHERE <> "" Then
                locWHERE = locWHERE & " AND (Certidao.cdProcesso is Not Null) AND (Processo.nrDistribuicao is Null) AND (Processo.dtDistribuicao is Null)"
            Else
                locWHERE = locWHERE & " HAVING (Certidao.cdProcesso is Not Null) AND (Processo.nrDistribuicao is Null) AND (Processo.dtDistribuicao is Null)"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter field and label and the progress bar, then returns to the arguments tab
    ''' with no origin filter and "without process" selected. It runs on load, from the Limpa
    ''' button, on an empty query result and when a filter combination is refused.
    ''' </summary>
    Public Sub subLimpa_Form()
        lblNmPessoa.Caption = ""
        mskAnoCertidaoInicial.Text = ""
        mskAnoCertidaoFinal.Text = ""
        mskNrCertidaoInicial.Text = ""
        mskNrCertidaoFinal.Text = ""
        mskdtCertidaoInicial.Text = ""
        mskdtCertidaoFinal.Text = ""
        mskCdPessoa.Text = ""
        mskvlCertidaoInicial.Text = ""
        mskvlCertidaoFinal.Text = ""
        mskContrGlobal.Text = ""
        lblNmContrGlobal.Caption = ""
        ' Index 2 is neither of the two origin options tested in subFiltrosRelatorio, so no origin
        ' filter is applied.
        optOrigem(2).Value = True

        prgBarra.Value = 0
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        picTabs.Tab = 0
        picArgumentos.Visible = True
        picCertidoes.Visible = False

        ' With this option checked, subFiltrosRelatorio adds the cdProcesso Is Null condition by
        ' default.
        optSemProcesso.Checked = True

    End Sub

    ''' <summary>
    ''' Deletes the marked certificates. It checks permission and authorization, counts the marked
    ''' elements, asks for confirmation, opens a transaction and locks Certidao. For each marked
    ''' certificate it then deletes TributoDebito rows, DebitoCertidao rows and the Certidao row, in
    ''' that order. Changes are committed only after the loop, and the normal exits pass through
    ''' Saida, which clears the form.
    ''' </summary>
    Private Sub cmdExclui_Click() Handles cmdExclui.Click
        On Error GoTo TrataErro
        Dim locQtdeCertidoesSelecionads As Integer

        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
            Exit Sub
        End If
        Dim locEvento As String = ""
        'Tratamento para não excluir certidões sem elementos no grid.
        If UBound6(locCertidao, 1) = 0 Then
            supSMsgBox("Não existem certidões selecionadas a serem excuídas!", vbExclamation)
            GoTo Saida
        End If

        locQtdeCertidoesSelecionads = 0
        For locContador = 1 To UBound6(locCertidao, 1)
            If locCertidao(locContador).inSelecionado = True Then
                locQtdeCertidoesSelecionads = locQtdeCertidoesSelecionads + 1
                ' Max ends as the index of the last marked element, not the count. For example,
                ' with elements 2 and 5 marked, Max is 5 while Value reaches 2.
                prgBarra.Max = locContador
            End If
        Next
        If locQtdeCertidoesSelecionads = 0 Then
            Call supSMsgBox("Selecione as certidões a serem excluídas!", vbExclamation)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        If supFMsgBox("As Certidões selecionadas serão excluídas. Deseja realmente excluir?", vbQuestion + vbYesNo, 0) <> vbYes Then
            GoTo Saida
        End If

        ' The transaction starts before the lock, so every delete and occurrence entry of the
        ' batch is committed or rolled back as a whole.
        supBeginTrans()

        ' If the lock on Certidao cannot be taken, nothing has been deleted yet; the empty
        ' transaction is rolled back and the form is cleared.
        If Not funBloqueiaQualquerBanco(Nothing, "Certidao") Then
            supRollback()
            GoTo Saida
        End If

        Dim locQtdeTotalCertidoesExcluidas As Integer = 0
        prgBarra.Value = 0
        For locContador = 1 To UBound6(locCertidao, 1)
            If locCertidao(locContador).inSelecionado = True Then

                ' All three deletes use the same key, dtAnoCertidao plus nrCertidao. Dependent
                ' rows go first, then the certificate row last.
                glbSQL = "DELETE FROM TributoDebito "
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "dtAnoCertidao = " & CStr(locCertidao(locContador).AnoCertidao)
                glbSQL = glbSQL & " AND nrCertidao = " & locCertidao(locContador).nrCertidao
                ' A result greater than zero is treated as failure. The rollback also undoes the
                ' certificates already deleted earlier in this batch.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) > 0 Then
                    supRollback()
                    GoTo TrataErroRow
                End If

                glbSQL = "DELETE FROM DebitoCertidao "
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "dtAnoCertidao = " & CStr(locCertidao(locContador).AnoCertidao)
                glbSQL = glbSQL & " AND nrCertidao = " & locCertidao(locContador).nrCertidao
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) > 0 Then
                    supRollback()
                    GoTo TrataErroRow
                End If

                glbSQL = "DELETE FROM Certidao "
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "dtAnoCertidao = " & CStr(locCertidao(locContador).AnoCertidao)
                glbSQL = glbSQL & " AND nrCertidao = " & locCertidao(locContador).nrCertidao
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) > 0 Then
                    supRollback()
                    GoTo TrataErroRow
                End If

                ' Shows how many certificates have been deleted so far in the loop.
                prgBarra.Value = locQtdeTotalCertidoesExcluidas + 1


                locQtdeTotalCertidoesExcluidas = locQtdeTotalCertidoesExcluidas + 1
                ' Imported certificates (origin "I") also get an occurrence record with code 5 and
                ' the event text. If that write fails, the whole batch is rolled back.
                If locCertidao(locContador).inOrigemDados = "I" Then
                    ' liberando a certidão importada para importação novamente apagando a mesma do PCCertil
                    locEvento = "Eliminada CDA no PCcetil"
                    If Not funGravaOcorrenciaCertidao(Now, locCertidao(locContador).AnoCertidao, locCertidao(locContador).nrCertidao, 0, 0, "", "", "", 5, locEvento, "M", glbDataBaseODBC) Then
                        supRollback()
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                End If
            End If
        Next


        ' The commit happens only after every marked certificate is processed. Execution then
        ' falls into Saida, so the grid must be reloaded before another batch.
        prgBarra.Refresh()
        supCommitTrans()
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Call supSMsgBox("Certidões excluídas com sucesso!", vbInformation)

Saida:
        Call supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
' supVerificaErro decides the outcome. A result of 1 retries the failing statement with Resume, 2
' clears the form, and anything else just leaves. Every handler in this form follows the same
' pattern.
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub


' Reached after a DELETE failed and the transaction was rolled back; the error decision follows
' the same rules as TrataErro.
TrataErroRow:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub


    ''' <summary>
    ''' Limpa toolbar button; clears the filters and returns to the first tab.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        'Rotina para limpar a tela
        On Error GoTo TrataErro
        Call subLimpa_Form()
        picTabs.Tab = 0
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The button caption doubles as the toggle state. It sets inSelecionado on every element from
    ''' 1 to trgCertidao.Rows, then flips the caption. This relies on Rows being equal to the
    ''' array's upper bound, as set by SubInserenaGrid.
    ''' </summary>
    Private Sub cmdMarcaDesmarca_Click() Handles cmdMarcaDesmarca.Click
        On Error GoTo TrataErro

        If cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões" Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            For locContador = 1 To trgCertidao.Rows
                locCertidao(locContador).inSelecionado = True
            Next

            cmdMarcaDesmarca.Caption = "Desmarcar &Todas as Certidões"
        Else
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            For locContador = 1 To trgCertidao.Rows
                locCertidao(locContador).inSelecionado = False
            Next
            cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões"
        End If

        ' Redraws the grid so that Fetch supplies the new selection flags.
        trgCertidao.Refresh(0)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub


    End Sub

    Private Sub Form_Load()
        On Error GoTo TrataErro
        Call subPoeHelpContexIdObjetos(Me)
        'Verifica as permisões do usuários para este formulário
        Call supAtribuiPermissaoBotoes(Me)
        'Centraliza o Form
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        ' Centres the form inside the MDI parent's client area using half the difference of the
        ' sizes.
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        picArgumentos.BorderStyle = 0
        picCertidoes.BorderStyle = 0

        ' Sized 2 so the captions sit at indices 1 and 2, matching the 1-based style of the other
        ' arrays.
        ReDim locTabItens(2)
        locTabItens(1) = "Argumentos de &Consulta"
        locTabItens(2) = "Certidões &Selecionadas"

        subLimpa_Form()

        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Unload does no work and never cancels the close.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the person lookup; the chosen key comes back in glbItemSelect. Sending Tab moves focus
    ''' on, so the Leave validation resolves the name.
    ''' </summary>
    Private Sub mskcdPessoa_ClickButton() Handles mskCdPessoa.ButtonClick
        On Error GoTo TrataErro

        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdPessoa.Text = CStr(glbItemSelect)
            Call modRotinas.SendKeys("{Tab}", False)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Accepts either a person code or a CPF/CNPJ number. Text longer than 7 characters is looked
    ''' up as a document number: one match replaces it with cdPessoa, several matches open a lookup
    ''' to pick one, and none shows a message and returns focus. Then ProcuraPessoa fills the name
    ''' label, and an empty name means an unknown person.
    ''' </summary>
    Private Sub mskcdPessoa_Leave() Handles mskCdPessoa.Leave
        Dim snpPessoa As VBLibrary.DAORecordset
        On Error GoTo TrataErro

        lblNmPessoa.Caption = ""

        If Not supValidaCampo(mskCdPessoa) Then Exit Sub

        If mskCdPessoa.Text <> "" Then

            ' For example, "1234" (4 characters) is used directly as a code, while "12345678901"
            ' (11 characters) is searched in nrCnpjCpf.
            If Len6(mskCdPessoa.Text) > 7 Then
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & mskCdPessoa.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpPessoa) Then
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                If Not snpPessoa.EOF Then

                    If snpPessoa.RecordCount > 1 Then
                        snpPessoa.Close()

                        ' glbItemSelect is loaded with the typed number before the lookup opens
                        ' and is read back afterwards as the chosen code.
                        glbItemSelect = mskCdPessoa.Text
                        Call funConsultaTabela("Pessoa_CPFCNPJ")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            mskCdPessoa.Text = CStr(glbItemSelect)
                        End If
                    Else
                        mskCdPessoa.Text = snpPessoa!cdPessoa.Value
                        snpPessoa.Close()
                    End If

                Else
                    snpPessoa.Close()
                    supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
            End If
            lblNmPessoa.Caption = ProcuraPessoa(mskCdPessoa.Text)
            If lblNmPessoa.Caption = "" And mskCdPessoa.Text <> "" Then
                supSMsgBox("Pessoa não cadastrada!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskCdPessoa)
                Exit Sub
            End If
        Else
            lblNmPessoa.Caption = ""
        End If
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same pattern as the person lookup, for the global taxpayer field: the pick returns in
    ''' glbItemSelect and Tab triggers the Leave validation.
    ''' </summary>
    Private Sub mskContrGlobal_ClickButton() Handles mskContrGlobal.ButtonClick
        On Error GoTo TrataErro

        Call funConsultaTabela("ContribuinteGlobal")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskContrGlobal.Text = CStr(glbItemSelect)
            Call modRotinas.SendKeys("{Tab}", False)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Fills the name label from the typed code. An empty name means the code is unknown, so focus
    ''' goes back to the field.
    ''' </summary>
    Private Sub mskContrGlobal_Leave() Handles mskContrGlobal.Leave
        On Error GoTo TrataErro
        If Not supValidaCampo(mskContrGlobal) Then Exit Sub
        If mskContrGlobal.Text <> "" Then
            lblNmContrGlobal.Caption = ProcuraContribuinteGlobal(mskContrGlobal.Text)
            If lblNmContrGlobal.Caption = "" Then
                supSMsgBox("Contribuinte Global não cadastrado!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskContrGlobal)
                Exit Sub
            End If
        End If
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' An empty end date is not validated; funMontaSQLCertidao later defaults it to today.
    ''' </summary>
    Private Sub mskdtCertidaoFinal_Leave() Handles mskdtCertidaoFinal.Leave
        If supValidaCampo(mskdtCertidaoFinal) Then
            If mskdtCertidaoFinal.Text <> "" Then
                Call supValidaData(mskdtCertidaoFinal, mskdtCertidaoFinal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates the start date only when something was typed.
    ''' </summary>
    Private Sub mskdtCertidaoInicial_Leave() Handles mskdtCertidaoInicial.Leave
        If supValidaCampo(mskdtCertidaoInicial) Then
            If mskdtCertidaoInicial.Text <> "" Then
                Call supValidaData(mskdtCertidaoInicial, mskdtCertidaoInicial)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Picks a person, then that person's certificates. None shows a message. Exactly one fills the
    ''' number directly. Several jump to teste, where a certificate lookup returns both year and
    ''' number.
    ''' </summary>
    Private Sub mskNrCertidaoFinal_ClickButton() Handles mskNrCertidaoFinal.ButtonClick
        On Error GoTo TrataErro
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            glbSQL = "Select * from Certidao where cdPessoa = " & glbItemSelect & " "
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpCertidao) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
            If snpCertidao.EOF Then
                supSMsgBox("Não existem Certidões cadastradas para esta Pessoa!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskNrCertidaoFinal)
                snpCertidao.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            ElseIf snpCertidao.RecordCount = 1 Then
                mskNrCertidaoFinal.Text = CStr(snpCertidao!nrCertidao.Value)
                snpCertidao.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call modRotinas.SendKeys("{TAB}", False)
                Exit Sub
            Else
                ' snpCertidao stays open here; both branches after the teste lookup close it.
                GoTo teste
            End If
        Else
            supVoltaCampo(mskNrCertidaoFinal)
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
teste:
        Call funConsultaTabela("Certidao")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' supRetiraRetorno is called twice: the first result fills the year and the second the
            ' number, so the two lines must stay in this order.
            mskAnoCertidaoFinal.Text = supRetiraRetorno()
            mskNrCertidaoFinal.Text = supRetiraRetorno()
            supVoltaCampo(mskNrCertidaoFinal)
            snpCertidao.Close()
            Call modRotinas.SendKeys("{TAB}", False)

        Else
            supVoltaCampo(mskNrCertidaoFinal)
            snpCertidao.Close()
        End If


        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Makes the number range open-ended: initial 150 with an empty final becomes 150 to 9999999.
    ''' </summary>
    Private Sub mskNrCertidaoFinal_Leave() Handles mskNrCertidaoFinal.Leave
        If mskNrCertidaoInicial.Text <> "" And mskNrCertidaoFinal.Text = "" Then
            mskNrCertidaoFinal.Text = 9999999
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the final-number button, filling the initial year and number fields instead.
    ''' </summary>
    Private Sub mskNrCertidaoInicial_ClickButton() Handles mskNrCertidaoInicial.ButtonClick
        On Error GoTo TrataErro
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            glbSQL = "Select * from Certidao where cdPessoa = " & glbItemSelect & " "
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpCertidao) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
            If snpCertidao.EOF Then
                supSMsgBox("Não existem Certidões cadastradas para esta Pessoa!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskNrCertidaoInicial)
                snpCertidao.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

            ElseIf snpCertidao.RecordCount = 1 Then
                mskNrCertidaoInicial.Text = CStr(snpCertidao!nrCertidao.Value)
                snpCertidao.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call modRotinas.SendKeys("{TAB}", False)
                Exit Sub
            Else
                GoTo teste

            End If
        Else
            supVoltaCampo(mskNrCertidaoInicial)

        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
teste:
        Call funConsultaTabela("Certidao")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' First returned value goes to the year and the second to the number, in the same
            ' order as the final-number button.
            mskAnoCertidaoInicial.Text = supRetiraRetorno()
            mskNrCertidaoInicial.Text = supRetiraRetorno()
            supVoltaCampo(mskNrCertidaoInicial)
            snpCertidao.Close()
            Call modRotinas.SendKeys("{TAB}", False)

        Else
            supVoltaCampo(mskNrCertidaoInicial)
            snpCertidao.Close()

        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Tab 0 shows the filter panel. Tab 1 runs funMontaSQLCertidao and fills the grid through
    ''' SubInserenaGrid. An empty final year gets 9999 first, so the year BETWEEN condition has an
    ''' upper bound; for example, 2020 becomes 2020 to 9999.
    ''' </summary>
    Private Sub picTabs_Click(ByRef PreviousTab As Short) Handles picTabs.Click
        On Error GoTo TrataErro

        If mskAnoCertidaoInicial.Text <> "" And mskAnoCertidaoFinal.Text = "" Then
            mskAnoCertidaoFinal.Text = 9999
        End If

        Select Case picTabs.Tab

            Case 0 'ARGUMENTOS DE PESQUISA
                picArgumentos.Visible = True
                picCertidoes.Visible = False
                supVoltaCampo(mskAnoCertidaoInicial)

            Case 1 'CERTIDÕES SELECIONADAS

                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' On False, funMontaSQLCertidao has already shown the message and closed or
                ' cleared what it opened.
                If Not funMontaSQLCertidao() Then
                    Exit Sub
                End If

                ' The toggle caption is reset because the new grid starts with every element
                ' unmarked.
                cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões"
                trgCertidao.Rows = 0

                If snpCertidao.EOF Then
                    supSMsgBox("Não existem Certidões com essas informações!", vbExclamation + vbOKOnly)
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    snpCertidao.Close()
                    subLimpa_Form()
                    supVoltaCampo(mskAnoCertidaoInicial)
                    Exit Sub
                End If
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                picArgumentos.Visible = False
                picCertidoes.Visible = True
                ' Drops the previous elements and their selection flags; SubInserenaGrid then
                ' grows the array from element 1.
                ReDim locCertidao(0)
                trgCertidao.Enabled = True

                trgCertidao.Rows = 0
                Call supVoltaCampo(trgCertidao)
                ' Processes pending window events so the panel switch is painted before the grid
                ' load begins.
                Call DoEvents6()
                Call SubInserenaGrid()


                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select


        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Sets default range ends, checks that each start is not beyond its end, and refuses a person
    ''' code and a global taxpayer together. It then builds a query with one row per certificate
    ''' group, summing current and original tribute values. The HAVING filters are appended and
    ''' snpCertidao is opened. It returns True only when at least one row was found.
    ''' </summary>
    Function funMontaSQLCertidao() As Boolean
        On Error GoTo TrataErro

        'DEFAULT
        funMontaSQLCertidao = False

        If mskNrCertidaoInicial.Text <> "" And mskNrCertidaoFinal.Text = "" Then
            mskNrCertidaoFinal.Text = 9999999
        End If
        If mskdtCertidaoInicial.Text <> "" And mskdtCertidaoFinal.Text = "" Then
            ' An empty end date defaults to today, so a start date alone means from that date up
            ' to now.
            mskdtCertidaoFinal.Text = Format6(Now, "dd/mm/yyyy", 0, 0)
        End If

        'verifica argumentos
        If CDbl(Val(mskNrCertidaoInicial.Text)) > CDbl(Val(mskNrCertidaoFinal.Text)) Then
            supSMsgBox("Número da Certidão Inicial não pode ser maior que o número da Certidão Final!", vbExclamation + vbOKOnly)
            picTabs.Tab = 0
            Call supVoltaCampo(mskNrCertidaoInicial)
            Exit Function
        End If
        ' Both dates are compared as year/month/day text, so string order matches date order; for
        ' example, 2024/01/31 sorts before 2024/02/01.
        If Format6(mskdtCertidaoInicial.Text, "yyyy/mm/dd", 0, 0) > Format6(mskdtCertidaoFinal.Text, "yyyy/mm/dd", 0, 0) Then
            supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation + vbOKOnly)
            picTabs.Tab = 0
            Call supVoltaCampo(mskdtCertidaoInicial)
            Exit Function
        End If
        ' The final value has no default. Start 10 with an empty end gives 10 > 0 and is refused,
        ' so a value filter needs both ends.
        If CDbl(Val(mskvlCertidaoInicial.Text)) > CDbl(Val(mskvlCertidaoFinal.Text)) Then
            supSMsgBox("Valor da Certidão Inicial não pode ser maior que o valor da Certidão Final!", vbExclamation + vbOKOnly)
            picTabs.Tab = 0
            Call supVoltaCampo(mskvlCertidaoInicial)
            Exit Function
        End If
        'Combinação de argumentos não permitida.
        If mskCdPessoa.Text <> "" And mskContrGlobal.Text <> "" Then
            supSMsgBox("Combinação de argumentos de consulta não permitida. Informe o código da Pessoa ou o código do Contribuinte Global!", vbExclamation + vbOKOnly)
            Call subLimpa_Form()
            supVoltaCampo(mskAnoCertidaoInicial)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The selected Processo distribution columns are also grouped, which lets the process
        ' conditions in the HAVING clause reference them.
        glbSQL = "SELECT Sum (TributoDebito.vlTributo) AS SomaDevlTributo, "
        glbSQL = glbSQL & " Sum(TributoDebito.vlTributoOriginal)AS SomaDevlTributoOriginal, "
        glbSQL = glbSQL & " Certidao.cdProcesso , Certidao.cdPessoa, Certidao.inOrigemDados "
        glbSQL = glbSQL & ", Pessoa.nrContribuinteGlobal, Certidao.dtAnoCertidao, Certidao.nrCertidao "
        glbSQL = glbSQL & ", Pessoa.naPessoa, Certidao.dtEmissao, Processo.nrDistribuicao, Processo.dtDistribuicao "
        glbSQL = glbSQL & " FROM Certidao "
        glbSQL = glbSQL & " INNER JOIN Pessoa ON (Certidao.cdPessoa = Pessoa.cdPessoa) "
        ' LEFT JOIN keeps certificates with no process, which the "without process" condition
        ' needs.
        glbSQL = glbSQL & " LEFT JOIN Processo ON (Certidao.cdProcesso = Processo.cdProcesso) "
        ' Each debt line of a certificate is matched to its tribute rows on the full key: parcel,
        ' sub-debt, debt, debt year, registration, registration type, certificate number and
        ' certificate year. The pair is then linked to Certidao by certificate year and number.
        glbSQL = glbSQL & " INNER JOIN (DebitoCertidao INNER JOIN TributoDebito ON (DebitoCertidao.nrParcela = TributoDebito.nrParcela) "
        glbSQL = glbSQL & " AND (DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida) AND "
        glbSQL = glbSQL & " (DebitoCertidao.cdDivida = TributoDebito.cdDivida) AND"
        glbSQL = glbSQL & " (DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito) AND "
        glbSQL = glbSQL & " (DebitoCertidao.nrCadastro = TributoDebito.nrCadastro) AND"
        glbSQL = glbSQL & " (DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro) AND "
        glbSQL = glbSQL & " (DebitoCertidao.nrCertidao = TributoDebito.nrCertidao) AND"
        glbSQL = glbSQL & " (DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao)) ON "
        glbSQL = glbSQL & " (Certidao.nrCertidao = DebitoCertidao.nrCertidao) AND "
        glbSQL = glbSQL & " (Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao) "
        ' Groups per certificate together with its person, origin and process columns; dtEmissao
        ' appears twice in the list.
        glbSQL = glbSQL & " GROUP BY Certidao.dtAnoCertidao, Certidao.nrCertidao, "
        glbSQL = glbSQL & " Certidao.dtEmissao, Certidao.cdProcesso, Certidao.cdPessoa, "
        glbSQL = glbSQL & " Certidao.inOrigemDados, Pessoa.nrContribuinteGlobal, Pessoa.naPessoa, "
        glbSQL = glbSQL & " Certidao.dtEmissao, Processo.nrDistribuicao, Processo.dtDistribuicao "

        ' Must run after the GROUP BY is in glbSQL, because locWHERE is a HAVING clause appended
        ' at the very end.
        subFiltrosRelatorio()

        glbSQL = glbSQL & locWHERE

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpCertidao) Then
            Exit Function
        End If
        If snpCertidao.EOF Then
            Call supSMsgBox("Não há certidões a serem excluídas!", vbExclamation + vbOKOnly)
            snpCertidao.Close()
            Call supLimpaForm(Me)
            Exit Function
        End If

        funMontaSQLCertidao = True
        Exit Function
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select

    End Function
    ''' <summary>
    ''' Reads snpCertidao and collapses consecutive rows with the same year and number into one
    ''' locCertidao element, summing SomaDevlTributo. This relies on rows of one certificate
    ''' arriving next to each other. At the end it sets the grid row count to the upper bound and
    ''' closes the recordset.
    ''' </summary>
    Public Sub SubInserenaGrid()
        Dim locAnoCertidao As Short, locnrCertidao As Integer
        Dim locToTalDebito As Double
        Dim locPrimeiraExecucao As Boolean = True

        locToTalDebito = 0
        ';REDIM LOCCERTIDAO PARA UMA POSICAO MAIS 
        ReDim Preserve locCertidao(1)
        locContador = 1

        ' Trace: rows (2023, 10, 100), (2023, 10, 50), (2023, 11, 30) give element 1 with 150 and
        ' element 2 with 30; the grid then has 2 rows.
        Do While Not snpCertidao.EOF

            '; Se a certidao anterior for diferente da certidao tabela DebitoCertidao
            If locPrimeiraExecucao = False AndAlso (locAnoCertidao <> snpCertidao!dtAnoCertidao.Value Or locnrCertidao <> snpCertidao!nrCertidao.Value) Then
                'GRAVA AS INFORMACOES DA CERTIDAO ANTERIOR

                'grava o total dos débitos certidao anterior ao GRID.
                locCertidao(locContador).vlCertidao = locToTalDebito
                locToTalDebito = 0 ' zera o totalizador
                locContador = locContador + 1 ' incrementa ou passa para a próxima linha
                ReDim Preserve locCertidao(UBound6(locCertidao, 1) + 1) ' bota mais uma posição no vetor de certidões
            End If

            'GRAVA AS INFORMACÕES DA CERTIDAO ATUAL
            locCertidao(locContador).cdPessoa = snpCertidao!cdPessoa.Value
            ' These fields are rewritten on every row of a group, so the group's last row leaves
            ' its values.
            locCertidao(locContador).AnoCertidao = snpCertidao!dtAnoCertidao.Value
            locCertidao(locContador).dtCertidao = snpCertidao!dtEmissao.Value
            locCertidao(locContador).nmPessoa = snpCertidao!naPessoa.Value
            locCertidao(locContador).nrCertidao = snpCertidao!nrCertidao.Value
            locCertidao(locContador).inOrigemDados = snpCertidao!inOrigemDados.Value
            locToTalDebito = locToTalDebito + snpCertidao!SomaDevlTributo.Value
            'Atualiza os valores assegurando a próxima verificação
            locAnoCertidao = CShort(snpCertidao!dtAnoCertidao.Value)
            locnrCertidao = snpCertidao!nrCertidao.Value

            locPrimeiraExecucao = False ' havendo alguma certidão já não é mais a primeira execução

            'Efetua a movimentação
            snpCertidao.MoveNext()
        Loop
        'grava o total dos débitos certidao anterior ao GRID.
        locCertidao(locContador).vlCertidao = locToTalDebito
        ' Rows equals the upper bound, so grid row n reads locCertidao(n) in Fetch and
        ' ValidateCell.
        trgCertidao.Rows = UBound6(locCertidao, 1)
        snpCertidao.Close()


    End Sub
    ''' <summary>
    ''' The grid asks for each cell's text, and Row indexes locCertidao directly. Columns 1 to 6
    ''' return the selection flag, year, number, issue date, name and summed total; any other column
    ''' gets no value.
    ''' </summary>
    Private Sub trgCertidao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCertidao.Fetch
        On Error GoTo TrataErro
        Select Case col
            Case 1
                Value = CStr(locCertidao(Row).inSelecionado)
            Case 2
                Value = CStr(locCertidao(Row).AnoCertidao)
            Case 3
                Value = CStr(locCertidao(Row).nrCertidao)
            Case 4
                Value = locCertidao(Row).dtCertidao
            Case 5
                Value = locCertidao(Row).nmPessoa
            Case 6
                Value = CStr(locCertidao(Row).vlCertidao)
        End Select

        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Only column 1 is copied back; the cell text is converted to Boolean when stored. This flag
    ''' is what cmdExclui_Click counts and deletes.
    ''' </summary>
    Private Sub trgCertidao_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgCertidao.CellValidate
        On Error GoTo TrataErro
        Select Case col
            Case 1
                locCertidao(Row).inSelecionado = Value
        End Select
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Para Sair da Rotina
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

End Class
