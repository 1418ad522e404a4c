' Merges the access rules of an origin entity into a destination entity, so the destination ends
' up at least as permissive as the origin. The destination is always stored with type 1, and the
' origin with the type passed in. The single method makes up to four passes over the
' PermissaoNegada, PermissaoGravacaoExclusao and HorarioAcesso tables. It drops destination
' denials the origin lacks, drops write/delete restrictions the origin lacks, relaxes the
' remaining restrictions toward the origin's values, and, only without an option filter, merges
' the weekly access-hour grids. Each pass builds SQL text for supConsultaSQL or supExecutaSQL and
' returns False as soon as one reports failure.
Imports VBLibrary

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Returns True only when every pass completes; an Exit Function inside a loop leaves the
    ''' Boolean at its default False. An empty parOpcao means all options; otherwise the permission
    ''' passes touch only that chOpcao and the access-hour pass is skipped.
    ''' </summary>
    Friend Function CombinaPermissoes(ByVal parEntidadeDestino As Short,
                               ByVal parEntidadeOrigem As Short,
                               ByVal parTipoEntidadeOrigem As Short,
                               ByVal parOpcao As String) As Boolean
        Dim sql As String
        Dim rec As DAORecordset
        Dim i As Short
        Dim j As Short
        Dim recPermissaoOrigem As DAORecordset
        Dim recPermissaoDestino As DAORecordset
        ' Indexed 1 to 7 by idDiaSemana, so element 0 is never used; each entry holds one
        ' character per slot of the day.
        Dim vlHorarioAcessoDestino(7) As String
        Dim vlHorarioAcessoOrigem(7) As String

        Try

            '---------------------------------------------------------------------------------------
            ' COPIA AS PERMISSES NEGADAS (PROIBIDAS)
            '---------------------------------------------------------------------------------------

            sql = "SELECT * FROM PermissaoNegada"
            ' Selects destination denials the origin does not also deny, so after this pass a
            ' denial survives only where both sides deny the option, the intersection of the two
            ' denial sets.
            sql = sql & " WHERE cdUsuario = " & parEntidadeDestino

            sql = sql & " AND tpPermissao = " & 1

            If parOpcao <> "" Then
                ' Doubling single quotes keeps the option key a valid SQL literal.
                sql = sql & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"
            End If

            sql = sql & " AND NOT EXISTS ("
            sql = sql & "  SELECT P.chOpcao FROM PermissaoNegada P"
            sql = sql & "  WHERE P.cdUsuario = " & parEntidadeOrigem
            sql = sql & "  AND P.tpPermissao = " & parTipoEntidadeOrigem
            sql = sql & "  AND P.chOpcao = PermissaoNegada.chOpcao"
            sql = sql & " )"

            If Not supConsultaSQL(sql, 512, Nothing, recPermissaoOrigem) Then
                Return False
            End If

            ' For each such option the destination's denial is removed, and any write/delete
            ' restriction row the origin has for it is copied over, so the option stays limited in
            ' the same way as the origin.
            Do While Not recPermissaoOrigem.EOF

                sql = "DELETE FROM PermissaoNegada"
                sql = sql & " WHERE cdUsuario = " & parEntidadeDestino
                sql = sql & " AND tpPermissao = " & 1
                sql = sql & " AND chOpcao = '" & recPermissaoOrigem("chOpcao").Value & "'"
                If Not supExecutaSQL(sql, 512, Nothing) Then
                    recPermissaoOrigem.Close()
                    Exit Function
                End If

                sql = "SELECT * FROM PermissaoGravacaoExclusao"
                sql = sql & " WHERE cdUsuario = " & parEntidadeOrigem
                sql = sql & " AND tpPermissao = " & parTipoEntidadeOrigem
                sql = sql & " AND chOpcao = '" & recPermissaoOrigem("chOpcao").Value & "'"
                ' Despite its name, recPermissaoDestino holds the origin's row here, looked up by
                ' the option key of the denial just removed.
                If Not supConsultaSQL(sql, 512, Nothing, recPermissaoDestino) Then
                    recPermissaoOrigem.Close()
                    Exit Function
                End If
                If Not recPermissaoDestino.EOF Then
                    sql = "INSERT INTO PermissaoGravacaoExclusao (tpPermissao, cdUsuario, chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao, tpAutorizador, cdUsuarioAutorizador, inAutorizacaoGravacao, tpAutorizadorGravacao, cdAutorizadorGravacao, inAutorizacaoExclusao, tpAutorizadorExclusao, cdAutorizadorExclusao)"
                    ' The origin's column values are copied, but tpPermissao and cdUsuario are
                    ' replaced by type 1 and the destination code; null columns are written as the
                    ' NULL keyword rather than as a quoted value.
                    sql = sql & " VALUES (" & 1
                    sql = sql & ", " & parEntidadeDestino
                    sql = sql & ", '" & recPermissaoDestino("chOpcao").Value & "'"
                    sql = sql & ", '" & recPermissaoDestino("inGravacaoNegada").Value & "'"
                    sql = sql & ", '" & recPermissaoDestino("inExclusaoNegada").Value & "'"
                    sql = sql & ", " & recPermissaoDestino("inAutorizacao").Value
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("tpAutorizador")), "NULL", recPermissaoDestino("tpAutorizador").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("cdUsuarioAutorizador")), "NULL", recPermissaoDestino("cdUsuarioAutorizador").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("inAutorizacaoGravacao")), "NULL", recPermissaoDestino("inAutorizacaoGravacao").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("tpAutorizadorGravacao")), "NULL", recPermissaoDestino("tpAutorizadorGravacao").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("cdAutorizadorGravacao")), "NULL", recPermissaoDestino("cdAutorizadorGravacao").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("inAutorizacaoExclusao")), "NULL", recPermissaoDestino("inAutorizacaoExclusao").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("tpAutorizadorExclusao")), "NULL", recPermissaoDestino("tpAutorizadorExclusao").Value)
                    sql = sql & ", " & If(supIsNull(recPermissaoDestino("cdAutorizadorExclusao")), "NULL", recPermissaoDestino("cdAutorizadorExclusao").Value)
                    sql = sql & ")"
                    If Not supExecutaSQL(sql, 512, Nothing) Then
                        recPermissaoDestino.Close()
                        recPermissaoOrigem.Close()
                        Exit Function
                    End If
                End If
                ' Closed on every iteration, whether or not a row was found, before moving to the
                ' next denial.
                recPermissaoDestino.Close()
                recPermissaoOrigem.MoveNext()

            Loop

            recPermissaoOrigem.Close()

            ' Drops destination write/delete restrictions when the origin has neither a full
            ' denial nor its own restriction for the option, since the origin then grants it
            ' without limits. Rows copied from the origin in the previous pass match the second
            ' NOT EXISTS, so they are kept.
            sql = "DELETE FROM PermissaoGravacaoExclusao"
            sql = sql & " WHERE cdUsuario = " & parEntidadeDestino
            sql = sql & " AND tpPermissao = " & 1

            If parOpcao <> "" Then
                sql = sql & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"
            End If

            sql = sql & " AND NOT EXISTS ("
            sql = sql & "  SELECT P.chOpcao FROM PermissaoNegada P"
            sql = sql & "  WHERE P.cdUsuario = " & parEntidadeOrigem
            sql = sql & "  AND P.tpPermissao = " & parTipoEntidadeOrigem
            sql = sql & "  AND P.chOpcao = PermissaoGravacaoExclusao.chOpcao"
            sql = sql & " )"

            sql = sql & " AND NOT EXISTS ("
            sql = sql & "  SELECT P.chOpcao FROM PermissaoGravacaoExclusao P"
            sql = sql & "  WHERE P.cdUsuario = " & parEntidadeOrigem
            sql = sql & "  AND P.tpPermissao = " & parTipoEntidadeOrigem
            sql = sql & "  AND P.chOpcao = PermissaoGravacaoExclusao.chOpcao"
            sql = sql & " )"

            If Not supExecutaSQL(sql, 512, Nothing) Then
                Return False
            End If

            ' In this pass recPermissaoOrigem walks the destination's remaining restriction rows
            ' and recPermissaoDestino holds the matching origin row, the reverse of what the names
            ' suggest.
            sql = "SELECT * FROM PermissaoGravacaoExclusao"
            sql = sql & " WHERE cdUsuario = " & parEntidadeDestino
            sql = sql & " AND tpPermissao = " & 1

            If parOpcao <> "" Then
                sql = sql & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"
            End If

            If Not supConsultaSQL(sql, 512, Nothing, recPermissaoOrigem) Then
                Return False
            End If

            Do While Not recPermissaoOrigem.EOF

                sql = "SELECT * FROM PermissaoGravacaoExclusao"
                sql = sql & " WHERE cdUsuario = " & parEntidadeOrigem
                sql = sql & " AND tpPermissao = " & parTipoEntidadeOrigem
                sql = sql & " AND chOpcao = '" & recPermissaoOrigem("chOpcao").Value & "'"
                If Not supConsultaSQL(sql, 512, Nothing, recPermissaoDestino) Then
                    recPermissaoOrigem.Close()
                    Exit Function
                End If
                If Not recPermissaoDestino.EOF Then
                    sql = "UPDATE PermissaoGravacaoExclusao SET"
                    ' Reassigning cdUsuario to its own value gives the SET clause a first item, so
                    ' every later change can be appended with a leading comma even when no
                    ' condition below applies.
                    sql = sql & "  cdUsuario = " & recPermissaoOrigem("cdUsuario").Value
                    ' When the origin row lacks the authorization flag, the destination's
                    ' authorization flag and authorizer are cleared.
                    If recPermissaoDestino("inAutorizacao").Value = False Then
                        sql = sql & ", inAutorizacao = 0"
                        sql = sql & ", tpAutorizador = NULL"
                        sql = sql & ", cdUsuarioAutorizador = NULL"
                    End If
                    ' When the origin allows writing, the destination is set to allow it too. If
                    ' the origin has no write authorization, the destination's is cleared.
                    ' Otherwise the origin's authorizer is copied only when the destination had
                    ' writing denied ('S'), so a destination that already allowed writing keeps
                    ' its own authorizer.
                    If recPermissaoDestino("inGravacaoNegada").Value = "N" Then
                        sql = sql & ", inGravacaoNegada = 'N'"
                        If supIsNull(recPermissaoDestino("inAutorizacaoGravacao")) Then
                            sql = sql & ", inAutorizacaoGravacao = NULL"
                            sql = sql & ", tpAutorizadorGravacao = NULL"
                            sql = sql & ", cdAutorizadorGravacao = NULL"
                        Else
                            If recPermissaoOrigem("inGravacaoNegada").Value = "S" Then
                                sql = sql & ", inAutorizacaoGravacao = " & If(supIsNull(recPermissaoDestino("inAutorizacaoGravacao")), "NULL", recPermissaoDestino("inAutorizacaoGravacao").Value)
                                sql = sql & ", tpAutorizadorGravacao = " & If(supIsNull(recPermissaoDestino("tpAutorizadorGravacao")), "NULL", recPermissaoDestino("tpAutorizadorGravacao").Value)
                                sql = sql & ", cdAutorizadorGravacao = " & If(supIsNull(recPermissaoDestino("cdAutorizadorGravacao")), "NULL", recPermissaoDestino("cdAutorizadorGravacao").Value)
                            End If
                        End If
                    End If
                    ' Same rule as for writing, applied to the deletion columns.
                    If recPermissaoDestino("inExclusaoNegada").Value = "N" Then
                        sql = sql & ", inExclusaoNegada = 'N'"
                        If supIsNull(recPermissaoDestino("inAutorizacaoExclusao")) Then
                            sql = sql & ", inAutorizacaoExclusao = NULL"
                            sql = sql & ", tpAutorizadorExclusao = NULL"
                            sql = sql & ", cdAutorizadorExclusao = NULL"
                        Else
                            If recPermissaoOrigem("inExclusaoNegada").Value = "S" Then
                                sql = sql & ", inAutorizacaoExclusao = " & If(supIsNull(recPermissaoDestino("inAutorizacaoExclusao")), "NULL", recPermissaoDestino("inAutorizacaoExclusao").Value)
                                sql = sql & ", tpAutorizadorExclusao = " & If(supIsNull(recPermissaoDestino("tpAutorizadorExclusao")), "NULL", recPermissaoDestino("tpAutorizadorExclusao").Value)
                                sql = sql & ", cdAutorizadorExclusao = " & If(supIsNull(recPermissaoDestino("cdAutorizadorExclusao")), "NULL", recPermissaoDestino("cdAutorizadorExclusao").Value)
                            End If
                        End If
                    End If
                    ' Targets the destination's row for the same option; a destination row with no
                    ' origin counterpart (kept because the origin fully denies the option) is not
                    ' updated.
                    sql = sql & " WHERE cdUsuario = " & parEntidadeDestino
                    sql = sql & " AND tpPermissao = " & 1
                    sql = sql & " AND chOpcao = '" & recPermissaoOrigem("chOpcao").Value & "'"
                    If Not supExecutaSQL(sql, 512, Nothing) Then
                        recPermissaoDestino.Close()
                        recPermissaoOrigem.Close()
                        Exit Function
                    End If
                End If
                recPermissaoDestino.Close()
                recPermissaoOrigem.MoveNext()

            Loop

            recPermissaoOrigem.Close()

            '---------------------------------------------------------------------------------------
            ' COPIA OS HORARIOS DE ACESSO
            '---------------------------------------------------------------------------------------

            If parOpcao = "" Then

                '--- SEMANA TODA PERMITIDA ---
                For i = 1 To 7
                    ' Every day starts fully allowed with 96 "S" characters; appending to an
                    ' uninitialized element works because VB treats Nothing as an empty string in
                    ' concatenation. A day with no stored row therefore counts as fully allowed.
                    For j = 1 To 96
                        vlHorarioAcessoDestino(i) = vlHorarioAcessoDestino(i) & "S"
                        vlHorarioAcessoOrigem(i) = vlHorarioAcessoOrigem(i) & "S"
                    Next j
                Next i

                '--- CARREGA OS HORARIOS DE ACESSO DO GRUPO DE ORIGEM NO ARRAY ---
                sql = "SELECT * FROM HorarioAcesso"
                sql = sql & " WHERE cdGrupoUsuario = " & parEntidadeOrigem
                sql = sql & " AND tpHorarioAcesso = " & parTipoEntidadeOrigem
                If Not supConsultaSQL(sql, 512, Nothing, rec) Then
                    Return False
                End If
                Do While Not rec.EOF
                    ' idDiaSemana is used directly as the array index, so stored days are expected
                    ' to be in the range 1 to 7.
                    vlHorarioAcessoOrigem(rec("idDiaSemana").Value) = rec("vlHorarioAcesso").Value
                    rec.MoveNext()
                Loop
                rec.Close()

                '--- CARREGA OS HORARIOS DE ACESSO DO GRUPO DE DESTINO NO ARRAY ---
                sql = "SELECT * FROM HorarioAcesso"
                sql = sql & " WHERE cdGrupoUsuario = " & parEntidadeDestino
                sql = sql & " AND tpHorarioAcesso = " & 1
                If Not supConsultaSQL(sql, 512, Nothing, rec) Then
                    Return False
                End If
                Do While Not rec.EOF
                    vlHorarioAcessoDestino(rec("idDiaSemana").Value) = rec("vlHorarioAcesso").Value
                    rec.MoveNext()
                Loop
                rec.Close()

                '--- SOBREPÕE OS HORARIOS DE ACESSO DO GRUPO DE DESTINO COM OS HORARIOS 
                '--- DE ACESSO DO GRUPO DE ORIGEM OBEDECENDO OS POSSIVEIS ACESSOS E NO-ACESSOS DE AMBOS OS PARTES ---
                For i = 1 To 7
                    For j = 1 To 96
                        ' The Mid statement replaces one character in place: a slot becomes
                        ' allowed if the origin allows it and otherwise keeps the destination's
                        ' value, so the result is the union of both grids. Example: origin "NSN"
                        ' and destination "SNN" in the first three slots give "SSN".
                        Mid(vlHorarioAcessoDestino(i), j, 1) = If(Mid(vlHorarioAcessoOrigem(i), j, 1) = "S", "S", Mid(vlHorarioAcessoDestino(i), j, 1))
                    Next j
                    ' Only updates an existing destination row for the day; no row is inserted, so
                    ' a day missing on the destination side does not get its merged value stored.
                    sql = "UPDATE HorarioAcesso SET vlHorarioAcesso = '" & vlHorarioAcessoDestino(i) & "'"
                    sql = sql & " WHERE cdGrupoUsuario = " & parEntidadeDestino
                    sql = sql & " AND tpHorarioAcesso = " & 1
                    sql = sql & " AND idDiaSemana = " & i
                    If Not supExecutaSQL(sql, 512, Nothing) Then
                        Return False
                    End If
                Next i

            End If

            Return True

        Catch ex As Exception
            ' supTrataErro receives the VB Err object; when it returns True, Stop breaks into the
            ' debugger before False is returned.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

End Class
