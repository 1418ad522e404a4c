' Keeps the items of one explorer bar panel in a keyed list and mirrors each item as a row of
' WinForms controls inside that panel. Add and the Remove and Clear overloads update the list and
' call zzzAddItem or zzzRemoveItem, which do UI work only once Panel is set. Each row is a
' top-docked Panel named from the owning panel's name and the item key, holding an optional icon
' and a label, or the item's own hosted control. Item change events are hooked per row and restyle
' or rebuild only that row. While the owning panel is expanded, its height grows or shrinks by
' each row's height change.
Imports System.Windows.Forms
Imports VBLibrary

<VB6Object("suExpBar.clsExplorerBarItems", DefaultMember:="Item")>
Public Class SoldeMexItems
    Inherits OneIndexedList(Of SoldeMexItem)

    ''' <summary>
    ''' Link label that never draws a focus rectangle and treats its mnemonic key as a click.
    ''' </summary>
    Private Class FocuslessLinkLabel
        Inherits LinkLabel

        Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' When the base class accepts the mnemonic, LinkClicked is raised with no specific link,
        ''' so Alt plus the marked letter acts like a mouse click and reaches
        ''' ExplorerBarItem_LinkClicked.
        ''' </summary>
        Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
            If MyBase.ProcessMnemonic(charCode) Then
                Me.OnLinkClicked(New LinkLabelLinkClickedEventArgs(Nothing))
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    Public Event ItemClick(ByRef parExplorerBarItem As SoldeMexItem)
    ''' <summary>
    ''' Owning panel; while it is Nothing, items are only stored and get neither row controls nor
    ''' change handlers.
    ''' </summary>
    Friend Property Panel As SoldeMexPanel

    ''' <summary>
    ''' Key lookup ignores case, as Exists does, so "Home" and "HOME" name the same item.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal key As String) As SoldeMexItem
        Get
            Return Me.Find(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    Public Function Add(Optional ByVal parIndex As Integer = -1,
                        Optional ByVal parKey As String = "",
                        Optional ByVal parText As String = "",
                        Optional ByVal parIconIndex As Integer = -1,
                        Optional ByVal parItemType As SoldeMexItemType = SoldeMexItemType.Link) As SoldeMexItem

        ' An empty key gets a new GUID, which gives every item a key for its control names; a key
        ' already present in any casing throws ArgumentException.
        If String.IsNullOrEmpty(parKey) Then parKey = Guid.NewGuid.ToString Else If Me.Exists(parKey) Then Throw New ArgumentException("Key existente.")

        Dim newItem As New SoldeMexItem
        newItem.Key = parKey
        newItem.Text = parText
        newItem.IconIndex = parIconIndex
        newItem.ItemType = parItemType

        ' -1 appends; any other value is passed to Insert as the position.
        If parIndex <> -1 Then
            Me.Insert(parIndex, newItem)
        Else
            MyBase.Add(newItem)
        End If

        zzzAddItem(newItem)

        Return newItem
    End Function

    Private Sub zzzAddItem(ByVal parItem As SoldeMexItem)
        If Me.Panel Is Nothing Then Exit Sub

        ' These six handlers are the ones zzzRemoveItem detaches again.
        AddHandler parItem.TextChanged, AddressOf ExplorerBarItem_TextChanged
        AddHandler parItem.TextColorChanged, AddressOf ExplorerBarItem_TextColorChanged
        AddHandler parItem.IconIndexChanged, AddressOf ExplorerBarItem_IconIndexChanged
        AddHandler parItem.ItemTypeChanged, AddressOf ExplorerBarItem_ItemTypeChanged
        AddHandler parItem.BoldChanged, AddressOf ExplorerBarItem_BoldChanged
        AddHandler parItem.ControlChanged, AddressOf ExplorerBarItem_ControlChanged

        Dim pnl As New Panel
        ' The name pnl<panel>_<key> is how zzzGetPanelControl finds this row later, so every
        ' lookup depends on the item key and the panel name staying as they were here.
        pnl.Name = zzzGetPanelItemName(Me.Panel, parItem)
        pnl.Dock = DockStyle.Top
        ' Starts at 20 pixels; the next call then resizes the row to its label or hosted control.
        pnl.Size = New Size(pnl.Size.Width, 20)

        zzzAddItem(pnl, parItem, parItem.ItemType)

        Me.Panel.AddControl(pnl)

        ' The owning panel grows only while it is expanded, and then by the row's final height,
        ' not the initial 20.
        If Me.Panel.Status = SoldeMexState.Expanded Then Me.Panel.Height += pnl.Height
    End Sub

    Private Sub zzzAddItem(ByVal parPanel As Panel, ByVal parItem As SoldeMexItem, ByVal parItemType As SoldeMexItemType)
        If parItemType = SoldeMexItemType.Link OrElse parItemType = SoldeMexItemType.Text Then
            Dim pic As New PictureBox
            pic.Name = zzzPictureBoxName(Me.Panel, parItem)

            ' IconIndex is zero-based while ListImages is addressed one higher, so IconIndex 0
            ' with one image reads ListImages(1); an index at or past Count leaves the picture
            ' empty.
            If parItem.IconIndex > -1 AndAlso parItemType <> SoldeMexItemType.Control AndAlso Me.Panel.ImageList IsNot Nothing AndAlso Me.Panel.ImageList.ListImages.Count > parItem.IconIndex Then pic.Image = Me.Panel.ImageList.ListImages(parItem.IconIndex + 1).ExtractIcon

            ' Without an image the picture box is hidden, which takes it out of the left dock so
            ' the label starts at the edge.
            pic.Visible = (pic.Image IsNot Nothing)
            pic.SizeMode = PictureBoxSizeMode.AutoSize
            pic.Dock = DockStyle.Left
            pic.Padding = New Padding(10, 2, 0, 0)

            parPanel.Controls.Add(pic)
        End If

        Select Case parItemType
            Case SoldeMexItemType.Link, SoldeMexItemType.Text
                AddHandler parPanel.SizeChanged, AddressOf Panel_SizeChanged

                Dim lbl As Label

                If parItemType = SoldeMexItemType.Link Then
                    Dim flbl As New FocuslessLinkLabel
                    flbl.LinkBehavior = LinkBehavior.HoverUnderline
                    flbl.LinkColor = Color.SteelBlue
                    flbl.ActiveLinkColor = flbl.LinkColor
                    flbl.TabStop = False
                    flbl.Tag = parItem
                    ' The item is kept in Tag so the click handler can report it without a lookup.
                    AddHandler flbl.LinkClicked, AddressOf ExplorerBarItem_LinkClicked
                    lbl = flbl
                Else
                    lbl = New Label
                End If

                lbl.Name = String.Format("lbl{0}_{1}", Me.Panel.Name, parItem.Key)
                lbl.Dock = DockStyle.Fill
                lbl.TextAlign = ContentAlignment.MiddleLeft
                lbl.Text = parItem.Text
                lbl.Font = New Font(lbl.Font, If(parItem.Bold, FontStyle.Bold, FontStyle.Regular))
                ' Less left padding when an icon index is set, since the picture box already has
                ' 10 pixels of left padding.
                lbl.Padding = New Padding(If(parItem.IconIndex <> -1, 5, 10), 0, 0, 0)
                lbl.AutoSize = True
                ' A height of 0 in MaximumSize leaves the height free, so the AutoSize label wraps
                ' within the width and grows taller for long text.
                lbl.MaximumSize = zzzLabelMaximumSize(parPanel)
                lbl.MinimumSize = New Size(0, 20)
                parPanel.Controls.Add(lbl)
                ' BringToFront moves the label to index 0 of Controls and the picture box to index
                ' 1; Panel_SizeChanged and zzzLabelMaximumSize rely on that order, and the
                ' fill-docked label takes the space beside the icon.
                lbl.BringToFront()
                ' The row takes the height of the wrapped label, which MinimumSize keeps at 20 or
                ' more.
                parPanel.Height = lbl.Height
            Case SoldeMexItemType.Control
                ' False because the callers adjust the owning panel's height themselves once the
                ' row is built.
                If parItem.Control IsNot Nothing Then zzzUpdateControl(parPanel, parItem.Control, False)
        End Select
    End Sub

    ''' <summary>
    ''' On resize, rewraps the label to the new width and fits the row's height to it; setting an
    ''' unchanged height raises no further size change.
    ''' </summary>
    Private Sub Panel_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim pnl As Panel = CType(sender, Panel)

        If pnl.Controls.Count > 0 Then
            Dim lbl As Label = TryCast(pnl.Controls(0), Label)
            If lbl IsNot Nothing Then
                lbl.MaximumSize = zzzLabelMaximumSize(pnl)
                pnl.Height = lbl.Height
            End If
        End If
    End Sub

    Private Shared Function zzzLabelMaximumSize(ByVal parPanel As Panel) As Size
        If parPanel.Controls.Count > 1 Then
            Dim pic As Control = parPanel.Controls(1)

            ' Example: a 200-wide row with a visible 30-wide icon limits the label to 170; with
            ' the icon hidden the label gets the full 200.
            Dim br = parPanel.Size.Width - If(pic.Visible, pic.Width, 0)

            Return New Size(br, 0)
        Else
            Return New Size(parPanel.Width, 0)
        End If
    End Function

    Private Shared Function zzzPictureBoxName(ByVal parPanel As SoldeMexPanel, ByVal parItem As SoldeMexItem) As String
        Return String.Format("pic{0}_{1}", parPanel.Name, parItem.Key)
    End Function

    Private Sub ExplorerBarItem_BoldChanged(ByVal parItem As SoldeMexItem, ByVal parBold As Boolean)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl IsNot Nothing Then
            For Each ctrl As Control In pnl.Controls
                ' Each change builds a new Font from the current one, keeping family and size and
                ' switching only the bold style.
                If TypeOf ctrl Is Label Or TypeOf ctrl Is LinkLabel Then ctrl.Font = New Font(ctrl.Font, If(parBold, FontStyle.Bold, FontStyle.Regular))
            Next
        End If
    End Sub

    Private Sub ExplorerBarItem_ItemTypeChanged(parItem As SoldeMexItem, parItemType As SoldeMexItemType)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl IsNot Nothing Then
            ' The old height is saved so the owning panel can be adjusted by the difference after
            ' the rebuild.
            Dim oldHeight As Integer = pnl.Height
            Dim oldControls(pnl.Controls.Count - 1) As Control
            pnl.Controls.CopyTo(oldControls, 0)
            pnl.Controls.Clear()
            For Each ctrl As Control In oldControls
                ' The item's hosted control belongs to the item and may be added again, so it is
                ' skipped; every other old control is disposed.
                If ctrl Is parItem.Control Then Continue For
                ' Label fonts were created with New Font, so they are disposed together with the
                ' label.
                Dim fnt As Font = If(TypeOf ctrl Is Label, ctrl.Font, Nothing)
                ctrl.Dispose()
                If fnt IsNot Nothing Then fnt.Dispose()
            Next
            zzzAddItem(pnl, parItem, parItemType)
            If Me.Panel.Status = SoldeMexState.Expanded Then Me.Panel.Height += pnl.Height - oldHeight
        End If
    End Sub

    Private Sub ExplorerBarItem_TextChanged(ByVal parItem As SoldeMexItem, ByVal parText As String)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl IsNot Nothing Then
            For Each ctrl As Control In pnl.Controls
                If TypeOf ctrl Is Label Or TypeOf ctrl Is LinkLabel Then ctrl.Text = parText
            Next
        End If
    End Sub

    Private Sub ExplorerBarItem_IconIndexChanged(ByVal parItem As SoldeMexItem, ByVal parIconIndex As Integer)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl IsNot Nothing AndAlso pnl.Controls.Count > 0 Then
            Dim pic As PictureBox = TryCast(pnl.Controls.Item(zzzPictureBoxName(Me.Panel, parItem)), PictureBox)
            If pic IsNot Nothing Then
                ' Same bounds check as in zzzAddItem; an out-of-range index leaves the previous
                ' image in place.
                If parIconIndex > -1 And parItem.ItemType <> SoldeMexItemType.Control And Me.Panel.ImageList IsNot Nothing AndAlso Me.Panel.ImageList.ListImages.Count > parIconIndex Then pic.Image = Me.Panel.ImageList.ListImages(parIconIndex + 1).ExtractIcon

                pic.Visible = (parIconIndex > -1 AndAlso pic.Image IsNot Nothing)
            End If
        End If
    End Sub

    Private Sub ExplorerBarItem_ControlChanged(parItem As SoldeMexItem, parControl As Control)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl Is Nothing Then Exit Sub

        ' True here because nothing else resizes the owning panel when the hosted control is
        ' swapped.
        zzzUpdateControl(pnl, parControl, True)
    End Sub

    Private Sub ExplorerBarItem_TextColorChanged(ByVal parItem As SoldeMexItem, ByVal parTextColor As System.Drawing.Color)
        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl IsNot Nothing Then
            For Each ctrl As Control In pnl.Controls
                ' LinkLabel derives from Label, so link rows also get ForeColor, plus the link
                ' colours that draw their text.
                If TypeOf ctrl Is Label Then ctrl.ForeColor = parTextColor
                Dim lnk As LinkLabel = TryCast(ctrl, LinkLabel)
                If lnk IsNot Nothing Then
                    lnk.LinkColor = parTextColor
                    lnk.ActiveLinkColor = parTextColor
                End If
            Next
        End If
    End Sub

    Private Sub ExplorerBarItem_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim item As SoldeMexItem = CType(CType(sender, LinkLabel).Tag, SoldeMexItem)

        RaiseEvent ItemClick(item)
    End Sub

    Private Shared Function zzzGetPanelItemName(ByVal parPanel As SoldeMexPanel, ByVal parItem As SoldeMexItem) As String
        Return String.Format("pnl{0}_{1}", parPanel.Name, parItem.Key)
    End Function

    Private Shared Function zzzGetPanelControl(ByVal parPanel As SoldeMexPanel, ByVal parItem As SoldeMexItem) As Panel
        Return TryCast(parPanel.Item(zzzGetPanelItemName(parPanel, parItem)), Panel)
    End Function

    Private Sub zzzRemoveItem(ByVal parItem As SoldeMexItem)
        If Me.Panel Is Nothing Then Exit Sub

        RemoveHandler parItem.TextChanged, AddressOf ExplorerBarItem_TextChanged
        RemoveHandler parItem.TextColorChanged, AddressOf ExplorerBarItem_TextColorChanged
        RemoveHandler parItem.IconIndexChanged, AddressOf ExplorerBarItem_IconIndexChanged
        RemoveHandler parItem.ItemTypeChanged, AddressOf ExplorerBarItem_ItemTypeChanged
        RemoveHandler parItem.BoldChanged, AddressOf ExplorerBarItem_BoldChanged
        RemoveHandler parItem.ControlChanged, AddressOf ExplorerBarItem_ControlChanged

        Dim pnl As Panel = zzzGetPanelControl(Me.Panel, parItem)

        If pnl Is Nothing Then Exit Sub

        ' The height is taken off before the row is removed, while pnl still has its height.
        If Me.Panel.Status = SoldeMexState.Expanded Then Me.Panel.Height -= pnl.Height

        Me.Panel.RemoveControl(pnl.Name)
    End Sub

    Private Sub zzzUpdateControl(ByVal parPanel As Panel, ByVal parControl As Control, ByVal parUpdateExplorerBarBarHeight As Boolean)
        ' The difference is taken before the row is resized; a 20-high row receiving a 60-high
        ' control gives 40.
        Dim br = parControl.Height - parPanel.Height

        ' Clear detaches the previous children without disposing them.
        parPanel.Controls.Clear()
        parPanel.Height = parControl.Height
        parControl.Dock = DockStyle.Fill
        parPanel.Controls.Add(parControl)

        If parUpdateExplorerBarBarHeight And Me.Panel.Status = SoldeMexState.Expanded Then Me.Panel.Height += br
    End Sub

    Public Overloads Sub Remove(ByVal parKey As String)
        ' An unknown key is ignored rather than raising an error.
        If Me.Exists(parKey) Then
            Dim itm As SoldeMexItem = Me.Item(parKey)

            zzzRemoveItem(itm)

            MyBase.Remove(itm)
        End If
    End Sub

    Public Overloads Sub Remove(ByVal parIndex As Integer)
        If parIndex <= Me.Count Then
            Dim itm As SoldeMexItem = Me.Item(parIndex)

            zzzRemoveItem(itm)

            MyBase.RemoveAt(parIndex)
        End If
    End Sub

    Public Overloads Sub Clear()
        Dim i As Integer
        Dim itm As SoldeMexItem

        ' Walks from Count down to 1 so that removing an item does not shift the ones still to
        ' visit.
        For i = Me.Count To 1 Step -1
            itm = Me.Item(i)

            zzzRemoveItem(itm)

            MyBase.Remove(itm)
        Next
    End Sub

    Function Exists(ByVal parKey As String) As Boolean
        Return MyBase.Exists(Function(x) String.Equals(x.Key, parKey, StringComparison.OrdinalIgnoreCase))
    End Function
End Class
