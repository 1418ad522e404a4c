' Forwards the form's load, paint, save and clear events to a controller of type clrCadastroGD,
' which is created once on first use and given this form plus its sbbButtonBar, cboSetor and
' mskFuncao controls.
Partial Friend Class frmCadastroGD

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

    'Implementa membros de ISUFormControlado
    Private glfControlador As clrCadastroGD
    ReadOnly Property Controlador As clrCadastroGD Implements ISUFormControlado(Of clrCadastroGD).Controlador
        Get
            ' The controller is built on first access, so all handlers below share one instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller; only the Controlador property caches the result.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrCadastroGD Implements ISUFormControlado(Of clrCadastroGD).CriaAssociaControlador
        Return New clrCadastroGD(Me) With {
        .sbbButtonBar = Me.sbbButtonBar,
            .cboSetor = Me.cboSetor,
            .mskFuncao = Me.mskFuncao}
    End Function

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub


End Class
