' Controller code for the user-groups window: it prints user and group reports, dispatches toolbar
' and timer actions, and lets users be dragged between groups on the tree view. Drag state is
' shared through form-level fields. MouseDown records the pressed node in glfNodeDragDrop, and
' MouseMove starts the drag only if that node is set. DragOver stores the cursor position and
' direction in glfPosicaoX, glfPosicaoY and glfDirecao, and switches the scroll timer on or off.
' DragDrop performs the move, clears glfNodeDragDrop and stops the timer.
Imports VBLibrary

Partial Public Class clrGruposUsuarios
  Inherits SUControlador

  Public WithEvents mnuNovoUsuarioSemNumeracaoAutomatica As PrilaLio.ISUMenu
  Public WithEvents mnuPermissoes As PrilaLio.ISUMenu
  ''' <summary>
  ''' Drag auto-scroll timer: DragOver turns it on only while the cursor is in the top or bottom
  ''' band of the tree, and DragDrop turns it off.
  ''' </summary>
  Public WithEvents timDragDrop As PrilaLio.SUTimer
  ''' <summary>
  ''' One-shot timer whose Tag names the menu action to run; its handler disables it before acting.
  ''' </summary>
  Public WithEvents timPopUp As PrilaLio.SUTimer
  Public WithEvents imlIcones As PrilaLio.SUImageList

  ''' <summary>
  ''' The answer to the question decides the report type. "Yes" prints two lists of users without a
  ''' CPF; otherwise the selected tree node decides the scope: the root prints all groups, a group
  ''' node prints that group, and a user node prints that user with its groups.
  ''' </summary>
  Public Sub sbbButtonBar_Imprime()
    Dim strSQL As String
    Dim rsGruposUsuarios As DAORecordset = Nothing
    Dim rsUsuariosDoGrupo As DAORecordset = Nothing
    Dim rsUsuarios As DAORecordset = Nothing
    Dim blnImprimirExclusivamente As Boolean

    strSQL = ""

    Try

      ' The save button is enabled only while there are unsaved edits, so the user is warned that
      ' the report reads the stored data.
      If sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled Then
        supSMsgBox("Este relatório será impresso com base nas informações gravadas na base de dados, e não nas que estão disponíveis para alteração nesta janela.", vbInformation)
      End If

      blnImprimirExclusivamente = (supFMsgBox("Deseja imprimir a relação de usuários sem CPF? Selecionar 'não' irá imprimir o relatório original.", vbYesNo + vbQuestion, 7) = vbYes)
      ' These exits happen before supInicializaRelatorio runs, so no supFinalizaRelatorio call is
      ' needed on these paths.
      If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_IMPRIME) Then Exit Sub

      If Not supInicializaRelatorio(9998, "<@" & supNomePrefeitura() & "@>", Nothing) Then Exit Sub

      If blnImprimirExclusivamente Then
        strSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario, dsDadosAcesso FROM Usuario"
        strSQL = strSQL & " WHERE nrCPFCGC IS NULL"

        ' In SQL Server, SUBSTRING starting at 0 returns the first 10 characters, which are parsed
        ' as dd/mm/yyyy (style 103). For "15/03/2021 ...", the year is 2021, so the row lands in
        ' this first list. TRY_CONVERT gives NULL for text that is not a date, and those rows fall
        ' into the second list through IS NULL.
        strSQL = strSQL & " AND YEAR(TRY_CONVERT(DATETIME, SUBSTRING(dsDadosAcesso, 0, 11), 103)) >= 2020"

        ' Excludes users whose negative nrDiasExpiracao has run out. With dtExpiracaoAnterior on
        ' day D and -30, the user is dropped once D+30 is on or before now. Adding an integer to a
        ' DATETIME adds days.
        strSQL = strSQL & " AND NOT (dtExpiracaoAnterior + ABS(nrDiasExpiracao) <= GETDATE() AND nrDiasExpiracao < 0)"

        strSQL = strSQL & " ORDER BY nmUsuario"
        ' The second list, for last access up to 2019 or unknown, is printed only when the first
        ' call returns True.
        If zzzImprimeUsuarioSemCPF(strSQL, "Relação de usuários ativos sem CPF que acessaram o sistema pelo menos uma vez a partir de 2020") Then
          strSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario, dsDadosAcesso FROM Usuario"
          strSQL = strSQL & " WHERE nrCPFCGC IS NULL"
          strSQL = strSQL & " AND (YEAR(TRY_CONVERT(DATETIME, SUBSTRING(dsDadosAcesso, 0, 11), 103)) < 2020"
          strSQL = strSQL & " OR YEAR(TRY_CONVERT(DATETIME, SUBSTRING(dsDadosAcesso, 0, 11), 103)) IS NULL)"

          strSQL = strSQL & " AND NOT (dtExpiracaoAnterior + ABS(nrDiasExpiracao) <= GETDATE() AND nrDiasExpiracao < 0)"

          strSQL = strSQL & " ORDER BY nmUsuario"
          If Not zzzImprimeUsuarioSemCPF(strSQL, "Relação de usuários ativos sem CPF que acessaram o sistema pela última vez até final de 2019") Then
          End If
        End If

      Else
        ' Only the root node has no parent.
        If tvwGruposUsuarios.SelectedItem.Parent Is Nothing Then
          ' Impressão de todos
          Call supImprimeLinha("", "")
          Call supImprimeLinha("Relação de Grupos de Usuários com Seus Respectivos Usuários", "")
          Call supImprimeLinha("-----------------------------------------------------------", "")

          strSQL = "SELECT * FROM GrupoUsuarios ORDER BY nmGrupoUsuarios"
          ' Every failure after the report starts jumps to Fim, so supFinalizaRelatorio still
          ' runs.
          If Not supConsultaSQL(strSQL, 512, Nothing, rsGruposUsuarios) Then GoTo Fim

          Do Until rsGruposUsuarios.EOF
            Call zzzImprimeGrupoUsuarios(rsGruposUsuarios)
            strSQL = "SELECT Usuario.CdUsuario, Usuario.NmUsuario, Usuario.NmCompletoUsuario, Usuario.NrMatricula, Usuario.NrCPFCGC, Usuario.NrDiasExpiracao"
            strSQL = strSQL & " FROM Usuario, GrupoUsuarios_Usuario"
            strSQL = strSQL & " WHERE Usuario.cdUsuario = GrupoUsuarios_Usuario.cdUsuario"
            ' CLng forces the group code to a number before it is concatenated into the SQL.
            strSQL = strSQL & " AND GrupoUsuarios_Usuario.cdGrupoUsuarios = " & CLng(rsGruposUsuarios("cdGrupoUsuarios").Value)

            strSQL = strSQL & " ORDER BY Usuario.nmUsuario"

            ' The outer recordset is closed here because the jump to Fim skips the close after the
            ' loop.
            If Not supConsultaSQL(strSQL, 512, Nothing, rsUsuariosDoGrupo) Then
              rsGruposUsuarios.Close()
              GoTo Fim
            End If

            Do Until rsUsuariosDoGrupo.EOF
              Call zzzImprimeUsuario(rsUsuariosDoGrupo)
              rsUsuariosDoGrupo.MoveNext()
            Loop
            rsUsuariosDoGrupo.Close()

            rsGruposUsuarios.MoveNext()
          Loop
          rsGruposUsuarios.Close()

        ElseIf tvwGruposUsuarios.SelectedItem.Parent.Key = "Grupos" Then
          ' Imprimir o grupo de usuário respectivo
          Call supImprimeLinha("", "")
          Call supImprimeLinha("Relação de Usuários", "")
          Call supImprimeLinha("-------------------", "")

          ' For a group node, Tag holds cdGrupoUsuarios. For a user node (the Else branch), Tag
          ' holds cdUsuario.
          strSQL = "SELECT * FROM GrupoUsuarios WHERE cdGrupoUsuarios = " & CLng(tvwGruposUsuarios.SelectedItem.Tag)
          If supConsultaSQL(strSQL, 512, Nothing, rsGruposUsuarios) Then
            Call zzzImprimeGrupoUsuarios(rsGruposUsuarios)
            rsGruposUsuarios.Close()

            strSQL = "SELECT Usuario.CdUsuario, Usuario.NmUsuario, Usuario.NmCompletoUsuario, Usuario.NrMatricula, Usuario.NrCPFCGC, Usuario.NrDiasExpiracao"
            strSQL = strSQL & " FROM Usuario, GrupoUsuarios_Usuario"
            strSQL = strSQL & " WHERE Usuario.cdUsuario = GrupoUsuarios_Usuario.cdUsuario"
            strSQL = strSQL & " AND GrupoUsuarios_Usuario.cdGrupoUsuarios = " & CLng(tvwGruposUsuarios.SelectedItem.Tag)
            strSQL = strSQL & " ORDER BY Usuario.nmUsuario"
            If Not supConsultaSQL(strSQL, 512, Nothing, rsUsuariosDoGrupo) Then GoTo Fim

            Do Until rsUsuariosDoGrupo.EOF
              Call zzzImprimeUsuario(rsUsuariosDoGrupo)
              rsUsuariosDoGrupo.MoveNext()
            Loop
            rsUsuariosDoGrupo.Close()
          End If

        Else
          ' Imprimir uns dados do usuário e o grupo respectivo
          Call supImprimeLinha("", "")
          Call supImprimeLinha("Informações do Usuário", "")
          Call supImprimeLinha("----------------------", "")
          ' Grupo
          strSQL = "SELECT GrupoUsuarios.* FROM GrupoUsuarios, GrupoUsuarios_Usuario"
          strSQL = strSQL & " WHERE GrupoUsuarios.cdGrupoUsuarios = GrupoUsuarios_Usuario.cdGrupoUsuarios"
          strSQL = strSQL & " AND GrupoUsuarios_Usuario.cdUsuario = " & CLng(tvwGruposUsuarios.SelectedItem.Tag)
          ' A user can belong to several groups, so every matching group is printed before the
          ' user's own data.
          If Not supConsultaSQL(strSQL, 512, Nothing, rsGruposUsuarios) Then GoTo Fim

          Do Until rsGruposUsuarios.EOF
            Call zzzImprimeGrupoUsuarios(rsGruposUsuarios)
            rsGruposUsuarios.MoveNext()
          Loop
          rsGruposUsuarios.Close()

          ' Usuário

          strSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario, nrMatricula, nrCPFCGC, nrDiasExpiracao"

          strSQL = strSQL & " FROM Usuario"
          strSQL = strSQL & " WHERE cdUsuario = " & CLng(tvwGruposUsuarios.SelectedItem.Tag)
          If Not supConsultaSQL(strSQL, 512, Nothing, rsUsuarios) Then GoTo Fim

          Call zzzImprimeUsuario(rsUsuarios)
          rsUsuarios.Close()
        End If
      End If

