' Maintains the Fase table through a form with a code field and a description field, plus
' button-bar handlers for clearing, saving and deleting. Leaving the code field queries that code:
' a hit loads the row and switches to edit mode with delete enabled, while a miss stays in insert
' mode. Saving and deleting run in a transaction that first writes an audit log entry and then
' executes the statement, rolling back if either step fails. Limpa_Form resets the fields and
' proposes the next free code from ProxSequencia. Each handler passes errors to supVerificaErro,
' where result 1 retries the failing line and 2 clears the form.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Friend Class frmFase
	' Recordset de Fase
	Dim snpFase As VBLibrary.DAORecordset
	' Indica alteração ou consulta
	Dim locInAlteracao As String
	' Indica que está ocorrendo uma alteração
	Dim locAlteracao As Short

    ''' <summary>
    ''' Each failed permission, confirmation or authorisation check exits without clearing the form.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo Exclui_Err
        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If
        If Not supConfirmaExclusao() Then
            supVoltaCampo(mskdsfase)
            Exit Sub
        End If
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If
        ' The row is looked up again, so a record removed by another user since it was loaded only
        ' produces a message.
        If ProcuraFase((mskCdFase.Text)) = "" Then
            '   "Registro foi excluido..."
            supSMsgBox("M1007 - " & "Registro foi excluído por outro usuário!", 48 Or 0)
        Else
            ' The log entry shares the transaction, so a failed delete also discards its log line.
            supBeginTrans()
            glbSqlLog = "EXC Fase" & "-" & "cdFase" & ":" & mskCdFase.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabFases, glbSqlLog) Then
                supRollback()
                GoTo Exclui_Err
            End If
            glbSQL = "DELETE FROM Fase WHERE cdFase = " & mskCdFase.Text
            ' A positive result from supCreateRecordset counts as failure here and in every other
            ' call in this form.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If
        ' The form is cleared whether the delete committed, rolled back or found no row.
        supLimpaForm(Me)
        Exit Sub
Exclui_Err:
        ' Result 1 resumes at the failing statement, result 2 clears the form, and any other value
        ' just leaves.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
	
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        On Error GoTo Grava_Err

        Dim locSQL As String 'Local com o string do comando Sql
        Dim locMsg As String 'Local com o string de mensagem.
        Dim locCodigo As String 'Local com o código a ser alterado.

        locSQL = ""
        locMsg = ""
        locCodigo = ""

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdFase) Then
            Exit Sub
        End If
        If Not supCampoPreenchido(mskdsfase) Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        locMsg = ""

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        supBeginTrans()
        ' The table lock is taken inside the transaction before the free code is chosen, so the
        ' check and the insert both run under it. If the lock fails, nothing is saved but the form
        ' is still cleared.
        If Not funBloqueiaQualquerBanco(Nothing, "Fase") Then
            supRollback()
        Else
            ' In insert mode a code already taken is replaced by Max+1 and checked again until it
            ' is free. For example, if another user saved code 8 after the form proposed it, the
            ' code becomes 9 and the user is told. Edit mode does a single lookup.
            Do
                locCodigo = ""
                locCodigo = ProcuraFase((mskCdFase.Text))
                If Not locAlteracao Then
                    If locCodigo <> "" Then
                        mskCdFase.Text = CStr(ProxSequencia)
                        locMsg = "M1010 - Novo código da Fase: " & mskCdFase.Text
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' An empty result means no row has this code, so an insert is built even in edit mode,
            ' and locAlteracao is reset.
            If locCodigo = "" Then
                locAlteracao = False
                locInAlteracao = "INC"
                glbSQL = "INSERT INTO Fase ("
                glbSQL = glbSQL & "cdFase, "
                glbSQL = glbSQL & "dsFase) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskCdFase.Text
                ' The description is trimmed, its quotes are doubled and it is wrapped in double
                ' quotes; the code goes in unquoted as a number.
                glbSQL = glbSQL & ", " & """" & Trim(supDuplicaAspas(mskdsfase.Text)) & """" & ""
                glbSQL = glbSQL & ")"
            Else
                locInAlteracao = "ALT"
                glbSQL = "UPDATE Fase SET "
                glbSQL = glbSQL & " dsFase = " & """" & Trim(supDuplicaAspas(mskdsfase.Text)) & """" & ""
                glbSQL = glbSQL & " WHERE cdFase=" & mskCdFase.Text
            End If
            ' glbSQL is shared, so the statement is kept in locSQL across the log call and
            ' restored before it runs.
            locSQL = glbSQL

            glbSqlLog = locInAlteracao & " " & "Fase" & "-" & "cdFase" & ":" & mskCdFase.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabFases, glbSqlLog) Then

                supRollback()
                GoTo Grava_Err
            End If

            glbSQL = locSQL

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If

        ' The renumbering notice appears only after the transaction has ended.
        If Not (locMsg = "") Then
            supSMsgBox(locMsg, 64)
        End If


        supLimpaForm(Me)

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Grava_Err:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        End Select
        Exit Sub
	End Sub
	
    ''' <summary>
    ''' Leaves the form in insert mode with focus on the code field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Limpa_Err
        Limpa_Form()
        supVoltaCampo(mskCdFase)
        Exit Sub

