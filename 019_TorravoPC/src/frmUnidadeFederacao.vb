' Maintains rows of the UnidadeFederacao table, keyed by the sigla typed in msksguf, with the name
' held in mskdsuf. Leaving the sigla field looks the row up, loads it if it exists, locks the key
' and enables saving. The save handler then inserts or updates depending on whether the row
' exists, and the delete handler removes it after checking it is still there. Every write runs
' inside supBeginTrans, is logged through supLogAtualizacao before its SQL executes, and ends in a
' commit or rollback followed by clearing the form.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports System.Windows.Forms
Imports LannoLia

Friend Class frmUnidadeFederacao
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Recordset for the current sigla lookup, reused by msksguf_Leave and the save handler; each
    ''' opens it and closes it before returning on its normal paths.
    ''' </summary>
    Dim snpMunicipio As DAORecordset
    ''' <summary>
    ''' 0 while the typed sigla has no stored row, so a save is treated as an insert; set to True
    ''' (stored as -1 in a Short) once msksguf_Leave loads an existing row.
    ''' </summary>
    Dim locAlterou As Short
    ''' <summary>
    ''' Set to 0, -1 or 2 just before logging an insert, update or delete respectively.
    ''' </summary>
    Dim locInAlteracao As Short

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        Dim snpRecordset As DAORecordset

        On Error GoTo trata_erro

        ' Permission and confirmation checks run before the hourglass is shown, so leaving here
        ' needs no pointer reset.
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        If Not supConfirmaExclusao() Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        supBeginTrans()

        ' Count(*) always returns exactly one row, so Total can be read without an EOF check; 0
        ' means the row was removed after this form loaded it.
        glbSQL = "Select Count(*) as Total " &
                 "from UnidadeFederacao " &
                 "where sgUF=""" & supDuplicaAspas(msksguf.Text) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpRecordset) Then
            supRollback()
            GoTo sai_exclui
        End If

        ' The transaction is rolled back and the form cleared, because nothing remains to delete.
        If snpRecordset("Total").Value = 0 Then

            supSMsgBox("Registro foi excluído por outro usuário!", 64)

            snpRecordset.Close()
            supRollback()
            supLimpaForm(Me)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        snpRecordset.Close()

        locInAlteracao = 2

        ' The change is logged before the Delete runs; if logging fails, the transaction is rolled
        ' back and the row stays.
        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocUF, "EXC UNIDADEFEDERACAO" & "-" &
                                 "sgUF:" & msksguf.Text) Then
            supRollback()
            GoTo sai_exclui
        End If

        glbSQL = "Delete " &
                 "from UnidadeFederacao " &
                 "where sgUF=""" & supDuplicaAspas(msksguf.Text) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            supRollback()
            GoTo sai_exclui
        End If

        ' Commit happens only after both the log entry and the Delete succeed, so they are kept or
        ' discarded together.
        supCommitTrans()

        supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

sai_exclui:

        supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' supVerificaErro decides recovery: 1 retries the failing statement with Resume, and 2
        ' clears the form; any other value simply ends the handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim snpVerifica As DAORecordset

        ' These checks run before the error handler is armed, so their own errors are not routed
        ' to trata_erro.
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        If Not supCampoPreenchido(mskdsuf) Then Exit Sub

        If Not supCampoPreenchido(msksguf) Then Exit Sub

        On Error GoTo trata_erro

        ' Trim catches a name made only of spaces, which supCampoPreenchido may accept.
        If Trim(mskdsuf.Text) = "" Then
            supSMsgBox("Nome do Estado não informado!", 48)
            supVoltaCampo(mskdsuf)
            Exit Sub
        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        supBeginTrans()

        ' Only a sigla that had no row when the field was left needs the duplicate check; this
        ' guards against another user inserting the same sigla in the meantime.
        If locAlterou = 0 Then

            glbSQL = "Select * " &
                     "from UnidadeFederacao " &
                     "where sgUF=""" & supDuplicaAspas(msksguf.Text) & """"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVerifica) Then
                supRollback()
                GoTo sai_grava
            End If

            If Not snpVerifica.EOF Then
                snpVerifica.Close()
                supRollback()
                supSMsgBox("Já existe um estado cadastrado com esta sigla " & msksguf.Text, 64)
                GoTo sai_grava
            End If

            snpVerifica.Close()
        End If

        ' Whether the row exists now decides insert versus update: EOF leads to INSERT, otherwise
        ' to UPDATE of nmUf only, since the sigla is the key.
        glbSQL = "Select * " &
                 "from UnidadeFederacao " &
                 "where sgUF=""" & supDuplicaAspas(Trim(msksguf.Text)) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipio) Then
            supRollback()
            GoTo sai_grava
        End If

        If snpMunicipio.EOF Then

            locInAlteracao = 0

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocUF, "INC" & " " &
                                     "UNIDADEFEDERACAO" & "-" &
                                     "sgUF:" & msksguf.Text) Then
                snpMunicipio.Close()
                supRollback()
                GoTo sai_grava
            End If

            glbSQL = "INSERT INTO UnidadeFederacao ("

            glbSQL = glbSQL & "sgUF, "

            glbSQL = glbSQL & "nmUf) "

            glbSQL = glbSQL & "VALUES ("

            ' supDuplicaAspas doubles embedded double quotes so a value such as Rio "X" cannot end
            ' the quoted SQL literal early.
            glbSQL = glbSQL & """" & supDuplicaAspas(msksguf.Text) & """"

            glbSQL = glbSQL & ", """ & supDuplicaAspas(mskdsuf.Text) & """"

            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                snpMunicipio.Close()
                supRollback()
                GoTo sai_grava
            End If
        Else

            locInAlteracao = -1

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocUF, "ALT" & " " &
                                     "UNIDADEFEDERACAO" & "-" &
                                     "sgUF:" & msksguf.Text) Then
                snpMunicipio.Close()
                supRollback()
                GoTo sai_grava
            End If

            glbSQL = "UPDATE UnidadeFederacao SET "

            glbSQL = glbSQL & "nmUf = """ & supDuplicaAspas(mskdsuf.Text) & """"

            glbSQL = glbSQL & " WHERE "

            glbSQL = glbSQL & "sgUF = """ & supDuplicaAspas(msksguf.Text) & """"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                snpMunicipio.Close()
                supRollback()
                GoTo sai_grava
            End If

        End If

        snpMunicipio.Close()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Commit happens after the recordset is closed and the pointer reset; every earlier
        ' failure path rolls back before reaching sai_grava.
        supCommitTrans()

        supLimpaForm(Me)

        Exit Sub

sai_grava:

        supLimpaForm(Me)

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

trata_erro:

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = MousePointerConstants.vbDefault
        End Select

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo trata_erro

        ' Focus is returned to the sigla field so a new lookup can start.
        Limpa_Form()
        supVoltaCampo(msksguf)
        Exit Sub

trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Load()

        On Error GoTo trata_erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        subPoeHelpContexIdObjetos(Me)

        ' Limpa_Form runs after the permission setup, so Grava and Exclui always start disabled
        ' until a sigla is entered.
        supAtribuiPermissaoBotoes(Me)

        supCentralizaForm(Me)

        Limpa_Form()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Restores the entry state: empty fields, sigla editable, both write buttons off and
    ''' locAlterou at 0, so the next save is treated as new.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo trata_erro

        msksguf.Text = ""
        mskdsuf.Text = ""
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        msksguf.Enabled = True
        locAlterou = 0

        Exit Sub
trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    Private Sub mskdsuf_Leave() Handles mskdsuf.Leave

        On Error GoTo trata_erro

        If Not supValidaCampo(mskdsuf) Then Exit Sub

        If Not supCampoPreenchido(mskdsuf) Then Exit Sub

        ' Trims the name and uppercases only its first character, e.g. "  minas gerais " becomes
        ' "Minas gerais"; the rest keeps its case.
        mskdsuf.Text = UCase(Microsoft.VisualBasic.Left(Trim(mskdsuf.Text), 1)) & Mid(Trim(mskdsuf.Text), 2)

        Exit Sub

trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub msksguf_ClickButton() Handles msksguf.ButtonClick

        On Error GoTo trata_erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' funConsultaTabela leaves the chosen sigla in glbItemSelect; an empty result clears the
        ' form.
        funConsultaTabela("UnidadeFederacao")

        supVoltaCampo(msksguf)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msksguf.Text = glbItemSelect
            ' The Tab key press moves focus off the sigla field, so msksguf_Leave performs the
            ' lookup for the selected value.
            modRotinas.SendKeys("{TAB}", False)
        Else
            supLimpaForm(Me)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskSguf_KeyPress(ByRef KeyAscii As Short) Handles msksguf.KeyPress

        On Error GoTo trata_erro

        ' Codes 8 and below (such as backspace) pass unchanged; any other key is uppercased and
        ' kept only if it is a letter, e.g. "p" (112) becomes "P" (80), while "1" beeps and is
        ' discarded by setting KeyAscii to 0.
        If KeyAscii > 8 Then

            KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))
            If InStr("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
                Beep()
                KeyAscii = 0
            End If

        End If

        Exit Sub
trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub msksguf_Leave() Handles msksguf.Leave

        On Error GoTo trata_erro

        If Not supValidaCampo(msksguf) Then Exit Sub

        If Not supCampoPreenchido(msksguf) Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Uppercasing here covers text that did not come through KeyPress, such as a value set
        ' from the lookup.
        msksguf.Text = UCase(msksguf.Text)

        glbSQL = "Select * " &
                 "from UnidadeFederacao " &
                 "where SgUF=""" & supDuplicaAspas(msksguf.Text) & """"

        ' On a failed query the field stays editable and Grava stays disabled, so the user can
        ' retry.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipio) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If Not snpMunicipio.EOF Then

            ' The stored values replace the typed ones, so the form shows exactly what is in the
            ' table.
            msksguf.Text = snpMunicipio("sgUF").Value

            mskdsuf.Text = snpMunicipio("nmUF").Value

            sbbButtonBar.ButtonEnabled("Exclui") = True
            locAlterou = True

        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        snpMunicipio.Close()

        ' The key is locked and saving enabled whether or not a row was found; with no row the
        ' form remains in insert mode with an empty name.
        msksguf.Enabled = False
        sbbButtonBar.ButtonEnabled("Grava") = True

        Exit Sub
trata_erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
