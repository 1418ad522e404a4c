' Drives the rule editor's tree view: clicking a node loads a call, a rule group or a rule into
' the edit panes, dragging moves a rule into another group of the same call, and F2 renames a
' group. A drag runs through form state in order: MouseDown stores the pressed node in
' glfNodeFonte, MouseMove starts the drag from it, DragOver sets DropHighlight only on allowed
' targets, and DragDrop reads both to move the rule. zzzAtribuiNodeAnterior keeps the last
' selected rule or call in glfNodeAnterior, which NodeClick checks for unsaved edits and LostFocus
' restores. NodeClick fills glfServicos, glfAtribuicoes and lblInstrucoes, which the
' attribute-grid helpers later read.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports System.Xml

Partial Friend Class frmEditorRegras
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' The field is chosen by Row, not Col: row 1 sets Nome, 2 Versao, 3 DataHora, 4 Usuario and 5
    ''' Grupo, each on the glfHistorico item with that same index. Any other row is ignored.
    ''' </summary>
    Private Sub trgHistorico_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgHistorico.CellValidate

        Try

            Select Case Row
                Case 1
                    glfHistorico(Row).Nome = Value
                Case 2
                    ' "3" is stored as 3, but text such as "abc" or a value above 32767 raises an
                    ' exception, which is handled in the catch block.
                    glfHistorico(Row).Versao = CType(Value, Short)
                Case 3
                    glfHistorico(Row).DataHora = CType(Value, Date)
                Case 4
                    glfHistorico(Row).Usuario = Value
                Case 5
                    glfHistorico(Row).Grupo = Value
            End Select

        Catch ex As Exception

            ' supTrataErro receives the Err object, and Stop breaks into the debugger only when it
            ' returns True.
            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub
    ''' <summary>
    ''' Moves the dragged rule into the highlighted group. If the rule is already in that group,
    ''' only the highlight is cleared. Otherwise its group and version change in one transaction
    ''' with the integrity and history writes. The tree is refreshed only when no step failed.
    ''' </summary>
    Private Sub tvwRegras_DragDrop(ByRef Source As Control, ByRef x As Single, ByRef y As Single) Handles tvwRegras.DragDrop

        Dim nmChave As String = ""
        Dim nodDestino As VB6Node
        Dim nodGrupoRegra As VB6Node
        Dim rsDados As DAORecordset = Nothing
        Dim strSQL As String

        Try

            ' DragOver highlights only nodes under the source's call, and a drop on a rule is
            ' treated as a drop on the group that holds it.
            If zzzEhRegra(tvwRegras.DropHighlight) Then

                nodGrupoRegra = zzzNodeGrupoRegra(tvwRegras.DropHighlight)

            ElseIf zzzEhGrupoRegra(tvwRegras.DropHighlight) Then

                nodGrupoRegra = tvwRegras.DropHighlight

            Else

                'Só é permitido arrastar até um grupo de regras.

                Exit Sub

            End If

            'Obtém a chave da regra de onde o mouse foi pressionado.

            nmChave = glfNodeFonte.Key

            'Verifica se a regra já não está vinculadada a esse grupo.

            strSQL = "SELECT nmGrupo, nrVersao FROM Regra" & " WHERE cdRegra" & " = '" & supDuplicaApostrofo(nmChave) & "'"

            If Not supConsultaSQL(strSQL, 512, glfBancoDados, rsDados) Then

                Exit Sub

            End If

            ' With no row for the key, nothing is written, but the tree is still refreshed below.
            If Not rsDados.EOF Then

                ' Matching uses the group node's Text against the stored nmGrupo, so dropping into
                ' the rule's current group changes nothing.
                If rsDados("nmGrupo").Value = nodGrupoRegra.Text Then

                    zzzRemoveHighLight()

                    rsDados.Close()

                    Exit Sub

                End If

                'Altera o grupo que a regra pertence, caso não esteja no mesmo grupo.

                strSQL = "UPDATE Regra SET nmGrupo" & " = '" & supDuplicaApostrofo(nodGrupoRegra.Text) & "'" & ", nrVersao" & " = " & rsDados("nrVersao").Value + 1 & " WHERE cdRegra" & " = '" & supDuplicaApostrofo(nmChave) & "'"

                ' The UPDATE text already holds the new version read from this recordset, so it
                ' can be closed now. For example, a stored nrVersao of 4 is written as 5.
                rsDados.Close()

                ' The group update, integrity record and history record commit or roll back
                ' together.
                supBeginTrans()

                'Atualiza a regra.

                If Not supExecutaSQL(strSQL, 512, glfBancoDados) Then

                    ' Rolling back on each failure keeps the rule's old group and version.
                    supRollback()
                    zzzRemoveHighLight()

                    Exit Sub

                End If

                'Grava integridade da regra.

                If Not glfMotor.GravaIntegridadeRegra(nmChave) Then

                    supRollback()
                    zzzRemoveHighLight()

                    Exit Sub

                End If

                'Grava histórico.

                If Not glfMotor.GravaHistorico(nmChave) Then

                    supRollback()
                    zzzRemoveHighLight()

                    Exit Sub

                End If

                ' Reached only after all three writes succeeded.
                supCommitTrans()

            Else

                rsDados.Close()

            End If

            'Obtém o objeto Node da regra incluida.

            nodDestino = tvwRegras.Nodes.Item(nmChave)

            'Verifica se existe filtro aplicado ao mostrar as regras e se a regra arrastada está inativa.

            If nodDestino.Image = IMG_REGRA_INATIVA And chkSomenteAtivas.Value Then

                ' With the only-active filter checked and the moved rule showing the inactive
                ' image, the group node is selected instead of the rule.
                nmChave = nodGrupoRegra.Key

            End If

            'Limpa a tela na troca de regra.

            sbbButtonBar_Limpa()

            'Obtém o objeto Node da regra incluida.

            nodDestino = tvwRegras.Nodes.Item(nmChave)

            'Ativa o clique do grupo selecionado.

            tvwRegras_NodeClick(nodDestino)

            'Apresenta o objeto selecionado e torna-o visível na TreeView.

            tvwRegras.SelectedItem = nodDestino

            ' Expands parent nodes and scrolls so the selected node is visible.
            nodDestino.EnsureVisible()

            ' Focus moves to the rule name only when the final node is a rule, not in the group
            ' fallback.
            If zzzEhRegra(nodDestino) Then

                supVoltaCampo(mskNomeRegra)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub
    ''' <summary>
    ''' Within 200 units of the top edge, glfScrollDirection becomes 0; within 200 of the bottom, it
    ''' becomes 1. In both cases timScrollTreeView is enabled, and elsewhere it is disabled. For
    ''' example, with a height of 3000, y = 2900 gives direction 1 and y = 1500 stops the timer.
    ''' </summary>
    Private Sub tvwRegras_DragOver(ByRef Source As Control, ByRef x As Single, ByRef y As Single, ByRef State As Short) Handles tvwRegras.DragOver

        Dim blnInclui As Boolean
        Dim nodChamada As VB6Node
        Dim nodDestino As VB6Node

        Try

            nodDestino = tvwRegras.HitTest(x, y)

            If y > 0 And y < 200 Then

                glfScrollDirection = 0
                timScrollTreeView.Enabled = True

            ElseIf y > tvwRegras.Height - 200 And y < tvwRegras.Height Then

                glfScrollDirection = 1
                timScrollTreeView.Enabled = True

            Else

                timScrollTreeView.Enabled = False

            End If

            ' The scroll decision runs before this test, so it still applies while the pointer is
            ' over blank tree space.
            If nodDestino Is Nothing Then

                tvwRegras.DropHighlight = Nothing

                Exit Sub

            End If

            ' The source's call is the reference: a target belongs to it either as its direct
            ' child (a group) or through its own call ancestor (a rule).
            nodChamada = zzzNodeChamada(glfNodeFonte)

            If zzzEhGrupoRegra(nodDestino) Or zzzEhRegra(nodDestino) Then

                'Os nós de destino devem ser apenas regras ou grupos de regras, e devem pertencer à chamada ativa.

                If nodDestino.Parent Is nodChamada Then

                    blnInclui = True

                ElseIf zzzNodeChamada(nodDestino) Is nodChamada Then

                    blnInclui = True

                Else

                    blnInclui = False

                End If

            Else

                blnInclui = False

            End If

            'Estado de acordo com o permitido.

            If blnInclui Then

                ' DragDrop reads this highlight as the drop target, so clearing it on rejected
                ' nodes is what prevents the drop.
                tvwRegras.DropHighlight = nodDestino

            Else

                tvwRegras.DropHighlight = Nothing

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub
    Private Sub tvwRegras_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwRegras.KeyDown

        ' Runs before the F2 test, so each key press updates glfNodeAnterior when a rule or call
        ' is selected.
        Call zzzAtribuiNodeAnterior()

        ' Only group nodes can be renamed this way.
        If KeyCode = Keys.F2 And zzzEhGrupoRegra(tvwRegras.SelectedItem) Then

            Dim strNovoNome As String = Trim(supInputBox("Informe o novo nome:", "Grupo", tvwRegras.SelectedItem.Text, "Tamanho=50"))

            ' A blank or unchanged name is rejected inside zzzAlteraNomeGrupoRegra, so no check is
            ' needed here.
            Call zzzAlteraNomeGrupoRegra(strNovoNome)

        End If

    End Sub
    Private Sub tvwRegras_LostFocus() Handles tvwRegras.LostFocus

        ' One-shot: the flag is reset as soon as it is used, and the selection goes back to the
        ' last rule or call recorded.
        If glfBloqueiaSaidaGrid Then

            glfBloqueiaSaidaGrid = False

            tvwRegras.SelectedItem = glfNodeAnterior

        End If

    End Sub

    ''' <summary>
    ''' DropHighlight is used here to hold the hit test. Only a press on a node updates the
    ''' selection and glfNodeFonte, so a press on blank space leaves the earlier source in place.
    ''' </summary>
    Private Sub tvwRegras_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwRegras.MouseDown

        'Guarda onde o mouse foi pressionado para possível drag.

        tvwRegras.DropHighlight = tvwRegras.HitTest(x, y)

        If Not tvwRegras.DropHighlight Is Nothing Then

            tvwRegras.SelectedItem = tvwRegras.HitTest(x, y)

            glfNodeFonte = tvwRegras.SelectedItem

        End If

        ' Called after the selection changes, so it records the node just pressed if that node is
        ' a rule or call.
        Call zzzAtribuiNodeAnterior()

    End Sub

    ''' <summary>
    ''' Only while the left button (1) is held, and only when the source is a rule in an active
    ''' group, does a drag start. The drag icon comes from the image list entry at the node's Image
    ''' index.
    ''' </summary>
    Private Sub tvwRegras_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwRegras.MouseMove

        Try

            ' glfBloqueiaDrag is cleared just above the test, so the test depends only on the rule
            ' and active-group checks.
            If Button = 1 Then

                If glfNodeFonte Is Nothing Then

                    Exit Sub

                End If

                'Libera o drag.

                glfBloqueiaDrag = False

                'Somente pode arrastar regras ativas.

                If Not glfBloqueiaDrag AndAlso zzzEhRegra(glfNodeFonte) AndAlso zzzGrupoAtivo(glfNodeFonte) Then

                    tvwRegras.DragIcon = ImageList1.ListImages(glfNodeFonte.Image).ExtractIcon

                    tvwRegras.Drag(VBRUN.DragConstants.vbBeginDrag)

                End If

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub


    Private Sub tvwRegras_NodeCheck(ByVal Node As VB6Node) Handles tvwRegras.NodeCheck

        Try

            ' The warning appears only when zzzCheckChildren reports failure. The checkbox change
            ' made by the user is not reverted here.
            If Not zzzCheckChildren(Node) Then

                supSMsgBox("Não foi possível realizar a marcação.", vbExclamation)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Each click first saves pending edits, then checks the previous rule or call for unsaved
    ''' changes, and either step can cancel the load. After that the node kind decides the path: a
    ''' call is delegated, a group resets the condition grid, and a rule attaches its service, reads
    ''' the command's arguments from XML, and loads the rule and its history.
    ''' </summary>
    Private Sub tvwRegras_NodeClick(ByVal Node As VB6Node) Handles tvwRegras.NodeClick

        Dim nodLocal As XmlNode
        Dim nodParametro As XmlNode
        Dim strChamada As String
        Dim intItem As Short
        Dim blnAtiva As Boolean

        strChamada = ""

        Try

            'Grava a alteração feita sem o uso do botão salvar.

            If Not zzzGravaPorMensagem(Node, False) Then

                Exit Sub

            End If

            'Verifica se a regra esta aberta para alteração.

            If Not glfNodeAnterior Is Nothing Then

                If Not zzzVerificaRegraNaoSalva(glfNodeAnterior) Then

                    Exit Sub

                End If

            End If

            chkAtiva.Enabled = True

            Call zzzDesabilitaCampos(False)

            ' This one active flag drives the New, Delete, Duplicate and Preview buttons and
            ' enables the tab control.
            blnAtiva = zzzGrupoAtivo(Node)

            'Verifica se o objeto selecionado pertence a uma chamada.

            If zzzEhChamada(Node) Then

                Call zzzClicaChamada(Node.Key, blnAtiva)

                Exit Sub

            End If

            'Limpa os campos da tela.

            If Not zzzLimpaTela(False, False) Then

                ' If the screen cannot be cleared, a helper message is shown and the previous
                ' contents stay.
                zzzMensagemLimpaTela()

                Exit Sub

            End If

            'Verifica se o nó selecionado é um grupo de regras.

            If zzzEhGrupoRegra(Node) Then

                'Permite inclusão de uma regra na chamada selecionada.

                sbbButtonBar.Buttons("Novo").Enabled = blnAtiva

                ' Delete is enabled only for a group without children. A non-empty group leaves
                ' the button as it was.
                If Node.Children = 0 Then

                    sbbButtonBar.Buttons("Exclui").Enabled = True

                End If

                'Limpa o grid de condições.

                trgCondicoes.Clear()
                lblInstrucoes.Caption = ""

                ' Index 0 stays unused. Loops over these lists start at 1, and UBound6 gives the
                ' number of items.
                ReDim glfCondicoes(0)

                Exit Sub

            End If

            'So deve entrar nessa parte, caso for regra.

            If Not zzzEhRegra(Node) Then

                Exit Sub

            End If

            'Não permite excluir ou duplicar uma regra inativa.

            sbbButtonBar.Buttons("Exclui").Enabled = blnAtiva
            sbbButtonBar.Buttons("Duplica").Enabled = blnAtiva

            sbbButtonBar.Buttons("Visualiza").Enabled = blnAtiva

            'Se a regra estiver inativa não permite alterar.

            ocxAbas.Enabled = blnAtiva

            'Anexa a DLL do serviço da chamada.

            If Not zzzAnexaDLL(Node) Then

                supSMsgBox("Falha ao obter dados do serviço.", vbExclamation)

                Exit Sub

            End If

            ' A fresh document is loaded for each rule click from the command list that the newly
            ' created product object returns.
            glfServicos = New XmlDocument

            If Not glfServicos.TryLoadXml(zzzProduto().ObtemComandos()) Then

                Exit Sub

            End If

            'Verifica se hávariáveis editáveis definidas na chamada.

            Dim lstParametros() As clsAtribuicao

            ReDim lstParametros(0)

            ReDim glfAtribuicoes(0)

            ' The command name comes from the call's nmComando field. lblInstrucoes keeps it so
            ' zzzAtualizaConsultaAtribuicoes can build its XPath from the label.
            strChamada = zzzRetornaCampoChamada(zzzNodeChamada(Node).Text, "nmComando")

            lblInstrucoes.Caption = strChamada

            ' A command name with no match leaves nodLocal as Nothing, and the loop below then
            ' raises an exception that is handled in the catch block.
            nodLocal = glfServicos.SelectSingleNode("/Comandos/Comando[Nome=""" & strChamada & """]/Argumentos")

            trgAtribuicoes.VListColumn = 1
            trgAtribuicoes.VListStyle = 1
            trgAtribuicoes.VListCount = 0

            For Each nodParametro In nodLocal.ChildNodes

                ' Val gives 0 for "0", a missing value or blank text, so those arguments wait in
                ' lstParametros while editable ones go straight into glfAtribuicoes.
                If Val(zzzObtemValorNode(nodParametro, "Editavel", "")) = 0 Then

                    If Not zzzInsereAtribuicao(lstParametros, zzzObtemValorNode(nodParametro, "Nome", ""), zzzObtemValorNode(nodParametro, "Tipo", ""), zzzObtemValorNode(nodParametro, "Descricao", ""), zzzObtemValorNode(nodParametro, "Padrao", ""), zzzObtemValorNode(nodParametro, "Editavel", "")) Then

                        Exit Sub

                    End If

                Else

                    If Not zzzInsereAtribuicao(glfAtribuicoes, zzzObtemValorNode(nodParametro, "Nome", ""), zzzObtemValorNode(nodParametro, "Tipo", ""), zzzObtemValorNode(nodParametro, "Descricao", ""), zzzObtemValorNode(nodParametro, "Padrao", ""), zzzObtemValorNode(nodParametro, "Editavel", "")) Then

                        Exit Sub

                    End If

                End If

            Next

            ' Counts only the editable arguments, which occupy items 1 to this count.
            glfAtributosDisponiveis = VB6ArrayMethods.UBound6(glfAtribuicoes, 1)

            ' Appends the non-editable arguments after the editable ones. For example, with
            ' Editavel values 1, 0, 1, items 1 and 2 are editable, the count is 2, and the
            ' non-editable one becomes item 3.
            For intItem = 1 To VB6ArrayMethods.UBound6(lstParametros, 1)

                If Not zzzInsereAtribuicao(glfAtribuicoes, lstParametros(intItem).Campo, lstParametros(intItem).Tipo, lstParametros(intItem).Descricao, lstParametros(intItem).Valor, lstParametros(intItem).Editavel) Then

                    Exit Sub

                End If

            Next intItem

            Call zzzCarrega(Node.Key, 0)
            Call zzzCarregaHistorico(Node.Key)

            ' The grid shows only the first glfAtributosDisponiveis items, so only the editable
            ' arguments appear.
            trgAtribuicoes.Rows = glfAtributosDisponiveis
            trgAtribuicoes.RowIndex = 1

            ' Reached only when the whole rule loaded, so any early exit leaves this flag
            ' unchanged.
            glfBloqueiaGravacao = False

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Switches the tabs between call layout and rule layout. A call shows the call panel with a
    ''' "Chamada" caption, while tab 2 and the history grid are hidden. The function always returns
    ''' True.
    ''' </summary>
    Private Function zzzAjustaAbas(ByVal parEhChamada As Boolean) As Boolean

        ' Retorno: Boolean

        picChamada.Visible = parEhChamada
        picRegra.Visible = Not parEhChamada

        ocxAbas.TabCaption(0) = If(parEhChamada, "Chamada", "Regra")
        ocxAbas.TabVisible(2) = Not parEhChamada

        trgHistorico.Visible = Not parEhChamada

        zzzAjustaAbas = True

    End Function

    ''' <summary>
    ''' Renames the selected group for every rule stored under that group and call. If the new name
    ''' already exists in the database or the tree, the user confirms (default No), the rules merge
    ''' into the existing group, and that node is selected. Otherwise the node's text and key are
    ''' renamed in place.
    ''' </summary>
    Private Sub zzzAlteraNomeGrupoRegra(ByVal parNovoNome As String)

        Dim blnExiste As Boolean
        Dim blnExisteNoGrupo As Boolean
        Dim nmChamada As String
        Dim nmGrupo As String
        Dim strComando As String

        Try

            nmGrupo = tvwRegras.SelectedItem.Text

            'Nome do grupo não pode ficar vazio.

            If Trim(parNovoNome) = "" Then

                supSMsgBox("O nome do grupo de regras é obrigatório.", vbExclamation)

                Exit Sub

            End If

            'Verifica se o nome não é o mesmo.

            If nmGrupo = parNovoNome Then

                Exit Sub

            End If

            'Obtém o nome da chamada.

            nmChamada = tvwRegras.SelectedItem.Parent.Text

            'Verifica se já existe regra com o nome e (chamada e grupo) juntos.

            strComando = "SELECT nmGrupo FROM Regra" & " WHERE nmGrupo" & " = '" & supDuplicaApostrofo(parNovoNome) & "'" &
                                                   " AND nmChamada" & " = '" & supDuplicaApostrofo(nmChamada) & "'"

            ' Passes true when a rule for this call already uses the new group name.
            blnExiste = supExisteSQL(strComando, 512, glfBancoDados)

            'Verifica se o grupo já existe na mesma chamada.

            blnExisteNoGrupo = zzzRetornaNodePelaChave(UCase$(nmChamada & "." & parNovoNome)) IsNot Nothing

            ' Tree keys have the form CALL.GROUP in upper case. For example, call "Venda" with
            ' group "B" gives the key "VENDA.B".
            If blnExiste Or blnExisteNoGrupo Then

                If supFMsgBox("Este grupo de regra já está definido para esta chamada. As regras serão agrupadas sob o mesmo grupo. Deseja contiunar?", vbYesNo + vbQuestion + vbDefaultButton2, 0) = vbNo Then

                    Exit Sub

                End If

            End If

            'Tenta renomear o grupo existente.

            strComando = "UPDATE Regra" & " SET nmGrupo" & " = '" & supDuplicaApostrofo(parNovoNome) & "'" &
                                        " WHERE nmGrupo" & " = '" & supDuplicaApostrofo(nmGrupo) & "'" &
                                        " AND nmChamada" & " = '" & supDuplicaApostrofo(nmChamada) & "'"

            ' If the update fails, the tree is left unchanged.
            If Not supExecutaSQL(strComando, 512, glfBancoDados) Then

                Exit Sub

            End If

            'Grupos já existentes em condições seram agrupados de acordo com o grupo já existente.

            If blnExiste Or blnExisteNoGrupo Then

                'Limpa a tela.

                sbbButtonBar.ButtonExecute("Limpa")

                'Apresenta o grupo existente.

                tvwRegras.SelectedItem = zzzRetornaNodePelaChave(UCase$(nmChamada & "." & parNovoNome))

            Else

                'Renomeia grupo e sua chave.

                tvwRegras.SelectedItem.Text = parNovoNome
                ' Keeps the key in the upper-case call.group form that zzzRetornaNodePelaChave
                ' lookups expect.
                tvwRegras.SelectedItem.Key = UCase$(nmChamada & "." & parNovoNome)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Detaches any current service first. It then reads nmServico for the node's call and creates
    ''' the COM server object that both later steps use. An integrator is created and connected only
    ''' when strNotificacao is non-blank after OnConectarServico. An exception makes the function
    ''' return False.
    ''' </summary>
    Private Function zzzAnexaDLL(ByVal parNode As VB6Node) As Boolean

        '' Retorno: Boolean

        Dim strNotificacao As String
        Dim strServico As String

        strNotificacao = ""
        strServico = ""

        Try

            If Not zzzDesanexaDLL() Then

                Return False

            End If

            'Obtém o nome do serviço para instanciar a classe.

            strServico = zzzRetornaCampoChamada(zzzNodeChamada(parNode).Text, "nmServico")

            'Cria no servidor o objeto a ser executado.

            glfServidor = supCriaServidorCOM(strServico, False)

            'Obtém os dados de conexão.

            glfMotor.OnConectarServico(strServico, strNotificacao)

            If Trim(strNotificacao) <> "" Then

                'Cria o objeto de integração no servidor.

                glfIntegrador = glfServidor.CriaIntegrador()

                'Conecta o serviço no servidor.

                glfIntegrador.Objeto.Conecta(strServico, strNotificacao)

            End If

            'Cria o objeto de Integração no servidor.

            glfProduto = zzzCriaObjetoIntegracao(parNode, glfServidor)

            Return True

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Groups are never recorded, so glfNodeAnterior keeps the last rule or call while group nodes
    ''' are clicked.
    ''' </summary>
    Private Sub zzzAtribuiNodeAnterior()

        If zzzEhRegra(tvwRegras.SelectedItem) Or
        zzzEhChamada(tvwRegras.SelectedItem) Then

            glfNodeAnterior = tvwRegras.SelectedItem

        End If

    End Sub

    ''' <summary>
    ''' Builds a new collection of clsCondicao holding the name, type and description of each
    ''' argument linked to the selected call. The selected node's Text is used as nmChamada. An
    ''' empty result yields an empty collection and True.
    ''' </summary>
    Private Function zzzAtriubuiArgumentos(ByRef parCampos As Collection) As Boolean

        'Retorno: Boolean

        Dim objCampo As clsCondicao
        Dim rsDados As DAORecordset = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT A.nmArgumento AS nmArgumento, A.tpArgumento as tpArgumento, A.dsArgumento as dsArgumento" &
                    " FROM Argumento A" &
                    " INNER JOIN ChamadaArgumento CA ON CA.cdArgumento = A.cdArgumento" &
                    " INNER JOIN Chamada C ON C.cdChamada = CA.cdChamada" &
                    " WHERE nmChamada = '" & supDuplicaApostrofo(tvwRegras.SelectedItem.Text) & "'"

            If Not supConsultaSQL(strSQL, 512, glfBancoDados, rsDados) Then

                Return False

            End If

            Dim parChamada As New Collection

            Do While Not rsDados.EOF

                objCampo = New clsCondicao
                objCampo.Campo = rsDados("nmArgumento").Value
                objCampo.Tipo = rsDados("tpArgumento").Value
                objCampo.Descricao = rsDados("dsArgumento").Value

                Call parChamada.Add(objCampo)

                rsDados.MoveNext()

            Loop

            rsDados.Close()

            ' The caller's collection is replaced only after every row was read, so a failure
            ' leaves it untouched.
            parCampos = parChamada

            zzzAtriubuiArgumentos = True

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        End Try

    End Function

    Private Sub zzzAtualizaBotaoConsultaConidcoes()

        ' Only while column 5 is current: the button shows according to the inConsulta field of
        ' the argument in the current condition row.
        If trgCondicoes.ColumnIndex = 5 Then

            trgCondicoes.ColumnButton(5) = zzzRetornaCampoArgumento(glfCondicoes(trgCondicoes.RowIndex).Campo, "inConsulta")

        End If

    End Sub

    Private Function zzzAtualizaConsultaAtribuicoes() As Boolean

        '' Retorno: Boolean

        Dim blnConsulta As Boolean
        Dim strXPath As String

        strXPath = ""

        Try

            ' Any column other than 2 returns False with no change.
            If trgAtribuicoes.ColumnIndex <> 2 Then

                zzzAtualizaConsultaAtribuicoes = False

                Exit Function

            End If

            ' The row index maps straight to glfAtribuicoes because the editable items fill items
            ' 1 to the grid's row count.
            strXPath = "/Comandos/Comando[Nome=""" & lblInstrucoes.Caption & """]/Argumentos/Argumento[Nome=""" & glfAtribuicoes(trgAtribuicoes.RowIndex).Campo & """]/Consulta"

            'Carrega na XMLserviços as infromações sobre a consulta.

            blnConsulta = zzzObtemValorNode(glfServicos, strXPath, "")

            'Indica se exitem opções de consulta.

            trgAtribuicoes.ColumnButton(2) = blnConsulta

            Return True

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        End Try

    End Function

    Private Function zzzAtualizaListView() As Boolean

        '' Retorno: Boolean

        Dim objCondicao As clsCondicao
        Dim itmRegra As VB6ListItem

        Try

            ' The list is emptied on every call, so an empty glfChamadaFiltro returns False and
            ' leaves the list blank.
            lvwRegras.ListItems.Clear()

            If glfChamadaFiltro = "" Then

                zzzAtualizaListView = False

                Exit Function

            End If

            'Inclui a chamada.

            itmRegra = lvwRegras.ListItems.Add(-1, , "Chamada", 0, 0)
            itmRegra.SubItems(1) = "="
            itmRegra.SubItems(2) = glfChamadaFiltro

            For Each objCondicao In glfCondicoesFiltro

                itmRegra = lvwRegras.ListItems.Add(-1, , objCondicao.Descricao, 0, 0)
                itmRegra.SubItems(1) = objCondicao.Operador
                itmRegra.SubItems(2) = objCondicao.Valor

            Next

            zzzAtualizaListView = True

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        End Try

    End Function

End Class