Limpa_Err:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
	
    ''' <summary>
    ''' Limpa_Form runs last, so the form opens in insert mode with a proposed code.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo FormLoad_Err
        subPoeHelpContexIdObjetos(Me)
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        supAtribuiPermissaoBotoes(Me)
        supCentralizaForm(Me)
        Limpa_Form()

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
FormLoad_Err:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
	End Sub
	
    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Errors are ignored because snpFase may never have been opened or may already be closed
        ' by mskcdFase_Leave.
        On Error Resume Next
        ' Fecha recordset.
        snpFase.Close()
    End Sub
	
    Private Sub Limpa_Form()
        On Error GoTo LimpaForm_Err
		
		mskCdFase.Text = ""
		mskdsfase.Text = ""
		
		' Desabilita botões
		sbbButtonBar.ButtonEnabled("Grava") = False
		' Save and delete stay disabled until leaving the code field has confirmed a code.
		sbbButtonBar.ButtonEnabled("Exclui") = False
		mskCdFase.Enabled = True
		
		locAlteracao = False
		' Proposes Max(cdFase)+1; with codes 1 to 7 stored the field shows 8, and an empty table
		' gives 1.
		mskCdFase.Text = CStr(ProxSequencia)
		
		Exit Sub
LimpaForm_Err: 
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
		Exit Sub
	End Sub
	
	''' <summary>
	''' Requires snpFase to be open and positioned on a row, which mskcdFase_Leave checks before
	''' calling.
	''' </summary>
	Private Sub MostraDados()
		mskCdFase.Text = snpFase("cdfase").Value
		mskdsfase.Text = snpFase("dsFase").Value
	End Sub
	
    Private Sub mskcdFase_ClickButton() Handles mskCdFase.ButtonClick
        On Error GoTo LookUpFase_Err
        ' Chama a função de look_up
        funConsultaTabela("Fase")
        ' Verifica se não pressionou cancel
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' Traz o código selecionado
            mskCdFase.Text = glbItemSelect
            ' Volta o foco ao campo cdFase
            supVoltaCampo(mskCdFase)
            ' TAB moves focus out of the code field, so mskcdFase_Leave runs and loads the chosen
            ' row.
            SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskCdFase)
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

LookUpFase_Err:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
	End Sub
	
    Private Sub mskcdFase_Leave() Handles mskCdFase.Leave
        On Error GoTo mskCdFase_LostFocus_Err
        ' The query runs only when the field passes validation and is filled.
        If Not supValidaCampo(mskCdFase) Then
            Exit Sub
        End If
        If Not supCampoPreenchido(mskCdFase) Then
            Exit Sub
        End If

        glbSQL = "Select * from Fase where cdFase=" & mskCdFase.Text
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpFase) > 0 Then
            ' If the query fails, the form is cleared instead of being left half set.
            supLimpaForm(Me)
            Exit Sub
        End If

        ' A found or a new code both lock the code field and enable save; only the EOF check below
        ' tells them apart.
        locAlteracao = True

        ' Bloquear o campo Cód.
        mskCdFase.Enabled = False
        sbbButtonBar.ButtonEnabled("Grava") = True
        supVoltaCampo(mskdsfase)

        ' EOF means the code is new, so the form stays in insert mode with delete disabled;
        ' otherwise the row is shown for editing and can be deleted.
        If snpFase.EOF Then
            locAlteracao = False
            sbbButtonBar.ButtonEnabled("Exclui") = False
        Else
            Call MostraDados()
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If

        ' Fecha recordset.
        snpFase.Close()

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
mskCdFase_LostFocus_Err: 
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
	
	' Função que procura a proxima chave a ser usada
	Private Function ProxSequencia() As Short
        On Error GoTo ProxSequencia_Err
		
		Dim locSQL As String
		
		locSQL = "Select Max(cdFase) as MaxcdFase from Fase"
		
		' The default of 1 covers an empty table, where MAX returns null; a maximum of 12 gives
		' 13.
		ProxSequencia = 1
		If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            ' Raises error 32000 so that a failed query goes through the error handler.
            Err.Raise(32000)
        End If
        ' Reads the shared glbSnapShot, which holds the result of the query above.
        If Not IsNull(glbSnapShot("MaxcdFase")) Then
            ProxSequencia = glbSnapShot("MaxcdFase").Value + 1
        End If

        ' Fecha recordset.
        glbSnapShot.Close()
		
		Exit Function
ProxSequencia_Err: 
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
	End Function
	
    ''' <summary>
    ''' Only validates the description on leaving; no data is read or written here.
    ''' </summary>
    Private Sub mskdsFase_Leave() Handles mskdsfase.Leave
        On Error GoTo mskdsFase_LostFocus_Err
		
		If Not supValidaCampo(mskdsfase) Then
			Exit Sub 
		End If
		
		If Not supCampoPreenchido(mskdsfase) Then
			Exit Sub 
		End If
		
		Exit Sub
mskdsFase_LostFocus_Err: 
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
