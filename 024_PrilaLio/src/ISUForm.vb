Public Interface ISUForm
    Inherits ISUControl

    ReadOnly Property Controls6 As ISUCollection(Of Object)
    Property ActiveControl6 As Object
    Property Caption As String
    ''' <summary>
    ''' Position and size in twips, as VB6 gives them.
    ''' </summary>
    Property Left As Single
    Property Top As Single
    Property Width As Single
    Property Height As Single
    ReadOnly Property ScaleWidth As Single

    ''' <summary>
    ''' Takes a parameterless System.Action, so callers wrap arguments in a lambda.
    ''' </summary>
    Sub BeginInvoke(ByVal method As System.Action)
    Sub Hide()
    Sub PopupMenu(ByVal menu As ISUMenu)
    ''' <summary>
    ''' VB6 Show: a modal (1) form is shown as a dialog.
    ''' </summary>
    Sub Show(ByVal modal As Integer)

End Interface
