' Maintains the TipoCompromisso table. Each row has a category number taken from a three-entry
' combo box, a per-category code and a description. Picking a category locks the combo and
' proposes the next free code. Leaving the code field loads any existing row and decides whether
' Exclui is offered. Grava inserts or updates inside a transaction, and Exclui deletes after
' confirmation. The form-level fields carry the category and the new-or-existing decision between
' handlers, so the combo must be left before the code is used, and every handler sends errors to
' supVerificaErro, which either retries the statement or resets the form.
Imports LannoLia
Imports VBLibrary

Friend Class frmTipoCompromisso
    Inherits PrilaLio.SUForm
	''' <summary>
	''' Filled by the lookup in mskcdCompromisso_Leave and closed there; closed again on unload.
	''' </summary>
	Dim snpTipoCompromisso As DAORecordset
	''' <summary>
	''' Holds "INC" or "ALT", set in Grava and used as the prefix of the audit log text.
	''' </summary>
	Dim locInAlteracao As String
	''' <summary>
	''' 0 means a new record and -1 means the looked-up row exists; Grava's collision loop only runs
	''' while it is 0, because Not 0 is True and Not -1 is False.
	''' </summary>
	Dim locAlteracao As Short
	''' <summary>
	''' Category number 1 for Prazo, 2 for Audiência and 3 for Intimação, derived from the combo
	''' position.
	''' </summary>
	Dim locTipoCompromisso As Short
	
	'Bibliotecas acessadas
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'PrilaLio
    'LannoLia

	Private Sub cmbTipoCompromisso_Leave() Handles cmbTipoCompromisso.Leave
		
		On Error GoTo Trata_Erro
		
		' ListIndex is zero-based, so Prazo at index 0 becomes 1; ProxSequencia reads this field,
		' so it must be set before that call.
		locTipoCompromisso = cmbTipoCompromisso.ListIndex + 1
		mskcdCompromisso.Text = ProxSequencia
		' Fixes the category for the rest of the edit; only Limpa_Form enables the combo again.
		cmbTipoCompromisso.Enabled = False
		
		Exit Sub
		
Trata_Erro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1 'refaz instrução
				Resume 
			Case 2 'retorna ao objeto inicializando o form e seus controles
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	Private Sub mskcdCompromisso_ClickButton() Handles mskcdCompromisso.ButtonClick
		
		On Error GoTo Trata_Erro
		
		' Hands the current category over in the shared global before the lookup; the code chosen
		' there comes back in the same global, which is tested below.
		glbItemSelect = locTipoCompromisso
		Call funConsultaTabela("TipoCompromisso")
		
		If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdCompromisso.Text = supRetiraRetorno()
            ' Tab moves focus off the field, which fires mskcdCompromisso_Leave and loads the
            ' chosen row.
            modRotinas.SendKeys("{TAB}", False)
        Else
            supVoltaCampo((mskcdCompromisso))
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End If
		
		Exit Sub
		
