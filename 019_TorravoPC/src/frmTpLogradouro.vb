' Maintains the TipoLogradouro table of street types, each row holding a numeric code, a name, an
' abbreviation and an optional cdTpLogradouroTJ code. Clearing the form proposes the next code as
' the highest stored code plus one. Leaving the code field looks that code up, fills the other
' fields when a row exists and locks the code field. Saving runs inside a transaction with a table
' lock and chooses INSERT or UPDATE by whether the code exists at that moment, renumbering a new
' record whose code was taken meanwhile. Deleting re-reads the row in a transaction, logs the
' action and removes it. The locAlterou flag carries the lookup result from the Leave handler to
' the save.
Option Explicit On

Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmTpLogradouro
	Inherits PrilaLio.SUForm
	
	''' <summary>
	''' Shared recordset filled by the code-field Leave handler and by the save, and closed again in
	''' Form_Unload. The delete handler declares a local of the same name, so it never touches this
	''' field.
	''' </summary>
	Private snpTipoLograd As DAORecordset
	''' <summary>
	''' Limpa_Form sets this to 0, and the Leave handler sets it to -1 when it finds an existing
	''' row. The save checks for a code collision only while it is 0, because a loaded row is
	''' updated in place.
	''' </summary>
	Private locAlterou As Short
	''' <summary>
	''' Records the kind of change just logged: 0 for insert, -1 for update and 2 for delete.
	''' </summary>
	Private locInAlteracao As Short
	
	
	''' <summary>
	''' Returns the largest cdTpLogradouro plus one, or 1 when the table is empty and Max yields
	''' Null. For stored codes 1, 2 and 7 it returns 8, so gaps below the maximum are not reused.
	''' </summary>
	Private Function ProxSequencia() As Integer
        On Error GoTo TrataErro
        Dim locSQL As String
        locSQL = "Select Max(cdTpLogradouro) as MaxcdTpLogradouro from TipoLogradouro"

        ' Preset so that an empty table, or an error handled by clearing the form before Max is
        ' read, still returns 1.
        ProxSequencia = 1
        ' With no recordset argument the result is read back from glbSnapShot. A positive return
        ' is turned into error 32000 so the handler below deals with it.
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        If Not IsNull(glbSnapShot("MaxcdTpLogradouro")) Then
            ProxSequencia = glbSnapShot("MaxcdTpLogradouro").Value + 1
        End If

        glbSnapShot.Close()

        Exit Function

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other value falls out of the procedure. Every routine in the
        ' form closes with this same pattern.
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2 'Erro Tratavel!
                Call supLimpaForm(Me)
        End Select
    End Function
	
	''' <summary>
	''' Deletes the record whose code is in mskCdTipoLograd. The permission, confirmation and menu
	''' authorization checks all come before the transaction is opened.
	''' </summary>
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim snpTipoLograd As DAORecordset

        On Error GoTo TrataErro
        '** Verifica Permissão do usuário para Excluir o Registro
        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If


        '** Confirma a exclusão dos dados
        If Not supConfirmaExclusao = True Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        '** Verifica se usuário tem Autorização para Realizar a Opção
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supBeginTrans()

        ' Re-reading inside the transaction detects a row that another user removed between
        ' loading and deleting.
        glbSQL = "Select * from TipoLogradouro where cdTpLogradouro=" & mskCdTipoLograd.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoLograd) Then
            supRollback()
            GoTo RotErro
        End If

        If snpTipoLograd.EOF = True Then
            supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
            snpTipoLograd.Close()
            supRollback()
            supLimpaForm(Me)
            Exit Sub
        Else
            locInAlteracao = 2
            ' A False result from the log call rolls the transaction back before anything is
            ' deleted.
            If supLogAtualizacao(My.Forms.mdiPrincipal.mnuArqTabLocTPLograd, "EXC TIPOLOGRADOURO" & "-" & "cdTpLogradouro:" & mskCdTipoLograd.Text) = False Then
                supRollback()
                GoTo RotErro
            End If

            glbSQL = "Delete from TipoLogradouro where cdTpLogradouro=" & mskCdTipoLograd.Text

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback()
                GoTo RotErro
            End If

            snpTipoLograd.Close()

            Call supCommitTrans()
        End If

        Call supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

RotErro:
        Call supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)
        End Select

    End Sub
	
	''' <summary>
	''' Validates the three required fields, then inserts or updates the row for the current code
	''' inside a transaction that holds the lock from funBloqueiaQualquerBanco.
	''' </summary>
	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim locMensagem As String
        Dim snpTemp As DAORecordset
        '** Recordset temporário usado a cada gravação

        locMensagem = ""

        '** Verifica Permissão do usuário para Atualizar Dados

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub '** Usuário não tem Permissão
        End If

        '** Código do Tipo de Logradouro

        If Not supCampoPreenchido(mskCdTipoLograd) Then
            Exit Sub
        End If

        '** Nome do Tipo de Logradouro

        If Not supCampoPreenchido(msknmTipoLograd) Then
            Exit Sub
        End If

        '** Descrição da Abreviação

        If Not supCampoPreenchido(msknaTipoLograd) Then
            Exit Sub
        End If

        On Error GoTo TrataErro
        locMensagem = ""

        '** Verifica se usuário tem Autorização para Realizar a Opção
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        Call supBeginTrans()

        '** Rotina que faz o bloqueio de qualquer banco de dados
        If Not funBloqueiaQualquerBanco(Nothing, "TipoLogradouro") Then
            Call supRollback()
            GoTo RotErro
        Else
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Only a code that was not loaded from an existing row is checked, because another
            ' user may have saved the same proposed code since ProxSequencia ran.
            If locAlterou = 0 Then
                '*** Validando Código digitado.
                glbSQL = "Select * from TipoLogradouro where cdTpLogradouro=" & mskCdTipoLograd.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTemp) Then
                    Call supRollback()
                    GoTo RotErro
                Else
                    ' The code is already taken, so the new record moves to the highest stored
                    ' code plus one. Example: the form proposed 8 and another user saved 8, so the
                    ' ordered list now ends at 8. Since 8 + 1 = 9 differs from 8, the field
                    ' becomes 9 and locMensagem reports it after the commit.
                    If Not snpTemp.EOF Then
                        '** Verifica se existe Código Maior mas que no momento não existe.
                        glbSQL = "Select cdTpLogradouro from TipoLogradouro order by cdTpLogradouro"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoLograd) Then
                            Call supRollback()
                            GoTo RotErro
                        End If
                        If Not snpTipoLograd.EOF Then
                            snpTipoLograd.MoveLast(0)
                            If snpTipoLograd("cdTpLogradouro").Value + 1 <> Val(mskCdTipoLograd.Text) Then
                                mskCdTipoLograd.Text = snpTipoLograd("cdTpLogradouro").Value + 1
                                locMensagem = "Novo código do tipo de logradouro: " & mskCdTipoLograd.Text
                            End If
                        End If
                        snpTipoLograd.Close()
                    End If
                    snpTemp.Close()
                End If
            End If

            ' Re-querying with the final code decides the branch: no row means INSERT, and a row
            ' means UPDATE of the loaded record.
            glbSQL = "Select * from TipoLogradouro where cdTpLogradouro=" & mskCdTipoLograd.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoLograd) Then
                Call supRollback()
                GoTo RotErro
            End If

            '** Inserindo tabela de Tipo de Logradouro
            If snpTipoLograd.EOF = True Then
                locInAlteracao = 0
                If supLogAtualizacao(My.Forms.mdiPrincipal.mnuArqTabLocTPLograd, "INC TIPOLOGRADOURO" & "-" & "cdTpLogradouro:" & mskCdTipoLograd.Text) = False Then
                    supRollback()
                    GoTo RotErro
                End If
                glbSQL = "INSERT INTO TipoLogradouro ("
                glbSQL = glbSQL & "cdTpLogradouro, "
                glbSQL = glbSQL & "NmTpLogradouro, "
                glbSQL = glbSQL & "naTpLogradouro, "
                glbSQL = glbSQL & "cdTpLogradouroTJ) "

                glbSQL = glbSQL & "VALUES ("

                glbSQL = glbSQL & mskCdTipoLograd.Text
                ' The name and abbreviation pass through supDuplicaAspas and are wrapped in
                ' double-quote characters. The numeric codes are concatenated exactly as typed.
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(msknmTipoLograd.Text) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(msknaTipoLograd.Text) & Chr(34)
                ' An empty TJ code is written as SQL Null, not as an empty string. The UPDATE
                ' below does the same.
                glbSQL = glbSQL & ", " & (If(mskcdTpLogTJ.Text = "", "Null", mskcdTpLogTJ.Text))

                glbSQL = glbSQL & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    supRollback()
                    GoTo RotErro
                End If
            Else
                '** Alterando tabela de Tipo de Logradouro

                locInAlteracao = -1
                If supLogAtualizacao(My.Forms.mdiPrincipal.mnuArqTabLocTPLograd, "ALT TIPOLOGRADOURO" & "-" & "cdTpLogradouro:" & mskCdTipoLograd.Text) = False Then
                    supRollback()
                    GoTo RotErro
                End If

                glbSQL = "UPDATE TipoLogradouro SET "
                glbSQL = glbSQL & "NmTpLogradouro = " & Chr(34) & supDuplicaAspas(msknmTipoLograd.Text) & Chr(34)
                glbSQL = glbSQL & ", naTpLogradouro = " & Chr(34) & supDuplicaAspas(msknaTipoLograd.Text) & Chr(34)
                glbSQL = glbSQL & ", cdTpLogradouroTJ = " & (If(mskcdTpLogTJ.Text = "", "Null", mskcdTpLogTJ.Text))

                glbSQL = glbSQL & " WHERE cdTpLogradouro = " & mskCdTipoLograd.Text

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    supRollback()
                    GoTo RotErro
                End If
            End If

            ' The message about a changed code is shown only after the commit, so it reports the
            ' code that was actually saved.
            snpTipoLograd.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Call supCommitTrans()
            If locMensagem <> "" Then
                supSMsgBox(locMensagem, vbInformation)
            End If
        End If

        Call supLimpaForm(Me)

        Exit Sub

RotErro:
        Call supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro tratável
                Call supLimpaForm(Me)
        End Select

    End Sub

	
	''' <summary>
	''' Resets the form to a newly proposed code and hands the code field to supVoltaCampo.
	''' </summary>
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro

        Call Limpa_Form()
        Call supVoltaCampo(mskCdTipoLograd)

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel

                Call supLimpaForm(Me)
        End Select
    End Sub
	
	Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        ' Centers the form over mdiPrincipal's client area. With ScaleHeight 6000 and Height 2000,
        ' Top becomes 3000 - 1000 = 2000.
        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        If glbRetornoAR Then
            Call subExibeMensagemImportacaoTabAcessAR()
        End If

        Call Limpa_Form()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Errors are ignored here because snpTipoLograd may never have been opened, or may already be
    ''' closed.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)

        On Error Resume Next

        '** Fecha Cursor
        snpTipoLograd.Close()

    End Sub
	
	''' <summary>
	''' Clears all four fields, disables save and delete and unlocks the code field. It also resets
	''' locAlterou to 0 so the next save treats the record as new. The proposed code comes from
	''' ProxSequencia.
	''' </summary>
	Private Sub Limpa_Form()
        On Error GoTo TrataErro

        mskCdTipoLograd.Text = ""
        msknmTipoLograd.Text = ""
        msknaTipoLograd.Text = ""
        mskcdTpLogTJ.Text = ""

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        mskCdTipoLograd.Enabled = True
        locAlterou = 0

        mskCdTipoLograd.Text = ProxSequencia()

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)
        End Select
    End Sub
	
	''' <summary>
	''' Opens the TipoLogradouro lookup. A non-empty glbItemSelect goes into the code field, and a
	''' TAB is sent so focus leaves the field and the Leave handler loads that record.
	''' </summary>
	Private Sub mskCdTipoLograd_ClickButton() Handles mskCdTipoLograd.ButtonClick
        On Error GoTo TrataErro

        Call funConsultaTabela("TipoLogradouro")

        Call supVoltaCampo(mskCdTipoLograd)

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdTipoLograd.Text = CStr(glbItemSelect)
            Call SendKeys("{TAB}", False)
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)

        End Select

    End Sub
	
	''' <summary>
	''' Looks up the typed code. A found row fills the other fields, enables delete and sets
	''' locAlterou to -1. An unknown code leaves the fields as they are, ready for a new record.
	''' </summary>
	Private Sub mskCdTipoLograd_Leave() Handles mskCdTipoLograd.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(mskCdTipoLograd) Then Exit Sub

        '** Verifica se algum campo foi preenchido
        If Not supCampoPreenchido(mskCdTipoLograd) Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "Select * from TipoLogradouro where cdTpLogradouro = " & mskCdTipoLograd.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoLograd) Then
            Exit Sub
        End If

        If Not snpTipoLograd.EOF Then
            msknmTipoLograd.Text = snpTipoLograd("NmTpLogradouro").Value
            msknaTipoLograd.Text = snpTipoLograd("naTpLogradouro").Value
            ' A Null TJ code is shown as an empty field, which the save writes back as Null.
            mskcdTpLogTJ.Text = If(IsNull(snpTipoLograd("cdTpLogradouroTJ")), "", snpTipoLograd("cdTpLogradouroTJ").Value)
            sbbButtonBar.ButtonEnabled("Exclui") = True
            locAlterou = -1
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        snpTipoLograd.Close()
        ' Save is enabled whether or not a row was found. The code field is locked so a loaded row
        ' cannot be saved under another code until the form is cleared.
        sbbButtonBar.ButtonEnabled("Grava") = True
        mskCdTipoLograd.Enabled = False

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)
        End Select

    End Sub
	
	Private Sub msknaTipoLograd_Leave() Handles msknaTipoLograd.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(msknaTipoLograd) Then
            Exit Sub
        End If

        '** Verifica se algum campo foi preenchido
        If Not supCampoPreenchido(msknaTipoLograd) Then
            Exit Sub
        End If

        ' Trims the text and upper-cases only its first character, leaving the rest unchanged: "
        ' av. " becomes "Av.".
        msknaTipoLograd.Text = UCase(Strings.Left(Trim(msknaTipoLograd.Text), 1)) & Mid(Trim(msknaTipoLograd.Text), 2)

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel
                Call supLimpaForm(Me)
        End Select

    End Sub
	
	Private Sub msknmTipoLograd_Leave() Handles msknmTipoLograd.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(msknmTipoLograd) Then
            Exit Sub
        End If

        '** Verifica se algum campo foi preenchido
        If Not supCampoPreenchido(msknmTipoLograd) Then
            Exit Sub
        End If

        ' Same capitalization as the abbreviation field, so "rua" becomes "Rua".
        msknmTipoLograd.Text = UCase(Strings.Left(Trim(msknmTipoLograd.Text), 1)) & Mid(Trim(msknmTipoLograd.Text), 2)

        ' A short name also serves as its abbreviation when none was given. "Rua" has 3
        ' characters, so an empty abbreviation becomes "Rua"; "Avenida" has 7 and is not copied.
        If VB6Methods.Len6(Trim(msknmTipoLograd.Text)) < 6 And msknaTipoLograd.Text = "" Then
            msknaTipoLograd.Text = msknmTipoLograd.Text
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2  '** Erro Tratavel

                Call supLimpaForm(Me)
        End Select
    End Sub
End Class
