' Routes every button click on this token form, plus its load, paint and resize events and focus
' on the hash box, to one clrToken controller, which is given the form and references to its
' controls. The controller is created on first access to Controlador and cached in glfControlador,
' so all handlers share the same instance. Construction runs InitializeComponents, which raises
' ObjectIsInitializing around the designer's InitializeComponent.
Imports VBLibrary
Imports PrilaLio

Partial Friend Class frmToken
    Implements ISUFormControlado(Of clrToken)

#Region "Declarações de Controlador"

#Region "Controlador associado ao contexto da Form"
    Private glfControlador As clrToken
    Public ReadOnly Property Controlador As clrToken Implements ISUFormControlado(Of clrToken).Controlador
        Get
            ' The first access builds the controller, which copies the control references as they
            ' are at that moment, so the controls must already exist by then.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' A direct call returns a fresh controller that is not stored in glfControlador, leaving the
    ''' cached instance unchanged.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrToken Implements ISUFormControlado(Of clrToken).CriaAssociaControlador
        Return New clrToken(Me) With {
            .cmdCancela = cmdCancela _
          , .cmdCola = cmdCola _
          , .mskToken = mskToken _
          , .cmdConfirma = cmdConfirma _
          , .picToken = picToken _
          , .mskUsuario = mskUsuario _
          , .mskSenha = mskSenha _
          , .txtHash = txtHash _
          , .cmdCopia = cmdCopia _
          , .cmdToken = cmdToken _
          , .picSenha = picSenha _
          , .picMensagem = picMensagem
          }
    End Function
#End Region

#Region "Declaração dos eventos do Baseview"
    Private Sub cmdCancela_Click() _
                    Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub
    Private Sub cmdCola_Click() _
                    Handles cmdCola.Click
        Controlador.cmdCola_Click()
    End Sub
    Private Sub cmdConfirma_Click() _
                    Handles cmdConfirma.Click
        Controlador.cmdConfirma_Click()
    End Sub
    Private Sub cmdCopia_Click() _
                    Handles cmdCopia.Click
        Controlador.cmdCopia_Click()
    End Sub
    Private Sub cmdToken_Click() _
                    Handles cmdToken.Click
        Controlador.cmdToken_Click()
    End Sub
    Private Sub Form_Load() _
                    Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() _
                    Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Resize() _
                    Handles Me.Resize
        Controlador.Form_Resize()
    End Sub
    Private Sub txtHash_GotFocus() _
                    Handles txtHash.GotFocus
        Controlador.txtHash_GotFocus()
    End Sub
#End Region

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
