' Manages the rule tree of the rule editor: nodes are created and classified by their image, and
' the selected node decides what gets saved, duplicated, deleted, exported or filtered. Saving a
' rule turns the editor content into XML and writes either an insert or a versioned update to the
' Regra table. It then writes the integrity and history records through glfMotor, all inside one
' transaction that is rolled back when any step fails. Saving a call and deleting a rule follow
' the same pattern of begin, execute, integrity write and commit. The enabled state of the Grava
' button serves as the unsaved-changes flag: zzzGravaPorMensagem checks it, and
' zzzExibeMensagemGravacao then discards the changes, saves them through the Grava button or goes
' back to glfNodeAnterior. The glfMotor hooks OnIncluiRegra, OnAlteraRegra and OnExcluiRegra can
' veto a write before any transaction opens.
Option Explicit On
Imports System.Xml
Partial Friend Class frmEditorRegras
  Inherits PrilaLio.SUForm

  '-----------------------------------------------------------------------------------------------
  '  "CONSTANTES"
  '-----------------------------------------------------------------------------------------------
  ''' <summary>
  ''' These image keys double as node types: zzzEhChamada, zzzEhRegra and zzzEhGrupoRegra decide
  ''' what a node is only from its Image. A new rule image must also be added to zzzEhRegra.
  ''' </summary>
  Private Const IMG_REGRA As String = "REGRA"
  ''' <summary>
  ''' zzzDefineInativa chooses between this key and IMG_REGRA from the active flag. zzzEhRegra
  ''' accepts both keys, so an inactive rule is still treated as a rule everywhere.
  ''' </summary>
  Private Const IMG_REGRA_INATIVA As String = "REGRA_INATIVA"
  ''' <summary>
  ''' This key is distinct from IMG_GRUPO, which is the one zzzGrupoAtivo searches for among the
  ''' ancestors.
  ''' </summary>
  Private Const IMG_GRUPO_REGRA As String = "GRUPO_REGRA"

  '-----------------------------------------------------------------------------------------------
  '  DECLARAÇÃO DAS VARIAVEIS GLOBAIS
  '-----------------------------------------------------------------------------------------------


