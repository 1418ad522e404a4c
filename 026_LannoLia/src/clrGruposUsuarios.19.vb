Imports VBLibrary

' The rest of the users and groups controller: the menu commands that add, remove and open users and groups, the
' handlers that frmGruposUsuarios forwards for its fields (a change enables Grava, entering a field records it for
' zzzGravacao, leaving one checks it), and the node and popup helpers of the tree.
Partial Public Class clrGruposUsuarios

#Region "Menus"

    ''' <summary>
    ''' Adds a user to the selected group (or to the group of the selected user) through NovoUsuario, with the code
    ''' typed in frmNovoUsuarioSemNumeracaoAutomatica when there is one, and selects it in the tree. The menu's Tag
    ''' holds the new code, or "" when none was added.
    ''' </summary>
    Public Sub mnuNovoUsuario_Click()
        Dim locGrupo As Object
        Dim locCodigo As Short
        Dim locNo As Object

        Try
            mnuNovoUsuario.Tag = ""
            locGrupo = tvwGruposUsuarios.SelectedItem
            If locGrupo Is Nothing Then Exit Sub
            If locGrupo.Parent IsNot Nothing AndAlso locGrupo.Parent.Key <> "Grupos" Then locGrupo = locGrupo.Parent
            If locGrupo.Parent Is Nothing OrElse locGrupo.Text = USUARIO_SEM_GRUPO Then
                supSMsgBox("Selecione o grupo de usuários do novo usuário.", vbExclamation)
                Exit Sub
            End If
            If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_GRAVA) Then Exit Sub

            locCodigo = NovoUsuario(glfNovoUsuarioSemNumeracaoAutomatica, CShort(Val(locGrupo.Tag)), AddressOf zzzEventoInclui)
            If locCodigo = 0 Then Exit Sub
            mnuNovoUsuario.Tag = CStr(locCodigo)

            locNo = tvwGruposUsuarios.Nodes.Add(locGrupo.Key, MSComctlLib.TreeRelationshipConstants.tvwChild,
                                                "Usuário: NOVO" & locCodigo & "|" & Val(locGrupo.Tag), "NOVO" & locCodigo,
                                                If(locGrupo.Image = "Administradores", "Administrador", "Usuário"))
            locNo.Tag = locCodigo
            If supAmbienteDesktop() Then locNo.EnsureVisible()
            locNo.Selected = True
            If Not supAmbienteDesktop() Then tvwGruposUsuarios.SelectedItem = locNo
            tvwGruposUsuarios_NodeClick(locNo)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub mnuNovoUsuarioSemNumeracaoAutomatica_Click()
        zzzNovoUsuarioSemNumeracaoAutomatica()
    End Sub

    Public Sub mnuPermissoes_Click()
        zzzPermissoes()
    End Sub

    ''' <summary>Removing a group or a user is the Exclui button on the selected node.</summary>
    Public Sub mnuRemoverGrupoUsuarios_Click()
        sbbButtonBar_Exclui()
    End Sub

    Public Sub mnuRemoverUsuario_Click()
        sbbButtonBar_Exclui()
    End Sub

#End Region

