' Deletes appointments from the Agenda table for the person whose code comes from frmAgenda. Four
' option buttons set the scope: the selected row, every row loaded in glbArrayAgenda, all rows
' marked inBaixado = 'S', or the whole agenda. All deletes share one transaction opened by
' supBeginTrans, and a failed statement, declined confirmation or missing selection rolls it back.
' Afterwards a SELECT checks for remaining rows, the form unloads, the shared selection is reset
' and the transaction commits. Form_Load must run first so loccdPessoa is set.
Option Strict Off
Option Explicit On

Imports LannoLia

Partial Friend Class frmAgendaExclusao


    'DECLARAÇÃO DE VARIÁVEIS
    Dim snpAgenda As VBLibrary.DAORecordset
    ''' <summary>
    ''' Person code read in Form_Load; every DELETE and SELECT here is restricted to it.
    ''' </summary>
    Dim loccdPessoa As Integer


    Dim locDsTipoAtualizacao As String

    Dim locAgenda() As typAgenda
    ''' <summary>
    ''' Loop index over glbArrayAgenda in the branch that deletes every shown appointment.
    ''' </summary>
    Dim locContador As Short

	Private Sub cmdCancela_Click() Handles cmdCancela.Click
		VBLibrary.VB6Methods.Unload6(Me)
	End Sub


	Private Sub cmdOK_Click() Handles cmdOK.Click

		On Error GoTo PegaErro

		supBeginTrans()

		' Index 0 deletes one row; glbLinhaSelecionada of 0 means nothing is selected, so the
		' transaction is rolled back and the form closes.
		If optTipoExclusao(0).Value = True Then
			If glbLinhaSelecionada = 0 Then
				supSMsgBox("Não há compromisso selecionado no momento, a exclusão não será efetuada!", vbExclamation)
				supRollback()
				VBLibrary.VB6Methods.Unload6(Me)
				Exit Sub
			End If

			glbSQL = String.Format("DELETE FROM Agenda WHERE cdAgenda = {0} AND cdpessoa = {1}", glbArrayAgenda(CInt(glbLinhaSelecionada)).cdAgenda, loccdPessoa)
			If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
				supRollback()
				Exit Sub
			End If
		ElseIf optTipoExclusao(1).Value = True Then
			If supFMsgBox("M0002 - Atenção! Este procedimento implicará na exclusão de todos os compromissos que estão sendo apresentados na tela, ou seja, todos os compromissos selecionados com o filtro atual. Confirma exclusão?", vbYesNo + vbQuestion, 0) = vbYes Then
				' Starts at index 1 and stops at the first zero cdAgenda. For example, if entries
				' 1 and 2 hold codes and entry 3 holds 0, exactly two DELETEs run.
				For locContador = 1 To VBLibrary.VB6ArrayMethods.UBound6(glbArrayAgenda, 1)
					If glbArrayAgenda(CInt(locContador)).cdAgenda = 0 Then Exit For

					glbSQL = String.Format("DELETE FROM Agenda WHERE cdAgenda = {0} AND cdpessoa = {1}", glbArrayAgenda(CInt(locContador)).cdAgenda, loccdPessoa)
					If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
						supRollback()
						Exit Sub
					End If
				Next 

			Else
				supRollback()
				Exit Sub
			End If
		ElseIf optTipoExclusao(2).Value = True Then
			If supFMsgBox("M0002 - Atenção! Este procedimento implicará na exclusão de todos os compromissos baixados de sua agenda, mesmo aqueles não apresentados na tela no momento. Confirma exclusão?", vbYesNo + vbQuestion, 0) = vbYes Then
				glbSQL = String.Format("DELETE FROM Agenda WHERE inBaixado = 'S' AND cdpessoa = {0}", loccdPessoa)
				If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
					supRollback()
					Exit Sub
				End If
			Else
				supRollback()
				Exit Sub
			End If
		ElseIf optTipoExclusao(3).Value = True Then
			If supFMsgBox("M0002 - Atenção! A exclusão da Agenda implicará na exclusão de todos os seus compromissos, independente de situação ou data, ou seja, sua agenda ficará completamente vazia. Confirma exclusão?", vbYesNo + vbQuestion, 0) = vbYes Then
				glbSQL = String.Format("DELETE FROM Agenda WHERE cdPessoa = {0}", loccdPessoa)
				If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
					supRollback()
					GoTo Sair
				End If
			Else
				supRollback()
				Exit Sub

			End If
		End If


		' Runs after any branch; the update log entry is written only when the person still has at
		' least one Agenda row.
		glbSQL = String.Format("SELECT 1 FROM Agenda WHERE cdPessoa = {0}", loccdPessoa)
		If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpAgenda) Then
			supRollback()
		Else
			If Not snpAgenda.EOF Then
				locDsTipoAtualizacao = "EXC AGENDA-"
				If Not supLogAtualizacao(mdiPrincipal.mnuManAgenda, locDsTipoAtualizacao & "cdPessoa:" & CStr(loccdPessoa)) Then
					snpAgenda.Close()
					supRollback()
					GoTo Sair
				End If
			End If
			snpAgenda.Close()

			VBLibrary.VB6Methods.Unload6(Me)

			' Clearing the shared selection and array leaves no row index or codes from deleted
			' appointments for later use.
			glbLinhaSelecionada = 0
			ReDim glbArrayAgenda(0)

			supCommitTrans()

			Exit Sub
		End If

' Reached after a rolled-back failure in the whole-agenda delete, the final check or the log
' write; it restores the cursor and clears the form's fields without closing it.
Sair:
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		supLimpaForm(Me)
		Exit Sub

PegaErro:
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		' A result of 1 retries the failing statement, 2 clears the form, and any other result
		' just ends the handler.
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub

    Private Sub Form_Load()

        On Error GoTo PegaErro

        subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)

        ' Centers the form inside the MDI parent's client area.
        Top = (mdiPrincipal.ScaleHeight / 2) - (Height / 2)
        Left = (mdiPrincipal.ScaleWidth / 2) - (Width / 2)

        ' A non-numeric value makes CInt raise an error, which goes to PegaErro.
        loccdPessoa = CInt(frmAgenda.mskcdPessoa.Text)


        Exit Sub

PegaErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        optTipoExclusao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoExclusao_003, optTipoExclusao_002, optTipoExclusao_001, optTipoExclusao_000})
        Me.ObjectIsInitializing = False
    End Sub
End Class
