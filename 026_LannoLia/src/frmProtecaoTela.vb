' Screen-saver form driven by a timer. While the form is hidden, the timer shows it when the
' focused window has stayed on this application's thread for longer than glbTempoEspera seconds.
' While it is visible, each tick moves imgExibicao, bounces it off the edges and repaints it.
' Resize keeps the window topmost and decides which axes may move.
Option Explicit On

Partial Friend Class frmProtecaoTela


    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As Integer) As Integer

    Private Const VELOCIDADE As Short = 2
    Private Const SWP_NOMOVE As Short = 2
    Private Const SWP_NOSIZE As Short = 1
    Private glfVelocidadeX As Short
    Private glfVelocidadeY As Short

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

    Private Sub Form_Resize() Handles Me.Resize

        Try

            imgExibicao.top = Me.top
            imgExibicao.left = Me.Left

            ' -1 keeps the window topmost, and flag 3 is SWP_NOMOVE plus SWP_NOSIZE, so position
            ' and size stay unchanged.
            SetWindowPos(Me.hWnd, -1, 0, 0, 0, 0, 3)


            ' For example, a width of 800 gives an X speed of 2 per tick, while 640 gives 0 and
            ' the image stays still on that axis.
            glfVelocidadeX = If(Me.ScaleWidth > 640, VELOCIDADE, 0)
            glfVelocidadeY = If(Me.ScaleHeight > 480, VELOCIDADE, 0)

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop


        End Try

    End Sub

    Private Declare Sub ReleaseCapture Lib "user32" ()
    Private Declare Function SetCapture Lib "user32" (ByVal hWnd As Integer) As Integer


    Private Sub timProtecaoTela_Timer() Handles timProtecaoTela.Timer

        On Error GoTo TrataErro

        Dim lrIDJanela As Integer
        Dim lrIDProcesso As Integer

        ' A waiting time of 0 turns off both the animation and the idle activation.
        If glbTempoEspera = 0 Then Exit Sub


        If Me.Visible = True Then
            imgExibicao.top = imgExibicao.top + glfVelocidadeY
            imgExibicao.left = imgExibicao.left + glfVelocidadeX

            If imgExibicao.top < Me.top Then
                imgExibicao.top = Me.top
                ' Clamping to the edge and flipping the sign reverses direction, so a speed of 2
                ' becomes -2.
                glfVelocidadeY = glfVelocidadeY * -1
            End If

            If imgExibicao.top + imgExibicao.height > Me.ScaleHeight Then
                imgExibicao.top = Me.ScaleHeight - imgExibicao.height
                glfVelocidadeY = glfVelocidadeY * -1
            End If

            If imgExibicao.left < Me.left Then
                imgExibicao.left = Me.left
                glfVelocidadeX = glfVelocidadeX * -1
            End If

            If imgExibicao.left + imgExibicao.width > Me.ScaleWidth Then
                imgExibicao.left = Me.ScaleWidth - imgExibicao.width
                glfVelocidadeX = glfVelocidadeX * -1
            End If


            Cls()
            PaintPicture(imgExibicao.Picture, imgExibicao.left, imgExibicao.top, , , 0, 0, -1, -1, VBLibrary.VBRUN.DrawModeConstants.vbNop)
        Else

            lrIDJanela = GetFocus()

            ' A focused window outside this thread restarts the idle count from now.
            If GetWindowThreadProcessId(lrIDJanela, lrIDProcesso) <> VisualBasic6_Support.App6.ThreadID Then
                glbUltimoHorario = GetTickCount()
            Else
                ' The wait is given in seconds, so 60 means more than 60000 ms since the last
                ' reset.
                If GetTickCount() - glbUltimoHorario > glbTempoEspera * 1000 Then
                    glbUltimoHorario = GetTickCount()
                    Me.Caption = "0"
                    ShowCursor(0)
                    SetCapture(Me.hWnd)
                    On Error Resume Next
                    Me.Show(0)
                    ' If Show fails, the cursor and mouse capture are restored so the user is not
                    ' left without a pointer.
                    If Err.Number <> 0 Then
                        ShowCursor(1)
                        ReleaseCapture()
                    End If
                End If
            End If
        End If

        Exit Sub

TrataErro:
        If supTrataErro(Err, "") Then Stop
    End Sub

End Class
