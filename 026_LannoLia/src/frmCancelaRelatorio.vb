''' <summary>
''' Shows a cancellable progress window for a report run. Cancelou is meant to be polled during the
''' run: it returns True after an Esc, Enter or Space key-down sent to the form, or a left click on
''' cmdCancela, and it drains those queued messages. Load turns off the global screen protection and
''' keeps its old state in glfProtecaoTela so that Unload can restore it. Load also centres the form
''' in the MDI client area.
''' </summary>
<VBLibrary.VB6Object("dorsaBex.frmCancelaRelatorio")> _
Public Class frmCancelaRelatorio
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Set by Form_Load and read back by Form_Unload.
    ''' </summary>
    Dim glfProtecaoTela As Boolean

    Public lblPrimeiraLinha As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        lblPrimeiraLinha = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblPrimeiraLinha_003, lblPrimeiraLinha_002, lblPrimeiraLinha_001, lblPrimeiraLinha_000})
        Me.ObjectIsInitializing = False
    End Sub

    Friend Function Cancelou() As Boolean

        Dim GMsg As MSG

        'Testa mouse ou teclado neste form
        If PeekMessage(GMsg, Me.hWnd, 256, 264, 0) Then
            ' The first PeekMessage only looks at the message. Each Loop While call removes one
            ' message and reloads GMsg, so every queued keyboard message (WM_KEYDOWN through 264)
            ' is checked and then thrown away.
            Do
                If (GMsg.message = 256 AndAlso (GMsg.wParam = 27 Or GMsg.wParam = 13 Or GMsg.wParam = 32)) Then
                    Cancelou = True
                End If
            Loop While PeekMessage(GMsg, Me.hWnd, 256, 264, 1)
        End If

        ' A WM_LBUTTONDOWN on the button counts as a cancel. The loop then removes all such clicks
        ' so they are not handled again later.
        If PeekMessage(GMsg, Me.cmdCancela.hWnd, 513, 513, 0) Then
            Cancelou = True
            Do While PeekMessage(GMsg, Me.cmdCancela.hWnd, 513, 513, 1)
                'Indica que o relatorio foi cancelado pelo Usuario
            Loop
        End If

    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Dim lngEspacoSuperior As Single
        Dim lngEspacoInferior As Single
        Dim MDIbbButtonBar As Object = Nothing
        Dim MDIStatusBar As Object = Nothing

        On Error GoTo TrataErro

        Call supAtribuiIcone(Me)
        Call supTornaLabelTransparente(Me)

        If Not glbProtecaoTela Is Nothing Then
            glfProtecaoTela = glbProtecaoTela.Habilitada
            glbProtecaoTela.Habilitada = False
        End If

        Call supMouseDefault()

        ' With no MDI parent, the form keeps its default position.
        If Not supTemMDI() Then
            Exit Sub
        End If

        ' A missing control name must not stop the load, so each lookup falls back to an alternate
        ' name.
        On Error Resume Next

        MDIbbButtonBar = glbMDI.Controls6("sbbButtonBar")

        If MDIbbButtonBar Is Nothing Then
            MDIbbButtonBar = glbMDI.Controls6("panToolBar")
        End If

        MDIStatusBar = glbMDI.Controls6("stbMDI")

        If MDIStatusBar Is Nothing Then
            MDIStatusBar = glbMDI.Controls6("panStatusBar")
        End If

        On Error GoTo TrataErro

        If Not MDIbbButtonBar Is Nothing Then
            If CBool(MDIbbButtonBar.Visible) Then
                lngEspacoSuperior = CSng(MDIbbButtonBar.Height)
            End If
        End If

        If Not MDIStatusBar Is Nothing Then
            If CBool(MDIStatusBar.Visible) Then
                lngEspacoInferior = CSng(MDIStatusBar.Height)
            End If
        End If

        ' Example: MDI ScaleHeight 6000, visible toolbar 400, status bar 300 and form 2000 give
        ' Top = (6000-400-300-2000)/2 = 1650. A hidden bar adds 0.
        Me.Top = (glbMDI.ScaleHeight - lngEspacoSuperior - lngEspacoInferior - Me.ScaleHeight) / 2
        Me.Left = (glbMDI.ScaleWidth - Me.ScaleWidth) / 2

        Exit Sub

TrataErro:

        If supTrataErro(Err, "") Then
            Stop
        End If

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload

        If Not glbProtecaoTela Is Nothing Then
            glbProtecaoTela.Habilitada = glfProtecaoTela
        End If

    End Sub

    Private Sub lblPrimeiraLinha_Change(ByRef Index As Short)
        If Index = 2 Then
            cmdCancela.Caption = "Cancela"
        End If
    End Sub
End Class
