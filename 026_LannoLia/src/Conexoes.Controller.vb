' Drives a form that lists SQL Server sessions from master.dbo.sysprocesses joined to
' sysdatabases. It groups them in a tree by database and then host, shows a session's details when
' clicked, and lets administrators end checked sessions with KILL. sbbButtonBar_Consulta runs the
' query, creates group nodes through zzzObtemNodePai, and stores each session's fields in the node
' Tag as one semicolon-joined string. NodeClick and zzzDesconecta split that Tag again using the
' COL_ indices. The shared glfConexoes supplies the registered databases and the script
' operations, so it must be assigned before the form loads. Desktop and non-desktop environments
' differ in icons, log output and how a script file is chosen.
Imports VBLibrary

Public Class clrConexoes
  Inherits SUControlador

  '---------------------------------------------------------------------------------------- Atributos de classe
  Private Const TOTAL_ITENS As Short = 10
  ''' <summary>
  ''' Positions of each session field in the wValores array and in the semicolon-separated node Tag.
  ''' Writer and readers must agree, so changing one index changes the layout for all of them.
  ''' TOTAL_ITENS is the array's upper bound, so wValores has 11 slots (0 to 10).
  ''' </summary>
  Private Const COL_SPID As Short = 0
  Private Const COL_LOGINAME As Short = 1
  Private Const COL_HOSTNAME As Short = 2
  Private Const COL_PROGRAM_NAME As Short = 3
  Private Const COL_LOGIN_TIME As Short = 4
  Private Const COL_LAST_BATCH As Short = 5
  Private Const COL_STATUS As Short = 6
  Private Const COL_NAME As Short = 7
  Private Const COL_HOSTPROCESS As Short = 8
  Private Const USUARIO_SISTEMA As Short = 9

  ''' <summary>
  ''' Shared by every instance. Form_Load reads its Conexoes container, so it has to be set before
  ''' the form is loaded.
  ''' </summary>
  Friend Shared glfConexoes As clsConexoes
  Friend Shared glfDesenvolvimento As Boolean

  Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
  Public WithEvents picDetalhesProcesso As PrilaLio.ISUPictureBox
  Public WithEvents chkApenasBloqueantes As PrilaLio.ISUCheckBox
  Public WithEvents chkApenasEsteSistema As PrilaLio.ISUCheckBox
  Public WithEvents tvwProcessos As PrilaLio.ISUTreeView
  Public WithEvents txtLog As PrilaLio.ISUTextBox
  Public WithEvents lblUsuario As PrilaLio.ISULabel
  Public WithEvents lblAcesso As PrilaLio.ISULabel
  Public WithEvents lblHost As PrilaLio.ISULabel
  Public WithEvents lblDatabase As PrilaLio.ISULabel
  Public WithEvents lblEstado As PrilaLio.ISULabel
  Public WithEvents lblUltimaExecucao As PrilaLio.ISULabel
  Public WithEvents lblUsuarioSistema As PrilaLio.ISULabel
  Public WithEvents fraWDetalhamento As PrilaLio.ISUFrame
  Public WithEvents fraWObterArquivoScript As PrilaLio.ISUFrame
  Public WithEvents mskWObterArquivoScript As PrilaLio.ISUMask
  Public WithEvents cmdWFechaArquivoScript As PrilaLio.ISUCommandButton
  Public WithEvents cmdWProcessaArquivoScript As PrilaLio.ISUCommandButton

  '---------------------------------------------------------------------------------------- Propriedades privadas
  Private ReadOnly Property IconeComputador As Object
    Get
      ' Desktop tree views take image-list indexes, while the other environment takes icon names.
      ' The same split applies to the other two icon properties.
      If supAmbienteDesktop() Then
        IconeComputador = 1
      Else
        IconeComputador = "desktop_windows"
      End If
    End Get
  End Property

  Private ReadOnly Property IconeDatabase As Object
    Get
      If supAmbienteDesktop() Then
        IconeDatabase = 2
      Else
        IconeDatabase = "storage"
      End If
    End Get
  End Property

  Private ReadOnly Property IconeEngrenagem As Object
    Get
      If supAmbienteDesktop() Then
        IconeEngrenagem = 3
      Else
        IconeEngrenagem = "data_usage"
      End If
    End Get
  End Property

  '---------------------------------------------------------------------------------------- Construtores e destruidores
  Public Sub New(ByVal parForm As PrilaLio.ISUForm)
    MyBase.New(parForm)

  End Sub

  '---------------------------------------------------------------------------------------- Funções e Sub privadas
  Private Sub zzzChecaFilhos( _
    ByVal parNode As Object _
  )
    Dim wFilho As Object
    Dim i As Short

    ' Copies the node's Checked state to every descendant, depth first. It walks each child's
    ' sibling chain through Next, Children times. Checking a database node therefore checks its
    ' hosts and all their sessions.
    If parNode.Children <> 0 Then
      wFilho = parNode.Child
      For i = 1 To parNode.Children
        wFilho.Checked = parNode.Checked
        zzzChecaFilhos(wFilho)
        wFilho = wFilho.Next
      Next
    End If
  End Sub

  Private Sub zzzDesconecta()
    Dim wNode As Object
    Dim wSelecionado As Boolean
    Dim wContemErro As Boolean
    Dim wDadosNode() As String

    Try
      'Verifica se alguma conexão foi selecionada
      For Each wNode In tvwProcessos.Nodes
        If wNode.Checked Then
          wSelecionado = True
          Exit For
        End If
      Next

      If Not wSelecionado Then
        supSMsgBox("Nenhuma conexão foi selecionada.", vbInformation)
        Exit Sub
      End If

      If supFMsgBox("ATENÇÃO! Essa operação irá encerrar todas as conexões selecionadas. Deseja continuar?", vbYesNo + vbExclamation + vbDefaultButton2, 0) = vbNo Then
        Exit Sub
      End If

      'Tenta matar os processos selecionados
      For Each wNode In tvwProcessos.Nodes
        If wNode.Checked Then
          ' Only database and host group nodes have keys starting with "[R]", because session
          ' nodes get a GUID key. Group nodes are just unchecked, never killed.
          If InStr(wNode.Key, "[R]") <> 0 Then
            wNode.Checked = False
          Else
            wDadosNode = VB6Methods.Split6(wNode.Tag, ";", -1, CompareMethod.Binary)

            ' Requires at least 9 fields (indices 0 to 8) before reading the SPID. A Tag with
            ' fewer fields leaves the node checked and untouched.
            If VB6ArrayMethods.UBound6(wDadosNode, 1) >= COL_HOSTPROCESS Then
              ' A failed KILL keeps the node checked and paints it red so the user can see it. A
              ' successful one unchecks it and restores the normal text color.
              If Not xxxKill(wDadosNode(COL_SPID)) Then
                If supAmbienteDesktop() Then
                  ' On desktop, each error is appended at the end of the log. Otherwise the log
                  ' text is replaced, so only the last error remains.
                  CObj(txtLog).SelStart = VB6Methods.Len6(txtLog.Text)
                  CObj(txtLog).SelText = Err.Description & vbNewLine
                Else
                  txtLog.Text = Err.Description & vbNewLine
                End If
                wContemErro = True
                wNode.ForeColor = Color.Red
                wNode.EnsureVisible()
              Else
                wNode.Checked = False
                wNode.ForeColor = SystemColors.WindowText
              End If
            End If
          End If
        End If
      Next

      If wContemErro Then
        If supFMsgBox("Um ou mais conexões não puderam ser encerradas. Deseja visualizar o log de execução?", vbYesNo + vbExclamation, 0) = vbYes Then
          txtLog.Visible = True
          If supAmbienteDesktop() Then
            CObj(txtLog).ZOrder(0)
          End If

          ' While the log is on top, Consulta and Desconecta are disabled. Limpa turns Consulta
          ' back on.
          sbbButtonBar.Buttons("Consulta").Enabled = False
          sbbButtonBar.Buttons("Desconecta").Enabled = False
        End If
      Else
        supSMsgBox("Todas as conexões selecionadas foram encerradas com sucesso.", vbInformation)
      End If

    Catch
      ' When supTrataErro returns True, Stop breaks into the debugger. The same pattern ends every
      ' handler in this class.
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Private Sub zzzExecutaScript()
    ' Desktop opens the script runner directly from the menu. Elsewhere the details frame is
    ' disabled and the frame asking for a script file is shown. That frame is handled by
    ' cmdWProcessaArquivoScript_Click and cmdWFechaArquivoScript_Click.
    If supAmbienteDesktop() Then
      glfConexoes.AbreExecutaScript(sbbButtonBar.Menu)
    Else
      fraWDetalhamento.Enabled = False
      fraWObterArquivoScript.Visible = True
    End If
  End Sub

  Private Sub zzzGeraScript()
    Dim wContGeradorScript As clrGeradorScript

    Try
      wContGeradorScript = supInicializaFormModal(Of frmGeradorScript, clrGeradorScript)()
      ' The generator form gets the shared connections only while it is open. The reference is
      ' cleared after the modal call returns.
      wContGeradorScript.Conexoes = glfConexoes

      supAbreFormModal(wContGeradorScript, "", True)
      wContGeradorScript.Conexoes = Nothing
    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Concatenates one field from every row of the container, putting the delimiter only between
  ''' values. For example, Database values A and B with delimiter "', '" give "A', 'B". An empty
  ''' container gives "". The container is left positioned at EOF.
  ''' </summary>
  Private Function zzzJuntaCampoContainer( _
    ByVal parContainer As clsContainer, _
    ByVal parCampo As String, _
    ByVal parDelimitador As String _
  ) As String
    zzzJuntaCampoContainer = ""
    parContainer.MoveFirst()
    Do While Not parContainer.EOF
      If zzzJuntaCampoContainer <> "" Then
        zzzJuntaCampoContainer = zzzJuntaCampoContainer & parDelimitador
      End If
      zzzJuntaCampoContainer = zzzJuntaCampoContainer & parContainer.FieldByName(parCampo).AsString
      parContainer.MoveNext()
    Loop
  End Function

  Private Function zzzObtemNodePai( _
    ByVal parDbName As String, _
    ByVal parHostName As String _
  ) As String
    Dim wNode As Object
    Dim wNodeKeyBase As String
    Dim wNodeKey As String
    Dim wJaAdicionou As Boolean

    ' Group keys are "[R]" plus the database name for the root node, and "[R]db.host" for the host
    ' under it. For example, database Vendas and host PC01 give "[R]Vendas" and "[R]Vendas.PC01".
    wNodeKeyBase = "[R]" & parDbName
    wNodeKey = "[R]" & parDbName & "." & parHostName
    ' An existing host node is reused immediately. Otherwise the loop records whether the database
    ' root already exists, so neither key is added twice.
    For Each wNode In tvwProcessos.Nodes
      If wNode.Key = wNodeKey Then
        Return wNodeKey
      ElseIf wNode.Key = wNodeKeyBase Then
        wJaAdicionou = True
      End If
    Next

    If Not wJaAdicionou Then
      wNode = tvwProcessos.Nodes.Add(, , wNodeKeyBase, parDbName, IconeDatabase)
    End If

    ' The host node is always created under the database root here, since reaching this line means
    ' the host key was not found.
    wNode = tvwProcessos.Nodes.Add(wNodeKeyBase, MSComctlLib.TreeRelationshipConstants.tvwChild, wNodeKey, parHostName, IconeComputador)

    If supAmbienteDesktop() Then
      wNode.EnsureVisible()
    End If

    zzzObtemNodePai = wNodeKey
  End Function

  Private Function zzzRetornaUsuarioSistema( _
    ByVal parlogin_time As String, _
    ByVal parHostName As String, _
    ByVal parhostprocess As String _
  ) As String

    '----------------------------------------------------------- Declaração de variáveis
    Dim wCont As New clsContainer
    Dim wDadosAcessoLIKE As String

    '----------------------------------------------------------- Inicialização de variáveis
    wDadosAcessoLIKE = ""

    '----------------------------------------------------------- Processamento
    Try
      ' Builds a LIKE pattern that matches ";host;hostprocess;" anywhere in dsDadosAcesso. For
      ' example, host PC01 with process 4321 gives "%;PC01;4321;%".
      wDadosAcessoLIKE = "%"
      wDadosAcessoLIKE = wDadosAcessoLIKE & ";" & parHostName
      wDadosAcessoLIKE = wDadosAcessoLIKE & ";" & parhostprocess
      wDadosAcessoLIKE = wDadosAcessoLIKE & ";%"

      If Not xxxConsulta_Usuario(wDadosAcessoLIKE, wCont) Then
        Exit Function
      End If

      ' Only the first matching row is used. With no row, or a failed query, the result is left
      ' unset, and the caller's Trim turns that into an empty string.
      If Not wCont.EOF Then
        zzzRetornaUsuarioSistema = wCont.FieldByName("nmUsuario").AsString & " - " & wCont.FieldByName("nmCompletoUsuario").AsString
      End If

    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Function

  '---------------------------------------------------------------------------------------- Funções públicas
  Public Sub cmdWFechaArquivoScript_Click()
    '#Semantics: @eventhandler(clickede, cmdWFechaArquivoScript)

    fraWObterArquivoScript.Visible = False
    ' Re-enables the details frame that zzzExecutaScript disabled while the file prompt was shown.
    fraWDetalhamento.Enabled = True
  End Sub

  Public Sub cmdWProcessaArquivoScript_Click()
    '#Semantics: @eventhandler(clickede, cmdWProcessaArquivoScript)

    Dim wDatabase As String
    Dim wUsuario As String
    Dim wHostName As String
    Dim wApplicationName As String
    Dim wSenha As String
    Dim wRefazerInventario As Boolean

    wApplicationName = ""
    wUsuario = ""
    wHostName = ""
    wDatabase = ""
    wSenha = ""
    wRefazerInventario = False

    Try
      ' Stops without further action when no file name is entered.
      If Not supCampoPreenchido(mskWObterArquivoScript) Then
        Exit Sub
      End If

      ' If the file cannot be read, the prompt stays open. Otherwise the host, database, user and
      ' password taken from it are passed on. The application name is empty and inventory redo is
      ' False.
      If Not glfConexoes.LerArquivoScript(mskWObterArquivoScript.Text, wHostName, wDatabase, wUsuario, wSenha) Then
        Exit Sub
      End If

      glfConexoes.ProcessaArquivoScript( _
                            sbbButtonBar.Menu, _
                            wUsuario, _
                            mskWObterArquivoScript.Text, _
                            wHostName, _
                            wDatabase, _
                            wApplicationName, _
                            wSenha, _
                            wRefazerInventario _
                          )

      fraWDetalhamento.Enabled = True
      fraWObterArquivoScript.Visible = False
      mskWObterArquivoScript.Text = String.Empty
      supVoltaCampo(chkApenasEsteSistema)
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Public Sub Form_Load()
    Dim wContainerDataBase As clsContainer
    Dim wExisteDataBaseConexoes As Boolean
    Try
      'Imagem dos botões
      supAtribuiIcone(Form)

      'Permissão dos elementos
      supAtribuiPermissaoBotoes(Form)

      'Centraliza form
      supCentralizaForm(Form)

      'Permissao para executar script somente disponível para conexões cadastradas
      wContainerDataBase = glfConexoes.Conexoes
      ' Script execution is offered only when there is at least one registered connection. When
      ' there are more than one, any row with an empty Nome hides it. A single connection is
      ' accepted without checking Nome.
      wExisteDataBaseConexoes = (wContainerDataBase.Count > 0)

      If wContainerDataBase.Count > 1 Then
        wContainerDataBase.MoveFirst()
        Do While Not wContainerDataBase.EOF
          If wContainerDataBase.FieldByName("Nome").AsString = "" Then
            wExisteDataBaseConexoes = False
          End If
          wContainerDataBase.MoveNext()
        Loop
      End If

      sbbButtonBar.Buttons("Executa Script").Visible = wExisteDataBaseConexoes

      ' Generating scripts additionally needs the shared development flag and the domain check.
      sbbButtonBar.Buttons("Gera Script").Visible = _
        wExisteDataBaseConexoes And _
        glfDesenvolvimento And _
        supDominioJalbeniaOuDesenvolvimento()

      'Permissão para desconectar processos somente para administradores
      sbbButtonBar.Buttons("Desconecta").Visible = supUsuarioAdministrador(0)

      'Inicializa os elementos do form
      supLimpaForm(Form)
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Friend Sub MostraJanela()
    Try
      'Janela de consulta é sempre não-modal e deve possibilitar a consulta de diversas tabelas
      'Desta forma, não pode ser declarada como modal
      If supAmbienteDesktop() Then
        ' Nothing is shown here outside the desktop environment.
        CObj(Form).Show(VBRUN.FormShowConstants.Modeless)
      End If
    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Public Sub sbbButtonBar_Consulta()
    '#Semantics: @eventhandler(click, sbbButtonBar.Buttons.Consulta)

    Dim wCont As New clsContainer
    Dim wObterApenasBloqueantes, wApenasEsteSistema As Boolean
    Dim wDataBaseFields As String = ""
    Dim wObjNode As Object
    ' Indices 0 to 10 exist, but only 0 to 9 are filled, so the joined Tag always has 11 fields
    ' and the last one is empty.
    Dim wValores(TOTAL_ITENS) As String

    Try
      'Oculta o painel de dados sobre o processo
      picDetalhesProcesso.Visible = False

      'Obtém informações do formulário
      wObterApenasBloqueantes = (chkApenasBloqueantes.Value = 1)
      wApenasEsteSistema = (chkApenasEsteSistema.Value = 1)

      'Obtém o lista de dbs para montar o SQL. Faz-se necessário, pois um mesmo SET não pode identificar dbs distintos
      wDataBaseFields = "'" & zzzJuntaCampoContainer(glfConexoes.Conexoes, "Database", "', '") & "'"

      'Remove itens da treeview
      tvwProcessos.Nodes.Clear()
      tvwProcessos.SelectedItem = Nothing
      ' Checkboxes appear only in "this system" mode, which is also the only mode where Desconecta
      ' is enabled.
      tvwProcessos.CheckBoxes = wApenasEsteSistema

      'Executa consulta
      If Not xxxConsulta_sysprocesses_IJ_sysdatabases( _
        wObterApenasBloqueantes, wApenasEsteSistema, wDataBaseFields, wCont _
      ) Then
        Exit Sub
      End If

      'Exibe resultado
      Do While Not wCont.EOF
        wValores(COL_SPID) = wCont.FieldByName("spid").TrimString
        wValores(COL_LOGINAME) = wCont.FieldByName("loginame").TrimString
        wValores(COL_HOSTNAME) = wCont.FieldByName("hostname").TrimString
        wValores(COL_PROGRAM_NAME) = wCont.FieldByName("program_name").TrimString
        wValores(COL_LOGIN_TIME) = wCont.FieldByName("login_time").TrimString
        wValores(COL_LAST_BATCH) = wCont.FieldByName("last_batch").TrimString
        wValores(COL_STATUS) = wCont.FieldByName("status").TrimString
        wValores(COL_NAME) = wCont.FieldByName("name").TrimString
        wValores(COL_HOSTPROCESS) = wCont.FieldByName("hostprocess").TrimString
        ' Looks up the application user behind the session by host and client process id. This
        ' runs one extra query per session row.
        wValores(USUARIO_SISTEMA) = Trim(zzzRetornaUsuarioSistema( _
          wValores(COL_LOGIN_TIME), _
          wValores(COL_HOSTNAME), _
          wValores(COL_HOSTPROCESS) _
        ))

        ' Each session gets a fresh GUID key, which never contains "[R]". That is how other
        ' methods tell sessions apart from group nodes.
        wObjNode = tvwProcessos.Nodes.Add( _
          zzzObtemNodePai(wValores(COL_NAME), wValores(COL_HOSTNAME)), _
          MSComctlLib.TreeRelationshipConstants.tvwChild, _
          supRetornaGUID(False), _
          wValores(COL_PROGRAM_NAME), _
          IconeEngrenagem _
        )

        ' Serializes every field for later use by NodeClick and zzzDesconecta. A value containing
        ' ";" would add fields and shift the later indices.
        wObjNode.Tag = Join(wValores, ";")

        ' When a system user is found, it is appended to the program name shown, as "program
        ' (user)".
        If wValores(USUARIO_SISTEMA) <> "" Then
          wObjNode.Text = wObjNode.Text & (" (" & wValores(USUARIO_SISTEMA) & ")")
        End If

        wCont.MoveNext()
      Loop

      ' Requires "this system" mode and at least one node, since group nodes also count.
      sbbButtonBar.Buttons("Desconecta").Enabled = wApenasEsteSistema And tvwProcessos.Nodes.Count > 0

    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Public Sub sbbButtonBar_Limpa()
    '#Semantics: @eventhandler(click, sbbButtonBar.Buttons.Limpa)

    Try
      'Desabilita botões
      sbbButtonBar.Buttons("Desconecta").Enabled = False
      sbbButtonBar.Buttons("Consulta").Enabled = True

      'Remove entradas dos controles
      txtLog.Visible = False
      txtLog.Text = ""
      ' Restores both filters to checked, which is the default mode in which sessions can be
      ' disconnected.
      chkApenasBloqueantes.Value = 1
      chkApenasEsteSistema.Value = 1
      tvwProcessos.Nodes.Clear()
      tvwProcessos.SelectedItem = Nothing
      picDetalhesProcesso.Visible = False

      'Detalhes de processo
      lblUsuario.Caption = String.Empty
      lblUsuarioSistema.Caption = String.Empty
      lblAcesso.Caption = String.Empty
      lblDatabase.Caption = String.Empty
      lblHost.Caption = String.Empty
      lblEstado.Caption = String.Empty
      lblUltimaExecucao.Caption = String.Empty

      'Não-desktop
      If Not supAmbienteDesktop() Then
        'Deve exibir tela para receber nome de arquivo de script caso não seja ambiente desktop
        mskWObterArquivoScript.Text = String.Empty
        fraWObterArquivoScript.Visible = False
        fraWDetalhamento.Enabled = True
      End If
      supVoltaCampo(chkApenasEsteSistema)
    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
    '#Semantics: @eventhandler(click, sbbButtonBar.Buttons.OutrosEventos) @extensible

    Select Case parEvento
      ' Dispatches button captions that have no dedicated handler. Unknown captions are ignored.
      Case "Executa Script"
        zzzExecutaScript()
      Case "Gera Script"
        zzzGeraScript()
      Case "Desconecta"
        zzzDesconecta()
    End Select
  End Sub

  Public Sub tvwProcessos_NodeCheck(<SUTipo(GetType(PrilaLio.ISUTreeViewNode))> ByVal Node As Object)
    '#Semantics: @eventhandler(NodeCheck, tvwProcessos, Node As SUTreeViewNode*)

    zzzChecaFilhos(Node)
  End Sub

  Public Sub tvwProcessos_NodeClick(<SUTipo(GetType(PrilaLio.ISUTreeViewNode))> ByVal Node As Object)
    '#Semantics: @eventhandler(NodeClick, tvwProcessos, Node As SUTreeViewNode*)

    Dim wDadosNode() As String

    Try
      'Detalhamento a partir do node
      picDetalhesProcesso.Visible = False
      ' Details are shown only for session nodes. Group nodes just hide the panel.
      If InStr(Node.Key, "[R]") = 0 Then
        wDadosNode = VB6Methods.Split6(Node.Tag, ";", -1, CompareMethod.Binary)
        ' Needs all 11 fields (upper bound 10) that Consulta writes. A shorter Tag leaves the
        ' panel hidden.
        If VB6ArrayMethods.UBound6(wDadosNode, 1) < 10 Then
          Exit Sub
        End If

        lblUsuario.Caption = wDadosNode(COL_LOGINAME)
        lblAcesso.Caption = wDadosNode(COL_LOGIN_TIME)
        lblHost.Caption = wDadosNode(COL_HOSTNAME)
        lblDatabase.Caption = wDadosNode(COL_NAME)
        lblEstado.Caption = wDadosNode(COL_STATUS)
        lblUltimaExecucao.Caption = wDadosNode(COL_LAST_BATCH)
        lblUsuarioSistema.Caption = wDadosNode(USUARIO_SISTEMA)
        picDetalhesProcesso.Visible = True
      Else
        picDetalhesProcesso.Visible = False
      End If
    Catch
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  '---------------------------------------------------------------------------------------- Consultas
  Friend Function xxxConsulta_Usuario( _
    ByVal pardsDadosAcesso_LIKE As String, _
    ByVal parRetorno As clsContainer _
  ) As Boolean
    Dim wSQL As String

    wSQL = "SELECT nmUsuario, nmCompletoUsuario FROM Usuario"
    ' Single quotes in the pattern are doubled so that it stays one SQL string literal.
    wSQL = wSQL & " WHERE dsDadosAcesso LIKE '" & Replace(pardsDadosAcesso_LIKE, "'", "''") & "'"

    xxxConsulta_Usuario = parRetorno.LoadFromSQL(wSQL, Nothing, 512, False)
  End Function

  Friend Function xxxConsulta_sysprocesses_IJ_sysdatabases( _
    ByVal parApenasBloqueantes As Boolean, _
    ByVal parApenasEsteSistema As Boolean, _
    ByVal parsysdb_name_IN As String, _
    ByVal parRetorno As clsContainer _
  ) As Boolean
    Dim wSQL As String

    wSQL = "SELECT sysproc.spid, sysproc.loginame, sysproc.hostname, sysproc.program_name,"
    wSQL = wSQL & " sysproc.login_time, sysproc.last_batch, sysproc.status, sysdb.name, sysproc.hostprocess"
    wSQL = wSQL & " FROM master.dbo.sysprocesses sysproc"
    wSQL = wSQL & " INNER JOIN master.dbo.sysdatabases sysdb ON sysproc.dbid = sysdb.dbid"
    ' Sessions with an empty hostname are left out.
    wSQL = wSQL & " WHERE hostname <> ''"
    If parApenasBloqueantes Then
      ' Keeps only sessions that block another one while not being blocked themselves, meaning the
      ' head of each blocking chain.
      wSQL = wSQL & " AND sysproc.spid IN (SELECT blocked FROM master.dbo.sysprocesses)"
      wSQL = wSQL & " AND sysproc.blocked = 0"
    End If
    If parApenasEsteSistema Then
      ' Excludes sessions opened by this running process and limits the list to the registered
      ' databases' names.
      wSQL = wSQL & " AND sysproc.hostprocess <> " & CStr(Process.GetCurrentProcess.Id)
      wSQL = wSQL & " AND sysdb.name IN (" & parsysdb_name_IN & ")"
    End If
    wSQL = wSQL & " ORDER BY hostname, program_name"

    xxxConsulta_sysprocesses_IJ_sysdatabases = parRetorno.LoadFromSQL(wSQL, Nothing, 640, False)
  End Function

  Friend Function xxxKill( _
    ByVal parSPID As String _
  ) As Boolean
    ' The SPID is placed directly after KILL. The result is whatever supExecutaSQL reports as
    ' success.
    Return supExecutaSQL("KILL " & parSPID, 640, Nothing)
  End Function

End Class
