''' <summary>
''' Holds an idManifestante, a cdPessoa, an ideManifestante and a dsSenhaManifestante, and passes
''' itself to TJE_ManifestanteDAL to check existence, save or delete. All four values are plain
''' fields, set one by one or together through subCarregaManifestante. Each data call works from
''' whatever values are present at that moment.
''' </summary>
Friend Class TJE_ManifestanteBLL
    Implements IDisposable

#Region " Fields "

    ''' <summary>
    ''' idManifestante is a Short while cdPessoa is an Integer, so values outside the Short range
    ''' cannot be stored in the id.
    ''' </summary>
    Private glfidManifestante As Short
    Private glfcdPessoa As Integer
    Private glfideManifestante As String = ""
    Private glfdsSenhaManifestante As String = ""

    ' DAO
    Private glfobjTJE_ManifestanteDAL As New TJE_ManifestanteDAL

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

        glfobjTJE_ManifestanteDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property idManifestante() As Short
        Get
            idManifestante = glfidManifestante
        End Get
        Set(ByVal Value As Short)
            glfidManifestante = Value
        End Set
    End Property

    Public Property cdPessoa() As Integer
        Get
            cdPessoa = glfcdPessoa
        End Get
        Set(ByVal Value As Integer)
            glfcdPessoa = Value
        End Set
    End Property

    Public Property ideManifestante() As String
        Get
            ideManifestante = glfideManifestante
        End Get
        Set(ByVal Value As String)
            glfideManifestante = Value
        End Set
    End Property

    Public Property dsSenhaManifestante() As String
        Get
            dsSenhaManifestante = glfdsSenhaManifestante
        End Get
        Set(ByVal Value As String)
            glfdsSenhaManifestante = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' All arguments are optional, so omitted ones reset their fields to 0 or the string default
    ''' instead of keeping previous values.
    ''' </summary>
    Public Sub subCarregaManifestante(Optional ByVal paridManifestante As Short = 0, _
                             Optional ByVal parcdPessoa As Integer = 0, _
                             Optional ByVal parideManifestante As String = "", _
                             Optional ByVal pardsSenhaManifestante As String = "")

        With Me
            .idManifestante = paridManifestante
            .cdPessoa = parcdPessoa
            .ideManifestante = parideManifestante
            .dsSenhaManifestante = pardsSenhaManifestante
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' funExisteManifestante, funAtualiza and funExclui each pass Me to the same DAL instance and
    ''' return its result unchanged. Only the existence check reports errors, through parOutErro.
    ''' </summary>
    Public Function funExisteManifestante(ByRef parOutErro As Boolean) As Boolean

        funExisteManifestante = glfobjTJE_ManifestanteDAL.funExisteManifestante(Me, parOutErro)

    End Function

    Public Function funAtualiza() As Boolean

        funAtualiza = glfobjTJE_ManifestanteDAL.funAtualiza(Me)

    End Function

    Public Function funExclui() As Boolean

        funExclui = glfobjTJE_ManifestanteDAL.funExclui(Me)

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The disposing flag is ignored. Only the DAL reference is set to Nothing, so the data methods
    ''' fail if called afterwards.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
