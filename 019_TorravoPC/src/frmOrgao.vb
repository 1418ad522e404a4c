' Maintains rows of the Orgao table through a single-record form. The user types or picks a code,
' and leaving that field loads the record if it exists and switches the form to edit mode. The
' button bar then saves or deletes the record inside a database transaction. The locAlteracao flag
' is set by mskcdOrgao_Leave and reset by LimpaForm; it decides whether a save is logged as an
' insert or an update, and whether a fresh code must be checked. Form_Load sets the integration
' flag once, and that flag then controls the form's height and whether the forum code is required
' and saved.
Imports LannoLia
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Friend Class frmOrgao

    ''' <summary>
    ''' True once mskcdOrgao_Leave has found an existing record, so Grava treats the save as an
    ''' edit; LimpaForm sets it back to False.
    ''' </summary>
    Private locAlteracao As Boolean

    ''' <summary>
    ''' Set in Form_Load from the SAJ check, or from the TJE check when SAJ is off. When False,
    ''' frmOrgao_Shown hides the forum field, and Grava neither requires nor saves it.
    ''' </summary>
    Private glfPossuiIntegracaoSAJouTJE As Boolean
#Region "cmbnrInstancia"
    Private Sub cmbnrInstancia_Leave() Handles cmbnrInstancia.Leave

        If supValidaCampo(Me.cmbnrInstancia) Then
            ' ListIndex -1 means none of the four instance entries is selected, so the combo
            ' cannot be left blank and focus is sent back to it.
            If cmbnrInstancia.ListIndex = -1 Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                Call supVoltaCampo(Me.cmbnrInstancia)

            End If
        End If

    End Sub
#End Region
#Region "mskcdForoSAJ"
    Private Sub mskcdForoSAJ_ClickButton() Handles mskcdForoSAJ.ButtonClick

On Error GoTo TrataErro

        ' After the lookup, glbItemSelect is read as the chosen code, and an empty value leaves
        ' the field unchanged. The Tab keystroke moves focus on, so the field's Leave validation
        ' runs on the picked code.
        Call funConsultaTabela("SAJ_Foro")
        Call supVoltaCampo(Me.mskcdForoSAJ)
        If CStr(glbItemSelect) <> "" Then
            Me.mskcdForoSAJ.Text = CStr(glbItemSelect)
            Call SendKeys("{Tab}", False)
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' The result of supVerificaErro picks the recovery: 1 retries the failing statement with
        ' Resume, 2 clears the form, and any other value just leaves the handler.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    Private Sub mskcdForoSAJ_Leave() Handles mskcdForoSAJ.Leave

        Dim objSAJ_Foro As SAJ_ForoBLL
        Dim lcFora As Boolean
On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdForoSAJ) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(Me.mskcdForoSAJ) Then
            Exit Sub
        End If

        objSAJ_Foro = New SAJ_ForoBLL
        ' Val turns text that does not start with digits into 0, so such input is looked up as
        ' code 0.
        Call objSAJ_Foro.subCarregaForo(Val(Me.mskcdForoSAJ.Text), "")

        ' When the forum is not found, lcFora separates the two cases. True is treated as a load
        ' failure, and the whole form is cleared. False means an unknown code, and the user is
        ' sent back to correct it.
        If objSAJ_Foro.funExisteForo(lcFora) Then
            Me.mskcdForoSAJ.Description = objSAJ_Foro.nmForoSAJ

        Else
            If lcFora = True Then
                Call supSMsgBox("Ocorreu um problema ao carregar os dados do órgão do TJ.", vbCritical)
                Call supLimpaForm(Me)

            Else
                Call supSMsgBox("Código TJ não cadastrado.", vbExclamation)
                Call supVoltaCampo(Me.mskcdForoSAJ)

            End If
        End If

        ' Skips the error handler so that the object reference is released on the normal path as
        ' well.
        GoTo FechaObjetos

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

FechaObjetos:
        objSAJ_Foro = Nothing
    End Sub
