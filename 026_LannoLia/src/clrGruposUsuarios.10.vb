' Stops the timDragDrop timer whenever a mouse button is released over tvwGruposUsuarios.
Imports PrilaLio.Controles
Imports PrilaLio.ControlesEntrada
Imports VBLibrary
Imports VBLibrary.FuncionesBD
Imports VBLibrary.FuncionesBD.BscFTSearch
Imports VBLibrary.FuncionesBD.eComparacion
Imports VBLibrary.CommonT
Imports VBLibrary.Errores.EstrategiaErrores
Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    Public Sub tvwGruposUsuarios_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        ' The button, shift and coordinate arguments are never read, so every release disables the
        ' timer, whatever button or position.
        CType(timDragDrop, VBLibrary.VB6Timer).Enabled = False

    End Sub

End Class
