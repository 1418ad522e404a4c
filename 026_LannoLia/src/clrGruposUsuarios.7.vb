' Implements menu actions for a tree of users and user groups: copying the selected user into a
' new one, starting a new user from a directory lookup, and creating a user group under the lowest
' free code. Each write path runs inside supBeginTrans/supCommitTrans with supRollback on failure.
' The writes are bracketed by zzzEventoAltera or zzzEventoInclui calls at the start and the end.
' The new user's code comes back to the copy routine through mnuNovoUsuario.Tag. The new group's
' code is left in mnuNovoGrupoUsuarios.Tag, which stays "" when creation fails.
Imports PrilaLio
Imports VBLibrary

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Its Tag is read after mnuNovoUsuario_Click as the code of the user just created; an empty
    ''' Tag means no user exists to copy onto.
    ''' </summary>
    Public WithEvents mnuNovoUsuario As ISUMenu

    Public WithEvents mskNmUsuarioAcessoIntegrado As ISUMask

    ''' <summary>
    ''' Creates a new user, then overwrites its Usuario row and its type-1 denied options,
    ''' write/delete rules and access hours with those of the user selected in the tree, all in one
    ''' transaction.
    ''' </summary>
    Public Sub mnuDuplicarUsuario_Click()

        ' Recordsets open in this order; each early exit closes those already open, and L6 closes
        ' all four.
        Dim clmHorarioAcesso As DAORecordset
        Dim clmUsuario As DAORecordset
        Dim clmPermissaoNegada As DAORecordset
        Dim clmPermissaoGravacaoExclusao As DAORecordset


        Dim ssql As String = ""

        Try

            ' The selected node's Tag is used as the source cdUsuario and filters all four
            ' queries.
            ssql = "SELECT * FROM Usuario"
            ssql = ssql & _
                  " WHERE cdUsuario = " & _
                  tvwGruposUsuarios.SelectedItem.Tag

            If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmUsuario) Then Exit Sub

            ssql = "SELECT * FROM PermissaoNegada"
            ssql = ssql & _
                  " WHERE tpPermissao = " & _
                  CStr(1)
            ssql = ssql & _
                  " AND cdUsuario = " & _
                  tvwGruposUsuarios.SelectedItem.Tag

            If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmPermissaoNegada) Then
                clmUsuario.Close()
                Exit Sub
            End If

            ssql = "SELECT * FROM PermissaoGravacaoExclusao"
            ssql = ssql & _
                  " WHERE tpPermissao = " & _
                  CStr(1)
            ssql = ssql & _
                  " AND cdUsuario = " & _
                  tvwGruposUsuarios.SelectedItem.Tag

            If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmPermissaoGravacaoExclusao) Then
                clmUsuario.Close()
                clmPermissaoNegada.Close()
                Exit Sub
            End If

            ' A user's access hours are stored with tpHorarioAcesso 1 and the user code in
            ' cdGrupoUsuario, while new groups get type-2 rows in mnuNovoGrupoUsuarios_Click.
            ssql = "SELECT * FROM HorarioAcesso"
            ssql = ssql & _
                  " WHERE tpHorarioAcesso = " & _
                  CStr(1)
            ssql = ssql & _
                  " AND cdGrupoUsuario = " & _
                  tvwGruposUsuarios.SelectedItem.Tag

            If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmHorarioAcesso) Then
                clmUsuario.Close()
                clmPermissaoNegada.Close()
                clmPermissaoGravacaoExclusao.Close()
                Exit Sub
            End If


            ' The transaction starts only after every read succeeded, so a failed read needs no
            ' rollback.
            supBeginTrans()

            ' Called after supBeginTrans, so a rollback below also covers what it writes inside
            ' this transaction.
            mnuNovoUsuario_Click()

            If mnuNovoUsuario.Tag = "" Then
                supRollback()
                GoTo L6
            End If


            ' The Atualizando event here and the TerminoAtualizacao event before the commit
            ' bracket the copy; either failing rolls everything back.
            If Not zzzEventoAltera(Atualizando, _
                          1, _
                          Val(mnuNovoUsuario.Tag)) Then
                supRollback()
                GoTo L6
            End If

            ' Copies the source's values onto the new row; text goes through supDuplicaApostrofo,
            ' a null inTempoProtecaoTela becomes 5, and null inPlanilha or inEnterTabAtivo become
            ' NULL.
            ssql = "UPDATE Usuario SET"
            ssql = ssql & _
                  "  nmCompletoUsuario = '" & _
                  supDuplicaApostrofo(clmUsuario("nmCompletoUsuario").Value & "") & "'"
            ssql = ssql & _
                  " ,nrDiasExpiracao = " & _
                  clmUsuario("nrDiasExpiracao").Value
            ssql = ssql & _
                  " ,inTempoProtecaoTela = " & _
                  If(supIsNull(clmUsuario("inTempoProtecaoTela")) = True, "5", clmUsuario("inTempoProtecaoTela").Value)
            ssql = ssql & _
                  " ,inMenuLateral = " & _
                  clmUsuario("inMenuLateral").Value
            ssql = ssql & _
                  " ,inPlanilha = " & _
                  If(supIsNull(clmUsuario("inPlanilha")) = True, "NULL", clmUsuario("inPlanilha").Value)
            ssql = ssql & _
                  " ,inEnterTabAtivo = " & _
                  If(supIsNull(clmUsuario("inEnterTabAtivo")) = True, "NULL", clmUsuario("inEnterTabAtivo").Value)

            ' Only a negative nrCPFCGC is copied, together with nrMatricula; for -7 both are
            ' copied, while 0, a positive value or an empty field (Val gives 0) keep the new row's
            ' nrCPFCGC and copy nrMatricula, or the literal 'matrícula' when it is null.
            If Val(clmUsuario("nrCPFCGC").Value & "") < 0 Then
                ssql = ssql & _
                      " ,nrCPFCGC = " & _
                      clmUsuario("nrCPFCGC").Value
                ssql = ssql & _
                      " ,nrMatricula = '" & _
                      supDuplicaApostrofo(clmUsuario("nrMatricula").Value & "") & "'"
            Else
                If supIsNull(clmUsuario("nrMatricula")) = True Then
                    ssql = ssql & _
                          " ,nrMatricula = 'matrícula'"
                Else
                    ssql = ssql & _
                          " ,nrMatricula = '" & supDuplicaApostrofo(clmUsuario("nrMatricula").Value & "") & "'"
                End If

            End If


            ssql = ssql & _
                  " ,dsObservacoes = " & supSQLStringNull(clmUsuario("dsObservacoes").Value & "")


            ' The copy is left with no update date, not the source's.
            ssql = ssql & _
                ", dtAtualizacao = NULL"

            ssql = ssql & _
                  " WHERE cdUsuario = " & _
                  mnuNovoUsuario.Tag


            ' From here on every failed write rolls back and raises BOTAO_ATUALIZA on the button
            ' bar before the common exit.
            If Not supExecutaSQL(ssql, dbSeeChanges) Then
                supRollback()
                sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                GoTo L6
            End If

            ' Type-1 rows already stored for the new code are removed first, so the copies replace
            ' them instead of adding to them; this delete passes option 512, where the inserts
            ' pass dbSeeChanges.
            If Not supExecutaSQL("DELETE FROM PermissaoNegada WHERE tpPermissao = " & _
                   CStr(1) & _
                   " And cdUsuario = " & _
                   mnuNovoUsuario.Tag, 512) Then


                supRollback()

                sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                GoTo L6

            End If

            ' Inserts one row per source row, walking the recordset forward; a source with no rows
            ' leaves the new user with none.
            Do While Not clmPermissaoNegada.EOF

                If Not supExecutaSQL("INSERT INTO PermissaoNegada" & _
                        " (tpPermissao" & _
                        ", cdUsuario" & _
                        ", chOpcao)" & _
                        " VALUES(" & _
                        CStr(1) & _
                        ", " & _
                        mnuNovoUsuario.Tag & _
                        ", '" & _
                        clmPermissaoNegada("chOpcao").Value & "')", dbSeeChanges) Then


                    supRollback()

                    sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                    GoTo L6

                End If

                clmPermissaoNegada.MoveNext()

            Loop


            If Not supExecutaSQL("DELETE FROM PermissaoGravacaoExclusao WHERE tpPermissao = " & _
                   CStr(1) & _
                   " And cdUsuario = " & _
                   mnuNovoUsuario.Tag, 512) Then


                supRollback()

                sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                GoTo L6

            End If

            ' Copies the flags of each rule; null cdUsuarioAutorizador or tpAutorizador values are
            ' written as SQL NULL.
            Do While Not clmPermissaoGravacaoExclusao.EOF

                If Not supExecutaSQL("INSERT INTO PermissaoGravacaoExclusao" & _
                        " (tpPermissao" & _
                        ", cdUsuario" & _
                        ", chOpcao" & _
                        ", inGravacaoNegada" & _
                        ", inExclusaoNegada" & _
                        ", inAutorizacao" & _
                        ", cdUsuarioAutorizador" & _
                        ", tpAutorizador" & _
                        ")" & _
                        " VALUES(" & _
                        CStr(1) & _
                        ", " & _
                        mnuNovoUsuario.Tag & _
                        ", '" & _
                        clmPermissaoGravacaoExclusao("chOpcao").Value & "', '" & _
                        clmPermissaoGravacaoExclusao("inGravacaoNegada").Value & "', '" & _
                        clmPermissaoGravacaoExclusao("inExclusaoNegada").Value & "', " & _
                        clmPermissaoGravacaoExclusao("inAutorizacao").Value & ", " & _
                        If(supIsNull(clmPermissaoGravacaoExclusao("cdUsuarioAutorizador")) = True, "NULL", clmPermissaoGravacaoExclusao("cdUsuarioAutorizador").Value) & ", " & _
                        If(supIsNull(clmPermissaoGravacaoExclusao("tpAutorizador")) = True, "NULL", clmPermissaoGravacaoExclusao("tpAutorizador").Value) & _
                        ")", dbSeeChanges) Then


                    supRollback()

                    sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                    GoTo L6

                End If

                clmPermissaoGravacaoExclusao.MoveNext()

            Loop


            ' Access hours follow the same delete-then-copy pattern, keyed by cdGrupoUsuario with
            ' type 1.
            If Not supExecutaSQL("DELETE FROM HorarioAcesso WHERE tpHorarioAcesso = " & _
                   CStr(1) & _
                   " And cdGrupoUsuario = " & _
                   mnuNovoUsuario.Tag, dbSeeChanges) Then


                supRollback()

                sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                GoTo L6

            End If

            Do While Not clmHorarioAcesso.EOF

                If Not supExecutaSQL("INSERT INTO HorarioAcesso" & _
                        " (tpHorarioAcesso" & _
                        ", cdGrupoUsuario" & _
                        ", vlHorarioAcesso" & _
                        ", idDiaSemana)" & _
                        " VALUES(" & _
                        CStr(1) & _
                        ", " & _
                        mnuNovoUsuario.Tag & _
                        ", '" & _
                        clmHorarioAcesso("vlHorarioAcesso").Value & "', " & _
                        clmHorarioAcesso("idDiaSemana").Value & ")", dbSeeChanges) Then


                    supRollback()

                    sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
                    GoTo L6

                End If

                clmHorarioAcesso.MoveNext()

            Loop


            If Not zzzEventoAltera(TerminoAtualizacao, _
                                  1, _
                                  Val(mnuNovoUsuario.Tag)) Then
                supRollback()
                GoTo L6
            End If


            ' Reached only when every step succeeded.
            supCommitTrans()


' Reached on success and after every rollback; the four recordsets are closed here.
L6:
            clmUsuario.Close()
            clmPermissaoNegada.Close()
            clmPermissaoGravacaoExclusao.Close()
            clmHorarioAcesso.Close()

        Catch ex As Exception
            ' Any exception goes to supTrataErro, and execution halts at Stop when it returns
            ' True.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    ''' <summary>
    ''' Looks up an account through zzzConsultaAD and opens a new user pre-filled with its name and
    ''' e-mail, marked as integrated.
    ''' </summary>
    Public Sub mnuImportaUsuarioAD_Click()

        Dim nmUsuario As String = ""
        Dim dsEmail As String = ""

        Try

            If zzzConsultaAD() = False Then Exit Sub

            ' The account name comes from supRetiraRetorno, and the e-mail from glbItemSelect as
            ' the lookup left it.
            nmUsuario = supRetiraRetorno()

            dsEmail = glbItemSelect

            ' Cleared right after reading, so a later reader of glbItemSelect does not get this
            ' e-mail.
            glbItemSelect = VB6VariantMethods.Null6

            ' Checked before creating the user, so a refused name leaves no new record open.
            If zzzVerificaUsuarioAcessoIntegrado(Incluindo, nmUsuario) = False Then Exit Sub

            ' The new user is opened first and then filled, so the values go onto the record it
            ' prepares.
            mnuNovoUsuario_Click()

            mskNmUsuario.Text = nmUsuario
            mskNmCompletoUsuario.Text = nmUsuario
            mskDsEmail.Text = dsEmail
            ' Marks the user as integrated; the same name also goes into
            ' mskNmUsuarioAcessoIntegrado.
            chkInIntegradoAD.Value = 1

            mskNmUsuarioAcessoIntegrado.Text = nmUsuario

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Creates a group under the lowest free code, with seven default access-hour rows and a log
    ''' entry, then adds and selects its node in the tree.
    ''' </summary>
    Public Sub mnuNovoGrupoUsuarios_Click()

        Dim clmGrupoUsuarios As DAORecordset

        Dim inCount As Short
        Dim ssql As String
        Dim inExisteTransacao As Boolean

        Dim inNuGrupoUsuarios As Short
        Dim inNuAnterior As Short

        ssql = ""

        On Error GoTo L1

        ' When a transaction is already open, this routine never begins, commits or rolls back; on
        ' failure it just exits and leaves that to the open transaction.
        inExisteTransacao = glbInTransacao

L0:

        ssql = "SELECT MIN(cdGrupoUsuarios) As Minimo"
        ssql = ssql & _
              " FROM GrupoUsuarios"

        If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmGrupoUsuarios) Then
            Exit Sub
        End If

        ' When code 1 is free it is used directly; for example, codes 3 and 4 in use give 1.
        If clmGrupoUsuarios("Minimo").Value <> 1 Then

            clmGrupoUsuarios.Close()
            inNuGrupoUsuarios = 1

        Else

            clmGrupoUsuarios.Close()

            ' Picks the smallest code whose successor is missing and returns that successor; codes
            ' 1, 2, 3 and 5 give rows 3 and 5, ordered ascending, so Proximo is 4.
            ssql = "SELECT TOP 1 cdGrupoUsuarios + 1 AS Proximo"
            ssql = ssql & _
                  " FROM GrupoUsuarios A"

            ssql = ssql & _
                  " WHERE NOT EXISTS ("

            ssql = ssql & _
                  "  SELECT cdGrupoUsuarios FROM GrupoUsuarios"
            ssql = ssql & _
                  "  WHERE cdGrupoUsuarios = A.cdGrupoUsuarios + 1"

            ssql = ssql & _
                  " )"

            ssql = ssql & _
                  " ORDER BY cdGrupoUsuarios"


            If Not supConsultaSQL(ssql, dbSeeChanges, Nothing, clmGrupoUsuarios) Then
                Exit Sub
            End If

            inNuGrupoUsuarios = clmGrupoUsuarios("Proximo").Value
            clmGrupoUsuarios.Close()

            ' With codes 1 through 9999 all taken, the gap query returns 10000 and the routine
            ' stops here.
            If inNuGrupoUsuarios > 9999 Then

                supSMsgBox("Não é possível incluir um novo grupo de usuários; o limite máximo (9999) foi alcançado.", vbExclamation)

                Exit Sub

            End If

        End If


        ' Stays empty unless the group is committed, so callers can tell failure by an empty Tag.
        mnuNovoGrupoUsuarios.Tag = ""

        ' On the first pass inNuAnterior is 0 and codes start at 1, so only a retry can match.
        If inNuGrupoUsuarios = inNuAnterior Then Exit Sub
        inNuAnterior = inNuGrupoUsuarios

        Do

            On Error Resume Next


            ' Under Resume Next, a missing key raises an error and execution resumes inside the
            ' block; an existing node compares equal to itself, so the block runs only when no
            ' node with this key exists.
            If Not tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios)).Text = tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios)).Text Then

                On Error GoTo L1

                ' Begins its own transaction only when no outer one was open.
                If Not inExisteTransacao Then
                    supBeginTrans()
                End If

                If Not zzzEventoInclui(IncluindoPai, _
                          2, _
                          inNuGrupoUsuarios) Then
                    If inExisteTransacao Then Exit Sub
                    supRollback()
                    ' Without an outer transaction, a failed insert is rolled back and the number
                    ' is recomputed from L0, so a code taken in the meantime is skipped on the
                    ' retry; when L0 gives the same code again, the check after it ends the retry.
                    GoTo L0
                End If

                ' dbFailOnError makes a rejected insert, such as one for a code taken in the
                ' meantime, return False and retry from L0, as a failed event does.
                If Not supExecutaSQL("INSERT INTO GrupoUsuarios" & _
                        " (cdGrupoUsuarios" & _
                        ", nmGrupoUsuarios" & _
                        ", dsGrupoUsuarios" & _
                        ", inAdministrador)" & _
                        " VALUES (" & _
                        inNuGrupoUsuarios & ", 'Novo grupo de usuários " & _
                        Trim(inNuGrupoUsuarios) & "', 'Novo grupo de usuários " & _
                        Trim(inNuGrupoUsuarios) & "', 0)", dbFailOnError Or dbSeeChanges) Then

                    If inExisteTransacao Then Exit Sub
                    supRollback()
                    GoTo L0

                End If

                ' Adds one schedule row per weekday 1 to 7, with type 2 and a value of 96 (24 × 4)
                ' "S" characters.
                For inCount = 1 To 7

                    ssql = "INSERT INTO HorarioAcesso" & _
                           " (tpHorarioAcesso" & _
                           ", cdGrupoUsuario" & _
                           ", idDiaSemana" & _
                           ", vlHorarioAcesso)" & _
                           " VALUES"

                    ssql = ssql & _
                           " (" & CStr(2)

                    ssql = ssql & _
                           ", " & inNuGrupoUsuarios

                    ssql = ssql & _
                           ", " & CStr(inCount)

                    ssql = ssql & _
                           " , '" & VB6Methods.String6(24 * 4, "S") & "')"


                    ' Failures from here exit without a retry, rolling back only a transaction
                    ' this routine opened.
                    If Not supExecutaSQL(ssql, dbSeeChanges) Then


                        If Not inExisteTransacao Then
                            supRollback()
                        End If
                        Exit Sub

                    End If

                Next

                Dim strLog As String
                strLog = "Tipo de serviço: Inclusão de grupo de usuários" & vbNewLine & _
                         "Grupo de usuários: " & _
                         Trim(inNuGrupoUsuarios) & vbNewLine & _
                         "Nome: Novo grupo de usuários " & _
                            Trim(inNuGrupoUsuarios) & vbNewLine & _
                         "Descrição: Novo grupo de usuários " & _
                            Trim(inNuGrupoUsuarios)
                ' The log text has its apostrophes doubled before being handed to
                ' supLogAtualizacao.
                strLog = supDuplicaApostrofo(strLog)

                If Not supLogAtualizacao("GruposUsuarios", _
                        strLog) Then
                    If Not inExisteTransacao Then
                        supRollback()
                    End If
                    Exit Sub
                End If

                If Not zzzEventoInclui(TerminoPai, _
                          2, _
                          inNuGrupoUsuarios) Then
                    If Not inExisteTransacao Then
                        supRollback()
                    End If
                    Exit Sub
                End If


                If Not inExisteTransacao Then
                    supCommitTrans()
                End If

                ' Set only after the commit, or after the steps succeeded inside an outer
                ' transaction.
                mnuNovoGrupoUsuarios.Tag = CStr(inNuGrupoUsuarios)

                ' The node is added under "Grupos", keyed by the same "Grupo: ..." text tested
                ' above, and its Tag holds the numeric code.
                tvwGruposUsuarios.Nodes.Add("Grupos", _
                       MSComctlLib.TreeRelationshipConstants.tvwChild, _
                               "Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios), _
                               "Novo grupo de usuários " & Trim(inNuGrupoUsuarios), _
                               "Grupo de Usuários")

                tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios)).Tag = _
                        inNuGrupoUsuarios

                Exit Do

            End If

            ' When a node with this key already exists, the update event is raised and the same
            ' number is checked again.
            sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)

        Loop

        On Error GoTo L1

        ' This key is the node just added, or the one that already existed when the loop ended.
        With tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios))

            If supAmbienteDesktop() Then .EnsureVisible()

            .Selected = True

        End With

        If Not supAmbienteDesktop() Then
            ' Outside the desktop environment the selection is also assigned through SelectedItem.
            tvwGruposUsuarios.SelectedItem = tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios))
        End If

        ' The node-click handler is called directly, so the new group's details load as they would
        ' after a user's click.
        tvwGruposUsuarios_NodeClick(tvwGruposUsuarios.Nodes("Grupo: " & "Novo grupo de usuários " & Trim(inNuGrupoUsuarios)))

        Exit Sub

L1:
        ' Errors under On Error GoTo L1 land here, and execution halts at Stop when supTrataErro
        ' returns True.
        If supTrataErro(Err, "") Then Stop

    End Sub

End Class
