''' <summary>
''' The dialog where the users who sign a report are chosen (clrAssinantesGD.MostraJanela). Every handler only forwards
''' to the controller. The grid's clicks and its look-up button are handled by the controller's clsGridData (it ticks
''' Lembrar-me, raises ClickButton): its trgAssinantes_ButtonClick and _ClickOnPoint, which do the same again, stay unjoined.
''' </summary>
Partial Class frmAssinantesGD
    Implements ISUFormControlado(Of clrAssinantesGD)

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

    Private glfControlador As clrAssinantesGD

    Public ReadOnly Property Controlador As clrAssinantesGD Implements ISUFormControlado(Of clrAssinantesGD).Controlador
        Get
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrAssinantesGD Implements ISUFormControlado(Of clrAssinantesGD).CriaAssociaControlador
        Return New clrAssinantesGD(Me) With {.sbbButtonBar = sbbButtonBar, .trgAssinantes = trgAssinantes}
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