Trata_Erro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1 'refaz instrução
				Resume 
			Case 2 'retorna ao objeto inicializando o form e seus controles
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	Private Sub mskcdCompromisso_Leave() Handles mskcdCompromisso.Leave
		
		On Error GoTo Trata_Erro
		' Both checks leave the form untouched and the field still editable when they fail.
		If Not supValidaCampo((mskcdCompromisso)) Then Exit Sub
		
		If Not supCampoPreenchido((mskcdCompromisso)) Then Exit Sub
		
		' The code text is concatenated into the SQL as a bare number, as is the category.
		glbSQL = "Select * from TipoCompromisso where cdTipoCompromisso = " & locTipoCompromisso
		glbSQL = glbSQL & " AND cdCompromisso = " & mskcdCompromisso.Text
		
		' A positive return from supCreateRecordset is treated as failure here and in Grava.
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoCompromisso) > 0 Then
			'limpa o form em caso de erro
			supLimpaForm(Me)
			Exit Sub
		End If
		'
		'*****************************************************
		locAlteracao = -1
		' The key is frozen once loaded, so Grava and Exclui act on the same code that was looked
		' up.
		mskcdCompromisso.Enabled = False
		sbbButtonBar.ButtonEnabled("Grava") = True
		supVoltaCampo((mskdsCompromisso))
		
		If snpTipoCompromisso.EOF Then
			locAlteracao = 0
			sbbButtonBar.ButtonEnabled("Exclui") = False
		Else
            mskdsCompromisso.Text = snpTipoCompromisso("dsCompromisso").Value
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If
        snpTipoCompromisso.Close()
        mskcdCompromisso.Enabled = False
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
Trata_Erro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1 'refaz instrução
				Resume 
			Case 2 'retorna ao objeto inicializando o form e seus controles
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	Private Sub mskdsCompromisso_Leave() Handles mskdsCompromisso.Leave
		
		If Not supValidaCampo((mskdsCompromisso)) Then Exit Sub
		
		If Not supCampoPreenchido((mskdsCompromisso)) Then Exit Sub
		
	End Sub
	
	
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
		
		On Error GoTo Trata_Erro
		
		If Not supPermiteExclusao((Me), False, True) Then Exit Sub
		
		' A loaded row always fills the description, so a blank one means there is nothing to
		' delete.
		If Trim(mskdsCompromisso.Text) = "" Then
			supVoltaCampo((mskdsCompromisso))
			Exit Sub
		End If
		
		If Not supConfirmaExclusao Then
			supVoltaCampo((cmbTipoCompromisso))
			Exit Sub
		End If
		
		If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
		
		' Re-reads the row just before deleting; an empty result means another user already
		' removed it.
		If ProcuraTipoCompromisso(locTipoCompromisso, mskcdCompromisso.Text) = "" Then
			supSMsgBox("M1007 - Registro foi excluído por outro usuário!", vbExclamation)
			supLimpaForm(Me)
			Exit Sub
		End If
		
		supBeginTrans()
		
		glbSqlLog = "EXC TIPOCOMPROMISSO-cdTipoCompromisso:" & locTipoCompromisso
		glbSqlLog = glbSqlLog & "cdCompromisso:" & mskcdCompromisso.Text
		' The log entry is written inside the transaction, so a logging failure rolls back and
		' then goes through the error handler.
		If Not supLogAtualizacao(mdiPrincipal.mnuTipoCompromisso, glbSqlLog) Then
			supRollback()
			GoTo Trata_Erro
		End If
		
		glbSQL = "DELETE FROM TipoCompromisso WHERE cdTipoCompromisso = "
		glbSQL = glbSQL & locTipoCompromisso
		glbSQL = glbSQL & " AND cdCompromisso = " & mskcdCompromisso.Text
		
		' Commits only when the delete succeeds; in either case the form is cleared afterwards.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			supRollback()
		Else
			supCommitTrans()
		End If
		
		supLimpaForm(Me)
		
		Exit Sub
		
Trata_Erro: 
		
		Select Case supVerificaErro(Err)
			Case 1 'refaz instrução
				Resume 
			Case 2 'retorna ao objeto inicializando o form e seus controles
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim locSql As String
        Dim locMsgNovoCodigoUsuario As String
        Dim locProcuraCodigo As String

        On Error GoTo Trata_Erro
        locSql = ""
        locMsgNovoCodigoUsuario = ""
        locProcuraCodigo = ""

        If Not supPermiteGravacao((Me), False, True) Then Exit Sub

        If Not supCampoPreenchido((cmbTipoCompromisso)) Then Exit Sub

        If Not supCampoPreenchido((mskcdCompromisso)) Then Exit Sub

        If Not supCampoPreenchido((mskdsCompromisso)) Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        locMsgNovoCodigoUsuario = ""

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        supBeginTrans()

        ' When this call fails the transaction is rolled back and nothing is written, but the form
        ' is still cleared below.
        If Not funBloqueiaQualquerBanco(Nothing, "TipoCompromisso") Then
            supRollback()
        Else

            ' For a new record, a code already taken is replaced by the next sequence and checked
            ' again until a free one is found; for example, if 4 was proposed but another user
            ' saved 4 meanwhile, the code becomes 5 and the user is told. For an existing record
            ' the loop exits at once.
            Do
                locProcuraCodigo = ""

                locProcuraCodigo = ProcuraTipoCompromisso(locTipoCompromisso, mskcdCompromisso.Text)

                If Not locAlteracao Then

                    If locProcuraCodigo <> "" Then

                        mskcdCompromisso.Text = ProxSequencia
                        locMsgNovoCodigoUsuario = "M1010 - Novo código do Tipo de Compromisso: " & mskcdCompromisso.Text

                    Else
                        Exit Do
                    End If

                Else
                    Exit Do
                End If
            Loop

            ' An empty search result means no row has this key, so it is inserted; otherwise the
            ' description is updated. An edited row deleted meanwhile by someone else is therefore
            ' inserted again.
            If locProcuraCodigo = "" Then

                locAlteracao = 0
                locInAlteracao = "INC"

                glbSQL = "INSERT INTO TipoCompromisso ("
                glbSQL = glbSQL & "cdTipoCompromisso, "
                glbSQL = glbSQL & "cdCompromisso, "
                glbSQL = glbSQL & "dsCompromisso) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & locTipoCompromisso
                glbSQL = glbSQL & ", " & mskcdCompromisso.Text
                ' Quotes inside the description are doubled by supDuplicaAspas before the value is
                ' wrapped in double quotes.
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(mskdsCompromisso.Text)) & Chr(34)
                glbSQL = glbSQL & ")"
            Else

                locInAlteracao = "ALT"

                glbSQL = "UPDATE TipoCompromisso SET "
                glbSQL = glbSQL & " dsCompromisso = " & Chr(34) & Trim(supDuplicaAspas(mskdsCompromisso.Text)) & Chr(34)
                glbSQL = glbSQL & " WHERE cdTipoCompromisso = " & locTipoCompromisso
                glbSQL = glbSQL & " AND cdCompromisso = " & (mskcdCompromisso.Text)
            End If
            ' Saved and restored around the log call, so the statement survives whatever that call
            ' does with the shared global.
            locSql = glbSQL

            glbSqlLog = locInAlteracao & " TIPOCOMPROMISSO-cdTipoCompromisso:" & locTipoCompromisso
            glbSqlLog = glbSqlLog & " cdCompromisso = " & mskcdCompromisso.Text

            If Not supLogAtualizacao(mdiPrincipal.mnuTipoCompromisso, glbSqlLog) Then
                supRollback()
                GoTo Trata_Erro
            End If
            glbSQL = locSql

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If

        ' The new-code message appears only after the commit or rollback has been done.
        If locMsgNovoCodigoUsuario <> "" Then supSMsgBox(locMsgNovoCodigoUsuario, vbInformation)

        supLimpaForm(Me)

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Select Case supVerificaErro(Err)
            Case 1 'refaz instrução
                Resume
            Case 2 'retorna ao objeto inicializando o form e seus controles
                supLimpaForm(Me)
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
    End Sub
	
	
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		
		On Error GoTo Trata_Erro
		
		Call Limpa_Form()
		' Limpa_Form does not move focus, so focus is sent back to the category.
		supVoltaCampo((cmbTipoCompromisso))
		
		Exit Sub
		
