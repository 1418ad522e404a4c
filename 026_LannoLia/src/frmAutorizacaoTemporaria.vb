' Relays each of the form's load, menu, button-bar, tab, grid, tree-view and masked-field events
' to one controller object, which holds the screen's behaviour and state. The controller is built
' on first use and gets the form plus references to its controls. Each handler forwards its
' arguments unchanged. ByRef arguments let the controller's changes reach the event's raiser.
Partial Friend Class frmAutorizacaoTemporaria
    Implements ISUFormControlado(Of LannoLia.clrAutorizacaoTemporaria)

    Public ReadOnly Property Controlador() As LannoLia.clrAutorizacaoTemporaria Implements ISUFormControlado(Of LannoLia.clrAutorizacaoTemporaria).Controlador
        Get
            ' The first read builds and caches the controller, and every later read returns that
            ' same instance, so all handlers share one controller and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until Controlador is first read. Only that property assigns it.
    ''' </summary>
    Private glfControlador As LannoLia.clrAutorizacaoTemporaria

    ''' <summary>
    ''' Calling this directly returns a new, separate controller that is not cached, so the event
    ''' handlers keep using the one held in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As LannoLia.clrAutorizacaoTemporaria Implements ISUFormControlado(Of LannoLia.clrAutorizacaoTemporaria).CriaAssociaControlador
        ' The object initializer copies the control references as they are at this moment, so the
        ' controller does not see controls that are later reassigned on the form.
        Return New LannoLia.clrAutorizacaoTemporaria(Me) With {.tabPrincipal = tabPrincipal, .mskNomeAutorizador = mskNomeAutorizador, .trgPermissoes = trgPermissoes, .sbbButtonBar = sbbButtonBar, .mnuDuplicaAutorizacao = mnuDuplicaAutorizacao, .tvwPermissoes = tvwPermissoes, .mnuAutorizacao = mnuAutorizacao, .mnuMostraDetalhes = mnuMostraDetalhes, .mnuRemoveSelecao = mnuRemoveSelecao, .mskResultadoSelecao = mskResultadoSelecao, .mnuRemoveSelecaoAutorizacao = mnuRemoveSelecaoAutorizacao, .mnuSelecionaTodos = mnuSelecionaTodos, .mnuSelecionaTodosAutorizacao = mnuSelecionaTodosAutorizacao, .mskCodigoGerado = mskCodigoGerado, .mskDataInicial = mskDataInicial, .tabPermissoes = tabPermissoes, .mskDataFinal = mskDataFinal, .mskHoraInicial = mskHoraInicial, .mskHoraFinal = mskHoraFinal, .mskQuantidadeVezes = mskQuantidadeVezes, .mnuTreeView = mnuTreeView}
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        ' Reading Controlador here builds the controller if no earlier handler has already done
        ' so.
        Controlador.Form_Load()
    End Sub

    Private Sub mnuDuplicaAutorizacao_Click() Handles mnuDuplicaAutorizacao.Click
        Controlador.mnuDuplicaAutorizacao_Click()
    End Sub

    Private Sub mnuMostraDetalhes_Click() Handles mnuMostraDetalhes.Click
        Controlador.mnuMostraDetalhes_Click()
    End Sub

    Private Sub mnuRemoveSelecao_Click() Handles mnuRemoveSelecao.Click
        Controlador.mnuRemoveSelecao_Click()
    End Sub

    Private Sub mnuRemoveSelecaoAutorizacao_Click() Handles mnuRemoveSelecaoAutorizacao.Click
        Controlador.mnuRemoveSelecaoAutorizacao_Click()
    End Sub

    Private Sub mnuSelecionaTodos_Click() Handles mnuSelecionaTodos.Click
        Controlador.mnuSelecionaTodos_Click()
    End Sub

    Private Sub mnuSelecionaTodosAutorizacao_Click() Handles mnuSelecionaTodosAutorizacao.Click
        Controlador.mnuSelecionaTodosAutorizacao_Click()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed ByRef, so a key code that the controller changes or clears flows back to
    ''' the control's KeyPress raiser.
    ''' </summary>
    Private Sub mskCodigoGerado_KeyPress(ByRef KeyAscii As Short) Handles mskCodigoGerado.KeyPress
        Controlador.mskCodigoGerado_KeyPress(KeyAscii)
    End Sub

    Private Sub mskDataInicial_Enter() Handles mskDataInicial.Enter
        Controlador.mskDataInicial_Enter()
    End Sub

    Private Sub mskResultadoSelecao_Enter() Handles mskResultadoSelecao.Enter
        Controlador.mskResultadoSelecao_Enter()
    End Sub

    ''' <summary>
    ''' The button bar's delete, save, print and clear events each map one-to-one to a controller
    ''' method with the same name.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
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

    Private Sub tabPermissoes_Enter() Handles tabPermissoes.Enter
        Controlador.tabPermissoes_Enter()
    End Sub

    Private Sub tabPrincipal_Enter() Handles tabPrincipal.Enter
        Controlador.tabPrincipal_Enter()
    End Sub

    Private Sub trgPermissoes_Enter() Handles trgPermissoes.Enter
        Controlador.trgPermissoes_Enter()
    End Sub

    ''' <summary>
    ''' The controller can set Cancel to True, and because it is passed ByRef, the grid receives
    ''' that value.
    ''' </summary>
    Private Sub trgPermissoes_ClickOnPoint(Row As Integer, Col As Short, Button As Short, ByRef Cancel As Boolean) Handles trgPermissoes.ClickOnPoint
        Controlador.trgPermissoes_ClickOnPoint(Row, Col, Button, Cancel)
    End Sub

    Private Sub tvwPermissoes_DblClick() Handles tvwPermissoes.DblClick
        Controlador.tvwPermissoes_DblClick()
    End Sub

    Private Sub tvwPermissoes_Enter() Handles tvwPermissoes.Enter
        Controlador.tvwPermissoes_Enter()
    End Sub

    Private Sub tvwPermissoes_KeyPress(ByRef KeyAscii As Short) Handles tvwPermissoes.KeyPress
        Controlador.tvwPermissoes_KeyPress(KeyAscii)
    End Sub

    ''' <summary>
    ''' All four arguments are ByRef, so any change the controller makes to them is returned to the
    ''' tree view's MouseDown raiser.
    ''' </summary>
    Private Sub tvwPermissoes_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwPermissoes.MouseDown
        Controlador.tvwPermissoes_MouseDown(Button, Shift, x, y)
    End Sub

    ''' <summary>
    ''' The clicked node goes to the controller as-is, and this form keeps no selection of its own.
    ''' </summary>
    Private Sub tvwPermissoes_NodeClick(Node As VBLibrary.VB6Node) Handles tvwPermissoes.NodeClick
        Controlador.tvwPermissoes_NodeClick(Node)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' InitializeComponents brackets InitializeComponent with ObjectIsInitializing set to True,
        ' then False, so the base form can tell when setup is in progress.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