Fim:
      Call supFinalizaRelatorio(Nothing)

    Catch excecao As Exception
      ' supTrataErro handles the error. When it returns True, Stop breaks into the debugger.
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  ''' <summary>
  ''' Toolbar events not matched here are ignored.
  ''' </summary>
  Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

    Select Case parEvento
      Case BOTAO_ATUALIZA

        Call zzzAtualiza()

      Case BOTAO_AUTORIZACAO

        Call zzzAutorizacao()

      Case BOTAO_PERMISSOES
        Call zzzPermissoes()
    End Select

  End Sub

  ''' <summary>
  ''' Runs repeatedly while dragging near an edge. It hit-tests the stored cursor position again so
  ''' the highlight follows the content as it scrolls. The message is sent with 0 when glfDirecao is
  ''' -1 (top band) and 1 otherwise.
  ''' </summary>
  Public Sub timDragDrop_Timer()
    Try

      tvwGruposUsuarios.DropHighlight = tvwGruposUsuarios.HitTest(glfPosicaoX, glfPosicaoY)
      Call SendMessage(tvwGruposUsuarios.hWnd, &H115&, If(glfDirecao <> -1, 1, 0), 0&)

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub timPopUp_Timer()
    Try

      ' The timer is disabled first so the action runs once per trigger. Clearing the Tag
      ' afterwards stops a stale action from being repeated.
      timPopUp.Enabled = False

      Select Case timPopUp.Tag
        Case "mnuNovoUsuarioSemNumeracaoAutomatica"
          Call zzzNovoUsuarioSemNumeracaoAutomatica()
        Case "mnuPermissoes"
          Call zzzPermissoes()
      End Select

      timPopUp.Tag = ""
    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub tvwGruposUsuarios_Collapse(ByVal Node As Object)
    Try

      ' Collapsing the root or the selected node repeats the click handling and reselects the
      ' node, so the state that depends on the selection is refreshed.
      If Node.Parent Is Nothing Or tvwGruposUsuarios.SelectedItem Is Node Then
        Call tvwGruposUsuarios_NodeClick(Node)
        tvwGruposUsuarios.SelectedItem = Node
      End If

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub tvwGruposUsuarios_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
    Dim intGrau As Int16
    Dim strDescricao As String
    Dim blnAdmin As Boolean

    Try
      strDescricao = ""

      If Not supAmbienteDesktop() Then Exit Sub

      With TryCast(tvwGruposUsuarios, PrilaLio.SUTreeView)
        ' These empty branches ignore a drop with no target, a drop onto the dragged node itself,
        ' a drop onto the "no group" node or one of its users, and a drop onto the root.
        If .DropHighlight Is Nothing Then
        ElseIf .DropHighlight Is glfNodeDragDrop Then
        ElseIf (.DropHighlight.Text = USUARIO_SEM_GRUPO) OrElse (.DropHighlight.Parent IsNot Nothing AndAlso .DropHighlight.Parent.Text = USUARIO_SEM_GRUPO) Then
        ElseIf .DropHighlight.Text = "Grupos de usuários" Then
          ' Não faz nada (neste passo, a condição "Drop em um níel ascendente" foi verificado e ignorado explicitamente)
        Else
          ' A group node passes its own Tag, Text and image. A user node passes its parent group's
          ' Tag and Text, while the admin flag comes from the target user's image. In both cases,
          ' dropping onto the group the user already belongs to skips the move.
          If Left(.DropHighlight.Key, 6) = "Grupo:" Then

            ' Arrastaram sobre a imagem do grupo em que já está
            If .DropHighlight.Key = glfNodeDragDrop.Parent.Key Then GoTo Mano

            intGrau = .DropHighlight.Tag
            strDescricao = .DropHighlight.Text
            blnAdmin = (.DropHighlight.Image = "Administradores")
          Else
            ' Arrastaram sobre a imagem do usuário
            If .DropHighlight.Parent.Key = glfNodeDragDrop.Parent.Key Then GoTo Mano

            intGrau = .DropHighlight.Parent.Tag
            strDescricao = .DropHighlight.Parent.Text
            blnAdmin = (.DropHighlight.Image = "Administrador")
          End If

          Call zzzMoverUsuarioParaGrupo(blnAdmin, intGrau, strDescricao)
        End If
