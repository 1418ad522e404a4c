' Checks every user's authorization rules in PermissaoGravacaoExclusao (rows with tpPermissao 1)
' and refuses with a warning when some rule would have no one able to approve it.
' zzzVerificaIntegridadeUsuarios walks users in an outer recordset and each user's permission rows
' in an inner one. For each row it tests three authorizations: general, saving and deleting. Each
' one is resolved by authorizer type: 2 means a group, 1 with a positive code means one named
' user, and anything else means any user. The first failed test shows a message built on the
' caller's parInicioMensagem and returns False, closing both recordsets, and on the error path
' zzzFechaRecordset does the closing.
Partial Public Class clrGruposUsuarios
    Inherits SUControlador

#Region "Métodos Privados"

    ''' <summary>
    ''' Returns True only when every permission row of every user passes all its checks. The first
    ''' failing check stops the scan, so this method shows at most one warning per call.
    ''' parInicioMensagem is the opening clause of that warning, and each failure appends " porque,
    ''' após isso, ..." to it, so the caller names the change and this method supplies the reason.
    ''' Exceptions also give False.
    ''' </summary>
    Private Function zzzVerificaIntegridadeUsuarios(parInicioMensagem As String) As Boolean
        ' rsPermissao is reopened once per user inside the outer loop. Both start as Nothing so
        ' the error handler can skip a recordset that was never opened.
        Dim rsPermissao As VBLibrary.DAORecordset = Nothing, rsUsuario As VBLibrary.DAORecordset = Nothing
        Dim nmUsuario As String = ""
        ' nmAutorizador is passed to zzzExisteUsuarioGrupo before each message that names the
        ' authorizer, and it keeps its last value from one row to the next.
        Dim nmAutorizador As String = ""
        ' The counters hold candidate and denied counts for the branch under test. Each is
        ' reassigned before its comparison, so no count carries over from an earlier row or
        ' section.
        Dim intTotal As Integer
        Dim intNegados As Integer
        Dim intNegadosGravacaoExclusao As Integer
        ' These flags are set only in the single-user branches of saving and deleting, where
        ' either one alone disqualifies the named authorizer.
        Dim blnNegado As Boolean
        Dim blnNegadoGravacaoExclusao As Boolean

        Try
            ' If the user list cannot be read, the method returns False without a warning of its
            ' own, which the caller cannot tell apart from a failed check.
            If Not modSUSQL.supConsultaSQL("SELECT cdUsuario, nmUsuario FROM Usuario", 512, Nothing, rsUsuario) Then
                Return False
            End If

            ' Every user in Usuario is checked, so a broken rule for any one of them refuses the
            ' whole change.
            Do While Not rsUsuario.EOF
                nmUsuario = CStr(rsUsuario("nmUsuario").Value)

                ' Loads this user's type-1 rows with all three authorization settings at once, so
                ' each row is tested for general, saving and deleting approval in one pass. If
                ' this query fails, the outer recordset is still open and is closed before
                ' returning.
                If Not modSUSQL.supConsultaSQL("SELECT inAutorizacao, tpAutorizador, cdUsuarioAutorizador, chOpcao" & _
                                               " , inAutorizacaoGravacao, tpAutorizadorGravacao, cdAutorizadorGravacao" & _
                                               " , inAutorizacaoExclusao, tpAutorizadorExclusao, cdAutorizadorExclusao" & _
                                               " FROM PermissaoGravacaoExclusao " & _
                                               " WHERE tpPermissao = " & 1 & _
                                               " AND cdUsuario = " & rsUsuario("cdUsuario").Value, 512, Nothing, rsPermissao) Then
                    rsUsuario.Close()
                    Return False
                End If

                ' Each row stands for one option (chOpcao), and every denial lookup below is
                ' filtered by that option. A denial on some other option therefore never
                ' disqualifies an authorizer here.
                Do While Not rsPermissao.EOF

                    'Autorização
                    If rsPermissao("inAutorizacao").Value Then
                        ' Group authorizer: the group must still exist, and at least one member
                        ' other than the checked user must lack a general denial for this option.
                        If rsPermissao("tpAutorizador").Value = 2S Then
                            ' Type 2 makes zzzExisteUsuarioGrupo look the code up as a group. A
                            ' missing group refuses at once, before any counting.
                            If Not zzzExisteUsuarioGrupo(2, CInt(rsPermissao("cdUsuarioAutorizador").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' Counts the group's members, leaving out the user being checked so
                            ' that a user never counts as a candidate to authorize themself.
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total" & _
                                                                 " FROM GrupoUsuarios_Usuario" & _
                                                                 " WHERE cdGrupoUsuarios = " & rsPermissao("cdUsuarioAutorizador").Value & _
                                                                 " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' Counts the group members denied this option. The filters sit in the
                            ' join condition, which for an inner join selects the same rows as a
                            ' WHERE clause. chOpcao has its single quotes doubled so that it stays
                            ' inside the SQL string literal.
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" & _
                                                                   " FROM PermissaoNegada P" & _
                                                                   " INNER JOIN GrupoUsuarios_Usuario G" & _
                                                                   " ON G.cdUsuario = P.cdUsuario" & _
                                                                   " AND P.tpPermissao = " & 1 & _
                                                                   " AND P.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND G.cdGrupoUsuarios = " & rsPermissao("cdUsuarioAutorizador").Value & _
                                                                   " AND G.cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' Equal counts mean no eligible member remains. For example, 4 other
                            ' members with 4 of them denied gives 4 = 4 and refuses. A group whose
                            ' only member is the checked user also refuses, because 0 = 0.
                            If intTotal = intNegados Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & nmAutorizador & " não teria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        ElseIf rsPermissao("tpAutorizador").Value = 1S AndAlso Not modSUSQL.supIsNull(rsPermissao("cdUsuarioAutorizador")) AndAlso rsPermissao("cdUsuarioAutorizador").Value > 0 Then
                            ' Single-user authorizer, taken only when the code is present and
                            ' positive; a null or zero code falls through to the any-user branch.
                            ' The named user must still exist.
                            If Not zzzExisteUsuarioGrupo(1, CInt(rsPermissao("cdUsuarioAutorizador").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' This lookup filters by user alone, not by option. Any row in which
                            ' this user names themself as general authorizer refuses the change,
                            ' even a row for another option.
                            If modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" & _
                                                     " WHERE cdUsuario = " & rsUsuario("cdUsuario").Value & _
                                                     " AND tpAutorizador = " & 1 & _
                                                     " AND cdUsuarioAutorizador = " & rsUsuario("cdUsuario").Value, 512, Nothing) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " estaria sendo autorizado por si mesmo.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' The named authorizer must not hold a general denial on this option,
                            ' or the user would be left with an authorizer who cannot approve it.
                            If modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" & _
                                                     " WHERE tpPermissao = " & 1 & _
                                                     " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                     " AND cdUsuario = " & rsPermissao("cdUsuarioAutorizador").Value, 512, Nothing) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmAutorizador & " não poderia autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        Else
                            ' Any-user authorizer: the candidates are all users except the one
                            ' being checked, and the test fails only when every candidate is
                            ' denied this option. For example, 10 users give 9 candidates; with 9
                            ' denials, 9 = 9 refuses, while with 8 denials one candidate remains
                            ' and the row passes.
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM Usuario" & _
                                                                 " WHERE cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM PermissaoNegada" & _
                                                                   " WHERE tpPermissao = " & 1 & _
                                                                   " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            If intTotal = intNegados Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        End If
                    End If

                    'Autorização de gravação
                    If Not modSUSQL.supIsNull(rsPermissao("inAutorizacaoGravacao")) AndAlso rsPermissao("inAutorizacaoGravacao").Value Then
                        ' Saving authorization runs the same three branches, but a candidate is
                        ' also shut out by a saving denial (inGravacaoNegada = 'S') on this
                        ' option. The section is skipped when the saving flag is null or false.
                        If rsPermissao("tpAutorizadorGravacao").Value = 2S Then
                            ' A missing authorizing group refuses before anything is counted, just
                            ' as in the general section.
                            If Not zzzExisteUsuarioGrupo(2, CInt(rsPermissao("cdAutorizadorGravacao").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total" & _
                                                                 " FROM GrupoUsuarios_Usuario" & _
                                                                 " WHERE cdGrupoUsuarios = " & rsPermissao("cdAutorizadorGravacao").Value & _
                                                                 " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" & _
                                                                   " FROM PermissaoNegada P" & _
                                                                   " INNER JOIN GrupoUsuarios_Usuario G" & _
                                                                   " ON G.cdUsuario = P.cdUsuario" & _
                                                                   " WHERE P.tpPermissao = " & 1 & _
                                                                   " AND P.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND G.cdGrupoUsuarios = " & rsPermissao("cdAutorizadorGravacao").Value & _
                                                                   " AND G.cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' Members whose saving is denied for this option and who have no general
                            ' denial for it.
                            intNegadosGravacaoExclusao = CInt(modSUSQL.supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" & _
                                                                                   " FROM PermissaoGravacaoExclusao P" & _
                                                                                   " INNER JOIN GrupoUsuarios_Usuario G" & _
                                                                                   " ON G.cdUsuario = P.cdUsuario" & _
                                                                                   " WHERE P.tpPermissao = " & 1 & _
                                                                                   " AND P.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                                   " AND P.inGravacaoNegada = 'S'" & _
                                                                                   " AND NOT EXISTS (SELECT N.cdUsuario FROM PermissaoNegada N WHERE N.cdUsuario = P.cdUsuario AND N.tpPermissao = " & 1 & " AND N.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "')" & _
                                                                                   " AND G.cdGrupoUsuarios = " & rsPermissao("cdAutorizadorGravacao").Value & _
                                                                                   " AND G.cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' The NOT EXISTS filter in the count above keeps a member who has both
                            ' denials from being counted twice. For example, take 3 members: 2
                            ' generally denied, one of whom also has a saving denial, and 1 with
                            ' no denial. Without the filter, 2 + 1 = 3 would refuse despite the
                            ' free member. With it, 2 + 0 = 2 and the row passes.
                            If intTotal = intNegados + intNegadosGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & nmAutorizador & " não teria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        ElseIf rsPermissao("tpAutorizadorGravacao").Value = 1S AndAlso Not modSUSQL.supIsNull(rsPermissao("cdAutorizadorGravacao")) AndAlso rsPermissao("cdAutorizadorGravacao").Value > 0 Then
                            ' Single-user saving authorizer, under the same conditions as in the
                            ' general section: the code must be present and positive, and the user
                            ' must exist.
                            If Not zzzExisteUsuarioGrupo(1, CInt(rsPermissao("cdAutorizadorGravacao").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' The self-authorization test for saving is also by user alone. Any
                            ' row of this user that names them as their own saving authorizer
                            ' refuses, whatever the option.
                            If modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" & _
                                                     " WHERE cdUsuario = " & rsUsuario("cdUsuario").Value & _
                                                     " AND tpAutorizadorGravacao = " & 1 & _
                                                     " AND cdAutorizadorGravacao = " & rsUsuario("cdUsuario").Value, 512, Nothing) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " estaria sendo autorizado por si mesmo.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' blnNegado and the flag set next cover the two ways the named saving
                            ' authorizer can be shut out of this option. Either one alone is
                            ' enough to refuse.
                            blnNegado = modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" & _
                                                              " WHERE tpPermissao = " & 1 & _
                                                              " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                              " AND cdUsuario = " & rsPermissao("cdAutorizadorGravacao").Value, 512, Nothing)
                            blnNegadoGravacaoExclusao = modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" & _
                                                                              " WHERE tpPermissao = " & 1 & _
                                                                              " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                              " AND cdUsuario = " & rsPermissao("cdAutorizadorGravacao").Value & _
                                                                              " AND inGravacaoNegada = 'S'", 512, Nothing)
                            If blnNegado Or blnNegadoGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmAutorizador & " não poderia autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        Else
                            ' Any-user saving authorizer: all other users are compared against
                            ' general denials plus saving-only denials for this option.
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM Usuario" & _
                                                                 " WHERE cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM PermissaoNegada" & _
                                                                   " WHERE tpPermissao = " & 1 & _
                                                                   " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' The table has no alias here, so the correlated NOT EXISTS refers to
                            ' PermissaoGravacaoExclusao by its full name. This keeps users with
                            ' both denials from being counted twice.
                            intNegadosGravacaoExclusao = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM PermissaoGravacaoExclusao" & _
                                                                                   " WHERE tpPermissao = " & 1 & _
                                                                                   " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                                   " AND inGravacaoNegada = 'S'" & _
                                                                                   " AND NOT EXISTS (SELECT N.cdUsuario FROM PermissaoNegada N WHERE N.cdUsuario = PermissaoGravacaoExclusao.cdUsuario AND N.tpPermissao = " & 1 & " AND N.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "')" & _
                                                                                   " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            If intTotal = intNegados + intNegadosGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        End If
                    End If

                    'Autorização de exclusão
                    If Not modSUSQL.supIsNull(rsPermissao("inAutorizacaoExclusao")) AndAlso rsPermissao("inAutorizacaoExclusao").Value Then
                        ' Deleting authorization mirrors saving, using inExclusaoNegada and the
                        ' Exclusao authorizer columns. A null or false inAutorizacaoExclusao skips
                        ' the section.
                        If rsPermissao("tpAutorizadorExclusao").Value = 2S Then
                            If Not zzzExisteUsuarioGrupo(2, CInt(rsPermissao("cdAutorizadorExclusao").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total" & _
                                                                 " FROM GrupoUsuarios_Usuario" & _
                                                                 " WHERE cdGrupoUsuarios = " & rsPermissao("cdAutorizadorExclusao").Value & _
                                                                 " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' General denials within the deleting group are counted as in the
                            ' saving branch. The members with only a deleting denial are added by
                            ' the next count.
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" & _
                                                                   " FROM PermissaoNegada P" & _
                                                                   " INNER JOIN GrupoUsuarios_Usuario G" & _
                                                                   " ON G.cdUsuario = P.cdUsuario" & _
                                                                   " WHERE P.tpPermissao = " & 1 & _
                                                                   " AND P.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND G.cdGrupoUsuarios = " & rsPermissao("cdAutorizadorExclusao").Value & _
                                                                   " AND G.cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' Members whose deleting is denied for this option and who have no
                            ' general denial for it.
                            intNegadosGravacaoExclusao = CInt(modSUSQL.supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" & _
                                                                                   " FROM PermissaoGravacaoExclusao P" & _
                                                                                   " INNER JOIN GrupoUsuarios_Usuario G" & _
                                                                                   " ON G.cdUsuario = P.cdUsuario" & _
                                                                                   " WHERE P.tpPermissao = " & 1 & _
                                                                                   " AND P.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                                   " AND P.inExclusaoNegada = 'S'" & _
                                                                                   " AND NOT EXISTS (SELECT N.cdUsuario FROM PermissaoNegada N WHERE N.cdUsuario = P.cdUsuario AND N.tpPermissao = " & 1 & " AND N.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "')" & _
                                                                                   " AND G.cdGrupoUsuarios = " & rsPermissao("cdAutorizadorExclusao").Value & _
                                                                                   " AND G.cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' For example, a group of 5 besides the user, with 3 generally denied
                            ' and 2 holding only a deleting denial, gives 3 + 2 = 5 and refuses.
                            If intTotal = intNegados + intNegadosGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & nmAutorizador & " não teria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        ElseIf rsPermissao("tpAutorizadorExclusao").Value = 1S AndAlso Not modSUSQL.supIsNull(rsPermissao("cdAutorizadorExclusao")) AndAlso rsPermissao("cdAutorizadorExclusao").Value > 0 Then
                            ' Single-user deleting authorizer: the code must be present and
                            ' positive, and the user must exist.
                            If Not zzzExisteUsuarioGrupo(1, CInt(rsPermissao("cdAutorizadorExclusao").Value), nmAutorizador) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " não poderia ser autorizado.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' Any row of this user that names them as their own deleting
                            ' authorizer refuses, whatever its option.
                            If modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" & _
                                                     " WHERE cdUsuario = " & rsUsuario("cdUsuario").Value & _
                                                     " AND tpAutorizadorExclusao = " & 1 & _
                                                     " AND cdAutorizadorExclusao = " & rsUsuario("cdUsuario").Value, 512, Nothing) Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmUsuario & " estaria sendo autorizado por si mesmo.", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                            ' The named deleting authorizer is disqualified by either a general
                            ' denial or a deleting denial on this option.
                            blnNegado = modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" & _
                                                              " WHERE tpPermissao = " & 1 & _
                                                              " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                              " AND cdUsuario = " & rsPermissao("cdAutorizadorExclusao").Value, 512, Nothing)
                            blnNegadoGravacaoExclusao = modSUSQL.supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" & _
                                                                              " WHERE tpPermissao = " & 1 & _
                                                                              " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                              " AND cdUsuario = " & rsPermissao("cdAutorizadorExclusao").Value & _
                                                                              " AND inExclusaoNegada = 'S'", 512, Nothing)
                            If blnNegado Or blnNegadoGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & nmAutorizador & " não poderia autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        Else
                            ' Any-user deleting authorizer: every other user is a candidate unless
                            ' denied this option generally or for deleting.
                            intTotal = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM Usuario" & _
                                                                 " WHERE cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            intNegados = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM PermissaoNegada" & _
                                                                   " WHERE tpPermissao = " & 1 & _
                                                                   " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                   " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            ' As with saving, NOT EXISTS leaves out users already counted among
                            ' the general denials, so the two counts never overlap.
                            intNegadosGravacaoExclusao = CInt(modSUSQL.supValorSQL("SELECT COUNT(cdUsuario) AS Total FROM PermissaoGravacaoExclusao" & _
                                                                                   " WHERE tpPermissao = " & 1 & _
                                                                                   " AND chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "'" & _
                                                                                   " AND inExclusaoNegada = 'S'" & _
                                                                                   " AND NOT EXISTS (SELECT N.cdUsuario FROM PermissaoNegada N WHERE N.cdUsuario = PermissaoGravacaoExclusao.cdUsuario AND N.tpPermissao = " & 1 & " AND N.chOpcao = '" & Replace(Convert.ToString(rsPermissao("chOpcao").Value), "'", "''") & "')" & _
                                                                                   " AND cdUsuario <> " & rsUsuario("cdUsuario").Value, 512, Nothing, "Total", 0))
                            If intTotal = intNegados + intNegadosGravacaoExclusao Then
                                modTALMERIA.supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o usuário " & nmUsuario & ".", 48)
                                rsPermissao.Close()
                                rsUsuario.Close()
                                Return False
                            End If
                        End If
                    End If

                    ' Moves to the next permission row. After the last row the inner recordset is
                    ' closed, because a new one is opened for the next user.
                    rsPermissao.MoveNext()
                Loop
                rsPermissao.Close()

                rsUsuario.MoveNext()
            Loop
            ' Reached only when every permission row of every user has passed all of its checks.
            rsUsuario.Close()

            Return True

        Catch ex As Exception
            ' Errors are handed to supTrataErro. When it returns True, execution breaks into an
            ' attached debugger. Either way the result is False, so the change is refused. Any
            ' recordset still open is closed on this path.
            If modTALMERIA.supTrataErro(Err, "") Then
                Debugger.Break()
            End If
            ' Both recordsets are handed over whatever their state. One already closed in the
            ' normal flow may be closed again here, and zzzFechaRecordset absorbs the resulting
            ' error.
            zzzFechaRecordset(rsPermissao)
            zzzFechaRecordset(rsUsuario)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Calls Close late-bound through Object. It does nothing for Nothing and ignores any error
    ''' from Close, so it can be given a recordset that is already closed.
    ''' </summary>
    Private Sub zzzFechaRecordset(parRecordset As Object)
        If parRecordset Is Nothing Then Exit Sub
        Try
            parRecordset.Close()
        Catch
        End Try
    End Sub

#End Region

End Class