#End Region

    Private Sub mskdsEmail_Leave() Handles mskdsEmail.Leave

        If supValidaCampo(Me.mskdsEmail) = True Then
            ' A blank e-mail is accepted; only non-blank text goes through funValidaemail.
            If Trim(Me.mskdsEmail.Text) <> "" Then
                If Not funValidaemail(Me.mskdsEmail.Text) Then
                    Call supSMsgBox("Endereço de e-mail inválido!", vbExclamation)
                    Call supVoltaCampo(Me.mskdsEmail)
                End If
            End If
        End If

    End Sub
    Private Sub mskdsHomePage_Leave() Handles mskdsHomePage.Leave

        ' The trimmed text is written back first, so only inner spaces are rejected. " site.com "
        ' passes as "site.com", while "my site.com" fails.
        Me.mskdsHomePage.Text = Trim(Me.mskdsHomePage.Text)
        If InStr(Me.mskdsHomePage.Text, " ") > 0 Then
            Call supSMsgBox("Home Page inválida.", vbExclamation)
            Call supVoltaCampo(Me.mskdsHomePage)

        End If

    End Sub

#Region "Button Bar"
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
    Dim objOrgao As OrgaoBLL
On Error GoTo TrataErro

        ' The checks run in this order: permission, then user confirmation, then menu
        ' authorization. The transaction opens only after all three pass.
        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If
        Call supBeginTrans()


        objOrgao = New OrgaoBLL
        ' Only the code identifies the row to delete; the other arguments are passed empty or
        ' zero.
        Call objOrgao.subCarregaOrgao(Val(Me.mskcdOrgao.Text), "", 0, "", "", 0)

        If Not objOrgao.funExclui() Then
            Call supSMsgBox("Não foi possível excluir o Órgão!", vbExclamation)
            Call supRollback()

        Else
            Call supCommitTrans()

        End If

        ' The form is cleared after a deletion whether it succeeded or not.
        Call supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault

        GoTo FechaObjetos

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

FechaObjetos:
        objOrgao = Nothing
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
    Dim objOrgao As OrgaoBLL
    Dim lfRegExistente As Boolean
    Dim lcCD_Novo As String

        lcCD_Novo = ""

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(Me.mskdsOrgao) Then
            Exit Sub
        End If

        ' Repeats the combo check from its Leave handler, because the user may save without ever
        ' entering the combo.
        If cmbnrInstancia.ListIndex = -1 Then
            Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            Call supVoltaCampo(Me.cmbnrInstancia)
            Exit Sub
        End If


        If glfPossuiIntegracaoSAJouTJE = True Then
            If Not supCampoPreenchido(Me.mskcdForoSAJ) Then
                Exit Sub
            End If
        End If


