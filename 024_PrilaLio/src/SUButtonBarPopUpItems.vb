' Holds a button bar's pop-up items in a one-indexed list, with an overload that creates an item
' from a caption, appends it and returns it.
Imports VBLibrary

<VB6Object("suButtonBar.PopUpItems", DefaultMember:="Item")> _
Public Class SUButtonBarPopUpItems
    Inherits VBLibrary.OneIndexedList(Of SUButtonBarPopUpItem)

    Public Overloads Function Add(ByVal caption As String) As SUButtonBarPopUpItem
        Dim res As New SUButtonBarPopUpItem() With {.Caption = caption}
        Me.Add(res)
        Return res
    End Function
End Class
