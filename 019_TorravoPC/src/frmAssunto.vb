' Maintains subject (Assunto) records keyed by area, action type and subject code, with an
' optional link to a SAJ subject code. The user fills the key fields in order: area and action
' type are checked against their tables and then locked, entering the code field proposes the next
' free code, and leaving it loads any existing row into the form. Save and delete re-read the row
' inside a transaction, write an audit log entry and then run the statement. All queries share the
' global glbSQL and glbSnapShot, so each one overwrites the previous text and recordset. A flag
' read at load time decides whether the SAJ code is required, saved and shown.
Imports VB = Microsoft.VisualBasic
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VisualBasic6_Support
Imports Torravo.PC.Contratos

Friend Class frmAssunto

    ''' <summary>
    ''' Recordset shared by mskcdAssuntoSAJ_Leave and mskcdAssunto_Leave, both of which close it
    ''' after use; MostraDados reads the current row, so it must run while this is open on the query
    ''' from mskcdAssunto_Leave.
    ''' </summary>
    Private snpAssunto As DAORecordset
    ''' <summary>
    ''' Holds "INC" or "ALT" as set by the save routine, and becomes the first word of the audit log
    ''' text.
    ''' </summary>
    Private locInAlteracao As String
    ''' <summary>
    ''' Set to -1 by mskcdAssunto_Leave when the key already exists and to 0 when it does not or the
    ''' form is cleared; the save loop keeps the typed code only when this is -1.
    ''' </summary>
    Private locRegistroExiste As Short
    ''' <summary>
    ''' True when either SAJ or TJE integration is configured; makes the SAJ code mandatory on save,
    ''' decides whether it is saved or written as Null, and decides whether the SAJ field stays
    ''' visible.
    ''' </summary>
    Private glfPossuiIntegracaoSAJouTJE As Boolean

    ''' <summary>
    ''' Returns the action type description for the pair, or "" when no row matches; Val turns the
    ''' text into numbers before they go into the SQL, so "12abc" becomes 12 and non-numeric text
    ''' becomes 0.
    ''' </summary>
    Public Function ProcuraTipoAcao(ByVal PAREA As String, ByVal PTIPOACAO As String) As String

        On Error GoTo Erro_ProcuraTipoAcao

        ProcuraTipoAcao = ""

        glbSQL = "SELECT DSTIPOACAO FROM TIPOACAO WHERE CDAREA = " & Val(PAREA) & " AND CDTIPOACAO = " & Val(PTIPOACAO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            If Not glbSnapShot.EOF Then
                ProcuraTipoAcao = glbSnapShot("dsTipoAcao").Value
            End If
            Call glbSnapShot.Close()
        End If

        Exit Function

Erro_ProcuraTipoAcao:

        Screen6.MousePointer = vbDefault
        ' A result of 1 retries the failing line; any other result falls out and the function
        ' returns the "" set at the start.
        If supVerificaErro(Err) = 1 Then Resume

    End Function

    ''' <summary>
    ''' Opens the SAJ subject lookup; the chosen code comes back in glbItemSelect and the Tab
    ''' keystroke moves focus so the Leave handler validates it.
    ''' </summary>
    Private Sub mskcdAssuntoSAJ_ClickButton() Handles mskcdAssuntoSAJ.ButtonClick

        On Error GoTo mskcdAssuntoSAJ_Erro

        Call funConsultaTabela("SAJ_Assunto")
        Call supVoltaCampo(Me.mskcdAssuntoSAJ)

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskcdAssuntoSAJ.Text = CStr(glbItemSelect)
            SendKeys("{Tab}", False)
        End If

        Exit Sub

mskcdAssuntoSAJ_Erro:

        Screen6.MousePointer = vbDefault
        ' As in every handler of this form, 1 retries the failing line and 2 clears the whole
        ' form; other results just leave the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskcdAssuntoSAJ_Leave() Handles mskcdAssuntoSAJ.Leave

        On Error GoTo mskcdAssuntoSAJ_Leave_Erro

        ' A blank field skips the lookup, so an empty SAJ code is not rejected here; the save
        ' routine requires it only when integration is on.
        If Not supValidaCampo(Me.mskcdAssuntoSAJ) Then Exit Sub

        If Not supCampoPreenchido(Me.mskcdAssuntoSAJ) Then Exit Sub

        glbSQL = "Select nmAssuntoSAJ from SAJ_Assunto where cdAssuntoSAJ = " & Val(Me.mskcdAssuntoSAJ.Text)

        ' The lookup is read into snpAssunto, the same recordset that mskcdAssunto_Leave uses.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAssunto) Then Exit Sub

        If Not snpAssunto.EOF Then
            Me.mskcdAssuntoSAJ.Description = CStr(snpAssunto("nmAssuntoSAJ").Value)
        Else
            ' An unknown code keeps focus in the field so the user must correct it before moving
            ' on.
            Call supSMsgBox("Código TJ não cadastrado.", vbExclamation + vbOKOnly)
            Call supVoltaCampo(Me.mskcdAssuntoSAJ)
            snpAssunto.Close()
            Exit Sub
        End If
        snpAssunto.Close()

        Exit Sub

mskcdAssuntoSAJ_Leave_Erro:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Runs only the generic field checks; the description needs no table lookup.
    ''' </summary>
    Private Sub mskdsAssunto_Leave() Handles mskdsAssunto.Leave

        On Error GoTo Erro_mskdsAssunto_Leave

        If Not supValidaCampo(Me.mskdsAssunto) Then Exit Sub
        If Not supCampoPreenchido(Me.mskdsAssunto) Then Exit Sub

        Exit Sub