' Error trapping starts only here, after the field checks. A failed authorization still exits
' before any transaction is opened.
On Error GoTo TrataErro
        lcCD_Novo = ""
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        Call supBeginTrans()

        ' Takes a lock named for the Orgao table before any code is chosen. If the lock fails, the
        ' transaction is rolled back and the form is cleared without saving.
        If Not funBloqueiaQualquerBanco(Nothing, "Orgao") Then
            Call supRollback()
            GoTo LimpaForm
        End If

        ' A new record carries the code proposed by ProxSequencia when the form was cleared. If
        ' funExisteOrgao reports that code as existing, funProximoCodigo supplies another. For
        ' example, a returned "8" is written into the field and announced as "Novo código do
        ' Órgão: 8" after commit.
        If locAlteracao = False Then
            objOrgao = New OrgaoBLL
            Call objOrgao.subCarregaOrgao(Val(Me.mskcdOrgao.Text), "", 0, "", "", 0)
            If objOrgao.funExisteOrgao(lfRegExistente) Then
                lcCD_Novo = objOrgao.funProximoCodigo(lfRegExistente)

                ' "0" means no next code was produced. No message is queued, and the field keeps
                ' its code.
                If lcCD_Novo <> "0" Then
                    Me.mskcdOrgao.Text = CShort(lcCD_Novo)
                    lcCD_Novo = "Novo código do Órgão: " & Me.mskcdOrgao.Text
                Else
                    lcCD_Novo = ""
                End If
            End If

            ' This follows the same convention as mskcdOrgao_Leave: a flag still True after the
            ' lookups is treated as a load failure. The save is rolled back and abandoned.
            If lfRegExistente Then
                Call supRollback()
                Call supSMsgBox("Ocorreu um problema ao carregar os dados do órgão.", vbCritical)
                Call supLimpaForm(Me)
                GoTo FechaObjetos

            End If
        End If

        ' The log entry is written inside the same transaction before the record, tagged ALT for
        ' an edit or INC for an insert, e.g. "INC ORGAO-cdOrgao:7". If logging fails, nothing is
        ' saved.
        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabOrgao, If(locAlteracao, "ALT", "INC") & " ORGAO-cdOrgao:" + Me.mskcdOrgao.Text) Then
            Call supRollback()

        Else


            objOrgao = New OrgaoBLL
            objOrgao.cdOrgao = Val(Me.mskcdOrgao.Text)
            objOrgao.dsOrgao = Me.mskdsOrgao.Text
            ' Maps combo positions 0 to 3 onto instance numbers 1 to 4; mskcdOrgao_Leave applies
            ' the reverse mapping when loading.
            Select Case cmbnrInstancia.ListIndex
                Case 0
                    objOrgao.nrInstancia = 1
                Case 1
                    objOrgao.nrInstancia = 2
                Case 2
                    objOrgao.nrInstancia = 3
                Case 3
                    objOrgao.nrInstancia = 4
            End Select

            objOrgao.dsEmail = Me.mskdsEmail.Text
            objOrgao.dsHomePage = Me.mskdsHomePage.Text


            ' Without the integration, cdForoSAJ is left unassigned on the new object.
            If glfPossuiIntegracaoSAJouTJE Then
                objOrgao.cdForoSAJ = Val(Me.mskcdForoSAJ.Text)
            End If


            ' The commit and the new-code message happen only if funAtualiza succeeds; otherwise
            ' the log entry is rolled back with it.
            If Not objOrgao.funAtualiza() Then
                Call supRollback()
            Else
                Call supCommitTrans()
                If lcCD_Novo <> "" Then
                    Call supSMsgBox(lcCD_Novo, vbInformation)
                End If
            End If
        End If

' Both the normal path and a failed lock end here, returning the form to a blank new-record state
' with a freshly proposed code.
LimpaForm:
        Call supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        GoTo FechaObjetos

TrataErro:
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

FechaObjetos:
        objOrgao = Nothing
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

On Error GoTo TrataErro

        ' Both buttons stay disabled until a code is entered again, and mskcdOrgao_Leave
        ' re-enables them.
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        Call LimpaForm()
        ' The code field is re-enabled here, because mskcdOrgao_Leave disables it once a record is
        ' chosen.
        Me.mskcdOrgao.Enabled = True
        Call supVoltaCampo(Me.mskcdOrgao)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
#End Region
    Private Sub Form_Load()
        Dim lfErro As Boolean

