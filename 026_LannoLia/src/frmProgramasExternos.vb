''' <summary>
''' Lists the external programs registered for the running executable, shown as a tree, and lets the
''' user launch, add, edit, delete and reorder them. Rows of ProgramaExterno are filtered by
''' nmExecutavel equal to the application's EXEName, and each node's Tag holds the row's command
''' line. The standard layout puts an "Adicionar novo..." node at index 1, so delete, edit and swap
''' use node index minus one as cdProgramaExterno; this holds while codes run 1..n in tree order,
''' which loading ORDER BY code, the shift-down after a delete and the swap all preserve. The suMais
''' layout has no add node and no button bar, and double-click or Enter runs the program. Drag state
''' is shared between the mouse, node-click and drag handlers through glfNodeDragDrop, and menus are
''' regenerated on unload.
''' </summary>
Friend Class frmProgramasExternos
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Tag given to the add node only; each handler compares node tags against it to keep that node
    ''' out of editing, deleting, running and dragging.
    ''' </summary>
    Const TAG_ADICIONA = "ADICIONA"
    ''' <summary>
    ''' Node being dragged: set by MouseDown and NodeClick, and cleared by MouseUp, by a press on
    ''' empty space and after every drop, so MouseMove starts a drag only after a press on a node.
    ''' </summary>
    Dim glfNodeDragDrop As VBLibrary.VB6Node
    ''' <summary>
    ''' Layout chosen by the caller through TipoJanela; Form_Load reads it, so it must be set before
    ''' the form loads.
    ''' </summary>
    Dim glfTipoJanela As enuTipoJanela

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Friend Property TipoJanela() As enuTipoJanela
        Get
            TipoJanela = glfTipoJanela
        End Get
        Set(ByVal Value As enuTipoJanela)
            glfTipoJanela = Value
        End Set
    End Property

    ''' <summary>
    ''' Both layouts fill the tree through zzzAtualizaDados before any node is selected, because
    ''' selection indexes into the freshly loaded Nodes collection.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Try
            modTALMERIA.supAtribuiIcone(Me)
            If TipoJanela = enuTipoJanela.suMais Then
                sbbButtonBar.Visible = False
                zzzAtualizaDados()
                ' In this layout there is no add node. Node 10 is the first program past the menu's
                ' nine; with fewer programs nothing is selected.
                If tvwProgramas.Nodes.Count >= 10 Then
                    tvwProgramas.SelectedItem = tvwProgramas.Nodes(10)
                    tvwProgramas.DropHighlight = tvwProgramas.Nodes(10)
                End If
                ' The compact layout shrinks the form and moves the tree up to fill the space left
                ' by the hidden button bar.
                Me.Height = 4365
                tvwProgramas.Top = 45
            Else
                zzzAtualizaDados()
                ' In the standard layout node 1 is always the add node, so the form opens with it
                ' selected.
                tvwProgramas.SelectedItem = tvwProgramas.Nodes(1)
                tvwProgramas.DropHighlight = tvwProgramas.Nodes(1)
            End If
            modTALMERIA.supCentralizaForm(Me)
        Catch ex As Exception
            ' Every handler here uses this pattern: errors go to supTrataErro, and when it returns
            ' True execution halts at Stop.
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs GeraMenus on a fresh clsProgramaExterno each time the form closes, after any adds,
    ''' edits, deletes or reorders made here.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        Dim objComp As clsProgramaExterno
        objComp = New clsProgramaExterno
        objComp.GeraMenus()
    End Sub

    Private Sub mnuAdicionarNovo_Click() Handles mnuAdicionarNovo.Click
        Try
            Dim shtCodigo As Short
            ' The new code is one past the highest code for this executable, e.g. codes 1..4 give
            ' 5, keeping the 1..n sequence that node indexes rely on.
            shtCodigo = modSUSQL.supValorSQL("SELECT MAX(cdProgramaExterno) + 1 AS UltimoCodigo" & _
                                        " FROM ProgramaExterno" & _
                                        " WHERE nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing, "UltimoCodigo", 1)

            ' Delete is disabled and the add node reselected and scrolled into view, so the list
            ' shows no program as the target while the maintenance form is open.
            sbbButtonBar.Buttons("Exclui").Enabled = False
            tvwProgramas.DropHighlight = tvwProgramas.Nodes(1)
            tvwProgramas.SelectedItem = tvwProgramas.Nodes(1)
            tvwProgramas.Nodes(1).EnsureVisible()

            With frmManutencaoProgramaExterno
                .Caption = "Adicionar Novo"
                .HelpContextID = 991090000
                .sbbButtonBar.HelpContextID = .HelpContextID
                .sbbButtonBar.Buttons("Grava").Enabled = False
                .sbbButtonBar.Buttons("Exclui").Enabled = False
                .mskCodigo.Text = CStr(shtCodigo)
                .mskNome.Clear()
                .mskLinhaComando.Clear()
                .chkParametrosSistema.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
                .chkDescriptografado.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
                .chkDescriptografado.Enabled = False
                .MostraJanela(tvwProgramas)
            End With

            ' The tree already holds nodes here, so this call only rebuilds the icons of the
            ' existing nodes instead of rereading the table.
            zzzAtualizaDados()

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the maintenance form filled from the selected node; Tag properties keep the loaded
    ''' values beside the editable ones.
    ''' </summary>
    Private Sub mnuAlterarPrograma_Click() Handles mnuAlterarPrograma.Click
        Dim blnDescriptografado As Boolean
        Dim strLinhaComando As String = ""
        Dim blnParametrosSistema As Boolean

        Try
            ' The node's Tag is the stored command line; the markers are stripped out and reported
            ' through the two flags.
            strLinhaComando = zzzTrataLinhaComando(tvwProgramas.SelectedItem.Tag, blnParametrosSistema, blnDescriptografado)

            With frmManutencaoProgramaExterno
                .Caption = "Alterar Programa"
                .HelpContextID = 991080000
                .sbbButtonBar.HelpContextID = .HelpContextID
                .sbbButtonBar.Buttons("Grava").Enabled = False
                .sbbButtonBar.Buttons("Exclui").Enabled = True
                ' Node index minus one is the row code in this layout, e.g. node 3 is code 2.
                .mskCodigo.Text = CStr(tvwProgramas.SelectedItem.Index - 1)
                ' The name is the text after the first hyphen, trimmed, e.g. "2 - Editor" gives
                ' "Editor".
                .mskNome.Tag = Trim$(Mid$(tvwProgramas.SelectedItem.Text, InStr(tvwProgramas.SelectedItem.Text, "-") + 1))
                .mskNome.Text = Trim$(Mid$(tvwProgramas.SelectedItem.Text, InStr(tvwProgramas.SelectedItem.Text, "-") + 1))
                .mskLinhaComando.Tag = strLinhaComando
                .mskLinhaComando.Text = strLinhaComando
                ' The checkbox state is stored in Tag first and then read back into Value through
                ' Val, so Tag and Value start equal.
                .chkParametrosSistema.Tag = If(blnParametrosSistema, VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)
                .chkParametrosSistema.Value = CInt(Val(.chkParametrosSistema.Tag))
                .chkDescriptografado.Tag = If(blnDescriptografado, VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)
                .chkDescriptografado.Value = CInt(Val(.chkDescriptografado.Tag))
                .MostraJanela(tvwProgramas)
            End With

            zzzAtualizaDados()

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected program in the maintenance form with every field locked, for both
    ''' layouts.
    ''' </summary>
    Private Sub mnuDetalhesPrograma_Click() Handles mnuDetalhesPrograma.Click
        Dim blnDescriptografado As Boolean
        Dim strLinhaComando As String = ""
        Dim blnParametrosSistema As Boolean

        Try
            strLinhaComando = zzzTrataLinhaComando(tvwProgramas.SelectedItem.Tag, blnParametrosSistema, blnDescriptografado)

            With frmManutencaoProgramaExterno
                .Caption = "Detalhes do Programa"
                .HelpContextID = 991070000
                .sbbButtonBar.HelpContextID = .HelpContextID
                .sbbButtonBar.Buttons("Limpa").Enabled = False
                ' The offset depends on the layout: suMais has no add node, so node 3 is shown as
                ' 3; in the standard layout node 3 is shown as 2.
                .mskCodigo.Text = CStr(tvwProgramas.SelectedItem.Index - If(TipoJanela = enuTipoJanela.suMais, 0, 1))
                .mskCodigo.Locked = True
                .mskNome.Text = Trim$(Mid$(tvwProgramas.SelectedItem.Text, InStr(tvwProgramas.SelectedItem.Text, "-") + 1))
                .mskNome.Locked = True
                .mskLinhaComando.Text = strLinhaComando
                .mskLinhaComando.HelpButton = False
                .mskLinhaComando.Locked = True
                .chkParametrosSistema.Value = If(blnParametrosSistema, VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)
                .chkParametrosSistema.Enabled = False
                .chkDescriptografado.Value = If(blnDescriptografado, VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)
                .MostraJanela(tvwProgramas)
            End With

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub mnuExecutar_Click() Handles mnuExecutar.Click
        Dim objComp As clsProgramaExterno
        objComp = New clsProgramaExterno

        Try

            If tvwProgramas.SelectedItem Is Nothing Then
                Exit Sub
            End If

            ' The raw Tag is passed, markers included, so clsProgramaExterno receives the command
            ' line exactly as stored.
            objComp.ExecutaProgramaExterno(tvwProgramas.SelectedItem.Tag)

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Goes through the button's enabled state, so the menu and the Delete key obey the same rule
    ''' NodeClick sets for the add node.
    ''' </summary>
    Private Sub mnuRemoverPrograma_Click() Handles mnuRemoverPrograma.Click
        If sbbButtonBar.ButtonEnabled("Exclui") Then
            sbbButtonBar_Exclui()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected program, then shifts every higher code down by one so codes stay
    ''' contiguous, and renumbers the remaining nodes to match.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Try
            If tvwProgramas.SelectedItem Is Nothing Then
                Exit Sub
            End If

            If Not modTALMERIA.supConfirmaExclusao() Then
                Exit Sub
            End If

            If Not modTALMERIA.supVerificaAutorizacao(mnuProgramasExternos, "Exclui") Then
                Exit Sub
            End If

            ' Both statements are limited to rows of this executable, so lists belonging to other
            ' executables in the same table are not touched.
            If Not modSUSQL.supExecutaSQL("DELETE FROM ProgramaExterno" & _
                    " WHERE cdProgramaExterno = " & tvwProgramas.SelectedItem.Index - 1 & _
                    " AND nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing) Then
                Exit Sub
            End If

            ' Example: deleting code 2 of 1..5 turns codes 3, 4, 5 into 2, 3, 4.
            If Not modSUSQL.supExecutaSQL("UPDATE ProgramaExterno SET cdProgramaExterno = (cdProgramaExterno - 1)" & _
                " WHERE cdProgramaExterno > " & tvwProgramas.SelectedItem.Index - 1 & _
                " AND nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing) Then

                Exit Sub
            End If
            tvwProgramas.Nodes.Remove(tvwProgramas.SelectedItem.Index)

            'Atualiza todos os Nodes
            Dim I As Short
            ' Renumbers from the selected position to the end: text becomes the new number plus
            ' everything after the old first hyphen, e.g. node 4 "4 - Calc" becomes "3 - Calc",
            ' and the key becomes "P3".
            For I = tvwProgramas.SelectedItem.Index To tvwProgramas.Nodes.Count
                tvwProgramas.Nodes(I).Text = CStr(I - 1) & " -" & Mid$(tvwProgramas.Nodes(I).Text, InStr(tvwProgramas.Nodes(I).Text, "-") + 1)
                tvwProgramas.Nodes(I).Key = "P" & CStr(I - 1)
            Next I


            zzzAtualizaDados()

            ' Selection then moves to the last node if the selection is already there, otherwise
            ' to the node at the same index, and NodeClick runs so the drag source and Delete
            ' button follow it.
            If tvwProgramas.SelectedItem.Index = tvwProgramas.Nodes.Count Then
                tvwProgramas.SelectedItem = tvwProgramas.Nodes(tvwProgramas.Nodes.Count)
                tvwProgramas_NodeClick(tvwProgramas.Nodes(tvwProgramas.Nodes.Count))
            Else
                tvwProgramas.SelectedItem = tvwProgramas.Nodes(tvwProgramas.SelectedItem.Index)
                tvwProgramas_NodeClick(tvwProgramas.Nodes(tvwProgramas.SelectedItem.Index))
            End If

            tvwProgramas.SelectedItem.EnsureVisible()

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    ''' <summary>
    ''' In suMais a double-click always runs the program; otherwise it adds on the add node and
    ''' edits on any other node.
    ''' </summary>
    Private Sub tvwProgramas_DblClick() Handles tvwProgramas.DblClick
        Try

            If TipoJanela = enuTipoJanela.suMais Then
                mnuExecutar_Click()
                Exit Sub
            End If

            If tvwProgramas.SelectedItem.Tag = TAG_ADICIONA Then
                mnuAdicionarNovo_Click()
            Else
                mnuAlterarPrograma_Click()
            End If

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles a drop by swapping the database codes of the dragged node and the target node, then
    ''' swapping their descriptions, tags and icons in the tree while each node keeps its number.
    ''' </summary>
    Private Sub tvwProgramas_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single) Handles tvwProgramas.DragDrop
        Dim shtDestino As Short
        Dim shtOrigem As Short
        Dim shtAux As Short
        Dim nodAux As VBLibrary.VB6Node
        Dim strText1 As String = ""
        Dim strText2 As String = ""

        Try
            ' Nothing happens when there is no target or the node is dropped on itself; the drag
            ' source is still cleared below.
            If tvwProgramas.DropHighlight IsNot Nothing AndAlso tvwProgramas.DropHighlight IsNot glfNodeDragDrop Then

                ' A drop on the add node is refused and the highlight goes back to the current
                ' selection.
                If tvwProgramas.DropHighlight.Tag = TAG_ADICIONA Then
                    tvwProgramas.DropHighlight = tvwProgramas.SelectedItem
                    Exit Sub
                End If

                ' shtDestino is the dragged node's code and shtOrigem the target's, each being
                ' node index minus one.
                shtDestino = glfNodeDragDrop.Index - 1
                shtOrigem = tvwProgramas.DropHighlight.Index - 1

                ' The swap uses a spare code inside one transaction, and any failed update rolls
                ' back. Example: dragging code 2 onto code 4 with a highest code of 7 moves 2 to
                ' 8, 4 to 2, then 8 to 4.
                modSUSQL.supBeginTrans()
                shtAux = modSUSQL.supValorSQL("SELECT MAX(cdProgramaExterno) AS UltimoCodigo FROM ProgramaExterno" & _
                                 " WHERE nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing, "UltimoCodigo", 0) + 1
                If Not modSUSQL.supExecutaSQL("UPDATE ProgramaExterno SET cdProgramaExterno = " & shtAux & _
                                                " WHERE cdProgramaExterno = " & shtDestino & _
                                                " AND nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing) Then
                    modSUSQL.supRollback()
                    Exit Sub
                End If

                If Not modSUSQL.supExecutaSQL("UPDATE ProgramaExterno SET cdProgramaExterno = " & shtDestino & _
                                                " WHERE cdProgramaExterno = " & shtOrigem & _
                                                " AND nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing) Then
                    modSUSQL.supRollback()
                    Exit Sub
                End If

                If Not modSUSQL.supExecutaSQL("UPDATE ProgramaExterno SET cdProgramaExterno = " & shtOrigem & _
                                                " WHERE cdProgramaExterno = " & shtAux & _
                                                " AND nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'", 512, Nothing) Then
                    modSUSQL.supRollback()
                    Exit Sub
                End If

                modSUSQL.supCommitTrans()

                ' A temporary node keyed "AUX" holds the target's text, tag and image while the
                ' two real nodes are overwritten; that key must not already be in use.
                nodAux = tvwProgramas.Nodes.Add(Nothing, 2, "AUX", tvwProgramas.DropHighlight.Text, tvwProgramas.DropHighlight.Image, 0)
                nodAux.Tag = tvwProgramas.DropHighlight.Tag
                ' Each node keeps its prefix up to and including the hyphen and takes the other's
                ' description, e.g. target "4 - Calc" and dragged "2 - Editor" become "4 - Editor"
                ' and "2 - Calc".
                strText2 = Strings.Left(nodAux.Text, InStr(nodAux.Text, "-")) & Mid$(glfNodeDragDrop.Text, InStr(glfNodeDragDrop.Text, "-") + 1)
                strText1 = Strings.Left(glfNodeDragDrop.Text, InStr(glfNodeDragDrop.Text, "-")) & Mid$(nodAux.Text, InStr(nodAux.Text, "-") + 1)

                tvwProgramas.DropHighlight.Text = strText2
                glfNodeDragDrop.Text = strText1

                tvwProgramas.DropHighlight.Tag = glfNodeDragDrop.Tag
                glfNodeDragDrop.Tag = nodAux.Tag

                tvwProgramas.DropHighlight.Image = glfNodeDragDrop.Image
                glfNodeDragDrop.Image = nodAux.Image

                ' The temporary node is removed once both real nodes have their new values, and
                ' the target becomes the selection.
                tvwProgramas.Nodes.Remove(nodAux.Index)

                nodAux = Nothing
                tvwProgramas.SelectedItem = tvwProgramas.DropHighlight
                tvwProgramas_NodeClick(tvwProgramas.DropHighlight)
            End If

            glfNodeDragDrop = Nothing

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    ''' <summary>
    ''' During a drag the node under the cursor is highlighted and scrolled into view; this
    ''' highlight is what DragDrop reads as the target.
    ''' </summary>
    Private Sub tvwProgramas_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short) Handles tvwProgramas.DragOver
        Try

            If Source IsNot Nothing Then
                tvwProgramas.DropHighlight = tvwProgramas.HitTest(x, y)
                If tvwProgramas.DropHighlight IsNot Nothing Then
                    tvwProgramas.DropHighlight.EnsureVisible()
                End If
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) acts like a double-click; Delete (46) removes a program only in the standard
    ''' layout.
    ''' </summary>
    Private Sub tvwProgramas_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwProgramas.KeyDown
        Try
            Select Case KeyCode
                Case 13
                    If TipoJanela = enuTipoJanela.suMais Then
                        mnuExecutar_Click()
                        Exit Sub
                    End If
                    If tvwProgramas.SelectedItem.Tag = TAG_ADICIONA Then
                        mnuAdicionarNovo_Click()
                    Else
                        mnuAlterarPrograma_Click()
                    End If
                Case 46
                    If TipoJanela = enuTipoJanela.suPadrao Then
                        mnuRemoverPrograma_Click()
                    End If
            End Select
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The right button opens the context menu with items enabled according to the node under the
    ''' highlight; any other button selects the clicked node and marks it as the drag source.
    ''' </summary>
    Private Sub tvwProgramas_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwProgramas.MouseDown
        Try
            If Button = VBLibrary.VBRUN.MouseButtonConstants.vbRightButton Then

                ' With no highlighted node, Details keeps whatever state the last popup left it
                ' in.
                If tvwProgramas.DropHighlight Is Nothing Then
                    mnuRemoverPrograma.Enabled = False
                    mnuAlterarPrograma.Enabled = False
                    mnuExecutar.Enabled = False
                Else
                    mnuDetalhesPrograma.Enabled = True
                    ' The add node turns off every item, Details included, leaving only Add
                    ' enabled.
                    If tvwProgramas.DropHighlight.Tag = TAG_ADICIONA Then
                        mnuRemoverPrograma.Enabled = False
                        mnuAlterarPrograma.Enabled = False
                        mnuExecutar.Enabled = False
                        mnuDetalhesPrograma.Enabled = False
                    Else
                        mnuRemoverPrograma.Enabled = True
                        mnuAlterarPrograma.Enabled = True
                        mnuExecutar.Enabled = True
                    End If
                End If

                ' In suMais only Run and Details stay visible.
                If TipoJanela = enuTipoJanela.suMais Then
                    mnuAdicionarNovo.Visible = False
                    mnuRemoverPrograma.Visible = False
                    mnuAlterarPrograma.Visible = False
                    mnuPopupSeparador.Visible = False
                End If

                Me.PopupMenu(mnuPopUp, VBLibrary.VBRUN.MenuControlConstants.vbPopupMenuLeftAlign, Single.MinValue, Single.MinValue, Nothing)

            Else
                ' A press on empty space clears the drag source, so moving the mouse afterwards
                ' starts no drag.
                If tvwProgramas.HitTest(x, y) Is Nothing Then
                    glfNodeDragDrop = Nothing
                Else
                    tvwProgramas.DropHighlight = tvwProgramas.HitTest(x, y)
                    If tvwProgramas.DropHighlight IsNot Nothing Then
                        tvwProgramas.SelectedItem = tvwProgramas.DropHighlight
                        glfNodeDragDrop = tvwProgramas.SelectedItem
                        tvwProgramas_NodeClick(tvwProgramas.SelectedItem)
                    End If
                End If
            End If

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts a drag only in the standard layout, with the left button held and a drag source other
    ''' than the add node.
    ''' </summary>
    Private Sub tvwProgramas_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwProgramas.MouseMove
        Try

            If TipoJanela = enuTipoJanela.suMais Then
                Exit Sub
            End If
            If Button = VBLibrary.VBRUN.MouseButtonConstants.vbLeftButton Then
                If tvwProgramas.SelectedItem Is Nothing Then Exit Sub
                If glfNodeDragDrop Is Nothing Then Exit Sub
                If glfNodeDragDrop.Tag = TAG_ADICIONA Then Exit Sub

                tvwProgramas.DragIcon = imlIcones.ListImages("Aplicativo").ExtractIcon
                tvwProgramas.Drag(VBLibrary.VBRUN.DragConstants.vbBeginDrag)
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the mouse ends the pending drag source, so a later move without a new press starts
    ''' no drag.
    ''' </summary>
    Private Sub tvwProgramas_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwProgramas.MouseUp
        glfNodeDragDrop = Nothing
    End Sub

    ''' <summary>
    ''' Keeps the drag source and the highlight on the current selection; in the standard layout
    ''' Delete is enabled only for program nodes.
    ''' </summary>
    Private Sub tvwProgramas_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles tvwProgramas.NodeClick
        Try
            glfNodeDragDrop = tvwProgramas.SelectedItem
            tvwProgramas.DropHighlight = tvwProgramas.SelectedItem

            If TipoJanela = enuTipoJanela.suPadrao Then
                sbbButtonBar.Buttons("Exclui").Enabled = tvwProgramas.SelectedItem.Tag <> TAG_ADICIONA
            End If

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills an empty tree from the table, or, when nodes already exist, only refreshes their
    ''' icons.
    ''' </summary>
    Private Sub zzzAtualizaDados()
        Dim dyaRst As VBLibrary.DAORecordset = Nothing
        Try
            Dim I As Short
            ' Removes per-program icons from the end down to index 3, keeping the first two
            ' images; going downward keeps lower indexes valid during removal, and clearing the
            ' icons lets zzzImagem add them again under the same path keys.
            For I = imlTreeView.ListImages.Count To 3 Step -1
                imlTreeView.ListImages.Remove((I))
            Next

            If tvwProgramas.Nodes.Count > 0 Then
                ' The loop starts at 2 in the standard layout so the add node keeps its own image.
                For I = If(TipoJanela = enuTipoJanela.suMais, 1, 2) To tvwProgramas.Nodes.Count
                    tvwProgramas.Nodes.Item(I).Image = zzzImagem(tvwProgramas.Nodes.Item(I).Tag)
                Next I
            Else
                I = 1
                If TipoJanela = enuTipoJanela.suPadrao Then
                    tvwProgramas.Nodes.Add(Nothing, 2, "Adiciona", "Adicionar novo...", "NovoPrograma", 0)
                    tvwProgramas.Nodes(1).Tag = TAG_ADICIONA
                    I = 2
                End If
                If Not modSUSQL.supConsultaSQL("SELECT cdProgramaExterno, dsProgramaExterno, dsLinhaComando" & _
                      " FROM ProgramaExterno" & _
                      " WHERE nmExecutavel = '" & modTALMERIA.supDuplicaApostrofo(modGenericas.glbObjetoApp.EXEName) & "'" & _
                      " ORDER BY cdProgramaExterno", 512, Nothing, dyaRst) Then
                    Exit Sub
                End If

                Do While Not dyaRst.EOF

                    ' Node keys come from the stored code, while the displayed number comes from
                    ' the node's position: index minus one in the standard layout, the index
                    ' itself in suMais.
                    tvwProgramas.Nodes.Add(Nothing, 2, "P" & dyaRst("cdProgramaExterno").Value, If(TipoJanela = enuTipoJanela.suPadrao, CStr(I - 1), CStr(I)) & " - " & dyaRst("dsProgramaExterno").Value, zzzImagem(dyaRst("dsLinhaComando").Value), 0)
                    tvwProgramas.Nodes(I).Tag = dyaRst("dsLinhaComando").Value
                    I = I + 1

                    dyaRst.MoveNext()
                Loop
                dyaRst.Close()
            End If

        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the image key for a command line: when the whole string is an existing file, its
    ''' associated icon is added to the image list under the path as key and the path is returned;
    ''' any other string, including one carrying arguments or markers, gets the generic "Aplicativo"
    ''' image.
    ''' </summary>
    Private Function zzzImagem(ByVal parLinhaComando As String) As String
        If System.IO.File.Exists(parLinhaComando) Then
            Dim IconeWindows As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(parLinhaComando)
            imlTreeView.ListImages.Add(imlTreeView.ListImages.Count + 1, parLinhaComando, IconeWindows.ToBitmap())
            IconeWindows.Dispose()
            zzzImagem = parLinhaComando
        Else
            zzzImagem = "Aplicativo"
        End If

    End Function

    ''' <summary>
    ''' Strips the stored markers from a command line and reports them through the ByRef flags; the
    ''' caller's string is not changed because it is passed ByVal.
    ''' </summary>
    Private Function zzzTrataLinhaComando(ByVal parLinhaComando As String, ByRef parParametrosSistema As Boolean, ByRef parDescriptografado As Boolean) As String
        parParametrosSistema = modTALMERIA.supInStr(parLinhaComando, " <PARAMETROS_SISTEMA>")         'Retira parametros_sistema, se existir
        ' "<DESCRIPTOGRAFADO>" is looked for only when the system-parameters marker was found,
        ' otherwise that flag keeps its incoming value. Example: "prog.exe
        ' <PARAMETROS_SISTEMA><DESCRIPTOGRAFADO>" gives "prog.exe" with both flags True.
        If parParametrosSistema Then
            parLinhaComando = Replace(parLinhaComando, " <PARAMETROS_SISTEMA>", "", 1, -1, CompareMethod.Text)
            parDescriptografado = modTALMERIA.supInStr(parLinhaComando, "<DESCRIPTOGRAFADO>")        'retira descriptografado, se existir
            If parDescriptografado Then
                parLinhaComando = Replace(parLinhaComando, "<DESCRIPTOGRAFADO>", "", 1, -1, CompareMethod.Text)
            End If
        End If
        zzzTrataLinhaComando = parLinhaComando
    End Function

End Class