Erro_mskdsAssunto_Leave:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub


    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo Erro_sbbButtonBar_Exclui

        ' Checks run in this order: delete allowed, description present, user confirmation, then
        ' menu authorization, and any failure stops before touching the database.
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        If Trim(Me.mskdsAssunto.Text) = "" Then Call supVoltaCampo(Me.mskdsAssunto) : Exit Sub

        If Not supConfirmaExclusao Then Call supVoltaCampo(Me.mskdsAssunto) : Exit Sub

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        'verifica se o assunto está sendo utilizado pela funcionalidade customização do sistema
        glbSQL = "Select cdAssuntoExecucaoFiscal from ParametroSistema where"
        ' Deletion is refused while ParametroSistema references this same area, action type and
        ' subject triple.
        glbSQL = glbSQL & " cdAreaExecucaoFiscal = " & Val(Me.mskcdArea.Text)
        glbSQL = glbSQL & " and cdTipoAcaoExecucaoFiscal = " & Val(Me.mskCdTipoAcao.Text)
        glbSQL = glbSQL & " and cdAssuntoExecucaoFiscal = " & Val(Me.mskCdAssunto.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo Erro_sbbButtonBar_Exclui
        End If

        If Not glbSnapShot.EOF Then
            Call glbSnapShot.Close()
            Call supSMsgBox("Exclusão não permitida. O assunto está sendo utilizado na funcionalidade Customização do Sistema.", vbExclamation + vbOKOnly)
            Call supVoltaCampo(sbbButtonBar)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If
        Call glbSnapShot.Close()

        glbSQL = "Select cdAssunto from Assunto where"
        glbSQL = glbSQL & " cdArea = " & Val(Me.mskcdArea.Text)
        glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
        glbSQL = glbSQL & " and CdAssunto = " & Val(Me.mskCdAssunto.Text)

        ' A result greater than zero raises error 32000 so that control passes to the handler
        ' below.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' No row means the record was removed after it was loaded into the form.
        If glbSnapShot.EOF Then
            Call glbSnapShot.Close()
            Call supSMsgBox("MXXXX - Registro foi excluído por outro usuário!", vbExclamation + vbOKOnly)
        Else

            Call glbSnapShot.Close()

            'Inicio LOG
            Call supBeginTrans()

            ' The log text uses the raw field text, e.g. "EXC ASSUNTO-cdArea:3, cdTipoAcao:2,
            ' CdAssunto:8".
            glbSqlLog = "EXC ASSUNTO-cdArea:" & mskcdArea.Text
            glbSqlLog = glbSqlLog & ", cdTipoAcao:" & mskCdTipoAcao.Text
            glbSqlLog = glbSqlLog & ", CdAssunto:" & mskCdAssunto.Text

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabAssunto, glbSqlLog) Then
                Call supRollBack()
                GoTo Erro_sbbButtonBar_Exclui
            End If

            glbSQL = "DELETE FROM Assunto WHERE "
            glbSQL = glbSQL & " cdArea = " & Val(Me.mskcdArea.Text)
            glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
            glbSQL = glbSQL & " and CdAssunto = " & Val(Me.mskCdAssunto.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call supRollBack()
            Else
                Call supCommitTrans()
            End If

        End If

        ' The form is cleared on every path that reaches here, including a vanished row and a
        ' rolled-back delete.
        Call supLimpaForm(Me)

        Exit Sub

Erro_sbbButtonBar_Exclui:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub


    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        On Error GoTo Erro_sbbButtonBar_Grava

        ' glbSQLPai keeps the INSERT or UPDATE text while logging runs, and the text is restored
        ' into the shared glbSQL just before it is executed.
        Dim glbSQLPai As String = "", strAux1 As String = "", strAux2 As String = ""

        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        If Not supCampoPreenchido(Me.mskCdAssunto) Then Exit Sub
        If Not supCampoPreenchido(Me.mskdsAssunto) Then Exit Sub

        ' The SAJ code is required only when integration is active; otherwise Null is stored.
        If glfPossuiIntegracaoSAJouTJE Then
            If Not supCampoPreenchido(Me.mskcdAssuntoSAJ) Then Exit Sub
        End If

        Screen6.MousePointer = vbHourglass
        strAux2 = ""

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        Call supBeginTrans()

        ' The Assunto table is locked inside the transaction; if the lock fails, nothing is saved
        ' and the form is still cleared below.
        If Not funBloqueiaQualquerBanco(Nothing, "Assunto") Then
            Call supRollBack()
        Else

            ' Each pass checks whether the key exists. A loaded record (-1) exits after one check,
            ' and strAux1 then selects UPDATE. A new record whose code is already taken gets MAX+1
            ' from ProxSequencia and is checked again. For example, typed 5, 5 taken and max 7
            ' gives 8, and strAux2 records the change.
            Do
                strAux1 = ""
                glbSQL = "Select * from Assunto where"
                glbSQL = glbSQL & " cdArea = " & Val(Me.mskCdArea.Text)
                glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
                glbSQL = glbSQL & " and CdAssunto = " & Val(Me.mskCdAssunto.Text)

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
                    Err.Raise(32000)
                End If

                If glbSnapShot.EOF Then
                    Call glbSnapShot.Close()
                Else
                    strAux1 = "Existe"
                    Call glbSnapShot.Close()
                End If

                If locRegistroExiste = -1 Then
                    Exit Do
                Else
                    If strAux1 <> "" Then
                        Me.mskCdAssunto.Text = CStr(ProxSequencia())
                        strAux2 = "M1836 - Novo código de Assunto: " & Me.mskCdAssunto.Text
                    Else
                        Exit Do
                    End If
                End If

            Loop

            ' An empty strAux1 means no row holds the key, so an INSERT is built; this also
            ' happens for a loaded record whose row disappeared before the save.
            If strAux1 = "" Then

                locRegistroExiste = 0
                locInAlteracao = "INC"

                glbSQL = "INSERT INTO Assunto ("
                glbSQL = glbSQL & "cdArea, "
                glbSQL = glbSQL & "cdTipoAcao, "
                glbSQL = glbSQL & "cdAssunto, "
                glbSQL = glbSQL & "dsAssunto, "
                glbSQL = glbSQL & "cdAssuntoSAJ) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & Val(Me.mskcdArea.Text)
                glbSQL = glbSQL & ", " & Val(Me.mskCdTipoAcao.Text)
                glbSQL = glbSQL & ", " & Val(Me.mskCdAssunto.Text)
                ' The description is trimmed, its quotes are doubled by supDuplicaAspas, and it is
                ' wrapped in double quotes as a string literal.
                glbSQL = glbSQL & ", """ & Trim(supDuplicaAspas(Me.mskdsAssunto.Text)) & """"
                glbSQL = glbSQL & ", " & If(glfPossuiIntegracaoSAJouTJE, CStr(Val(Me.mskcdAssuntoSAJ.Text)), "Null")
                glbSQL = glbSQL & ")"

                'ALTERAÇÃO
            Else

                locInAlteracao = "ALT"

                glbSQL = "UPDATE Assunto SET "
                glbSQL = glbSQL & " dsAssunto = """ & Trim(supDuplicaAspas(Me.mskdsAssunto.Text)) & """"
                glbSQL = glbSQL & ", cdAssuntoSAJ = " & If(glfPossuiIntegracaoSAJouTJE, CStr(Val(Me.mskcdAssuntoSAJ.Text)), "Null")
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "cdArea = " & Val(Me.mskcdArea.Text)
                glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
                glbSQL = glbSQL & " and cdAssunto = " & Val(Me.mskCdAssunto.Text)

            End If

            glbSQLPai = glbSQL

            ' The log text starts with INC or ALT, e.g. "ALT ASSUNTO-cdArea:3, cdTipoAcao:2,
            ' CdAssunto:8".
            glbSqlLog = locInAlteracao & " ASSUNTO-cdArea:" & mskcdArea.Text
            glbSqlLog = glbSqlLog & ", cdTipoAcao:" & mskCdTipoAcao.Text
            glbSqlLog = glbSqlLog & ", CdAssunto:" & mskCdAssunto.Text

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabAssunto, glbSqlLog) Then
                Call supRollBack()
                GoTo Erro_sbbButtonBar_Grava
            End If

            glbSQL = glbSQLPai
            ' A result greater than zero rolls back the save; no message is shown for it here.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                Call supRollBack()
            Else
                Call supCommitTrans()
            End If

        End If

        ' The renumbering notice is shown whenever the loop replaced the typed code.
        If strAux2 <> "" Then
            Call supSMsgBox(strAux2, vbInformation + vbOKOnly)
        End If

        Call supLimpaForm(Me)

        Screen6.MousePointer = vbDefault

        Exit Sub

Erro_sbbButtonBar_Grava:

        ' Unlike the other handlers, this one resets the mouse pointer only in the clear-form
        ' case.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
                Exit Sub
        End Select

    End Sub


    ''' <summary>
    ''' Clears the fields and returns focus to the area, the first key field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Erro_Limpa

        Call Limpa_Form()
        Call supVoltaCampo(mskcdArea)
        Exit Sub

Erro_Limpa:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub Form_Load()

        Dim objBLLParametro As ParametroSAJBLL, blnErro As Boolean = False

        On Error GoTo Erro_Form_Load

        Call subPoeHelpContexIdObjetos(Me)

        Call supTornaLabelTransparente(Me)

        Screen6.MousePointer = vbHourglass

        Call supAtribuiPermissaoBotoes(Me)

        ' TJE integration is queried only when SAJ integration is absent, so either one sets the
        ' flag.
        glfPossuiIntegracaoSAJouTJE = funPossuiIntegracaoSAJ()

        If Not glfPossuiIntegracaoSAJouTJE Then

            objBLLParametro = New ParametroSAJBLL

            glfPossuiIntegracaoSAJouTJE = objBLLParametro.funPossuiIntegracaoTJE(blnErro)

            objBLLParametro = Nothing

            If blnErro Then
                Call supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
                ' Ctrl+F4 is the standard key for closing an MDI child window, so the form closes
                ' itself when the integration check fails.
                SendKeys("^{F4}", False)
            End If

        End If

        '**** Rotina para Centralizar o Form ****
        Call supCentralizaForm(Me)

        Call Limpa_Form()

        Screen6.MousePointer = vbDefault
        Exit Sub

Erro_Form_Load:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
            Case Else
                ' For any other result, the parameter object is released before leaving.
                objBLLParametro = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Without integration, the client height shrinks by 30 pixels to hide the SAJ row, the field
    ''' is disabled, and the form is recentered for its new size.
    ''' </summary>
    Private Sub frmAssunto_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Not glfPossuiIntegracaoSAJouTJE Then

            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height - 30)
            Me.mskcdAssuntoSAJ.Enabled = False

            Call supCentralizaForm(Me)

        End If

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

        ' Errors are ignored so that closing a recordset that is already closed or never opened
        ' does not stop the unload.
        On Error Resume Next

        snpAssunto.Close()

    End Sub


    ''' <summary>
    ''' Disables Grava and Exclui until a code is left in mskcdAssunto_Leave, and re-enables the key
    ''' fields that the Leave handlers locked.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo Erro_label1

        Me.sbbButtonBar.ButtonEnabled("Grava") = False
        Me.sbbButtonBar.ButtonEnabled("Exclui") = False

        locRegistroExiste = 0

        Me.mskcdArea.Text = ""
        Me.mskcdArea.Description = ""
        Me.mskCdTipoAcao.Text = ""
        Me.mskCdTipoAcao.Description = ""
        Me.mskCdAssunto.Text = ""
        Me.mskdsAssunto.Text = ""
        Me.mskcdAssuntoSAJ.Text = ""

        Me.mskcdArea.Enabled = True
        Me.mskCdTipoAcao.Enabled = True
        Me.mskCdAssunto.Enabled = True

        Exit Sub

Erro_label1:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub


    ''' <summary>
    ''' Reads the four columns of the query in mskcdAssunto_Leave; the SAJ columns come from a LEFT
    ''' JOIN and are Null when the subject has no SAJ link, hence the IsNull checks.
    ''' </summary>
    Private Sub MostraDados()

        On Error GoTo Erro_MostraDados

        Me.mskCdAssunto.Text = CStr(snpAssunto("cdassunto").Value)
        Me.mskdsAssunto.Text = CStr(snpAssunto("dsAssunto").Value)
        Me.mskcdAssuntoSAJ.Text = If(IsNull(snpAssunto("cdAssuntoSAJ")), "", CStr(snpAssunto("cdAssuntoSAJ").Value))
        Me.mskcdAssuntoSAJ.Description = If(IsNull(snpAssunto("nmAssuntoSAJ")), "", CStr(snpAssunto("nmAssuntoSAJ").Value))

        Exit Sub

Erro_MostraDados:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub


    ''' <summary>
    ''' Opens the area lookup; an empty selection returns focus to the field and stops there.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskcdArea.ButtonClick

        On Error GoTo Erro_mskCdArea

        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskcdArea.Text = CStr(glbItemSelect)
        Else
            Call supVoltaCampo(mskcdArea)
            Exit Sub
        End If

        If Me.mskcdArea.Text <> "" Then
            Call supVoltaCampo(Me.mskcdArea)
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = vbDefault
        Exit Sub

Erro_mskCdArea:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
    Private Sub mskCdArea_Leave() Handles mskcdArea.Leave
        '-------------------------------------------------Minuta 26903
        On Error GoTo Erro_mskCdArea_leave

        ' Once the area is found it is locked so the key cannot change under a loaded record;
        ' Limpa_Form unlocks it.
        If Not supValidaCampo(Me.mskcdArea) Then Exit Sub
        If Not supCampoPreenchido(Me.mskcdArea) Then Exit Sub

        Me.mskcdArea.Description = ProcuraArea(Me.mskcdArea.Text)

        If Me.mskcdArea.Description = "" Then
            Call supSMsgBox("M1112 - Área não cadastrada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(Me.mskcdArea)
            Exit Sub
        Else
            Me.mskcdArea.Enabled = False
            Me.mskcdArea.Enabled = False
        End If

        Exit Sub

Erro_mskCdArea_leave:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub




    Private Sub mskcdAssunto_ClickButton() Handles mskCdAssunto.ButtonClick

        On Error GoTo Erro_mskCdAssunto

        ' Pending window messages are processed before the lookup opens.
        Call VB6Methods.DoEvents6()

        Screen6.MousePointer = vbHourglass
        ' glbItemSelect carries the area and action type joined by "@" into the lookup and returns
        ' the chosen code in the same variable.
        glbItemSelect = Me.mskcdArea.Text & "@" & Me.mskCdTipoAcao.Text
        Call funConsultaTabela("Assunto")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskCdAssunto.Text = CStr(glbItemSelect)
        Else
            Call supVoltaCampo(mskCdAssunto)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        Call supVoltaCampo(mskCdAssunto)

        If Me.mskCdAssunto.Text <> "" Then
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = vbDefault
        Exit Sub

Erro_mskCdAssunto:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskcdAssunto_Enter() Handles mskCdAssunto.Enter

        On Error GoTo AssuntoEnter_Erro
        ' A code is proposed only after both area and action type have been validated, i.e. they
        ' are nonzero and have a description.
        If Val(Me.mskcdArea.Text) = 0 Or Me.mskcdArea.Description = "" Then Exit Sub
        If Val(Me.mskCdTipoAcao.Text) = 0 Or Me.mskCdTipoAcao.Description = "" Then Exit Sub

        'assunto sendo gerado automaticamente
        If Me.mskCdAssunto.Text = "" Then Me.mskCdAssunto.Text = CStr(ProxSequencia())

        Exit Sub

AssuntoEnter_Erro:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub mskcdAssunto_Leave() Handles mskCdAssunto.Leave

        On Error GoTo mskcdAssunto_Leave_Erro

        If Not supValidaCampo(Me.mskCdAssunto) Then Exit Sub
        If Not supCampoPreenchido(Me.mskCdAssunto) Then Exit Sub

        glbSQL = "SELECT ASSUNTO.cdAssunto, ASSUNTO.dsAssunto,SAJ_Assunto.cdAssuntoSAJ, SAJ_Assunto.nmAssuntoSAJ"
        glbSQL = glbSQL & " FROM  ASSUNTO LEFT JOIN SAJ_Assunto on Assunto.cdAssuntoSAJ = SAJ_Assunto.cdAssuntoSAJ "
        glbSQL = glbSQL & " WHERE cdArea = " & Val(Me.mskcdArea.Text)
        glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
        glbSQL = glbSQL & " and CdAssunto = " & Val(Me.mskCdAssunto.Text)

        ' The LEFT JOIN keeps subjects that have no SAJ link, bringing in the SAJ name for
        ' display.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAssunto) > 0 Then
            Err.Raise(32000)
        End If

        ' The key is locked and Grava is enabled whether or not the row exists; only the EOF test
        ' below separates a new record (0) from an existing one (-1).
        locRegistroExiste = -1
        Me.mskCdAssunto.Enabled = False
        Me.sbbButtonBar.ButtonEnabled("Grava") = True
        Call supVoltaCampo(Me.mskdsAssunto)

        If snpAssunto.EOF Then
            locRegistroExiste = 0
            Me.sbbButtonBar.ButtonEnabled("Exclui") = False
            snpAssunto.Close()
        Else
            Call MostraDados()
            ' Exclui is enabled only for a row that already exists.
            Me.sbbButtonBar.ButtonEnabled("Exclui") = True
            snpAssunto.Close()
        End If

        Exit Sub

mskcdAssunto_Leave_Erro:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo Erro_mskCdTipoAcao

        ' The area text is passed in glbItemSelect so the lookup can filter action types by area;
        ' the result comes back in the same variable.
        glbItemSelect = Me.mskcdArea.Text
        Call funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskCdTipoAcao.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = vbDefault
        Exit Sub

Erro_mskCdTipoAcao:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo Erro_mskCdTipoAcao_leave

        If Not supValidaCampo(Me.mskCdTipoAcao) Then Exit Sub
        If Not supCampoPreenchido(Me.mskCdTipoAcao) Then Exit Sub

        Me.mskCdTipoAcao.Description = ProcuraTipoAcao(Me.mskcdArea.Text, Me.mskCdTipoAcao.Text)

        If Me.mskCdTipoAcao.Description = "" Then
            Call supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(Me.mskCdTipoAcao)
            Exit Sub
        Else
            ' A valid action type is locked like the area, and Limpa_Form unlocks it.
            Me.mskCdTipoAcao.Enabled = False
        End If

        Exit Sub

Erro_mskCdTipoAcao_leave:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Returns MAX(cdAssunto)+1 within the current area and action type, or 1 when MAX is Null
    ''' because no rows exist; a value above 32767 raises an overflow when converted to Short and
    ''' goes to the handler.
    ''' </summary>
    Private Function ProxSequencia() As Short

        On Error GoTo Seq_Erro

        ProxSequencia = 1

        glbSQL = "SELECT MAX(cdAssunto) as MaxAssunto FROM ASSUNTO WHERE "
        glbSQL = glbSQL & "cdArea = " & Val(Me.mskcdArea.Text)
        glbSQL = glbSQL & " and cdTipoAcao = " & Val(Me.mskCdTipoAcao.Text)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        If Not IsNull(glbSnapShot("MaxAssunto")) Then
            ProxSequencia = CShort(glbSnapShot("MaxAssunto").Value + 1)
        End If

        Call glbSnapShot.Close()

        Exit Function

Seq_Erro:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
