''' <summary>
''' Holds a cdForoSAJ code and its nmForoSAJ name, and asks SAJ_ForoDAL whether a matching record
''' exists by passing the whole object.
''' </summary>
Friend Class SAJ_ForoBLL
    Implements IDisposable

#Region " Fields "

    Private glfcdForoSAJ As Short
    Private glfnmForoSAJ As String = ""

    ' DAO
    Private glfobjSAJ_ForoDAL As New SAJ_ForoDAL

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

        glfobjSAJ_ForoDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property cdForoSAJ() As Short
        Get
            cdForoSAJ = glfcdForoSAJ
        End Get
        Set(ByVal Value As Short)
            glfcdForoSAJ = Value
        End Set
    End Property

    Public Property nmForoSAJ() As String
        Get
            nmForoSAJ = glfnmForoSAJ
        End Get
        Set(ByVal Value As String)
            glfnmForoSAJ = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' The name falls back to its default when omitted, so a call with only the code replaces any
    ''' earlier name.
    ''' </summary>
    Public Sub subCarregaForo(ByVal parcdForoSAJ As Short, Optional ByVal parnmForoSAJ As String = "")

        With Me
            .cdForoSAJ = parcdForoSAJ
            .nmForoSAJ = parnmForoSAJ
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' The DAL receives this object and sets parOutErro; its result is returned unchanged.
    ''' </summary>
    Public Function funExisteForo(ByRef parOutErro As Boolean) As Boolean

        funExisteForo = glfobjSAJ_ForoDAL.funExisteForo(Me, parOutErro)

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The disposing flag is ignored; disposing only sets the DAL field to Nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
