''' <summary>
''' A password form whose event handlers and Friend methods hand every piece of work to a single
''' clrSenha controller. The controller is created on first use of Controlador and given references
''' to the form's controls. Each later call reaches that same instance. The form itself only
''' positions the window and loads the padlock image before handing off to the controller's
''' Form_Load.
''' </summary>
Public Class frmSenha
    Implements ISUFormControlado(Of clrSenha)

    ''' <summary>
    ''' The constructor runs the designer setup through InitializeComponents, which raises
    ''' ObjectIsInitializing only while InitializeComponent builds the controls.
    ''' </summary>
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

#Region "Declaração de eventos para o formulário controlado..."

    '========================= VARIÁVEIS LOCAIS =================================================================================
    'Representa a instância do controlador associado a este formulário.
    Private glfControlador As clrSenha

    '========================= PROPRIEDADES PÚBLICAS ============================================================================
    'Permite acessar o controlador associado a este formulário a partir do formulário de controle.
    Public ReadOnly Property Controlador() As clrSenha Implements ISUFormControlado(Of clrSenha).Controlador
        Get
            ' The controller is built lazily on first access and then cached, so every handler
            ' shares one controller and its state.
            If glfControlador Is Nothing Then
                glfControlador = Me.CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    '============================== MÉTODOS PÚBLICOS ============================================================================
    'Cria e associa o controlador ao formulário
    'Altere o código deste método para permitir a inicialização de eventuais variáveis públicas do Controlador
    'que tenha sido criadas como parte do projeto do formulário associado.
    Public Function CriaAssociaControlador() As clrSenha Implements ISUFormControlado(Of clrSenha).CriaAssociaControlador
        ' The object initializer copies the form's current control references into the controller,
        ' so this must run after InitializeComponent or those fields would still be Nothing.
        Return New clrSenha(Me) With {.cmdCancela = cmdCancela,
                                      .cmdOK = cmdOK,
                                      .mskNovaSenha = mskNovaSenha,
                                      .mskNmUsuario = mskNmUsuario,
                                      .mskDsSenha = mskDsSenha,
                                      .picCadeado = picCadeado,
                                      .chkLembrar = chkLembrar}
    End Function

#End Region

    'Métodos públicos necessários à form
    Friend Function Autentica() As Boolean
        Return Controlador.Autentica()
    End Function
    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub
    Private Sub cmdOK_Click() Handles cmdOK.Click
        Controlador.cmdOK_Click()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are ByRef, so any change the controller makes is returned to the event's
    ''' caller.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub Form_Load() Handles Me.Load
        ' This centers the form on the screen; for example, a screen height of 600 and a form
        ' height of 200 give Top = 200.
        Me.Top = (VisualBasic6_Support.Screen6.Height - Me.Height) / 2
        Me.Left = (VisualBasic6_Support.Screen6.Width - Me.Width) / 2
        ' The padlock image is set before the controller's Form_Load runs.
        Me.picCadeado.Picture = My.Resources.cadeado
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is passed ByRef, so the controller's value flows back to the unload logic.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        Controlador.Form_Unload(Cancel)
    End Sub
    ''' <summary>
    ''' LostFocus events are routed to the controller's Leave handlers.
    ''' </summary>
    Private Sub mskDsSenha_LostFocus() Handles mskDsSenha.LostFocus
        Controlador.mskDsSenha_Leave()
    End Sub
    Private Sub mskNmUsuario_KeyPress(ByRef KeyAscii As Short) Handles mskNmUsuario.KeyPress
        Controlador.mskNmUsuario_KeyPress(KeyAscii)
    End Sub
    Private Sub mskNmUsuario_LostFocus() Handles mskNmUsuario.LostFocus
        Controlador.mskNmUsuario_Leave()
    End Sub
    Private Sub mskNovaSenha_LostFocus() Handles mskNovaSenha.LostFocus
        Controlador.mskNovaSenha_Leave()
    End Sub
    Friend Sub TrocaUsuario(ByVal parAbortaSistema As Boolean)
        Controlador.TrocaUsuario(parAbortaSistema)
    End Sub

End Class
