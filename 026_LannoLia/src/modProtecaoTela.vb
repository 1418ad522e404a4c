Option Explicit On

Imports VBLibrary

Module modProtecaoTela

'Variaveis para o controle do tempo máximo em que o Form do Logo pode estar aparente
'uma boa pratica é controlar o tempo máximo parado com o timer interno da VB
Public glbTempoEspera As Integer
''' <summary>
''' glbUltimoHorario holds the GetTickCount of the last input. The hook handles are passed on to
''' CallNextHookEx.
''' </summary>
Public glbUltimoHorario As Object, glbHookKeyBoard As Integer, glbHookMouse As Integer
Public glbInstanciaEmExecucao As Boolean

''' <summary>
''' Messages seen with HC_NOREMOVE are only peeked and not removed, so they are skipped to avoid
''' counting the same input twice.
''' </summary>
Private Const HC_NOREMOVE As Short = 3
Private Const WM_LBUTTONDOWN As Short = 513
Private Const WM_MOUSEMOVE As Short = 512
Private Const WM_RBUTTONDOWN As Short = 516

Private ft As POINTAPI

Private Declare Function CallNextHookEx Lib "user32" (ByVal hHook As Integer, ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef lpDest As MOUSEHOOKSTRUCT, ByVal lpSource As Integer, ByVal cBytes As Integer)

Friend Structure MOUSEHOOKSTRUCT
    Public pt As POINTAPI
    Public hWnd As Integer
    Public wHitTestCode As Integer
    Public dwExtraInfo As Integer
End Structure


''' <summary>
''' The mouse hook. A negative nCode must go straight to the next hook. Activity counts only for
''' clicks or a real position change, with ft keeping the last point.
''' </summary>
Public Function MouseProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Dim lpMouseStruct As MOUSEHOOKSTRUCT

    Try

        If (nCode < 0) Then
            MouseProc = CallNextHookEx(glbHookMouse, nCode, wParam, lParam)
            Exit Function
        End If

        ' copy data structure from lParam to lpMouseStruct
        CopyMemory(lpMouseStruct, lParam, VB6Methods.Len6(lpMouseStruct))

        If (nCode <> HC_NOREMOVE) Then

            If (wParam = WM_LBUTTONDOWN) Or (wParam = WM_RBUTTONDOWN) Or ((ft.X <> lpMouseStruct.pt.X) Or (ft.Y <> lpMouseStruct.pt.Y)) Then
                    ft.X = lpMouseStruct.pt.X
                    ft.Y = lpMouseStruct.pt.Y
                    glbUltimoHorario = GetTickCount()

                   ' The cover's Caption works as a counter from "0" to "2", and only at "2" does
                   ' an event over the cover hide it.
                   If (frmProtecaoTela.Visible = True) And ((wParam = WM_LBUTTONDOWN) Or (wParam = WM_RBUTTONDOWN) Or (wParam = WM_MOUSEMOVE)) And (frmProtecaoTela.hWnd = lpMouseStruct.hWnd) And (frmProtecaoTela.Caption = "2") Then
                        'Força a exibicao do mouse pois a VB desabilita o mouse no eventa Deactivate
                        Call ShowCursor(1)
                        'Libera o mouse
                        Call ReleaseCapture()
                        'Remove a tela full screen
                        frmProtecaoTela.Hide()
                        'cancela o imput do mouse, depois do que estou fazendo mexer no mouse
                        MouseProc = 1
                        ' This event is swallowed, so it does not reach the window under the
                        ' cover.
                        Exit Function
                    ElseIf (wParam = WM_LBUTTONDOWN Or wParam = WM_RBUTTONDOWN Or wParam = WM_MOUSEMOVE) And (lpMouseStruct.hWnd = frmProtecaoTela.hWnd) Then
                            'O evento de Move tbe é executado quando eu capturo o mouse para protege-lo,
                            'Então eu só consigo saber que o usuario começou e usar o sistema quando fazer um click
                            If frmProtecaoTela.Caption = "0" Then
                                frmProtecaoTela.Caption = "1"
                            ElseIf frmProtecaoTela.Caption = "1" Then
                                frmProtecaoTela.Caption = "2"
                            End If
                    End If
            End If
        End If
        'eu nao estou monitorando o imput do mouse, então apenas sigo o caminho
        ' call hook function
        MouseProc = CallNextHookEx(glbHookMouse, nCode, wParam, lParam)

    Catch ex As Exception
        ' After an error the next hook is not called, and 0 is returned.
        glbInstanciaTratamentoErros.EmiteMensagemErro(Err)
        MouseProc = 0
    End Try
End Function


''' <summary>
''' The keyboard hook. Any key hides the cover at once, and the key is still passed on to the next
''' hook.
''' </summary>
Public Function KeyboardProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Try

        If (nCode < 0) Then
            KeyboardProc = CallNextHookEx(glbHookKeyBoard, nCode, wParam, lParam)
            Exit Function
        End If

        If (nCode <> HC_NOREMOVE) Then
            glbUltimoHorario = GetTickCount()

            If (frmProtecaoTela.Visible = True) Then
                'Força a exibicao do mouse pois a VB desabilita o mouse no eventa Deactivate
                Call ShowCursor(1)
                'Libera o mouse
                Call ReleaseCapture()
                'Remove a tela full screen
                frmProtecaoTela.Hide()
            End If
        End If

        KeyboardProc = CallNextHookEx(glbHookKeyBoard, nCode, wParam, lParam)

    Catch ex As Exception
        glbInstanciaTratamentoErros.EmiteMensagemErro(Err)
        KeyboardProc = 0
    End Try
End Function
End Module
