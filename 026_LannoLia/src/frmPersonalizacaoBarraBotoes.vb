''' <summary>
''' Lets the user choose and order the buttons of the main window's toolbar with two list views:
''' lvwFuncionalidades holds the menu commands still available, and lvwBotoes holds the chosen
''' buttons in order, with keyless separator rows between them. zzzRestauraDados fills both lists
''' from the MDI window's menu tree and from the user's saved rows in PersonalizacaoBarraBotoes, or
''' from glbBotoesPadrao when none exist. The add, remove, move and separator actions move command
''' keys between the two lists rather than copying them, and each one enables Grava as a
''' pending-changes flag. sbbButtonBar_Grava validates the layout, rewrites the user's rows in one
''' transaction and then rebuilds the live toolbar on the MDI window.
''' </summary>
Friend Class frmPersonalizacaoBarraBotoes
    ''' <summary>
    ''' Tag value that marks a separator row in lvwBotoes; such rows are added without a key, so
    ''' several can coexist, and they are never stored as rows of their own but folded into the
    ''' preceding button's inSeparadorApos flag.
    ''' </summary>
    Const TAG_SEPARADOR As String = "SEPARADOR"

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Loads both lists before the form is shown modally, so the user never sees them empty; errors
    ''' go to supTrataErro.
    ''' </summary>
    Public Sub MostraJanela()
        Try

            Call zzzRestauraDados()
            Me.Show(1)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected available command into lvwBotoes, copying its key, text, icon and colour,
    ''' then removes it from lvwFuncionalidades so the key sits in only one list; also reached by
    ''' double-click, Enter and the popup menu.
    ''' </summary>
    Private Sub cmdAdicionar_Click() Handles cmdAdicionar.Click
        Try

            Dim intIndiFunci As Short
            Dim intIndiAntes As Short

            If lvwFuncionalidades.SelectedItem Is Nothing Then Exit Sub

            intIndiFunci = lvwFuncionalidades.SelectedItem.Index

            'Adiciona a ação na Lista de Botões
            If lvwBotoes.SelectedItem Is Nothing Then
                intIndiAntes = 1
            Else
                ' Indices are 1-based: with button 3 selected, the new item is inserted at
                ' position 4, right after it; with nothing selected it goes first.
                intIndiAntes = lvwBotoes.SelectedItem.Index + 1
            End If
            lvwBotoes.ListItems.Add(intIndiAntes, lvwFuncionalidades.SelectedItem.Key, lvwFuncionalidades.SelectedItem.Text, 0, lvwFuncionalidades.SelectedItem.SmallIcon)
            lvwBotoes.ListItems(intIndiAntes).ForeColor = lvwFuncionalidades.SelectedItem.ForeColor

            'Remove do funcionalidades disponíveis
            lvwFuncionalidades.ListItems.Remove(lvwFuncionalidades.SelectedItem.Index)

            If lvwFuncionalidades.ListItems.Count > 0 Then
                ' Keeps the selection on the same position after removal, or on the new last item
                ' when the removed one was last: removing item 5 of 5 leaves 4 items and selects
                ' item 4.
                If intIndiFunci > lvwFuncionalidades.ListItems.Count Then
                    lvwFuncionalidades.ListItems(lvwFuncionalidades.ListItems.Count).Selected = True
                Else
                    lvwFuncionalidades.ListItems(intIndiFunci).Selected = True
                End If
            End If

            lvwBotoes.ListItems(intIndiAntes).Selected = True

            lvwBotoes.Refresh()
            lvwFuncionalidades.Refresh()

            ' Enabling Grava serves as the unsaved-changes flag; every edit sets it and a
            ' successful save clears it.
            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub cmdMoverParaBaixo_Click() Handles cmdMoverParaBaixo.Click

        Call zzzMoverBotao(False)

    End Sub

    Private Sub cmdMoverParaCima_Click() Handles cmdMoverParaCima.Click

        Call zzzMoverBotao(True)

    End Sub

    ''' <summary>
    ''' Inverse of cmdAdicionar_Click: a separator row is simply dropped, while a command is
    ''' appended to the end of lvwFuncionalidades (not its original place) before leaving lvwBotoes;
    ''' the index is captured first because the selected item is gone after removal.
    ''' </summary>
    Private Sub cmdRemover_Click() Handles cmdRemover.Click
        Try

            Dim intIndiLis1 As Short

            If lvwBotoes.SelectedItem Is Nothing Then Exit Sub

            intIndiLis1 = lvwBotoes.SelectedItem.Index
            If lvwBotoes.SelectedItem.Tag = TAG_SEPARADOR Then
                lvwBotoes.ListItems.Remove(lvwBotoes.SelectedItem.Index)
            Else
                lvwFuncionalidades.ListItems.Add(, lvwBotoes.SelectedItem.Key, lvwBotoes.SelectedItem.Text, 0, lvwBotoes.SelectedItem.SmallIcon)
                lvwFuncionalidades.ListItems(lvwFuncionalidades.ListItems.Count).ForeColor = lvwBotoes.SelectedItem.ForeColor
                lvwBotoes.ListItems.Remove(lvwBotoes.SelectedItem.Index)
            End If

            ' Same reselection rule as when adding: removing item 4 of 4 selects the new last
            ' item, 3.
            If lvwBotoes.ListItems.Count > 0 Then
                If lvwBotoes.ListItems.Count < intIndiLis1 Then
                    lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Selected = True
                Else
                    lvwBotoes.ListItems(intIndiLis1).Selected = True
                End If
            End If

            lvwBotoes.Refresh()
            lvwFuncionalidades.Refresh()

            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Try

            Call supAtribuiIcone(Me)
            Call supCentralizaForm(Me)

            ' The image lists live on the MDI window, so icons are wired up only when supTemMDI
            ' reports one; zzzImageList reads from glbMDI without checking.
            If supTemMDI() Then
                lvwFuncionalidades.SmallIcons = zzzImageList()
                lvwBotoes.SmallIcons = zzzImageList()
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub lvwBotoes_DblClick() Handles lvwBotoes.DblClick

        Call cmdRemover_Click()

    End Sub

    Private Sub lvwBotoes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles lvwBotoes.KeyDown

        If KeyCode = System.Windows.Forms.Keys.Delete Then Call cmdRemover_Click()

    End Sub

    Private Sub lvwBotoes_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles lvwBotoes.MouseDown
        Try

            If lvwBotoes.SelectedItem Is Nothing Then Exit Sub

            ' Right button (Button = 2) opens the shared popup menu with the button-list entries
            ' shown and Adicionar hidden; other buttons do nothing here.
            If Button = 2 Then
                mnuSeparadorApos.Visible = True
                mnuMoverParaBaixo.Visible = True
                mnuMoverParaCima.Visible = True
                mnuRemover.Visible = True
                mnuSeparador1.Visible = True
                mnuSeparador2.Visible = True
                mnuAdicionar.Visible = False

                ' Inserting a separator after the item is enabled only for a command that has a
                ' following item which is not already a separator, so the menu cannot create a
                ' trailing separator or two adjacent ones.
                mnuSeparadorApos.Enabled = False

                If lvwBotoes.SelectedItem.Tag <> TAG_SEPARADOR Then
                    If lvwBotoes.SelectedItem.Index < lvwBotoes.ListItems.Count Then
                        If lvwBotoes.ListItems(lvwBotoes.SelectedItem.Index + 1).Tag <> TAG_SEPARADOR Then mnuSeparadorApos.Enabled = True
                    End If
                End If

                mnuMoverParaBaixo.Enabled = True
                mnuMoverParaCima.Enabled = True

                ' Down is disabled on the last item and up on the first; with a single item only
                ' down is disabled, and zzzMoverBotao returns early for an upward move from index
                ' 1.
                If lvwBotoes.SelectedItem.Index = lvwBotoes.ListItems.Count Then
                    mnuMoverParaBaixo.Enabled = False
                ElseIf lvwBotoes.SelectedItem.Index = 1 Then
                    mnuMoverParaCima.Enabled = False
                End If

                Me.PopupMenu(Me.mnuPopUp)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub lvwFuncionalidades_DblClick() Handles lvwFuncionalidades.DblClick

        Call cmdAdicionar_Click()

    End Sub

    Private Sub lvwFuncionalidades_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles lvwFuncionalidades.KeyDown

        If KeyCode = System.Windows.Forms.Keys.Enter Then Call cmdAdicionar_Click()

    End Sub

    ''' <summary>
    ''' Mirror of lvwBotoes_MouseDown for the available list: only the Adicionar entry stays visible
    ''' in the shared popup.
    ''' </summary>
    Private Sub lvwFuncionalidades_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles lvwFuncionalidades.MouseDown
        Try

            If lvwFuncionalidades.SelectedItem Is Nothing Then Exit Sub

            If Button = 2 Then
                mnuAdicionar.Visible = True
                mnuSeparadorApos.Visible = False
                mnuMoverParaBaixo.Visible = False
                mnuMoverParaCima.Visible = False
                mnuRemover.Visible = False
                mnuSeparador1.Visible = False
                mnuSeparador2.Visible = False

                Me.PopupMenu(Me.mnuPopUp)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub mnuAdicionar_Click() Handles mnuAdicionar.Click

        Call cmdAdicionar_Click()

    End Sub

    Private Sub mnuMoverParaBaixo_Click() Handles mnuMoverParaBaixo.Click

        Call zzzMoverBotao(False)

    End Sub

    Private Sub mnuMoverParaCima_Click() Handles mnuMoverParaCima.Click

        Call zzzMoverBotao(True)

    End Sub

    Private Sub mnuRemover_Click() Handles mnuRemover.Click

        Call cmdRemover_Click()

    End Sub

    Private Sub mnuSeparadorApos_Click() Handles mnuSeparadorApos.Click
        Try

            If lvwBotoes.SelectedItem Is Nothing Then Exit Sub

            ' Inserts a keyless separator row right after the selected item; Add returns the new
            ' item, so its Tag is set in the same statement.
            lvwBotoes.ListItems.Add(lvwBotoes.SelectedItem.Index + 1, , "Separador", 0, 0).Tag = TAG_SEPARADOR

            lvwBotoes.Refresh()
            lvwFuncionalidades.Refresh()

            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Saves the layout in order: validate, delete this user's rows for the executable, insert one
    ''' row per command, commit, and only then rebuild the toolbar on the MDI window; any failing
    ''' statement rolls back so a partial layout is not committed.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim objThisButtonBar As Object = Nothing
        Dim intButtonBar As Short
        Dim objItem As VBLibrary.VB6ListItem
        Dim strSQL As String = ""

        Try

            If Not zzzVerificaConsistencias() Then Exit Sub

            Call supBeginTrans()

            'Apaga a configuração atual do usuário
            strSQL = "DELETE FROM PersonalizacaoBarraBotoes"
            ' Rows are scoped by user code and by the executable name, so each user has one layout
            ' per module.
            strSQL = strSQL & " WHERE cdUsuario = " & glbCdUsuario
            strSQL = strSQL & " AND nmModulo = '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'"

            If Not supExecutaSQL(strSQL, 512, Nothing) Then
                Call supRollback()
                Exit Sub
            End If

            For Each objItem In lvwBotoes.ListItems
                If Not objItem.Tag = TAG_SEPARADOR Then
                    'Insere a nova configuração para o usuário
                    strSQL = "INSERT INTO PersonalizacaoBarraBotoes (cdUsuario, nmModulo, cdBotao, nmBotao, nmMenu, nrImagem, inSeparadorApos)"
                    strSQL = strSQL & " VALUES (" & glbCdUsuario
                    strSQL = strSQL & ", '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'"
                    ' cdBotao is the row's position in the list including separators, so values
                    ' can have gaps; restoring orders by cdBotao, so only relative order matters.
                    ' Example: [A, Separador, B] stores A with cdBotao 1 and inSeparadorApos 1,
                    ' and B with cdBotao 3 and inSeparadorApos 0.
                    strSQL = strSQL & ", " & CStr(objItem.Index)
                    strSQL = strSQL & ", '" & supDuplicaApostrofo(objItem.Text) & "'"
                    strSQL = strSQL & ", '" & supDuplicaApostrofo(objItem.Key) & "'"
                    strSQL = strSQL & ", " & objItem.SmallIcon
                    ' The separator flag is read from the following item; the last item has none,
                    ' and zzzVerificaConsistencias already rejects a trailing separator.
                    If objItem.Index < lvwBotoes.ListItems.Count Then
                        strSQL = strSQL & ", " & If(CBool(lvwBotoes.ListItems(objItem.Index + 1).Tag = TAG_SEPARADOR), "1", "0")
                    Else
                        strSQL = strSQL & ", 0"
                    End If

                    strSQL = strSQL & ")"

                    If Not supExecutaSQL(strSQL, 512, Nothing) Then
                        Call supRollback()
                        Exit Sub
                    End If

                End If
            Next

            Call supCommitTrans()

            ' The live toolbar is rebuilt only once the layout is stored.
            If supTemMDI() Then
                objThisButtonBar = glbMDI.Controls6("sbbButtonBar")
                ' Buttons are removed from the highest index down so each removal leaves the
                ' indices still to be visited valid.
                For intButtonBar = objThisButtonBar.Buttons.Count To 1 Step -1
                    objThisButtonBar.Buttons.Remove(intButtonBar)
                Next

                For Each objItem In lvwBotoes.ListItems
                    If Not objItem.Tag = TAG_SEPARADOR Then
                        objThisButtonBar.Buttons.Add(objItem.Text, , , , , zzzImageList().ListImages(objItem.SmallIcon).Picture, objItem.Key)
                    Else
                        ' In this branch Tag is TAG_SEPARADOR, so the expression is True and marks
                        ' the most recently added button; validation guarantees the list does not
                        ' start with a separator, so such a button exists.
                        objThisButtonBar.Buttons(objThisButtonBar.Buttons.Count).SeparatorAfter = objItem.Tag <> ""
                    End If
                Next
            End If

            ' After saving nothing is pending, and a stored layout now exists for Restaura to go
            ' back to.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Restaura").Enabled = True

            Call supOKSenha()

        Catch ex As Exception
            If glbInTransacao Then Call supRollback()
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Handles the toolbar's other events: Padrão rebuilds lvwBotoes from glbBotoesPadrao without
    ''' touching the database, Restaura reloads everything from the saved rows; either way Grava is
    ''' enabled afterwards.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As System.String) Handles sbbButtonBar.OutrosEventos
        Try

            Dim intIndiAtua As Short
            Dim intNroDefault As Short

            If parEvento = "Padrão" Then

                ' Walks backwards so removing by index does not shift items not yet visited;
                ' commands return to the available list and separators are dropped. Colours are
                ' not copied here, which is why zzzAjustaVisualPermissoes runs again below.
                For intIndiAtua = lvwBotoes.ListItems.Count To 1 Step -1
                    If lvwBotoes.ListItems(intIndiAtua).Tag <> TAG_SEPARADOR Then

                        lvwFuncionalidades.ListItems.Add(, lvwBotoes.ListItems(intIndiAtua).Key, lvwBotoes.ListItems(intIndiAtua).Text, 0, lvwBotoes.ListItems(intIndiAtua).SmallIcon)

                    End If

                    lvwBotoes.ListItems.Remove(intIndiAtua)
                Next

                ' glbBotoesPadrao is read from index 1 up to its upper bound, so element 0 is not
                ' used.
                intNroDefault = VBLibrary.VB6ArrayMethods.UBound6(glbBotoesPadrao, 1)

                For intIndiAtua = 1 To intNroDefault
                    lvwBotoes.ListItems.Add(, glbBotoesPadrao(intIndiAtua).dsTag, glbBotoesPadrao(intIndiAtua).nmBotao, 0, glbBotoesPadrao(intIndiAtua).nrPicture)
                    ' Each default command leaves the available list by key, so it appears in only
                    ' one list.
                    lvwFuncionalidades.ListItems.Remove(glbBotoesPadrao(intIndiAtua).dsTag)
                    If glbBotoesPadrao(intIndiAtua).inSeparadorApos Then
                        lvwBotoes.ListItems.Add(, , "Separador", 0, 0)
                        lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Tag = TAG_SEPARADOR
                    End If
                Next

                Call zzzAjustaVisualPermissoes()

                If lvwFuncionalidades.ListItems.Count > 0 Then lvwFuncionalidades.ListItems(1).Selected = True
                If lvwBotoes.ListItems.Count > 0 Then lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Selected = True

            ElseIf parEvento = "Restaura" Then
                Call zzzRestauraDados()
            End If

            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Greys out (RGB 100, 100, 100) each option the user is denied in PermissaoNegada, in
    ''' whichever list holds it; the items stay selectable and can still be placed on the toolbar.
    ''' </summary>
    Private Sub zzzAjustaVisualPermissoes()
        Dim rsTemp As VBLibrary.DAORecordset = Nothing
        Dim strSQL As String = ""

        On Error GoTo TrataErro

        'Ajusta o visual de acordo com as permissões
        strSQL = "SELECT * FROM PermissaoNegada"
        strSQL = strSQL & " WHERE cdUsuario = " & glbCdUsuario

        If Not supConsultaSQL(strSQL, 512, Nothing, rsTemp) Then
            Exit Sub
        End If

        Do While Not rsTemp.EOF
            ' A key sits in only one of the two lists, so one of the two lookups per row is
            ' expected to fail; Resume Next absorbs that, and normal error handling is restored
            ' before MoveNext.
            On Error Resume Next
            lvwBotoes.ListItems(CStr(rsTemp!chOpcao.Value)).ForeColor = VBLibrary.VB6Support.FromOleColor6(RGB(100, 100, 100))
            lvwFuncionalidades.ListItems(CStr(rsTemp!chOpcao.Value)).ForeColor = VBLibrary.VB6Support.FromOleColor6(RGB(100, 100, 100))

            On Error GoTo TrataErro
            rsTemp.MoveNext()
        Loop

        rsTemp.Close()

        Exit Sub

TrataErro:
        If supTrataErro(Err, "") Then Stop

    End Sub

    ''' <summary>
    ''' Returns the imlButtonBar image list of the MDI window; the icon numbers kept in SmallIcon
    ''' and stored in nrImagem index into it.
    ''' </summary>
    Private Function zzzImageList() As VBLibrary.VB6ImageList

        zzzImageList = glbMDI.Controls6("imlButtonBar")

    End Function

    ''' <summary>
    ''' Walks a native menu depth-first (GetMenuItemCount and GetSubMenu are Win32 calls) while
    ''' advancing parIndiceMenu through glbMDI.Controls6 in step, skipping invisible controls. Each
    ''' visited control whose Tag matches an image in imlButtonBar becomes an available command.
    ''' parIndiceMenu is ByRef, so a nested call continues the same counter and the caller resumes
    ''' where it ended.
    ''' </summary>
    Private Sub zzzMontaMenus(ByVal parMenu As Integer, ByRef parIndiceMenu As Short)
        Dim intSubMenu As Short
        Dim strNmMenu As String = ""
        Dim strChave As String = ""
        Dim objImagem As VBLibrary.VB6ListImage

        On Error GoTo TrataErro

        If Not supTemMDI() Then Exit Sub

        For intSubMenu = 0 To (GetMenuItemCount(parMenu) - 1) 'Varre outros níveis de menus
            ' The counter advances before use, so the first control examined is the one after the
            ' starting index.
            parIndiceMenu = parIndiceMenu + 1
            Do While glbMDI.Controls6(parIndiceMenu).Visible = False
                parIndiceMenu = parIndiceMenu + 1
            Loop

            ' Every image with a matching Tag adds an item, and that image's Index becomes the
            ' icon later stored for the button.
            For Each objImagem In CObj(glbMDI).imlButtonBar.ListImages

                If objImagem.Tag = glbMDI.Controls6(parIndiceMenu).Tag Then

                    strChave = glbMDI.Controls6(parIndiceMenu).Tag

                    ' Reading Index fails for a control that is not in a control array, so the key
                    ' stays the bare Tag; otherwise it becomes Tag:Index, e.g. Tag:2 for Index 2.
                    On Error Resume Next
                    strChave = strChave & ":" & glbMDI.Controls6(parIndiceMenu).Index
                    On Error GoTo TrataErro

                    ' Ampersands, which mark access keys in menu captions, are stripped from the
                    ' text shown in the list.
                    strNmMenu = Replace(glbMDI.Controls6(parIndiceMenu).Caption, "&", "")

                    lvwFuncionalidades.ListItems.Add(, strChave, strNmMenu, 0, objImagem.Index)
                End If

            Next

            ' GetSubMenu returns zero for an item with no submenu, so only items that open a
            ' submenu recurse.
            If GetSubMenu(parMenu, intSubMenu) Then
                'Trata o próximo nível de menu
                zzzMontaMenus(GetSubMenu(parMenu, intSubMenu), parIndiceMenu)
            End If
        Next

        Exit Sub

