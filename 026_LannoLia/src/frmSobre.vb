''' <summary>
''' Gives an About window whose behaviour lives entirely in a clrSobre controller: each control
''' event here is forwarded unchanged to the matching controller method. The controller is created
''' on first use of Controlador and receives references to the form's labels, buttons and rich text
''' box, so it can read and change them directly. Every handler shares that one cached controller.
''' </summary>
Friend Class frmSobre
    Implements ISUFormControlado(Of clrSobre)


    Public ReadOnly Property Controlador As clrSobre Implements ISUFormControlado(Of clrSobre).Controlador
        Get
            ' The first access builds and caches the controller, usually from Form_Load; later
            ' accesses return the same instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrSobre

    Public Function CriaAssociaControlador() As clrSobre Implements ISUFormControlado(Of clrSobre).CriaAssociaControlador
        ' Control references are copied at the moment of this call, so the controller holds
        ' whatever controls the form has then.
        Return (New clrSobre(Me) With {.cmdTeste = Me.cmdTeste, .lblNovidades = Me.lblNovidades, .cmdEntendi = Me.cmdEntendi, .lblLegal = Me.lblLegal, .rtbVersoes = Me.rtbVersoes, .lblNomeSistema = Me.lblNomeSistema, .lblVersaoSistema = Me.lblVersaoSistema, .lblNomeCliente = Me.lblNomeCliente, .lblNumeroUsuarios = Me.lblNumeroUsuarios, .lblRegistroINPI = Me.lblRegistroINPI})
    End Function

    Private Sub cmdEntendi_Click() Handles cmdEntendi.Click
        Controlador.cmdEntendi_Click()
    End Sub

    Private Sub cmdTeste_Click() Handles cmdTeste.Click
        Controlador.cmdTeste_Click()
    End Sub

    Private Sub Form_Click() Handles Me.Click
        Controlador.Form_Click()
    End Sub

    Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles Me.KeyPress
        Controlador.Form_KeyPress(KeyAscii)
    End Sub

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub lblLegal_Click() Handles lblLegal.Click
        Controlador.lblLegal_Click()
    End Sub

    Private Sub lblNomeCliente_Click() Handles lblNomeCliente.Click
        Controlador.lblNomeCliente_Click()
    End Sub

    Private Sub lblNomeSistema_Click() Handles lblNomeSistema.Click
        Controlador.lblNomeSistema_Click()
    End Sub

    Private Sub lblNovidades_Click() Handles lblNovidades.Click
        Controlador.lblNovidades_Click()
    End Sub

    Private Sub lblNumeroUsuarios_Click() Handles lblNumeroUsuarios.Click
        Controlador.lblNumeroUsuarios_Click()
    End Sub

    Private Sub lblRegistroINPI_Click() Handles lblRegistroINPI.Click
        Controlador.lblRegistroINPI_Click()
    End Sub

    Private Sub lblVersaoSistema_Click() Handles lblVersaoSistema.Click
        Controlador.lblVersaoSistema_Click()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one passes sender and the link details on, so the controller
    ''' can tell which link was clicked.
    ''' </summary>
    Private Sub rtbVersoes_LinkClicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbVersoes.LinkClicked
        Controlador.rtbVersoes_LinkClicked(sender, e)
    End Sub

    ''' <summary>
    ''' The constructor runs the designer setup with the base class's ObjectIsInitializing flag set
    ''' to True, then resets it to False afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
