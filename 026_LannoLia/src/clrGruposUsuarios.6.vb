' Runs the user-and-group maintenance actions: moving a user to another group, associating a user
' with a non-administrator group, combining one user's permissions with another's, and duplicating
' a group with its permissions and access hours. Lookups pass their parameters through shared
' globals (glbConnect, glbCampo, glbRetorno, glbNomeColunas and others) before supConsultaTabela2
' runs, and read the choice back from glbItemSelect and supRetiraRetorno. Changes run inside a
' supBeginTrans/supCommitTrans pair, with zzzEventoAltera called with 1 before the edits and 2
' after them. Failed SQL steps call supRollback before leaving. Form_Load marks the form with
' "#PRIMEIRAVEZ#" so that Form_Paint sets the initial focus only once.
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports PrilaLio
Imports System.Linq

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    'CONSTANTES

    'VARIÁVEIS PRIVADAS

    'CONTROLES INTERNOS
    Public WithEvents tvwGruposUsuarios As ISUTreeView
    ''' <summary>
    ''' mnuDuplicarGrupoUsuarios_Click reads this menu's Tag after calling
    ''' mnuNovoGrupoUsuarios_Click, taking it as the code of the group just created; an empty Tag
    ''' means no group was created.
    ''' </summary>
    Public WithEvents mnuNovoGrupoUsuarios As ISUMenu
    ''' <summary>
    ''' Receives focus on the first paint of the form.
    ''' </summary>
    Public WithEvents mskFiltro As ISUMask

    'EVENTOS DO CONTROLE
    Public Sub cmdWMoverUsuario_Click()
        ' Gets the code of the chosen group, the first field listed in glbRetorno.
        Dim wlResposta As String = ""
        Dim wsNmGrupoUsuarios As String = ""
        Dim wsSQL As New System.Text.StringBuilder
        ' Gets inAdministrador, the last returned field, which is left in glbItemSelect after the
        ' two supRetiraRetorno calls.
        Dim wlAdministrador As Boolean
        Try
            ' supConsultaTabela2 takes its connection, title and column settings from these
            ' globals, so they must all be set before the call.
            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbNomeTabela = ""
            glbCodigoConsulta = 1
            glbTituloConsulta = "Selecione o grupo para o qual o usuário será movido"
            ' Lists every group, administrator groups included, that the selected user does not
            ' already belong to; the selected tree node's Tag is used as the user code.
            wsSQL.Append("SELECT cdGrupoUsuarios, nmGrupoUsuarios, dsGrupoUsuarios, inAdministrador")
            wsSQL.Append(" FROM GrupoUsuarios")
            wsSQL.Append(" WHERE NOT EXISTS (")
            wsSQL.Append("  SELECT G.cdGrupoUsuarios FROM GrupoUsuarios_Usuario G")
            wsSQL.Append("  WHERE G.cdGrupoUsuarios = GrupoUsuarios.cdGrupoUsuarios")
            wsSQL.Append("  AND G.cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag)
            wsSQL.Append(" )")
            glbCampo = "[cdGrupoUsuarios] [nmGrupoUsuarios] [dsGrupoUsuarios] [inAdministrador]"
            ' Each supRetiraRetorno call takes the next leading field of this list. After the
            ' others are removed, glbItemSelect holds the last one.
            glbRetorno = "[cdGrupoUsuarios] [nmGrupoUsuarios] [inAdministrador]"
            glbNomeColunas = "[Código] [Nome] [Descrição]"
            Call supConsultaTabela2("", wsSQL.ToString, 0, Nothing)
            ' A Null or empty selection means the lookup was closed without a choice, so nothing
            ' is changed.
            If VB6VariantMethods.IsNull6(glbItemSelect) Or glbItemSelect = "" Then
                Exit Sub
            Else
                wlResposta = supRetiraRetorno()
                wsNmGrupoUsuarios = supRetiraRetorno()
                wlAdministrador = glbItemSelect
                ' Resetting to Null keeps a later lookup from finding this stale value.
                glbItemSelect = VB6VariantMethods.Null6
            End If

            If glbGenericas.EmiteQuestionamento(String.Format("Confirma mover o usuário {0} para o grupo {1}?", mskNmUsuario.Text, wsNmGrupoUsuarios), vbYesNo) = vbNo Then
                Exit Sub
            End If
            ' The move routine works on the node held in glfNodeDragDrop, so the selected node is
            ' stored there first. It is cleared only after the move reports success.
            glfNodeDragDrop = tvwGruposUsuarios.SelectedItem
            If Not zzzMoverUsuarioParaGrupo(wlAdministrador, wlResposta, wsNmGrupoUsuarios) Then
                Exit Sub
            End If
            glfNodeDragDrop = Nothing

        Catch wsErro As Exception
            ' When supTrataErro returns True, Stop breaks into the debugger.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' These W buttons run the same routines as the matching menu entries.
    ''' </summary>
    Public Sub cmdWNovoGrupoUsuarios_Click()
        Call mnuNovoGrupoUsuarios_Click()
    End Sub

    Public Sub cmdWNovoUsuario_Click()
        Call mnuNovoUsuario_Click()
    End Sub

    Public Sub cmdWNovoUsuarioSemNumeracaoAutomatica_Click()
        Call zzzNovoUsuarioSemNumeracaoAutomatica()
    End Sub

    Public Sub Form_Load()
        Dim wcSeg As New clsSeguranca
        Try
            ' This marker is consumed by Form_Paint on the first paint.
            Form.Tag = "#PRIMEIRAVEZ#"
            Call supCentralizaForm(Form)
            Call supAtribuiIcone(Form)

            ' Caches whether unified login is active, for other handlers that read
            ' glfLoginUnificado.
            glfLoginUnificado = supLoginUnificadoAtivo()

            ' Save and delete start disabled.
            sbbButtonBar.Buttons.Item(BOTAO_GRAVA).Enabled = False
            sbbButtonBar.Buttons.Item(BOTAO_EXCLUI).Enabled = False

            ' PermissionDenied is set from the security check for the GruposUsuarios screen: write
            ' permission for the save button and delete permission for the delete button.
            CObj(sbbButtonBar.Buttons.Item(BOTAO_GRAVA)).PermissionDenied = Not wcSeg.VerificaPermissao("GruposUsuarios", suTipoPermissao.suPermissaoGravacao)
            CObj(sbbButtonBar.Buttons.Item(BOTAO_EXCLUI)).PermissionDenied = Not wcSeg.VerificaPermissao("GruposUsuarios", suTipoPermissao.suPermissaoExclusao)

            ' Runs the refresh button handler to load the tree when the form opens.
            Call sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
            picImagem.ImageName = "imgApresentacao.jpg"

        Catch wsErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            ' Checking and clearing the tag makes focus go to mskFiltro on the first paint only,
            ' not on every repaint.
            If Form.Tag = "#PRIMEIRAVEZ#" Then
                Form.Tag = ""
                Call supVoltaCampo(mskFiltro)
            End If
        Catch wsErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        ' Clears the running flag when the form unloads.
        glfExecutando = False
    End Sub

    Public Sub mnuAlterarSenha_Click()
        Call cmdSenha_Click()
    End Sub

    Public Sub mnuAssociarUsuarioGrupo_Click()
        Dim wlResposta As String = ""
        Dim wsNmGrupoUsuarios As String = ""
        Dim wsSQL As New System.Text.StringBuilder
        Try
            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbNomeTabela = ""
            glbCodigoConsulta = 1
            glbTituloConsulta = "Selecione o grupo com o qual se deseja associar"
            ' Offers only non-administrator groups that the selected user is not already linked
            ' to.
            wsSQL.Append("SELECT cdGrupoUsuarios, nmGrupoUsuarios, dsGrupoUsuarios")
            wsSQL.Append(" FROM GrupoUsuarios")
            wsSQL.Append(" WHERE inAdministrador = 0")
            wsSQL.Append(" AND NOT EXISTS (")
            wsSQL.Append("  SELECT G.cdGrupoUsuarios FROM GrupoUsuarios_Usuario G")
            wsSQL.Append("  WHERE G.cdGrupoUsuarios = GrupoUsuarios.cdGrupoUsuarios")
            wsSQL.Append("  AND G.cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag)
            wsSQL.Append(" )")
            glbCampo = "[cdGrupoUsuarios] [nmGrupoUsuarios] [dsGrupoUsuarios]"
            glbRetorno = "[cdGrupoUsuarios] [nmGrupoUsuarios]"
            glbNomeColunas = "[Código] [Nome] [Descrição]"
            Call supConsultaTabela2("", wsSQL.ToString, 0, Nothing)
            If VB6VariantMethods.IsNull6(glbItemSelect) Or glbItemSelect = "" Then
                Exit Sub
            Else
                wlResposta = supRetiraRetorno()
                ' With glbRetorno holding two fields, one supRetiraRetorno call takes the code,
                ' and glbItemSelect is left holding the group name.
                wsNmGrupoUsuarios = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
            End If

            If glbGenericas.EmiteQuestionamento("Confirma a associação do usuário " & mskNmUsuario.Text & " ao grupo " & wsNmGrupoUsuarios & "? As permissões serão combinadas.", vbYesNo) = vbNo Then
                Exit Sub
            End If

            ' The hourglass and the transaction start only after the user confirms. Every exit
            ' path below restores the cursor.
            Call supMouseHourglass()
            Call supBeginTrans()

            ' zzzEventoAltera(1, ...) brackets the changes with zzzEventoAltera(2, ...) further
            ' down. If either call fails, the transaction is rolled back.
            If Not zzzEventoAltera(1, 1, mskcdUsuario.Text) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            wsSQL.Clear()
            ' Val turns the code text into a number before it goes into the SQL, for example
            ' "0042" becomes 42. The group code from the lookup is appended as returned.
            wsSQL.Append("INSERT INTO GrupoUsuarios_Usuario (cdGrupoUsuarios, cdUsuario)")
            wsSQL.Append(" VALUES (")
            wsSQL.Append(" " & wlResposta)
            wsSQL.Append("," & Val(mskcdUsuario.Text))
            wsSQL.Append(")")
            If Not supExecutaSQL(wsSQL.ToString, 512, Nothing) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            ' Merges the chosen group's permissions into the user's, using mode 2;
            ' mnuCombinarPermissoes uses mode 1 with another user as the source.
            If Not CombinaPermissoes(mskcdUsuario.Text, wlResposta, 2, "") Then
                Call supMouseDefault()
                Exit Sub
            End If

            ' Runs before commit, so a failed integrity check can still undo the insert and the
            ' merge.
            If Not VerificaIntegridade("Não é possível associar") Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            If Not zzzEventoAltera(2, 1, mskcdUsuario.Text) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            ' After commit, the refresh handler reloads the tree so the user appears under the new
            ' group.
            Call supCommitTrans()
            Call supMouseDefault()
            Call supSMsgBox("A associação foi efetuada.", vbInformation + vbOKOnly)
            Call sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
        Catch wsErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            ' Restores the cursor even when an exception ends the operation.
            Call supMouseDefault()
        End Try
    End Sub

    Public Sub mnuCombinarPermissoes_Click()
        Dim wlResposta As String = ""
        Dim wsSQL As New StringBuilder
        Dim wsCdUsuarioOrigem As String = ""
        Try
            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbNomeTabela = ""
            glbCodigoConsulta = 1
            glbTituloConsulta = "Selecione o usuário com cujas permissões a combinação será realizada"
            ' Lists users who belong to a non-administrator group, excluding the current user. A
            ' user in several such groups appears once for each group, because the join has no
            ' DISTINCT.
            wsSQL.Append("SELECT Usuario.cdUsuario AS cdUsuario, Usuario.nmUsuario AS nmUsuario, Usuario.nmCompletoUsuario AS nmCompletoUsuario")
            wsSQL.Append(" FROM Usuario, GrupoUsuarios, GrupoUsuarios_Usuario")
            wsSQL.Append(" WHERE Usuario.cdUsuario = GrupoUsuarios_Usuario.cdUsuario")
            wsSQL.Append(" AND GrupoUsuarios_Usuario.cdGrupoUsuarios = GrupoUsuarios.cdGrupoUsuarios")
            wsSQL.Append(" AND GrupoUsuarios.inAdministrador = 0")
            wsSQL.Append(" AND Usuario.cdUsuario <> " & Val(mskcdUsuario.Text))
            glbCampo = "[cdUsuario] [nmUsuario] [nmCompletoUsuario]"
            glbRetorno = "[cdUsuario] [nmUsuario]"
            glbNomeColunas = "[Código] [Nome Abreviado] [Nome Completo]"
            Call supConsultaTabela2("", wsSQL.ToString, 0, Nothing)
            If VB6VariantMethods.IsNull6(glbItemSelect) Or glbItemSelect = "" Then
                Exit Sub
            Else
                ' The first returned field is the source user code. glbItemSelect is left holding
                ' the short name, which is shown in the confirmation.
                wsCdUsuarioOrigem = supRetiraRetorno()
                wlResposta = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
            End If

            ' The prompt states that only the current user's permissions change.
            If glbGenericas.EmiteQuestionamento("Confirma a combinação das permissões com o usuário " & wlResposta & "? O procedimento afeta apenas o usuário " & mskNmUsuario.Text & ".", vbYesNo) = vbNo Then
                Exit Sub
            End If

            Call supMouseHourglass()
            Call supBeginTrans()

            If Not zzzEventoAltera(1, 1, mskcdUsuario.Text) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            ' Mode 1 merges the permissions of the source user into the current user.
            If Not CombinaPermissoes(mskcdUsuario.Text, wsCdUsuarioOrigem, 1, "") Then
                Call supMouseDefault()
                Exit Sub
            End If

            If Not VerificaIntegridade("Não é possível combinar") Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            If Not zzzEventoAltera(2, 1, mskcdUsuario.Text) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            Call supCommitTrans()
            Call supMouseDefault()
            Call supSMsgBox("A combinação das permissões foi efetuada.", vbInformation + vbOKOnly)
        Catch wsErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            Call supMouseDefault()
        End Try
    End Sub

    Public Sub mnuDuplicarGrupoUsuarios_Click()
        ' Holds, for the source group: its administrator flag, denied options, write/delete
        ' settings and access hours.
        Dim wsTpUsuarioOE As DAORecordset
        Dim wsTpUsuarioOC As DAORecordset
        Dim wsTpUsuarioGravacaoExclusao As DAORecordset
        Dim wsTpUsuarioHorarioAcesso As DAORecordset
        Try
            ' The selected tree node's Tag is used here as the code of the group being copied.
            If Not supConsultaSQL("SELECT inAdministrador FROM GrupoUsuarios" & _
                                  " WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Tag, _
                                  512, Nothing, wsTpUsuarioOE) Then
                Exit Sub
            End If

            ' Permission rows for a group are keyed by putting the group code in cdUsuario.
            If Not supConsultaSQL("SELECT chOpcao FROM PermissaoNegada" & _
                                  " WHERE tpPermissao = " & suTipoPermissao.suPermissaoOpcao & _
                                  " AND cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, _
                                  512, Nothing, wsTpUsuarioOC) Then
                ' Each failed query closes only the recordsets already opened before it.
                wsTpUsuarioOE.Close()
                Exit Sub
            End If

            If Not supConsultaSQL("SELECT chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao, cdUsuarioAutorizador, tpAutorizador" & _
                                 " FROM PermissaoGravacaoExclusao" & _
                                 " WHERE tpPermissao = " & suTipoPermissao.suPermissaoOpcao & _
                                 " AND cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, _
                                 512, Nothing, wsTpUsuarioGravacaoExclusao) Then
                wsTpUsuarioOC.Close()
                wsTpUsuarioOE.Close()
                Exit Sub
            End If

            ' Access hours of the group type are keyed by cdGrupoUsuario.
            If Not supConsultaSQL("SELECT vlHorarioAcesso, idDiaSemana FROM HorarioAcesso" & _
                                  " WHERE tpHorarioAcesso = " & suTipoHorarioAcesso.suGrupoUsuario & _
                                  " AND cdGrupoUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, _
                                  512, Nothing, wsTpUsuarioHorarioAcesso) Then
                wsTpUsuarioGravacaoExclusao.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioOE.Close()
                Exit Sub
            End If

            ' The transaction begins before the new group is created, so a rollback also removes
            ' the new group.
            Call supBeginTrans()

            ' The new group's code comes back through mnuNovoGrupoUsuarios.Tag, and every later
            ' statement targets that code.
            Call mnuNovoGrupoUsuarios_Click()
            If mnuNovoGrupoUsuarios.Tag = "" Then
                Call supRollback()
                wsTpUsuarioOE.Close()
                wsTpUsuarioHorarioAcesso.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioGravacaoExclusao.Close()
                Exit Sub
            End If

            ' Same before/after bracket as the other actions, using the group user type and the
            ' new group's code.
            If Not zzzEventoAltera(1, suTipoUsuario.suGrupoUsuario, Val(mnuNovoGrupoUsuarios.Tag)) Then
                Call supRollback()
                wsTpUsuarioOE.Close()
                wsTpUsuarioHorarioAcesso.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioGravacaoExclusao.Close()
                Exit Sub
            End If

            ' Copies the source group's administrator flag onto the new group.
            If Not supExecutaSQL("UPDATE GrupoUsuarios SET inAdministrador = " & wsTpUsuarioOE("inAdministrador").Value & _
                                 " WHERE cdGrupoUsuarios = " & mnuNovoGrupoUsuarios.Tag, _
                                 512, Nothing) Then
                Call supRollback()
                wsTpUsuarioOE.Close()
                wsTpUsuarioHorarioAcesso.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioGravacaoExclusao.Close()
                Exit Sub
            End If

            ' Finds the new group's tree node by its key, for example "Grupo: Novo grupo de
            ' usuários 15" for code 15. The icon is chosen from the copied flag.
            tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & mnuNovoGrupoUsuarios.Tag).Image = If(wsTpUsuarioOE("inAdministrador").Value, "Administradores", "Grupo de Usuários")

            ' Copies each denied option row to the new group code.
            Do While Not wsTpUsuarioOC.EOF
                If Not supExecutaSQL("INSERT INTO PermissaoNegada (tpPermissao, cdUsuario, chOpcao)" & _
                                     " VALUES (" & suTipoPermissao.suPermissaoOpcao & ", " & mnuNovoGrupoUsuarios.Tag & ", '" & wsTpUsuarioOC("chOpcao").Value & "')", _
                                     512, Nothing) Then
                    Call supRollback()
                    wsTpUsuarioOE.Close()
                    wsTpUsuarioHorarioAcesso.Close()
                    wsTpUsuarioOC.Close()
                    wsTpUsuarioGravacaoExclusao.Close()
                    Exit Sub
                End If
                wsTpUsuarioOC.MoveNext()
            Loop

            Do While Not wsTpUsuarioGravacaoExclusao.EOF
                ' Both flag fields are inserted as quoted literals. An autorizador field that is
                ' null in the source is written as the SQL keyword NULL rather than as a value.
                If Not supExecutaSQL("INSERT INTO PermissaoGravacaoExclusao (tpPermissao, cdUsuario, chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao, cdUsuarioAutorizador, tpAutorizador)" & _
                                     " VALUES (" & suTipoPermissao.suPermissaoOpcao & ", " & mnuNovoGrupoUsuarios.Tag & ", '" & wsTpUsuarioGravacaoExclusao("chOpcao").Value & "'" & _
                                                                                       ", '" & wsTpUsuarioGravacaoExclusao("inGravacaoNegada").Value & "'" & _
                                                                                       ", '" & wsTpUsuarioGravacaoExclusao("inExclusaoNegada").Value & "'" & _
                                                                                       ", " & wsTpUsuarioGravacaoExclusao("inAutorizacao").Value & _
                                                                                       ", " & If(supIsNull(wsTpUsuarioGravacaoExclusao("cdUsuarioAutorizador")), "NULL", wsTpUsuarioGravacaoExclusao("cdUsuarioAutorizador").Value) & _
                                                                                       ", " & If(supIsNull(wsTpUsuarioGravacaoExclusao("tpAutorizador")), "NULL", wsTpUsuarioGravacaoExclusao("tpAutorizador").Value) & _
                                                                                       ")", _
                                     512, Nothing) Then
                    Call supRollback()
                    wsTpUsuarioOE.Close()
                    wsTpUsuarioHorarioAcesso.Close()
                    wsTpUsuarioOC.Close()
                    wsTpUsuarioGravacaoExclusao.Close()
                    Exit Sub
                End If
                wsTpUsuarioGravacaoExclusao.MoveNext()
            Loop

            ' Clears any access-hour rows already stored under the new code before copying, so the
            ' copy does not add to existing rows.
            If Not supExecutaSQL("DELETE FROM HorarioAcesso" & _
                                 " WHERE tpHorarioAcesso = " & suTipoHorarioAcesso.suGrupoUsuario & _
                                 " AND cdGrupoUsuario = " & mnuNovoGrupoUsuarios.Tag, _
                                 512, Nothing) Then
                Call supRollback()
                wsTpUsuarioOE.Close()
                wsTpUsuarioHorarioAcesso.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioGravacaoExclusao.Close()
                ' This failure path also refreshes the tree after rolling back.
                Call sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                Exit Sub
            End If

            ' Copies each access-hour row. vlHorarioAcesso is quoted and idDiaSemana is inserted
            ' as a number.
            While Not wsTpUsuarioHorarioAcesso.EOF
                If Not supExecutaSQL("INSERT INTO HorarioAcesso (tpHorarioAcesso, cdGrupoUsuario, vlHorarioAcesso, idDiaSemana)" & _
                                     " VALUES (" & suTipoHorarioAcesso.suGrupoUsuario & ", " & mnuNovoGrupoUsuarios.Tag & ", '" & wsTpUsuarioHorarioAcesso("vlHorarioAcesso").Value & "'" & _
                                     ", " & wsTpUsuarioHorarioAcesso("idDiaSemana").Value & _
                                     ")", _
                                     512, Nothing) Then
                    Call supRollback()
                    wsTpUsuarioOE.Close()
                    wsTpUsuarioHorarioAcesso.Close()
                    wsTpUsuarioOC.Close()
                    wsTpUsuarioGravacaoExclusao.Close()
                    Exit Sub
                End If
                wsTpUsuarioHorarioAcesso.MoveNext()
            End While

            If Not zzzEventoAltera(2, suTipoUsuario.suGrupoUsuario, Val(mnuNovoGrupoUsuarios.Tag)) Then
                Call supRollback()
                wsTpUsuarioOE.Close()
                wsTpUsuarioHorarioAcesso.Close()
                wsTpUsuarioOC.Close()
                wsTpUsuarioGravacaoExclusao.Close()
                Exit Sub
            End If

            ' Commits first, then closes all four recordsets.
            Call supCommitTrans()
            wsTpUsuarioOE.Close()
            wsTpUsuarioHorarioAcesso.Close()
            wsTpUsuarioOC.Close()
            wsTpUsuarioGravacaoExclusao.Close()

            Exit Sub
        Catch wsErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
End Class
