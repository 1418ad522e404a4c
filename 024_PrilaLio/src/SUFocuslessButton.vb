' Focus button whose constructor turns off the Selectable style, so it starts out unable to be
' selected by focus.
Imports System.ComponentModel
Imports Vblibrary
Imports System.Windows.Forms
Imports System.Drawing

<ToolboxItem(True)> _
<VB6Object("prjFocuslessButton.ocxFocuslessButton")> _
<System.Drawing.ToolboxBitmap(GetType(Button))> _
Public Class SUFocuslessButton
    Inherits SUFocusButton

    Public Sub New()
        MyBase.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class