#Region "Funções Privadas"

  ''' <summary>
  ''' The caller must supply a key that no other node uses. zzzGrupoRegra looks its key up first,
  ''' and zzzDuplica passes a fresh GUID. The node is added relative to parPai with relationship
  ''' code 4.
  ''' </summary>
  Private Function zzzCriaNode(parPai As VBLibrary.VB6Node, parNome As String, parChave As String, parImagem As String) As VBLibrary.VB6Node
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Cria um item da Arvore
    '-----------------------------------------------------------------------------------------------
    Dim objItemArvore As VBLibrary.VB6Node

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    objItemArvore = tvwRegras.Nodes.Add(parPai, 4, parChave, parNome, parImagem, 0)
    ' Scrolling the new node into view and selecting it is a side effect that callers depend on.
    ' For example, zzzDuplica reads tvwRegras.SelectedItem right after this call, so it works on
    ' the new node.
    objItemArvore.EnsureVisible()
    objItemArvore.Selected = True

    zzzCriaNode = objItemArvore
  End Function

  ''' <summary>
  ''' The service name comes from the text of the call node that owns parNode. That name is used to
  ''' build a ProgID, which is tried under two naming patterns through parServidor.
  ''' </summary>
  Private Function zzzCriaObjetoIntegracao(parNode As VBLibrary.VB6Node, parServidor As clsServidorCOM) As Object
    '-----------------------------------------------------------------------------------------------
    '  ENTRADA
    ' ----------
    '  PARNODE: Node da chamada
    '  PARSERVIDOR: Servidor utilizado para criar o objeto
    '-----------------------------------------------------------------------------------------------
    Dim objObjeto As Object
    Dim strDLL As String
    Dim strServico As String

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    strDLL = ""
    ' zzzNodeChamada climbs from parNode to its call node. The call's nmServico field then
    ' supplies the service part of both ProgIDs.
    strServico = zzzRetornaCampoChamada(zzzNodeChamada(parNode).Text, "nmServico")
    objObjeto = Nothing

    On Error Resume Next
    ' Errors are ignored only for the first prefix, so a missing component there just leaves
    ' objObjeto as Nothing and the second prefix is tried. For a service "Estoque" the first name
    ' is "TorravoEstoque.EstoqueIntegracao".
    strDLL = "Torravo" + strServico + "." + strServico + "Integracao"
    '---------------------------------------------------------------------------------------------
    ' NOVA ESTRUTURA DE DIRETORIO
    objObjeto = parServidor.CriaObjeto(strDLL)

    ' The second attempt runs with error trapping restored. If creation fails here, the error goes
    ' up to the caller instead of being swallowed.
    If objObjeto Is Nothing Then
      On Error GoTo 0
      ' For the service "Estoque", the fallback name is "JalbeniaEstoque.EstoqueIntegracao".
      strDLL = "Jalbenia" + strServico + "." + strServico + "Integracao"
      '-------------------------------------------------------------------------------------------
      ' ANTIGA ESTRUTURA DE DIRETORIO
      '-------------------------------------------------------------------------------------------
      objObjeto = parServidor.CriaObjeto(strDLL)
    End If

    ' If the second CriaObjeto returns Nothing without raising an error, Nothing is returned, so
    ' callers must check the result.
    zzzCriaObjetoIntegracao = objObjeto
  End Function

  ''' <summary>
  ''' parTipo takes precedence for the colour: a personalised rule is blue whether it is active or
  ''' not. The image always follows parAtiva, so a blue inactive rule still gets IMG_REGRA_INATIVA
  ''' and still counts as a rule.
  ''' </summary>
  Private Sub zzzDefineInativa(parNode As VBLibrary.VB6Node, parAtiva As Boolean, parTipo As Boolean)
    ' -------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    '  --------------------
    '  Define a cor do node, regras pesonalizadas aparecem na cor azul, regras inativas aparecerão
    '  na cor cinza.
    '  Esta cor pode ser altererada no código do Manager através do contrutor de regras.
    ' -------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    If parTipo = True Then
      parNode.ForeColor = Color.Blue
    Else
      ' For a non-personalised rule, one of two OLE colour values is picked by parAtiva and
      ' converted with FromOleColor6.
      parNode.ForeColor = VBLibrary.VB6Support.FromOleColor6(If(parAtiva = True, &H80000008, &H80000011))
    End If

    parNode.Image = If(parAtiva = True, IMG_REGRA, IMG_REGRA_INATIVA)
  End Sub

  ''' <summary>
  ''' zzzGravaChamada reads these masks back through Val when the matching option is chosen. The
  ''' defaults give "at least 1" and a range of 1 to 2.
  ''' </summary>
  Private Sub zzzDefineValoresPadraoLimite()
    mskPeloMenos.Text = "1"
    mskLimiteMinimo.Text = "1"
    mskLimiteMaximo.Text = "2"
  End Sub

  ''' <summary>
  ''' Despite its name, this enables Grava, Exclui and the tabs when parHabilita is True. zzzDuplica
  ''' calls it that way, and zzzGrava calls it with no argument after saving to lock the editor.
  ''' Duplica, Visualiza, Novo, Filtro and Valida are switched off whatever the argument is.
  ''' </summary>
  Private Sub zzzDesabilitaCampos(Optional parHabilita As Boolean = False)
    sbbButtonBar.Buttons("Grava").Enabled = parHabilita
    sbbButtonBar.Buttons("Exclui").Enabled = parHabilita
    sbbButtonBar.Buttons("Duplica").Enabled = False
    sbbButtonBar.Buttons("Visualiza").Enabled = False
    sbbButtonBar.Buttons("Novo").Enabled = False
    sbbButtonBar.Buttons("Filtro").Enabled = False
    sbbButtonBar.Buttons("Valida").Enabled = False

    ocxAbas.Enabled = parHabilita
    ' Only administrator mode can change the fixed and type checkboxes. zzzDuplica relies on this
    ' when it clears them for non-administrators.
    chkFixa.Enabled = glfMotor.ModoAdministrador
    chkTipo.Enabled = glfMotor.ModoAdministrador
    ' The Exporta and Importa buttons and the export checkbox are shown or hidden together,
    ' according to glfMotor.Exportacao.
    sbbButtonBar.Buttons("Exporta").Visible = glfMotor.Exportacao
    sbbButtonBar.Buttons("Importa").Visible = glfMotor.Exportacao
    chkExportacao.Visible = glfMotor.Exportacao
  End Sub

  ''' <summary>
  ''' All three limit masks are locked together, and zzzPermiteGravacao is then called with an empty
  ''' argument.
  ''' </summary>
  Private Sub zzzDesabilitaMascarasLimite()
    mskLimiteMinimo.Enabled = False
    mskLimiteMaximo.Enabled = False
    mskPeloMenos.Enabled = False
    zzzPermiteGravacao("")
  End Sub

  ''' <summary>
  ''' The product, integrator and server objects are released in that order. Each field is set to
  ''' Nothing after release, so calling this again skips objects already released.
  ''' </summary>
  Private Function zzzDesanexaDLL() As Boolean
    '-----------------------------------------------------------------------------------------------
    '  SAIDA
    ' ---------
    '  ZZZDESANEXADLL: TRUE    - Desanexou
    '                  FALSE   - Nao conseguiu desanexar
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    Try
      If Me.glfProduto IsNot Nothing Then
        Me.glfProduto.Dispose()
        Me.glfProduto = Nothing
      End If

      If Me.glfIntegrador IsNot Nothing Then
        ' The integrator's object is disconnected while it is still alive, before Dispose tears it
        ' down.
        Me.glfIntegrador.Objeto.Desconecta()
        Me.glfIntegrador.Dispose()
        Me.glfIntegrador = Nothing
      End If

      If Me.glfServidor IsNot Nothing Then
        Me.glfServidor.Dispose()
        Me.glfServidor = Nothing
      End If

      ' A collection is forced and pending finalizers are waited for, so that the released objects
      ' are finalised before this function reports success.
      GC.Collect()
      GC.WaitForPendingFinalizers()
      zzzDesanexaDLL = True
    Catch ex As Exception
      ' When supTrataErro returns True, execution stops in the debugger. In either case the result
      ' is False, and any field not yet reached keeps its object.
      If supTrataErro(Err, "") Then
        Stop
      End If
      zzzDesanexaDLL = False
    End Try
  End Function

  ''' <summary>
  ''' This only acts when a rule is selected. The editor still holds that rule's data, so a renamed
  ''' node with a new GUID key under the same group turns the on-screen data into the new rule.
  ''' Nothing reaches the database until it is saved.
  ''' </summary>
  Private Sub zzzDuplica()
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Duplica uma regra a partir do campo nmRegra
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DE ROTINA
    '-----------------------------------------------------------------------------------------------
    If zzzEhRegra(tvwRegras.SelectedItem) Then
      ' A rule named "Frete" becomes "Cópia de Frete" in the name field, and the new node takes
      ' that name.
      mskNomeRegra.Text = "Cópia de " & mskNomeRegra.Text
      zzzDesabilitaCampos(True)

      ' Outside administrator mode, a copy never keeps the fixed or type flag, because those
      ' checkboxes are locked for that user.
      If Not glfMotor.ModoAdministrador Then
        If chkFixa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
          chkFixa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
        End If
        If chkTipo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
          chkTipo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
        End If
      End If

      ' zzzCriaNode selects the new node, so zzzAtribuiNodeAnterior and everything after it work
      ' on the copy rather than the original.
      zzzCriaNode(tvwRegras.SelectedItem.Parent, mskNomeRegra.Text, zzzGeraGUID(), IMG_REGRA)
      zzzAtribuiNodeAnterior()
      ' An empty version caption marks the rule as never saved. zzzExibeMensagemGravacao relies on
      ' this to remove the node when the user discards the changes.
      lblNrVersao.Caption = ""
      zzzHabilitaCamposRegra(True)
      supVoltaCampo(mskNomeRegra)
      ' The history shown belongs to the source rule, so it is cleared for the copy.
      trgHistorico.Clear()
    End If
  End Sub

  ''' <summary>
  ''' Classification is by image only, delegated to zzzComparaImagemNode.
  ''' </summary>
  Private Function zzzEhChamada(parNode As VBLibrary.VB6Node) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Verifica se o node passado como parametro é uma chamada
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    zzzEhChamada = zzzComparaImagemNode(parNode, IMG_CHAMADA)
  End Function

  ''' <summary>
  ''' Classification is by image only. Group nodes use IMG_GRUPO_REGRA, as set by zzzGrupoRegra.
  ''' </summary>
  Private Function zzzEhGrupoRegra(parNode As VBLibrary.VB6Node) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Verifica se o node passado como parametro é um grupo de regra
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    zzzEhGrupoRegra = zzzComparaImagemNode(parNode, IMG_GRUPO_REGRA)
  End Function

  ''' <summary>
  ''' Nothing returns False, which lets callers pass tvwRegras.SelectedItem or glfNodeAnterior
  ''' without checking them first.
  ''' </summary>
  Private Function zzzEhRegra(parNode As VBLibrary.VB6Node) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Verifica se o node passado como parametro é uma regra
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    If parNode Is Nothing Then
      zzzEhRegra = False
    Else
      zzzEhRegra = (parNode.Image = IMG_REGRA) Or (parNode.Image = IMG_REGRA_INATIVA)
    End If
  End Function

  ''' <summary>
  ''' The node key is the cdRegra of the row. If the engine vetoes the deletion, or if the delete or
  ''' the general integrity write fails, the tree is left as it was.
  ''' </summary>
  Private Sub zzzExcluiRegra(parNode As VBLibrary.VB6Node)
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Exclui uma regra
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    Dim blnBloqueiaExclusao As Boolean

    Try
      ' OnExcluiRegra can set blnBloqueiaExclusao to veto the deletion. The form is then brought
      ' to the front and no transaction is opened.
      glfMotor.OnExcluiRegra(parNode.Key, blnBloqueiaExclusao)

      If blnBloqueiaExclusao Then
        Me.ZOrder(0)
        Exit Sub
      End If

      supBeginTrans()

      ' The delete and the integrity rewrite share one transaction, so a failed integrity write
      ' rolls the delete back as well.
      If Not supExecutaSQL("DELETE FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(parNode.Key) & "'", 512, glfBancoDados) Then
        supRollback()
        Exit Sub
      End If

      If Not glfMotor.GravaIntegridadeGeral() Then
        supRollback()
        Exit Sub
      End If

      supCommitTrans()

      ' The node is removed only after the commit, so the tree never drops a rule that is still in
      ' the database.
      zzzRemoveNodeTreeView(parNode)
      ' The editor is refreshed for whichever node is selected after the removal.
      tvwRegras_NodeClick(tvwRegras.SelectedItem)

      ' If the refreshed node leaves the tabs disabled, focus goes back to the tree.
      If Not ocxAbas.Enabled Then supVoltaCampo(tvwRegras)
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Returns True when the caller may go on to the target node and False when the previous node
  ''' must stay selected. The target node's key is remembered so that it can be selected again after
  ''' the save.
  ''' </summary>
  Private Function zzzExibeMensagemGravacao(parNode As VBLibrary.VB6Node, Optional parSomenteCancela As Boolean = False) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Exibe uma mensagem perguntando se deseja salvar as alterações feitas nas abas do Editor de Regras
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    Dim strChave As String
    Dim strVersao As String

    strChave = ""
    strVersao = ""

    Select Case supFMsgBox("As informações não foram gravadas e serão perdidas. Deseja salvá-las?", vbQuestion + vbYesNoCancel, 0)
      ' Discarding an unsaved new rule, recognised by its empty version caption, removes its node
      ' and returns parSomenteCancela. Discarding an existing rule falls through and returns True.
      Case vbNo
        sbbButtonBar.ButtonEnabled("Grava") = False
        If (lblNrVersao.Caption = "") And (zzzEhRegra(glfNodeAnterior)) Then
          zzzRemoveNodeTreeView(glfNodeAnterior)
          tvwRegras_NodeClick(tvwRegras.SelectedItem)
          zzzExibeMensagemGravacao = parSomenteCancela
          Exit Function
        End If
      Case vbYes
        ' The target's key and the current version caption are captured before the selection moves
        ' back to glfNodeAnterior. The caption serves to detect whether the save went through.
        strChave = tvwRegras.SelectedItem.Key
        strVersao = lblNrVersao.Caption

        '-------------------------------------------------------------------------------------------
        '  Simula nova comparação de node para forçar gravação
        '-------------------------------------------------------------------------------------------
        tvwRegras.SelectedItem = glfNodeAnterior
        sbbButtonBar.ButtonExecute("Grava")

        ' A successful save is expected to change the version caption, for example from "4" to
        ' "5". If the caption is unchanged while the previous node is a rule, the save is treated
        ' as failed and the user stays on that rule.
        If (lblNrVersao.Caption = strVersao) And (zzzEhRegra(glfNodeAnterior)) Then
          tvwRegras.SelectedItem = glfNodeAnterior
          zzzExibeMensagemGravacao = False
          Exit Function
        End If

        ' The target is looked up again by its key, and that node is selected.
        parNode = zzzRetornaNodePelaChave(strChave)
        tvwRegras.SelectedItem = parNode
      Case vbCancel
        ' On Cancel, focus returns to the control named by ocxAbas.Tag, the previous node is
        ' selected again, and the caller is told not to continue.
        supVoltaCampo(Me.Controls6(ocxAbas.Tag))
        tvwRegras.SelectedItem = glfNodeAnterior
        zzzExibeMensagemGravacao = False
        Exit Function
    End Select

    zzzExibeMensagemGravacao = True
  End Function

  ''' <summary>
  ''' The keys of checked rule nodes are collected into an array that grows one slot at a time.
  ''' Group and call nodes are skipped even when they are checked.
  ''' </summary>
  Private Sub zzzExporta()
    Dim astrItens() As String
    Dim objItem As VBLibrary.VB6Node
    Dim strArquivo As String
    Dim blnMarcouRegra As Boolean

    strArquivo = ""

    Try
      ' The array starts with one empty slot. Each match fills the last slot and then adds
      ' another, so the array always ends with one spare slot.
      ReDim astrItens(0)

      For Each objItem In tvwRegras.Nodes
        If zzzEhRegra(objItem) And objItem.Checked Then
          astrItens(VBLibrary.VB6ArrayMethods.UBound6(astrItens, 1)) = objItem.Key
          ReDim Preserve astrItens(VBLibrary.VB6ArrayMethods.UBound6(astrItens, 1) + 1)
          blnMarcouRegra = True
        End If
      Next

      If blnMarcouRegra Then
        ' The spare slot is dropped here. With two checked rules, the array grows to the bounds 0
        ' to 2 and is trimmed to 0 to 1.
        ReDim Preserve astrItens(VBLibrary.VB6ArrayMethods.UBound6(astrItens, 1) - 1)
        strArquivo = zzzSelecionaArquivo(True)
        ' An empty file name means no file was chosen, and the export ends without a message.
        If strArquivo <> "" Then
          If Not glfMotor.ExportaRegra(strArquivo, astrItens) Then
            supSMsgBox("Não foi possível realizar a exportação.", vbExclamation)
            Exit Sub
          End If
        End If
      Else
        supSMsgBox("Para realizar a exportação é necessário selecionar pelo menos uma regra.", vbExclamation)
        Exit Sub
      End If
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Filters are combined with AND: the rule passes only if every condition in parFiltros matches.
  ''' An empty filter collection passes every rule, and XML that fails to load fails it.
  ''' </summary>
  Private Function zzzFiltraRegra(parNmRegra As String, parXmlRegra As String, parFiltros As Collection) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' -------------------------------------------------------------------------------------------
    '  Retorna se a regra esta de acordo com o filtro passado
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA FUNÇÃO
    '-----------------------------------------------------------------------------------------------
    Dim blnAchou As Boolean
    Dim strCampo As String
    Dim objCondicao As clsCondicao
    Dim objCondicaoXML As XmlNode
    Dim colCondicoesXML As XmlNodeList
    Dim objDOMRegra As XmlDocument
    Dim strOperador As String
    Dim strValor As String
    Dim strlTmp As String
    Dim objMontaString As clsMontaString

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    strCampo = ""

    If parFiltros.Count = 0 Then
      zzzFiltraRegra = True
      Exit Function
    End If

    objDOMRegra = New XmlDocument

    If Not VBLibrary.XmlExtensions.TryLoadXml(objDOMRegra, parXmlRegra) Then
      zzzFiltraRegra = False
      Exit Function
    End If

    ' The rule XML must contain /Regra/Condicoes. Each of its children supplies Campo, Valor and
    ' Operador values for the comparison below.
    colCondicoesXML = objDOMRegra.SelectSingleNode("/Regra/Condicoes").ChildNodes

    objMontaString = New clsMontaString

    ' These helpers are compiled into the script engine for the expressions built by
    ' zzzMontaCondicaoEval. Tem is a case-insensitive "contains" test through text-compare InStr.
    ' LTem and RTem are case-insensitive "starts with" and "ends with" tests.
    objMontaString.Adiciona("Public Function Tem(parA, parB)", vbNewLine)
    objMontaString.Adiciona("  Tem = (InStr(1, parA, parB, 1) > 0)", vbNewLine)
    objMontaString.Adiciona("End Function", vbNewLine)
    objMontaString.Adiciona("Public Function LTem(parA, parB)", vbNewLine)
    objMontaString.Adiciona("  LTem = (UCase(Left(parA, Len(parB))) = UCase(parB))", vbNewLine)
    objMontaString.Adiciona("End Function", vbNewLine)
    objMontaString.Adiciona("Public Function RTem(parA, parB)", vbNewLine)
    objMontaString.Adiciona("  RTem = (UCase(Right(parA, Len(parB))) = UCase(parB))", vbNewLine)
    objMontaString.Adiciona("End Function", vbNewLine)

    ' A new script control is created and the helpers are compiled again on every call, that is,
    ' once for each rule being filtered.
    Dim objScript As New VBLibrary.VB6ScriptControl
    objScript.Language = "VBscript"
    objScript.AddCode(objMontaString.Texto)

    For Each objCondicao In parFiltros
      blnAchou = False

      ' A filter on nmRegra is tested against the rule name with the script expression. Every
      ' other field is matched against the conditions stored in the rule XML.
      If objCondicao.Campo = "nmRegra" Then
        strlTmp = parNmRegra

        If objScript.Eval(zzzMontaCondicaoEval(strlTmp, objCondicao.Operador, objCondicao.Valor)) Then
          blnAchou = True
        End If
      Else
        For Each objCondicaoXML In colCondicoesXML
          strCampo = zzzObtemValorNode(objCondicaoXML, "Campo", "")
          strlTmp = zzzObtemValorNode(objCondicaoXML, "Valor", "")
          strOperador = zzzObtemValorNode(objCondicaoXML, "Operador", "")

          ' A stored condition matches when its Campo equals the filter's field. A non-blank
          ' Operador or Valor in the filter must then match exactly. For example, a filter of
          ' Campo "cdProduto", blank operator and Valor "10" matches a stored value of "10" under
          ' any operator, but not "010".
          If objCondicao.Campo = strCampo Then
            blnAchou = True

            If Trim(objCondicao.Operador) <> "" Then
              If objCondicao.Operador <> strOperador Then
                blnAchou = False
              End If
            End If

            If Trim(objCondicao.Valor) <> "" Then
              If objCondicao.Valor <> strlTmp Then
                blnAchou = False
              End If
            End If

            ' The first stored condition that fully matches is enough for this filter.
            If blnAchou Then Exit For
          End If
        Next
      End If

      ' The first filter that fails stops the loop, so the result left in blnAchou is True only
      ' when every filter matched.
      If blnAchou = False Then Exit For
    Next

    zzzFiltraRegra = blnAchou

  End Function

  ''' <summary>
  ''' The current filters, the available fields and the selected call are handed to the filter form.
  ''' The filter checkbox and the list are updated only if the user confirms that form.
  ''' </summary>
  Private Sub zzzFiltro()
    Dim strCampos As Collection
    Try
      ' The filter form opens only when zzzAtriubuiArgumentos returns True for strCampos.
      If Not zzzAtriubuiArgumentos(strCampos) Then
        supSMsgBox("Não foi possível abrir o formulário de filtro.", vbExclamation)
        Exit Sub
      End If

      My.Forms.frmEditorRegrasFiltro.Filtros = glfCondicoesFiltro
      My.Forms.frmEditorRegrasFiltro.Campos = strCampos
      My.Forms.frmEditorRegrasFiltro.Chamada = tvwRegras.SelectedItem
      If Not My.Forms.frmEditorRegrasFiltro.MostraJanela() Then Exit Sub

      chkFiltro.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked

      ' The Limpa button runs only after the list refresh succeeds.
      If Not zzzAtualizaListView() Then Exit Sub

      sbbButtonBar.Buttons("Limpa").Execute()
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  ''' <summary>
  ''' This supplies the keys for rules created by zzzDuplica.
  ''' </summary>
  Private Function zzzGeraGUID() As String
    Return supGeraGUID()
  End Function

  ''' <summary>
  ''' The save is chosen by node type. A rule is saved with its own key, its call's key and its
  ''' group's text, and a call saves its limits. Any other node, such as a group, returns False.
  ''' </summary>
  Private Function zzzGrava(parNode As VBLibrary.VB6Node) As Boolean
    Dim strRegra As String

    strRegra = ""

    Try
      If zzzEhRegra(parNode) Then
        strRegra = parNode.Key

        ' zzzNodeChamada and zzzNodeGrupoRegra climb from the rule to its call and group nodes to
        ' supply the owning call's key and the group's name.
        If Not zzzGravaRegra(strRegra, zzzNodeChamada(parNode).Key, zzzNodeGrupoRegra(parNode).Text) Then
          zzzGrava = False
          Exit Function
        End If

        ' For a rule, the editor is locked only after the save succeeds. For a call, the editor is
        ' locked before the save attempt, so it stays locked even when that save fails.
        zzzDesabilitaCampos()

      ElseIf zzzEhChamada(parNode) Then
        zzzDesabilitaCampos()
        If Not zzzGravaChamada(parNode.Key) Then
          zzzGrava = False
          Exit Function
        End If
      Else
        zzzGrava = False
        Exit Function
      End If

      zzzGrava = True
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
      zzzGrava = False
    End Try
  End Function

  ''' <summary>
  ''' The option buttons are mapped to minimum and maximum values. Sem limite gives 0 and 999999999,
  ''' Somente uma gives 1 and 1, and Pelo menos with "3" gives 3 and 999999999. The last case takes
  ''' both values from the range masks.
  ''' </summary>
  Private Function zzzGravaChamada(parChamada As String) As Boolean
    Dim intMinimo As Integer
    Dim intMaximo As Integer
    Dim strSQL As String

    Try
      intMaximo = 999999999

      If optSemLimite.Value = True Then
        intMinimo = 0
      ElseIf optSomenteUma.Value = True Then
        intMinimo = 1
        intMaximo = 1
      ElseIf optPeloMenos.Value = True Then
        ' Val turns non-numeric text into 0. A value beyond the Integer range makes CInt raise,
        ' which is caught and returns False.
        intMinimo = CInt(Val(mskPeloMenos.Text))
      Else
        intMinimo = CInt(Val(mskLimiteMinimo.Text))
        intMaximo = CInt(Val(mskLimiteMaximo.Text))
      End If

      ' The call is matched by nmChamada, and apostrophes in the key are doubled.
      strSQL = "UPDATE Chamada SET vlMinimo = " & intMinimo & ", vlMaximo = " & intMaximo & " WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"

      supBeginTrans()

      If Not supExecutaSQL(strSQL, 512, glfBancoDados) Then
        supRollback()
        zzzGravaChamada = False
        Exit Function
      End If

      ' The call's integrity records are written in the same transaction, so a failure there also
      ' undoes the limit update.
      If Not glfMotor.GravaIntegridadeChamada(parChamada) Then
        supRollback()
        zzzGravaChamada = False
        Exit Function
      End If

      supCommitTrans()

      zzzGravaChamada = True
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
      zzzGravaChamada = False
    End Try
  End Function

  ''' <summary>
  ''' The enabled Grava button is taken as the sign of unsaved changes. Only then is the user asked,
  ''' and glfBloqueiaDrag is set before the question appears.
  ''' </summary>
  Private Function zzzGravaPorMensagem(parNode As VBLibrary.VB6Node, Optional parSomenteCancela As Boolean = False) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    Try
      zzzGravaPorMensagem = False

      If sbbButtonBar.ButtonEnabled("Grava") Then
        glfBloqueiaDrag = True
        ' A False answer ends here and returns False, leaving glfBloqueiaSaidaGrid unchanged.
        If Not zzzExibeMensagemGravacao(parNode, parSomenteCancela) Then Exit Function
        ' With parSomenteCancela the caller handles the target node itself. Otherwise the editor
        ' is loaded for parNode.
        If Not parSomenteCancela Then
          tvwRegras_NodeClick(parNode)
        End If
      End If
      glfBloqueiaSaidaGrid = False

      zzzGravaPorMensagem = True
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
      zzzGravaPorMensagem = False
    End Try
  End Function

  ''' <summary>
  ''' The editor content is turned into XML first. One row lookup then decides between an insert at
  ''' version 1 and an update that raises the stored version by one. The statement, the rule
  ''' integrity, the general integrity and the history are written in a single transaction.
  ''' </summary>
  Private Function zzzGravaRegra(parRegra As String, parChamada As String, parGrupo As String) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' -----------------------
    '  Cria uma nova regra, caso já exista o registro, apenas alterando os dados
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  DECLARAÇÃO DE VARIÁVEIS
    '-----------------------------------------------------------------------------------------------
    Dim blnBloqueiaGravacao As Boolean
    Dim objRsConsulta As VBLibrary.DAORecordset
    Dim strExec As String
    Dim strNmChamada As String
    Dim objXML As clsXML

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA FUNÇÃO
    '-----------------------------------------------------------------------------------------------
    strExec = ""
    strNmChamada = ""

    Try
      '-----------------------------------------------------------------------------------------------
      '  CORPO DA ROTINA
      '-----------------------------------------------------------------------------------------------
      objXML = zzzConverteRegrasParaXml()

      strExec = "SELECT cdRegra, nrVersao FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"

      If Not supConsultaSQL(strExec, 512, glfBancoDados, objRsConsulta) Then
        zzzGravaRegra = False
        Exit Function
      End If

      ' No row for cdRegra means the rule is new. OnIncluiRegra and OnAlteraRegra may set
      ' blnBloqueiaGravacao, which is checked only after the SQL has been built.
      If objRsConsulta.EOF Then
        '-------------------------------------------------------------------------------------------
        '  Inclusão da regra
        '-------------------------------------------------------------------------------------------
        glfMotor.OnIncluiRegra(parRegra, blnBloqueiaGravacao)
        ' A new rule takes its nmServico and nmComando from the call node that owns the selected
        ' item.
        strNmChamada = zzzNodeChamada(tvwRegras.SelectedItem).Text

        strExec = "INSERT INTO Regra (cdRegra, nmChamada, nmGrupo, nmRegra, tpRegra, inAtiva, inFixa, nrVersao, dsXml, dsVbs, dtGravacao, nmServico, nmComando)"
        strExec = strExec & " VALUES ('" & supDuplicaApostrofo(parRegra) & "'"
        strExec = strExec & ", '" & supDuplicaApostrofo(parChamada) & "'"
        strExec = strExec & ", '" & supDuplicaApostrofo(parGrupo) & "'"
        strExec = strExec & ", '" & supDuplicaApostrofo(mskNomeRegra.Text) & "'"
        ' tpRegra is stored as 1 or 0, while inAtiva and inFixa are stored as -1 or 0.
        strExec = strExec & ", " & If(chkTipo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, 1, 0)
        strExec = strExec & ", " & If(chkAtiva.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, -1, 0)
        strExec = strExec & ", " & If(chkFixa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, -1, 0)
        strExec = strExec & ", 1"
        ' Both the XML and the script that glfMotor generates from it for the call are stored
        ' compacted through supCompactaString64.
        strExec = strExec & ", '" & supCompactaString64(objXML.XML) & "'"
        strExec = strExec & ", '" & supCompactaString64(glfMotor.ConverteRegrasParaScript(objXML.DocumentoXml, parChamada)) & "'"
        ' The timestamp is written month first, with "nn" standing for minutes in this format
        ' string.
        strExec = strExec & ", '" & VBLibrary.VB6Methods.Format6(Now, "mm/dd/yyyy hh:nn:ss", 0, 0) & "'"
        strExec = strExec & ", '" & supDuplicaApostrofo(zzzRetornaCampoChamada(strNmChamada, "nmServico")) & "'"
        strExec = strExec & ", '" & supDuplicaApostrofo(zzzRetornaCampoChamada(strNmChamada, "nmComando")) & "'"
        strExec = strExec & ")"
      Else
        '-------------------------------------------------------------------------------------------
        '  Alteração da regra
        '-------------------------------------------------------------------------------------------
        glfMotor.OnAlteraRegra(parRegra, blnBloqueiaGravacao)

        strExec = "UPDATE Regra SET"
        strExec = strExec & " nmRegra = '" & supDuplicaApostrofo(mskNomeRegra.Text) & "'"
        strExec = strExec & ", tpRegra = " & If(chkTipo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, 1, 0)
        ' In an update, any checkbox value other than unchecked, including grayed, counts as
        ' active. The insert counts only a checked box.
        strExec = strExec & ", inAtiva = " & If(chkAtiva.Value <> VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked, -1, 0)
        strExec = strExec & ", inFixa = " & If(chkFixa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, -1, 0)
        ' The new version comes from the row just read. A stored nrVersao of 4 is saved as 5.
        strExec = strExec & (", nrVersao = " & (objRsConsulta("nrVersao").Value + 1))
        strExec = strExec & ", dsXml = '" & supCompactaString64(objXML.XML) & "'"
        strExec = strExec & ", dsVbs = '" & supCompactaString64(glfMotor.ConverteRegrasParaScript(objXML.DocumentoXml, parChamada)) & "'"
        strExec = strExec & ", dtGravacao = '" & VBLibrary.VB6Methods.Format6(Now, "mm/dd/yyyy hh:nn:ss", 0, 0) & "'"
        strExec = strExec & " WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"
      End If

      ' The recordset is closed before the veto check, so it is released on both the vetoed path
      ' and the normal path.
      objRsConsulta.Close()
      objXML = Nothing

      ' A vetoed save brings the form to the front and returns False before any transaction opens.
      If blnBloqueiaGravacao Then
        Me.ZOrder(0)
        zzzGravaRegra = False
        Exit Function
      End If

      supBeginTrans()

      'Se nao conseguiu atualizar
      If Not supExecutaSQL(strExec, 512, Me.glfBancoDados) Then
        supRollback()
        zzzGravaRegra = False
        Exit Function
      End If

      If Not glfMotor.GravaIntegridadeRegra(parRegra) Then
        supRollback()
        zzzGravaRegra = False
        Exit Function
      End If

      If Not glfMotor.GravaIntegridadeGeral() Then
        supRollback()
        zzzGravaRegra = False
        Exit Function
      End If

      ' The history is written last, still inside the transaction, so a failed history write rolls
      ' back the rule and both integrity writes.
      If Not glfMotor.GravaHistorico(parRegra) Then
        supRollback()
        zzzGravaRegra = False
        Exit Function
      End If

      supCommitTrans()

      '-----------------------------------------------------------------------------------------------
      '   SAIDA
      '-----------------------------------------------------------------------------------------------
      zzzGravaRegra = True
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
      zzzGravaRegra = False
    End Try
  End Function

  ''' <summary>
  ''' In administrator mode every group counts as active. Otherwise the search walks up from
  ''' parNode, the node itself included, to the first IMG_GRUPO node. A grey fore colour there means
  ''' inactive, and no such ancestor means active.
  ''' </summary>
  Private Function zzzGrupoAtivo(parNode As VBLibrary.VB6Node) As Boolean
    '-----------------------------------------------------------------------------------------------
    '  DESCRICAO DA ROTINA
    ' ---------------------
    '  Verifica se o grupo é ativo, para esta verificação, assume-se que ele deve possuir regras
    '  para ser ativo.
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA ROTINA
    '-----------------------------------------------------------------------------------------------
    If glfMotor.ModoAdministrador = False Then
      While Not parNode Is Nothing
        If parNode.Image = IMG_GRUPO Then
          zzzGrupoAtivo = Not parNode.ForeColor.Equals(SystemColors.GrayText)
          Exit Function
        End If

        parNode = parNode.Parent
      End While
    End If

    zzzGrupoAtivo = True
  End Function

  ''' <summary>
  ''' A group can only be created under a selected call. The name is trimmed and limited by the
  ''' Tamanho=50 option, and an empty name ends the routine.
  ''' </summary>
  Private Sub zzzGrupoRegra()
    '-----------------------------------------------------------------------------------------------
    '  DESCRIÇÃO DA ROTINA
    ' ---------------------
    '  Cria um novo item de grupo na arvore.
    '-----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------
    '  DECLARAÇÃO DAS VARIAVEIS
    '-----------------------------------------------------------------------------------------------
    Dim objGrupo As VBLibrary.VB6Node
    Dim strGrupo As String
    Dim strKey As String

    '-----------------------------------------------------------------------------------------------
    '  CORPO DA FUNÇÃO
    '-----------------------------------------------------------------------------------------------
    strGrupo = ""
    strKey = ""

    On Error GoTo TrataErro

    If Not zzzEhChamada(tvwRegras.SelectedItem) Then Exit Sub

    strGrupo = Trim(supInputBox("Nome do grupo:", "Grupo", "", "Tamanho=50"))
    If strGrupo = "" Then Exit Sub

    ' The key is the upper-cased call text and group name. Call "Venda" with group "Descontos"
    ' gives "VENDA.DESCONTOS", so names differing only in case map to the same key.
    strKey = UCase(tvwRegras.SelectedItem.Text & "." & strGrupo)

    ' Looking up a missing key raises an error, which is ignored here so that objGrupo stays
    ' Nothing and the group is created.
    On Error Resume Next
    objGrupo = tvwRegras.Nodes(strKey)

    On Error GoTo TrataErro
    ' If the group already exists, nothing is created or selected.
    If objGrupo Is Nothing Then
      objGrupo = zzzCriaNode(tvwRegras.SelectedItem, strGrupo, strKey, IMG_GRUPO_REGRA)
      Call tvwRegras_NodeClick(objGrupo)
    End If

    Exit Sub

TrataErro:
    If supTrataErro(Err, "") Then
      Stop
    End If
  End Sub

  ''' <summary>
  ''' The delete button, the editability of both grids and the name lock are switched together, so a
  ''' rule is either fully editable or fully read-only.
  ''' </summary>
  Private Sub zzzHabilitaCamposRegra(parValor As Boolean)
    '-----------------------------------------------------------------------------------------------
    '  CORPO DA FUNÇÃO
    '-----------------------------------------------------------------------------------------------
    sbbButtonBar.ButtonEnabled("Exclui") = parValor
    trgCondicoes.Editable = parValor
    trgAtribuicoes.Editable = parValor
    mskNomeRegra.Locked = Not parValor
  End Sub

  ''' <summary>
  ''' zzzSelecionaArquivo is called with False here and with True in zzzExporta. An empty file name
  ''' or a failed import ends the routine without a message from this routine.
  ''' </summary>
  Private Sub zzzImporta()
    Dim strArquivo As String
    strArquivo = ""

    Try
      strArquivo = zzzSelecionaArquivo(False)
      If strArquivo = "" Then Exit Sub

      If Not glfMotor.ImportaRegra(strArquivo) Then Exit Sub
      ' Any message left by the engine is shown as a warning before the Limpa handler runs.
      If glfMotor.Mensagem <> "" Then supSMsgBox(glfMotor.Mensagem, vbExclamation)
      Call sbbButtonBar_Limpa()
    Catch ex As Exception
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

#End Region

End Class
