' Keeps an ordered list of explorer bars keyed by a case-insensitive unique key. When a host
' SoldeMex is assigned, each bar also gets a panel docked inside it. Add creates a bar and, if the
' host is set, its panel named "ebi" plus the key; removal looks that panel up by the same name.
' Item clicks from every bar are funnelled into one ItemClick event. Bars added before ExplorerBar
' is set get no panel.
Imports System.Windows.Forms
Imports VBLibrary

<VB6Object("suExpBar.clsExplorerBars", DefaultMember:="Item")>
Public Class SoldeMexBars
    Inherits OneIndexedList(Of SoldeMexBar)

    Public Event ItemClick(ByRef parExplorerBarItem As SoldeMexItem)

    Public Property ExplorerBar As SoldeMex

    Public Overloads ReadOnly Property Item(ByVal key As String) As SoldeMexBar
        Get
            Return Find(Function(x) String.Compare(x.Key, key, True) = 0)
        End Get
    End Property

    Public Overloads Function Add(Optional ByVal parIndex As Integer = -1,
                                  Optional ByVal parKey As String = "",
                                  Optional ByVal parTitle As String = "") As SoldeMexBar
        If parKey <> "" Then
            ' Duplicate keys are rejected ignoring case; an empty key skips the check because a
            ' new GUID is generated instead.
            If Exists(Function(x) String.Compare(x.Key, parKey, True) = 0) Then Throw New ArgumentException("parKey existente.")
        End If
        Dim b As SoldeMexBar = New SoldeMexBar
        b.Title = parTitle
        b.Key = If(Not String.IsNullOrEmpty(parKey), parKey, Guid.NewGuid.ToString())
        ' -1 means append; any other value is passed to Insert as the position.
        If parIndex <> -1 Then
            Me.Insert(parIndex, b)
        Else
            Me.Add(b)
        End If
        AddHandler b.ItemClick, AddressOf locExplorerBar_ItemClick
        zzzAddItem(b)
        Return b
    End Function

    Public Overloads Sub Remove(ByVal parKey As String)
        ' Matches the key case-sensitively, unlike Add, Exists and Item, so a key differing only
        ' in case removes nothing.
        If Exists(Function(x) x.Key.Equals(parKey)) Then
            zzzRemove(Find(Function(x) x.Key.Equals(parKey)))
        End If
    End Sub

    Public Overloads Sub Clear()
        ' Walks backwards so that removing an element does not shift the indexes still to be
        ' visited.
        For i As Integer = Me.Count To 1 Step -1
            zzzRemove(Item(i))
        Next
    End Sub

    Public Overloads Function Exists(ByVal parKey As String) As Boolean
        Return Me.Exists(Function(x) String.Compare(x.Key, parKey, True) = 0)
    End Function

    Private Sub zzzAddItem(ByVal bar As SoldeMexBar)
        If Not ExplorerBar Is Nothing Then
            Dim lPanel As SoldeMexPanel = New SoldeMexPanel
            lPanel.Title = bar.Title
            lPanel.Name = "ebi" & bar.Key
            lPanel.Dock = DockStyle.Top
            lPanel.ImageList = ExplorerBar.ImageList
            bar.Panel = lPanel
            ExplorerBar.Controls.Add(lPanel)
            ' Panels dock in reverse z-order, so bringing the new panel to the front docks it
            ' below the panels already present, keeping bars in order of addition.
            lPanel.BringToFront()
        End If
    End Sub

    Private Sub zzzRemove(ByVal bar As SoldeMexBar)
        Me.Remove(bar)
        If Not ExplorerBar Is Nothing Then
            Dim lPanel As Control = ExplorerBar.Controls("ebi" & bar.Key)
            If lPanel IsNot Nothing Then
                ExplorerBar.Controls.Remove(lPanel)
                ' Controls hosted by Control entries belong to the caller and are not disposed.
                For Each itm As SoldeMexItem In bar.Items
                    ' Detached before disposal because disposing the panel would also dispose the
                    ' child controls it still contains.
                    If itm.Control IsNot Nothing AndAlso lPanel.Contains(itm.Control) Then itm.Control.Parent = Nothing
                Next
                lPanel.Dispose()
            End If
        End If
    End Sub

    Private Sub locExplorerBar_ItemClick(ByRef parExplorerBarItem As SoldeMexItem)
        RaiseEvent ItemClick(parExplorerBarItem)
    End Sub

End Class
