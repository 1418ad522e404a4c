''' <summary>
''' Holds a cdNivelSigiloTJE code and its description, and asks TJE_NivelSigiloDAL whether that code
''' exists. NivelSigiloDAL creates one of these for each NivelSigilo row that has a code and loads
''' only the code through subCarregaNivelSigilo. It then treats a False from funExisteNivelSigilo as
''' an error.
''' </summary>
Friend Class TJE_NivelSigiloBLL
    Implements IDisposable

#Region " Fields "

    Private glfcdNivelSigiloTJE As String = ""
    Private glfdsNivelSigiloTJE As String = ""

    ' DAO
    Private glfobjTJE_NivelSigiloDAL As New TJE_NivelSigiloDAL

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub

#End Region

#Region " VB6 Methods / Destructor "

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfobjTJE_NivelSigiloDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property cdNivelSigiloTJE() As String
        Get
            cdNivelSigiloTJE = glfcdNivelSigiloTJE
        End Get
        Set(ByVal Value As String)
            glfcdNivelSigiloTJE = Value
        End Set
    End Property

    Public Property dsNivelSigiloTJE() As String
        Get
            dsNivelSigiloTJE = glfdsNivelSigiloTJE
        End Get
        Set(ByVal Value As String)
            glfdsNivelSigiloTJE = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' Both values are optional. NivelSigiloDAL passes just the code, which leaves the description
    ''' at its default here.
    ''' </summary>
    Public Sub subCarregaNivelSigilo(Optional ByVal parcdNivelSigiloTJE As String = "", _
                             Optional ByVal pardsNivelSigiloTJE As String = "")

        With Me
            .cdNivelSigiloTJE = parcdNivelSigiloTJE
            .dsNivelSigiloTJE = pardsNivelSigiloTJE
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' The result goes straight back to the caller, and parOutErro is whatever the DAL sets.
    ''' </summary>
    Public Function funExisteNivelSigilo(ByRef parOutErro As Boolean) As Boolean

        funExisteNivelSigilo = glfobjTJE_NivelSigiloDAL.funExisteNivelSigilo(Me, parOutErro)

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Ignores disposing and only clears the DAL reference.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
