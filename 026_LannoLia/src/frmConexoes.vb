' Form that holds the connection-monitoring screen's controls and passes all its behaviour to one
' clrConexoes controller. The controller is built on first use and given the form and its
' controls. The load, button-bar and tree events are forwarded unchanged to the controller methods
' of the same names.
Option Strict Off
Option Explicit On

Friend Class frmConexoes
    Implements ISUFormControlado(Of clrConexoes)

    Private glfControlador As clrConexoes  'unico por entrada de dados (form/relatorio/batch)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Public ReadOnly Property Controlador() As clrConexoes Implements ISUFormControlado(Of clrConexoes).Controlador
        Get
            ' The first event to arrive, normally Load, creates the controller, and every later
            ' handler reuses that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConexoes Implements ISUFormControlado(Of clrConexoes).CriaAssociaControlador

        ' Calling this directly returns a new, separate controller that is not stored in
        ' glfControlador.
        Return New clrConexoes(Me) With {
            .sbbButtonBar = sbbButtonBar,
            .picDetalhesProcesso = picDetalhesProcesso,
            .chkApenasBloqueantes = chkApenasBloqueantes,
            .chkApenasEsteSistema = chkApenasEsteSistema,
            .tvwProcessos = tvwProcessos,
            .txtLog = txtLog,
            .lblUsuario = lblUsuario,
            .lblAcesso = lblAcesso,
            .lblHost = lblHost,
            .lblDatabase = lblDatabase,
            .lblEstado = lblEstado,
            .lblUltimaExecucao = lblUltimaExecucao,
            .lblUsuarioSistema = lblUsuarioSistema
        }
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()

    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()

    End Sub

    ''' <summary>
    ''' The event name is passed as is, and the controller interprets it.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)

    End Sub

    Private Sub tvwProcessos_NodeCheck(ByVal Node As VBLibrary.VB6Node) Handles tvwProcessos.NodeCheck
        Controlador.tvwProcessos_NodeCheck(Node)

    End Sub

    Private Sub tvwProcessos_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles tvwProcessos.NodeClick
        Controlador.tvwProcessos_NodeClick(Node)

    End Sub

End Class