TrataErro:
        If supTrataErro(Err, "") Then Stop
    End Sub

    ''' <summary>
    ''' Moves the selected row one place by removing it and re-adding it at the neighbouring index
    ''' with the same key, text, icon, tag and colour; removing first frees the key for the re-add.
    ''' Example: moving item 3 down removes it, the old item 4 shifts to 3, and the copy is added at
    ''' 4, after it.
    ''' </summary>
    Private Sub zzzMoverBotao(ByVal parCima As Boolean)
        Try

            Dim lngCorFore As Integer
            Dim intIndice As Short
            Dim strChave As String = ""
            Dim intIconIndex As Short
            Dim strTag As String = ""
            Dim strCaption As String = ""

            If lvwBotoes.SelectedItem Is Nothing Then Exit Sub

            'Se for para cima e já está selecionado o primeiro
            If parCima Then
                If lvwBotoes.SelectedItem.Index = 1 Then Exit Sub
            Else
                If lvwBotoes.SelectedItem.Index = lvwBotoes.ListItems.Count Then Exit Sub
            End If

            ' Every property is captured before Remove because the selected item is gone
            ' afterwards.
            lngCorFore = VBLibrary.VB6Support.ToOleColor6(lvwBotoes.SelectedItem.ForeColor)
            intIndice = lvwBotoes.SelectedItem.Index
            strChave = lvwBotoes.SelectedItem.Key
            intIconIndex = lvwBotoes.SelectedItem.SmallIcon
            strTag = lvwBotoes.SelectedItem.Tag
            strCaption = lvwBotoes.SelectedItem.Text

            lvwBotoes.ListItems.Remove(intIndice)
            With lvwBotoes.ListItems.Add(intIndice + If(parCima, -1, 1), strChave, strCaption, 0, intIconIndex)
                .ForeColor = VBLibrary.VB6Support.FromOleColor6(lngCorFore)
                .Selected = True
                .Tag = strTag
            End With

            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from scratch: the available commands come from the MDI menu tree, then
    ''' saved rows (ordered by cdBotao) or, if the user has none, glbBotoesPadrao move commands into
    ''' lvwBotoes, re-creating a separator row after each one flagged inSeparadorApos.
    ''' </summary>
    Private Sub zzzRestauraDados()
        Try

            Dim intIndice As Short
            Dim intIndiPrincipio As Short
            Dim rsTemp As VBLibrary.DAORecordset = Nothing

            If Not supTemMDI() Then Exit Sub

            ' zzzMontaMenus needs the Controls6 index of the first menu control as the start of
            ' its counter; if none is found, intIndiPrincipio stays 0.
            For intIndice = 0 To glbMDI.Controls6.Count - 1
                If supTypeOfMenu(glbMDI.Controls6(intIndice)) Then
                    'Achou o primeiro menu
                    intIndiPrincipio = intIndice
                    Exit For
                End If
            Next

            ' Both lists are cleared first, so a reload from the Restaura event starts from the
            ' menu tree alone.
            lvwFuncionalidades.ListItems.Clear()
            lvwBotoes.ListItems.Clear()

            Call zzzMontaMenus(GetMenu(glbMDI.hWnd), intIndiPrincipio)

            If Not supConsultaSQL("SELECT * FROM PersonalizacaoBarraBotoes" & " WHERE cdUsuario = " & glbCdUsuario & " AND nmModulo = '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'" & " ORDER BY cdBotao", 512, Nothing, rsTemp) Then Exit Sub

            ' No saved rows: the defaults are loaded, Grava is enabled so they can be stored, and
            ' Restaura is disabled because there is nothing saved to go back to.
            If rsTemp.EOF Then
                'Não existe registro para este usuário ainda.
                'Lê a configuração default
                For intIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(glbBotoesPadrao, 1)
                    lvwBotoes.ListItems.Add(, glbBotoesPadrao(intIndice).dsTag, glbBotoesPadrao(intIndice).nmBotao, 0, glbBotoesPadrao(intIndice).nrPicture)
                    lvwFuncionalidades.ListItems.Remove(glbBotoesPadrao(intIndice).dsTag)
                    If glbBotoesPadrao(intIndice).inSeparadorApos Then
                        lvwBotoes.ListItems.Add(, , "Separador", 0, 0)
                        lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Tag = TAG_SEPARADOR
                    End If
                Next
                sbbButtonBar.Buttons("Grava").Enabled = True
                sbbButtonBar.Buttons("Restaura").Enabled = False
            Else
                Do While Not rsTemp.EOF
                    lvwBotoes.ListItems.Add(, CStr(rsTemp!nmMenu.Value), CStr(rsTemp!nmBotao.Value), 0, CShort(rsTemp!nrImagem.Value))
                    lvwFuncionalidades.ListItems.Remove(CStr(rsTemp!nmMenu.Value))
                    If CBool(rsTemp!inSeparadorApos.Value) Then
                        lvwBotoes.ListItems.Add(, , "Separador", 0, 0)
                        lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Tag = TAG_SEPARADOR
                    End If
                    rsTemp.MoveNext()
                Loop
                ' A stored layout exists, so Restaura is offered.
                sbbButtonBar.ButtonEnabled("Restaura") = True
            End If

            rsTemp.Close()
            Call zzzAjustaVisualPermissoes()

            ' Selects the first available command and the last button so the add and remove
            ' actions have a target straight away.
            If lvwFuncionalidades.ListItems.Count > 0 Then lvwFuncionalidades.ListItems(1).Selected = True
            If lvwBotoes.ListItems.Count > 0 Then lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Selected = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Checks the layout before saving and returns False, with a message and focus on the offending
    ''' row, when it breaks a rule: at least one row, no separator first or last, and never two
    ''' separators in a row. These rules let sbbButtonBar_Grava fold each separator into the
    ''' preceding button's inSeparadorApos flag.
    ''' </summary>
    Private Function zzzVerificaConsistencias() As Boolean
        Dim booSeparador As Boolean
        Dim intIndice As Short

        Try

            If lvwBotoes.ListItems.Count = 0 Then
                Call glbGenericas.EmiteMensagem("É necessário que ao menos um botão esteja definido.", MsgBoxStyle.Exclamation)
                zzzVerificaConsistencias = False
                Exit Function
            End If

            If lvwBotoes.ListItems(1).Tag = TAG_SEPARADOR Then
                Call glbGenericas.EmiteMensagem("Não se pode definir um separador no começo da barra de botões.", MsgBoxStyle.Exclamation)
                lvwBotoes.ListItems(1).Selected = True
                Call supVoltaCampo(lvwBotoes)
                zzzVerificaConsistencias = False
                Exit Function
            End If

            If lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Tag = TAG_SEPARADOR Then
                Call glbGenericas.EmiteMensagem("Não se pode definir um separador no final da barra de botões.", MsgBoxStyle.Exclamation)
                lvwBotoes.ListItems(lvwBotoes.ListItems.Count).Selected = True
                Call supVoltaCampo(lvwBotoes)
                zzzVerificaConsistencias = False
                Exit Function
            End If

            ' booSeparador records whether the previous row was a separator: for [A, Separador,
            ' Separador, B] it is True when index 3 is reached, so index 3 is selected and
            ' reported.
            For intIndice = 1 To lvwBotoes.ListItems.Count
                If lvwBotoes.ListItems(intIndice).Tag = TAG_SEPARADOR Then
                    If booSeparador Then
                        Call glbGenericas.EmiteMensagem("Não se pode definir mais de um separador entre dois botões.", MsgBoxStyle.Exclamation)

                        lvwBotoes.ListItems(intIndice).Selected = True
                        Call supVoltaCampo(lvwBotoes)

                        zzzVerificaConsistencias = False
                        Exit Function
                    End If
                    booSeparador = True
                Else
                    booSeparador = False
                End If

            Next

            zzzVerificaConsistencias = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop

            zzzVerificaConsistencias = False
        End Try
    End Function
End Class
