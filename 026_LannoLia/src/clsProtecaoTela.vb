' Keeps a single running instance that watches mouse and keyboard activity on the application's
' own thread and drives the timer of frmProtecaoTela. The constructor runs Class_Initialize_VB6,
' which claims the shared glbInstanciaEmExecucao flag and sets the shared wait time. Inicia
' installs both hooks, records the starting tick count and enables the form's timer, and Termina
' unloads the form and removes the hooks. Dispose runs Class_Terminate_VB6, which calls Termina
' when Habilitada is set and clears the instance flag so another object can be created.
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

<Global.VBLibrary.VB6ObjectAttribute("dorsaBex.clsProtecaoTela")> _
<Global.System.Runtime.InteropServices.ProgId("dorsaBex.clsProtecaoTela")> _
Public Class clsProtecaoTela
    Implements IDisposable
    '----------------------------------------------------------------
    ' VARIÁVEIS LOCAIS
    '----------------------------------------------------------------
    Private glfHabilitada As Boolean
    ''' <summary>
    ''' These delegates are held in Shared fields because they are handed to unmanaged code as hook
    ''' callbacks. Without a managed reference, the garbage collector could reclaim them while the
    ''' hooks still call them.
    ''' </summary>
    Private Shared glfDelegateMouse As SetWindowsHookEx_CBK
    Private Shared glfDelegateKeyBoard As SetWindowsHookEx_CBK
    '----------------------------------------------------------------
    ' APIs
    '----------------------------------------------------------------
    Private Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As Integer, ByVal hmod As Integer, ByVal dwThreadID As Integer) As Integer
    Private Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As SetWindowsHookEx_CBK, ByVal hmod As Integer, ByVal dwThreadID As Integer) As Integer
    Private Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hHook As Integer) As Integer
    Private Delegate Function SetWindowsHookEx_CBK(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    '----------------------------------------------------------------
    ' EVENTOS DA CLASSE
    '----------------------------------------------------------------
    Private Sub Class_Initialize_VB6()
        Try

            ' Creating a second object while the flag is set raises an error. That error lands in
            ' this method's own Catch and is passed to supTrataErro.
            If glbInstanciaEmExecucao = False Then
                TempoEspera = 300
                glbInstanciaEmExecucao = True
            Else
                Err.Raise(-2147221503, "dorsaBex", "Só pode existir uma instância da classe em execução!")
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try


    End Sub
    Private Sub Class_Terminate_VB6()
        ' Hooks are removed only when glfHabilitada is true, but the instance flag is cleared
        ' either way.
        If glfHabilitada Then Termina()
        glbInstanciaEmExecucao = False
    End Sub
    '----------------------------------------------------------------
    ' PROPRIEDADES DA CLASSE (PUBLIC)
    '----------------------------------------------------------------
    Public Property Habilitada() As Boolean
        Get
            Habilitada = glfHabilitada
        End Get
        Set(pValor As Boolean)
        End Set
    End Property
    Public Property TempoEspera() As Short
        Get
            ' The value is backed by the shared glbTempoEspera, so every object of this class
            ' reads and writes the same value.
            TempoEspera = glbTempoEspera
        End Get
        Set(pValor As Short)
            glbTempoEspera = pValor
        End Set
    End Property
    '----------------------------------------------------------------
    ' MÉTODOS DA CLASSE (FRIEND)
    '----------------------------------------------------------------
    Friend Sub Inicia()
        Try

            glfDelegateMouse = AddressOf MouseProc
            glfDelegateKeyBoard = AddressOf KeyboardProc
            ' Hook types 7 and 2 are the Win32 mouse and keyboard hooks, both bound to the
            ' application's thread. The returned handles go to shared globals that Termina later
            ' passes to UnhookWindowsHookEx.
            glbHookMouse = SetWindowsHookEx(7, glfDelegateMouse, App6.hInstance, App6.ThreadID)
            glbHookKeyBoard = SetWindowsHookEx(2, glfDelegateKeyBoard, 0, App6.ThreadID)
            ' Records the current tick count in glbUltimoHorario as the starting reference before
            ' the timer is switched on.
            glbUltimoHorario = GetTickCount()
            My.Forms.frmProtecaoTela.timProtecaoTela.Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Friend Sub Termina()
        Try

            Unload6(My.Forms.frmProtecaoTela)

            If glbHookKeyBoard > 0 Or glbHookMouse > 0 Then
                UnhookWindowsHookEx(glbHookKeyBoard)
                UnhookWindowsHookEx(glbHookMouse)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    '----------------------------------------------------------------
    ' ROTINAS E FUNÇÕES DO TRATAMENTO DO DISPOSE ("IGUAL C#")
    '----------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
End Class
