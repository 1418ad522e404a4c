' Change-password form with no logic of its own: its Load event and both button Click events go to
' a clrAlteracaoSenha controller. The controller is built on first use. It receives the form plus
' the two buttons, the two masked password fields and the padlock picture, so it can work on those
' controls directly.
Option Explicit On

Partial Friend Class frmAlteracaoSenha
    Implements ISUFormControlado(Of clrAlteracaoSenha)

    ' Controlador associado ao formulário
    Private glfControlador As clrAlteracaoSenha

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    ' Controlador associado ao formulário
    Public ReadOnly Property Controlador() As clrAlteracaoSenha _
    Implements ISUFormControlado(Of clrAlteracaoSenha).Controlador
        Get
            ' The first event, normally Load, builds the controller, and every later event reuses
            ' that same instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Controlador = glfControlador
        End Get
    End Property

    ' Cria um novo controlador associado ao formulário
    Public Function CriaAssociaControlador() As clrAlteracaoSenha Implements ISUFormControlado(Of clrAlteracaoSenha).CriaAssociaControlador
        ' Each call builds a new controller; only the Controlador getter caches one.
        CriaAssociaControlador = New clrAlteracaoSenha(Me) With {
            .cmdCancela = cmdCancela,
            .cmdConfirma = cmdConfirma,
            .mskNovaSenha = mskNovaSenha,
            .mskConfirmacaoSenha = mskConfirmacaoSenha,
            .picCadeado = picCadeado
        }
    End Function

    ' Evento de Click do botão cmdCancela
    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub

    ' Evento de Click do botão cmdConfirma
    Private Sub cmdConfirma_Click() Handles cmdConfirma.Click
        Controlador.cmdConfirma_Click()
    End Sub

    ' Chamada quando o formulário é carregado
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

End Class