On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)

        '12/11/2007 - Alterações para funcionar a integração com o SAJ
        glfPossuiIntegracaoSAJouTJE = funPossuiIntegracaoSAJ()
        ' TJE is checked only when SAJ integration is absent. If that check reports an error, the
        ' message is shown and Ctrl+F4 is sent to close the form.
        If Not (glfPossuiIntegracaoSAJouTJE) Then
            With New ParametroSAJBLL
                glfPossuiIntegracaoSAJouTJE = .funPossuiIntegracaoTJE(lfErro)
            End With
            If lfErro Then
                Call supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", vbCritical)
                SendKeys("^{F4}", False)
            End If
        End If
      
        Call supCentralizaForm(Me)
        ' The order of these four items defines the ListIndex-to-instance mapping used by Grava
        ' and mskcdOrgao_Leave.
        Me.cmbnrInstancia.AddItem("1ª Instância", -1)
        Me.cmbnrInstancia.AddItem("2ª Instância", -1)
        Me.cmbnrInstancia.AddItem("3ª Instância", -1)
        Me.cmbnrInstancia.AddItem("Instância Especial", -1)

        ' Image 2 is the disabled look and image 1 the enabled one; mskcdOrgao_Leave swaps them
        ' depending on whether the field has text.
        Me.picEmailHabilitado.Picture = Me.imgEmail.ListImages(2).ExtractIcon
        Me.picEmailHabilitado.Enabled = False
        Me.picSiteHabilitado.Picture = Me.imgSite.ListImages(2).ExtractIcon
        Me.picSiteHabilitado.Enabled = False
        ' Runs after the combo is filled, so resetting its ListIndex and proposing a code act on a
        ' ready form.
        Call LimpaForm()

        
        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    Private Sub frmOrgao_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Not (glfPossuiIntegracaoSAJouTJE) Then
            ' Removes 25 units of height to hide the forum row and recentres the smaller form.
            ' This runs on Shown, after Form_Load has set the flag.
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height - 25)
            Me.mskcdForoSAJ.Enabled = False
            Call supCentralizaForm(Me)
        End If

    End Sub
    Private Sub LimpaForm()

On Error GoTo TrataErro

        Me.mskcdOrgao.Text = ""
        Me.mskdsOrgao.Text = ""
        Me.cmbnrInstancia.ListIndex = -1
        Me.mskdsEmail.Text = ""
        Me.mskdsHomePage.Text = ""
        Me.mskcdForoSAJ.Text = ""

        Me.picEmailHabilitado.Picture = Me.imgEmail.ListImages(2).ExtractIcon
        Me.picEmailHabilitado.Enabled = False
        Me.picSiteHabilitado.Picture = Me.imgSite.ListImages(2).ExtractIcon
        Me.picSiteHabilitado.Enabled = False

        ' Replaces the blank just set with the lowest free code, or 0 when none is found.
        Me.mskcdOrgao.Text = ProxSequencia()
        locAlteracao = False

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Checks codes 1 to 999 with one query each and returns the first code with no row. For
    ''' example, with 1, 2 and 4 in use it returns 3. If every code is taken or a query fails to
    ''' open, it returns 0 and shows a message.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        Dim Cont As Integer

        ProxSequencia = 0
        For Cont = 1 To 999
            ' MAX over a WHERE clause that matches no row yields NULL, which is how a free code is
            ' detected.
            glbSQL = "SELECT MAX(cdOrgao) AS MaxcdOrgao" & " FROM Orgao" & " WHERE cdOrgao = " & Cont

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                Exit For
            End If
            If IsNull(glbSnapShot("MaxcdOrgao")) Then
                ProxSequencia = Cont
                glbSnapShot.Close()
                Exit For
            End If
        Next
        If ProxSequencia = 0 Then
            Call supFMsgBox("Não há mais códigos disponíveis para inclusão na tabela de Órgão!", vbExclamation, 0)
        End If

    End Function

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub
#Region "mskcdOrgao"
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

On Error GoTo TrataErro

        ' Works like the forum lookup: glbItemSelect holds the pick, and Tab moves focus on so
        ' mskcdOrgao_Leave loads that record.
        Call funConsultaTabela("Orgao")
        Call supVoltaCampo(Me.mskcdOrgao)
        If CStr(glbItemSelect) <> "" Then
            Me.mskcdOrgao.Text = CStr(glbItemSelect)
            Call SendKeys("{Tab}", False)
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Dim objOrgao As OrgaoBLL
        Dim lfRegExistente As Boolean

