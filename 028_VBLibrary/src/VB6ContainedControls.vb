''' <summary>
''' Holds the user control's Controls6 entries, copied once when constructed, so later changes there
''' aren't reflected.
''' </summary>
<VB6Object("VBRUN.ContainedControls", DefaultMember:="Item")>
Public Class VB6ContainedControls : Inherits Collections.Generic.List(Of Object)
    Private _userControl As VB6UserControl
    Friend Sub New(userControl As VB6UserControl)
        _userControl = userControl
        Me.AddRange(userControl.Controls6)
    End Sub
End Class
