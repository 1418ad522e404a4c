' Part of the appointment agenda form: it writes section and column headers into a spreadsheet
' report, clears the form, deletes the selected appointment, loads the form and computes the next
' appointment code. The grid trgAgenda mirrors the array locAgenda, which is used from index 1
' with slot 0 left empty, so the grid's row count always equals the array's upper bound. Report
' output moves the shared row cursor locLinha forward through the supXLS helpers. Form_Load stores
' the user's linked person in locCdPessoaAgenda, and LimpaForm then uses it as the default person.
' Form_Load must fill the combos before calling LimpaForm, because LimpaForm selects fixed list
' positions in them.
Option Strict Off
Option Explicit On

Imports LannoLia

Partial Friend Class frmAgenda
    Inherits PrilaLio.SUForm

    ' VARIAVEIS LOCAIS

    Public WithEvents lblnaPessoa As PrilaLio.SULabel

    ''' <summary>
    ''' Writes the header for one group of appointments from the current snpAgenda row and moves
    ''' locLinha past it. The title is written only on the first call, when locImprimirCabecalho is
    ''' 1; later calls may start a new page first.
    ''' </summary>
    Public Sub ImprimeCabecalho()
        ' Rotina auxiliar para impressão de cabeçalhos e rodapés

        Try
            ' Checks whether two more rows would cross a page boundary. For example, with 50 lines
            ' per page and locLinha 49, Int(49/50)=0 but Int(51/50)=1, so a new page starts; with
            ' locLinha 10, both give 0 and no new page starts.
            loctotPaginasAtual = CShort(Int(locLinha / glbnrLinhasPorPagina))
            loctotPaginasFutur = CShort(Int((locLinha + 2) / glbnrLinhasPorPagina))

            If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
                Call supXLSNovaPagina(locLinha)
            End If

            If locImprimirCabecalho = 1 Then
                Call supXLSImprimeCelula("Agenda de Compromissos", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 8)
                Call supXLSPulaLinha(2, locLinha)
            End If

            ' When glbAgendaQuebra is 0, every group after the first starts on its own page.
            If glbAgendaQuebra = 0 AndAlso locImprimirCabecalho = 2 Then
                Call supXLSNovaPagina(locLinha)
            End If

            ' Marks the title as printed, so later calls skip it and are eligible for the page
            ' break above.
            locImprimirCabecalho = 2
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 8)
            Call supXLSPulaLinha(2, locLinha)
            If glbAgendaClassificacao = 0 Then
                ' Rebuilds the date from its day, month and year, which drops any time part. The
                ' backslashes make "de" literal, so a 5 March date prints as "5 de" plus the
                ' locale's month name, then "de" and the year.
                Call supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(VBLibrary.VB6Methods.CDate6(DateAndTime.Day(snpAgenda.Item("dtCompromisso").Value) & "/" & Month(snpAgenda.Item("dtCompromisso").Value) & "/" & Year(snpAgenda.Item("dtCompromisso").Value)), "d \de mmmm \de yyyy", 0, 0), locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, "", enuIndiceCores.VERMELHO)
            Else
                ' Any classification value other than 0 groups the report by person, so the group
                ' label is the person's name.
                Call supXLSImprimeCelula(ProcuraPessoa(snpAgenda.Item("cdPessoa").Value), locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO, "", enuIndiceCores.VERMELHO)
            End If
            Call supXLSPintaCelulas(locLinha, 1, locLinha, 8, enuIndiceCores.CINZA_25)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 8)
            Call supXLSPulaLinha(1, locLinha)

            Call supXLSImprimeCelula("Data", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula("Hora", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula("Desc. do Compromisso", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)

            Call supXLSImprimeCelula("Responsável", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
            ' Type "1" appointments get four rows of process-related column headings; every other
            ' type gets only an extra "Situação" row.
            If snpAgenda.Item("inTipoCompromisso").Value = "1" Then

                Call supXLSImprimeCelula("Processo", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Autor/Apelante Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("Situação", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Distribuição", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Réu/Apelado Principal", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("Tipo de Compromisso", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Dt. Inclusão", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Órgão", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("Desc. do Tipo Compromisso", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Dt. Distribuição", locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Vara", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
                ' Paints the five heading rows blue: the Data/Hora row plus the four rows written
                ' above, which is why it starts at locLinha - 4.
                Call supXLSPintaCelulas(locLinha - 4, 1, locLinha, 8, enuIndiceCores.AZUL)
            Else

                Call supXLSPulaLinha(1, locLinha)
                Call supXLSImprimeCelula("Situação", locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)

                ' Covers the three heading rows (Data/Hora, Responsável, Situação), hence locLinha
                ' - 2.
                Call supXLSPintaCelulas(locLinha - 2, 1, locLinha, 8, enuIndiceCores.AZUL)
            End If

            Call supXLSPulaLinha(2, locLinha)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new search: clears it, reloads today's appointments, re-enables the
    ''' person and process codes, and puts focus on the person field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro

        Call LimpaForm()
        Calendario_DateClick(Now)
        mskcdPessoa.Enabled = True
        mskcdProcesso.Enabled = True
        Call supVoltaCampo(mskcdPessoa)

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' The handler follows supVerificaErro: 2 clears the whole form, 1 retries the failing
        ' statement with Resume, and any other value just leaves the routine.
        Select Case supVerificaErro(Err)
            Case 2
                Call supLimpaForm(Me)
            Case 1
                Resume
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the grid's selected appointment from the database, then removes it from locAgenda so
    ''' the grid stays in step without a new query.
    ''' </summary>
    Private Sub ExcluiLinha()
        ' Excluir compromisso da Agenda

        On Error GoTo trata_erro

        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

        ' The key comes from the array entry at the grid's RowIndex, which is correct only because
        ' array slots line up 1-to-1 with grid rows.
        glbSQL = String.Format("DELETE FROM Agenda WHERE cdAgenda = {0}", locAgenda(Me.trgAgenda.RowIndex).cdAgenda)

        ' If the delete fails, the routine exits here and the array and grid are left unchanged.
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

        ' Shifts each later entry down one slot over the removed one. With 3 rows and row 2
        ' deleted, the loop runs only for 3, copying entry 3 into slot 2. Only these eight fields
        ' are copied, so any field added to the entry type must be added here.
        For locContador = (Me.trgAgenda.RowIndex + 1) To Me.trgAgenda.Rows
            locAgenda(locContador - 1).inbaixado = locAgenda(locContador).inbaixado
            locAgenda(locContador - 1).cdAgenda = locAgenda(locContador).cdAgenda
            locAgenda(locContador - 1).dtAgenda = locAgenda(locContador).dtAgenda
            locAgenda(locContador - 1).hrAgenda = locAgenda(locContador).hrAgenda
            locAgenda(locContador - 1).cdPessoa = locAgenda(locContador).cdPessoa
            locAgenda(locContador - 1).inTipoCompromisso = locAgenda(locContador).inTipoCompromisso
            locAgenda(locContador - 1).cdProcesso = locAgenda(locContador).cdProcesso
            locAgenda(locContador - 1).dsCompromisso = locAgenda(locContador).dsCompromisso
        Next locContador

        ' Drops the now-duplicated last slot; the grid's row count is then reset to the new upper
        ' bound (2 in the example above).
        ReDim Preserve locAgenda(VBLibrary.VB6ArrayMethods.UBound6(locAgenda, 1) - 1)
        Me.trgAgenda.Rows = VBLibrary.VB6ArrayMethods.UBound6(locAgenda, 1)
        Call Me.trgAgenda.Refresh(0)

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 2
                Call supLimpaForm(Me)
            Case 1
                Resume
        End Select
    End Sub

    ''' <summary>
    ''' Refuses to open unless the logged-in user is linked to a person and that person has an
    ''' agenda customization; otherwise it loads today's agenda, or the appointment requested by the
    ''' agenda query when glbChamouConsultaAgenda is set.
    ''' </summary>
    Private Sub Form_Load()
        Dim snpPessoaUsuario As VBLibrary.DAORecordset

        Try
            Call subPoeHelpContexIdObjetos((Me))

            lblnaPessoa.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblnrDistribuicao.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lbldsAssunto.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lbldsTipo.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lbldsArea.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblnmAutor.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblnmReu.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblDsCompromisso.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblDistribuicao.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblOrgao.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblVara.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
            lblDtCalendario.BackColor = SystemColors.ActiveCaption

            supAtribuiPermissaoBotoes(Me)

            ' Centers the form inside the MDI parent window.
            Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
            Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

            Call Me.cboTipoCompromisso.AddItem("", -1)
            Call Me.cboCompromisso.AddItem("", -1)

            Call cboCompromissoFiltro.AddItem("", -1)
            Call cboCompromissoFiltro.AddItem("Legal", -1)
            Call cboCompromissoFiltro.AddItem("Não Legal", -1)

            Call Me.cmbSituacao.AddItem("Ambos", -1)
            Call Me.cmbSituacao.AddItem("Em aberto", -1)
            Call Me.cmbSituacao.AddItem("Baixado", -1)

            Call Me.cmbSituacaoFrame.AddItem("Em aberto", -1)
            Call Me.cmbSituacaoFrame.AddItem("Baixado", -1)

            Call Me.cmbPeriodo.AddItem("Data Fixa", -1)
            Call Me.cmbPeriodo.AddItem("Informado", -1)

            fraNovoCompromisso.Left = 2760
            fraNovoCompromisso.Top = 3520

            fraResponsavel.Left = 2760
            fraResponsavel.Top = 3520

            fraProcesso.Left = 2760
            fraProcesso.Top = 4320

            ' Finds the person linked to the logged-in user; that person becomes the default owner
            ' of the agenda.
            glbSQL = "SELECT PessoaUsuario.cdPessoa, Pessoa.naPessoa FROM PessoaUsuario"
            glbSQL &= " INNER JOIN Pessoa ON PessoaUsuario.cdPessoa = Pessoa.cdPessoa"
            glbSQL &= String.Format(" WHERE PessoaUsuario.cdUsuario = {0}", glbCdUsuario)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaUsuario) Then Exit Sub

            If snpPessoaUsuario.EOF Then
                Call supSMsgBox("Para se ter acesso a esta função, é necessário que usuário logado " & Trim(ProcuraUsuario(glbCdUsuario)) & " esteja vinculado a uma pessoa. Este vínculo pode ser feito através da função ""Suporte/Parâmetros PC/Vincula Pessoa x Usuário"".", 48)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                ' Closing is posted with BeginInvoke so the form unloads after Form_Load has
                ' returned, not in the middle of it.
                BeginInvoke(Sub() VBLibrary.VB6Methods.Unload6(Me))
                Exit Sub
            End If

            locCdPessoaAgenda = snpPessoaUsuario.Item("cdPessoa").Value
            lblnaPessoa.Caption = snpPessoaUsuario.Item("naPessoa").Value

            glbSQL = String.Format("SELECT 1 FROM AgendaCustomizacao WHERE cdPessoa = {0}", snpPessoaUsuario.Item("cdPessoa").Value)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustomizacaoAgenda) Then Exit Sub

            ' Only checks that a customization row exists; its contents are not read here.
            If snpCustomizacaoAgenda.EOF Then
                Call supSMsgBox("Para se ter acesso a esta função, é necessário que a Agenda do usuário logado " & Trim(ProcuraUsuario(glbCdUsuario)) & " seja customizada. Este procedimento pode ser feito através da função ""Suporte/Parâmetros PC/Customização da Agenda"".", 48)
                snpCustomizacaoAgenda.Close()
                BeginInvoke(Sub() VBLibrary.VB6Methods.Unload6(Me))
                Exit Sub
            End If

            snpPessoaUsuario.Close()
            snpCustomizacaoAgenda.Close()

            ' LimpaForm runs only after the combos are filled and locCdPessoaAgenda is set, since
            ' it depends on both.
            Call LimpaForm()

            If glbChamouConsultaAgenda Then
                mskcdPessoa.Text = glbPessoa
                lblnaPessoa.Caption = ProcuraPessoa((mskcdPessoa.Text))
                ' Tab moves focus out of the person field, and DoEvents lets the resulting events
                ' run before the calendar is loaded for glbData.
                Call SendKeys("{TAB}", False)
                Call VBLibrary.VB6Methods.DoEvents6()
                Call Calendario_DateClick(glbData)
                ' Looks for the appointment whose date and hour match the ones passed in; if
                ' several match, the loop keeps going and the last match stays selected.
                For locContador = 1 To VBLibrary.VB6ArrayMethods.UBound6(locAgenda, 1)
                    If glbData = locAgenda(locContador).dtAgenda And glbHora = locAgenda(locContador).hrAgenda Then
                        Me.trgAgenda.RowIndex = locContador
                        ' Process details are loaded only when the appointment has a positive
                        ' process code; otherwise the process labels are blanked.
                        If locAgenda(locContador).cdProcesso > 0 Then
                            glbSQL = "SELECT cdprocesso, nrDistribuicao, dtdistribuicao, cdarea, "
                            glbSQL &= " cdTipoAcao, cdAssunto, cdOrgao, cdVara "
                            glbSQL &= " FROM Processo "
                            glbSQL = glbSQL & " WHERE cdProcesso = " & locAgenda(locContador).cdProcesso
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub
                            Call MostraDados()
                            snpProcesso.Close()
                        Else
                            lbldsArea.Caption = ""
                            lbldsTipo.Caption = ""
                            lbldsAssunto.Caption = ""
                            lblnmAutor.Caption = ""
                            lblnmReu.Caption = ""
                        End If
                        lblDsCompromisso.Caption = locAgenda(locContador).dsCompromisso
                    End If
                Next locContador
            Else
                Call Calendario_DateClick(Now)
            End If

            trgAgenda.HasPopUpMenu = True
            Call trgAgenda.MenuAddItem("Alterar", 0, True, True)
            Call trgAgenda.MenuAddItem("Excluir", 0, True, True)

        Catch ex As Exception
            ' Clears the request flag so a failed load does not repeat the lookup the next time
            ' the form opens; every error case then leaves the routine.
            glbChamouConsultaAgenda = False

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            Select Case supVerificaErro(Err)
                Case 1
                    Exit Sub

                Case 2
                    Call supLimpaForm(Me)
                    Exit Sub

                Case Else
                    Exit Sub
            End Select
        End Try
    End Sub

    ''' <summary>
    ''' Resets all fields, filters and flags to their defaults and empties the appointment list and
    ''' grid.
    ''' </summary>
    Private Sub LimpaForm()
        On Error GoTo trata_erro

        ' The person field falls back to the user's linked person from Form_Load, not to blank.
        mskcdPessoa.Text = locCdPessoaAgenda
        mskcdProcesso.Text = ""
        mskcdProcessoFrame.Text = ""
        mskcdOrgao.Text = ""
        mskcdVara.Text = ""
        lblnaPessoa.Caption = ProcuraPessoa(mskcdPessoa.Text)
        lblnrDistribuicao.Caption = ""
        mskdtinicial.Text = ""
        mskdtfinal.Text = ""
        mskdtinicial.Enabled = False
        mskdtfinal.Enabled = False
        locTipoAtualizacao = ""
        ' List positions follow the order the items are added in Form_Load: "Em aberto" for both
        ' status combos, "Data Fixa" for the period (so the date range stays disabled), and the
        ' blank filter entry.
        Me.cmbSituacao.ListIndex = 1
        Me.cmbSituacaoFrame.ListIndex = 0
        Me.cmbPeriodo.ListIndex = 0
        Me.cboCompromissoFiltro.ListIndex = 0
        locFechaFrameCompromisso = False
        locUPDATE = False
        locPermissaoNegada = False
        glbLinhaSelecionada = 0

        Call subLimpaNovoCompromisso()

        ' An upper bound of 0 means no appointments, because slot 0 is never used.
        ReDim locAgenda(0)
        Me.trgAgenda.Rows = 0
        Call Me.trgAgenda.Refresh(0)

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 2
                Call supLimpaForm(Me)
            Case 1
                Resume
        End Select
    End Sub

    ''' <summary>
    ''' Returns one more than the largest cdAgenda in the table, or 1 when the table has no rows and
    ''' MAX returns null. For example, a maximum of 41 gives 42.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        On Error GoTo trata_erro

        ProxSequencia = 1
        ' A positive return from this call is treated as a failure and turned into error 32000,
        ' which sends control to the handler; the result is then read from glbSnapShot.
        If supCreateRecordset("Select Max(cdAgenda) as MaxCdAgenda from Agenda ", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then Err.Raise(32000)

        If Not IsNull(glbSnapShot.Item("MaxcdAgenda")) Then ProxSequencia = glbSnapShot.Item("MaxcdAgenda").Value + 1
        glbSnapShot.Close()
        Exit Function

trata_erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' With code 1, Resume runs the statement that raised the error again, so a failed query is
        ' retried.
        Select Case supVerificaErro(Err)
            Case 2
                Call supLimpaForm(Me)
            Case 1
                Resume
        End Select
    End Function

End Class