Trata_Erro: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			'RESUME:
			Case 1
				Resume 
				'CANCEL:
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	Private Sub Form_Load()
		
		On Error GoTo Trata_Erro
		
		subPoeHelpContexIdObjetos(Me)
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		supAtribuiPermissaoBotoes((Me))
		
		supCentralizaForm((Me))
		
		' The order of these items sets the stored category numbers through ListIndex + 1;
		' reordering them would change which rows each entry reads.
		cmbTipoCompromisso.AddItem("Prazo", -1)
		cmbTipoCompromisso.AddItem("Audiência", -1)
		cmbTipoCompromisso.AddItem("Intimação", -1)
		
		Call Limpa_Form()
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
Trata_Erro: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			'RESUME:
			Case 1
				Resume 
				'CANCEL:
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short)
		
        On Error Resume Next
		
		' Resume Next lets this close fail silently when the lookup has already closed the
		' recordset or it was never opened.
		snpTipoCompromisso.Close()
		
		
	End Sub
	
	
	Private Sub Limpa_Form()
		
		On Error GoTo Trata_Erro
		
		cmbTipoCompromisso.ListIndex = 0
		mskcdCompromisso.Text = ""
		mskdsCompromisso.Text = ""
		
		sbbButtonBar.ButtonEnabled("Grava") = False
		sbbButtonBar.ButtonEnabled("Exclui") = False
		
		cmbTipoCompromisso.Enabled = True
		mskcdCompromisso.Enabled = True
		
		' Returns to new-record mode, so the next save checks for code collisions.
		locAlteracao = 0
		
		Exit Sub
		
Trata_Erro: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			'RESUME:
			Case 1
				Resume 
				'CANCEL:
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub
	
	
	''' <summary>
	''' Returns the highest code in the current category plus one, or 1 when the category has no
	''' rows; for existing codes 1, 2 and 7 it returns 8. The result goes through glbSnapShot, since
	''' no recordset is passed to supCreateRecordset.
	''' </summary>
	Private Function ProxSequencia() As Short
		
		On Error GoTo Trata_Erro
		
		Dim locSQL As String
		
		locSQL = "Select Max(cdCompromisso) as MaxCdCompromisso from TipoCompromisso "
		ProxSequencia = 1
		locSQL = locSQL & " WHERE cdTipoCompromisso = " & locTipoCompromisso
		If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
			' Error 32000 sends a failed query to the shared error handler instead of reading an
			' unopened snapshot.
			Call Err.Raise(32000)
		End If
		' Max over an empty category yields NULL, which keeps the default of 1.
		If Not IsNull(glbSnapShot("MaxCdCompromisso")) Then
			ProxSequencia = glbSnapShot("MaxCdCompromisso").Value + 1
		End If
		glbSnapShot.Close()
		
		Exit Function
		
Trata_Erro: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			'RESUME:
			Case 1
				Resume 
				'CANCEL:
			Case 2
				supLimpaForm(Me)
		End Select
	End Function
End Class
