' This partial form class is a thin relay: each control event it handles (mask fields, the two
' grids, the button bar and the tab) is passed straight to the same-named method on Controlador,
' which holds the behaviour. ByRef event arguments such as key codes, mouse state, grid cells and
' Cancel are handed on as they arrive. The controller can write back into them only if its own
' parameters are also ByRef. The one handler that filters is the column grid's RowChange, which
' reaches the controller only while that grid has focus. Construction builds the designer controls
' and then groups five frames into a control array, with the base class's initializing flag raised
' for that span.
Imports PrilaLio

Partial Public Class frmDefinicaoRelatorio
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrDefinicaoRelatorio)

    'Required by the Windows Form Designer

    Private Sub mskAlturaFigura_Leave() Handles mskAlturaFigura.Leave
      ' Every handler below does nothing but call Controlador, so any change to what a field does
      ' on Leave, Enter, a key press or a button belongs in the controller, not here.
      Controlador.mskAlturaFigura_Leave()
    End Sub
    Private Sub mskCodigo_ButtonClick() Handles mskCodigo.ButtonClick
      Controlador.mskCodigo_ButtonClick()
    End Sub
    Private Sub mskCodigo_Enter() Handles mskCodigo.Enter
      Controlador.mskCodigo_Enter()
    End Sub
    Private Sub mskCodigo_Leave() Handles mskCodigo.Leave
      Controlador.mskCodigo_Leave()
    End Sub
    Private Sub mskComprimentoFigura_Leave() Handles mskComprimentoFigura.Leave
      Controlador.mskComprimentoFigura_Leave()
    End Sub
    Private Sub mskCoordenadaXFigura_Leave() Handles mskCoordenadaXFigura.Leave
      Controlador.mskCoordenadaXFigura_Leave()
    End Sub
    Private Sub mskCoordenadaYFigura_Leave() Handles mskCoordenadaYFigura.Leave
      Controlador.mskCoordenadaYFigura_Leave()
    End Sub
    Private Sub mskFonte1_ButtonClick() Handles mskFonte1.ButtonClick
      Controlador.mskFonte1_ButtonClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are ByRef, so the control that raised the event sees any value written
    ''' back into them; passing them on keeps that route open to the controller.
    ''' </summary>
    Private Sub mskFonte1_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskFonte1.KeyDown
      Controlador.mskFonte1_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskFonte2_ButtonClick() Handles mskFonte2.ButtonClick
      Controlador.mskFonte2_ButtonClick()
    End Sub
    Private Sub mskFonte2_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskFonte2.KeyDown
      Controlador.mskFonte2_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskFonte3_ButtonClick() Handles mskFonte3.ButtonClick
      Controlador.mskFonte3_ButtonClick()
    End Sub
    Private Sub mskFonte3_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskFonte3.KeyDown
      Controlador.mskFonte3_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskFonteDados_ButtonClick() Handles mskFonteDados.ButtonClick
      Controlador.mskFonteDados_ButtonClick()
    End Sub
    Private Sub mskFonteDados_Enter() Handles mskFonteDados.Enter
      Controlador.mskFonteDados_Enter()
    End Sub
    Private Sub mskFonteDados_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskFonteDados.KeyDown
      Controlador.mskFonteDados_KeyDown(KeyCode, Shift)
    End Sub
    ''' <summary>
    ''' The handler name uses a lower-case "nr" while the control is mskNrCopias; the Handles clause
    ''' binds it, so only the controller method's spelling matters for the call.
    ''' </summary>
    Private Sub msknrCopias_Leave() Handles mskNrCopias.Leave
      Controlador.msknrCopias_Leave()
    End Sub
    Private Sub MskPular1_Leave() Handles mskPular1.Leave
      Controlador.MskPular1_Leave()
    End Sub
    Private Sub MskPular2_Leave() Handles mskPular2.Leave
      Controlador.MskPular2_Leave()
    End Sub
    ''' <summary>
    ''' Unlike mskPular1 and mskPular2, which forward only Leave, mskPular3 also forwards Enter.
    ''' </summary>
    Private Sub MskPular3_Enter() Handles mskPular3.Enter
      Controlador.MskPular3_Enter()
    End Sub
    Private Sub MskPular3_Leave() Handles mskPular3.Leave
      Controlador.MskPular3_Leave()
    End Sub
    Private Sub MskTamCol_Leave() Handles mskTamCol.Leave
      Controlador.MskTamCol_Leave()
    End Sub
    Private Sub txtTextoFinal_Enter() Handles txtTextoFinal.Enter
      Controlador.txtTextoFinal_Enter()
    End Sub
    Private Sub mskTitulo1_ButtonClick() Handles mskTitulo1.ButtonClick
      Controlador.mskTitulo1_ButtonClick()
    End Sub
    Private Sub mskTitulo1_Enter() Handles mskTitulo1.Enter
      Controlador.mskTitulo1_Enter()
    End Sub
    Private Sub mskTitulo1_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo1.KeyDown
      Controlador.mskTitulo1_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo1_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo1.KeyUp
      Controlador.mskTitulo1_KeyUp(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo1_Leave() Handles mskTitulo1.Leave
      Controlador.mskTitulo1_Leave()
    End Sub
    ''' <summary>
    ''' Button, Shift and the x and y coordinates are forwarded by reference in the order the
    ''' control supplies them.
    ''' </summary>
    Private Sub mskTitulo1_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo1.MouseDown
      Controlador.mskTitulo1_MouseDown(Button, Shift, x, y)
    End Sub
    Private Sub mskTitulo1_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo1.MouseUp
      Controlador.mskTitulo1_MouseUp(Button, Shift, x, y)
    End Sub
    Private Sub mskTitulo2_ButtonClick() Handles mskTitulo2.ButtonClick
      Controlador.mskTitulo2_ButtonClick()
    End Sub
    Private Sub mskTitulo2_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo2.KeyDown
      Controlador.mskTitulo2_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo2_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo2.KeyUp
      Controlador.mskTitulo2_KeyUp(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo2_Leave() Handles mskTitulo2.Leave
      Controlador.mskTitulo2_Leave()
    End Sub
    Private Sub mskTitulo2_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo2.MouseDown
      Controlador.mskTitulo2_MouseDown(Button, Shift, x, y)
    End Sub
    Private Sub mskTitulo2_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo2.MouseUp
      Controlador.mskTitulo2_MouseUp(Button, Shift, x, y)
    End Sub
    Private Sub mskTitulo3_ButtonClick() Handles mskTitulo3.ButtonClick
      Controlador.mskTitulo3_ButtonClick()
    End Sub
    Private Sub mskTitulo3_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo3.KeyDown
      Controlador.mskTitulo3_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo3_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTitulo3.KeyUp
      Controlador.mskTitulo3_KeyUp(KeyCode, Shift)
    End Sub
    Private Sub mskTitulo3_Leave() Handles mskTitulo3.Leave
      Controlador.mskTitulo3_Leave()
    End Sub
    Private Sub mskTitulo3_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo3.MouseDown
      Controlador.mskTitulo3_MouseDown(Button, Shift, x, y)
    End Sub
    Private Sub mskTitulo3_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles mskTitulo3.MouseUp
      Controlador.mskTitulo3_MouseUp(Button, Shift, x, y)
    End Sub
    Private Sub mskTituloCol_Enter() Handles mskTituloCol.Enter
      Controlador.mskTituloCol_Enter()
    End Sub
    Private Sub mskTituloCol_Leave() Handles mskTituloCol.Leave
      Controlador.mskTituloCol_Leave()
    End Sub
    Private Sub mskTpDocumentoGD_ButtonClick() Handles mskTpDocumentoGD.ButtonClick
      Controlador.mskTpDocumentoGD_ButtonClick()
    End Sub
    ''' <summary>
    ''' Delete, save and clear each have their own event and controller method; any other bar button
    ''' comes through OutrosEventos.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
      Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
      Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
      Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The button is known only by the string in parEvento, which is passed by value, so the
    ''' controller chooses what to do from that text.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As System.String) Handles sbbButtonBar.OutrosEventos
      Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub
    Private Sub tabDefinicao_Enter() Handles tabDefinicao.Enter
      Controlador.tabDefinicao_Enter()
    End Sub
    Private Sub trgColunas_Click() Handles trgColunas.Click
      Controlador.trgColunas_Click()
    End Sub
    Private Sub trgColunas_RowChange() Handles trgColunas.RowChange
      ' The focused window handle is compared with the grid's own handle, so row changes that
      ' happen while another control has focus never reach the controller and are dropped here.
      If GetFocus = trgColunas.hWnd Then
        Call Controlador.trgColunas_RowChange()
      End If
    End Sub
    Private Sub trgSequenciaPCL_ButtonClick() Handles trgSequenciaPCL.ButtonClick
      Controlador.trgSequenciaPCL_ButtonClick()
    End Sub
    ''' <summary>
    ''' Row is passed by value for delete and insert, so the controller cannot change which row the
    ''' grid acts on through this argument.
    ''' </summary>
    Private Sub trgSequenciaPCL_RowDelete(ByVal Row As Integer) Handles trgSequenciaPCL.RowDelete
      Controlador.trgSequenciaPCL_RowDelete(Row)
    End Sub
    ''' <summary>
    ''' Value is ByRef, so text placed in it by the controller for this Row and Col goes back to the
    ''' grid when the handler returns.
    ''' </summary>
    Private Sub trgSequenciaPCL_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgSequenciaPCL.Fetch
      Controlador.trgSequenciaPCL_Fetch(Row, Col, Value)
    End Sub
    Private Sub trgSequenciaPCL_Enter() Handles trgSequenciaPCL.Enter
      Controlador.trgSequenciaPCL_Enter()
    End Sub
    Private Sub trgSequenciaPCL_RowInsert(ByVal Row As Integer) Handles trgSequenciaPCL.RowInsert
      Controlador.trgSequenciaPCL_RowInsert(Row)
    End Sub
    Private Sub trgSequenciaPCL_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgSequenciaPCL.KeyDown
      Controlador.trgSequenciaPCL_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub trgSequenciaPCL_KeyPress(ByRef KeyAscii As Short) Handles trgSequenciaPCL.KeyPress
      Controlador.trgSequenciaPCL_KeyPress(KeyAscii)
    End Sub
    ''' <summary>
    ''' Cancel is ByRef like Row, Col and Value, so a True set by the controller returns to the grid
    ''' together with any edited Value.
    ''' </summary>
    Private Sub trgSequenciaPCL_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgSequenciaPCL.CellValidate
      Controlador.trgSequenciaPCL_CellValidate(Row, Col, Value, Cancel)
    End Sub

    ''' <summary>
    ''' The constructor calls InitializeComponents rather than the designer method directly, so the
    ''' frame array is built as part of every construction.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
      InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
      MyBase.ObjectIsInitializing = True
      InitializeComponent()
      ocxContainer1 = New VBLibrary.VB6ControlArray(Of PrilaLio.SUFrameNoBorder)(New PrilaLio.SUFrameNoBorder() {ocxContainer1_000, ocxContainer1_001, ocxContainer1_002, ocxContainer1_003, ocxContainer1_004})
      MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' The Finally makes MyBase.Dispose run even when disposing the components container throws.
      Try
        ' The components container is released only on an explicit Dispose call where disposing is
        ' True and the container exists.
        If disposing AndAlso components IsNot Nothing Then
          components.Dispose()
        End If
      Finally
        MyBase.Dispose(disposing)
      End Try
    End Sub

End Class
