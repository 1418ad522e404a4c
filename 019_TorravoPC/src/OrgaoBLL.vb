''' <summary>
''' Holds an Orgao record with code, description, instance number, email, home page and a linked
''' SAJ_ForoBLL carrying the forum code, and delegates persistence to an OrgaoDAL it owns. Existence
''' checks, updates, deletions and next-code lookups all pass Me to the DAL, so the current property
''' values are what the DAL sees. subCarregaOrgao fills every property in one call, and Dispose
''' releases the DAL reference.
''' </summary>
Class OrgaoBLL : Implements IDisposable
    Private glfcdOrgao As Short
    Private glfdsOrgao As String = ""
    Private glfnrInstancia As Short
    Private glfdsEmail As String = ""
    Private glfdsHomePage As String = ""
    Private glfSAJ_Foro As SAJ_ForoBLL

    ''' <summary>
    ''' Created with the object and shared by every data method; Dispose sets it to Nothing.
    ''' </summary>
    Private glfobjOrgaoDAL As New OrgaoDAL

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()
        glfobjOrgaoDAL = Nothing
    End Sub

    Public Property cdOrgao() As Short
        Get
            cdOrgao = glfcdOrgao
        End Get
        Set(ByVal Value As Short)
            glfcdOrgao = Value
        End Set
    End Property

    Public Property dsOrgao() As String
        Get
            dsOrgao = glfdsOrgao
        End Get
        Set(ByVal Value As String)
            glfdsOrgao = Value
        End Set
    End Property

    Public Property nrInstancia() As Short
        Get
            nrInstancia = glfnrInstancia
        End Get
        Set(ByVal Value As Short)
            glfnrInstancia = Value
        End Set
    End Property

    Public Property dsEmail() As String
        Get
            dsEmail = glfdsEmail
        End Get
        Set(ByVal Value As String)
            glfdsEmail = Value
        End Set
    End Property

    Public Property dsHomePage() As String
        Get
            dsHomePage = glfdsHomePage
        End Get
        Set(ByVal Value As String)
            glfdsHomePage = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored only on the SAJ_Foro object; because SAJ_Foro creates one on first Get, reading or
    ''' writing this never meets Nothing, even when no forum was loaded.
    ''' </summary>
    Public Property cdForoSAJ() As Short
        Get
            cdForoSAJ = SAJ_Foro.cdForoSAJ
        End Get
        Set(ByVal Value As Short)
            SAJ_Foro.cdForoSAJ = Value
        End Set
    End Property

    ''' <summary>
    ''' Replacing this object also changes what cdForoSAJ returns, since that property has no
    ''' separate field.
    ''' </summary>
    Public Property SAJ_Foro() As SAJ_ForoBLL
        Get
            If glfSAJ_Foro Is Nothing Then
                glfSAJ_Foro = New SAJ_ForoBLL
            End If
            SAJ_Foro = glfSAJ_Foro
        End Get
        Set(ByVal value As SAJ_ForoBLL)
            glfSAJ_Foro = value
        End Set
    End Property

    ''' <summary>
    ''' Only the code is required; omitted arguments reset the other values to "" or 0 rather than
    ''' keeping earlier ones, and even a forum code of 0 creates the SAJ_Foro object.
    ''' </summary>
    Public Sub subCarregaOrgao(ByVal parcdOrgao As Short, _
                               Optional ByVal pardsOrgao As String = "", _
                               Optional ByVal parnrInstancia As Short = 0, _
                               Optional ByVal pardsEmail As String = "", _
                               Optional ByVal pardsHomePage As String = "", _
                               Optional ByVal parcdForoSAJ As Short = 0)
        cdOrgao = parcdOrgao
        dsOrgao = pardsOrgao
        nrInstancia = parnrInstancia
        dsEmail = pardsEmail
        dsHomePage = pardsHomePage
        cdForoSAJ = parcdForoSAJ
    End Sub

    Public Function funExisteOrgao(ByRef parOutErro As Boolean) As Boolean
        funExisteOrgao = glfobjOrgaoDAL.funExisteOrgao(Me, parOutErro)
    End Function

    Public Function funAtualiza() As Boolean
        funAtualiza = glfobjOrgaoDAL.funAtualiza(Me)
    End Function

    Public Function funExclui() As Boolean
        funExclui = glfobjOrgaoDAL.funExclui(Me)
    End Function

    ''' <summary>
    ''' Passes Me so the DAL can use the current values; the code comes back as Short and the error
    ''' flag through parOutErro.
    ''' </summary>
    Public Function funProximoCodigo(ByRef parOutErro As Boolean) As Short
        funProximoCodigo = glfobjOrgaoDAL.funProximoCodigo(Me, parOutErro)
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
