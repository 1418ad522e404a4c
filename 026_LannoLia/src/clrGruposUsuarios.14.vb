' Builds the printed user-group report lines, moves users between groups by drag and drop, opens
' the permission and new-user dialogs, and validates group and user fields on the group/user
' screen. The move routine is the central path: it checks membership, asks the operator, then
' writes membership, permissions, integrity checks and an update log inside one transaction before
' rebuilding the tree. It shares state through the dragged node glfNodeDragDrop, whose Tag holds
' the user code and whose Key ends in "|" plus the current group code. The printing helpers emit
' text through supImprimeLinha one line at a time.
Imports PrilaLio
Imports VBLibrary

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    '==================================================================================================================================
    ' Declarações
    '==================================================================================================================================

    '==================================================================================================================================
    ' Funções utilitárias 
    '==================================================================================================================================
    Private Sub zzzImprimeUsuario(ByVal snpUsuario As DAORecordset)
        Dim strLinha As String
        Dim strBranco As String = ""

        strLinha = "     Usuário           : " & snpUsuario("cdUsuario").Value & " - " & snpUsuario("nmUsuario").Value
        supImprimeLinha(strBranco, "")
        supImprimeLinha(strLinha, "")

        strLinha = "     Nome completo     : " & LTrim(snpUsuario("nmCompletoUsuario").Value)
        supImprimeLinha(strLinha, "")
        If snpUsuario("nrCPFCGC").Value <> 0 Then
            ' The sign of nrCPFCGC picks the document type: 12345678901 prints as CPF
            ' "123.456.789-01", while -12345678000195 takes its absolute value and prints as CNPJ
            ' "12.345.678/0001-95". Zero never reaches this line.
            strLinha = If(snpUsuario("nrCPFCGC").Value > 0, "     CPF               : ", "     CNPJ              : ") & If(snpUsuario("nrCPFCGC").Value = 0, " ", If(snpUsuario("nrCPFCGC").Value > 0, VB6Methods.Format6(snpUsuario("nrCPFCGC").Value, "000\.000\.000\-00", 0, 0), VB6Methods.Format6(VB6Methods.Abs6(snpUsuario("nrCPFCGC").Value), "00\.000\.000/0000-00", 0, 0)))
            supImprimeLinha(strLinha, "")
        End If
        ' Registration number is printed for positive, zero or null nrCPFCGC, so only negative
        ' (CNPJ) entries skip it.
        If snpUsuario("nrCPFCGC").Value >= 0 Or supIsNull(snpUsuario("nrCPFCGC")) Then
            strLinha = "     Matrícula         : " & LTrim(snpUsuario("nrMatricula").Value)
            supImprimeLinha(strLinha, "")
        End If

        ' The magnitude gives the day count and the sign only controls the blocking note below: 0
        ' prints "Nunca expira.", 1 or -1 print "Expira em 1 dia.", -30 prints "Expira em 30
        ' dias." followed by the blocking line.
        strLinha = "     Expiração da senha: " & If(snpUsuario("nrDiasExpiracao").Value = 0, "Nunca expira", "Expira em " & VB6Methods.Abs6(snpUsuario("nrDiasExpiracao").Value) & If(VB6Methods.Abs6(snpUsuario("nrDiasExpiracao").Value) > 1, " dias", " dia")) & "."
        supImprimeLinha(strLinha, "")
        If snpUsuario("nrDiasExpiracao").Value < 0 Then
            strLinha = "                         O acesso do usuário é bloqueado após a expiração."
            supImprimeLinha(strLinha, "")
        End If

    End Sub
    ''' <summary>
    ''' Runs the caller's SQL and prints one row per record under the caller's heading. Returns
    ''' False only when the query fails; an empty result prints nothing and still returns True.
    ''' </summary>
    Private Function zzzImprimeUsuarioSemCPF(ByVal parSQL As String, ByVal parCabecalho As String) As Boolean
        Dim strLinha As String
        Dim strLinhaAux As String
        Dim lngRecordCount As Integer
        Dim snpUsuarios As DAORecordset

        If Not supConsultaSQL(parSQL, 512, Nothing, snpUsuarios) Then Return False

        ' Heading and column titles are printed only when at least one row exists, so empty lists
        ' leave no trace in the report.
        If Not snpUsuarios.EOF Then
            strLinha = ""
            supImprimeLinha(strLinha, "")
            supImprimeLinha(parCabecalho, "")

            strLinha = "------------------------------------------------------------------------------------------------------------------------"
            supImprimeLinha(strLinha, "")

            strLinha = "Codigo Nome                           Nome completo                                                        Último acesso"
            supImprimeLinha(strLinha, "")

            strLinha = "------------------------------------------------------------------------------------------------------------------------"
            supImprimeLinha(strLinha, "")
        End If

        Do While Not snpUsuarios.EOF
            lngRecordCount = lngRecordCount + 1

            ' Each row starts as a 132-space buffer; the numeric arguments of supMontaLinha line
            ' up the columns with the header above (code at column 1 width 6, name at 8 width 30,
            ' full name at 39 width 68, access data at 108 width 10).
            strLinhaAux = Space(132)
            supMontaLinha(strLinhaAux, snpUsuarios("cdUsuario").Value, 6, "D", 1)
            supMontaLinha(strLinhaAux, Left(snpUsuarios("nmUsuario").Value, 30), 30, "E", 8)
            supMontaLinha(strLinhaAux, Left(snpUsuarios("nmCompletoUsuario").Value, 68), 68, "E", 39)
            ' Appending "" makes the access data a string before Left cuts it to 10 characters.
            supMontaLinha(strLinhaAux, Left(snpUsuarios("dsDadosAcesso").Value & "", 10), 10, "E", 108)
            supImprimeLinha(strLinhaAux, "")

            snpUsuarios.MoveNext()
        Loop
        snpUsuarios.Close()

        ' The closing rule and the "Total: n" line depend on the counted rows.
        If lngRecordCount > 0 Then
            strLinha = "------------------------------------------------------------------------------------------------------------------------"
            supImprimeLinha(strLinha, "")

            strLinha = "Total: " & lngRecordCount
            supImprimeLinha(strLinha, "")

            strLinha = ""
            supImprimeLinha(strLinha, "")
        End If

        zzzImprimeUsuarioSemCPF = True
    End Function
    ''' <summary>
    ''' True only when document management reports integration and its Provedor equals 2; any other
    ''' provider or no integration gives False.
    ''' </summary>
    Private Function zzzIntegradoGD() As Boolean

        zzzIntegradoGD = False

        With New clsGestaoDocumentos
            If .Integrado Then
                If .Provedor = 2 Then
                    zzzIntegradoGD = True
                End If
            End If
        End With

    End Function
    ''' <summary>
    ''' Sends parDados through the "GPComandos" call of an integrator connected as "GP" and fills
    ''' parRetorno. parRetorno must expose an "Erro" field, because it is written on both failure
    ''' paths.
    ''' </summary>
    Private Function zzzIntegraGP(ByVal parDados As clsContainer, ByVal parRetorno As clsContainer) As Boolean
        Dim blnRet As Boolean

        With New clsIntegrador
            If Not .Conecta("GP", "ConexaoSistema=GP") Then
                parRetorno.Fields("Erro").AsString = "Não foi possível efetuar a conexão com o GARMETIX GP."
                ' A failed connection returns before Desconecta, as no session was opened.
                Return False
            End If

            blnRet = .Executa2("GPComandos", parDados, parRetorno)

            ' A generic message is written only when the call failed without leaving its own error
            ' text, so a False result always carries some text in "Erro".
            If Not blnRet And parRetorno.Fields("Erro").AsString = "" Then
                parRetorno.Fields("Erro").AsString = "Não foi possível executar a integração com o GARMETIX GP."
            End If

            .Desconecta()

            zzzIntegraGP = blnRet

        End With

    End Function
    ''' <summary>
    ''' Deletes the entity's rows from three tables in order and stops at the first failing
    ''' statement, leaving earlier deletions applied. Callers needing all-or-nothing must run it
    ''' inside a transaction, as the move routine does.
    ''' </summary>
    Private Function zzzLimpaPermissoes(parEntidade As Short, parTipoEntidade As Short) As Boolean
        '=============================
        ' Apaga permissões atribuídas
        '=============================
        If Not supExecutaSQL("DELETE FROM PermissaoNegada" &
                             " WHERE cdUsuario = " & parEntidade &
                             " AND tpPermissao = " & parTipoEntidade, 512, Nothing) Then Return False

        If Not supExecutaSQL("DELETE FROM PermissaoGravacaoExclusao" &
                             " WHERE cdUsuario = " & parEntidade &
                             " AND tpPermissao = " & parTipoEntidade, 512, Nothing) Then Return False

        If Not supExecutaSQL("DELETE FROM HorarioAcesso" &
                             " WHERE cdGrupoUsuario = " & parEntidade &
                             " AND tpHorarioAcesso = " & parTipoEntidade, 512, Nothing) Then Return False

        Return True

    End Function
    ''' <summary>
    ''' Moves the dragged node's user into group loccdGrupoUsuario; locAdministrador says whether
    ''' the target is an administrator group. Every failure after supBeginTrans rolls back and
    ''' returns False.
    ''' </summary>
    Private Function zzzMoverUsuarioParaGrupo(ByVal locAdministrador As Boolean, ByVal loccdGrupoUsuario As Short, ByVal locdsGrupoUsuario As String) As Boolean
        Dim strSQL As String
        Dim strLogAtu As String
        Dim strKeyGrupoUsuario As String
        Dim snpUsuario As DAORecordset
        Dim blnCopiaPermissoes As Boolean

        '==================================================================================================================================
        ' Verifica se o usuário já faz parte do novo grupo
        '==================================================================================================================================
        strSQL = "SELECT cdUsuario" &
                 " FROM GrupoUsuarios_Usuario" &
                 " WHERE cdGrupoUsuarios = " & loccdGrupoUsuario &
                 " AND cdUsuario = " & glfNodeDragDrop.Tag
        If Not supConsultaSQL(strSQL, 512, Nothing, snpUsuario) Then Return False
        ' A user already in the target group is refused before any write.
        If Not snpUsuario.EOF Then
            supSMsgBox("Não é possível mover. O usuário já está associado a este grupo de usuários.", vbExclamation + vbOKOnly)
            snpUsuario.Close()
            Return False
        End If
        snpUsuario.Close()

        '==================================================================================================================================
        ' Se novo grupo é de administradores
        '   Se o usuário faz parte de outro grupo, questiona se pode mover
        '   Permissões são apagadas
        '==================================================================================================================================
        If locAdministrador Then
            strSQL = "SELECT cdUsuario" &
                     " FROM GrupoUsuarios_Usuario" &
                     " WHERE cdUsuario = " & glfNodeDragDrop.Tag
            If Not supConsultaSQL(strSQL, 512, Nothing, snpUsuario) Then Return False
            ' A user in more than one group cannot become an administrator; with one or zero
            ' memberships the move continues.
            If snpUsuario.RecordCount > 1 Then
                supSMsgBox("Não é possível mover para um grupo de administradores. O usuário já está associado a mais de um grupo de usuários.", vbExclamation + vbOKOnly)
                snpUsuario.Close()
                Return False
            End If
            snpUsuario.Close()
            ' Only nodes shown with the "Usuário" image get the confirmation, and answering No
            ' cancels before any change.
            If glfNodeDragDrop.Image = "Usuário" AndAlso
                glbGenericas.EmiteQuestionamento("O usuário " & glfNodeDragDrop.Text & " passará a ser um administrador. Confirma a perda de todas as informações sobre permissões e horários de acesso?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Return False
            End If
        Else
            If glfNodeDragDrop.Image = "Usuário" Then
                ' Answering No means the new group's permissions are copied; Yes keeps the current
                ' ones. Nodes without the "Usuário" image always copy.
                If glbGenericas.EmiteQuestionamento("O usuário " & glfNodeDragDrop.Text & " está trocando de grupo de usuários. Você deseja manter as informações sobre permissões e horários de autenticação atuais ou prefere sobrepô-las com as configurações do novo grupo de usuários (se o usuário estiver associado a outro(s) grupo(s) de usuários, as permissões e os horários de autenticação serão combinados)? Escolha 'Sim' para mantê-las ou 'Não' para adequar-se ao novo grupo de usuários.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    blnCopiaPermissoes = True
                End If
            Else
                blnCopiaPermissoes = True
            End If
        End If

        '==================================================================================================================================
        ' Grava usuário
        '==================================================================================================================================
        supBeginTrans()
        ' zzzEventoAltera is called with 1 before the writes and with 2 after the integrity check;
        ' either failing aborts the move.
        If Not zzzEventoAltera(1, 1, glfNodeDragDrop.Tag) Then
            supRollback()
            Return False
        End If

        '==================================================================================================================================
        ' Atualiza tabela GrupoUsuarios_Usuario
        '==================================================================================================================================
        strSQL = "SELECT 1 FROM GrupoUsuarios_Usuario WHERE cdUsuario = " & glfNodeDragDrop.Tag
        ' When the user has any membership, only the row for the old group taken from the node key
        ' is repointed; otherwise a new membership row is inserted with the group code first and
        ' the user code second.
        If supExisteSQL(strSQL, 512, Nothing) Then
            strSQL = "UPDATE GrupoUsuarios_Usuario SET cdGrupoUsuarios = " & loccdGrupoUsuario &
                     " WHERE cdGrupoUsuarios = " & zzzRetornaCodigoGrupo(glfNodeDragDrop.Key) &
                     " AND cdUsuario = " & glfNodeDragDrop.Tag
        Else
            strSQL = "INSERT INTO GrupoUsuarios_Usuario" &
                     " VALUES (" & loccdGrupoUsuario
            strSQL = strSQL & ", " & glfNodeDragDrop.Tag
            strSQL = strSQL & ")"
        End If
        If Not supExecutaSQL(strSQL, 512, Nothing) Then
            supRollback()
            Return False
        End If

        '==================================================================================================================================
        ' Se novo grupo é de administradores
        '   Apaga permissões atribuídas
        '==================================================================================================================================
        If locAdministrador Then
            If Not zzzLimpaPermissoes(glfNodeDragDrop.Tag, 1) Then
                supRollback()
                Return False
            End If
        Else
            '===============================================================
            ' Senão, se solicitado, copia as permissões do novo grupo
            '===============================================================
            If blnCopiaPermissoes Then
                If Not CopiaPermissoes(glfNodeDragDrop.Tag, loccdGrupoUsuario, 2) Then
                    supRollback()
                    Return False
                End If
            End If
        End If

        '==================================================================================================================================
        ' Verifica integridade dos dados
        '==================================================================================================================================
        If Not VerificaIntegridade("Não é possível mover") Then
            supRollback()
            Return False
        End If

        '==================================================================================================================================
        ' Atualiza log de atualização
        '==================================================================================================================================
        If Not zzzEventoAltera(2, 1, glfNodeDragDrop.Tag) Then
            supRollback()
            Return False
        End If
        strLogAtu = "Tipo de serviço: Alteração de usuário" & vbNewLine
        strLogAtu = strLogAtu & "Usuário: " & glfNodeDragDrop.Tag & " - " & glfNodeDragDrop.Text & vbNewLine
        ' The old group's name comes from the node's parent, which must be read before the node is
        ' removed below.
        strLogAtu = strLogAtu & "Grupo anterior: " & zzzRetornaCodigoGrupo(glfNodeDragDrop.Key) & " - " & glfNodeDragDrop.Parent.Text & vbNewLine
        strLogAtu = strLogAtu & "Novo grupo: " & loccdGrupoUsuario & " - " & locdsGrupoUsuario & vbNewLine
        ' Apostrophes are doubled because the log text is passed on as a string for SQL.
        strLogAtu = supDuplicaApostrofo(strLogAtu)
        If Not supLogAtualizacao("GruposUsuarios", strLogAtu) Then
            supRollback()
            Return False
        End If

        supCommitTrans()

        '=========================
        ' Atualiza a lista na tela
        '=========================
        strKeyGrupoUsuario = glfNodeDragDrop.Key
        ' The new key keeps everything up to the last "|" and swaps the group code: "x|12|4" moved
        ' to group 7 becomes "x|12|7". The refresh below must recreate a node with that key, or
        ' the lookups that follow fail.
        strKeyGrupoUsuario = Left(strKeyGrupoUsuario, InStrRev(strKeyGrupoUsuario, "|")) & loccdGrupoUsuario
        tvwGruposUsuarios.Nodes.Remove(glfNodeDragDrop.Key)
        sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)

        ' Desktop scrolls the node into view; other environments set SelectedItem explicitly. Both
        ' then fire the node-click handler to reload the detail fields.
        If supAmbienteDesktop() Then
            tvwGruposUsuarios.Nodes(strKeyGrupoUsuario).EnsureVisible()
        End If
        tvwGruposUsuarios.Nodes(strKeyGrupoUsuario).Selected = True
        If Not supAmbienteDesktop() Then
            tvwGruposUsuarios.SelectedItem = tvwGruposUsuarios.Nodes(strKeyGrupoUsuario)
        End If
        Call tvwGruposUsuarios_NodeClick(tvwGruposUsuarios.Nodes(strKeyGrupoUsuario))

        supVoltaCampo(tvwGruposUsuarios)
        Return True

    End Function
    ''' <summary>
    ''' Opens the modal that asks for a user code. When saved, the code is put in
    ''' glfNovoUsuarioSemNumeracaoAutomatica for the duration of mnuNovoUsuario_Click and reset to 0
    ''' afterwards.
    ''' </summary>
    Private Sub zzzNovoUsuarioSemNumeracaoAutomatica()
        Try
            Dim claNovoUsuarioSemNumeracaoAutomatica As clrNovoUsuarioSemNumeracaoAutomatica

            claNovoUsuarioSemNumeracaoAutomatica = supInicializaFormModal(Of frmNovoUsuarioSemNumeracaoAutomatica, clrNovoUsuarioSemNumeracaoAutomatica)()

            supAbreFormModal(claNovoUsuarioSemNumeracaoAutomatica, "", True)
            If claNovoUsuarioSemNumeracaoAutomatica.Gravou Then
                glfNovoUsuarioSemNumeracaoAutomatica = claNovoUsuarioSemNumeracaoAutomatica.mskNovoCodigo.Text
                mnuNovoUsuario_Click()
                glfNovoUsuarioSemNumeracaoAutomatica = 0
            End If
        Catch objException As Exception
            ' supTrataErro decides whether execution breaks into the debugger through Stop.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Fills the permission dialog's GU properties from the current screen and tree selection
    ''' before opening it modally. A selected node with a parent is required.
    ''' </summary>
    Private Sub zzzPermissoes()
        Try
            Dim claPermissoes As clrPermissoes

            claPermissoes = supInicializaFormModal(Of frmPermissoes, clrPermissoes)()

            '================================
            ' Atribui valores às variáveis GU
            '================================
            claPermissoes.GUControlador = Me
            claPermissoes.GUCdUsuario = mskcdUsuario.Text
            claPermissoes.GUNodoUsuario = tvwGruposUsuarios.SelectedItem
            claPermissoes.GUNmGrupo = msknmGrupoUsuario.Text
            claPermissoes.GUNmUsuario = mskNmUsuario.Text

            '====================
            ' Ajusta caption form
            '====================
            If tvwGruposUsuarios.SelectedItem.Parent.Key = "Grupos" Then
                claPermissoes.Form.Text = claPermissoes.Form.Text & " do grupo de usuários " & msknmGrupoUsuario.Text
            Else
                claPermissoes.Form.Text = claPermissoes.Form.Text & " do usuário " & mskNmUsuario.Text
            End If

            '========================
            ' Abre o form de permissões
            '========================
            supAbreFormModal(claPermissoes, "", True)
        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text after the last "|": "G|4|17" gives "17", and a key without "|" is returned
    ''' whole since InStrRev yields 0.
    ''' </summary>
    Private Function zzzRetornaCodigoGrupo(ByVal parNode As String) As String

        Return Mid(parNode, InStrRev(parNode, "|") + 1)
    End Function
    ''' <summary>
    ''' glfAtualizacao stays True only while the CPF check runs; Finally resets it even when the
    ''' check throws.
    ''' </summary>
    Private Function zzzValidaCPF(ByVal parCampo As ISUMask) As Boolean
        Dim blnExistente As Boolean

        Try
            glfAtualizacao = True
            ' Existing-record mode applies only when both access-blocked and expired boxes are
            ' checked.
            blnExistente = (chkBloqueiaAcesso.Checked AndAlso chkExpirada.Checked)
            zzzValidaCPF = (New clsUsuario).ValidaCPF(parCampo, mskcdUsuario.Text, blnExistente)
        Finally
            glfAtualizacao = False
        End Try
    End Function
    Private Function zzzValidaEmail(ByVal parCampo As ISUMask) As Boolean
        Dim blnExistente As Boolean

        blnExistente = (chkBloqueiaAcesso.Checked AndAlso chkExpirada.Checked)

        ' ValidaEmail takes the user code last, while ValidaCPF takes it second, so argument order
        ' differs between the two calls.
        zzzValidaEmail = (New clsUsuario).ValidaEmail(parCampo, blnExistente, mskcdUsuario.Text)
    End Function
    ''' <summary>
    ''' Requires a group name and rejects it when another group, excluding the selected node's code,
    ''' has the same trimmed name; focus returns to the name field on either failure.
    ''' </summary>
    Private Function zzzValidaNmGrupoUsuario() As Boolean
        Dim snpGrupoUsuario As DAORecordset

        If Not supCampoPreenchido(msknmGrupoUsuario) Then
            supVoltaCampo(msknmGrupoUsuario)
            Return False
        End If
        ' The name is trimmed and its apostrophes doubled before being placed inside the quoted
        ' SQL literal.
        If Not supConsultaSQL("SELECT Count(*) As Total FROM GrupoUsuarios WHERE nmGrupoUsuarios = '" & supDuplicaApostrofo(Trim(msknmGrupoUsuario.Text)) & "' AND cdGrupoUsuarios <> " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing, snpGrupoUsuario) Then Return False
        If snpGrupoUsuario("Total").Value > 0 Then
            supSMsgBox("Já existe um grupo de usuários com o mesmo nome.", vbExclamation + vbOKOnly)
            supVoltaCampo(msknmGrupoUsuario)
            snpGrupoUsuario.Close()
            Return False
        End If
        snpGrupoUsuario.Close()
        Return True

    End Function
End Class
