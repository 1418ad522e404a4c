' Checks every user group to see whether each authorization rule it holds on an option can still
' be met by someone, and stops at the first rule that cannot. The outer loop walks GrupoUsuarios.
' For each group, an inner loop walks that group's rows in PermissaoGravacaoExclusao and tests up
' to three independent rules on each row: general authorization, write authorization and delete
' authorization. Each rule names an authorizer, which is a group, a single user, or no specific
' one. The checks compare head counts against denial rows in PermissaoNegada and against the write
' or delete deny flags in PermissaoGravacaoExclusao. A failure shows one exclamation message,
' closes both open recordsets and returns False; True means every row of every group passed.
Imports VBLibrary
Imports VBLibrary.ConstantesDB

Imports OtpNet

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Returns True when no group is left with an enabled authorization rule that nobody could
    ''' satisfy. parInicioMensagem is the first half of the warning sentence: each message appends a
    ''' clause starting with " porque, após isso," followed by group or user names, so the caller's
    ''' text must read naturally before it. Only the first failing rule is reported, and later
    ''' groups are not examined after a failure.
    ''' </summary>
    Private Function zzzVerificaIntegridadeGrupos(parInicioMensagem As String) As Boolean
        ' Outer cursor over all groups. It stays open while lclTbl walks one group's rows, which
        ' is why every early return inside the inner loop closes both cursors.
        Dim lclTblGrupos As DAORecordset
        Dim lclTbl As DAORecordset
        Dim lclNmGrupo As String
        Dim lclNmUsuario As String
        ' Shared by the three branches that have no specific authorizer, and reassigned each time
        ' one of them runs. lclTotalPermissao holds the number of users in Usuario, and
        ' lclTotalPermissaoNegada holds the users denied the current option.
        Dim lclTotalPermissao As Integer
        Dim lclTotalPermissaoNegada As Integer

        ' lclNmGrupo is refreshed for each group. lclNmUsuario is only passed to
        ' zzzExisteUsuarioGrupo before the messages read it.
        lclNmGrupo = ""
        lclNmUsuario = ""

        Try

            ' If the group list cannot be read, the method returns False without showing a message
            ' of its own.
            If Not supConsultaSQL("SELECT cdGrupoUsuarios, nmGrupoUsuarios FROM GrupoUsuarios", 512, Nothing, lclTblGrupos) Then
                zzzVerificaIntegridadeGrupos = False
                Exit Function
            End If

            Do Until lclTblGrupos.EOF
                ' The group name is kept only for the warning text; the group code is read again
                ' from the cursor where the inner query is built.
                lclNmGrupo = lclTblGrupos.Fields("nmGrupoUsuarios").Value
                ' A group's own settings are the rows with tpPermissao 2 whose cdUsuario equals
                ' the group code, one row per option in chOpcao. The code is concatenated into the
                ' SQL as an unquoted number.
                If Not supConsultaSQL("SELECT inAutorizacao, tpAutorizador, cdUsuarioAutorizador, chOpcao" _
                & " , inAutorizacaoGravacao, tpAutorizadorGravacao, cdAutorizadorGravacao" _
                & " , inAutorizacaoExclusao, tpAutorizadorExclusao, cdAutorizadorExclusao" _
                & " FROM PermissaoGravacaoExclusao" _
                & " WHERE tpPermissao = " & 2 _
                & " AND cdUsuario = " & lclTblGrupos.Fields("cdGrupoUsuarios").Value _
                , 512, Nothing, lclTbl) Then
                    ' lclTbl was not obtained on this path, so only the outer cursor needs closing
                    ' before leaving.
                    lclTblGrupos.Close()
                    zzzVerificaIntegridadeGrupos = False
                    Exit Function
                End If

                ' Each row is checked against its three rules in turn. A row passes only if every
                ' enabled rule still has at least one possible authorizer.
                Do Until lclTbl.EOF
                    '---------------------------------------
                    'verifica Autorização
                    If lclTbl.Fields("inAutorizacao").Value Then
                        ' Authorizer type 2 is a group. Its code in cdUsuarioAutorizador is
                        ' checked with zzzExisteUsuarioGrupo(2, ...) and is matched against
                        ' GrupoUsuarios_Usuario.cdGrupoUsuarios in the counts below. inAutorizacao
                        ' is read as a Boolean with no null check, unlike the write and delete
                        ' flags.
                        If lclTbl.Fields("tpAutorizador").Value = 2S Then
                            ' A False result means the referenced authorizer could not be found,
                            ' so the rule would have nobody behind it.
                            If Not zzzExisteUsuarioGrupo(2, lclTbl.Fields("cdUsuarioAutorizador").Value, lclNmUsuario) Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                            '--------------------------------
                            'verifica se implica em não haver usuários para autorizar o grupo
                            Dim lclQtdUsuarios As Integer = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM GrupoUsuarios_Usuario" _
                            & " WHERE cdGrupoUsuarios = " & lclTbl.Fields("cdUsuarioAutorizador").Value, 512, Nothing, "Total", 0)

                            ' Counts the members of the authorizer group that have a
                            ' PermissaoNegada row with tpPermissao 1 for this same option. The
                            ' chOpcao value goes inside a quoted SQL literal: & "" makes it a
                            ' string, and Replace doubles each single quote so the literal stays
                            ' closed.
                            Dim lclQtdNegadas As Integer = supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" _
                            & " FROM PermissaoNegada P" _
                            & " INNER JOIN GrupoUsuarios_Usuario G" _
                            & " ON G.cdUsuario = P.cdUsuario" _
                            & " WHERE P.tpPermissao = " & 1 _
                            & " AND P.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND G.cdGrupoUsuarios = " & lclTbl.Fields("cdUsuarioAutorizador").Value, 512, Nothing, "Total", 0)

                            ' Equal counts mean every member is denied. For example, a group of 3
                            ' with 3 denials gives 3 = 3 and fails, while 3 members with 2 denials
                            ' passes. A group with no members gives 0 = 0 and also fails. Here
                            ' lclNmUsuario stands for the authorizer group's name.
                            If lclQtdUsuarios = lclQtdNegadas Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmUsuario _
                                & " não teria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If

                        ElseIf lclTbl.Fields("tpAutorizador").Value = 1S _
                        AndAlso Not supIsNull(lclTbl.Fields("cdUsuarioAutorizador")) _
                        AndAlso lclTbl.Fields("cdUsuarioAutorizador").Value > 0 Then

                            '--------------------------------
                            'verifica se o usuário pode autorizar
                            If Not zzzExisteUsuarioGrupo(1, lclTbl.Fields("cdUsuarioAutorizador").Value, lclNmUsuario) Then
                                ' This branch is reached when the authorizer type is 1 and
                                ' cdUsuarioAutorizador is present and positive. The single user
                                ' must then be confirmed by zzzExisteUsuarioGrupo(1, ...).
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                            '--------------------------------
                            'verifica se implica em não haver usuários para autorizar o grupo
                            If supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND cdUsuario = " & lclTbl.Fields("cdUsuarioAutorizador").Value _
                            , 512, Nothing) Then
                                ' A single authorizer is ruled out as soon as one PermissaoNegada
                                ' row exists for that user and option, so an existence test is
                                ' enough and no count is needed.
                                supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & lclNmUsuario _
                                & " não poderia autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        Else
                            ' Fallback branch. It covers type 1 with a null or non-positive code,
                            ' and any type other than 1 or 2, and here any user may authorize. The
                            ' rule fails only when every user in Usuario is denied the option; for
                            ' example, 40 users with 40 denials fails, while 40 users with 39
                            ' denials passes.
                            lclTotalPermissao = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM Usuario", 512, Nothing, "Total", 0)
                            lclTotalPermissaoNegada = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM PermissaoNegada" _
                            & " WHERE PermissaoNegada.tpPermissao = " & 1 _
                            & " AND PermissaoNegada.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            , 512, Nothing, "Total", 0)
                            '--------------------------------
                            'verifica se há usuários para autorizar o grupo
                            If lclTotalPermissao = lclTotalPermissaoNegada Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        End If
                    End If
                    '------------------------------------
                    'verifica Autorizacao de Gravacao

                    If Not supIsNull(lclTbl.Fields("inAutorizacaoGravacao")) _
                    AndAlso lclTbl.Fields("inAutorizacaoGravacao").Value Then
                        ' The same three authorizer cases as above, except that a user can also be
                        ' excluded by inGravacaoNegada = 'S' in PermissaoGravacaoExclusao.
                        ' inAutorizacaoGravacao is tested for null first, so a row with no value
                        ' there skips this rule.
                        If lclTbl.Fields("tpAutorizadorGravacao").Value = 2S Then
                            If Not zzzExisteUsuarioGrupo(2, lclTbl.Fields("cdAutorizadorGravacao").Value, lclNmUsuario) Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                            '--------------------------------
                            'verifica se implica em não haver usuários para autorizar o grupo
                            Dim lclQtdUsuarios As Integer = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM GrupoUsuarios_Usuario" _
                            & " WHERE cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorGravacao").Value, 512, Nothing, "Total", 0)

                            Dim lclQtdNegadas As Integer = supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" _
                            & " FROM PermissaoNegada P" _
                            & " INNER JOIN GrupoUsuarios_Usuario G" _
                            & " ON G.cdUsuario = P.cdUsuario" _
                            & " WHERE P.tpPermissao = " & 1 _
                            & " AND P.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND G.cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorGravacao").Value, 512, Nothing, "Total", 0)
                            ' Counts group members whose write is denied for the option but who
                            ' have no PermissaoNegada row for it. The NOT IN keeps any user from
                            ' being counted both here and in lclQtdNegadas.
                            Dim lclTotalNegadaGrav As Integer = supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" _
                            & " FROM PermissaoGravacaoExclusao P" _
                            & " INNER JOIN GrupoUsuarios_Usuario G" _
                            & " ON G.cdUsuario = P.cdUsuario" _
                            & " WHERE P.tpPermissao = " & 1 _
                            & " AND P.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND P.inGravacaoNegada = 'S'" _
                            & " AND P.cdUsuario NOT IN (SELECT N.cdUsuario FROM PermissaoNegada N" _
                            & " WHERE N.tpPermissao = " & 1 _
                            & " AND N.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "')" _
                            & " AND G.cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorGravacao").Value, 512, Nothing, "Total", 0)

                            ' Worked example: 5 members, 3 fully denied, and 2 write-denied of
                            ' whom 1 is also fully denied. The total is 3 + 1 = 4, which is less
                            ' than 5, so one member can still authorize. If the last member were
                            ' also write-denied, 3 + 2 = 5 and the rule fails.
                            If lclQtdUsuarios = lclQtdNegadas + lclTotalNegadaGrav Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmUsuario _
                                & " não teria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If

                        ElseIf lclTbl.Fields("tpAutorizadorGravacao").Value = 1S _
                        AndAlso Not supIsNull(lclTbl.Fields("cdAutorizadorGravacao")) _
                        AndAlso lclTbl.Fields("cdAutorizadorGravacao").Value > 0 Then
                            '--------------------------------
                            'verifica se o usuário pode autorizar
                            If Not zzzExisteUsuarioGrupo(1, lclTbl.Fields("cdAutorizadorGravacao").Value, lclNmUsuario) Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If

                            ' Either a full denial or a write denial disqualifies the single
                            ' authorizer. Both queries run before the test, even when the first
                            ' one already found a row.
                            Dim lclUsuarioNegadoGravacao As Boolean = supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND cdUsuario = " & lclTbl.Fields("cdAutorizadorGravacao").Value _
                            , 512, Nothing)
                            Dim lclUsuarioNegadoExclusao As Boolean = supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND cdUsuario = " & lclTbl.Fields("cdAutorizadorGravacao").Value _
                            & " AND inGravacaoNegada = 'S'", 512, Nothing)
                            If lclUsuarioNegadoGravacao Or lclUsuarioNegadoExclusao Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & lclNmUsuario _
                                & " não poderia autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        Else
                            ' Whole-user fallback for writes. It has the same branch conditions as
                            ' the general rule, but the denied total now includes write denials.
                            lclTotalPermissao = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM Usuario", 512, Nothing, "Total", 0)
                            lclTotalPermissaoNegada = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            , 512, Nothing, "Total", 0)
                            ' Counts users write-denied on the option who are not already in
                            ' PermissaoNegada for it. Added to lclTotalPermissaoNegada, this gives
                            ' distinct users who cannot authorize writes. For example, 10 users
                            ' with 6 full denials and 4 more write-only denials gives 10 = 10 and
                            ' fails.
                            Dim lclTotalPermissaoNegadaGravacao As Integer = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM PermissaoGravacaoExclusao" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND inGravacaoNegada = 'S'" _
                            & " AND cdUsuario NOT IN (SELECT cdUsuario FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "')", 512, Nothing, "Total", 0)
                            '--------------------------------
                            'verifica se há usuários para autorizar o grupo
                            If lclTotalPermissao = lclTotalPermissaoNegada + lclTotalPermissaoNegadaGravacao Then
                                ' This block closes the outer cursor before the inner one. Both
                                ' are closed before returning either way.
                                supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTblGrupos.Close()
                                lclTbl.Close()
                                Return False
                            End If
                        End If
                    End If
                    '------------------------------------
                    'verifica Autorizacao de Exclusao

                    If Not supIsNull(lclTbl.Fields("inAutorizacaoExclusao")) _
                    AndAlso lclTbl.Fields("inAutorizacaoExclusao").Value Then
                        ' Delete authorization mirrors write authorization, with inExclusaoNegada
                        ' = 'S' taking the place of inGravacaoNegada. The same null guard on
                        ' inAutorizacaoExclusao lets rows without it skip the rule.
                        If lclTbl.Fields("tpAutorizadorExclusao").Value = 2S Then
                            If Not zzzExisteUsuarioGrupo(2, lclTbl.Fields("cdAutorizadorExclusao").Value, lclNmUsuario) Then
                                ' Here the cursors are closed before the message is shown; the
                                ' message text reads only local strings, not the cursors.
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                Return False
                            End If
                            '--------------------------------
                            'verifica se implica em não haver usuários para autorizar o grupo
                            Dim lclQtdUsuarios As Integer = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM GrupoUsuarios_Usuario" _
                            & " WHERE cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorExclusao").Value, 512, Nothing, "Total", 0)

                            ' Members of the authorizer group fully denied the option, as in the
                            ' general rule.
                            Dim lclQtdNegadas As Integer = supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" _
                            & " FROM PermissaoNegada P" _
                            & " INNER JOIN GrupoUsuarios_Usuario G" _
                            & " ON G.cdUsuario = P.cdUsuario" _
                            & " WHERE P.tpPermissao = " & 1 _
                            & " AND P.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND G.cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorExclusao").Value, 512, Nothing, "Total", 0)
                            ' Members delete-denied on the option who have no full denial for it,
                            ' so the sum below counts each member at most once.
                            Dim lclTotalNegadaExcl As Integer = supValorSQL("SELECT COUNT(P.cdUsuario) AS Total" _
                            & " FROM PermissaoGravacaoExclusao P" _
                            & " INNER JOIN GrupoUsuarios_Usuario G" _
                            & " ON G.cdUsuario = P.cdUsuario" _
                            & " WHERE P.tpPermissao = " & 1 _
                            & " AND P.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND P.inExclusaoNegada = 'S'" _
                            & " AND P.cdUsuario NOT IN (SELECT N.cdUsuario FROM PermissaoNegada N" _
                            & " WHERE N.tpPermissao = " & 1 _
                            & " AND N.chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "')" _
                            & " AND G.cdGrupoUsuarios = " & lclTbl.Fields("cdAutorizadorExclusao").Value, 512, Nothing, "Total", 0)

                            ' All members unable to delete means the rule fails. For example, 4
                            ' members with 1 full denial and 3 delete-only denials gives 4 = 4.
                            If lclQtdUsuarios = lclQtdNegadas + lclTotalNegadaExcl Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmUsuario _
                                & " não teria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        ElseIf lclTbl.Fields("tpAutorizadorExclusao").Value = 1S _
                        AndAlso Not supIsNull(lclTbl.Fields("cdAutorizadorExclusao")) _
                        AndAlso lclTbl.Fields("cdAutorizadorExclusao").Value > 0 Then
                            '--------------------------------
                            'verifica se o usuário pode autorizar
                            If Not zzzExisteUsuarioGrupo(1, lclTbl.Fields("cdAutorizadorExclusao").Value, lclNmUsuario) Then
                                ' Same ordering as the group case above: the cursors are closed
                                ' first, then the message is shown.
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                supSMsgBox(parInicioMensagem & " porque, após isso, o grupo de usuários " & lclNmGrupo & " não poderia ser autorizado.", MsgBoxStyle.Exclamation)
                                Return False
                            End If

                            ' The single user is ruled out by either a full denial or a delete
                            ' denial recorded in PermissaoGravacaoExclusao.
                            Dim lclUsuarioNegadoGravacao As Boolean = supExisteSQL("SELECT cdUsuario FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND cdUsuario = " & lclTbl.Fields("cdAutorizadorExclusao").Value _
                            , 512, Nothing)
                            Dim lclUsuarioNegadoExclusao As Boolean = supExisteSQL("SELECT cdUsuario FROM PermissaoGravacaoExclusao" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND cdUsuario = " & lclTbl.Fields("cdAutorizadorExclusao").Value _
                            & " AND inExclusaoNegada = 'S'", 512, Nothing)

                            If lclUsuarioNegadoGravacao Or lclUsuarioNegadoExclusao Then
                                supSMsgBox(parInicioMensagem & " porque, após isso, o usuário " & lclNmUsuario _
                                & " não poderia autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        Else
                            ' Whole-user fallback for deletes. It is reached under the same
                            ' conditions as the other fallbacks.
                            lclTotalPermissao = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM Usuario", 512, Nothing, "Total", 0)
                            lclTotalPermissaoNegada = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            , 512, Nothing, "Total", 0)
                            ' Delete-only denials among users not already fully denied. The sum
                            ' compared below is therefore a count of distinct users.
                            Dim lclTotalPermissaoNegadaExclusao As Integer = supValorSQL("SELECT COUNT(cdUsuario) AS Total" _
                            & " FROM PermissaoGravacaoExclusao" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "'" _
                            & " AND inExclusaoNegada = 'S'" _
                            & " AND cdUsuario NOT IN (SELECT cdUsuario FROM PermissaoNegada" _
                            & " WHERE tpPermissao = " & 1 _
                            & " AND chOpcao = '" & Replace(lclTbl.Fields("chOpcao").Value & "", "'", "''") & "')", 512, Nothing, "Total", 0)
                            '--------------------------------
                            'verifica se há usuários para autorizar o grupo
                            If lclTotalPermissao = lclTotalPermissaoNegada + lclTotalPermissaoNegadaExclusao Then
                                ' Every user in Usuario is excluded, so no one could authorize
                                ' deletes for this group and option.
                                supSMsgBox(parInicioMensagem & " porque, após isso, não haveria usuários para autorizar o grupo de usuários " & lclNmGrupo & ".", MsgBoxStyle.Exclamation)
                                lclTbl.Close()
                                lclTblGrupos.Close()
                                Return False
                            End If
                        End If
                    End If

                    ' The row cursor advances only after all three rules on this row have passed;
                    ' any failure has already returned.
                    lclTbl.MoveNext()
                Loop
                ' The inner cursor is closed once per group because the next group's
                ' supConsultaSQL call obtains a new one into the same variable.
                lclTbl.Close()

                lclTblGrupos.MoveNext()
            Loop
            lclTblGrupos.Close()

            ' Reached only when every enabled rule on every row of every group passed. An empty
            ' GrupoUsuarios table, or groups with no rows, also yield True.
            zzzVerificaIntegridadeGrupos = True
        Catch ex As System.Exception
            ' Any exception goes to supTrataErro along with the Err object. When that returns
            ' True, Stop runs, and the method then reports False.
            If supTrataErro(Err, "") Then Stop
            zzzVerificaIntegridadeGrupos = False
            Exit Function
        End Try
    End Function

End Class
