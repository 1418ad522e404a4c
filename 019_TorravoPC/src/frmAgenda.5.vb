' Code for an agenda form that looks up and lists appointments from the database, and validates
' the person, process and date fields that filter them. funRecuperaAgenda builds one SQL query
' from the person field (or the list of people whose agendas may be viewed), the process, órgão,
' vara, period, status and type filters. It copies the rows into locAgenda and sizes trgAgenda to
' match. The person field's button and Leave handlers check authorization in AgendaAutorizacao and
' then refresh through Calendario_DateClick. Shared state passes through globals: glbSql,
' glbItemSelect, glbChamouConsultaAgenda and the snapshot recordsets, which each routine opens and
' closes itself.
Imports PrilaLio
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support
Partial Friend Class frmAgenda
	Inherits PrilaLio.SUForm
	
	''' <summary>
	''' Fills the process frame labels from the current row of snpProcesso, so snpProcesso must be
	''' open and positioned on a record. It also reads that process's people to find the names shown
	''' as author and defendant.
	''' </summary>
	Private Sub MostraDados()
		
		On Error GoTo msgErro
		'Locais que mantêm informações sobre o processo selecionado
		lbldsArea.Caption = ProcuraArea(snpProcesso("cdarea").value)
		lbldsTipo.Caption = ProcuraTipoAcao(snpProcesso("cdarea").value, snpProcesso("cdtipoacao").value)
		lbldsAssunto.Caption = ProcuraAssunto(snpProcesso("cdarea").value, snpProcesso("cdtipoacao").value, snpProcesso("cdassunto").value)
		 
		' When cdOrgao is null the órgão label is not touched and keeps whatever it showed before.
		If Not IsNull(snpProcesso("cdOrgao")) Then
			lblOrgao.Caption = ProcuraOrgao(snpProcesso("cdOrgao").value)
		End If
		
		If Not IsNull(snpProcesso("cdOrgao")) And Not IsNull(snpProcesso("cdOrgao")) Then
			' The vara label is cleared first, so a process without cdVara shows nothing rather
			' than the previous process's vara.
			lblVara.Caption = ""
			If Not IsNull(snpProcesso("cdVara")) Then
				lblVara.Caption = ProcuraVara(snpProcesso("cdOrgao").value, snpProcesso("cdVara").value)
			End If
		End If
		
		
		
		'Pesquisando as pessoas do processo aqui
		glbSql = "SELECT PessoaProcesso.cdProcesso, PessoaProcesso.inTipoPessoa, Pessoa.nmPessoa, PessoaProcesso.inPrincipalPessoa "
		glbSql = glbSql & "FROM Pessoa INNER JOIN PessoaProcesso ON "
		glbSql = glbSql & "Pessoa.cdPessoa = PessoaProcesso.cdPessoa "
		glbSql = glbSql & " Where PessoaProcesso.cdProcesso = " & snpProcesso("cdProcesso").value
		' If the recordset cannot be created, the sub leaves without setting the author,
		' defendant, frame caption or distribution labels.
		If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then Exit Sub
		
		While Not snpPessoaProcesso.EOF
			
			' Rows with type 1, or type 14 marked principal "S", fill the author label. Each match
			' overwrites the last one, so the last matching row read wins.
			If snpPessoaProcesso("inTipoPessoa").value = 1 Or (snpPessoaProcesso("inTipoPessoa").value = 14 And snpPessoaProcesso("inPrincipalPessoa").value = "S") Then
				lblnmAutor.Caption = snpPessoaProcesso("nmPessoa").value
			End If
			
			' Same rule for the defendant label, with types 2 and 15.
			If snpPessoaProcesso("inTipoPessoa").value = 2 Or (snpPessoaProcesso("inTipoPessoa").value = 15 And snpPessoaProcesso("inPrincipalPessoa").value = "S") Then
				lblnmReu.Caption = snpPessoaProcesso("nmPessoa").value
			End If
			
			snpPessoaProcesso.MoveNext()
			
		End While
		snpPessoaProcesso.Close()
		
		fraProcesso.Caption = "Informações do Processo " & snpProcesso("cdProcesso").value
		
		' Distribution date and number are joined as "date - number".
		lblDistribuicao.Caption = snpProcesso("dtDistribuicao").value & " - " & snpProcesso("nrDistribuicao").value
		
		Exit Sub
		
' Shared error pattern: supVerificaErro decides the outcome. vbOK retries the failing line with
' Resume, vbCancel clears the form, and any other answer simply ends the routine.
msgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short)
	End Sub
	
	Private Sub mskcdPessoa_ClickButton() Handles mskcdPessoa.ButtonClick
		
		On Error GoTo msgErro
		' glbItemSelect is seeded with locCdPessoaAgenda before the "Pessoa_Agenda" lookup. A
		' non-empty value afterwards is taken as the chosen person code.
		glbItemSelect = locCdPessoaAgenda
		funConsultaTabela("Pessoa_Agenda")
		If Not String.IsNullOrEmpty(glbItemSelect) Then
			mskcdPessoa.Text = CStr(glbItemSelect)
			' Sending TAB moves focus off the field, which brings mskcdPessoa_Leave into play to
			' validate the chosen code.
			SendKeys("{TAB}", False)
		End If
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		' Refreshes the agenda for today, then clears the flag that mskcdPessoa_Leave checks.
		Call Calendario_DateClick(Now)
		glbChamouConsultaAgenda = False
		
		Exit Sub
		
msgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Sub
	
	Private Sub mskcdPessoa_Leave() Handles mskcdPessoa.Leave
		
		On Error GoTo msgErro
		' If focus is still on the field itself, nothing is validated yet.
		If GetFocus() = mskcdPessoa.hWnd Then Exit Sub
		If Not supValidaCampo(mskcdPessoa) Then Exit Sub
		
		' A code of zero is treated as no person, which falls to the "all authorized people"
		' branch below.
		If mskcdPessoa.Text = 0 Then mskcdPessoa.Text = ""
		
		If mskcdPessoa.Text <> "" Then
			lblnaPessoa.Caption = ProcuraPessoa(mskcdPessoa.Text)
			If lblnaPessoa.Caption = "" Then
				supSMsgBox("Pessoa não cadastrada!", vbExclamation)
				LimpaForm()
				supVoltaCampo(mskcdPessoa)
				Exit Sub
			Else
				' Typing a code other than locCdPessoaAgenda needs an AgendaAutorizacao row. That
				' row must have locCdPessoaAgenda as the authorized person and the typed code as
				' the agenda owner. With no such row, the form is cleared and focus returns to the
				' field.
				If mskcdPessoa.Text <> locCdPessoaAgenda Then
					glbSql = "SELECT AgendaAutorizacao.cdPessoaAgenda, " ' Campo para validação
					glbSql = glbSql & " AgendaAutorizacao.cdPessoaAutorizada , Pessoa.naPessoa "
					glbSql = glbSql & " FROM (AgendaCustomizacao "
					glbSql = glbSql & " INNER JOIN Pessoa "
					glbSql = glbSql & " ON AgendaCustomizacao.cdPessoa = Pessoa.cdPessoa) "
					glbSql = glbSql & " INNER JOIN AgendaAutorizacao "
					glbSql = glbSql & " ON AgendaCustomizacao.cdPessoa = AgendaAutorizacao.cdPessoaAutorizada "
					glbSql = glbSql & " WHERE AgendaCustomizacao.cdPessoa = " & locCdPessoaAgenda
					glbSql = glbSql & " AND AGENDAAUTORIZACAO.CDPESSOAagenda = " & Val(mskcdPessoa.Text)
					If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgendaAutorizada) Then Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub
					If snpAgendaAutorizada.EOF Then
						snpAgendaAutorizada.Close()
						supSMsgBox("Você não está autorizado a ver a agenda desta pessoa!", vbExclamation)
						LimpaForm()
						supVoltaCampo(mskcdPessoa)
						Exit Sub
					End If
					' The label is then refilled from the authorization row's cdPessoaAgenda,
					' which equals the typed code by the WHERE clause.
					lblnaPessoa.Caption = ProcuraPessoa(snpAgendaAutorizada("cdPessoaAgenda").value)
					snpAgendaAutorizada.Close()
				End If
			End If
		Else
			' An empty field means funRecuperaAgenda will gather the agendas of locCdPessoaAgenda
			' and everyone who authorized it.
			lblnaPessoa.Caption = "Todas as pessoas autorizadas"
		End If
		
		' The agenda is refreshed only when glbChamouConsultaAgenda is False. The flag is then
		' always reset, so the next Leave refreshes again.
		If glbChamouConsultaAgenda = False Then Call Calendario_DateClick(Now)
		glbChamouConsultaAgenda = False
		
		Exit Sub
msgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Sub
	
	''' <summary>
	''' Two-step lookup: the user first picks a person, then the processes linked to that person are
	''' fetched. One match is filled in directly; several open a second lookup on Processo.
	''' </summary>
	Private Sub mskcdProcesso_ClickButton() Handles mskcdProcesso.ButtonClick
		
		On Error GoTo MsgErro
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		' The field is cleared first, so cancelling the lookup leaves it empty.
		mskcdProcesso.Text = ""
		funConsultaTabela("Pessoa")
		If Not String.IsNullOrEmpty(glbItemSelect) Then
			glbSql = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
			glbSql = glbSql + "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
			glbSql = glbSql + "WHERE PessoaProcesso.cdPessoa = " & glbItemSelect & " "
			If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			If snpProcesso.EOF Then
				snpProcesso.Close()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", vbExclamation)
				supVoltaCampo(mskcdProcesso)
				Exit Sub
			End If
			' Moving to the last row and back lets RecordCount reflect every row of the snapshot
			' before it is tested.
			snpProcesso.MoveLast(0)
			snpProcesso.MoveFirst()
			
			If snpProcesso.RecordCount = 1 Then
				mskcdProcesso.Text = snpProcesso("cdprocesso").value
				supVoltaCampo(mskcdProcesso)
				snpProcesso.Close()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				SendKeys("{TAB}", False)
				Exit Sub
			Else
				funConsultaTabela("Processo")
				If Not String.IsNullOrEmpty(glbItemSelect) Then
					' With several processes, the code chosen in the second lookup is read back
					' through supRetiraRetorno.
					mskcdProcesso.Text = supRetiraRetorno()
					supVoltaCampo(mskcdProcesso)
					snpProcesso.Close()
					SendKeys("{TAB}", False)
				Else
					snpProcesso.Close()
					supVoltaCampo(mskcdProcesso)
				End If
			End If
		Else
			supVoltaCampo(mskcdProcesso)
		End If
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
MsgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Sub
	
	Private Sub mskcdProcesso_Leave() Handles mskcdProcesso.Leave
		
		On Error GoTo msgErro
		If mskcdProcesso.Text = "" Then Exit Sub
		
		' Val turns non-numeric text into 0, so such input is looked up as process 0 and reported
		' as not registered.
		glbSql = "SELECT cdprocesso from processo where cdprocesso = " & Val(mskcdProcesso.Text)
		If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessoExiste) Then Exit Sub
		
		If snpProcessoExiste.EOF Then
			supSMsgBox("Processo nao cadastrado!", vbExclamation)
			supVoltaCampo(mskcdProcesso)
		End If
		snpProcessoExiste.Close()
		
		Exit Sub
		
msgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Sub
	
	''' <summary>
	''' Returns True only when at least one appointment was loaded. Any early exit, the empty-result
	''' message, or the error path leaves it False.
	''' </summary>
	Public Function funRecuperaAgenda() As Boolean
		
		On Error GoTo msgErro
		
		'Variáveis que indicam se Agenda foi baixada
		Dim inbaixado As String
		Dim iIntegracaoSaj As Boolean
		
		inbaixado = ""
		iIntegracaoSaj = funPossuiIntegracaoSAJ()
		'====Seleciona a agenda das pessoas autorizadas
		'====Para compor o SQL
		If Me.mskcdPessoa.Text <> "" Then
			' With a person code typed, only that person's appointments are selected. Processo is
			' LEFT JOINed so appointments without a process still appear.
			glbSql = "SELECT * from Agenda"
			glbSql = glbSql & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
			glbSql = glbSql & " WHERE cdpessoa = " & Val(Me.mskcdPessoa.Text)
		Else
			glbSql = "SELECT PESSOA.NMPESSOA, "
			glbSql = glbSql & " AGENDAAUTORIZACAO.CDPESSOAAGENDA, AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA "
			glbSql = glbSql & " FROM PESSOA "
			glbSql = glbSql & " INNER JOIN AGENDAAUTORIZACAO "
			glbSql = glbSql & " ON PESSOA.CDPESSOA = AGENDAAUTORIZACAO.CDPESSOAAGENDA "
			glbSql = glbSql & " WHERE AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA = " & Val(locCdPessoaAgenda)
			If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoasAutorizadas) Then Exit Function
			
			'Seleciona agenda 'dele'
			glbSql = "SELECT * from Agenda"
			glbSql = glbSql & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
			glbSql = glbSql & " WHERE (cdpessoa = " & locCdPessoaAgenda
			
			If Not snpPessoasAutorizadas.EOF Then
				Do While Not snpPessoasAutorizadas.EOF
					'Seleciona agenda das outras pessoas
					glbSql = glbSql & " OR cdPessoa = " & snpPessoasAutorizadas("cdPessoaAgenda").value
					snpPessoasAutorizadas.MoveNext()
				Loop
			End If
			snpPessoasAutorizadas.Close()
			' The closing parenthesis keeps the AND filters below applying to the whole OR group,
			' not just its last term.
			glbSql = glbSql & ")"
		End If
		
		'====Completando o SQL com as informações que foram passadas pelo usuário
		If Me.mskcdProcesso.Text <> "" Then glbSql = glbSql & " AND Agenda.cdprocesso = " & Val(Me.mskcdProcesso.Text)
		' Each filter is added only when its field is filled. Órgão and vara filter on the joined
		' Processo row, so appointments without a process drop out whenever either is set.
		If Me.mskcdOrgao.Text <> "" Then glbSql = glbSql & " AND Processo.cdorgao = " & Val(Me.mskcdOrgao.Text)
		If Me.mskcdVara.Text <> "" Then glbSql = glbSql & " AND Processo.cdvara = " & Val(Me.mskcdVara.Text)
		
		If Me.cmbPeriodo.ListIndex = 0 Then
			' Covers the day clicked on the calendar, from 00:00:00 to 23:59:59. The # literals
			' are written month first, as Jet date syntax reads them.
			locdtInicial = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year & " 00:00:00"
			locdtFinal = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year & " 23:59:59"
			glbSql = glbSql & " AND dtcompromisso BETWEEN #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy HH:MM:SS", 0, 0) & "# AND #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy HH:MM:SS", 0, 0) & "#"
		Else
			' Any period choice other than index 0 uses the typed start and end dates, each
			' stretched to cover its whole day.
			locdtInicial = Me.mskdtinicial.Text & " 00:00:00"
			locdtFinal = Me.mskdtfinal.Text & " 23:59:59"
			glbSql = glbSql & " AND dtcompromisso BETWEEN #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy HH:MM:SS", 0, 0) & "# AND #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy HH:MM:SS", 0, 0) & "#"
		End If
		
		If Me.cmbSituacao.ListIndex = 1 Then
			' Index 0 of cmbSituacao adds no filter. Index 1 keeps appointments not done ("N") and
			' index 2 those done ("S"). The doubled quotes put a quoted literal into the SQL.
			glbSql = glbSql & " AND inbaixado = " & """N"""
		ElseIf Me.cmbSituacao.ListIndex = 2 Then 
			glbSql = glbSql & " AND inbaixado = " & """S"""
		End If
		
		'===== Tipo de compromisso
		If Me.cboCompromissoFiltro.ListIndex = 1 Then
			' Same pattern for the type filter: index 0 shows every type.
			glbSql = glbSql & " AND intipocompromisso = " & """1"""
		ElseIf Me.cboCompromissoFiltro.ListIndex = 2 Then 
			glbSql = glbSql & " AND inTipocompromisso = " & """2"""
		End If
		
		' Without SAJ integration, appointments of type 3 are excluded. Type 3 is the one labelled
		' "Intimação" below.
		If iIntegracaoSaj = False Then glbSql = glbSql & " AND cdTipoCompromisso <> 3"
		
		glbSql = glbSql & " ORDER BY dtCompromisso "
		
		'Cria snapshot com informações da agenda
		If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgenda) Then Exit Function
		'Preenche as informações buscadas no snapshot na trg
		
		If Not snpAgenda.EOF Then
			snpAgenda.MoveLast(0)
			snpAgenda.MoveFirst()
			' The array is sized to RecordCount and filled from index 1, leaving slot 0 unused.
			' With 3 rows, ReDim gives indexes 0 to 3, the loop fills 1 to 3, and the grid gets 3
			' rows.
			ReDim locAgenda(snpAgenda.RecordCount) 'A dimensão do vetor é baseada no número de registro que o Recordset possui
			For locContador = 1 To VB6ArrayMethods.UBound6(locAgenda, 1)
				locTipoCompromisso = 0
				' A null type leaves locTipoCompromisso at 0. No Case matches 0, so the entry's
				' type text is not set.
				If Not IsNull(snpAgenda("cdTipoCompromisso")) Then
					locTipoCompromisso = snpAgenda("cdTipoCompromisso").value
				End If
				'==== Baixada ou não
				inbaixado = snpAgenda("inbaixado").value
				locAgenda(locContador).cdAgenda = snpAgenda("cdAgenda").value
				' The "S"/"N" flag is stored as -1 or 0, the True and False values of classic VB.
				If inbaixado = "S" Then
					locAgenda(locContador).inbaixado = -1
				Else
					locAgenda(locContador).inbaixado = 0
				End If
				
				' Time and date are stored separately as text, "hh:mm" and "dd/mm/yyyy".
				lochrAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").value, "hh:mm", 0, 0)
				locdtAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").value, "dd/mm/yyyy", 0, 0)
				
				locAgenda(locContador).dtAgenda = locdtAgenda
				locAgenda(locContador).hrAgenda = lochrAgenda
				locAgenda(locContador).cdPessoa = snpAgenda("cdPessoa").value
				
				Select Case locTipoCompromisso
					Case 1
						locAgenda(locContador).inTipoCompromisso = "Prazo"
					Case 2
						locAgenda(locContador).inTipoCompromisso = "Audiência"
					Case 3
						locAgenda(locContador).inTipoCompromisso = "Intimação"
				End Select
				' A missing process is stored as 0. The type and compromisso codes are copied only
				' when a process is present.
				If IsNull(snpAgenda("cdprocesso")) Then
					
					locAgenda(locContador).cdProcesso = 0
					
				Else
					
					locAgenda(locContador).cdProcesso = Trim(snpAgenda("cdProcesso").value)
					locAgenda(locContador).cdTipoCompromisso = snpAgenda("cdTipoCompromisso").value
					locAgenda(locContador).cdCompromisso = snpAgenda("cdCompromisso").value
					
				End If
				
				locAgenda(locContador).dsCompromisso = Trim(snpAgenda("dsCompromisso").value)
				
				snpAgenda.MoveNext()
			Next 
			
			' The grid's row count equals the filled entries, 1 through UBound, so row n matches
			' locAgenda(n).
			trgAgenda.Rows = VB6ArrayMethods.UBound6(locAgenda, 1)
			trgAgenda.Refresh(0)
			
		Else
			
			' With no rows, the grid is refreshed, the person field is re-enabled and focused, and
			' the function returns False.
			supSMsgBox("Não existem compromissos agendados para os argumentos de consulta selecionados!", vbExclamation)
			trgAgenda.Refresh(0)
			mskcdPessoa.Enabled = True
			snpAgenda.Close()
			supVoltaCampo(mskcdPessoa)
			Exit Function
			
		End If
		
		snpAgenda.Close()
		funRecuperaAgenda = True
		Exit Function
		
msgErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case vbOK
				Resume
			Case vbCancel
				supLimpaForm(Me)
		End Select
	End Function
	
	Private Sub mskdtAgenda_Leave() Handles mskdtAgenda.Leave
		
		If mskdtAgenda.Text = "" Then Exit Sub
		' The parentheses around the first argument pass it as a value, so a ByRef parameter there
		' cannot replace the control.
		Call supValidaData((mskdtAgenda), mskdtAgenda)
		
	End Sub
	
	Private Sub mskDtFinal_Leave() Handles mskdtfinal.Leave
		
		If Not supValidaCampo(mskdtfinal) Then Exit Sub
		If mskdtfinal.Text = "" Then Exit Sub
		If Not supValidaData(mskdtfinal, mskdtfinal) Then Exit Sub
		If mskdtinicial.Text = "" Then Exit Sub
		' Both dates are reformatted as yyyy/mm/dd so that comparing them as strings follows
		' calendar order. For example, yyyy/01/31 sorts before yyyy/02/01, whereas dd/mm text
		' would not. The comparison is skipped while the start date is empty.
		If VB6Methods.Format6(mskdtfinal.Text, "yyyy/mm/dd", 0, 0) < VB6Methods.Format6(mskdtinicial.Text, "yyyy/mm/dd", 0, 0) Then
			supSMsgBox("Data final menor que data inicial!", vbExclamation)
			supVoltaCampo(mskdtfinal)
			Exit Sub
		End If
		
	End Sub
	
	Private Sub mskDtInicial_Leave() Handles mskdtinicial.Leave
		
		If Not supValidaCampo(mskdtinicial) Then Exit Sub
		If mskdtinicial.Text = "" Then Exit Sub
		If Not supValidaData(mskdtinicial, mskdtinicial) Then Exit Sub
		If mskdtfinal.Text = "" Then Exit Sub
		' The mirror check for the start date, with the same ordering. Unlike the end-date check,
		' it does not exit afterwards, but nothing follows anyway.
		If VB6Methods.Format6(mskdtinicial.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskdtfinal.Text, "yyyy/mm/dd", 0, 0) Then
			supSMsgBox("Data inicial maior que data final!", vbExclamation)
			supVoltaCampo(mskdtinicial)
		End If
		
	End Sub
End Class