On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdOrgao) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(Me.mskcdOrgao) Then
            Exit Sub
        End If

        objOrgao = New OrgaoBLL
        Call objOrgao.subCarregaOrgao(Val(Me.mskcdOrgao.Text), "", 0, "", "", 0)

        ' If the record is found, the form is filled and marked as an edit. If it is not found and
        ' the flag stays False, the typed code is kept for a new record.
        If objOrgao.funExisteOrgao(lfRegExistente) Then
            Me.sbbButtonBar.ButtonEnabled("Exclui") = True

            Me.mskdsOrgao.Text = objOrgao.dsOrgao

            Select Case objOrgao.nrInstancia
                Case 1
                    Me.cmbnrInstancia.ListIndex = 0
                Case 2
                    Me.cmbnrInstancia.ListIndex = 1
                Case 3
                    Me.cmbnrInstancia.ListIndex = 2
                Case 4
                    Me.cmbnrInstancia.ListIndex = 3
            End Select
            Me.mskdsEmail.Text = Trim(objOrgao.dsEmail)
            If Me.mskdsEmail.Text <> "" Then
                Me.picEmailHabilitado.Picture = Me.imgEmail.ListImages(1).ExtractIcon
                Me.picEmailHabilitado.Enabled = True
            Else
                Me.picEmailHabilitado.Picture = Me.imgEmail.ListImages(2).ExtractIcon
                Me.picEmailHabilitado.Enabled = False
            End If
            Me.mskdsHomePage.Text = Trim(objOrgao.dsHomePage)
            If Me.mskdsHomePage.Text <> "" Then
                Me.picSiteHabilitado.Picture = Me.imgSite.ListImages(1).ExtractIcon
                Me.picSiteHabilitado.Enabled = True
            Else
                Me.picSiteHabilitado.Picture = Me.imgSite.ListImages(2).ExtractIcon
                Me.picSiteHabilitado.Enabled = False
            End If


            ' A forum code of zero or less is treated as none, so the forum field is left as
            ' cleared.
            If objOrgao.cdForoSAJ > 0 Then
                Me.mskcdForoSAJ.Text = objOrgao.cdForoSAJ
                Me.mskcdForoSAJ.Description = objOrgao.SAJ_Foro.nmForoSAJ
            End If


            locAlteracao = True

        Else
            If lfRegExistente = True Then
                Call supSMsgBox("Ocorreu um problema ao carregar os dados do órgão.", vbCritical)
                Call supLimpaForm(Me)
                GoTo FechaObjetos
            End If
        End If

        ' Reached for both existing and new codes. Disabling the code field means another record
        ' can be chosen only through Limpa.
        sbbButtonBar.ButtonEnabled("Grava") = True

        Me.mskcdOrgao.Enabled = False

        GoTo FechaObjetos

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

FechaObjetos:
        objOrgao = Nothing

    End Sub
#End Region

    Private Sub mskdsOrgao_Leave() Handles mskdsOrgao.Leave

On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskdsOrgao) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(Me.mskdsOrgao) Then
            Exit Sub
        End If

        ' Only the first letter is upper-cased and the rest is kept as typed, so "  tgalnovio X "
        ' becomes "Tgalnovio X".
        Me.mskdsOrgao.Text = UCase(Strings.Left(Trim(Me.mskdsOrgao.Text), 1)) & Mid(Trim(Me.mskdsOrgao.Text), 2)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The e-mail text is passed to funChamaAplicativoAssociado as a mailto: link; the icon is
    ''' enabled only when a loaded record had an e-mail.
    ''' </summary>
    Private Sub picEmailHabilitado_Click() Handles picEmailHabilitado.Click

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        Call funChamaAplicativoAssociado(Me, "mailto:" & Me.mskdsEmail.Text, 0)
        Screen6.MousePointer = MousePointerConstants.vbDefault


    End Sub
    Private Sub picSiteHabilitado_Click() Handles picSiteHabilitado.Click

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        ' The home page text is passed as stored, with no scheme added; the icon is enabled only
        ' when a loaded record had a home page.
        Call funChamaAplicativoAssociado(Me, Me.mskdsHomePage.Text, 0)
        Screen6.MousePointer = MousePointerConstants.vbDefault

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
