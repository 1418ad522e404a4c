''' <summary>
''' Forwards the form's load event, the code field's change and leave events, and the button bar's
''' save and clear events to a controller object that holds the screen's logic. The controller is
''' created the first time Controlador is read. It receives this form plus references to
''' mskNovoCodigo and sbbButtonBar, and the same instance then handles every later event.
''' </summary>
Friend Class frmNovoUsuarioSemNumeracaoAutomatica
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrNovoUsuarioSemNumeracaoAutomatica)

#Region "Declaração de variáveis"
    Private glfControlador As clrNovoUsuarioSemNumeracaoAutomatica

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

#Region "Methods"
    Public ReadOnly Property Controlador As clrNovoUsuarioSemNumeracaoAutomatica Implements ISUFormControlado(Of clrNovoUsuarioSemNumeracaoAutomatica).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Builds a new controller on every call. Only the Controlador getter caches it, so calling
    ''' this directly yields a second instance that the event handlers do not use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrNovoUsuarioSemNumeracaoAutomatica Implements ISUFormControlado(Of clrNovoUsuarioSemNumeracaoAutomatica).CriaAssociaControlador
        Dim lcl_Tela As New clrNovoUsuarioSemNumeracaoAutomatica(Me)

        lcl_Tela.mskNovoCodigo = mskNovoCodigo
        lcl_Tela.sbbButtonBar = sbbButtonBar

        Return lcl_Tela
    End Function

    ''' <summary>
    ''' Whichever handler reads Controlador first creates and caches the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskNovoCodigo_Change() Handles mskNovoCodigo.Change
        Controlador.mskNovoCodigo_Change()
    End Sub

    Private Sub mskNovoCodigo_Leave() Handles mskNovoCodigo.Leave
        Controlador.mskNovoCodigo_Leave()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
#End Region
End Class
