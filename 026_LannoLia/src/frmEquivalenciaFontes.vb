' Forwards every load, paint, grid and button-bar event of the form to the matching method on
' Controlador, so the form itself holds no logic or state. The grid's row index, cell value and
' key arguments are passed through unchanged. Because the Fetch and KeyDown arguments are ByRef,
' any value Controlador assigns to them flows back to the grid.
Partial Public Class frmEquivalenciaFontes
#Region " Declarações da Classe "

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub grdFontes_ButtonClick() Handles grdFontes.ButtonClick
        Controlador.grdFontes_ButtonClick()
    End Sub
    Private Sub grdFontes_DblClick() Handles grdFontes.DblClick
        Controlador.grdFontes_DblClick()
    End Sub
    Private Sub grdFontes_RowDelete(Row As Integer) Handles grdFontes.RowDelete
        Controlador.grdFontes_RowDelete(Row)
    End Sub
    Private Sub grdFontes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles grdFontes.Fetch
        Controlador.grdFontes_Fetch(Row, Col, Value)
    End Sub
    Private Sub grdFontes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles grdFontes.KeyDown
        Controlador.grdFontes_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region
End Class
