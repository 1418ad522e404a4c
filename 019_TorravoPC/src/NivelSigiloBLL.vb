''' <summary>
''' Represents a secrecy level with a numeric id, a description and a linked TJE_NivelSigiloBLL that
''' holds the TJE code, and passes itself to a NivelSigiloDAL for existence checks, updates and
''' deletions. Each data call hands Me to the DAL, so the DAL works from the current property
''' values. Dispose does nothing but clear the DAL reference.
''' </summary>
Class NivelSigiloBLL : Implements IDisposable
    Private glfidNivelSigilo As Short
    Private glfdsNivelSigilo As String = ""
    Private glfTJE_NivelSigilo As TJE_NivelSigiloBLL

    ''' <summary>
    ''' One DAL instance is created per object and reused by every data call until Dispose sets it
    ''' to Nothing.
    ''' </summary>
    Private glfobjNivelSigiloDAL As New NivelSigiloDAL

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()
        glfobjNivelSigiloDAL = Nothing
    End Sub

    Public Property idNivelSigilo() As Short
        Get
            idNivelSigilo = glfidNivelSigilo
        End Get
        Set(ByVal Value As Short)
            glfidNivelSigilo = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no field of its own; it reads and writes through TJE_NivelSigilo, which creates its
    ''' object on first access, so this never meets Nothing.
    ''' </summary>
    Public Property cdNivelSigiloTJE() As String
        Get
            cdNivelSigiloTJE = TJE_NivelSigilo.cdNivelSigiloTJE
        End Get
        Set(ByVal Value As String)
            TJE_NivelSigilo.cdNivelSigiloTJE = Value
        End Set
    End Property

    Public Property dsNivelSigilo() As String
        Get
            dsNivelSigilo = glfdsNivelSigilo
        End Get
        Set(ByVal Value As String)
            glfdsNivelSigilo = Value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily on first Get; setting it to Nothing makes the next Get create a fresh empty
    ''' object.
    ''' </summary>
    Public Property TJE_NivelSigilo() As TJE_NivelSigiloBLL
        Get
            If glfTJE_NivelSigilo Is Nothing Then
                glfTJE_NivelSigilo = New TJE_NivelSigiloBLL
            End If
            TJE_NivelSigilo = glfTJE_NivelSigilo
        End Get
        Set(ByVal value As TJE_NivelSigiloBLL)
            glfTJE_NivelSigilo = value
        End Set
    End Property

    Public Sub subCarregaNivelSigilo(ByVal paridNivelSigilo As Short, _
                                     Optional ByVal parcdNivelSigiloTJE As String = "", _
                                     Optional ByVal pardsNivelSigilo As String = "")
        idNivelSigilo = paridNivelSigilo
        ' Omitting the optional code writes "" into the linked TJE object rather than keeping an
        ' earlier code.
        cdNivelSigiloTJE = parcdNivelSigiloTJE
        dsNivelSigilo = pardsNivelSigilo
    End Sub

    ''' <summary>
    ''' parOutErro is passed ByRef to the DAL, which may set it alongside the returned existence
    ''' flag.
    ''' </summary>
    Public Function funExisteNivelSigilo(ByRef parOutErro As Boolean) As Boolean
        funExisteNivelSigilo = glfobjNivelSigiloDAL.funExisteNivelSigilo(Me, parOutErro)
    End Function

    Public Function funAtualiza() As Boolean
        funAtualiza = glfobjNivelSigiloDAL.funAtualiza(Me)
    End Function

    Public Function funExclui() As Boolean
        funExclui = glfobjNivelSigiloDAL.funExclui(Me)
    End Function

    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing flag is not checked; the call only drops the DAL reference.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
End Class
