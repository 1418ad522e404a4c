' Handles the agenda form's field-exit, lookup-button and toolbar events for court division, legal
' process and appointment query and deletion. Lookups run SQL through supCreateRecordset into
' shared recordset fields. Choices pass through the global glbItemSelect, which is set before and
' read right after each funConsultaTabela call, so a later call overwrites the earlier choice.
' Confirming a process fills the distribution-number label and rebuilds the appointment-type
' combo. Each handler ends in an error block where supVerificaErro's result picks between retrying
' the failing statement and clearing the form.
Imports LannoLia

Partial Friend Class frmAgenda
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Caption shows the chosen period text built by the Consulta handler when a date range is
    ''' used.
    ''' </summary>
    Public WithEvents lblDtCalendario As PrilaLio.SULabel
    ''' <summary>
    ''' Caption holds the value returned by funProcuraNrDistribuicao for the confirmed process code.
    ''' </summary>
    Public WithEvents lblnrDistribuicao As PrilaLio.SULabel
    ''' <summary>
    ''' Accepts either a process code or a distribution number, since the Leave handler matches the
    ''' typed text against both columns.
    ''' </summary>
    Public WithEvents mskcdProcessoFrame As PrilaLio.BravoVex


    ''' <summary>
    ''' The division code only makes sense together with an organ code, so an empty organ clears the
    ''' division instead of validating it; a found division name is not displayed here, only its
    ''' absence is reported.
    ''' </summary>
    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave
        On Error GoTo Trata_Erro

        Dim nmVara As String = ""

        If supValidaCampo(mskcdVara) = False Then Exit Sub

        If mskcdVara.Text <> "" Then

            If supCampoPreenchido(mskcdOrgao) = False Then
                mskcdVara.Text = ""
                Exit Sub
            End If

            nmVara = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)


            If nmVara = "" Then

                Call supSMsgBox("Vara não cadastrada!", 48)
                Call supVoltaCampo(mskcdVara)

                Exit Sub

            End If

        End If

        Exit Sub

