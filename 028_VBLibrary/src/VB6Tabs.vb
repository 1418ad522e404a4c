Imports System.Windows.Forms

<VB6Object("MSComctlLib.Tabs", DefaultMember:="Item")> _
Public Class VB6Tabs
    Inherits VB6ControlItemCollectionBase(Of VB6TabStrip, VB6Tab, TabControl.TabPageCollection, TabPage)

#Region " Constructor "

    '-------------------------------------------------------------------
    'Constructor
    '
    '<argument>control</argument>
    '-------------------------------------------------------------------
    Friend Sub New(ByVal control As VB6TabStrip)
        ' The 1 passed here is BaseIndex, so callers use 1-based positions. Add with index 3
        ' inserts at TabPages position 2.
        MyBase.New(control, control.TabPages, 1)
    End Sub

#End Region

#Region " Friend Methods "

    '-------------------------------------------------------------------
    'Adds an existing tab page to the collection
    'This method is used by the designer to add tabs at design-time
    '
    '<argument>item</argument>
    '-------------------------------------------------------------------
    Friend Function Add(ByVal item As TabPage) As VB6Tab
        ' Unlike the run-time Add, this overload does not put the page into TabPages. It only
        ' wraps the page and records it, appending it with -1.
        Dim added As VB6Tab

        'Keeps tab object
        added = New VB6Tab(item, Me)

        'Adds the tab to the collection
        UpdateTables(-1, item, added)

        'Register events
        ParentControl.RegisterItemEvents(added, True)

        Return added

    End Function

#End Region

#Region " Public Methods "

    '-------------------------------------------------------------------
    ' Adds a new tab at run-time
    '-------------------------------------------------------------------
    Public Function Add(Optional ByVal index As Integer = -1, _
           Optional ByVal key As String = Nothing, _
           Optional ByVal caption As String = Nothing, _
           Optional ByVal image As Object = 0) As VB6Tab

        ' oldIndex holds SelectedIndex clamped to 0, because TabControl reports -1 when no tab is
        ' selected.
        Dim oldIndex As Integer
        Dim added As VB6Tab

        OnAddItem(index, key)

        Dim tabControl As VB6TabStrip = ParentControl

        'Converts image index to 0-based
        tabControl.ImageList = tabControl.ImageList
        image = VB6Utils.ConvertImageListIndex(image, True)

        'Creates obj
        Dim item As New TabPage

        'Keeps caret index (if zero or positive)
        oldIndex = Math.Max(tabControl.SelectedIndex, 0)

        'Adds the tab to the collection
        If index = -1 Then
            'Adds new tab at the end
            Collection.Add(item)
        Else
            'Inserts new tab
            Collection.Insert(index - BaseIndex, item)
        End If

        'Updates selected index
        If tabControl.SelectedIndex <> oldIndex Then
            ' Adding a page can shift SelectedIndex, so the position held before the add is
            ' restored. Click events are suppressed meanwhile so the restore is not reported as a
            ' user click.
            tabControl.IgnoreClickEvents = True
            tabControl.SelectedIndex = oldIndex
            tabControl.IgnoreClickEvents = False
        End If

        'Keeps tab object
        added = New VB6Tab(item, Me)

        'Sets caption, key and image (must be set before inserting it in the collection)
        If caption IsNot Nothing Then added.Caption = caption
        If key IsNot Nothing Then added.Key = key
        If image IsNot Nothing Then added.Image = image

        'Adds the tab to the collection
        UpdateTables(index, item, added)

        'Register events
        tabControl.RegisterItemEvents(added, True)

        Return added

    End Function

    '-------------------------------------------------------------------
    'Clears all the items in the collection
    '-------------------------------------------------------------------
    Public Overrides Sub Clear()

        'Unregister events
        For Each tab As VB6Tab In ItemList
            ' Handlers are detached from every wrapper before the base clears the list. Otherwise
            ' the discarded tabs would still be registered with the parent control.
            ParentControl.RegisterItemEvents(tab, False)
        Next

        'Clears the collection
        MyBase.Clear()

    End Sub

    '-------------------------------------------------------------------
    'Removes an element from the collection
    '-------------------------------------------------------------------
    Public Overrides Sub Remove(ByVal indexOrKey As Object)

        ' The wrapper is looked up before removal so its events can be unregistered while it is
        ' still in the collection.
        Dim item As VB6Tab = FindItem(indexOrKey, False)

        'Unregister events from this tab
        ParentControl.RegisterItemEvents(item, False)

        ' Finally resets IgnoreClickEvents even if the removal throws. Otherwise later clicks
        ' would keep being ignored.
        Try
            'When we remove an item in vb6, if no more tabs
            'are selected, then the first one is selected automatically
            ParentControl.IgnoreClickEvents = True

            'Removes the tab from the collection
            MyBase.Remove(indexOrKey)

        Finally
            ParentControl.IgnoreClickEvents = False
        End Try

    End Sub

#End Region

#Region " Variant Conversion "
    '-------------------------------------------------------------------
    'Converts the control to a Variant
    '-------------------------------------------------------------------
    Public Shared Widening Operator CType(ByVal obj As VB6Tabs) As VB6Variant

        Return VB6Variant.ConvertFromType(obj)
    End Operator
    '-------------------------------------------------------------------

    'Converts the control from a Variant
    '-------------------------------------------------------------------
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6Tabs

        Return VB6Variant.ConvertToType(Of VB6Tabs)(var)
    End Operator
#End Region

End Class
