Imports VBLibrary
Imports PrilaLio

Partial Public Class clrGruposUsuarios
  Inherits SUControlador

#Region "Eventos"

#End Region

#Region "Constantes"

#End Region

#Region "Variáveis Globais"

#End Region

#Region "Controles"

  Public WithEvents mskcdGrupoUsuario As ISUMask
  Public WithEvents mskdsGrupoUsuario As ISUMask
  Public WithEvents mskDsObservacoes As ISUMask
  Public WithEvents mskAutorizador As ISUMask
  Public WithEvents msknmGrupoUsuario As ISUMask
  Public WithEvents mskNrCelular As ISUMask
  Public WithEvents mskNrDiasExpiracao As ISUMask
  Public WithEvents fraPropriedades As ISUFrame
  Public WithEvents cmdSincronizaAD As ISUCommandButton

#End Region

#Region "Métodos Privados"

  Private Function zzzConsultaAD() As Boolean

    If Not zzzCarregaDadosAD() Then Return False
    glbConnect = glbDataBaseODBC.Connect
    glbTituloConsulta = "Active Directory"
    glbNomeTabela = ""
    ' The four fields line up by position with the four headers and the four widths (20 40 29 6);
    ' keep their counts equal.
    glbCampo = "[sAMAccountName] @[displayName] [userPrincipalName] [UserAccountControl]"
    glbNomeColunas = "[Conta] [Nome] [E-Mail] [Status]"
    glbTamanhoColunas = "20 40 29 6"
    glbRetorno = "sAMAccountName userPrincipalName"
    Call supConsultaTabelaContainer(glfDadosAD)
    ' The & "" turns Nothing into "", so a null selection counts as nothing chosen.
    Return glbItemSelect & "" <> ""

  End Function

  Private Sub zzzControleAtivo(ByVal parControle As Object)

    ' zzzGravacao uses this name to restore focus when a save prompt is cancelled.
    fraPropriedades.Tag = parControle.Name

  End Sub

  Private Function zzzEventoAltera(ByVal parOperacao As Short, ByVal parTipo As Short, ByVal parCodigo As Short) As Boolean
    Dim vlbCancel As Boolean

    ' The result is True unless the cancel flag comes back set; with no handler attached it is
    ' always True.
    RaiseEvent Altera(parOperacao, parTipo, parCodigo, vlbCancel)

    Return Not vlbCancel

  End Function

  Private Function zzzEventoExclui(ByVal parOperacao As Short, ByVal parTipo As Short, ByVal parCodigo As Short) As Boolean
    Dim vlbCancel As Boolean

    RaiseEvent Exclui(parOperacao, parTipo, parCodigo, vlbCancel)

    Return Not vlbCancel

  End Function

  Private Function zzzEventoInclui(ByVal parOperacao As Short, ByVal parTipo As Short, ByVal parCodigo As Short) As Boolean
    Dim vlbCancel As Boolean

    RaiseEvent Inclui(parOperacao, parTipo, parCodigo, vlbCancel)

    Return Not vlbCancel

  End Function

  Private Sub zzzExecutaPopUpMenuAsync(ByVal parMenu As VB6Menu)

    'Força o PopUp menu a ser executado de forma assíncrona
    timPopUp.Tag = parMenu.Name
    ' The Tag carries the menu name for when the timer fires.
    timPopUp.Enabled = True

  End Sub

  ''' <summary>
  ''' Type 1 looks in Usuario, any other type in GrupoUsuarios. Returns False both when the query
  ''' fails and when no row exists; parNome is then left as it was.
  ''' </summary>
  Private Function zzzExisteUsuarioGrupo(ByVal parTipo As Short, ByVal parCodigo As Integer, ByRef parNome As String) As Boolean
    Dim vlsComandoSQL As String

    vlsComandoSQL = ""
    If parTipo = 1 Then
      vlsComandoSQL = "SELECT nmUsuario AS Nome FROM Usuario WHERE cdUsuario = " & CStr(parCodigo)
    Else
      vlsComandoSQL = "SELECT nmGrupoUsuarios AS Nome FROM GrupoUsuarios WHERE cdGrupoUsuarios = " & CStr(parCodigo)
    End If
    Dim snpGrupo As DAORecordset = Nothing
    If Not supConsultaSQL(vlsComandoSQL, 512, Nothing, snpGrupo) Then Return False
    If Not snpGrupo.EOF Then
      parNome = snpGrupo("Nome").Value & ""
      zzzExisteUsuarioGrupo = True
    End If
    snpGrupo.Close()

  End Function

  Private Function zzzGravacao(ByVal parNode As Object) As Boolean
    Dim vlnResposta As MsgBoxResult

    Try

      If sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled Then
        vlnResposta = glbGenericas.EmiteQuestionamento("As informações não foram gravadas e serão perdidas. Deseja salvá-las?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
        Select Case vlnResposta
          Case MsgBoxResult.Cancel
            ' Focus goes back to the control recorded by zzzControleAtivo; an empty Tag means none
            ' was recorded.
            If fraPropriedades.Tag <> "" Then
              Form.Controls6(fraPropriedades.Tag).SetFocus()
            End If
            Return False
          Case MsgBoxResult.Yes
            sbbButtonBar_Grava()
            ' An empty cmdSenha.Tag after the save attempt means the user still has no password,
            ' and a Grava button still enabled means the save stopped before writing, so the move
            ' to another node is refused.
            If cmdSenha.Tag = "" OrElse sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled Then
              Return False
            End If
            If parNode IsNot Nothing Then
              tvwGruposUsuarios_NodeClick(parNode)
            Else
              tvwGruposUsuarios_NodeClick(tvwGruposUsuarios.SelectedItem)
            End If
          Case MsgBoxResult.No
            If parNode IsNot Nothing Then
              tvwGruposUsuarios_NodeClick(parNode)
            Else
              tvwGruposUsuarios_NodeClick(tvwGruposUsuarios.SelectedItem)
            End If
            If Not supAmbienteDesktop() Then
              HabilitaGravacaoWeb = False
            End If
            ' Disabled after the reload so the discarded changes no longer count as pending.
            sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = False
        End Select
      End If

      ' True tells the caller it may leave the current node.
      Return True

    Catch e As System.Exception

      If supTrataErro(Err, "") Then
        Stop
      End If
      Return False
    End Try

  End Function

  Private Sub zzzGravaGrupoUsuarios()
    Dim vlsLog As String
    Dim vlnTipoMsgBox As MsgBoxResult
    Dim vladfnode As Object
    Dim snpGrupoUsuario As VBLibrary.DAORecordset = Nothing
    Dim vlsCdGrupoUsuario As String
    Dim vlsCdGrupoAnterior As String

    Try

      ' The CInt round trip normalises the codes, e.g. "007" becomes "7"; non-numeric text throws
      ' and ends in the Catch.
      vlsCdGrupoUsuario = CStr(CInt(mskcdGrupoUsuario.Text))
      ' glfNodeAnterior.Tag still holds the group's code as stored, before any edit on screen.
      vlsCdGrupoAnterior = CStr(CInt(glfNodeAnterior.Tag))

      ' The confirmation and the membership check run only when a non-administrator group becomes
      ' administrators, not when it already was one.
      If glfNodeAnterior.Image <> "Administradores" And chkinAdministrador.Value Then
        vlnTipoMsgBox = glbGenericas.EmiteQuestionamento("O grupo de usuários passou a ser composto por administradores. Confirma a perda das informações" & " sobre permissões e horários de acesso do grupo de usuários e dos usuários?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If vlnTipoMsgBox = MsgBoxResult.No Then
          Exit Sub
        End If

        'Pesquisa se algum usário associado a este grupo de usários também participa do grupo de adminis-
        'tradores. Somente não permite alterar o grupo se o usuário participar de outro grupo e do admi-
        'nistradores.
        If Not supConsultaSQL("SELECT cdUsuario FROM GrupoUsuarios_Usuario" & " WHERE cdGrupoUsuarios = " & vlsCdGrupoUsuario & " AND EXISTS (" & "  SELECT G.cdUsuario FROM GrupoUsuarios_Usuario G" & "  WHERE G.cdGrupoUsuarios <> GrupoUsuarios_Usuario.cdGrupoUsuarios" & "  AND G.cdUsuario = GrupoUsuarios_Usuario.cdUsuario" & " )", 512, Nothing, snpGrupoUsuario) Then Exit Sub
        ' Any row means a member also belongs to another group, and the change is refused.
        If Not snpGrupoUsuario.EOF Then
          supSMsgBox("Um ou mais usuários deste grupo de usuários encontra-se associado a outro" & " grupo de usuários. Não é possível transformá-lo em um grupo de administradores.", 48)
          snpGrupoUsuario.Close()
          Exit Sub
        End If
        snpGrupoUsuario.Close()

      End If

      'Pesquisa se o grupo de usuários está desbloqueado para mudar o seu cadastro.
      If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_GRAVA) Then Exit Sub

      If Not supAmbienteDesktop() Then
        HabilitaGravacaoWeb = False
      End If
      sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = False

      ' Every failure from here to the commit rolls back and exits, so the log, the update and the
      ' permission deletes are saved together or not at all.
      supBeginTrans()

      'Informa ao controlador que as informações estão sendo gravadas.
      If Not zzzEventoAltera(1, 2, mskcdGrupoUsuario.Text) Then
        'O usuário desistiu de gravar o grupo de usuários.
        supRollback()
        Exit Sub
      End If

      'pesquisa qual era o valor do nome do grupo antes da alteração
      If Not supConsultaSQL("SELECT nmGrupoUsuarios, dsGrupoUsuarios FROM GrupoUsuarios" & " WHERE cdGrupoUsuarios = " & vlsCdGrupoAnterior, 512, Nothing, snpGrupoUsuario) Then
        supRollback()
        Exit Sub
      End If
      ' The previous name and description are read before the UPDATE below, so this must keep
      ' coming first or the log would show the new values as old.
      vlsLog = "Tipo de serviço: Alteração de grupo de usuários" & Chr(13) & Chr(10)
      vlsLog = vlsLog & "Grupo de usuários: " & Trim(mskcdGrupoUsuario.Text) & Chr(13) & Chr(10)
      vlsLog = vlsLog & "Nome anterior: " & Trim(snpGrupoUsuario("nmGrupoUsuarios").Value) & Chr(13) & Chr(10)
      vlsLog = vlsLog & "Novo nome: " & Trim(msknmGrupoUsuario.Text) & Chr(13) & Chr(10)
      vlsLog = vlsLog & "Descrição anterior: " & Trim(snpGrupoUsuario("dsGrupoUsuarios").Value) & Chr(13) & Chr(10)
      vlsLog = vlsLog & "Nova descrição: " & Trim(mskdsGrupoUsuario.Text)
      vlsLog = supDuplicaApostrofo(vlsLog)
      snpGrupoUsuario.Close()
      'grava log de atualização
      If Not supLogAtualizacao("GruposUsuarios", vlsLog) Then
        supRollback()
        Exit Sub
      End If

      'grava alteração do grupo de usuários
      If Not supExecutaSQL("UPDATE GrupoUsuarios SET cdGrupoUsuarios = " & vlsCdGrupoUsuario & " , nmGrupoUsuarios = '" & supDuplicaApostrofo(msknmGrupoUsuario.Text) & "'" & " , dsGrupoUsuarios = '" & supDuplicaApostrofo(mskdsGrupoUsuario.Text) & "'" & " , inAdministrador = " & CStr(chkinAdministrador.Value * -1) & " WHERE cdGrupoUsuarios = " & vlsCdGrupoAnterior, 512, Nothing) Then
        supRollback()
        Exit Sub
      End If

      If chkinAdministrador.Value Then
        'Exclui da tabela de permissões negadas todos os usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE FROM PermissaoNegada WHERE tpPermissao = " & CStr(2) & " AND cdUsuario = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
        'Exclui da tabela de permissões sobre gravação/exclusão todos os usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE FROM PermissaoGravacaoExclusao WHERE tpPermissao = " & CStr(2) & " AND cdUsuario = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
        'Exclui da tabela de horários todos os usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE FROM HorarioAcesso WHERE tpHorarioAcesso = " & CStr(2) & " AND cdGrupoUsuario = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
        'Exclui da tabela de permissões negadas todos os grupos de usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE P FROM PermissaoNegada P INNER JOIN GrupoUsuarios_Usuario G" & " ON P.cdUsuario = G.cdUsuario" & " WHERE P.tpPermissao = " & CStr(1) & " AND G.cdGrupoUsuarios = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
        'Exclui da tabela de permissões sobre gravação/exclusão todos os grupos de usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE P FROM PermissaoGravacaoExclusao P INNER JOIN GrupoUsuarios_Usuario G" & " ON P.cdUsuario = G.cdUsuario" & " WHERE P.tpPermissao = " & CStr(1) & " AND G.cdGrupoUsuarios = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
        'Exclui da tabela de horários todos os usuários que participem deste grupo de usuários.
        If Not supExecutaSQL("DELETE H FROM HorarioAcesso H INNER JOIN GrupoUsuarios_Usuario G" & " ON H.cdGrupoUsuario = G.cdUsuario" & " WHERE H.tpHorarioAcesso = " & CStr(1) & " AND G.cdGrupoUsuarios = " & vlsCdGrupoUsuario, 512, Nothing) Then
          supRollback()
          Exit Sub
        End If
      End If

      'Informa ao controlador que as informações foram gravadas.
      If Not zzzEventoAltera(2, 2, mskcdGrupoUsuario.Text) Then
        'Há algum erro no processamento no evento da controlador.
        supRollback()
        Exit Sub
      End If

      ' Committed only after the second Altera event, so a controller failure there still undoes
      ' the whole save.
      supCommitTrans()

      'atualiza node
      glfNodeAnterior.Text = msknmGrupoUsuario.Text
      ' Tree nodes are updated only after the commit, so a rolled-back save leaves the tree
      ' unchanged.
      glfNodeAnterior.Image = If(chkinAdministrador.Value, "Administradores", "Grupo de Usuários")
      glfNodeAnterior.Tag = mskcdGrupoUsuario.Text
      'atualiza nmAdministradores no TreeView
      For Each vladfnode In tvwGruposUsuarios.Nodes
        If Not vladfnode.Parent Is Nothing Then
          If vladfnode.Parent.Key = glfNodeAnterior.Key Then
            vladfnode.Image = If(glfNodeAnterior.Image = "Administradores", "Administrador", "Usuário")
          End If
        End If
      Next
      supVoltaCampo(tvwGruposUsuarios)

    Catch e As System.Exception

      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try

  End Sub

  Private Sub zzzGravaUsuario()
    Dim vlsnpUsuario As clsContainer
    Dim vladfnode As Object

    Try

      If chkInIntegradoGP.Value = 1 Then
        If Not supCampoPreenchido(mskFuncionarioGP) Then
          Exit Sub
        End If
      End If

      If Not supCampoPreenchido(mskNmCompletoUsuario) Then
        Exit Sub
      End If

      ' The CPF is required only when no registration number is given.
      If Trim(mskNrMatricula.Text) = "" Then
        If Not supCampoPreenchido(mskNrCNPJCPF) Then
          Exit Sub
        End If
      End If

      'Verifica se o aplicativo exige a solicitação de autorização com base no CPF.
      If zzzAutenticacaoCPF() Then
        If Not supCampoPreenchido(mskAutorizador) Then Exit Sub
      End If

      If chkInIntegradoAD.Value = 1 Then
        'se a autenticação integrada com o Active Directory estiver ligada, é obrigatório o
        'preenchimento do nome da conta no Active Directory
        If Not supCampoPreenchido(mskNmUsuarioAcessoIntegrado) Then
          Exit Sub
        End If
      End If

      ' CPF and e-mail checks are skipped only when both the blocked and the expired boxes are
      ' checked.
      If chkBloqueiaAcesso.Checked = False OrElse chkExpirada.Checked = False Then
        'Verifica se o CPF do usuário é válido
        If Not zzzValidaCPF(mskNrCNPJCPF) Then Exit Sub
        'Verifica se o e-mail informado não possui caracteres proibidos ou é nulo.
        If Not zzzValidaEmail(mskDsEmail) Then
          Exit Sub
        End If
      End If

      'Verifica se o usuário não possui uma senha válida.
      If cmdSenha.Tag = "" Then
        supSMsgBox("Este usuário se encontra com o acesso ao sistema bloqueado. Será necessário informar uma nova senha.", 48)
        supVoltaCampo(cmdSenha)
        Exit Sub
      End If

      'Pesquisa se o usuário está desbloqueado para mudar o seu cadastro.
      If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_GRAVA) Then Exit Sub

      If Not supAmbienteDesktop() Then
        HabilitaGravacaoWeb = False
      End If
      sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = False

      vlsnpUsuario = New clsContainer()

      vlsnpUsuario.Fields("cdUsuario").AsShort = CShort(mskcdUsuario.Text)
      vlsnpUsuario.Fields("nmUsuario").AsString = Trim(mskNmUsuario.Text)
      vlsnpUsuario.Fields("dsSenha").AsString = cmdSenha.Tag
      vlsnpUsuario.Fields("nmCompletoUsuario").AsString = Trim(mskNmCompletoUsuario.Text)
      vlsnpUsuario.Fields("dsEmail").AsString = Trim(mskDsEmail.Text)
      vlsnpUsuario.Fields("nrCelular").AsString = Trim(mskNrCelular.Text)
      vlsnpUsuario.Fields("inAcessoIntegrado").AsBoolean = chkInAcessoIntegrado.Checked
      vlsnpUsuario.Fields("inIntegradoAD").AsBoolean = chkInIntegradoAD.Checked
      vlsnpUsuario.Fields("nmUsuarioAcessoIntegrado").AsString = Trim(mskNmUsuarioAcessoIntegrado.Text)
      vlsnpUsuario.Fields("nrMatricula").AsString = Trim(mskNrMatricula.Text)
      vlsnpUsuario.Fields("nrCPFCGC").AsString = mskNrCNPJCPF.Text
      ' The sign marks a blocked user: 30 days blocked is stored as -30.
      vlsnpUsuario.Fields("nrDiasExpiracao").AsInteger = mskNrDiasExpiracao.Text * IIf(chkBloqueiaAcesso.Value, -1, 1)
      If optNuncaExpira.Value And chkExpirada.Value Then
        ' Never-expiring with the expired box checked stores 9999, or -9999 when blocked.
        vlsnpUsuario.Fields("nrDiasExpiracao").AsInteger = 9999 * IIf(chkBloqueiaAcesso.Value, -1, 1)
      End If
      ' Expired gets a fixed past date, 0 days an empty value, anything else today's date as
      ' MM/DD/YYYY.
      If chkExpirada.Value Then
        vlsnpUsuario.Fields("dtExpiracaoAnterior").AsString = "01/01/1900"
      Else
        If mskNrDiasExpiracao.Text = "0" Then
          vlsnpUsuario.Fields("dtExpiracaoAnterior").AsString = ""
        Else
          vlsnpUsuario.Fields("dtExpiracaoAnterior").AsString = VB6Methods.Format6(Today, "MM/DD/YYYY", 0, 0)
        End If
      End If
      vlsnpUsuario.Fields("sbImagem").AsObject = picImagem.Picture
      vlsnpUsuario.Fields("sbImagem_Tag").AsString = picImagem.Tag
      vlsnpUsuario.Fields("inIntegradoGP").AsBoolean = chkInIntegradoGP.Checked
      vlsnpUsuario.Fields("cdEmpresaGP").AsInteger = glfCdEmpresaGP
      vlsnpUsuario.Fields("cdMatriculaGP").AsInteger = glfCdMatriculaGP
      vlsnpUsuario.Fields("sqContratoGP").AsShort = glfSqContratoGP
      vlsnpUsuario.Fields("dsObservacoes").AsString = Trim(mskDsObservacoes.Text)
      vlsnpUsuario.Fields("inIntegradoGD").AsBoolean = chkInIntegradoGD.Checked
      vlsnpUsuario.Fields("dsTokenGD").AsString = chkInIntegradoGD.Tag
      ' Val gives 0 for an empty or non-numeric Tag.
      vlsnpUsuario.Fields("cdAutorizador").AsInteger = Val(mskAutorizador.Tag)
      vlsnpUsuario.Fields("cdArquivoTermo").AsInteger = Val(cmdVisualizaTermo.Tag)
      vlsnpUsuario.Fields("cdArquivoTermo_Tag").AsString = cmdSelecionaTermo.Tag
      'grava usuário
      If Not GravaUsuario(vlsnpUsuario, AddressOf zzzEventoAltera) Then
        Exit Sub
      End If

      'atualiza nmAdministradores no TreeView
      For Each vladfnode In tvwGruposUsuarios.Nodes
        If Not vladfnode.Parent Is Nothing Then
          ' Users are matched by Tag under every parent except the root, so each group node
          ' listing this user gets the new name.
          If vladfnode.Parent.Text <> "Grupos de usuários" And vladfnode.Tag = mskcdUsuario.Text Then
            vladfnode.Text = mskNmUsuario.Text
          End If
        End If
      Next

      ' The status bar name changes only when the edited user is the one logged in.
      If CDbl(mskcdUsuario.Text) = glbCdUsuario Then
        If supTemMDI() Then
          'atualiza nome do usuario no stb do MDI
          CObj(glbMDI).stbMDI.UserName = mskNmUsuario.Text
        End If
      End If

      ' zzzHabilitaGrava returns early while glfAtualizacao is True, so resetting chkExpirada here
      ' does not re-enable Grava through it.
      glfAtualizacao = True
      chkExpirada.Value = 0
      glfAtualizacao = False

      supVoltaCampo(tvwGruposUsuarios)

    Catch e As System.Exception

      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try

  End Sub

  Private Sub zzzHabilitaDesabilitaUsuarioIntegrado()

    'habilita/desabilita o campo original de entrada do usuário integrado GW na tela de usuários
    mskNmUsuarioAcessoIntegrado.Enabled = (chkInAcessoIntegrado.Value = 1 Or chkInIntegradoAD.Value = 1)
    mskNmUsuarioAcessoIntegrado.HelpButton = (chkInIntegradoAD.Value = 1)
    cmdSincronizaAD.Visible = mskNmUsuarioAcessoIntegrado.HelpButton

  End Sub

  Private Sub zzzHabilitaGrava()

    If glfAtualizacao Then
      Exit Sub
    End If
    sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = True

  End Sub

  Private Sub zzzImprimeGrupoUsuarios(ByVal snpGrupoUsuario As VBLibrary.DAORecordset)
    Dim vlsLinha As String
    Dim vlsMsgErro As String

    vlsMsgErro = ""
    vlsLinha = ""
    Call supImprimeLinha(vlsMsgErro, "")

    vlsMsgErro = ""
    Call supImprimeLinha(vlsMsgErro, "")

    vlsLinha = "Grupo de usuários: " & snpGrupoUsuario("cdGrupoUsuarios").Value & " - " & snpGrupoUsuario("nmGrupoUsuarios").Value
    Call supImprimeLinha(vlsLinha, "")

    vlsLinha = "Descrição        : "
    Call supImprimeLinha(vlsLinha, "<CR>")
    vlsLinha = LTrim(snpGrupoUsuario("dsGrupoUsuarios").Value)
    ' 19 is the width of "Descrição        : " (9 letters, 8 spaces, colon and space), so wrapped
    ' lines line up under the value.
    Call supWordWrapString(vlsLinha, 113, 19, True)

    vlsLinha = "Tipo             : "

    vlsLinha = vlsLinha & If(snpGrupoUsuario("inAdministrador").Value, "Grupo de administradores", "Grupo de não-administradores")
    Call supImprimeLinha(vlsLinha, "")

  End Sub

#End Region

End Class
