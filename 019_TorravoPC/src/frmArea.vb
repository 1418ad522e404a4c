' Maintains the Area table through a form: the user types or looks up an area code, and leaving
' the code field loads that row. Grava then inserts a new row or updates the loaded one inside a
' transaction, and Exclui deletes the loaded row. Shared state ties the handlers together.
' locAlterou is set by mskCdArea_Leave when the code exists and cleared by Limpa_Form, and it
' decides between UPDATE and INSERT. glfPossuiIntegracaoSAJouTJE is set once in the Shown handler,
' before Limpa_Form first runs, and decides whether the competence field is required and saved or
' stored as Null. Every handler shares one error pattern built on supVerificaErro.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports Torravo.PC.PCControlBLL
Imports Torravo.PC.modPCPROJET
Imports Torravo.PC.modPCARCETIL


Friend Class frmArea
    ''' <summary>
    ''' Recordset reused by several handlers; each one opens and closes it within the same call.
    ''' </summary>
    Dim snpArea As DAORecordset
    ''' <summary>
    ''' True only after mskCdArea_Leave found an existing row, so Grava issues an UPDATE; False
    ''' after Limpa_Form, so Grava issues an INSERT.
    ''' </summary>
    Dim locAlterou As Boolean

    ''' <summary>
    ''' Set to 0 on insert, -1 on update and 2 on delete; the shown code only assigns it.
    ''' </summary>
    Dim locInAlteracao As Short
    ''' <summary>
    ''' True when either SAJ or TJE integration is configured; when False the competence field is
    ''' disabled and saved as Null.
    ''' </summary>
    Dim glfPossuiIntegracaoSAJouTJE As Boolean

    ''' <summary>
    ''' Opens the SAJ_Competencia lookup; a selected item is placed in the field, and the Tab that
    ''' follows leaves the field so its Leave handler validates it and fills the description.
    ''' </summary>
    Private Sub mskcdCompetenciaSAJ_ClickButton() Handles mskcdCompetenciaSAJ.ButtonClick
        On Error GoTo TrataErro

        modPCPROJET.funConsultaTabela("SAJ_Competencia")
        Call modTALMERIA.supVoltaCampo(mskcdCompetenciaSAJ)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            Me.mskcdCompetenciaSAJ.Text = glbItemSelect
            SendKeys("{Tab}", False)
        End If

        Exit Sub
' A supVerificaErro result of 1 retries the statement that failed with Resume, and 2 clears the
' form; any other result just exits.
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Validates a typed competence code and shows its name as the field description, or warns and
    ''' returns focus when no row matches.
    ''' </summary>
    Private Sub mskcdCompetenciaSAJ_Leave() Handles mskcdCompetenciaSAJ.Leave
        On Error GoTo TrataErro

        If Not modTALMERIA.supValidaCampo(mskcdCompetenciaSAJ) Then GoTo Fim
        If Not modTALMERIA.supCampoPreenchido(mskcdCompetenciaSAJ) Then GoTo Fim

        ' Val turns the text into a number before it is concatenated, so "12abc" is sent as 12 and
        ' an empty field as 0.
        glbSQL = "Select nmCompetenciaSAJ from SAJ_Competencia where cdCompetenciaSAJ = " & VB.Val(mskcdCompetenciaSAJ.Text)

        If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpArea) Then
            GoTo Fim
        End If

        If Not snpArea.EOF Then
            Me.mskcdCompetenciaSAJ.Description = snpArea("nmCompetenciaSAJ").Value
        Else
            Call modTALMERIA.supSMsgBox("Código TJ não cadastrado.", vbExclamation)
            Call modTALMERIA.supVoltaCampo(mskcdCompetenciaSAJ)
            ' The recordset is closed on both branches before leaving, because Fim only exits.
            snpArea.Close()
            GoTo Fim
        End If
        snpArea.Close()
