' Builds an event-log query screen: a tree of conditions (users, system menu options, event types)
' plus date, text and IP fields is turned into a SQL WHERE clause over the Log table, and the rows
' found are listed, printed, deleted or summarized. Each tree node's Image number is its state.
' The toggle handlers flip it between an included and an excluded value, and sbbButtonBar_Consulta
' reads those numbers back by node key, so the keys and images set in Form_Load must match the
' ones used everywhere else. The rows of the last query live in glfLogs, which the grid's Fetch
' handler, printing, deletion and the statistics all read, so Consulta must run before any of
' them. The statistics are kept in two arrays that a second grid reads on demand.
Imports System.Text.RegularExpressions
Imports VBLibrary

Public Class clrEventos
   Inherits SUControlador

   'Editores de setup.
   Public WithEvents conCondicoes As PrilaLio.ISUPictureBox
   Public WithEvents conEstatistica As PrilaLio.ISUPictureBox
   Public WithEvents conListagem As PrilaLio.ISUPictureBox
   'Editores de TreeView.
   Public WithEvents imltpEvento As PrilaLio.SUImageList
   Public WithEvents mnuRemoveSelecao As PrilaLio.ISUMenu
   Public WithEvents mnuRestauraPadrao As PrilaLio.ISUMenu
   Public WithEvents mnuSelecionaTodos As PrilaLio.ISUMenu
   Public WithEvents mnuTreeView As PrilaLio.ISUMenu
   Public WithEvents mskDataFinal As PrilaLio.ISUMask
   Public WithEvents mskDataInicial As PrilaLio.ISUMask
   Public WithEvents mskFiltroIP As PrilaLio.ISUMask
   Public WithEvents mskFiltroTexto As PrilaLio.ISUMask
   Public WithEvents optFuncao As PrilaLio.ISUOptionButton
   Public WithEvents optUsuario As PrilaLio.ISUOptionButton
   Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
   Public WithEvents trgEstatistica As PrilaLio.ISUGrid
   Public WithEvents trgEventos As PrilaLio.ISUGrid
   Public WithEvents tvwEventos As PrilaLio.ISUTreeView
   Public WithEvents cmdWRemoveSelecao As PrilaLio.ISUCommandButton
   Public WithEvents cmdWRestauraPadrao As PrilaLio.ISUCommandButton
   Public WithEvents cmdWSelecionaTodos As PrilaLio.ISUCommandButton
   'Variáveis globais.
   Private Const BOTAO_CONDICOES As String = "Condições"
   Private Const BOTAO_CONSULTA As String = "Consulta"
   Private Const BOTAO_ESTATISTICAS As String = "Estatísticas"
   Private Const BOTAO_EXCLUI As String = "Exclui"
   Private Const BOTAO_IMPRIME As String = "Imprime"
   Private Const BOTAO_REAPRESENTA As String = "Reapresenta"
   Private Const NODE_USUARIOS As String = "Usuários"
   Private Const NODE_CONDICOES As String = "Condições"
   Private Const NODE_TIPOS_EVENTOS As String = "Tipos de Eventos"
   Private Const TAG_MENU_EVENTOS As String = "Eventos"
   ''' <summary>
   ''' Set by tvwEventos_MouseDown on desktop when the right button is pressed; tvwEventos_NodeClick
   ''' reads it to choose between expanding the node and showing the popup menu, then resets it to
   ''' False.
   ''' </summary>
   Private glfClicouBotaoDireito As Boolean
   ''' <summary>
   ''' WHERE text assembled by sbbButtonBar_Consulta from the tree and the filter fields; it is
   ''' rebuilt from scratch on each query.
   ''' </summary>
   Private glfCondicao As String = ""
   ''' <summary>
   ''' Statistics per menu option, indexed (column, row) with row 0 unused: column 1 is the indented
   ''' menu name, 2 the access count, 3 the percentage and 4 the pipe-delimited key used to match
   ''' chOpcao.
   ''' </summary>
   Private glfEstatisticaFuncao(,) As String
   ''' <summary>
   ''' Statistics per user, indexed (column, row) with row 0 unused: column 1 is the name, 2 system
   ''' logins, 3 their percentage, 4 function entries, 5 their percentage.
   ''' </summary>
   Private glfEstatisticaUsuario(,) As String
   ''' <summary>
   ''' Comma-separated nrEvento values of the listed rows that Exclui may delete, with type 7 rows
   ''' left out; empty when the list has none.
   ''' </summary>
   Private glfNrEventosApagar As String = ""
   ''' <summary>
   ''' Rows of the last query, newest event first and at most 5000. The grid, the report, the delete
   ''' list and the statistics all read this list, and it stays Nothing until the first Consulta.
   ''' </summary>
   Private glfLogs As List(Of LogConsultaModel)
   ''' <summary>
   ''' Action chosen with the non-desktop buttons; tvwEventos_NodeClick uses it in place of the
   ''' popup menu's checked item.
   ''' </summary>
   Private glfWBotaoSelecionado As String
   ''' <summary>
   ''' One row of the Log query. The property names match the column aliases selected in
   ''' sbbButtonBar_Consulta, and tpEvento carries the event type codes 1 to 8 used by the tree, the
   ''' icons and the statistics.
   ''' </summary>
   Private Class LogConsultaModel
      Public Property nrEvento As Integer
      Public Property dtLog As Date
      Public Property chOpcao As String
      Public Property tpEvento As Integer
      Public Property nrMatricula As String
      Public Property nrCPFCGC As Double
      Public Property dsOpcao As String
      Public Property nmUsuarioAutorizador As String
      Public Property dsAtualizacao As String
      Public Property nmComputador As String
      Public Property dsEnderecoIP As String
      Public Property nmUsuario As String
   End Class

   ''' <summary>
   ''' Prepares the screen: sets button and menu permissions, builds the condition tree with each
   ''' node's default include/exclude image, hides the result buttons and fills the default date
   ''' range. The tree must be complete before any query, because sbbButtonBar_Consulta looks nodes
   ''' up by the keys created here.
   ''' </summary>
   Public Sub Form_Load()
      Dim wTabela As New clsContainer
      Dim wVetorMenus() As typMenu, wVetorMenusPai() As String
      Dim wContArrayMenu As Short, wContArrayMenuPai As Short, wMenuPai As String = ""

      Try

         'Em desktop, os botões "Seleciona Todos", "Remove Seleção" e "Restaura Padrão" somente estarão
         '             habilitados se (1) tiver havido seleção na tvwEventos,
         '                            (2) tiver havido botão direito sobre node.
         If Not supAmbienteDesktop() Then
            cmdWSelecionaTodos.Enabled = False
            cmdWRemoveSelecao.Enabled = False
            cmdWRestauraPadrao.Enabled = False
         End If
         supAtribuiPermissaoBotoes(Form)
         'Permissão para apagar Log.
         If Not supUsuarioAdministrador(0) Then
            'Apaga o Tag do botão "Exclui" da SUButtonBar, permitindo que este botão não seja disparado pela tecla F9.
            sbbButtonBar.Buttons(BOTAO_EXCLUI).Tag = ""
            sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible = False
            ' Grid popup item 1 runs zzzRemoveEvento (see trgEventos_ItemMenuClick), so it follows
            ' the visibility of Exclui and is disabled for non-administrators.
            If supAmbienteDesktop Then CObj(trgEventos).MenuEnabled(1) = False
         End If
         If supAmbienteDesktop Then CObj(trgEventos).MenuVisible(1) = sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible
         'Não usa time-out na consulta geral.
         If glbDataBaseODBC.QueryTimeout <> 0 Then glbDataBaseODBC.QueryTimeout = 0
         'Monta tvwEventos.
         Dim wNode As Object
         ' Node images encode state: users use 1 for included and 2 for excluded, menu options use
         ' 7 and 8, and event types use odd numbers for included and even for excluded (11/12
         ' through 27/28). Other numbers (3, 5, 9, 23) are folder icons that the toggle code
         ' writes back unchanged.
         wNode = tvwEventos.Nodes.Add(, , "Condições", "Condições", 9)
         If supAmbienteDesktop Then
            wNode.ExpandedImage = 10
            wNode.Expanded = True
         End If
         wNode = tvwEventos.Nodes.Add("Condições", VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, NODE_USUARIOS, NODE_USUARIOS, 3)
         If supAmbienteDesktop Then wNode.ExpandedImage = 4
         If Not xxxConsulta_Usuario(wTabela) Then GoTo Sai
         Do While Not wTabela.EOF
            ' Each user node is keyed "Usuário: " plus the login name and carries cdUsuario in
            ' Tag, which Consulta joins into its IN or NOT IN list; users start included with
            ' image 1.
            wNode = tvwEventos.Nodes.Add(NODE_USUARIOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Usuário: " & wTabela.FieldByName("nmUsuario").AsString, wTabela.FieldByName("nmCompletoUsuario").AsString, 1)
            wNode.Tag = wTabela.FieldByName("cdUsuario").AsString
            wTabela.MoveNext()
         Loop
         ' The unknown user has Tag 0, matching Log rows with cdUsuario 0, and starts excluded.
         wNode = tvwEventos.Nodes.Add(NODE_USUARIOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Usuário desconhecido", "Usuário desconhecido", 2)
         wNode.Tag = "0"
         ' Added last: the user loops run to Children - 1 and so stop before this node, which has
         ' no Tag and is handled through a separate Usuario.cdUsuario IS NULL test.
         tvwEventos.Nodes.Add(NODE_USUARIOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Usuários removidos", "Usuários removidos", 2)
         'Monta as opções de uso da função TelaConfig nas telas onde é compartilhada a tvwEventos.
         wNode = tvwEventos.Nodes.Add("Condições", VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "|Opções do Sistema " & glbGenericas.SiglaSistema, "Opções do Sistema " & glbGenericas.SiglaSistema, 5)
         If supAmbienteDesktop Then wNode.ExpandedImage = 6
         wMenuPai = "|Opções do Sistema " & glbGenericas.SiglaSistema
         ' Each menu entry becomes a node whose key is the path of idMenu values from the root,
         ' e.g. "|Opções do Sistema S|A|B" for entry B one level under A. wMenuPai holds the
         ' previous node's key. Splitting it and keeping the first nrNivel + 1 segments gives the
         ' new node's parent, so for A (level 0), B (level 1), C (level 0) the parents are the
         ' root, "|...|A" and the root again. This needs every entry to come after its parent in
         ' the array.
         glbHierarquiaMenus.RetornaEstruturaMenus(wVetorMenus, True)
         For wContArrayMenu = 1 To VB6ArrayMethods.UBound6(wVetorMenus, 1)
            wVetorMenusPai = VB6Methods.Split6(wMenuPai, "|", -1, CompareMethod.Binary)
            wMenuPai = ""
            For wContArrayMenuPai = 1 To wVetorMenus(wContArrayMenu).nrNivel + 1
               If wContArrayMenuPai <= UBound(wVetorMenusPai) Then wMenuPai = wMenuPai & "|" & wVetorMenusPai(wContArrayMenuPai)
            Next wContArrayMenuPai
            ' Folders (inMenu) get image 5 and are never toggled; leaf options get 7 (included)
            ' and keep idMenu in Tag for the chOpcao filter.
            wNode = tvwEventos.Nodes.Add(wMenuPai, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, wMenuPai & "|" & wVetorMenus(wContArrayMenu).idMenu, wVetorMenus(wContArrayMenu).nmMenu, If(wVetorMenus(wContArrayMenu).inMenu, 5, 7))
            If supAmbienteDesktop Then
               wNode.ExpandedImage = 6
            End If
            wNode.Tag = wVetorMenus(wContArrayMenu).idMenu
            wMenuPai &= "|" & wVetorMenus(wContArrayMenu).idMenu
         Next wContArrayMenu
         'Adiciona o node "Opções excluidas".
         tvwEventos.Nodes.Add("|Opções do Sistema " & glbGenericas.SiglaSistema, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Opções removidas", "Opções removidas", 8)
         'Monta as opções de tipos de eventos existentes.
         wNode = tvwEventos.Nodes.Add("Condições", VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, NODE_TIPOS_EVENTOS, NODE_TIPOS_EVENTOS, 23)
         If supAmbienteDesktop Then wNode.ExpandedImage = 24
         ' Defaults: entries and exits of functions and of the system start included (odd images);
         ' internal operations, system operations, non-removable operations and failed logins
         ' start excluded (even images). "Restaura Padrão" brings back the same set.
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Entrada em funções", "Entrada em funções", 11)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Saída de funções", "Saída de funções", 13)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Entrada no sistema", "Entrada no sistema", 15)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Entrada no sistema mal sucedida", "Entrada no sistema mal sucedida", 28)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Saída do sistema", "Saída do sistema", 17)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Operações internas a funções", "Operações internas a funções", 20)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Operações de sistema", "Operações de sistema", 22)
         tvwEventos.Nodes.Add(NODE_TIPOS_EVENTOS, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "Operações internas a funções não removíveis", "Operações internas a funções não removíveis", 26)
         'Apaga Botões.
         sbbButtonBar.Buttons(BOTAO_IMPRIME).Visible = False
         sbbButtonBar.Buttons(BOTAO_REAPRESENTA).Visible = False
         sbbButtonBar.Buttons(BOTAO_CONDICOES).Visible = False
         sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible = False
         sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Visible = False
         'Preenche as condições iniciais.
         conCondicoes.Visible = True
         conEstatistica.Visible = False
         conListagem.Visible = False
         ' The default range is seven days ending today: DateAdd of -6 days, plus today itself.
         mskDataInicial.Text = VB6Methods.Format6(VB6VariantMethods.DateAdd6("d", -6, Today), "DD/MM/YYYY", 0, 0)
         mskDataFinal.Text = VB6Methods.Format6(Today, "DD/MM/YYYY", 0, 0)
         supVoltaCampo(mskDataInicial)
      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

      Exit Sub
Sai:
   End Sub
   ''' <summary>
   ''' Checks the final date when the field is left. An empty field is allowed and means no upper
   ''' bound in the query; otherwise the date must be valid and not before the initial date, or
   ''' focus goes back here.
   ''' </summary>
   Public Sub mskDataFinal_Leave()
      Dim wData As Object = Nothing

      Try

         If Not supValidaCampo(mskDataFinal) Then Exit Sub
         If Trim(mskDataFinal.Text) = "" Then Exit Sub
         If Not supValidaData(mskDataFinal, wData) Then Exit Sub
         If mskDataInicial.Text <> "" Then
            ' Both sides are rendered year/month/day so that comparing them as strings gives
            ' chronological order; the day-first text in the fields would compare by day before
            ' month.
            If VB6Methods.Format6(mskDataInicial.FormattedText, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskDataFinal.FormattedText, "yyyy/mm/dd", 0, 0) Then
               supSMsgBox("Data inicial maior que a data final!", vbExclamation)
               supVoltaCampo(mskDataFinal)
            End If
         End If

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Same checks as mskDataFinal_Leave, seen from the initial date; focus returns to this field
   ''' when the range is inverted.
   ''' </summary>
   Public Sub mskDataInicial_Leave()
      Dim wData As Object = Nothing

      Try

         If Not supValidaCampo(mskDataInicial) Then Exit Sub
         If Trim(mskDataInicial.Text) = "" Then Exit Sub
         If Not supValidaData(mskDataInicial, wData) Then Exit Sub
         If mskDataFinal.Text <> "" Then
            If VB6Methods.Format6(mskDataInicial.FormattedText, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskDataFinal.FormattedText, "yyyy/mm/dd", 0, 0) Then
               supSMsgBox("Data inicial maior que a data final!", vbExclamation)
               supVoltaCampo(mskDataInicial)
            End If
         End If

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   Public Sub mskFiltroIP_KeyPress(ByRef keyAscii As Short)
      'Somente permite números e ponto (ASCII 48 a 57 e 46).

      Try

         ' Backspace (8) is allowed too; setting keyAscii to 0 discards any other key.
         If (keyAscii < 48 OrElse keyAscii > 57) AndAlso keyAscii <> 46 AndAlso keyAscii <> 8 Then keyAscii = 0

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   Public Sub mskFiltroIP_Leave()

      Try

         If Not supValidaCampo(mskFiltroIP) Then Exit Sub
         ' An empty IP filter is allowed and adds no condition to the query.
         If mskFiltroIP.Text = "" Then Exit Sub
         'Formato válido para IP.
         Dim wRegex As New Regex("^(?:[0-9]{1,3}\.){3}[0-9]{1,3}$")
         If Not wRegex.IsMatch(mskFiltroIP.Text) Then
            supSMsgBox("O IP informado não está no formato correto. O formato deverá ser ""999.999.999.999"".", 0)
            supVoltaCampo(mskFiltroIP)
         End If

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   Public Sub mnuRemoveSelecao_Click()


      'Por incompatibilidade entre as máquinas, este procedimento somente é usado se supAmbienteDesktop retornar True.
      CObj(mnuRemoveSelecao).Checked = Not CObj(mnuRemoveSelecao).Checked

   End Sub
   Public Sub mnuRestauraPadrao_Click()


      'Por incompatibilidade entre as máquinas, este procedimento somente é usado se supAmbienteDesktop retornar True.
      CObj(mnuRestauraPadrao).Checked = Not CObj(mnuRestauraPadrao).Checked

   End Sub
   Public Sub mnuSelecionaTodos_Click()


      'Por incompatibilidade entre as máquinas, este procedimento somente é usado se supAmbienteDesktop retornar True.
      CObj(mnuSelecionaTodos).Checked = Not CObj(mnuSelecionaTodos).Checked

   End Sub
   Public Sub optFuncao_Click()


      ' Switching between the by-function and by-user views recomputes the statistics from
      ' glfLogs; no new query runs.
      zzzPesquisaEstatisticas()

   End Sub
   Public Sub optUsuario_Click()


      zzzPesquisaEstatisticas()

   End Sub
   ''' <summary>
   ''' Turns the tree and filter fields into one SELECT over Log left-joined to Usuario, loads the
   ''' rows into glfLogs, rebuilds the delete list and sizes the grid. Exclui, zzzRemoveEvento and
   ''' Reapresenta call it again to refresh the list.
   ''' </summary>
   Public Sub sbbButtonBar_Consulta()
      Dim wOpcoesIncluidas As String = "", wOpcoesExcluidas As String = "", wSQL As String = "", wNodeKey As String = ""
      Dim wIndex As Short

      Try

         sbbButtonBar.Buttons(BOTAO_CONSULTA).Visible = False
         sbbButtonBar.Buttons(BOTAO_IMPRIME).Visible = True
         sbbButtonBar.Buttons(BOTAO_REAPRESENTA).Visible = True
         sbbButtonBar.Buttons(BOTAO_CONDICOES).Visible = True
         sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible = supUsuarioAdministrador(0)
         sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Visible = True
         conListagem.Visible = True
         conCondicoes.Visible = False
         ' Coming from the statistics panel, the button only returns to the listing: glfLogs is
         ' kept and no new query runs.
         If conEstatistica.Visible Then
            conEstatistica.Visible = False
            Exit Sub
         End If
         conEstatistica.Visible = False

         trgEventos.Rows = 0
         trgEventos.Refresh(0)

         supMouseHourglass()

         ' TOP 5000 together with ORDER BY nrEvento DESC keeps the 5000 newest matching events.
         wSQL = "SELECT TOP 5000 Log.nrEvento, Log.dtLog, Log.chOpcao, Log.tpEvento, Log.nrMatricula,"
         wSQL &= " Log.nrCPFCGC, Log.dsOpcao, Log.nmUsuarioAutorizador, Log.dsAtualizacao,"
         ' A missing computer name or IP is shown as 'Desconhecido' instead of NULL.
         wSQL &= " CASE WHEN Log.nmComputador IS NULL THEN 'Desconhecido' ELSE Log.nmComputador END AS nmComputador,"
         wSQL &= " CASE WHEN Log.dsEnderecoIP IS NULL THEN 'Desconhecido' ELSE Log.dsEnderecoIP END AS dsEnderecoIP,"
         ' The displayed user name is chosen per row. cdUsuario 0 gives 'Usuário desconhecido'. No
         ' matching Usuario row gives 'Usuário removido: ' plus the logged name, but only when
         ' that node is included. A logged name that differs from the current one gives 'Usuário X
         ' renomeado para Y'. Otherwise the logged name is shown. Without the removed branch, a
         ' missing Usuario row makes the <> test NULL, so the ELSE returns the logged name.
         wSQL &= " CASE WHEN Log.cdUsuario = 0"
         wSQL &= " THEN 'Usuário desconhecido'"
         If tvwEventos.Nodes("Usuários removidos").Image = 1 Then
            wSQL &= " WHEN Usuario.cdUsuario IS NULL"
            wSQL &= " THEN 'Usuário removido: ' + Log.nmCompletoUsuario"
         End If
         wSQL &= " WHEN Log.nmCompletoUsuario <> Usuario.nmCompletoUsuario"
         wSQL &= " THEN 'Usuário ' + Log.nmCompletoUsuario + ' renomeado para ' + Usuario.nmCompletoUsuario"
         wSQL &= " ELSE Log.nmCompletoUsuario"
         wSQL &= " END AS nmUsuario"
         wSQL &= " FROM Log LEFT JOIN Usuario ON Log.cdUsuario = Usuario.cdUsuario"
         wSQL &= " WHERE "
         glfCondicao = "Log.cdUsuario > 0"
         'Inclusões/Exclusões de usuários.
         wNodeKey = tvwEventos.Nodes(NODE_USUARIOS).Child.Key
         For wIndex = 1 To tvwEventos.Nodes(NODE_USUARIOS).Children - 1
            If tvwEventos.Nodes(wNodeKey).Image = 1 Then
               If wOpcoesIncluidas <> "" Then wOpcoesIncluidas &= ","
               wOpcoesIncluidas &= tvwEventos.Nodes(wNodeKey).Tag
            Else
               If wOpcoesExcluidas <> "" Then wOpcoesExcluidas &= ","
               wOpcoesExcluidas &= tvwEventos.Nodes(wNodeKey).Tag
            End If
            wNodeKey = tvwEventos.Nodes(wNodeKey).Next.Key
         Next wIndex
         ' Uses whichever list is shorter in text: IN over the included codes when nothing is
         ' excluded or the included text is not longer, otherwise NOT IN over the excluded codes.
         ' With included "1,2,3" (5 characters) and excluded "4" (1 character), the condition
         ' becomes NOT IN(4).
         If wOpcoesExcluidas = "" Or (wOpcoesIncluidas <> "" And VB6Methods.Len6(wOpcoesIncluidas) <= VB6Methods.Len6(wOpcoesExcluidas)) Then
            wNodeKey = "(Log.cdUsuario IN (" & wOpcoesIncluidas & "))"
            ' Removed users have no Usuario row after the LEFT JOIN, so they are added with IS
            ' NULL when their node is included.
            If tvwEventos.Nodes("Usuários removidos").Image = 1 Then wNodeKey = "(" & wNodeKey & " OR Usuario.cdUsuario Is Null)"
         Else
            wNodeKey = "(Log.cdUsuario NOT IN(" & wOpcoesExcluidas & "))"
         End If
         glfCondicao &= " AND " & wNodeKey
         glfCondicao = wNodeKey
         wOpcoesIncluidas = ""
         wOpcoesExcluidas = ""
         'Inclusões/Exclusões de opções do sistema.
         For wIndex = tvwEventos.Nodes("|Opções do Sistema " & glbGenericas.SiglaSistema).Child.Index To tvwEventos.Nodes("Entrada em funções").Index - 1
            If tvwEventos.Nodes(wIndex).Key <> "Opções removidas" Then
               If tvwEventos.Nodes(wIndex).Image = 7 Then
                  If wOpcoesIncluidas <> "" Then wOpcoesIncluidas &= ","
                  wOpcoesIncluidas &= "'" & tvwEventos.Nodes(wIndex).Tag & "'"
               ElseIf tvwEventos.Nodes(wIndex).Image = 8 Then
                  If wOpcoesExcluidas <> "" Then wOpcoesExcluidas &= ","
                  wOpcoesExcluidas &= "'" & tvwEventos.Nodes(wIndex).Tag & "'"
               End If
            End If
         Next wIndex
         ' Same shorter-list choice as for users. The clause opens one extra parenthesis, which is
         ' closed after the event-type exception added below.
         If wOpcoesExcluidas = "" Or (wOpcoesIncluidas <> "" And VB6Methods.Len6(wOpcoesIncluidas) <= VB6Methods.Len6(wOpcoesExcluidas)) Then
            wNodeKey = "((Log.chOpcao IN(" & wOpcoesIncluidas & "))"
         Else
            wNodeKey = "((Log.chOpcao NOT IN(" & wOpcoesExcluidas & "))"
         End If
         ' When "Opções removidas" is included, rows whose chOpcao is in neither list (options no
         ' longer in the tree) are accepted too. With option 'A' included and 'B' excluded, this
         ' adds OR Log.chOpcao NOT IN ('A','B').
         If tvwEventos.Nodes("Opções removidas").Image = 7 Then
            wNodeKey = "(" & wNodeKey & " OR Log.chOpcao NOT IN (" & wOpcoesIncluidas & If(wOpcoesIncluidas = "" Or wOpcoesExcluidas = "", "", ",") & wOpcoesExcluidas & "))"
         End If

         ' Event types 3, 4, 6 and 8 (system login, logout, system operations, failed login)
         ' bypass the option filter, so they are listed whatever options are selected; the
         ' option-related types are 1, 2, 5 and 7.
         glfCondicao &= " AND " & wNodeKey & " OR Log.tpEvento IN (3,4,6,8))"
         'Condições no setup da VdlOpções.
         If mskDataInicial.Text <> "" Then glfCondicao &= " AND Log.dtLog >= '" & VB6Methods.Format6(mskDataInicial.Text, "MM/DD/YYYY", 0, 0) & " 00:00:00'"
         If mskDataFinal.Text <> "" Then glfCondicao &= " AND Log.dtLog <= '" & VB6Methods.Format6(mskDataFinal.Text, "MM/DD/YYYY", 0, 0) & " 23:59:59'"
         'Inclusões/Exclusões de tipos de eventos.
         wNodeKey = ""
         ' Node to type mapping: Entrada em funções 1, Saída de funções 2, Entrada no sistema 3,
         ' Saída do sistema 4, Operações internas a funções 5, Operações de sistema 6, the
         ' non-removable internal operations 7, failed login 8. Each included (odd image) type
         ' joins an OR list.
         If tvwEventos.Nodes("Entrada em funções").Image = 11 Then wNodeKey &= "Log.tpEvento = 1"
         If tvwEventos.Nodes("Saída de funções").Image = 13 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 2"
         If tvwEventos.Nodes("Entrada no sistema").Image = 15 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 3"
         If tvwEventos.Nodes("Saída do sistema").Image = 17 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 4"
         If tvwEventos.Nodes("Operações internas a funções").Image = 19 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 5"
         If tvwEventos.Nodes("Operações de sistema").Image = 21 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 6"
         If tvwEventos.Nodes("Operações internas a funções não removíveis").Image = 25 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 7"
         If tvwEventos.Nodes("Entrada no sistema mal sucedida").Image = 27 Then wNodeKey = wNodeKey & If(wNodeKey <> "", " OR ", "") & "Log.tpEvento = 8"
         ' When all eight types are excluded, the test Log.tpEvento <> Log.tpEvento placed right
         ' after WHERE is never true, so the query returns no rows.
         If wNodeKey = "" Then wSQL &= " Log.tpEvento <> Log.tpEvento AND" Else glfCondicao &= " AND (" & wNodeKey & ")" 'O WHERE deverá ser excluído para qd todas as opções forem desmarcadas.
         'Condições no setup da VdlOpções.
         If mskFiltroTexto.Text <> "" Then glfCondicao &= " AND (Log.dsAtualizacao LIKE '%" & Replace(mskFiltroTexto.Text, "'", "''") & "%')"
         If mskFiltroIP.Text <> "" Then glfCondicao &= " AND (Log.dsEnderecoIP LIKE '%" & Replace(mskFiltroIP.Text, "'", "''") & "%')"
         wSQL &= glfCondicao
         wSQL &= " ORDER BY Log.nrEvento DESC"

         ' Type 7 events are left out of the delete list, so Exclui never removes them. For
         ' example, rows 12 (type 1), 11 (type 7) and 10 (type 3) give "12,10" once the leading
         ' comma is cut.
         glfLogs = supEnumeraSQL(Of LogConsultaModel)(wSQL, 512, Nothing).ToList()
         glfNrEventosApagar = ""
         For Each R0 As LogConsultaModel In glfLogs.Where(Function(x) x.tpEvento <> 7)
            glfNrEventosApagar &= "," & R0.nrEvento
         Next R0

         If glfNrEventosApagar <> "" Then glfNrEventosApagar = Mid(glfNrEventosApagar, 2)
         'Coloca contadores na barra de botões.
         trgEventos.Rows = glfLogs.Count
         trgEventos.Refresh(0)
         ' With no rows there is nothing to delete, summarize or print, so those buttons are
         ' disabled.
         If trgEventos.Rows = 0 Then
            sbbButtonBar.Buttons(BOTAO_EXCLUI).Enabled = False
            sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Enabled = False
            sbbButtonBar.Buttons(BOTAO_IMPRIME).Enabled = False
         Else
            sbbButtonBar.Buttons(BOTAO_EXCLUI).Enabled = True
            sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Enabled = True
            sbbButtonBar.Buttons(BOTAO_IMPRIME).Enabled = True
         End If
         supMouseDefault()
      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Deletes every removable event of the current listing after the permission, confirmation and
   ''' authorization checks, then queries again.
   ''' </summary>
   Public Sub sbbButtonBar_Exclui()

      Try

         If Not supPermiteExclusao(Form, False, True) Then Exit Sub
         If VB6Methods.MsgBox6("Deseja realmente excluir todas as informações visualizadas no momento?", vbYesNo + vbQuestion, "Questionamento") = vbYes Then
            If Not supVerificaAutorizacao(TAG_MENU_EVENTOS, BOTAO_EXCLUI) Then Exit Sub
            'Zera o grid, de modo que não será possível clicar duas vezes em "Exclui".
            trgEventos.Rows = 0
            trgEventos.Refresh(0)
            ' When the listing held only type 7 events, the delete is skipped but the list is
            ' still refreshed.
            If glfNrEventosApagar <> "" AndAlso Not xxxApaga_Log(glfNrEventosApagar) Then Exit Sub
            sbbButtonBar_Consulta()
         End If

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Prints whichever panel is showing: the statistics grid row by row, or each row of glfLogs as
   ''' a fixed-width 165-column line, stopping early if the report is cancelled.
   ''' </summary>
   Public Sub sbbButtonBar_Imprime()
      Dim wRelatorioLinha As String = ""
      Dim wStringLinha As String = ""
      Dim wCont2 As Short, wReferenceRow As Integer

      Try
         'Exibiu estatísticas.
         If conEstatistica.Visible Then
            If optFuncao.Value Then zzzDefineRelatorioPorFuncao() Else zzzDefineRelatorioPorUsuario()
            ' Header values are passed as <@...@> segments: the client name, then each date, or a
            ' row of dashes when the field is empty. A failed start jumps to Sai and skips
            ' supFinalizaRelatorio.
            If Not supInicializaRelatorio(0, "<@" & supNomePrefeitura() & "@><@" & If(mskDataInicial.Text <> "", mskDataInicial.Text, "----------") & "@><@" & If(mskDataFinal.Text <> "", mskDataFinal.Text, "----------") & "@>", Nothing) Then GoTo Sai
            ' The current reference row is saved and restored so that walking the grid for
            ' printing leaves its position unchanged.
            wReferenceRow = trgEstatistica.ReferenceRow
            For wCont2 = 1 To trgEstatistica.Rows
               If glbRelatorioCancelado Then Exit For
               trgEstatistica.ReferenceRow = wCont2
               If optFuncao.Value Then
                  ' The "!" makes the name fill its 59 columns from the left. Count and percentage
                  ' use plain @ masks, which fill from the right, so the numbers are
                  ' right-aligned. The percentage is first fixed to two decimals, e.g. 12.5
                  ' becomes 12.50.
                  wStringLinha = VB6Methods.Format6(trgEstatistica.ColumnText(1), "!" & VB6Methods.String6(59, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(trgEstatistica.ColumnText(2), VB6Methods.String6(7, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(VB6Methods.Format6(trgEstatistica.ColumnText(3), "#0.00", 0, 0), VB6Methods.String6(11, "@"), 0, 0)
                  supImprimeLinha(wStringLinha, "")
               Else
                  ' By-user line: name in 29 columns, left-aligned, then logins 17, percent 6,
                  ' function entries 17 and percent 6, each right-aligned.
                  wStringLinha = VB6Methods.Format6(trgEstatistica.ColumnText(1), "!" & VB6Methods.String6(29, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(trgEstatistica.ColumnText(2), VB6Methods.String6(17, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(VB6Methods.Format6(trgEstatistica.ColumnText(3), "#0.00", 0, 0), VB6Methods.String6(6, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(trgEstatistica.ColumnText(4), VB6Methods.String6(17, "@"), 0, 0) & " "
                  wStringLinha = wStringLinha & VB6Methods.Format6(VB6Methods.Format6(trgEstatistica.ColumnText(5), "#0.00", 0, 0), VB6Methods.String6(6, "@"), 0, 0)
                  supImprimeLinha(wStringLinha, "")
               End If
            Next wCont2
            trgEstatistica.ReferenceRow = wReferenceRow
         Else
            zzzDefineRelatorioEventos()
            If Not supInicializaRelatorio(0, "<@" & supNomePrefeitura() & "@><@" & If(mskDataInicial.Text <> "", mskDataInicial.Text, "----------") & "@><@" & If(mskDataFinal.Text <> "", mskDataFinal.Text, "----------") & "@>", Nothing) Then GoTo Sai
            For Each R0 As LogConsultaModel In glfLogs
               If glbRelatorioCancelado Then Exit For
               ' Each field is written into a blank 165-character line at a fixed start. The Mid
               ' statement never lengthens the line, so a value longer than its slot is cut to the
               ' slot width.
               wRelatorioLinha = Space(165)
               Mid(wRelatorioLinha, 1, 19) = R0.dtLog       'Data e hora.
               Mid(wRelatorioLinha, 21, 35) = R0.nmUsuario     'Nome do usuário que efetuou o evento.
               Mid(wRelatorioLinha, 57, 15) = R0.dsEnderecoIP     'IP.
               Mid(wRelatorioLinha, 73, 17) = R0.nmComputador  'Computador.
               Mid(wRelatorioLinha, 91, 10) = R0.nrMatricula   'Matrícula.
               ' For nrCPFCGC, 0 prints blank, a positive number uses the 11-digit mask
               ' 000.000.000-00, and a negative one is printed by absolute value with the 14-digit
               ' mask 00.000.000/0000-00; the result is left-aligned in 18 columns.
               Mid(wRelatorioLinha, 102, 18) = VB6Methods.Format6(If(R0.nrCPFCGC = 0, " ", If(R0.nrCPFCGC > 0, VB6Methods.Format6(R0.nrCPFCGC, "000\.000\.000\-00", 0, 0), VB6Methods.Format6(VB6Methods.Abs6(R0.nrCPFCGC), "00\.000\.000/0000-00", 0, 0))), "!@@@@@@@@@@@@@@@@@@", 0, 0) 'CPF/CGC.
               Mid(wRelatorioLinha, 121, 15) = R0.nmUsuarioAutorizador  'Nome do usuário que autorizou a execução do evento.
               ' Shortens "no sistema mal" to "mal" regardless of case, so "Entrada no sistema mal
               ' sucedida" becomes "Entrada mal sucedida", and drops every "&".
               Mid(wRelatorioLinha, 137, 25) = Replace(Replace(R0.dsOpcao, "no sistema mal", "mal", 1, -1, CompareMethod.Text), "&", "") 'Opção.
               supImprimeLinha(wRelatorioLinha, "")
               ' Only rows with a description get the extra "Descrição: " line.
               If R0.dsAtualizacao <> "" Then
                  wStringLinha = "Descrição: "
                  supImprimeLinha(wStringLinha, "<CR>")
                  wStringLinha = supWordWrapString(R0.dsAtualizacao, 121, 11, True)
               End If
            Next R0
         End If
         supFinalizaRelatorio(Nothing)
' Reached both after a normal finish and when supInicializaRelatorio fails; either way the event
' grid is made visible.
Sai:        trgEventos.Visible = True

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Handles the bar buttons by caption: "Condições" goes back to the condition panel, Reapresenta
   ''' re-runs the query while keeping the grid position, and Estatísticas opens the statistics
   ''' panel in the by-user view.
   ''' </summary>
   Public Sub sbbButtonBar_OutrosEventos(parEvento As String)
      Dim wIndex As Short, wSavedTopRow As Short

      Try

         Select Case parEvento
            Case "Condições"
               sbbButtonBar.Buttons(BOTAO_IMPRIME).Visible = False
               sbbButtonBar.Buttons(BOTAO_REAPRESENTA).Visible = False
               sbbButtonBar.Buttons(BOTAO_CONDICOES).Visible = False
               sbbButtonBar.Buttons(BOTAO_CONSULTA).Visible = True
               sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible = False
               sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Visible = False
               conCondicoes.Visible = True
               conListagem.Visible = False
               conEstatistica.Visible = False
            Case BOTAO_REAPRESENTA
               ' The current row and, on desktop, the top visible row are saved before the query
               ' so the user's place in the list can be restored.
               wIndex = trgEventos.RowIndex
               If supAmbienteDesktop() Then wSavedTopRow = CObj(trgEventos).TopRow
               conCondicoes.Visible = False
               conListagem.Visible = True
               conEstatistica.Visible = False
               sbbButtonBar_Consulta()
               If trgEventos.Rows > 0 Then
                  ' When fewer than 12 rows remain from the saved row to the end, the top row
                  ' moves up one. With 50 rows and saved row 45, 50 - 45 + 1 = 6, so TopRow
                  ' becomes the saved value minus 1. The row index is then clamped to the new row
                  ' count.
                  If supAmbienteDesktop AndAlso trgEventos.Rows > 11 Then
                     If trgEventos.Rows - wIndex + 1 < 12 Then
                        CObj(trgEventos).TopRow = wSavedTopRow - 1
                     Else
                        CObj(trgEventos).TopRow = wSavedTopRow
                     End If
                  End If
                  trgEventos.RowIndex = If(wIndex > trgEventos.Rows, trgEventos.Rows, wIndex)
               End If
            Case BOTAO_ESTATISTICAS
               ' Imprime is not hidden, so the statistics can be printed; Consulta becomes the way
               ' back to the listing.
               sbbButtonBar.Buttons(BOTAO_REAPRESENTA).Visible = False
               sbbButtonBar.Buttons(BOTAO_CONDICOES).Visible = False
               sbbButtonBar.Buttons(BOTAO_CONSULTA).Visible = True
               sbbButtonBar.Buttons(BOTAO_EXCLUI).Visible = False
               sbbButtonBar.Buttons(BOTAO_ESTATISTICAS).Visible = False
               conCondicoes.Visible = False
               conListagem.Visible = False
               conEstatistica.Visible = True
               If supAmbienteDesktop() Then
                  ' On desktop, the panel is placed under the button bar at the condition panel's
                  ' left edge and brought to the front.
                  CObj(conEstatistica).Top = CObj(sbbButtonBar).Height
                  CObj(conEstatistica).Left = CObj(conCondicoes).Left
                  CObj(conEstatistica).ZOrder()
               End If
               ' Each opening starts in the by-user view.
               optUsuario.Value = True
               optFuncao.Value = False
               zzzPesquisaEstatisticas()
         End Select

      Catch
         ' On desktop, the mouse pointer is reset to default before the error is handled.
         If supAmbienteDesktop() Then CObj(Form).MousePointer = vbDefault
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Serves cells of the statistics grid straight from the array of the active view; grid rows
   ''' start at 1, matching the arrays whose row 0 is unused.
   ''' </summary>
   Public Sub trgEstatistica_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgEstatistica.Fetch


      If optUsuario.Value Then
         Value = glfEstatisticaUsuario(Col, Row)
      Else
         Value = glfEstatisticaFuncao(Col, Row)
      End If

   End Sub
   Public Sub trgEventos_ClickOnPoint(Row As Integer, Col As Short, Botao As Short, ByRef Cancel As Boolean)

      ' Makes the clicked row current so that details and removal act on it.
      trgEventos.RowIndex = Row

   End Sub
   Public Sub trgEventos_DblClick()


      zzzExibeDetalhes()

   End Sub
   ''' <summary>
   ''' Chooses the row icon from the event type in column 2: ListImages index n for type n, from 1
   ''' to 8. Any other value leaves wPicture as it was.
   ''' </summary>
   Public Sub trgEventos_FetchPicture(Row As Integer, Col As Short, ByRef wPicture As System.Drawing.Image)
      Dim wVal As Short

      wVal = Val(trgEventos.ColumnText(2))
      Select Case wVal
         Case 1
            wPicture = imltpEvento.ListImages(1).ExtractIcon()
         Case 2
            wPicture = imltpEvento.ListImages(2).ExtractIcon()
         Case 3
            wPicture = imltpEvento.ListImages(3).ExtractIcon()
         Case 4
            wPicture = imltpEvento.ListImages(4).ExtractIcon()
         Case 5
            wPicture = imltpEvento.ListImages(5).ExtractIcon()
         Case 6
            wPicture = imltpEvento.ListImages(6).ExtractIcon()
         Case 7
            wPicture = imltpEvento.ListImages(7).ExtractIcon()
         Case 8
            wPicture = imltpEvento.ListImages(8).ExtractIcon()
      End Select

   End Sub
   Public Sub trgEventos_ItemMenuClick(ItemMenu As Short)

      ' Popup item 0 shows details; item 1 removes the event.
      Select Case ItemMenu
         Case 0
            zzzExibeDetalhes()
         Case 1
            zzzRemoveEvento()
      End Select

   End Sub
   Public Sub trgEventos_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

      If KeyCode = vbKeyReturn Then zzzExibeDetalhes()

   End Sub
   ''' <summary>
   ''' Supplies each grid cell from glfLogs. Grid rows are 1-based and the list is 0-based, hence
   ''' Row - 1. Column 5 and columns above 14 set nothing.
   ''' </summary>
   Public Sub trgEventos_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgEventos.Fetch
      Dim wNode As Short

      Try
         With glfLogs(Row - 1)
            Select Case Col
               Case 1
                  Value = .nrEvento
               Case 2
                  Value = .tpEvento
               Case 3
                  Value = .chOpcao
               Case 4
                  Value = .dsOpcao
               Case 6
                  Value = .dtLog
               Case 7
                  Value = .nmUsuario
               Case 8
                  ' Only the option-related types 1, 2, 5 and 7 resolve the option name against
                  ' the tree; the other types show dsOpcao as logged.
                  If .tpEvento = "1" Or .tpEvento = "2" Or .tpEvento = "5" Or .tpEvento = "7" Then
                     For wNode = 1 To tvwEventos.Nodes.Count
                        ' Takes the text after the last "|" of each node key, so "|Opções do
                        ' Sistema S|A|B" yields "B", and compares it with chOpcao. On a match, the
                        ' tree text is shown when dsOpcao is blank or equals it without "&";
                        ' otherwise the cell shows "Opção renomeada" plus the logged name. No
                        ' match at all gives "Opção removida".
                        If Right(tvwEventos.Nodes(wNode).Key, VB6Methods.Len6(tvwEventos.Nodes(wNode).Key) - InStrRev(tvwEventos.Nodes(wNode).Key, "|")) = .chOpcao Then
                           If Trim(.dsOpcao) = "" Then
                              Value = tvwEventos.Nodes(wNode).Text 'Se houver opção no "Opções excluidas" do menu do pacote "Setup", exibi-la.
                           ElseIf Replace(Trim(.dsOpcao), "&", "") = tvwEventos.Nodes(wNode).Text Then
                              Value = tvwEventos.Nodes(wNode).Text
                           Else
                              Value = "Opção renomeada" & If(.dsOpcao = "", "", ": " & Replace(.dsOpcao, "&", ""))
                           End If
                           Exit Sub
                        End If
                     Next wNode
                     Value = "Opção removida" & If(.dsOpcao = "", "", ": " & Replace(.dsOpcao, "&", ""))
                  Else
                     Value = .dsOpcao 'Se for diferente de operações, assume o texto vindo da Log.
                  End If
               Case 9
                  Value = .nrMatricula
               Case 10
                  Value = .nrCPFCGC
               Case 11
                  Value = .nmUsuarioAutorizador
               Case 12
                  Value = .dsAtualizacao
               Case 13
                  Value = .nmComputador
               Case 14
                  Value = .dsEnderecoIP
            End Select
         End With
      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Without a popup menu, the chosen action is stored and tvwEventos_NodeClick is run on the
   ''' selected node to apply it.
   ''' </summary>
   Public Sub cmdWRemoveSelecao_Click()


      glfWBotaoSelecionado = "Remove Seleção"
      tvwEventos_NodeClick(tvwEventos.SelectedItem)

   End Sub
   Public Sub cmdWRestauraPadrao_Click()


      glfWBotaoSelecionado = "Restaura Padrão"
      tvwEventos_NodeClick(tvwEventos.SelectedItem)

   End Sub
   Public Sub cmdWSelecionaTodos_Click()


      glfWBotaoSelecionado = "Seleciona Todos"
      tvwEventos_NodeClick(tvwEventos.SelectedItem)

   End Sub
   Public Sub tvwEventos_Click()


      ' A single click toggles the selected node, the same as a double click.
      tvwEventos_DblClick()

   End Sub
   ''' <summary>
   ''' Flips the selected node between its included and excluded image: 1 and 2 for users, 7 and 8
   ''' for options, and the consecutive pairs 11/12 up to 27/28 for event types. Any other image,
   ''' such as a folder's, is written back unchanged.
   ''' </summary>
   Public Sub tvwEventos_DblClick()
      Dim wVal As Short

      wVal = Val(tvwEventos.SelectedItem.Image)
      Select Case wVal
         Case 1
            wVal = 2
         Case 2
            wVal = 1
         Case 7 'Inclui opção para exibição.
            wVal = 8
         Case 8 'Exclui opção para exibição.
            wVal = 7
         Case 11 'Inclui tipo de evento "Entrada em funções".
            wVal = 12
         Case 12 'Exclui tipo de evento "Entrada em funções".
            wVal = 11
         Case 13 'Inclui tipo de evento "Saída de funções".
            wVal = 14
         Case 14 'Exclui tipo de evento "Saída de funções".
            wVal = 13
         Case 15 'Inclui tipo de evento "Entrada no sistema".
            wVal = 16
         Case 16 'Exclui tipo de evento "Entrada no sistema".
            wVal = 15
         Case 17 'Inclui tipo de evento "Saída do sistema.
            wVal = 18
         Case 18 'Exclui tipo de evento "Saída do sistema.
            wVal = 17
         Case 19 'Inclui tipo de evento "Operações internas a funções".
            wVal = 20
         Case 20 'Exclui tipo de evento "Operações internas a funções".
            wVal = 19
         Case 21 'Inclui tipo de evento "Operações de sistema".
            wVal = 22
         Case 22 'Exclui tipo de evento "Operações de sistema".
            wVal = 21
         Case 25 'Inclui tipo de evento "Operações internas a funções não removíveis"
            wVal = 26
         Case 26 'Exclui tipo de evento "Operações internas a funções não removíveis".
            wVal = 25
         Case 27 'Inclui tipo de evento "Entrada no sistema mal sucedida".
            wVal = 28
         Case 28 'Exclui tipo de evento "Entrada no sistema mal sucedida".
            wVal = 27
      End Select
      tvwEventos.SelectedItem.Image = wVal

   End Sub
   Public Sub tvwEventos_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)


      ' The space key toggles the selected node too.
      If KeyCode = Keys.Space Then tvwEventos_DblClick()

   End Sub
   Public Sub tvwEventos_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

      'Por incompatibilidade entre as máquinas, este procedimento somente é usado se supAmbienteDesktop retornar True.
      If supAmbienteDesktop Then glfClicouBotaoDireito = (Button = 2)

   End Sub

   Public Sub tvwEventos_NodeClick(<SUTipo(GetType(PrilaLio.ISUTreeViewNode))> Node As Object)
      Dim wIndex As Short, wSeleciona As String = "", wItemMenu As Short
      Dim wOpcao As String = "", wNodeKey As String = ""

      Try

         'Por incompatibilidade entre as máquinas, este procedimento somente é usado se supAmbienteDesktop retornar True.
         If supAmbienteDesktop Then
            'Se clicou em + ou -, expande ou retrai o Menu.
            If Not glfClicouBotaoDireito Then
               Node.Expanded = Not Node.Expanded
               Exit Sub
            End If
            glfClicouBotaoDireito = False
         End If
         ' Nodes without children, and the root, have no group to act on.
         If tvwEventos.SelectedItem.Children = 0 Or tvwEventos.SelectedItem.Text = NODE_CONDICOES Then
            If Not supAmbienteDesktop Then
               cmdWSelecionaTodos.Enabled = False
               cmdWRemoveSelecao.Enabled = False
               cmdWRestauraPadrao.Enabled = False
            End If
            Exit Sub
         End If
         If supAmbienteDesktop Then
            CObj(Form).PopupMenu(mnuTreeView)
         Else 'Este IF está em desuso, já que, PrilaLio não fornece mnuTreeView
            cmdWSelecionaTodos.Enabled = True
            cmdWRemoveSelecao.Enabled = True
            cmdWRestauraPadrao.Enabled = True
         End If
         wNodeKey = tvwEventos.SelectedItem.Text
         wItemMenu = tvwEventos.SelectedItem.Index
         ' The three group nodes are recognized by their text. Any other node reaching here is an
         ' option folder, whose key starts with "|Opções do Sistema" (18 characters), so Left(key,
         ' 18) maps every folder to that case.
         If wNodeKey <> NODE_USUARIOS And wNodeKey <> NODE_TIPOS_EVENTOS And wNodeKey <> "Opções do Sistema " & glbGenericas.SiglaSistema Then
            wNodeKey = Left(tvwEventos.Nodes(wItemMenu).Key, 18)
            If Not supAmbienteDesktop Then
               cmdWSelecionaTodos.Enabled = False
               cmdWRemoveSelecao.Enabled = False
               cmdWRestauraPadrao.Enabled = False
            End If
         End If
         If supAmbienteDesktop Then
            If CObj(mnuSelecionaTodos).Checked Then
               wOpcao = "Seleciona Todos"
               CObj(mnuSelecionaTodos).Checked = False
            ElseIf CObj(mnuRestauraPadrao).Checked Then
               wOpcao = "Restaura Padrão"
               CObj(mnuRestauraPadrao).Checked = False
            ElseIf CObj(mnuRemoveSelecao).Checked Then
               wOpcao = "Remove Seleção"
               CObj(mnuRemoveSelecao).Checked = False
            End If
         Else
            wOpcao = glfWBotaoSelecionado
         End If
         Select Case wOpcao
            Case "Seleciona Todos"
               Select Case wNodeKey
                  Case NODE_TIPOS_EVENTOS 'Incluidos todos os tipos de eventos.
                     tvwEventos.Nodes("Entrada em funções").Image = 11
                     tvwEventos.Nodes("Saída de funções").Image = 13
                     tvwEventos.Nodes("Entrada no sistema").Image = 15
                     tvwEventos.Nodes("Entrada no sistema mal sucedida").Image = 27
                     tvwEventos.Nodes("Saída do sistema").Image = 17
                     tvwEventos.Nodes("Operações internas a funções").Image = 19
                     tvwEventos.Nodes("Operações de sistema").Image = 21
                     tvwEventos.Nodes("Operações internas a funções não removíveis").Image = 25
                  Case NODE_USUARIOS 'Inclui todas as opções de usuário.
                     ' Each user node and "Usuário desconhecido" are included through the Children
                     ' - 1 loop, then "Usuários removidos" separately.
                     wSeleciona = tvwEventos.Nodes(NODE_USUARIOS).Child.Key
                     For wIndex = 1 To tvwEventos.Nodes(NODE_USUARIOS).Children - 1
                        tvwEventos.Nodes(wSeleciona).Image = 1 'Inclui usuário.
                        wSeleciona = tvwEventos.Nodes(wSeleciona).Next.Key
                     Next wIndex
                     tvwEventos.Nodes("Usuários removidos").Image = 1 'Inclui usuário "Usuários removidos".
                  Case "Opções do Sistema " & glbGenericas.SiglaSistema 'Inclui todas as opções para exibição.
                     ' Applies to all leaf options below, including "Opções removidas" when run on
                     ' the root.
                     zzzExecutaSelecao(tvwEventos.SelectedItem, True)
                  ' Any option folder: only the options beneath it change.
                  Case "|Opções do Sistema"
                     zzzExecutaSelecao(tvwEventos.SelectedItem, True)
               End Select
            Case "Remove Seleção"
               Select Case wNodeKey
                  Case NODE_TIPOS_EVENTOS 'Exclui todos os tipos de evento.
                     tvwEventos.Nodes("Entrada em funções").Image = 12
                     tvwEventos.Nodes("Saída de funções").Image = 14
                     tvwEventos.Nodes("Entrada no sistema").Image = 16
                     tvwEventos.Nodes("Entrada no sistema mal sucedida").Image = 28
                     tvwEventos.Nodes("Saída do sistema").Image = 18
                     tvwEventos.Nodes("Operações internas a funções").Image = 20
                     tvwEventos.Nodes("Operações de sistema").Image = 22
                     tvwEventos.Nodes("Operações internas a funções não removíveis").Image = 26
                  Case NODE_USUARIOS 'Exclui todas as opções de usuário.
                     wSeleciona = tvwEventos.Nodes(NODE_USUARIOS).Child.Key
                     For wIndex = 1 To tvwEventos.Nodes(NODE_USUARIOS).Children - 1
                        tvwEventos.Nodes(wSeleciona).Image = 2 'Exclui usuário.
                        wSeleciona = tvwEventos.Nodes(wSeleciona).Next.Key
                     Next wIndex
                     tvwEventos.Nodes("Usuários removidos").Image = 2 'Remove opção "Usuários removidos".
                  Case "Opções do Sistema " & glbGenericas.SiglaSistema 'Exclui todas as opções para exibição.
                     zzzExecutaSelecao(tvwEventos.SelectedItem, False)
                  Case "|Opções do Sistema"
                     zzzExecutaSelecao(tvwEventos.SelectedItem, False)
               End Select
            Case "Restaura Padrão"
               Select Case wNodeKey
                  Case NODE_TIPOS_EVENTOS
                     ' Restaura Padrão brings back the defaults of Form_Load: four types included
                     ' and the other four excluded.
                     tvwEventos.Nodes("Entrada em funções").Image = 11
                     tvwEventos.Nodes("Saída de funções").Image = 13
                     tvwEventos.Nodes("Entrada no sistema").Image = 15
                     tvwEventos.Nodes("Entrada no sistema mal sucedida").Image = 27
                     tvwEventos.Nodes("Saída do sistema").Image = 17
                     tvwEventos.Nodes("Operações internas a funções").Image = 20
                     tvwEventos.Nodes("Operações de sistema").Image = 22
                     tvwEventos.Nodes("Operações internas a funções não removíveis").Image = 26
                  Case NODE_USUARIOS
                     ' All users are included, then "Usuário desconhecido" and "Usuários
                     ' removidos" are set back to excluded.
                     wSeleciona = tvwEventos.Nodes(NODE_USUARIOS).Child.Key
                     For wIndex = 1 To tvwEventos.Nodes(NODE_USUARIOS).Children - 1
                        tvwEventos.Nodes(wSeleciona).Image = 1 'Inclui usuários.
                        wSeleciona = tvwEventos.Nodes(wSeleciona).Next.Key
                     Next wIndex
                     tvwEventos.Nodes("Usuários removidos").Image = 2 'Exclui usuário "Usuários removidos".
                     tvwEventos.Nodes("Usuário desconhecido").Image = 2
                  Case "Opções do Sistema " & glbGenericas.SiglaSistema
                     ' All options are included. Because that also includes "Opções removidas" on
                     ' the root, it is then set back to excluded.
                     zzzExecutaSelecao(tvwEventos.SelectedItem, True)
                     tvwEventos.Nodes("Opções removidas").Image = 8 'Apaga evento "Opções removidas".
                  Case "|Opções do Sistema"
                     zzzExecutaSelecao(tvwEventos.SelectedItem, True)
               End Select
         End Select

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Deletes the Log rows whose nrEvento is in the list, which is placed as-is inside IN (...),
   ''' either as a comma-separated list or a single number. The result of supExecutaSQL is returned;
   ''' False makes the callers stop before querying again.
   ''' </summary>
   Friend Function xxxApaga_Log(parnrEvento_IN As String) As Boolean

      Return supExecutaSQL("DELETE FROM Log WHERE nrEvento IN (" & parnrEvento_IN & ")", 512, Nothing)

   End Function
   ''' <summary>
   ''' Loads the users with cdUsuario &gt; 0 into parRetorno, ordered by full name; code 0 is left
   ''' to the "Usuário desconhecido" node added by Form_Load.
   ''' </summary>
   Friend Function xxxConsulta_Usuario(parRetorno As clsContainer) As Boolean
      Dim wSQL As String

      wSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario"
      wSQL &= " FROM Usuario"
      wSQL &= " WHERE cdUsuario > 0"
      wSQL &= " ORDER BY nmCompletoUsuario"

      Return parRetorno.LoadFromSQL(wSQL, Nothing, 512, False)

   End Function
   ''' <summary>
   ''' Fills the shared report parameters for the event listing. The column headings in the second
   ''' header line are spaced to start where sbbButtonBar_Imprime writes each field (date at 1, user
   ''' name at 21, IP at 57 and so on).
   ''' </summary>
   Private Sub zzzDefineRelatorioEventos()
      ReDim glbColunas(0)
      With glbNovoParametrosRelatorio
         .cdRelatorio = 0
         .dsCabecalhoLinha1 = "Eventos                                                                                             Período: <@DtInic@> a <@DtFina@>"
         .dsCabecalhoLinha2 = "Data e hora         Nome do usuário                     IP              Computador        Matrícula  CPF/CGC            Autorizador     Ação"
         .dsFonteCabecalhoLinha1 = "Roman 17cpi"
         .dsFonteCabecalhoLinha2 = "Roman 17cpi"
         .dsFonteDados = "Roman 17cpi"
         .dsFonteDoTitulo = "Roman 17cpi"
         .dsNomeArquivo = "sulog@@@.rel"
         .dsTextoFinal = ""
         .dsTitulo = "<@NmCliente                                               @>                                                           Página: " & Chr(14) & "PPPP"
         .inAlinhaCabecalhoLinha1 = 0
         .inAlinhaCabecalhoLinha2 = 0
         .inAlinhaTitulo = 0
         .inGrade = "N"
         .inImprimeRodape = True
         .inSaidaCriptografada = True
         .inSaidaRelatorio = 2
         .inTrueGrid = "N"
         .nmRelatorio = TAG_MENU_EVENTOS
         .nrColunasLinha = 0
         .nrLinasPorPagina = 0
         .nrLinhaAposTitulo = 0
         .nrLinhasAposCabecalhoLinha1 = 1
         .nrLinhasAposCabecalhoLinha2 = 0
         .nrTamanhoFonteCabecalhoLinha1 = 17
         .nrTamanhoFonteCabecalhoLinha2 = 17
         .nrTamanhoFonteDados = 17
         .nrTamanhoFonteTitulo = 17
         .nrTamanhoLinha = 0
         .nrCopias = 1
         .tmPapel = 0
      End With
   End Sub
   ''' <summary>
   ''' Report parameters for the by-function statistics, with headings matching the 59/7/11 columns
   ''' printed in sbbButtonBar_Imprime.
   ''' </summary>
   Private Sub zzzDefineRelatorioPorFuncao()
      ReDim glbColunas(0)
      With glbNovoParametrosRelatorio
         .cdRelatorio = 0
         .dsCabecalhoLinha1 = "Estatística por função                         Período: <@DtInic@> a <@DtFina@>"
         .dsCabecalhoLinha2 = "Operação/Opção                                              Acessos  Percentual"
         .dsFonteCabecalhoLinha1 = "Roman 10cpi"
         .dsFonteCabecalhoLinha2 = "Roman 10cpi"
         .dsFonteDados = "Roman 10cpi"
         .dsFonteDoTitulo = "Roman 10cpi"
         .dsNomeArquivo = "suesf@@@.rel"
         .dsTextoFinal = ""
         .dsTitulo = "<@NmCliente                                               @>                                                           Página: " & Chr(14) & "PPPP"
         .inAlinhaCabecalhoLinha1 = 0
         .inAlinhaCabecalhoLinha2 = 0
         .inAlinhaTitulo = 0
         .inGrade = "N"
         .inImprimeRodape = True
         .inSaidaCriptografada = True
         .inSaidaRelatorio = 2
         .inTrueGrid = "N"
         .nmRelatorio = "Estatística por função"
         .nrColunasLinha = 0
         .nrLinasPorPagina = 0
         .nrLinhaAposTitulo = 0
         .nrLinhasAposCabecalhoLinha1 = 1
         .nrLinhasAposCabecalhoLinha2 = 0
         .nrTamanhoFonteCabecalhoLinha1 = 10
         .nrTamanhoFonteCabecalhoLinha2 = 10
         .nrTamanhoFonteDados = 10
         .nrTamanhoFonteTitulo = 10
         .nrTamanhoLinha = 0
         .nrCopias = 1
         .tmPapel = 0
      End With
   End Sub
   ''' <summary>
   ''' Report parameters for the by-user statistics, with headings matching the 29/17/6/17/6 columns
   ''' printed in sbbButtonBar_Imprime.
   ''' </summary>
   Private Sub zzzDefineRelatorioPorUsuario()
      ReDim glbColunas(0)
      With glbNovoParametrosRelatorio
         .cdRelatorio = 0
         .dsCabecalhoLinha1 = "Estatística por usuário                        Período: <@DtInic@> a <@DtFina@>"
         .dsCabecalhoLinha2 = "Usuário                      Acessos ao sistema      % Acessos a funções      %"
         .dsFonteCabecalhoLinha1 = "Roman 10cpi"
         .dsFonteCabecalhoLinha2 = "Roman 10cpi"
         .dsFonteDados = "Roman 10cpi"
         .dsFonteDoTitulo = "Roman 10cpi"
         .dsNomeArquivo = "suesu@@@.rel"
         .dsTextoFinal = ""
         .dsTitulo = "<@NmCliente                                               @>                                                           Página: " & Chr(14) & "PPPP"
         .inAlinhaCabecalhoLinha1 = 0
         .inAlinhaCabecalhoLinha2 = 0
         .inAlinhaTitulo = 0
         .inGrade = "N"
         .inImprimeRodape = True
         .inSaidaCriptografada = True
         .inSaidaRelatorio = 2
         .inTrueGrid = "N"
         .nmRelatorio = "Estatística por usuário"
         .nrColunasLinha = 0
         .nrLinasPorPagina = 0
         .nrLinhaAposTitulo = 0
         .nrLinhasAposCabecalhoLinha1 = 1
         .nrLinhasAposCabecalhoLinha2 = 0
         .nrTamanhoFonteCabecalhoLinha1 = 10
         .nrTamanhoFonteCabecalhoLinha2 = 10
         .nrTamanhoFonteDados = 10
         .nrTamanhoFonteTitulo = 10
         .nrTamanhoLinha = 0
         .nrCopias = 1
         .tmPapel = 0
      End With
   End Sub
   ''' <summary>
   ''' Walks the subtree under parNode depth first through Child and Next links. Leaves whose image
   ''' is 7 or 8 are set to 7 when parChecked is True and to 8 otherwise. Leaves with any other
   ''' image are untouched, and nodes with children are recursed into, so folders keep their icon.
   ''' </summary>
   Private Sub zzzExecutaSelecao(parNode As Object, parChecked As Boolean)
      Dim wChild As Object

      Try

         wChild = parNode.Child
         Do While wChild IsNot Nothing
            If wChild.Children = 0 Then
               If parChecked Then
                  If wChild.Image = 7 Or wChild.Image = 8 Then wChild.Image = 7 'Adiciona opção de sistema.
               Else
                  If wChild.Image = 7 Or wChild.Image = 8 Then wChild.Image = 8 'Exclui opção de sistema.
               End If
            Else
               zzzExecutaSelecao(wChild, parChecked)
            End If
            wChild = wChild.Next
         Loop

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Opens the detail form for the current row, passing the option text shown in grid column 8 and
   ''' the event number from column 1. Does nothing when the grid is empty or no row is current.
   ''' </summary>
   Private Sub zzzExibeDetalhes()
      Dim wDetalhes As clrDetalhesEvento

      Try

         If trgEventos.Rows = 0 Or trgEventos.RowIndex = 0 Then Exit Sub
         wDetalhes = supInicializaFormModal(Of frmDetalhesEvento, clrDetalhesEvento)()
         wDetalhes.NomeOpcao = trgEventos.ColumnText(8)
         wDetalhes.NrEvento = trgEventos.ColumnText(1)
         supAbreFormModal(wDetalhes, "", True)

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Bubble sort of rows 1 to UBound by the text in column 1, carrying columns 2 to 5 along; row 0
   ''' is not touched. Only the by-user array (five columns) is sorted; the by-function one keeps
   ''' menu order. While being swapped, columns 2 and 4 pass through Short and columns 3 and 5
   ''' through Decimal.
   ''' </summary>
   Private Sub zzzOrdenaMatriz(parMatriz As String(,))
      Dim wAux As String = "", wAux2 As Short, wAux3 As Decimal, wAux4 As Short, wAux5 As Decimal
      Dim wVar1 As Short, wVar2 As Short

      Try

         For wVar1 = VB6ArrayMethods.UBound6(parMatriz, 2) To 1 Step -1
            For wVar2 = 1 To VB6ArrayMethods.UBound6(parMatriz, 2) - 1
               If parMatriz(1, wVar2) > parMatriz(1, wVar2 + 1) Then
                  wAux = parMatriz(1, wVar2)
                  wAux2 = parMatriz(2, wVar2)
                  wAux3 = parMatriz(3, wVar2)
                  wAux4 = parMatriz(4, wVar2)
                  wAux5 = parMatriz(5, wVar2)
                  parMatriz(1, wVar2) = parMatriz(1, wVar2 + 1)
                  parMatriz(2, wVar2) = parMatriz(2, wVar2 + 1)
                  parMatriz(3, wVar2) = parMatriz(3, wVar2 + 1)
                  parMatriz(4, wVar2) = parMatriz(4, wVar2 + 1)
                  parMatriz(5, wVar2) = parMatriz(5, wVar2 + 1)
                  parMatriz(1, wVar2 + 1) = wAux
                  parMatriz(2, wVar2 + 1) = wAux2
                  parMatriz(3, wVar2 + 1) = wAux3
                  parMatriz(4, wVar2 + 1) = wAux4
                  parMatriz(5, wVar2 + 1) = wAux5
               End If
            Next wVar2
         Next wVar1

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Builds the statistics from glfLogs for the view chosen by optUsuario, without querying again,
   ''' and sizes trgEstatistica so its Fetch handler reads the new array.
   ''' </summary>
   Private Sub zzzPesquisaEstatisticas()
      Dim wTrgRow As Short, wMenu() As typMenu
      Dim wIndex As Short, wUsuario As Short, wFuncao As Short, wUsuarios As Short, wFuncoes As Short

      On Error GoTo Erro

      supMouseHourglass()
      'Por usuário.
      If optUsuario.Value Then
         ' The array restarts with only the unused row 0; a row is appended for each distinct user
         ' name.
         ReDim glfEstatisticaUsuario(5, 0)
         trgEstatistica.LayoutIndex = 1
         trgEstatistica.Rows = 0
         trgEstatistica.Refresh(0)
         For Each R0 As LogConsultaModel In glfLogs
            wUsuario = 0
            For wTrgRow = 1 To VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)
               ' Rows are grouped by the nmUsuario text, compared without regard to case. Row 0
               ' of the array is never used.
               If StrComp(R0.nmUsuario, glfEstatisticaUsuario(1, wTrgRow), vbTextCompare) = 0 Then wUsuario = wTrgRow
            Next wTrgRow
            If wUsuario = 0 Then
               'Coloca o nome do usuário no próximo elemento da estrutura que conterá as estatísticas.
               ReDim Preserve glfEstatisticaUsuario(5, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2) + 1)
               glfEstatisticaUsuario(1, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)) = R0.nmUsuario
               glfEstatisticaUsuario(2, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)) = "0"
               glfEstatisticaUsuario(3, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)) = "0"
               glfEstatisticaUsuario(4, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)) = "0"
               glfEstatisticaUsuario(5, VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)) = "0"
               If VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2) = 1 Then wUsuario = 1 Else wUsuario = VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)
            End If
            ' Type 3 rows count as system logins and type 1 rows as function entries; any other
            ' type only creates the user row.
            If R0.tpEvento = 3 Then
               glfEstatisticaUsuario(2, wUsuario) = glfEstatisticaUsuario(2, wUsuario) + 1 'Acessos ao sistema.
               wUsuarios += 1
            ElseIf R0.tpEvento = 1 Then
               glfEstatisticaUsuario(4, wUsuario) = glfEstatisticaUsuario(4, wUsuario) + 1 'Acessos a funções.
               wFuncoes += 1
            End If
         Next R0
         'Armazena a estatística de total de acesso ao sistema para cada usuário.
         If wUsuarios > 0 Or wFuncoes > 0 Then
            On Error Resume Next
            For wTrgRow = 1 To VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)
               ' Percentages are shares of the grand totals: with 3 logins for one user and 1 for
               ' another, wUsuarios is 4 and the shares are 75 and 25.
               If wUsuarios > 0 Then glfEstatisticaUsuario(3, wTrgRow) = (glfEstatisticaUsuario(2, wTrgRow) * 100) / wUsuarios
               Err.Number = 0
               If wFuncoes > 0 Then glfEstatisticaUsuario(5, wTrgRow) = (glfEstatisticaUsuario(4, wTrgRow) * 100) / wFuncoes
               If Err.Number <> 0 Then glfEstatisticaUsuario(5, wTrgRow) = "0"
            Next wTrgRow
            On Error GoTo Erro
         End If
         ' Rows are sorted by name after the percentages are computed.
         zzzOrdenaMatriz(glfEstatisticaUsuario)
         trgEstatistica.Rows = VB6ArrayMethods.UBound6(glfEstatisticaUsuario, 2)
         trgEstatistica.Refresh(0)


      Else

         ' One row per menu entry, in menu order, so the array has as many rows as the menu
         ' structure.
         glbHierarquiaMenus.RetornaEstruturaMenus(wMenu, True)
         ReDim glfEstatisticaFuncao(4, VB6ArrayMethods.UBound6(wMenu, 1))
         'Estrutura da estatística por função estará assim:
         '      coluna 1: Nome do menu.
         '       "   2: Número de acessos.
         '       "   3: % de acessos.
         '       "   4: cdOpcao.
         trgEstatistica.LayoutIndex = 2
         trgEstatistica.Rows = 0
         trgEstatistica.Refresh(0)
         'Preenche coluna 1.
         For wIndex = 1 To VB6ArrayMethods.UBound6(wMenu, 1)
            ' Names are indented 7 spaces per level. Leaf entries start with 0 counts; folders
            ' keep blank counts.
            glfEstatisticaFuncao(1, wIndex) = Space(wMenu(wIndex).nrNivel * 7) & wMenu(wIndex).nmMenu
            If Not wMenu(wIndex).inMenu Then glfEstatisticaFuncao(2, wIndex) = "0" : glfEstatisticaFuncao(3, wIndex) = "0"
            ' Column 4 is wrapped in "|" on both sides, so the InStr test below only matches a
            ' whole idMenu; chOpcao "A1" cannot match inside "|...|A12|".
            glfEstatisticaFuncao(4, wIndex) = "|Opções do Sistema " & glbCodigoIdentificadorSistema & "|" & wMenu(wIndex).idMenu & "|"
         Next wIndex
         'Preenche coluna 2.
         wFuncao = 0
         For Each R0 As LogConsultaModel In glfLogs
            For wIndex = 1 To VB6ArrayMethods.UBound6(glfEstatisticaFuncao, 2)
               ' Each log row, of any type, is counted once, at the first menu row whose id equals
               ' its chOpcao. Rows with options not in the menu are not counted, and wFuncao
               ' totals only the matched rows.
               If InStr(1, glfEstatisticaFuncao(4, wIndex), "|" & R0.chOpcao & "|", vbTextCompare) > 0 Then
                  glfEstatisticaFuncao(2, wIndex) = Val(glfEstatisticaFuncao(2, wIndex)) + 1  'Atribui 1 para o acesso no respectivo capítulo.
                  wFuncao = wFuncao + 1  'Soma 1 no total de acessos, que será utilizado para o cálculo percentual de cada acesso.
                  Exit For
               End If
            Next wIndex
         Next R0
         If wFuncao > 0 Then
            'Preenche coluna 3.
            On Error Resume Next
            For wIndex = 1 To VB6ArrayMethods.UBound6(glfEstatisticaFuncao, 2)
               ' Blank counts belong to folders that matched nothing, and they stay blank; 2 of 8
               ' matched accesses give 25.
               If glfEstatisticaFuncao(2, wIndex) <> "" Then glfEstatisticaFuncao(3, wIndex) = Val(glfEstatisticaFuncao(2, wIndex)) * 100 / wFuncao
            Next wIndex
            On Error GoTo Erro
         End If
         'Mostra as estatísticas por função.
         trgEstatistica.Rows = VB6ArrayMethods.UBound6(glfEstatisticaFuncao, 2)
         trgEstatistica.Refresh(0)
      End If
      supMouseDefault()

      Exit Sub
