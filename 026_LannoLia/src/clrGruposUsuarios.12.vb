' Rebuilds the tree of user groups and their users from the database, and keeps the nodes that
' were expanded and the selected node across the rebuild. It also sets the integration checkboxes
' from the Parametros row. The authorization routine releases an expired user whose authorizer is
' the current user, then calls the rebuild again. The directory loader reads Active Directory
' users once into a cached container and clears that cache when it fails. The GP loader fills
' employee fields through zzzIntegraGP only when the GP checkbox is checked.
Imports VBLibrary
Imports VBLibrary.MSComctlLib
Imports PrilaLio

Partial Public Class clrGruposUsuarios
  Inherits SUControlador

  ''' <summary>
  ''' Clears and rebuilds the whole tree. Node keys are "Grupo: &lt;group name&gt;" for groups and
  ''' "Usuário: &lt;user name&gt;|&lt;group code&gt;" for users, so a user in two groups gets two
  ''' distinct nodes. Expanded keys and the selected key are saved before the clear and reapplied by
  ''' key at the end.
  ''' </summary>
  Private Sub zzzAtualiza()

    Dim Perfil_GruposUsuarios As New Generic.List(Of String)
    Dim lngItemSelecionado As String = ""

    Dim nodGrupo As Object
    Dim dbs As New clsContainer


    Try

      ' The refresh stops here when zzzGravacao returns False for the selected node, or when the
      ' save permission check on the next line fails.
      If Not zzzGravacao(tvwGruposUsuarios.SelectedItem) Then Return

      If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_GRAVA) Then Return

      Try
        ' The key stays empty when nothing is selected. An empty key makes the lookup near the end
        ' fail, and selection then falls back to the root.
        lngItemSelecionado = tvwGruposUsuarios.SelectedItem?.Key
      Catch
        'Permanece vazio
      End Try

      ' Expanded state is saved before Nodes.Clear, because the rebuilt nodes all start collapsed.
      For Each nodGrupo In tvwGruposUsuarios.Nodes
        If nodGrupo.Expanded Then
          Perfil_GruposUsuarios.Add(nodGrupo.Key)
        End If
      Next

      Dim Selecao, Sel As String
      Dim Filtrado As Boolean
      Dim rst, rst_Usuario As DAORecordset
      Dim pChave_Usuario_Node As Object

      Filtrado = Trim(mskFiltro.Text) <> ""

      'Inclui o Grupo na TreeView
      tvwGruposUsuarios.Nodes.Clear()
      tvwGruposUsuarios.Nodes.Add(, , "Grupos", "Grupos de usuários", "Grupo de Usuários")
      ' After the clear, the root is the first node added, so index 1 is the "Grupos" root.
      tvwGruposUsuarios.Nodes(1).Expanded = True

      'Lista os Grupos de Usuarios cadastrados
      Selecao = "SELECT cdGrupoUsuarios, nmGrupoUsuarios, inAdministrador" & _
                " FROM GrupoUsuarios" & _
                " ORDER BY nmGrupoUsuarios"

      If Not supConsultaSQL(Selecao, enuTipoBusca.BUSCA_INTERATIVA, Nothing, rst) Then
        Exit Sub
      End If

      Do While Not rst.EOF
        'Inclui o Grupo de Usuario na TreeView
        tvwGruposUsuarios.Nodes.Add("Grupos" _
              , TreeRelationshipConstants.tvwChild, "Grupo: " & rst.Fields("nmGrupoUsuarios").Value _
              , rst.Fields("nmGrupoUsuarios").Value _
              , If(rst.Fields("inAdministrador").Value, "Administradores", "Grupo de Usuários")).Tag = rst.Fields("cdGrupoUsuarios").Value

        rst.MoveNext()

      Loop

      rst.Close()


      'Carrega os usuários sem Grupo, caso exista
      Selecao = xxxRetorna_Usuarios_Sem_Grupo()

      ' The no-group node is added only when the query returns rows. Its Tag is 0 and its users
      ' get keys ending in "|0", which keeps them apart from users listed under real groups.
      If supExisteSQL(Selecao, enuTipoBusca.BUSCA_INTERATIVA, Nothing) Then
        'Inclui o Usuario Sem Grupo na TreeView
        tvwGruposUsuarios.Nodes.Add("Grupos" _
              , TreeRelationshipConstants.tvwChild, "Grupo: " & USUARIO_SEM_GRUPO, USUARIO_SEM_GRUPO, "Grupo de Usuários").Tag = 0

        If Not supConsultaSQL(Selecao, enuTipoBusca.BUSCA_INTERATIVA, Nothing, rst_Usuario) Then Exit Sub

        Do While Not rst_Usuario.EOF

          'Acerta os itens do nó do usuário
          pChave_Usuario_Node = tvwGruposUsuarios.Nodes.Add("Grupo: " & USUARIO_SEM_GRUPO _
                , TreeRelationshipConstants.tvwChild, "Usuário: " & rst_Usuario.Fields("nmUsuario").Value & "|" & 0 _
                , rst_Usuario.Fields("nmUsuario").Value _
                , "Usuário")

          Call zzzAjustaNode(pChave_Usuario_Node, rst_Usuario, Filtrado)

          rst_Usuario.MoveNext()

        Loop

        rst_Usuario.Close()

      End If


      ' A pending "CPF:" request is moved out of the global and the global is cleared, so it is
      ' used only once. For example, "CPF:12345678901" sets SelecionarCPF to "12345678901".
      If supTextoInicia(modTALMERIA.glbItemSelect & "", "CPF:") Then
        SelecionarCPF = Mid(modTALMERIA.glbItemSelect, 5)
        modTALMERIA.glbItemSelect = VB6VariantMethods.Null6
      End If


      'Inclui o cliente nos grupos previamente cadastrados
      Selecao = "SELECT Usuario.cdUsuario"
      Selecao = Selecao & " , Usuario.nmUsuario"
      Selecao = Selecao & " , Usuario.NrDiasExpiracao"
      Selecao = Selecao & " , Usuario.dtExpiracaoAnterior"
      Selecao = Selecao & " , Usuario.nrCPFCGC"
      Selecao = Selecao & " , GrupoUsuarios.inAdministrador"
      Selecao = Selecao & " , GrupoUsuarios.cdGrupoUsuarios"
      Selecao = Selecao & " , GrupoUsuarios.nmGrupoUsuarios"
      Selecao = Selecao & " FROM Usuario, GrupoUsuarios, GrupoUsuarios_Usuario"
      Selecao = Selecao & " WHERE Usuario.cdUsuario = GrupoUsuarios_Usuario.cdUsuario"
      Selecao = Selecao & " AND GrupoUsuarios.cdGrupoUsuarios = GrupoUsuarios_Usuario.cdGrupoUsuarios"

      ' The filter is trimmed, its apostrophes are doubled, and it matches either the short or the
      ' full name anywhere in the text. For example, "ana" becomes LIKE '%ana%'.
      If Filtrado Then
        Selecao = Selecao & " AND (Usuario.nmUsuario LIKE '%" & supDuplicaApostrofo(Trim(mskFiltro.Text)) & "%'"
        Selecao = Selecao & " OR Usuario.nmCompletoUsuario LIKE '%" & supDuplicaApostrofo(Trim(mskFiltro.Text)) & "%')"
      End If

      Selecao = Selecao & " ORDER BY Usuario.nmUsuario"

      If Not supConsultaSQL(Selecao, enuTipoBusca.BUSCA_INTERATIVA, Nothing, rst_Usuario) Then
        Exit Sub
      End If

      Do While Not rst_Usuario.EOF
        'Inclui o Usuario na TreeView
        pChave_Usuario_Node = tvwGruposUsuarios.Nodes.Add("Grupo: " & rst_Usuario.Fields("nmGrupoUsuarios").Value _
                          , TreeRelationshipConstants.tvwChild, "Usuário: " & rst_Usuario.Fields("nmUsuario").Value & "|" & rst_Usuario.Fields("cdGrupoUsuarios").Value _
                          , rst_Usuario.Fields("nmUsuario").Value _
                          , If(rst_Usuario.Fields("inAdministrador").Value, "Administrador", "Usuário"))

        'Recupera a chave do nó caso o CPF seja encontrado
        If Not glfJaSelecionouCPF _
          AndAlso Not String.IsNullOrEmpty(SelecionarCPF) _
          AndAlso Not supIsNull(rst_Usuario.Fields("nrCPFCGC")) _
          AndAlso VB6Methods.Format6(rst_Usuario.Fields("nrCPFCGC").Value, "00000000000", 0, 0) = SelecionarCPF Then

          glfJaSelecionouCPF = True
          lngItemSelecionado = pChave_Usuario_Node.Key

        End If

        Call zzzAjustaNode(pChave_Usuario_Node, rst_Usuario, Filtrado)

        rst_Usuario.MoveNext()

      Loop

      rst_Usuario.Close()


      'Parâmetros de controle de acesso e integração
      Selecao = "SELECT TOP 1 inAcessoIntegrado, inIntegradoAD, inIntegradoGP FROM Parametros"

      If Not dbs.LoadFromSQL(Selecao, Nothing, enuTipoBusca.BUSCA_INTERATIVA, False) Then Exit Sub

      ' The abs value of 1 enables a checkbox, and a value of 2 ticks it. So 1 or -1 gives enabled
      ' and unticked, 2 gives disabled and ticked, and 0 gives disabled and unticked. The raw
      ' value is kept in Tag.
      If Not dbs.EOF() Then
        chkInAcessoIntegrado.Enabled = dbs.Fields("inAcessoIntegrado").AsBoolean
        chkInIntegradoAD.Enabled = (VB6Methods.Abs6(dbs.Fields("inIntegradoAD").AsInteger) = 1)
        chkInIntegradoAD.Tag = dbs.Fields("inIntegradoAD").AsInteger
        chkInIntegradoAD.Value = If(chkInIntegradoAD.Tag = 2, 1, 0)
        chkInIntegradoGP.Enabled = (VB6Methods.Abs6(dbs.Fields("inIntegradoGP").AsInteger) = 1)
        chkInIntegradoGP.Tag = dbs.Fields("inIntegradoGP").AsInteger
        chkInIntegradoGP.Value = If(chkInIntegradoGP.Tag = 2, 1, 0)
        Call zzzHabilitaDesabilitaUsuarioIntegrado()
      End If

      'chkInIntegradoGD  Desliga o checkbox do usuario
      chkInIntegradoGD.Checked = False

      'Modifica Gravação
      chkInIntegradoGD.Enabled = zzzIntegradoGD()

      chkInIntegradoGD.Tag = ""

      If Not supAmbienteDesktop() Then
        HabilitaGravacaoWeb = False
      End If


      ' Each rebuild leaves the save button disabled.
      sbbButtonBar.Buttons.Item(BOTAO_GRAVA).Enabled = False

      ' A saved key may no longer exist, for example when the filter hides a group's users. The
      ' Catch skips such keys without failing the refresh.
      For Each Sel In Perfil_GruposUsuarios
        Try
          tvwGruposUsuarios.Nodes(Sel).Expanded = True
        Catch
          'Não expande
        End Try
      Next

      Try
        ' If the saved key is missing, the lookup throws and selection falls back to the root.
        nodGrupo = tvwGruposUsuarios.Nodes(lngItemSelecionado)
      Catch
        'Permanece a raiz
        nodGrupo = tvwGruposUsuarios.Nodes("Grupos")
      End Try

      'Nó selecionado
      If supAmbienteDesktop() Then
        Call nodGrupo.EnsureVisible()
        nodGrupo.Selected = True
      Else
        ' On the web path, the first node (the root) is used when no node was found.
        If nodGrupo Is Nothing Then
          nodGrupo = tvwGruposUsuarios.Nodes(1)
        End If
        Me.tvwGruposUsuarios.SelectedItem = nodGrupo
      End If

      ' Runs the same node-click handling a user click would, on the node chosen above.
      Call tvwGruposUsuarios_NodeClick(nodGrupo)

    Catch ex As Exception

      If supTrataErro(Err, "") Then Stop

    End Try

  End Sub

  Private Function zzzAutenticacaoCPF() As Boolean
    Return CBool(supRetornaPropriedade("AutenticacaoCPF", False))
  End Function

  ''' <summary>
  ''' Lists users whose authorizer is the current user, whose nrDiasExpiracao is negative, and whose
  ''' dtExpiracaoAnterior plus that many days has passed. For example, -30 days makes a user
  ''' eligible 30 days after dtExpiracaoAnterior. A user without an attached term (cdArquivoTermo 0)
  ''' is refused.
  ''' </summary>
  Private Sub zzzAutorizacao()

    Try

      Dim pSelecao, pItemSelect, pUsuario As String
      Dim pcdUsuario, pcdArquivoTermo As Integer
      Dim pInTransacao As Boolean

      glbConnect = glbDataBaseODBC.Connect
      glbTituloConsulta = "Liberação de Usuário"
      glbMensagemConsulta = "Não há usuários a serem liberados."
      glbCampo = "cdUsuario nmUsuario nmCompletoUsuario dsStatusTermo"
      glbNomeColunas = "[Código] [Nome Abreviado] [Nome Completo] [Status do Termo]"
      glbTamanhoColunas = "6 24 35 15"
      ' The return columns are read back in this order by the three supRetiraRetorno calls: code,
      ' short name, term file.
      glbRetorno = "cdUsuario nmUsuario cdArquivoTermo"

      pSelecao = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario, cdArquivoTermo"
      pSelecao = pSelecao & " , CASE WHEN cdArquivoTermo > 0 THEN 'Anexado' ELSE 'Não anexado' END AS dsStatusTermo"
      pSelecao = pSelecao & " FROM Usuario"
      pSelecao = pSelecao & " WHERE cdAutorizador = " & CInt(glbCdUsuario)
      pSelecao = pSelecao & " AND ("
      pSelecao = pSelecao & "   dtExpiracaoAnterior + ABS(nrDiasExpiracao) <= GETDATE()"
      pSelecao = pSelecao & "   AND nrDiasExpiracao < 0"
      pSelecao = pSelecao & " )"

      Call supConsultaTabela2("", pSelecao, 8250, Nothing)

      If glbItemSelect <> "" Then
        pcdUsuario = supRetiraRetorno()
        pUsuario = supRetiraRetorno()
        pcdArquivoTermo = Val(supRetiraRetorno())
        glbItemSelect = VB6VariantMethods.Null6

        If pcdArquivoTermo = 0 Then
          supSMsgBox("Não é possível liberar o acesso ao sistema enquanto não for anexado o Termo de Responsabilidade ao cadastro do usuário.", MsgBoxStyle.Exclamation)
          Exit Sub
        End If

        pItemSelect = String.Format("Confirma a liberação de acesso do usuário {0}?", pUsuario)

        If supFMsgBox(pItemSelect, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, MsgBoxResult.No) = _
          MsgBoxResult.Yes Then

          ' A transaction is begun, committed or rolled back here only when none was already open,
          ' so an outer transaction keeps control of commit and rollback.
          pInTransacao = glbInTransacao

          If Not pInTransacao Then
            Call supBeginTrans()
          End If

          ' Setting nrDiasExpiracao to 0 and clearing dtExpiracaoAnterior means the user no longer
          ' matches the listing query above.
          pSelecao = "UPDATE Usuario SET"
          pSelecao = pSelecao & "  nrDiasExpiracao = 0"
          pSelecao = pSelecao & ", dtExpiracaoAnterior = NULL"
          pSelecao = pSelecao & " WHERE cdUsuario = " & pcdUsuario

          If Not supExecutaSQL(pSelecao, enuTipoBusca.BUSCA_INTERATIVA, Nothing) Then
            If Not pInTransacao Then
              Call supRollback()
            End If
            Exit Sub
          End If

          pItemSelect = "Tipo de serviço: Liberação de acesso de usuário" & vbNewLine
          pItemSelect = pItemSelect & "Usuário: " & pcdUsuario & vbNewLine
          pItemSelect = pItemSelect & "Nome abreviado: " & pUsuario
          pItemSelect = supDuplicaApostrofo(pItemSelect)

          ' The log entry is part of the same transaction, so a failed log write also rolls back
          ' the update when this routine owns the transaction.
          If Not supLogAtualizacao("GruposUsuarios", pItemSelect) Then
            If Not pInTransacao Then
              Call supRollback()
            End If
            Exit Sub
          End If

          If Not pInTransacao Then
            Call supCommitTrans()
          End If

          ' The tree is rebuilt only after a confirmed and committed release.
          Call zzzAtualiza()

        End If

      End If

    Catch ex As Exception

      If supTrataErro(Err, "") Then Stop

    End Try

  End Sub
  ''' <summary>
  ''' Returns True without querying when glfDadosAD is already loaded, so the directory is read at
  ''' most once while the cache holds. On any error the cache is set to Nothing, so the next call
  ''' tries again.
  ''' </summary>
  Private Function zzzCarregaDadosAD() As Boolean

    Dim pConnection As Object = Nothing
    Dim pCommand As Object = Nothing
    Dim pRootDirectory As String = ""
    Dim pSql As String = ""
    Dim pRecordset As Object = Nothing

    Try

      ' The return value is set before the cache check, so an early exit on a loaded cache still
      ' reports success.
      zzzCarregaDadosAD = True

      If glfDadosAD IsNot Nothing Then Exit Function

      'Coloca o mouse como ampulheta
      supMouseHourglass()

      ' The LDAP query is rooted at the domain's defaultNamingContext read from rootDSE. The query
      ' runs through the ADsDSOObject OLE DB provider.
      pRootDirectory = GetObject("LDAP://rootDSE", Nothing).Get("defaultNamingContext")
      pConnection = VB6Methods.CreateObject6("ADODB.Connection", "")
      pConnection.Provider = "ADsDSOObject"
      pConnection.Open("Active Directory Provider")

      pCommand = VB6Methods.CreateObject6("ADODB.Command", "")
      pCommand.ActiveConnection = pConnection

      'Mude o PageSize para um valor diferente será necessário:
      pCommand.Properties("Page Size") = 1000

      'pSql to query for all user objects under root directory

      pSql = "SELECT sAMAccountName, displayName, userPrincipalName, distinguishedName, UserAccountControl"
      pSql = pSql & " FROM 'LDAP://" & pRootDirectory & "'"

      pSql = pSql & " WHERE objectCategory = 'user'"
      pSql = pSql & " ORDER BY displayName"

      pCommand.CommandText = pSql
      glbSQL = pSql
      pRecordset = pCommand.Execute

      glfDadosAD = New clsContainer
      glfDadosAD.AddField("sAMAccountName", enuContainerDataType.enuString)
      glfDadosAD.AddField("displayName", enuContainerDataType.enuString)
      glfDadosAD.AddField("userPrincipalName", enuContainerDataType.enuString)
      glfDadosAD.AddField("UserAccountControl", enuContainerDataType.enuString)

      Do While Not pRecordset.EOF

        ' Entries without an account name or a display name are skipped.
        If pRecordset.Fields("sAMAccountName").Value & "" <> "" _
            And pRecordset.Fields("displayName").Value & "" <> "" Then

          Dim pUserAccountControl As Integer

          pUserAccountControl = Val(pRecordset.Fields("UserAccountControl").Value & "")

          glfDadosAD.Insert()

          glfDadosAD.Fields("sAMAccountName").AsString = pRecordset.Fields("sAMAccountName").Value & ""
          glfDadosAD.Fields("displayName").AsString = pRecordset.Fields("displayName").Value & ""
          glfDadosAD.Fields("userPrincipalName").AsString = pRecordset.Fields("userPrincipalName").Value & ""
          ' Only the values 512 and 66048 leave this column empty. Every other value is stored as
          ' "Desativado", including 0, which is what Val gives for an empty or non-numeric field.
          glfDadosAD.Fields("UserAccountControl").AsString = If(pUserAccountControl = 512 Or pUserAccountControl = 66048, "", "Desativado")

        End If

        pRecordset.MoveNext()

      Loop

      pRecordset.Close()
      pConnection.Close()

      Call supMouseDefault()

      Return True

    Catch ex As Exception

      glfDadosAD = Nothing
      zzzFechaRecordset(pRecordset)
      zzzFechaRecordset(pConnection)
      Call supMouseDefault()
      supSMsgBox("Não foi possível consultar os dados no Active Directory.", MsgBoxStyle.Exclamation)
      zzzCarregaDadosAD = False

    End Try

  End Function

  ''' <summary>
  ''' Returns False without any call unless the GP checkbox is ticked. The request container sends
  ''' operation "RetornaFuncionario" with the company, registration and contract values held in
  ''' glfCdEmpresaGP, glfCdMatriculaGP and glfSqContratoGP.
  ''' </summary>
  Private Function zzzCarregaFuncionarioGP() As Boolean

    Dim dbsIN, dbsOUT As clsContainer

    Try
      If chkInIntegradoGP.Value <> 1 Then Return False

      dbsIN = New clsContainer
      dbsOUT = New clsContainer

      dbsIN.Fields("Operacao").AsString = "RetornaFuncionario"
      dbsIN.Fields("cdEmpresa").AsInteger = glfCdEmpresaGP
      dbsIN.Fields("cdMatricula").AsInteger = glfCdMatriculaGP
      dbsIN.Fields("sqContrato").AsInteger = glfSqContratoGP

      If Not zzzIntegraGP(dbsIN, dbsOUT) Then
        ' On failure, the message shown comes from the "Erro" field of the response container.
        supSMsgBox(dbsOUT.Fields("Erro").AsString, MsgBoxStyle.Exclamation)
        Return False
      End If

      mskFuncionarioGP.Text = dbsOUT.Fields("nmPessoa").AsString
      mskLocalGP.Text = dbsOUT.Fields("dsLocal").AsString
      ' The returned document number and the registration number are kept in Tags, not shown as
      ' text.
      mskNrCNPJCPF.Tag = dbsOUT.Fields("nrCNPJCPF").AsString
      mskNrMatricula.Tag = CStr(glfCdMatriculaGP)

      ' This runs only after the response fields and Tags have been filled.
      Call zzzVerificaSincroniaGP()

      Return True

    Catch ex As Exception
      If supTrataErro(Err, "") Then Stop
      Return False
    End Try

  End Function

End Class
