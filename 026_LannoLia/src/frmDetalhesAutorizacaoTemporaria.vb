''' <summary>
''' Connects this form's labels, mask control and cancel button to a
''' clrDetalhesAutorizacaoTemporaria controller, which is created on first use of the Controlador
''' property. The form's Click and Load events are passed on to that controller. After the
''' controller's load step has run, the form centres itself on the screen.
''' </summary>
Friend Class frmDetalhesAutorizacaoTemporaria
    Implements ISUFormControlado(Of clrDetalhesAutorizacaoTemporaria)

    Private glfControlador As clrDetalhesAutorizacaoTemporaria
    Public ReadOnly Property Controlador As clrDetalhesAutorizacaoTemporaria Implements ISUFormControlado(Of clrDetalhesAutorizacaoTemporaria).Controlador
        Get
            ' The controller is built only once, so every handler works with the same instance and
            ' its control references.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrDetalhesAutorizacaoTemporaria Implements ISUFormControlado(Of clrDetalhesAutorizacaoTemporaria).CriaAssociaControlador
        ' The object initializer assigns the controls after the constructor has run, so the
        ' constructor itself sees none of them.
        Return New clrDetalhesAutorizacaoTemporaria(Me) With {.lblDtInicial = lblDtInicial,
                                                              .lblDtFinal = lblDtFinal,
                                                              .lblnrAcessosOriginal = lblnrAcessosOriginal,
                                                              .lblnrAcessosAtual = lblnrAcessosAtual,
                                                              .lblnmAutorizador = lblnmAutorizador,
                                                              .lblcdAutorizador = lblcdAutorizador,
                                                              .lblnmCompleto = lblnmCompleto,
                                                              .lblcdAutorizacao = lblcdAutorizacao,
                                                              .lblTitutoAcessos = lblTitutoAcessos,
                                                              .lblSituacaoAutorizacao = lblSituacaoAutorizacao,
                                                              .mskDetalhes = mskDetalhes,
                                                              .cmdCancela = cmdCancela}
    End Function
    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()

        ' Integer division centres the form, e.g. screen height 768 with form height 400 gives Top
        ' 184.
        Me.Top = CLng(VisualBasic6_Support.Screen6.Height - Me.Height) \ 2
        Me.Left = CLng(VisualBasic6_Support.Screen6.Width - Me.Width) \ 2
    End Sub

    <DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
