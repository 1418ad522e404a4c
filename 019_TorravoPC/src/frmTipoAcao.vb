' Maintains the TipoAcao table, where each record is keyed by an area code and a type code,
' through fields for area, type, description, sucumbência percentage and SAJ class. Leaving the
' area field validates it and locks it. Entering the type field proposes the next free code for
' that area. Leaving the type field loads any existing row, sets locAlteracao and enables the
' buttons. Grava inserts or updates inside a transaction after writing a log entry, and Exclui
' deletes unless ParametroSistema still points at the type. The SAJ class is required, saved and
' shown only when Form_Load finds the integration configured.
Imports LannoLia
Imports VBLibrary

Partial Friend Class frmTipoAcao

#Region "Declaração de Variáveis"
    ''' <summary>
    ''' Closed in Form_Unload, where On Error Resume Next lets the close pass even if the recordset
    ''' was never opened.
    ''' </summary>
    Dim snpTipoConsulta As DAORecordset
    ''' <summary>
    ''' Holds "ALT" or "INC", set by Grava to prefix the log line for an update or an insert.
    ''' </summary>
    Dim locInAlteracao As String
    ''' <summary>
    ''' Short used as a Boolean: True (-1) after mskCdTipo_Leave finds an existing row, 0 otherwise.
    ''' Grava reads it to decide whether a taken key means update or renumber.
    ''' </summary>
    Dim locAlteracao As Short
    ''' <summary>
    ''' Receives the SAJ_Classe lookup in mskcdClasseSAJ_Leave and is closed on both of its
    ''' branches.
    ''' </summary>
    Dim snpArea As DAORecordset
    ''' <summary>
    ''' Built just before each supLogAtualizacao call in Grava and Exclui.
    ''' </summary>
    Dim locSqlLog As String
    ''' <summary>
    ''' Set once in Form_Load and read by Shown, Grava and the UPDATE/INSERT builders, so it must be
    ''' set before the form is shown.
    ''' </summary>
    Dim glfPossuiIntegracaoSAJ As Boolean
#End Region
#Region "Rotinas dos Botões"
    ''' <summary>
    ''' Opens the SAJ_Classe lookup, whose choice comes back in glbItemSelect. The Tab moves focus
    ''' on so that mskcdClasseSAJ_Leave validates the picked code.
    ''' </summary>
    Private Sub mskcdClasseSAJ_ClickButton() Handles mskcdClasseSAJ.ButtonClick
        On Error GoTo Trata_Erro
        Call funConsultaTabela("SAJ_Classe")
        Call supVoltaCampo(mskcdClasseSAJ)
        ' An empty selection leaves the field's current text untouched.
        If Not String.IsNullOrEmpty(CStr((glbItemSelect))) Then
            mskcdClasseSAJ.Text = glbItemSelect
            SendKeys("{Tab}", False)
        End If
        Exit Sub

' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2 clears the
' form, and any other value just ends the handler.
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the typed code against SAJ_Classe and shows its name as the field description. An
    ''' unknown code warns the user and returns focus to the field.
    ''' </summary>
    Private Sub mskcdClasseSAJ_Leave() Handles mskcdClasseSAJ.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskcdClasseSAJ) Then Exit Sub
        If Not supCampoPreenchido(mskcdClasseSAJ) Then
            Exit Sub
        Else
            ' The text is placed unquoted in the SQL, so the field must hold a number for the
            ' query to succeed.
            glbSQL = "Select * from SAJ_Classe where cdClasseSAJ = " & mskcdClasseSAJ.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpArea) Then
                Exit Sub
            End If
            ' EOF means no class has this code.
            If Not snpArea.EOF Then
                mskcdClasseSAJ.Description = snpArea("nmClasseSAJ").Value
            Else
                Call supSMsgBox("Código TJ não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdClasseSAJ)
                snpArea.Close()
                Exit Sub
            End If
            snpArea.Close()
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Order of checks: permission, confirmation, references from ParametroSistema, authorization,
    ''' and whether the row still exists. Only then does the logged DELETE run inside a transaction.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo Trata_Erro
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        'Confirmar Exclusão
        If Not supConfirmaExclusao() Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "Select cdTipoAcaoExecucaoFiscal from ParametroSistema "
        ' Val turns blank or non-numeric text into 0. For example, an empty area field queries
        ' cdAreaExecucaoFiscal = 0.
        glbSQL = glbSQL & " where cdAreaExecucaoFiscal = " & Val(mskCdArea.Text)
        glbSQL = glbSQL & " AND cdTipoAcaoExecucaoFiscal = " & Val(mskCdTipo.Text)
        ' No output recordset is passed, so the rows are read afterwards from glbSnapShot, as the
        ' other calls without one in this form also do.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo Trata_Erro
        End If
        ' Any row means this area/type pair is set as the execução fiscal type in the system
        ' parameters, so the delete is refused.
        If Not glbSnapShot.EOF Then
            supSMsgBox("Exclusão não permitida. O tipo de ação está sendo utilizado na funcionalidade Customização do Sistema.", vbExclamation)
            supVoltaCampo(sbbButtonBar)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        'checa se tem autorização para exclusão
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        'Se o registro foi excluído por outro usuário
        If ProcuraTipoAcao(mskCdArea.Text, mskCdTipo.Text) = "" Then
            supSMsgBox("M1227 - Registro foi excluído por outro usuário!", vbExclamation)
        Else

            'Inicio de Transação
            supBeginTrans()

            'log
            locSqlLog = "EXC TIPOACAO-cdArea=:" & mskCdArea.Text
            locSqlLog = locSqlLog & ", CdTipoAcao" & mskCdTipo.Text
            ' The log runs inside the open transaction, and a failed log rolls the transaction
            ' back before jumping to the handler.
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabTipo, locSqlLog) Then
                supRollback()
                GoTo Trata_Erro
            End If

            'Exclui o Tipo de Ação
            glbSQL = "DELETE FROM TipoAcao WHERE "
            glbSQL = glbSQL & "CdArea = " & mskCdArea.Text
            glbSQL = glbSQL & " AND CdTipoAcao = " & mskCdTipo.Text
            ' A positive return from an execute call is treated as failure and rolled back. Zero
            ' commits. Grava uses the same rule.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If

        ' Runs on every path that reaches here, including the already-deleted case.
        Call supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Flow: required fields, authorization, transaction, table lock, key resolution, SQL build,
    ''' log, execute. The form is cleared at the end whatever the outcome.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim locChave As String = ""
        Dim locMsg As String = ""
        Dim locSql As String = ""
        ' This runs before On Error is set, so an error raised in this call is not caught by
        ' Trata_Erro.
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub
        On Error GoTo Trata_Erro
        If Not supCampoPreenchido(mskCdTipo) Then Exit Sub
        If Not supCampoPreenchido(mskdsTipoAcao) Then Exit Sub
        ' The SAJ class is mandatory only when the integration is configured.
        If glfPossuiIntegracaoSAJ Then
            If Not supCampoPreenchido(mskcdClasseSAJ) Then Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        locMsg = ""

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        'Inicio de Transação
        supBeginTrans()

        'checa se o Bloqueio pode ser efetuado
        If Not funBloqueiaQualquerBanco(Nothing, "TipoAcao") Then
            supRollback()
        Else

            ' For a new record, a key already present is replaced by ProxSequencia and checked
            ' again until it is free. Example: area 3, type 5 taken, highest code 7, so the type
            ' becomes 8. In alteration mode the loop exits at once.
            Do
                'checa se chave já existe
                locChave = ""
                ' ProcuraTipoAcao returns the stored row's text, or empty when the key is free.
                locChave = Trim(ProcuraTipoAcao(mskCdArea.Text, mskCdTipo.Text))
                ' Not on a Short is bitwise: Not 0 is -1 (True) and Not -1 is 0.
                If Not locAlteracao Then
                    If locChave <> "" Then
                        mskCdTipo.Text = ProxSequencia()
                        locMsg = "MXXX - Novo código do Tipo de Ação: " & mskCdTipo.Text
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' For a new record the loop only ends with locChave empty, so this branch is reached
            ' only in alteration mode. If the row was deleted meanwhile, the key is empty and the
            ' record is inserted again.
            If locChave <> "" Then
                'Alteração
                locInAlteracao = "ALT"
                glbSQL = "UPDATE TipoAcao SET "
                ' The description goes inside double quotes after passing through supDuplicaAspas.
                glbSQL = glbSQL & "dsTipoAcao = """ & Trim(supDuplicaAspas(mskdsTipoAcao.Text)) & """"
                ' A blank percentage is stored as Null. Otherwise the text is placed unquoted as a
                ' number.
                glbSQL = glbSQL & ", pcSucumbencia = " & If(mskdssucumbencia.Text = "", "Null", mskdssucumbencia.Text)
                ' Without the integration the column is set to Null, which clears any class
                ' already stored.
                glbSQL = glbSQL & ", cdClasseSAJ = " & If(glfPossuiIntegracaoSAJ, Me.mskcdClasseSAJ.Text, "Null")
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "CdArea = " & mskCdArea.Text
                glbSQL = glbSQL & " AND CdTipoAcao = " & mskCdTipo.Text
            Else
                'Inclusão
                locAlteracao = 0
                locInAlteracao = "INC"
                glbSQL = "INSERT INTO TipoAcao ("
                glbSQL = glbSQL & "cdarea, "
                glbSQL = glbSQL & "cdTipoAcao, "
                glbSQL = glbSQL & "dsTipoAcao, "
                glbSQL = glbSQL & "pcSucumbencia, "
                glbSQL = glbSQL & "cdClasseSAJ) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskCdArea.Text
                glbSQL = glbSQL & ", " & mskCdTipo.Text
                glbSQL = glbSQL & ", """ & Trim(supDuplicaAspas(mskdsTipoAcao.Text)) & """"
                glbSQL = glbSQL & ", " & If(mskdssucumbencia.Text = "", "Null", mskdssucumbencia.Text)
                glbSQL = glbSQL & ", " & If(glfPossuiIntegracaoSAJ, Me.mskcdClasseSAJ.Text, "Null")
                glbSQL = glbSQL & ")"
            End If

            ' glbSQL is copied before logging and restored afterwards, so the statement executed
            ' is the one built here whatever the log call leaves in glbSQL.
            locSql = glbSQL
            'log
            locSqlLog = locInAlteracao & " TIPOACAO-cdArea:" & mskCdArea.Text
            locSqlLog = locSqlLog & ", CdTipoAcao:" & mskCdTipo.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabTipo, locSqlLog) Then
                supRollback()
                GoTo Trata_Erro
            End If

            glbSQL = locSql

            'Executa a transação de Inclusão ou Alteração do Tipo de Ação

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If

        ' Set only by the renumbering loop, so the user is told the code actually saved.
        If locMsg <> "" Then
            supSMsgBox(locMsg, vbInformation)
        End If

        supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears the fields, unlocks the key fields and puts focus back on the area field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro
        Limpa_Form()
        supVoltaCampo(mskCdArea)
        Exit Sub
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
#End Region
#Region "Rotinas do Form"
    ''' <summary>
    ''' The integration flag is read here, before Shown uses it. Limpa_Form then leaves Grava and
    ''' Exclui disabled until a type is loaded.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo Trata_Erro
        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)
        supTornaLabelTransparente(Me)

        'Verifica se possui Integração configurada.
        Me.glfPossuiIntegracaoSAJ = funPossuiIntegracaoSAJ()

        Call supCentralizaForm(Me)
        Call Limpa_Form()
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Without the integration, the form loses 25 pixels of height, the SAJ field is disabled and
    ''' the form is centred again at its new size.
    ''' </summary>
    Private Sub frmTipoAcao_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        If Not glfPossuiIntegracaoSAJ Then
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - 25)
            Me.mskcdClasseSAJ.Enabled = False
            supCentralizaForm(Me)
        End If
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        On Error Resume Next
        snpTipoConsulta.Close()
    End Sub
#End Region
#Region "Rotinas de Validação e Eventos de Campo"
    ''' <summary>
    ''' Puts the form into new-record mode. The buttons stay off until mskCdTipo_Leave loads or
    ''' accepts a type, and both key fields become editable again.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo Trata_Erro
        mskCdTipo.Text = ""
        mskCdArea.Text = ""
        mskdsTipoAcao.Text = ""
        mskdssucumbencia.Text = ""
        mskcdClasseSAJ.Text = ""
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskCdArea.Enabled = True
        mskCdTipo.Enabled = True
        mskCdArea.Enabled = True
        ' False converted to Short is 0, the new-record value.
        locAlteracao = False
        Exit Sub
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Opens the area lookup. An empty selection clears the whole form instead of keeping the old
    ''' area.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
        On Error GoTo Trata_Erro
        Call funConsultaTabela("Area")
        Call supVoltaCampo(mskCdArea)
        If Not String.IsNullOrEmpty(CStr((glbItemSelect))) Then
            mskCdArea.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            Call supLimpaForm(Me)
        End If

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' The area must exist in the lookup before a type can be chosen. It is then locked so the key
    ''' half cannot change during editing, and Limpa_Form unlocks it.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskCdArea) Then Exit Sub
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        ' ProcuraArea returns an empty string when the area is not found, and that empty result is
        ' the not-registered test below.
        mskCdArea.Description = ProcuraArea(mskCdArea.Text)
        If mskCdArea.Description = "" Then
            Call supSMsgBox("Área não cadastrada.", vbExclamation)
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        mskCdArea.Enabled = False
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' glbItemSelect holds the area code when funConsultaTabela is called and holds the chosen type
    ''' afterwards.
    ''' </summary>
    Private Sub mskCdTipo_ClickButton() Handles mskCdTipo.ButtonClick
        On Error GoTo Trata_Erro
        glbItemSelect = mskCdArea.Text
        funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(CStr((glbItemSelect))) Then
            mskCdTipo.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Proposes a code only after the area has been validated, which is why the description is
    ''' checked, and only when the type is blank or 0.
    ''' </summary>
    Private Sub mskCdTipo_Enter() Handles mskCdTipo.Enter
        On Error GoTo Trata_Erro
        If Val(mskCdArea.Text) = 0 Or mskCdArea.Description = "" Then
            Exit Sub
        End If
        If Val(mskCdTipo.Text) = 0 Then
            mskCdTipo.Text = ProxSequencia()
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Loads the row for the area/type pair. Found rows fill the fields and enable Exclui. A
    ''' missing row leaves the form ready for an insert under the typed code.
    ''' </summary>
    Private Sub mskCdTipo_Leave() Handles mskCdTipo.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskCdTipo) Then Exit Sub

        If Not supCampoPreenchido(mskCdTipo) Then
            Exit Sub
        Else
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            glbSQL = "Select TipoAcao.dsTipoAcao, TipoAcao.pcSucumbencia, SAJ_Classe.cdClasseSAJ, SAJ_Classe.nmClasseSAJ"
            glbSQL = glbSQL & " from TipoAcao LEFT JOIN SAJ_Classe on TipoAcao.cdClasseSAJ = SAJ_Classe.cdClasseSAJ "
            glbSQL = glbSQL & " Where cdArea = " & mskCdArea.Text
            glbSQL = glbSQL & " AND cdTipoAcao = " & mskCdTipo.Text
            ' A positive return is turned into error 32000 so the shared handler deals with it.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
                Err.Raise(32000)
            End If

            'alterar
            locAlteracao = True
            mskCdTipo.Enabled = False

            sbbButtonBar.ButtonEnabled("Grava") = True
            ' Focus moves to the description in both the found and the new case.
            Call supVoltaCampo(mskdsTipoAcao)
            If Not glbSnapShot.EOF Then
                mskdsTipoAcao.Text = glbSnapShot!dsTipoAcao.Value
                ' A Null percentage is shown as a blank field, which Grava turns back into Null.
                mskdssucumbencia.Text = If(IsNull(glbSnapShot!pcSucumbencia), "", glbSnapShot!pcSucumbencia.Value)
                ' The LEFT JOIN returns a Null code and name when the type has no court class.
                mskcdClasseSAJ.Text = If(IsNull(glbSnapShot!cdClasseSAJ), "", glbSnapShot!cdClasseSAJ.Value)
                mskcdClasseSAJ.Description = If(IsNull(glbSnapShot!nmClasseSAJ), "", glbSnapShot!nmClasseSAJ.Value)
                sbbButtonBar.ButtonEnabled("Exclui") = True
            Else
                sbbButtonBar.ButtonEnabled("Exclui") = False
                ' New record: Grava stays enabled and Exclui stays off.
                locAlteracao = 0
            End If
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            glbSnapShot.Close()
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Returns True (-1) when the named table has a row with the given CDASSUNTO and CDSUBASSUNTO,
    ''' and False (0) when it has none. The table name and both values are placed directly in the
    ''' SQL.
    ''' </summary>
    Private Function procuraIntegridade(ByVal PNMTABELA As String, ByVal PASSUNTO As String, ByVal PSUBASSUNTO As String) As Short
        On Error GoTo Trata_Erro
        ' Starts as True, and only an EOF result changes it to False.
        procuraIntegridade = True
        glbSQL = "SELECT CDSUBASSUNTO FROM " & PNMTABELA & " WHERE CDASSUNTO = " & PASSUNTO & " AND CDSUBASSUNTO = " & PSUBASSUNTO
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If glbSnapShot.EOF Then
            procuraIntegridade = False
        End If
        glbSnapShot.Close()
        Exit Function

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Function
    ''' <summary>
    ''' Next code for the current area: the highest cdTipoAcao plus 1, or 1 when the area has no
    ''' types. Example: highest 7 gives 8.
    ''' </summary>
    Private Function ProxSequencia() As Short
        On Error GoTo Trata_Erro
        Dim locSQL As String
        locSQL = "Select Max(cdTipoAcao) as MaxCdTipoAcao from TipoAcao where cdArea = " & mskCdArea.Text
        ProxSequencia = 1
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        ' SQL Max over no rows yields Null, which leaves the default of 1.
        If Not IsNull(glbSnapShot("MaxcdTipoAcao")) Then
            ProxSequencia = glbSnapShot("MaxcdTipoAcao").Value + 1
        End If
        glbSnapShot.Close()
        Exit Function

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Function
    ''' <summary>
    ''' Runs the generic field validation and the required-field check. Neither result triggers any
    ''' further action here.
    ''' </summary>
    Private Sub mskdsTipoAcao_Leave() Handles mskdsTipoAcao.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskdsTipoAcao) Then Exit Sub
        If Not supCampoPreenchido(mskdsTipoAcao) Then Exit Sub
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Erro tratado : resume
                Resume
            Case 2 'Erro tratado : pula
                Call supLimpaForm(Me)
        End Select
    End Sub
#End Region

End Class