Erro:
      If supTrataErro(Err, "") Then Stop
      supMouseDefault()
   End Sub
   ''' <summary>
   ''' Deletes the single event in the current row, except type 7 events, which are left alone. It
   ''' then queries again and restores the row and top row the same way as Reapresenta.
   ''' </summary>
   Private Sub zzzRemoveEvento()
      Dim wTrgRow As Short, wTopRow As Short, wNrEvento As Integer

      Try

         If Not supPermiteExclusao(Form, False, True) Then Exit Sub
         If Not supVerificaAutorizacao(TAG_MENU_EVENTOS, BOTAO_EXCLUI) Then Exit Sub
         wTrgRow = trgEventos.RowIndex
         If supAmbienteDesktop() Then wTopRow = CObj(trgEventos).TopRow
         wNrEvento = trgEventos.ColumnText(1)
         If Val(trgEventos.ColumnText(2)) = 7 Then Exit Sub
         trgEventos.Rows = 0
         trgEventos.Refresh(0)
         If Not xxxApaga_Log(wNrEvento) Then Exit Sub
         sbbButtonBar_Consulta()
         If trgEventos.Rows > 0 Then
            If supAmbienteDesktop AndAlso trgEventos.Rows > 11 Then
               If trgEventos.Rows - wTrgRow + 1 < 12 Then
                  CObj(trgEventos).TopRow = wTopRow - 1
               Else
                  CObj(trgEventos).TopRow = wTopRow
               End If
            End If
            trgEventos.RowIndex = If(wTrgRow > trgEventos.Rows, trgEventos.Rows, wTrgRow)
         End If

      Catch
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub
   ''' <summary>
   ''' Hands the form to the base controller.
   ''' </summary>
   Public Sub New(parForm As PrilaLio.ISUForm)
      MyBase.New(parForm)
   End Sub

End Class