#Region "Campos"

    Public Sub mskcdGrupoUsuario_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskcdGrupoUsuario_Enter()
        zzzControleAtivo(mskcdGrupoUsuario)
    End Sub

    Public Sub mskcdUsuario_Enter()
        zzzControleAtivo(mskcdUsuario)
    End Sub

    Public Sub msknmGrupoUsuario_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub msknmGrupoUsuario_Enter()
        zzzControleAtivo(msknmGrupoUsuario)
    End Sub

    Public Sub msknmGrupoUsuario_KeyPress(ByRef KeyAscii As Short)
    End Sub

    Public Sub msknmGrupoUsuario_Leave()
        If supValidaCampo(msknmGrupoUsuario) Then zzzValidaNmGrupoUsuario()
    End Sub

    Public Sub mskdsGrupoUsuario_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskdsGrupoUsuario_Enter()
        zzzControleAtivo(mskdsGrupoUsuario)
    End Sub

    Public Sub mskdsGrupoUsuario_KeyPress(ByRef KeyAscii As Short)
    End Sub

    Public Sub mskdsGrupoUsuario_Leave()
    End Sub

    Public Sub msknmUsuario_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub msknmUsuario_Enter()
        zzzControleAtivo(mskNmUsuario)
    End Sub

    ''' <summary>Logins are kept in capitals (the login compares them upper-cased).</summary>
    Public Sub mskNmUsuario_KeyPress(ByRef KeyAscii As Short)
        KeyAscii = CShort(AscW(Char.ToUpper(ChrW(KeyAscii))))
    End Sub

    ''' <summary>A login must be given.</summary>
    Public Sub msknmUsuario_Leave()
        If supValidaCampo(mskNmUsuario) Then supCampoPreenchido(mskNmUsuario)
    End Sub

    Public Sub mskNmCompletoUsuario_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskNmCompletoUsuario_Enter()
        zzzControleAtivo(mskNmCompletoUsuario)
    End Sub

    Public Sub msknmCompletoUsuario_KeyPress(ByRef KeyAscii As Short)
    End Sub

    Public Sub mskNmCompletoUsuario_Leave()
    End Sub

    Public Sub mskNrCNPJCPF_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskNrCNPJCPF_Enter()
        zzzControleAtivo(mskNrCNPJCPF)
    End Sub

    Public Sub mskNrCNPJCPF_Leave()
        If supValidaCampo(mskNrCNPJCPF) AndAlso Trim(mskNrCNPJCPF.Text) <> "" Then zzzValidaCPF(mskNrCNPJCPF)
    End Sub

    ''' <summary>The tax ID's button takes it from the GP employee, as the GP synchronisation does.</summary>
    Public Sub mskNrCNPJCPF_ButtonClick()
        If zzzCarregaFuncionarioGP() Then cmdSincronizaGP_Click()
    End Sub

    Public Sub mskNrMatricula_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskNrMatricula_Enter()
        zzzControleAtivo(mskNrMatricula)
    End Sub

    Public Sub mskNrMatricula_Leave()
    End Sub

    Public Sub mskDsEmail_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskDsEmail_Enter()
        zzzControleAtivo(mskDsEmail)
    End Sub

    Public Sub mskDsEmail_Leave()
        If supValidaCampo(mskDsEmail) Then zzzValidaEmail(mskDsEmail)
    End Sub

    Public Sub mskNrCelular_Change()
        zzzHabilitaGrava()
    End Sub

    ''' <summary>While editing, the widest layout takes either an 8- or a 9-digit number (as the registration update).</summary>
    Public Sub mskNrCelular_Enter()
        zzzControleAtivo(mskNrCelular)
        mskNrCelular.Mask = "(00) 000000000"
    End Sub

    Public Sub mskNrCelular_Leave()
        mskNrCelular.Mask = "(00) " & If(VB6Methods.Len6(mskNrCelular.Text) < 11, "", "0") & "0000-0000"
    End Sub

    Public Sub mskNrDiasExpiracao_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskNrDiasExpiracao_Enter()
        zzzControleAtivo(mskNrDiasExpiracao)
    End Sub

    ''' <summary>An expiry in days needs a number of days.</summary>
    Public Sub mskNrDiasExpiracao_Leave()
        If supValidaCampo(mskNrDiasExpiracao) AndAlso optExpiraEm.Value Then supCampoPreenchido(mskNrDiasExpiracao)
    End Sub

    Public Sub mskDsObservacoes_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskDsObservacoes_Enter()
        zzzControleAtivo(mskDsObservacoes)
    End Sub

    Public Sub mskNmUsuarioAcessoIntegrado_Change()
        zzzHabilitaGrava()
    End Sub

    Public Sub mskNmUsuarioAcessoIntegrado_Enter()
        zzzControleAtivo(mskNmUsuarioAcessoIntegrado)
    End Sub

    ''' <summary>The integrated login may belong to no other user.</summary>
    Public Sub mskNmUsuarioAcessoIntegrado_Leave()
        If supValidaCampo(mskNmUsuarioAcessoIntegrado) AndAlso
           Not zzzVerificaUsuarioAcessoIntegrado(CShort(Val(mskcdUsuario.Text)), mskNmUsuarioAcessoIntegrado.Text) Then
            supVoltaCampo(mskNmUsuarioAcessoIntegrado)
        End If
    End Sub

    ''' <summary>The integrated login's button picks the account in the Active Directory.</summary>
    Public Sub mskNmUsuarioAcessoIntegrado_ButtonClick()
        Try
            If zzzConsultaAD() Then
                mskNmUsuarioAcessoIntegrado.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                zzzHabilitaGrava()
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub mskAutorizador_Enter()
        zzzControleAtivo(mskAutorizador)
    End Sub

    ''' <summary>The authorizer is picked among the users; its code is kept in the field's Tag.</summary>
    Public Sub mskAutorizador_ButtonClick()
        Try
            glbConnect = glbDataBaseODBC.Connect
            glbTituloConsulta = "Usuário autorizador"
            glbNomeTabela = "Usuario"
            glbCampo = "cdUsuario @nmUsuario"
            glbRetorno = "cdUsuario"
            glbSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario FROM Usuario ORDER BY nmUsuario"
            glbNomeColunas = "[Código] [Usuário] [Nome]"
            glbTamanhoColunas = "7 20 40"
            supConsultaTabela("", Nothing)
            If String.IsNullOrWhiteSpace(glbItemSelect & "") Then
                supVoltaCampo(mskAutorizador)
            Else
                mskAutorizador.Tag = CStr(Val(glbItemSelect))
                mskAutorizador.Text = xxxRetorna_Usuario_nmUsuario(CInt(Val(mskAutorizador.Tag)))
                zzzHabilitaGrava()
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub mskFuncionarioGP_Enter()
        zzzControleAtivo(mskFuncionarioGP)
    End Sub

    ''' <summary>The GP employee's button reads the employee from GP again.</summary>
    Public Sub mskFuncionarioGP_ButtonClick()
        zzzCarregaFuncionarioGP()
    End Sub

    Public Sub mskLocalGP_Enter()
        zzzControleAtivo(mskLocalGP)
    End Sub

    ''' <summary>Enter in the filter rebuilds the tree with the users whose name has the text.</summary>
    Public Sub mskFiltro_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        If KeyCode = Keys.Enter Then sbbButtonBar_OutrosEventos(BOTAO_ATUALIZA)
    End Sub

    ''' <summary>Expiry in days: the number of days can be given and access can be blocked once expired.</summary>
    Public Sub optExpiraEm_Click()
        mskNrDiasExpiracao.Enabled = True
        chkBloqueiaAcesso.Enabled = True
        zzzHabilitaGrava()
    End Sub

    Public Sub optExpiraEm_Enter()
        zzzControleAtivo(optExpiraEm)
    End Sub

    ''' <summary>A password that never expires has no number of days, and access is blocked only when already expired.</summary>
    Public Sub optNuncaExpira_Click()
        mskNrDiasExpiracao.Text = ""
        mskNrDiasExpiracao.Enabled = False
        If Not chkExpirada.Value Then
            chkBloqueiaAcesso.Enabled = False
            chkBloqueiaAcesso.Value = 0
        End If
        zzzHabilitaGrava()
    End Sub