Fim:
        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Deletes the loaded area after permission, confirmation and usage checks, and writes the log
    ''' entry and DELETE in one transaction.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo TrataErro

        Dim snpExcluiArea As DAORecordset
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub
        If Not supConfirmaExclusao() Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' An area referenced as cdAreaExecucaoFiscal in ParametroSistema cannot be deleted.
        glbSQL = "Select cdAreaExecucaoFiscal from ParametroSistema " &
                 "where cdAreaExecucaoFiscal = " & Val(mskCdArea.Text)
        If Not modSUSQL.supCreateRecordset(glbSQL, 0,
        glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT,
        glbPlataforma) Then Exit Sub
        ' No recordset is passed above, so the result is read from glbSnapShot.
        If Not glbSnapShot.EOF Then
            Call modTALMERIA.supSMsgBox("Exclusão não permitida. A área está sendo utilizada " & "na funcionalidade Customização do Sistema.", vbExclamation)
            Call supVoltaCampo(Me.sbbButtonBar)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, Me.sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supBeginTrans()

        glbSQL = "Select * from Area where cdArea=" & VB.Val(mskCdArea.Text)
        If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpExcluiArea) Then
            Call supRollback()
            GoTo Fim
        End If

        ' The row is re-read inside the transaction, so a row removed by someone else since it was
        ' loaded is reported and the form is reset.
        If snpExcluiArea.EOF Then

            Call supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
            Call snpExcluiArea.Close()
            Call supRollback()
            Call supLimpaForm(Me)
            Exit Sub

        Else
            'excluindo
            locInAlteracao = 2

            ' The log entry is written before the DELETE and within the same transaction, so a
            ' failure of either rolls back both.
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabArea, "EXC AREA-cdArea:" & mskCdArea.Text) Then
                Call supRollback()
                GoTo Fim
            End If

            glbSQL = "Delete from Area where cdArea = " & VB.Val(mskCdArea.Text)
            If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call supRollback()
                GoTo Fim
            End If


            Call snpExcluiArea.Close()

            Call supCommitTrans()
            Call supLimpaForm(Me)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

Fim:
        Call supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Saves the form: it checks the required fields, takes the Area lock inside a transaction,
    ''' then writes the log entry and either an INSERT or an UPDATE, chosen by locAlterou.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim locMensagemAvisoNovoCodigo As String = ""
        Dim snpSeq As DAORecordset

        If Not modTALMERIA.supCampoPreenchido(mskdsArea) Then Exit Sub

        ' The competence field is mandatory only when an integration is configured.
        If glfPossuiIntegracaoSAJouTJE Then
            If Not modTALMERIA.supCampoPreenchido(mskcdCompetenciaSAJ) Then Exit Sub
        End If

        If Not modTALMERIA.supPermiteGravacao(Me, False, True) Then Exit Sub

        On Error GoTo TrataErro
        locMensagemAvisoNovoCodigo = ""

        If Not modTALMERIA.supVerificaAutorizacao(Me.sbbButtonBar.Menu, Me.sbbButtonBar.ActiveButton.Name) Then Exit Sub
        Call modSUSQL.supBeginTrans()

        ' The lock is taken after the transaction begins, and failure rolls back and clears the
        ' form.
        If Not modPCARCETIL.funBloqueiaQualquerBanco(Nothing, "Area") Then
            Call modSUSQL.supRollback()
            GoTo Fim
        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        If Not locAlterou Then

            glbSQL = "Select * from Area where cdArea=" & VB.Val(mskCdArea.Text)
            If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpSeq) Then
                Call modSUSQL.supRollback()
                GoTo Fim
            End If

            ' In insert mode, a typed code that already exists is replaced by the highest code
            ' plus one. For example, with codes 1 to 7 stored and 5 typed, the area is saved as 8
            ' and the user is told the new code after the commit.
            If Not snpSeq.EOF Then

                glbSQL = "Select cdArea from Area order by cdArea"
                If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpArea) Then
                    Call modSUSQL.supRollback()
                    GoTo Fim
                End If

                If Not snpArea.EOF Then

                    ' The query orders by cdArea, so the last record holds the highest code.
                    snpArea.MoveLast()

                    ' Verifica se AUTO-INCREMENTO não está dessincronizado
                    If (snpArea("cdarea").Value + 1) <> VB.Val(mskCdArea.Text) Then

                        mskCdArea.Text = snpArea("cdarea").Value + 1
                        locMensagemAvisoNovoCodigo = "Novo código da área: " & mskCdArea.Text

                    End If
                End If

                snpArea.Close()

            End If

            snpSeq.Close()

            locInAlteracao = 0

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabArea, "INC AREA-cdArea:" & mskCdArea.Text) Then
                Call modSUSQL.supRollback()
                GoTo Fim
            End If

            glbSQL = "INSERT INTO Area ("
            glbSQL = glbSQL & "cdArea, "
            glbSQL = glbSQL & "dsArea, "
            glbSQL = glbSQL & "cdCompetenciaSAJ) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & VB.Val(mskCdArea.Text)
            ' The description is wrapped in double quotes after supDuplicaAspas processes its
            ' text.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Me.mskdsArea.Text) & Chr(34)
            ' Stores the numeric competence code, or the literal Null when no integration is
            ' configured; "15" becomes 15.
            glbSQL = glbSQL & ", " & If(glfPossuiIntegracaoSAJouTJE, CStr(VB.Val(Me.mskcdCompetenciaSAJ.Text)), "Null")
            glbSQL = glbSQL & ")"

            If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call modSUSQL.supRollback()
                GoTo Fim
            End If

        Else
            locInAlteracao = -1

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabArea, "ALT AREA-cdArea:" & mskCdArea.Text) Then
                Call modSUSQL.supRollback()
                GoTo Fim
            End If

            glbSQL = "UPDATE Area SET "
            ' The UPDATE keeps cdArea fixed and rewrites only the description and the competence,
            ' with the same quoting and Null rule as the INSERT.
            glbSQL = glbSQL & "dsArea = " & Chr(34) & supDuplicaAspas(mskdsArea.Text) & Chr(34)
            glbSQL = glbSQL & ", cdCompetenciaSAJ = " & If(glfPossuiIntegracaoSAJouTJE, CStr(VB.Val(Me.mskcdCompetenciaSAJ.Text)), "Null")
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdArea = " & VB.Val(mskCdArea.Text)

            If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call modSUSQL.supRollback()
                GoTo Fim
            End If

        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Call modSUSQL.supCommitTrans()

        ' The notice about a changed code is shown only after the commit, so it is never shown for
        ' a rolled-back save.
        If locMensagemAvisoNovoCodigo <> "" Then
            Call modTALMERIA.supSMsgBox(locMensagemAvisoNovoCodigo, vbInformation)
        End If

        Call modTALMERIA.supLimpaForm(Me)
        Exit Sub

