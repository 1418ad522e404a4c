''' <summary>
''' The screen where the signed-in user completes the registration (clrHomeBase opens it when clsUsuario says it is
''' due). Every handler only forwards to the clrAtualizacaoUsuario controller.
''' </summary>
Partial Class frmAtualizacaoUsuario
    Implements ISUFormControlado(Of clrAtualizacaoUsuario)

    ''' <summary>
    ''' ObjectIsInitializing is True only while the designer's InitializeComponent runs.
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

    ''' <summary>
    ''' Stays Nothing until Controlador is first read; from then on, the same controller serves
    ''' every handler.
    ''' </summary>
    Private glfControlador As clrAtualizacaoUsuario

    Public ReadOnly Property Controlador As clrAtualizacaoUsuario Implements ISUFormControlado(Of clrAtualizacaoUsuario).Controlador
        Get
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrAtualizacaoUsuario Implements ISUFormControlado(Of clrAtualizacaoUsuario).CriaAssociaControlador
        ' The controller is created on first use, so it already holds the button bar and the five
        ' masked fields before any of its handlers runs.
        Return New clrAtualizacaoUsuario(Me) With {.sbbButtonBar = sbbButtonBar,
                                                   .mskLoginAnterior = mskLoginAnterior,
                                                   .mskNrCNPJCPF = mskNrCNPJCPF,
                                                   .mskNmCompletoUsuario = mskNmCompletoUsuario,
                                                   .mskDsEmail = mskDsEmail,
                                                   .mskNrCelular = mskNrCelular}
    End Function

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel and UnloadMode are ByRef, so a value the controller sets in Cancel goes back to
    ''' whatever raised QueryUnload.
    ''' </summary>
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles Me.QueryUnload
        Controlador.Form_QueryUnload(Cancel, UnloadMode)
    End Sub

    Private Sub mskDsEmail_Leave() Handles mskDsEmail.Leave
        Controlador.mskDsEmail_Leave()
    End Sub

    Private Sub mskNmCompletoUsuario_Leave() Handles mskNmCompletoUsuario.Leave
        Controlador.mskNmCompletoUsuario_Leave()
    End Sub

    ''' <summary>
    ''' mskNrCelular is the only field forwarded on Enter as well as Leave; the other fields are
    ''' forwarded only on Leave.
    ''' </summary>
    Private Sub mskNrCelular_Enter() Handles mskNrCelular.Enter
        Controlador.mskNrCelular_Enter()
    End Sub

    Private Sub mskNrCelular_Leave() Handles mskNrCelular.Leave
        Controlador.mskNrCelular_Leave()
    End Sub

    Private Sub mskNrCNPJCPF_Leave() Handles mskNrCNPJCPF.Leave
        Controlador.mskNrCNPJCPF_Leave()
    End Sub

    ''' <summary>
    ''' Saving and clearing are done wholly by the controller; the form adds nothing around them.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

End Class