#End Region

#Region "Árvore"

    ''' <summary>
    ''' A user's node: its Tag is the user code, and it is shown (and its group opened) when the tree is filtered.
    ''' </summary>
    Private Sub zzzAjustaNode(ByVal parNode As Object, ByVal parUsuario As DAORecordset, ByVal parFiltrado As Boolean)
        parNode.Tag = parUsuario.Fields("cdUsuario").Value
        If parFiltrado Then parNode.Parent.Expanded = True
    End Sub

    ''' <summary>The popup offers what fits the node of key parKey: group commands on a group, user commands on a user.</summary>
    Private Sub zzzAjustaAcoesPopUp(ByVal parKey As String)
        Dim locGrupo As Boolean = parKey.StartsWith("Grupo: ")
        Dim locUsuario As Boolean = parKey.StartsWith("Usuário: ")

        mnuNovoUsuario.Enabled = locGrupo OrElse locUsuario
        mnuRemoverGrupoUsuarios.Visible = locGrupo
        mnuDuplicarGrupoUsuarios.Visible = locGrupo
        mnuRemoverUsuario.Visible = locUsuario
        mnuDuplicarUsuario.Visible = locUsuario
        mnuAlterarSenha.Visible = locUsuario
        mnuAssociarUsuarioGrupo.Visible = locUsuario
    End Sub

#End Region

#Region "Consultas"

    ''' <summary>The users that belong to no group.</summary>
    Private Function xxxRetorna_Usuarios_Sem_Grupo() As String
        Return "SELECT Usuario.cdUsuario, Usuario.nmUsuario, Usuario.NrDiasExpiracao, Usuario.dtExpiracaoAnterior, Usuario.nrCPFCGC" &
               " FROM Usuario" &
               " WHERE NOT EXISTS (SELECT cdUsuario FROM GrupoUsuarios_Usuario WHERE GrupoUsuarios_Usuario.cdUsuario = Usuario.cdUsuario)" &
               " ORDER BY Usuario.nmUsuario"
    End Function

    ''' <summary>The data that the user screen shows, for a user of no group (as the query of a grouped user).</summary>
    Private Function xxxRetorna_Consulta_Usuario_Sem_Grupo(ByVal parCdUsuario As Object) As String
        Return "SELECT Usuario.cdUsuario, Usuario.nmUsuario, Usuario.dsSenha, Usuario.nmCompletoUsuario," &
               " Usuario.nrCPFCGC, Usuario.nrMatricula, Usuario.dsEmail, Usuario.nrCelular, Usuario.nrDiasExpiracao," &
               " Usuario.dtExpiracaoAnterior, Usuario.inAcessoIntegrado, Usuario.inIntegradoAD," &
               " Usuario.nmUsuarioAcessoIntegrado, Usuario.sbImagem," &
               " Usuario.inIntegradoGP, Usuario.cdEmpresaGP, Usuario.cdMatriculaGP, Usuario.sqContratoGP," &
               " Usuario.inIntegradoGD, Usuario.dsTokenGD," &
               " Usuario.cdAutorizador, Usuario.cdArquivoTermo," &
               " Usuario.dsObservacoes, 0 AS cdGrupoUsuarios" &
               " FROM Usuario" &
               " WHERE Usuario.cdUsuario = " & CInt(Val(parCdUsuario))
    End Function

#End Region

End Class