Trata_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' Result 1 resumes at the statement that failed; result 2 clears the whole form; any other
        ' value falls through to End Sub.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

    End Sub


    ''' <summary>
    ''' Two-step lookup: the user first picks a person, then the processes linked to that person
    ''' through PessoaProcesso are listed. Zero rows report an error, one row is filled in directly,
    ''' and several rows open a second picker.
    ''' </summary>
    Private Sub mskcdProcessoframe_ClickButton() Handles mskcdProcessoFrame.ButtonClick
        On Error GoTo Trata_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("Pessoa")

        ' An empty glbItemSelect after the picker is treated as no person chosen.
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            glbSQL = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
            ' Val turns the selection into a number, so non-numeric text becomes 0 and finds no
            ' rows.
            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & Val(glbItemSelect) & " "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            If snpProcesso.EOF Then
                snpProcesso.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Call supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", 48)
                Call supVoltaCampo(mskcdProcessoFrame)
                Exit Sub
            Else
                ' With a single match the code is filled in and a TAB is sent so focus moves on,
                ' which in turn runs this field's Leave handler.
                If snpProcesso.RecordCount = 1 Then
                    mskcdProcessoFrame.Text = CStr(Val(snpProcesso("cdProcesso").Value))
                    Call supVoltaCampo(mskcdProcessoFrame)

                    snpProcesso.Close()

                    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                    Call SendKeys("{TAB}", False)
                    Exit Sub
                Else
                    ' This second picker replaces glbItemSelect, so the person code chosen above
                    ' is no longer available after this call.
                    Call funConsultaTabela("Processo")

                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        mskcdProcessoFrame.Text = CStr(Val(CStr(glbItemSelect)))
                        Call snpProcesso.Close()
                        Call SendKeys("{TAB}", False)
                    Else
                        Call snpProcesso.Close()
                        Call supVoltaCampo(mskcdProcessoFrame)
                    End If
                End If
            End If
        Else
            Call supVoltaCampo(mskcdProcessoFrame)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

    End Sub

    Private Sub mskcdProcessoframe_Leave() Handles mskcdProcessoFrame.Leave

        On Error GoTo Trata_Erro

        ' Leaving the field confirms the entry and, for a non-empty value, rebuilds the
        ' appointment-type list; an empty field disables both combos.
        If supValidaCampo(mskcdProcessoFrame) = False Then Exit Sub

        If mskcdProcessoFrame.Text <> "" Then

            glbSQL = "Select * from Processo where cdProcesso = " & Val(mskcdProcessoFrame.Text)
            ' The text is also compared as a quoted string with embedded quotes doubled. Example:
            ' typing 0001234-56 gives Val 1234, so a process with code 1234 and another with that
            ' distribution number can both match, sending the flow to the picker below.
            glbSQL = glbSQL & " OR nrDistribuicao = " & Chr(34) & Replace(mskcdProcessoFrame.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                Exit Sub
            End If

            If snpProcesso.EOF Then
                lblnrDistribuicao.Caption = ""
                snpProcesso.Close()
                Call supSMsgBox("Processo não cadastrado!", 48)
                Call supVoltaCampo(mskcdProcessoFrame)

                Exit Sub
            Else
                If snpProcesso.RecordCount > 1 Then
                    ' The typed text is stored in the global before the call, and on return the
                    ' global holds the chosen process, or empty when the choice was abandoned.
                    glbItemSelect = mskcdProcessoFrame.Text
                    Call funConsultaTabela("Processo_Distribuicao")
                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        mskcdProcessoFrame.Text = CStr(Val(CStr(glbItemSelect)))
                    Else
                        snpProcesso.Close()
                        Call supVoltaCampo(mskcdProcessoFrame)
                        Exit Sub
                    End If
                Else
                    ' Whatever was typed, a number or a distribution number, is replaced by the
                    ' numeric process code of the single match.
                    mskcdProcessoFrame.Text = CStr(Val(snpProcesso("cdProcesso").Value))
                End If
            End If

            snpProcesso.Close()

            lblnrDistribuicao.Caption = funProcuraNrDistribuicao(mskcdProcessoFrame.Text)
        End If

        cboTipoCompromisso.Clear()
        cboCompromisso.Clear()

        ' The field is empty here only when it was empty on entry, because every lookup path above
        ' either exits or writes a numeric code.
        If mskcdProcessoFrame.Text = "" Then
            cboTipoCompromisso.Enabled = False
            cboCompromisso.Enabled = False

            Exit Sub
        Else
            cboTipoCompromisso.Enabled = True
            cboCompromisso.Enabled = True
        End If

        ' ItemData carries the type codes 1 and 2; code 3 is added only when
        ' funPossuiIntegracaoSAJ returns True. ListIndex 0 preselects the first entry.
        cboTipoCompromisso.AddItem("Prazo")
        cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 1

        cboTipoCompromisso.AddItem("Audiência")
        cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 2

        If funPossuiIntegracaoSAJ() Then

            cboTipoCompromisso.AddItem("Intimação")
            cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 3

        End If

        cboTipoCompromisso.ListIndex = 0

        Call supVoltaCampo(cboTipoCompromisso)

        Exit Sub

Trata_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        On Error GoTo Trata_Erro

        ' A query request is ignored while focus sits in the process or person field.
        If GetFocus() = mskcdProcesso.hWnd Then
            Exit Sub
        End If

        If GetFocus() = mskcdPessoa.hWnd Then
            Exit Sub
        End If

        Call subLimpaNovoCompromisso()

        ' The agenda array and grid are emptied before reloading so rows from an earlier query
        ' never remain.
        ReDim locAgenda(0)

        trgAgenda.Rows = 0

        Call trgAgenda.Refresh()

        ' Index 0 queries the single calendar day; the date string is built without zero padding,
        ' so day 5 of month 3 becomes 5/3/ followed by the year. Column 2 is hidden for one day
        ' and shown for a range.
        If cmbPeriodo.ListIndex = 0 Then
            Call Calendario_DateClick(Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year)
            trgAgenda.ColumnVisible(2) = False
        Else
            If mskdtinicial.Text = "" Then
                Call supSMsgBox("Informe a data inicial!", 48)
                Call supVoltaCampo(mskdtinicial)
                Exit Sub
            End If
            If mskdtfinal.Text = "" Then
                Call supSMsgBox("Informe a data final!", 48)
                Call supVoltaCampo(mskdtfinal)
                Exit Sub
            End If
            lblDtCalendario.Caption = "Período informado de " & mskdtinicial.Text & " a " & mskdtfinal.Text

            trgAgenda.ColumnVisible(2) = True
        End If


        ' When funRecuperaAgenda returns False, column 2 is made visible again whatever the period
        ' choice.
        If funRecuperaAgenda() = False Then
            trgAgenda.ColumnVisible(2) = True
        End If

        Exit Sub

Trata_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo Trata_Erro

        ' Both permission checks run under the general handler before the agenda-specific handler
        ' takes over.
        If supPermiteExclusao(Me, False, True) = False Then Exit Sub

        If supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") = False Then Exit Sub

        On Error GoTo Trata_Erro_Agenda

        glbSQL = "SELECT inManutencao FROM AgendaAutorizacao "
        glbSQL = glbSQL & " INNER JOIN AgendaCustomizacao "
        glbSQL = glbSQL & " ON Agendaautorizacao.cdPessoaAutorizada = AgendaCustomizacao.cdPessoa "
        glbSQL = glbSQL & " Where AgendaCustomizacao.cdPessoa = " & locCdPessoaAgenda
        ' Looks up the authorization linking the current user as authorized person to the agenda
        ' owner typed in mskcdPessoa; only a row with inManutencao equal to N blocks deletion, so
        ' no row at all lets it proceed.
        glbSQL = glbSQL & " And Agendaautorizacao.cdPessoaAgenda = " & Val(mskcdPessoa.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgendaAutorizada) Then
            Exit Sub
        End If

        If Not snpAgendaAutorizada.EOF Then
            If snpAgendaAutorizada("inManutencao").Value = "N" Then
                Call supSMsgBox("Você não tem permissão de excluir a agenda desta pessoa. Verifique a Customização da Agenda!", 48)
                snpAgendaAutorizada.Close()
                Call supLimpaForm(Me)
                Exit Sub
            End If
        End If

        snpAgendaAutorizada.Close()

        ' The global array is built before frmAgendaExclusao is shown, and the form is cleared
        ' right after the exclusion form opens.
        Call subMontaArrayGlobal()

        frmAgendaExclusao.Show()

        Call supLimpaForm(Me)

        Exit Sub


Trata_Erro_Agenda:

        ' Unlike the general handler, this one does not reset the mouse pointer.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

                Exit Sub

        End Select

    End Sub

End Class
