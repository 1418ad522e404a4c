' These handlers forward every event they receive to a clrPermissoes controller and add no logic
' of their own. The controller is built with a reference to the form and given references to the
' form's controls. It is created on first read of Controlador and reused for the form's lifetime.
' Each handler passes its arguments on exactly as received. Load, keyboard, mouse, menu,
' button-bar and grid events all take this same path.
Partial Friend Class frmPermissoes
    Implements ISUFormControlado(Of clrPermissoes)


    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first read of the property, so
    ''' code here should use the property, not the field.
    ''' </summary>
    Private glfControlador As clrPermissoes


    Public ReadOnly Property Controlador() As clrPermissoes Implements ISUFormControlado(Of clrPermissoes).Controlador
        Get
            ' The first read builds and wires the controller, and later reads return that same
            ' instance. Any state the controller keeps therefore lasts across all events.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call makes a new controller and does not store it. Only the Controlador getter caches
    ''' one, so calling this directly gives a second, separate controller.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrPermissoes Implements ISUFormControlado(Of clrPermissoes).CriaAssociaControlador
        Dim objControlador As New clrPermissoes(Me)

        ' Hands the controller references to the form's controls so it can read and change them
        ' directly. A control not assigned here cannot be reached through these controller
        ' members.
        With objControlador
            .cmdProximo = Me.cmdProximo
            .mskProcurar = Me.mskProcurar
            .trgPermissoes = Me.trgPermissoes
            .chkInteriorPalavras = Me.chkInteriorPalavras
            .tabPermissoes = Me.tabPermissoes
            .sbbButtonBar = Me.sbbButtonBar
            .picHorariaDiasSemana = Me.picHorariaDiasSemana
            .picHorarioHoras = Me.picHorarioHoras
            .picHorario = Me.picHorario
            .lblHorario = Me.lblHorario
            .mnuDuplaCustodia = Me.mnuDuplaCustodia
            .mnuRelatorioPermissoes = Me.mnuRelatorioPermissoes
            .picImgExclui = Me.picImgExclui
            .picImgGrava = Me.picImgGrava
            .mnuGrupoUsuarios = Me.mnuGrupoUsuarios
            .mnuPermissoes = Me.mnuPermissoes
            .imgTrueGrid = Me.imgTrueGrid
            .lblCaminho = Me.lblCaminho
        End With

        Return objControlador
    End Function


    Private Sub cmdProximo_Click() Handles cmdProximo.Click
        Controlador.cmdProximo_Click()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift arrive ByRef. If the controller also takes them ByRef, any change it makes
    ''' goes back to the event source.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    ''' <summary>
    ''' Cancel is passed on the same way, so the controller's value decides what the unload event
    ''' source sees.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mnuDuplaCustodia_Click() Handles mnuDuplaCustodia.Click
        Controlador.mnuDuplaCustodia_Click()
    End Sub
    Private Sub mnuRelatorioPermissoes_Click() Handles mnuRelatorioPermissoes.Click
        Controlador.mnuRelatorioPermissoes_Click()
    End Sub
    Private Sub mskProcurar_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskProcurar.KeyDown
        Controlador.mskProcurar_KeyDown(KeyCode, Shift)
    End Sub
    ''' <summary>
    ''' MouseDown, MouseMove and MouseUp on picHorario are forwarded as separate calls. The
    ''' controller receives them in the order the events fire.
    ''' </summary>
    Private Sub picHorario_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picHorario.MouseDown
        Controlador.picHorario_MouseDown(Button, Shift, x, y)
    End Sub
    Private Sub picHorario_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picHorario.MouseMove
        Controlador.picHorario_MouseMove(Button, Shift, x, y)
    End Sub
    Private Sub picHorario_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picHorario.MouseUp
        Controlador.picHorario_MouseUp(Button, Shift, x, y)
    End Sub
    Private Sub picImgExclui_Click() Handles picImgExclui.Click
        Controlador.picImgExclui_Click()
    End Sub
    Private Sub picImgGrava_Click() Handles picImgGrava.Click
        Controlador.picImgGrava_Click()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The event name string is forwarded unchanged.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub
    Private Sub tabPermissoes_GotFocus() Handles tabPermissoes.GotFocus
        Controlador.tabPermissoes_GotFocus()
    End Sub
    Private Sub trgPermissoes_ButtonClick() Handles trgPermissoes.ButtonClick
        Controlador.trgPermissoes_ButtonClick()
    End Sub
    Private Sub trgPermissoes_ClickExt(Row As Integer, Col As Short, Botao As Short) Handles trgPermissoes.ClickExt
        Controlador.trgPermissoes_ClickExt(Row, Col, Botao)
    End Sub
    ''' <summary>
    ''' FgColor, BgColor and FontStyle are outputs the handler never sets itself. The cell's colours
    ''' and font come only from what the controller writes to them.
    ''' </summary>
    Private Sub trgPermissoes_FetchAttributes(Status As PrilaLio.SUGridCellStatusFlags, Split As Short, Row As Integer, Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgPermissoes.FetchAttributes
        Controlador.trgPermissoes_FetchAttributes(Status, Split, Row, Col, FgColor, BgColor, FontStyle)
    End Sub
    ''' <summary>
    ''' wPicture is likewise left to the controller, so the picture shown in the cell is whatever it
    ''' assigns.
    ''' </summary>
    Private Sub trgPermissoes_FetchPicture(Row As Integer, Col As Short, ByRef wPicture As System.Drawing.Image) Handles trgPermissoes.FetchPicture
        Controlador.trgPermissoes_FetchPicture(Row, Col, wPicture)
    End Sub
    Private Sub trgPermissoes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgPermissoes.KeyDown
        Controlador.trgPermissoes_KeyDown(KeyCode, Shift)
    End Sub

End Class
