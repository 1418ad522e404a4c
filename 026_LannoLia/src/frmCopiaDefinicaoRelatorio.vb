' A dialog form that holds no logic of its own: it lazily builds a clrCopiaDefinicaoRelatorio
' controller, hands it the form, both buttons and the mask field, and forwards Load and both
' button clicks to it. On load it centers itself on screen before the controller runs.
Option Strict Off
Option Explicit On

Friend Class frmCopiaDefinicaoRelatorio
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrCopiaDefinicaoRelatorio)


#Region "Declaracoes"
#End Region

#Region "Inicializacao e finalizacao"
    ''' <summary>
    ''' ObjectIsInitializing stays true only while the designer builds the controls.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
#End Region

#Region "Propriedades"
#End Region

#Region "Propriedades - Locais"
#End Region

#Region "Propriedades - Publicas"
#End Region

#Region "Propriedades - Privadas"
#End Region

#Region "Metodos - locais"
#End Region

#Region "Metodos - Privado"
#End Region

#Region "Metodos - Publico"
#End Region

#Region "Metodos - Controle da Interface"
    Private glfControlador As clrCopiaDefinicaoRelatorio

    Public Shadows ReadOnly Property Controlador() As clrCopiaDefinicaoRelatorio Implements ISUFormControlado(Of clrCopiaDefinicaoRelatorio).Controlador
        Get
            ' The controller is built on first access and then reused, so the controls must
            ' already exist when their references are copied into it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrCopiaDefinicaoRelatorio Implements ISUFormControlado(Of clrCopiaDefinicaoRelatorio).CriaAssociaControlador
        Return New clrCopiaDefinicaoRelatorio(Me) With {.cmdCancela = cmdCancela, .cmdOK = cmdOK, .mskcdRelatorio = mskcdRelatorio}
    End Function

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        Controlador.cmdOK_Click()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' Half the screen height minus half the form height; for example, a screen of 800 and a
        ' form of 300 gives Top 250.
        Me.Top = VisualBasic6_Support.Screen6.Height / 2 - Me.ScaleHeight / 2
        Me.Left = VisualBasic6_Support.Screen6.Width / 2 - Me.ScaleWidth / 2
        ' The controller's load runs only after the form has been placed.
        Controlador.Form_Load()
    End Sub
#End Region

#Region "Implementacao da interface IDisposable"
#End Region

End Class