Fim:
        Call modTALMERIA.supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Resets the fields and proposes the next code, then returns focus to the code field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro

        Call Limpa_Form()
        Call modTALMERIA.supVoltaCampo(mskCdArea)
        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    Private Sub Form_Load()
        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)
        Call modTALMERIA.supAtribuiPermissaoBotoes(Me)
        Call modTALMERIA.supCentralizaForm(Me)


        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        If modTALMERIA.supVerificaErro(Err) = 2 Then Call modTALMERIA.supLimpaForm(Me)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Decides once per display whether the competence field applies, then clears the form. SAJ is
    ''' checked first and TJE only when SAJ is absent.
    ''' </summary>
    Private Sub frmArea_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        Dim parLog As ParametroSAJBLL = New ParametroSAJBLL()
        Dim flagErro As Boolean
        Try

            glfPossuiIntegracaoSAJouTJE = modPCPROJET.funPossuiIntegracaoSAJ()

            If Not glfPossuiIntegracaoSAJouTJE Then
                glfPossuiIntegracaoSAJouTJE = parLog.funPossuiIntegracaoTJE(flagErro)

                ' When the TJE check reports an error, the form is closed with Ctrl+F4 and Exit
                ' Try skips Limpa_Form.
                If flagErro Then
                    Call modTALMERIA.supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", vbCritical)
                    SendKeys("^{F4}", False)

                    Exit Try
                End If

                If Not glfPossuiIntegracaoSAJouTJE Then
                    ' Without any integration the form is shortened by 30 units, the competence
                    ' field is disabled and the form is centred again.
                    Me.ClientSize = New System.Drawing.Size(ClientSize.Width, ClientSize.Height - 30)
                    mskcdCompetenciaSAJ.Enabled = False
                    Call modTALMERIA.supCentralizaForm(Me)

                End If

            End If

            Call Limpa_Form()
            Exit Try

        Catch ex As Exception
            If modTALMERIA.supVerificaErro(Err) = 2 Then
                Call modTALMERIA.supLimpaForm(Me)
            End If

        Finally
            ' Runs on every path, including the early Exit Try, so the pointer is always restored.
            Screen6.MousePointer = MousePointerConstants.vbDefault
            parLog = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest stored cdArea plus one, or 1 when the table is empty and Max returns
    ''' Null. For example, a maximum of 7 gives 8.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        On Error GoTo TrataErro
        Dim locSQL As String
        locSQL = "Select Max(cdArea) as MaxcdArea from Area"
        ProxSequencia = 1

        If modSUSQL.supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("MaxcdArea")) Then
            ProxSequencia = (glbSnapShot("MaxcdArea").Value + 1)
        End If
        glbSnapShot.Close()

        Exit Function

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Puts the form back in insert mode. Both buttons stay disabled until the code field is left,
    ''' and the code field is prefilled from ProxSequencia.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo TrataErro

        mskCdArea.Text = ""
        mskdsArea.Text = ""
        mskcdCompetenciaSAJ.Text = ""
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskCdArea.Enabled = True
        mskCdArea.Text = ProxSequencia()
        locAlterou = False


        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub
    ''' <summary>
    ''' Opens the Area lookup. A selection fills the code and tabs out, which triggers
    ''' mskCdArea_Leave to load the row, while a cancelled lookup clears the form.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
        On Error GoTo TrataErro

        modPCPROJET.funConsultaTabela("Area")
        Call modTALMERIA.supVoltaCampo(mskCdArea)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdArea.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            Call modTALMERIA.supLimpaForm(Me)
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Loads the area for the typed code and locks the code field. An existing code turns on edit
    ''' mode and Exclui, while a new code, such as 99 with no row, leaves insert mode on. Grava is
    ''' enabled in both cases.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
        On Error GoTo TrataErro

        If Not modTALMERIA.supValidaCampo(mskCdArea) Then Exit Sub
        If Not modTALMERIA.supCampoPreenchido(mskCdArea) Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        glbSQL = "Select Area.dsArea, SAJ_Competencia.cdCompetenciaSAJ, SAJ_Competencia.nmCompetenciaSAJ"
        ' The left join still returns areas with no competence; their Null competence columns are
        ' shown as empty text.
        glbSQL = glbSQL & " from Area left join SAJ_Competencia on Area.cdCompetenciaSAJ = SAJ_Competencia.cdCompetenciaSAJ"
        glbSQL = glbSQL & " where cdarea = " & VB.Val(mskCdArea.Text)

        If Not modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpArea) Then
            Exit Sub
        End If

        If Not snpArea.EOF Then
            mskdsArea.Text = snpArea("dsArea").Value
            mskcdCompetenciaSAJ.Text = If(IsNull(snpArea("cdCompetenciaSAJ")), "", snpArea("cdCompetenciaSAJ").Value)
            mskcdCompetenciaSAJ.Description = If(IsNull(snpArea("nmCompetenciaSAJ")), "", snpArea("nmCompetenciaSAJ").Value)
            sbbButtonBar.ButtonEnabled("Exclui") = True
            locAlterou = True
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        snpArea.Close()

        ' Disabling the code field keeps the key fixed until Limpa_Form re-enables it.
        mskCdArea.Enabled = False
        sbbButtonBar.ButtonEnabled("Grava") = True

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Trims the description and capitalises its first letter, so "  contabil" becomes "Contabil";
    ''' the rest of the text is kept as typed.
    ''' </summary>
    Private Sub mskdsArea_Leave() Handles mskdsArea.Leave
        On Error GoTo TrataErro

        If Not modTALMERIA.supValidaCampo(mskdsArea) Then Exit Sub
        If Not modTALMERIA.supCampoPreenchido(mskdsArea) Then Exit Sub
        mskdsArea.Text = UCase(VB.Left(Trim(mskdsArea.Text), 1)) & Mid(Trim(mskdsArea.Text), 2)
        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call modTALMERIA.supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub


End Class