' Shared cleanup for both moved and skipped drops. The early exit for a non-desktop environment
' bypasses it.
Mano:
        glfNodeDragDrop = Nothing

        If supAmbienteDesktop() Then
          .DropHighlight() = Nothing
          timDragDrop.Enabled = False
        End If

      End With

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub tvwGruposUsuarios_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Int16)
    Try

      If Not supAmbienteDesktop() Then Exit Sub

      With TryCast(tvwGruposUsuarios, PrilaLio.SUTreeView)
        .DropHighlight = .HitTest(x, y)
        glfPosicaoX = x
        glfPosicaoY = y

        ' The bands are 200 units deep, in the same units as x and y. With Height 3000, y=100
        ' scrolls up, y=2900 (above 2800) scrolls down, and y=1500 stops the timer.
        If y > 0 And y < 200 Then
          glfDirecao = -1
          timDragDrop.Enabled = True
        ElseIf y > .Height - 200 And y < .Height Then
          glfDirecao = 1
          timDragDrop.Enabled = True
        Else
          timDragDrop.Enabled = False
        End If
      End With

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub tvwGruposUsuarios_MouseDown(ByRef Button As Int16, ByRef Shift As Int16, ByRef x As Single, ByRef y As Single)
    Try

      If Not supAmbienteDesktop() Then Exit Sub
      With TryCast(tvwGruposUsuarios, PrilaLio.SUTreeView)

        ' When zzzGravacao returns False for the node under the cursor, the click is not processed
        ' and no drag state is recorded.
        If Not zzzGravacao(.HitTest(x, y)) Then
          Exit Sub
        End If

        .DropHighlight = .HitTest(x, y)
        If .DropHighlight IsNot Nothing Then
          Call tvwGruposUsuarios_NodeClick(.DropHighlight)
          .SelectedItem = .HitTest(x, y)

          ' Esta linha servirá para determinar se um NodeClick está sendo disparado durante
          ' um MouseMove no processo de drag/drop
          glfNodeDragDrop = .SelectedItem

        End If
        .DropHighlight = Nothing

        ' Only the right button (2) opens the popup menu. It is not offered for the "no group"
        ' node or its children, and zzzAjustaAcoesPopUp sets the menu actions from the node key
        ' before the menu is shown.
        If Button <> 2 Then
          Exit Sub
        End If

        If .SelectedItem Is Nothing Then Exit Sub
        If .SelectedItem.Text = USUARIO_SEM_GRUPO Then Exit Sub
        If (Not .SelectedItem.Parent Is Nothing) Then
          If .SelectedItem.Parent.Text = USUARIO_SEM_GRUPO Then Exit Sub
        End If

        Call tvwGruposUsuarios_NodeClick(.SelectedItem)

        Call zzzAjustaAcoesPopUp(.SelectedItem.Key)
        Form.PopupMenu(mnuGrupoUsuarios)
      End With

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  Public Sub tvwGruposUsuarios_MouseMove(ByRef Button As Int16, ByRef Shift As Int16, ByRef x As Single, ByRef y As Single)
    Try

      If Not supAmbienteDesktop() Then Exit Sub

      ' A drag starts only with the left button (1) on a user node, and only when saving is
      ' permitted but not currently enabled, meaning there are no unsaved edits.
      If Button <> 1 Then Exit Sub
      If tvwGruposUsuarios.SelectedItem Is Nothing Then Exit Sub
      If Left(tvwGruposUsuarios.SelectedItem.Key, 8) <> "Usuário:" Then Exit Sub
      If CObj(sbbButtonBar.Buttons(BOTAO_GRAVA)).PermissionDenied Then Exit Sub
      If sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled Then Exit Sub

      With tvwGruposUsuarios
        If .HitTest(x, y) Is Nothing Then Exit Sub
        If glfNodeDragDrop Is Nothing Then Exit Sub

        ' The Tag ranges limit which users may be dragged. For CIcetil only 900–949 pass, for
        ' IGcetil only 950–999 pass, and for any other system 900–999 are blocked. Example: Tag
        ' 955 under CIcetil passes the first test but is rejected by the third.
        If (.SelectedItem.Tag <= 899 Or .SelectedItem.Tag >= 1000) And (glbGenericas.SiglaSistema = "CIcetil" Or glbGenericas.SiglaSistema = "IGcetil") Then Exit Sub
        If .SelectedItem.Tag >= 900 And .SelectedItem.Tag <= 949 And glbGenericas.SiglaSistema <> "CIcetil" Then Exit Sub
        If .SelectedItem.Tag >= 950 And .SelectedItem.Tag <= 999 And glbGenericas.SiglaSistema <> "IGcetil" Then Exit Sub

        ' Image 1 is the drag icon for administrator users and image 2 is used for all others.
        If .SelectedItem.Image = "Administrador" Then
          tvwGruposUsuarios.DragIcon = imlIcones.ListImages(1).ExtractIcon()
        Else
          tvwGruposUsuarios.DragIcon = imlIcones.ListImages(2).ExtractIcon()
        End If

        tvwGruposUsuarios.Drag(VBRUN.DragConstants.vbBeginDrag)

      End With

    Catch excecao As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

End Class
