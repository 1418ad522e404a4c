' Hosts an events screen whose event handlers all forward to a clrEventos controller, so the logic
' lives in the controller. The controller is built lazily on first use of Controlador and is
' handed references to the form's controls in CriaAssociaControlador. Load centres the form, lets
' the controller run its own load step, then lays conListagem over conCondicoes. Printing wraps
' the controller call in cursor and visibility changes.
Imports VBLibrary

Partial Class frmEventos
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrEventos)


    ''' <summary>
    ''' Cached controller, filled only by the Controlador getter; all handlers read it through that
    ''' property.
    ''' </summary>
    Private glfControlador As clrEventos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Every handler goes through this getter, so whichever event fires first, normally Load,
    ''' creates the controller. InitializeComponent has already run in the constructor, so the
    ''' controls passed to it exist.
    ''' </summary>
    Public ReadOnly Property Controlador As clrEventos Implements ISUFormControlado(Of clrEventos).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property


    ''' <summary>
    ''' Each call builds a new controller with the current control references. Only the Controlador
    ''' getter caches one, so calling this directly gives a separate instance.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrEventos Implements ISUFormControlado(Of clrEventos).CriaAssociaControlador
        Return New clrEventos(Me) With { _
            .sbbButtonBar = sbbButtonBar, _
            .trgEventos = trgEventos, _
            .tvwEventos = tvwEventos, _
            .conCondicoes = conCondicoes, _
            .conListagem = conListagem, _
            .mnuRemoveSelecao = mnuRemoveSelecao, _
            .mnuRestauraPadrao = mnuRestauraPadrao, _
            .mnuSelecionaTodos = mnuSelecionaTodos, _
            .optFuncao = optFuncao, _
            .optUsuario = optUsuario, _
            .conEstatistica = conEstatistica, _
            .trgEstatistica = trgEstatistica, _
            .imltpEvento = imltpEvento, _
            .mnuTreeView = mnuTreeView, _
            .mskDataFinal = mskDataFinal, _
            .mskDataInicial = mskDataInicial, _
            .mskFiltroIP = mskFiltroIP, _
            .mskFiltroTexto = mskFiltroTexto _
        }
    End Function


    Private Sub Form_Load() Handles MyBase.Load
        ' Centres the form by halving the spare space on each axis. For example, a height of 9000
        ' and a form height of 3000 give Top = 3000.
        Top = Convert.ToInt64((Screen6.Height - Height)) / 2
        Left = Convert.ToInt64((Screen6.Width - Width)) / 2
        ' The controller's load runs before conListagem is resized, with that panel still at its
        ' designed bounds.
        Controlador.Form_Load()

        ' conListagem copies all four bounds of conCondicoes, so both panels fill the same
        ' rectangle.
        conListagem.Height = conCondicoes.Height
        conListagem.Width = conCondicoes.Width
        conListagem.Top = conCondicoes.Top
        conListagem.Left = conCondicoes.Left

    End Sub

    Private Sub mnuRemoveSelecao_Click() Handles mnuRemoveSelecao.Click
        Controlador.mnuRemoveSelecao_Click()
    End Sub

    Private Sub mnuRestauraPadrao_Click() Handles mnuRestauraPadrao.Click
        Controlador.mnuRestauraPadrao_Click()
    End Sub

    Private Sub mnuSelecionaTodos_Click() Handles mnuSelecionaTodos.Click
        Controlador.mnuSelecionaTodos_Click()
    End Sub

    Private Sub mskDataFinal_Leave() Handles mskDataFinal.Leave
        Controlador.mskDataFinal_Leave()
    End Sub

    Private Sub mskDataInicial_Leave() Handles mskDataInicial.Leave
        Controlador.mskDataInicial_Leave()
    End Sub

    ''' <summary>
    ''' keyAscii is ByRef, so any change the controller makes to the key code passes back to the
    ''' control.
    ''' </summary>
    Private Sub mskFiltroIP_KeyPress(ByRef keyAscii As Short) Handles mskFiltroIP.KeyPress
        Controlador.mskFiltroIP_KeyPress(keyAscii)
    End Sub

    Private Sub mskFiltroIP_Leave() Handles mskFiltroIP.Leave
        Controlador.mskFiltroIP_Leave()
    End Sub

    Private Sub optFuncao_Click() Handles optFuncao.Click
        Controlador.optFuncao_Click()
    End Sub

    Private Sub optUsuario_Click() Handles optUsuario.Click
        Controlador.optUsuario_Click()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        ' The form is hidden with an hourglass cursor while the controller prints. It is shown
        ' again and the cursor reset only after that call returns.
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        Me.Hide()
        Controlador.sbbButtonBar_Imprime()
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Me.Show()
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so the controller's decision reaches the grid.
    ''' </summary>
    Private Sub trgEventos_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgEventos.ClickOnPoint
        Controlador.trgEventos_ClickOnPoint(Row, Col, Botao, Cancel)
    End Sub

    Private Sub trgEventos_DblClick() Handles trgEventos.DblClick
        Controlador.trgEventos_DblClick()
    End Sub

    ''' <summary>
    ''' The controller fills wPicture for the requested row and column, and the grid receives that
    ''' image through the ByRef argument.
    ''' </summary>
    Private Sub trgEventos_FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef wPicture As Image) Handles trgEventos.FetchPicture
        Controlador.trgEventos_FetchPicture(Row, Col, wPicture)
    End Sub

    Private Sub trgEventos_ItemMenuClick(ByVal ItemMenu As Short) Handles trgEventos.ItemMenuClick
        Controlador.trgEventos_ItemMenuClick(ItemMenu)
    End Sub

    Private Sub trgEventos_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgEventos.KeyDown
        Controlador.trgEventos_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub tvwEventos_Click() Handles tvwEventos.Click
        Controlador.tvwEventos_Click()
    End Sub

    Private Sub tvwEventos_DblClick() Handles tvwEventos.DblClick
        Controlador.tvwEventos_DblClick()
    End Sub

    Private Sub tvwEventos_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwEventos.KeyDown
        Controlador.tvwEventos_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' All four mouse arguments are ByRef and go to the controller unchanged.
    ''' </summary>
    Private Sub tvwEventos_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwEventos.MouseDown
        Controlador.tvwEventos_MouseDown(Button, Shift, x, y)
    End Sub

    Private Sub tvwEventos_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles tvwEventos.NodeClick
        Controlador.tvwEventos_NodeClick(Node)
    End Sub


End Class
