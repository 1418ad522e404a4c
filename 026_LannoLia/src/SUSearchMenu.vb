' Searches the leaf items of the menu bar that owns this text box, shows the matches in an
' owner-drawn drop-down below it, and runs the chosen item's click. EndInit ties the box to its
' form and MenuStrip and registers it as a message filter, so it must sit on a MenuStrip and be
' initialised before use; Dispose removes the filter. On the first focus the grey prompt is
' cleared and the menu tree is flattened into m_searchItems. Each text change then filters that
' list, ignoring case and accents. Keys and clicks go through the box, and leaving, Escape or
' opening the menu bar restores the prompt.
Imports VBLibrary

<ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(System.Windows.Forms.Design.ToolStripItemDesignerAvailability.MenuStrip)>
Public Class SUSearchMenu
    Inherits System.Windows.Forms.ToolStripTextBox
    Implements System.ComponentModel.ISupportInitialize, System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' Row height in pixels, used both by MeasureItem and for the drop-down height; each row draws
    ''' its caption at the top and its path 15 pixels lower.
    ''' </summary>
    Private Const ITEM_HEIGHT As Integer = 38
    ''' <summary>
    ''' Prompt shown in dark grey while idle; an ordinal comparison with it is the only test of
    ''' prompt against input, so typing exactly this text counts as the prompt.
    ''' </summary>
    Private Const SEARCH_TEXT As String = "Localizar (Ctrl+Q)"
    Private ReadOnly m_listBoxHost As System.Windows.Forms.ToolStripControlHost
    ''' <summary>
    ''' Filled only when empty on a focus with the prompt showing, so menus added later are not
    ''' listed; visibility and enabled state are still checked at each search.
    ''' </summary>
    Private ReadOnly m_searchItems As List(Of SearchItem) = New List(Of SearchItem)()
    ''' <summary>
    ''' Set while the code itself changes Text, so OnTextChanged runs no search when the prompt is
    ''' restored or cleared.
    ''' </summary>
    Private m_ignoreTextChanged As Boolean
    Private WithEvents m_dropDown As System.Windows.Forms.ToolStripDropDown
    Private WithEvents m_listBox As New ListBox
    Private WithEvents m_parentForm As System.Windows.Forms.Form
    Private WithEvents m_parentMenu As System.Windows.Forms.MenuStrip

    ''' <summary>
    ''' Puts the list in a host inside a ToolStripDropDown that neither sizes nor closes itself;
    ''' OnTextChanged sets both sizes, and AutoClose is on only between Opened and Closed.
    ''' </summary>
    Public Sub New()
        ' The list gets its own BindingContext so that the DataSource set in OnTextChanged binds
        ' while the list is only hosted in a drop-down.
        m_listBox.BindingContext = New BindingContext()
        m_listBox.Dock = System.Windows.Forms.DockStyle.Fill
        ' Variable owner draw makes the list call MeasureItem and DrawItem for each row.
        m_listBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        m_listBox.Name = "m_listBox"
        m_listBoxHost = New System.Windows.Forms.ToolStripControlHost(m_listBox)
        m_listBoxHost.AutoSize = False
        ' The list fills its host from the top left corner; centred, Mono places it in the host's
        ' size before the last change (rows drawn above the drop-down, blank, and not clicked).
        m_listBoxHost.ControlAlign = ContentAlignment.TopLeft
        m_listBoxHost.Margin = System.Windows.Forms.Padding.Empty
        m_listBoxHost.Name = "m_listBoxHost"
        m_listBoxHost.Padding = System.Windows.Forms.Padding.Empty
        m_dropDown = New System.Windows.Forms.ToolStripDropDown()
        m_dropDown.AutoClose = False
        m_dropDown.AutoSize = False
        m_dropDown.Items.Add(m_listBoxHost)
        m_dropDown.Margin = System.Windows.Forms.Padding.Empty
        m_dropDown.Name = "m_dropDown"
        m_dropDown.Padding = System.Windows.Forms.Padding.Empty
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        ' Starts with the prompt; the flag set inside zzzDefaultText keeps this from starting a
        ' search.
        zzzDefaultText()
    End Sub

    Public Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Requires Owner to be a MenuStrip on a form, or the cast or FindForm call throws; assigning
    ''' the WithEvents fields hooks the form's KeyDown and the menu's MenuActivate.
    ''' </summary>
    Public Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        If Not Me.DesignMode Then
            m_parentForm = Me.Owner.FindForm()
            m_parentMenu = CType(Me.Owner, MenuStrip)
            Application.AddMessageFilter(Me)
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the host and the drop-down and unregisters the message filter added in EndInit.
        If disposing Then
            m_listBoxHost.Dispose()
            m_dropDown.Dispose()
            Application.RemoveMessageFilter(Me)
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' With the prompt showing, switches to normal text colour and an empty box without searching;
    ''' the menu tree is walked only while the list is still empty.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        If zzzIsDefaultText() Then
            Me.ForeColor = System.Drawing.SystemColors.WindowText
            zzzClearText()
            If m_searchItems.Count = 0 Then zzzGetAllMenus(m_parentMenu.Items, m_searchItems)
        End If
        MyBase.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' While the list is open, Up and Down move the selection within 0 to Count - 1 and Enter runs
    ''' the selected row; marking them handled stops the text box acting on them.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If m_dropDown.Visible Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Up
                    If (m_listBox.SelectedIndex > 0) Then m_listBox.SelectedIndex -= 1
                    e.Handled = True
                Case System.Windows.Forms.Keys.Down
                    If (m_listBox.SelectedIndex < m_listBox.Items.Count - 1) Then m_listBox.SelectedIndex += 1
                    e.Handled = True
                Case System.Windows.Forms.Keys.Enter
                    ' Enter on the placeholder row does nothing, since zzzExecuteMenu ignores
                    ' items with no menu.
                    If (m_listBox.SelectedItem IsNot Nothing) Then zzzExecuteMenu(CType(m_listBox.SelectedItem, SearchItem))
                    e.Handled = True
            End Select
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' Restores the prompt and closes the list, unless the prompt already shows.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        zzzReset()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        ' A screen clicked into becomes the main window's active control with no Leave of the box under Mono: the box
        ' leaves here once it is no longer the active control.
        If m_parentForm.ActiveControl IsNot MyBase.Control Then OnLeave(e)
        MyBase.OnLostFocus(e)
    End Sub

    ''' <summary>
    ''' Each user edit filters m_searchItems with the folded text, binds the result with the first
    ''' row selected, and reopens the drop-down sized to it; blank or whitespace text only hides the
    ''' list.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        If Not m_ignoreTextChanged Then
            If Not zzzIsDefaultText() Then
                m_dropDown.Hide()
                If Not String.IsNullOrWhiteSpace(Me.Text) Then
                    Dim search As String = zzzPrepareSearch(MyBase.Text)
                    Dim result As List(Of SearchItem) =
                    (From x In m_searchItems
                     Where x.Contains(search) _
                     ).ToList()
                    ' An empty result still gives one row with no menu, so the drop-down never
                    ' opens empty.
                    If result.Count = 0 Then result.Add(New SearchItem("Nenhum item encontrado"))
                    m_listBox.DataSource = result
                    m_listBox.DisplayMember = "Text"
                    m_listBox.SelectedIndex = 0
                    ' Width is the widest caption or path plus 20; height is 38 per row plus 4, so
                    ' three matches give 118 pixels.
                    Dim dropSize As Size = New Size(zzzGetMaxWidth(result, m_listBox.Font) + 20, result.Count * ITEM_HEIGHT + 4)
                    Dim dropLocation As Point = New Point(0, MyBase.Height)
                    If (m_parentForm IsNot Nothing) Then
                        ' A list taller than the form below the box is cut to form height minus
                        ' box height minus 65; a 600 form and a 25 box give 510.
                        If (dropSize.Height > m_parentForm.Size.Height - dropLocation.Y) Then
                            dropSize.Height = m_parentForm.Size.Height - dropLocation.Y - 65
                        End If
                        ' If the list would pass the form's right edge, counting from the box's
                        ' left with 6 to spare, its right edge is aligned with the box's; X is
                        ' relative to the box and becomes negative.
                        If (dropSize.Width > m_parentForm.Size.Width - MyBase.Bounds.Left - 6) Then
                            dropLocation.X = MyBase.Bounds.Width - dropSize.Width
                        End If
                    End If
                    ' Host and drop-down get the same size, since neither sizes itself.
                    m_listBoxHost.Size = dropSize
                    m_dropDown.Size = dropSize
                    m_dropDown.Show(Me.Control, dropLocation)
                End If
            End If
        End If
        MyBase.OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' A first Escape closes an open list; the next restores the prompt and moves focus on.
    ''' Returning True keeps Escape from reaching the form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = System.Windows.Forms.Keys.Escape) Then
            If m_dropDown.Visible Then
                m_dropDown.Close()
            Else
                zzzResetAndLeave()
            End If
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Mono's menu bar hands ProcessDialogKey on to its items only while its own menus have the keyboard: the box's
    ''' Escape went on to the main window, whose KeyPreview asked "Confirma a saída do sistema?". The box's Escape
    ''' (WM_KEYDOWN) comes here first, as Windows gives it to ProcessDialogKey.
    ''' </summary>
    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        ' Takes only Escape key-downs aimed at this box's own window; the current modifiers are
        ' passed, so Shift+Escape and the like fall to the base handling, and True removes the
        ' message from the queue.
        Return m.Msg = &H100 AndAlso CInt(m.WParam) = System.Windows.Forms.Keys.Escape AndAlso
            System.Windows.Forms.Control.FromHandle(m.HWnd) Is MyBase.Control AndAlso
            ProcessDialogKey(System.Windows.Forms.Keys.Escape Or System.Windows.Forms.Control.ModifierKeys)
    End Function

    Private Sub m_dropDown_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles m_dropDown.Closed
        ' Pairs with Opened, which turns AutoClose on while the list is shown.
        m_dropDown.AutoClose = False
        ' Mono's message loop keeps giving the keys to the list once closed (its keyboard capture), and drops those of every
        ' other window until Alt or a click: the list hands the keyboard back when it closes, as on Windows.
        GetType(System.Windows.Forms.ToolStrip).GetProperty("KeyboardActive", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.SetValue(m_dropDown, False)
    End Sub

    Private Sub m_dropDown_Opened(sender As Object, e As EventArgs) Handles m_dropDown.Opened
        m_dropDown.AutoClose = True
    End Sub

    Private Sub m_dropDown_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles m_dropDown.PreviewKeyDown
        ' Mono gives the open list the keys first (its arrows select its only item, Return closes it): the keys that
        ' the box handles go on to the box.
        If e.KeyCode = System.Windows.Forms.Keys.Up OrElse e.KeyCode = System.Windows.Forms.Keys.Down OrElse e.KeyCode = System.Windows.Forms.Keys.Enter Then e.IsInputKey = True
    End Sub

    ''' <summary>
    ''' Grey path text turns light grey on the selected row; NoPrefix shows any &amp; literally.
    ''' </summary>
    Private Sub m_listBox_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles m_listBox.DrawItem
        Dim item As SearchItem = CType(m_listBox.Items(e.Index), SearchItem)
        Dim pathColor As System.Drawing.Color
        If (e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.Selected Then
            pathColor = System.Drawing.Color.LightGray
        Else
            pathColor = System.Drawing.Color.Gray
        End If
        Dim pathBounds As Rectangle = e.Bounds
        pathBounds.Y += 15
        e.DrawBackground()
        System.Windows.Forms.TextRenderer.DrawText(e.Graphics, item.Text, e.Font, e.Bounds, e.ForeColor, _
                                                   System.Windows.Forms.TextFormatFlags.NoPrefix Or System.Windows.Forms.TextFormatFlags.NoPadding)
        System.Windows.Forms.TextRenderer.DrawText(e.Graphics, item.Path, e.Font, pathBounds, pathColor, _
                                                   System.Windows.Forms.TextFormatFlags.NoPrefix Or System.Windows.Forms.TextFormatFlags.NoPadding)
    End Sub

    Private Sub m_listBox_MeasureItem(sender As Object, e As System.Windows.Forms.MeasureItemEventArgs) Handles m_listBox.MeasureItem
        e.ItemHeight = ITEM_HEIGHT
    End Sub

    Private Sub m_listBox_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
     Handles m_listBox.MouseClick
        ' Runs the selected row, which MouseMove keeps under the pointer; the placeholder row does
        ' nothing.
        Dim item As SearchItem = TryCast(m_listBox.SelectedItem, SearchItem)
        If (item IsNot Nothing) Then zzzExecuteMenu(item)
    End Sub

    Private Sub m_listBox_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
     Handles m_listBox.MouseMove
        ' IndexFromPoint gives -1 off any row, which leaves the selection as it was.
        Dim index As Integer = m_listBox.IndexFromPoint(e.Location)
        If index >= 0 Then m_listBox.SelectedIndex = index
    End Sub

    Private Sub m_parentForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
     Handles m_parentForm.KeyDown
        ' Ctrl+Q focuses the box, and OnGotFocus then clears the prompt; the form sees keys meant
        ' for child controls only with KeyPreview set.
        If e.Control AndAlso (e.KeyCode = System.Windows.Forms.Keys.Q) Then
            m_parentForm.ActiveControl = Me.Control
        End If
    End Sub

    Private Sub m_parentMenu_MenuActivate(sender As Object, e As EventArgs) _
     Handles m_parentMenu.MenuActivate
        ' Opening the menu bar ends a search in progress: an open list or typed text resets the
        ' box and moves focus away.
        If m_dropDown.Visible OrElse Not zzzIsDefaultText() Then
            zzzResetAndLeave()
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared in Finally even if Clear throws.
    ''' </summary>
    Private Sub zzzClearText()
        Try
            m_ignoreTextChanged = True
            MyBase.Clear()
        Finally
            m_ignoreTextChanged = False
        End Try
    End Sub

    ''' <summary>
    ''' Restores the grey prompt without starting a search.
    ''' </summary>
    Private Sub zzzDefaultText()
        Try
            m_ignoreTextChanged = True
            Me.Text = SEARCH_TEXT
            Me.ForeColor = System.Drawing.Color.DarkGray
        Finally
            m_ignoreTextChanged = False
        End Try
    End Sub

    ''' <summary>
    ''' Placeholder rows are ignored; for real items the box is reset and focus moved on before the
    ''' menu's click runs.
    ''' </summary>
    Private Sub zzzExecuteMenu(item As SearchItem)
        If item.IsMenu Then
            zzzResetAndLeave()
            item.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Recurses into VB6Menu submenus and adds only leaves, so under File the item Open is added
    ''' and File is not; items of other types are skipped along with their children.
    ''' </summary>
    Private Shared Sub zzzGetAllMenus(items As System.Windows.Forms.ToolStripItemCollection, target As List(Of SearchItem))
        For Each item As Object In items
            Dim menu As VB6Menu = TryCast(item, VB6Menu)
            If menu IsNot Nothing Then
                If menu.DropDownItems.Count = 0 Then
                    target.Add(New SearchItem(menu))
                Else
                    zzzGetAllMenus(menu.DropDownItems, target)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the widest caption or path measured in the list font, 0 for an empty list.
    ''' </summary>
    Private Shared Function zzzGetMaxWidth(items As List(Of SearchItem), locFont As System.Drawing.Font) As Integer
        Dim maxWidth As Integer
        For Each item As SearchItem In items
            maxWidth = Math.Max(maxWidth, System.Windows.Forms.TextRenderer.MeasureText(item.Text, locFont).Width)
            maxWidth = Math.Max(maxWidth, System.Windows.Forms.TextRenderer.MeasureText(item.Path, locFont).Width)
        Next
        Return maxWidth
    End Function

    Private Function zzzIsDefaultText() As Boolean
        Return String.Equals(Me.Text, SEARCH_TEXT, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Lowercases, then replaces each accented character with the plain letter at the same index of
    ''' the second string, so Ação becomes acao; query and captions both pass through here.
    ''' </summary>
    Private Shared Function zzzPrepareSearch(value As String) As String
        Dim s As System.Text.StringBuilder = New System.Text.StringBuilder(value.ToLower())
        ' Both strings have 28 characters, one plain letter for each accented one.
        Dim i As Integer = "áàâäãéèêëíìîïóòôöõúùûüýÿçñºª".Length - 1
        For j As Integer = 0 To i
            s.Replace("áàâäãéèêëíìîïóòôöõúùûüýÿçñºª"(j), "aaaaaeeeeiiiiooooouuuuyycnoa"(j))
        Next
        Return s.ToString()
    End Function

    ''' <summary>
    ''' Does nothing when the prompt already shows, so repeated Leave, Escape or MenuActivate calls
    ''' change nothing.
    ''' </summary>
    Private Sub zzzReset()
        If Not zzzIsDefaultText() Then
            m_dropDown.Close()
            zzzDefaultText()
        End If
    End Sub

    ''' <summary>
    ''' Ends a search by a command (Escape, menu activation, running an item), taking focus out of
    ''' the box as well as resetting it.
    ''' </summary>
    Private Sub zzzResetAndLeave()
        zzzReset()
        ' The focus moves on to the form's next control, as disabling the focused box moves it on Windows; Mono's
        ' disabling looks for that control among the box's own (none) and kept the focus in the box.
        m_parentForm.SelectNextControl(MyBase.Control, True, True, True, True)
    End Sub

    ''' <summary>
    ''' One row: a leaf menu with its caption, its ancestor path and a folded caption for matching,
    ''' or a caption-only placeholder.
    ''' </summary>
    Private Class SearchItem

        Private ReadOnly _menu As VB6Menu
        Private ReadOnly _search As String

        ''' <summary>
        ''' Placeholder with no menu, path or search key, so IsMenu is False and Execute does
        ''' nothing.
        ''' </summary>
        Public Sub New(caption As String)
            _Text = caption
        End Sub

        Public Sub New(menu As VB6Menu)
            _menu = menu
            ' The path starts from the owner, so it leaves out the item itself: Colors under Tools
            ' > Options gives Tools > Options.
            _Path = GetPath(menu.OwnerItem)
            _Text = RemoveAmp(menu.Text)
            _search = zzzPrepareSearch(Text)
        End Sub

        Public ReadOnly Property IsMenu As Boolean
            Get
                Return _menu IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Path As String

        Public ReadOnly Property Text As String

        Public Function Contains(value As String) As Boolean
            ' True when the folded query occurs anywhere in the folded caption and the item and
            ' each VB6Menu owner above it are visible and enabled.
            Return _search.IndexOf(value, StringComparison.Ordinal) > -1 AndAlso Available(_menu)
        End Function

        Public Sub Execute()
            If (_menu IsNot Nothing) Then _menu.PerformClick()
        End Sub

        ''' <summary>
        ''' Climbs while owners are VB6Menu and returns True at the first owner of another type.
        ''' </summary>
        Private Shared Function Available(item As VB6Menu) As Boolean
            While item IsNot Nothing
                If Not item.Visible OrElse Not item.Enabled Then Return False
                item = TryCast(item.OwnerItem, VB6Menu)
            End While
            Return True
        End Function

        ''' <summary>
        ''' Pushes each caption while climbing, so the stack lists the root first; with no owner the
        ''' path is empty.
        ''' </summary>
        Private Shared Function GetPath(item As System.Windows.Forms.ToolStripItem) As String
            Dim parts As Stack(Of String) = New Stack(Of String)
            While item IsNot Nothing
                parts.Push(RemoveAmp(item.Text))
                item = item.OwnerItem
            End While
            Return String.Join(" > ", parts)
        End Function

        Private Shared Function RemoveAmp(value As String) As String
            ' Drops mnemonic ampersands and surrounding spaces: &File with a trailing space
            ' becomes File.
            Return value.Replace("&", String.Empty).Trim()
        End Function

    End Class

End Class
