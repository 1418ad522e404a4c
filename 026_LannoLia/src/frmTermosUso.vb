''' <summary>
''' Wraps a terms-of-use form around one lazily created clrTermosUso controller, which is given the
''' button bar, acceptance checkbox and terms text box, and forwards the form's Load and the button
''' bar's Grava events to it.
''' </summary>
Public Class frmTermosUso
Inherits PrilaLio.SUForm
Implements ISUFormControlado(Of clrTermosUso)

    Private glfControlador As clrTermosUso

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

    Public ReadOnly Property Controlador() As clrTermosUso Implements ISUFormControlado(Of clrTermosUso).Controlador
        Get
            ' Built on first read, so both handlers share one controller; the constructor has
            ' already created the controls that this passes along.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrTermosUso Implements ISUFormControlado(Of clrTermosUso).CriaAssociaControlador
        Return New clrTermosUso(Me) With {.sbbButtonBar = sbbButtonBar, .chkAceita = chkAceita, .txtTermosUso = txtTermosUso}
    End Function

 Private Sub Form_Load() Handles MyBase.Load
   Controlador.Form_Load()
 End Sub

 Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
   Controlador.sbbButtonBar_Grava()
 End Sub
End Class
