' Builds a form whose behaviour lives entirely in a clrInserirCampos controller: every event
' handler forwards its arguments unchanged to the controller method of the same name. The
' controller is made on first use of Controlador, which gives it this form and references to its
' controls, so whichever event fires first creates it. Form_Load is the only handler with its own
' logic, centring the form before passing on.
Imports VBLibrary
Imports PrilaLio

Partial Public Class frmInserirCampos
    Implements ISUFormControlado(Of clrInserirCampos)

    'Implementa a interface como uma propriedade normal, mantendo a instância
    'para não ser desnecessariamente criada mais de uma instância.
    Private glfControlador As clrInserirCampos
    Public ReadOnly Property Controlador As clrInserirCampos Implements ISUFormControlado(Of clrInserirCampos).Controlador
        Get
            ' Any handler that runs first creates and stores the controller, and later calls reuse
            ' it. Calling CriaAssociaControlador directly instead builds a separate controller
            ' that is never stored here.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    'Função que cria a instância do controlador no qual está sendo controlado o formulário e apresentação, com seus respectivos atributos.
    Public Function CriaAssociaControlador() As clrInserirCampos Implements ISUFormControlado(Of clrInserirCampos).CriaAssociaControlador
        Dim loControlador As New clrInserirCampos(Me) 'Com o (Me) estou passando a referência do formulário de apresentação para o controlador.
        ' Each control is passed by reference, so the controller works on the same controls the
        ' user sees. A control added to the form must also be assigned here, or the controller
        ' cannot reach it.
        With loControlador
            .lstChaves = lstChaves
            .cmdAbandona = cmdAbandona
            .cmdInserirCampo = cmdInserirCampo
            .tvwQuerys = tvwQuerys
            .lvwCampos = lvwCampos
            .cboFormato = cboFormato
            .cmdNiveis_000 = cmdNiveis_000
            .cmdNiveis_001 = cmdNiveis_001
            .cmdTipoVisualizacao_000 = cmdTipoVisualizacao_000
            .cmdTipoVisualizacao_001 = cmdTipoVisualizacao_001
            .mskProcura = mskProcura
            .lblFormato = lblFormato
            .txtnmDocumento = txtnmDocumento
            .txtDocumento = txtDocumento
            .txtnmAplicacao = txtnmAplicacao
        End With
        Return loControlador
    End Function

    ''' <summary>
    ''' Handlers hold no logic, so behaviour changes belong in the controller rather than here.
    ''' </summary>
    Private Sub cmdAbandona_Click() Handles cmdAbandona.Click
        Controlador.cmdAbandona_Click()
    End Sub

    Private Sub cmdInserirCampo_Click() Handles cmdInserirCampo.Click
        Controlador.cmdInserirCampo_Click()
    End Sub

    ''' <summary>
    ''' These two handlers are Public, unlike the others, so outside code can run the same level
    ''' actions as the buttons.
    ''' </summary>
    Public Sub cmdNiveis_000_Click() Handles cmdNiveis_000.Click
        Controlador.cmdNiveis_000_Click()
    End Sub

    Public Sub cmdNiveis_001_Click() Handles cmdNiveis_001.Click
        Controlador.cmdNiveis_001_Click()
    End Sub

    Private Sub cmdTipoVisualizacao_000_Click() Handles cmdTipoVisualizacao_000.Click
        Controlador.cmdTipoVisualizacao_000_Click()
    End Sub

    Private Sub cmdTipoVisualizacao_001_Click() Handles cmdTipoVisualizacao_001.Click
        Controlador.cmdTipoVisualizacao_001_Click()
    End Sub

    Private Sub Form_Activate() Handles MyBase.Activate
        Controlador.Form_Activate()
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles MyBase.KeyDown
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles MyBase.KeyPress
        Controlador.Form_KeyPress(KeyAscii)
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' Centres the form from its inner size (ScaleHeight and ScaleWidth), not its outer Height
        ' and Width. For example, a screen height of 9000 and a ScaleHeight of 3000 give Top =
        ' 6000, halved to 3000.
        Top = VisualBasic6_Support.Screen6.Height - ScaleHeight
        Top = Top / 2
        Left = VisualBasic6_Support.Screen6.Width - ScaleWidth
        Left = Left / 2
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles MyBase.QueryUnload
        Controlador.Form_QueryUnload(Cancel, UnloadMode)
    End Sub

    Private Sub lvwCampos_ColumnClick(ByVal ColumnHeader As VBLibrary.VB6ColumnHeader) Handles lvwCampos.ColumnClick
        Controlador.lvwCampos_ColumnClick(ColumnHeader)
    End Sub

    Private Sub lvwCampos_DblClick() Handles lvwCampos.DblClick
        Controlador.lvwCampos_DblClick()
    End Sub

    Private Sub lvwCampos_ItemClick(ByVal Item As VBLibrary.VB6ListItem) Handles lvwCampos.ItemClick
        Controlador.lvwCampos_ItemClick(Item)
    End Sub

    Private Sub mskProcura_LostFocus() Handles mskProcura.LostFocus
        Controlador.mskProcura_LostFocus()
    End Sub

    Private Sub tvwQuerys_Click() Handles tvwQuerys.Click
        Controlador.tvwQuerys_Click()
    End Sub

    Private Sub tvwQuerys_DblClick() Handles tvwQuerys.DblClick
        Controlador.tvwQuerys_DblClick()
    End Sub

    Private Sub tvwQuerys_KeyPress(ByRef KeyAscii As Short) Handles tvwQuerys.KeyPress
        Controlador.tvwQuerys_KeyPress(KeyAscii)
    End Sub

    Private Sub tvwQuerys_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwQuerys.KeyUp
        Controlador.tvwQuerys_KeyUp(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' The constructor builds the designer controls through InitializeComponents, which keeps
    ''' ObjectIsInitializing set to True while InitializeComponent runs and sets it back to False
    ''' afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

End Class
