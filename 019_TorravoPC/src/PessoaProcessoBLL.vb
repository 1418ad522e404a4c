''' <summary>
''' Holds a cdProcesso together with a PessoaBLL, a TipoPessoaBLL and two flags, inPrincipalPessoa
''' and inCliente, and asks PessoaProcessoDAL whether a matching record exists. cdPessoa and
''' inTipoPessoa are not stored here: they read and write through the Pessoa and TipoPessoa objects,
''' which are created on first access. subCarregaPessoaProcesso fills every value in one call before
''' funExistePessoaProcesso hands the whole object to the DAL.
''' </summary>
Friend Class PessoaProcessoBLL
    Implements IDisposable

#Region " Fields "

    Private glfcdProcesso As Integer
    Private glfPessoa As PessoaBLL
    Private glfTipoPessoa As TipoPessoaBLL
    Private glfinPrincipalPessoa As Boolean
    Private glfinCliente As Boolean

    ' DAO
    Private glfobjPessoaProcessoDAL As New PessoaProcessoDAL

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

        glfobjPessoaProcessoDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property cdProcesso() As Integer
        Get
            cdProcesso = glfcdProcesso
        End Get
        Set(ByVal Value As Integer)
            glfcdProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read, and again after Nothing is assigned, so the getter never returns
    ''' Nothing. Assigning a different object changes what cdPessoa reads.
    ''' </summary>
    Public Property Pessoa() As PessoaBLL
        Get
            If glfPessoa Is Nothing Then
                glfPessoa = New PessoaBLL
            End If
            Pessoa = glfPessoa
        End Get
        Set(ByVal Value As PessoaBLL)
            glfPessoa = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes through to Pessoa.cdPessoa, so reading or setting it creates the PessoaBLL if none
    ''' exists yet.
    ''' </summary>
    Public Property cdPessoa() As Integer
        Get
            cdPessoa = Pessoa.cdPessoa
        End Get
        Set(ByVal Value As Integer)
            Pessoa.cdPessoa = Value
        End Set
    End Property

    Public Property TipoPessoa() As TipoPessoaBLL
        Get
            If glfTipoPessoa Is Nothing Then
                glfTipoPessoa = New TipoPessoaBLL
            End If
            TipoPessoa = glfTipoPessoa
        End Get
        Set(ByVal Value As TipoPessoaBLL)
            glfTipoPessoa = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes through to TipoPessoa.inTipoPessoa in the same way, creating a TipoPessoaBLL when
    ''' needed.
    ''' </summary>
    Public Property inTipoPessoa() As Short
        Get
            inTipoPessoa = TipoPessoa.inTipoPessoa
        End Get
        Set(ByVal Value As Short)
            TipoPessoa.inTipoPessoa = Value
        End Set
    End Property

    Public Property inPrincipalPessoa() As Boolean
        Get
            inPrincipalPessoa = glfinPrincipalPessoa
        End Get
        Set(ByVal Value As Boolean)
            glfinPrincipalPessoa = Value
        End Set
    End Property

    Public Property inCliente() As Boolean
        Get
            inCliente = glfinCliente
        End Get
        Set(ByVal Value As Boolean)
            glfinCliente = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' Omitted optionals reset inTipoPessoa to 0 and both flags to False rather than keeping
    ''' earlier values.
    ''' </summary>
    Public Sub subCarregaPessoaProcesso(ByVal parcdProcesso As Integer, ByVal parcdPessoa As Integer, Optional ByVal parinTipoPessoa As Short = 0, Optional ByVal parinPrincipalPessoa As Boolean = False, Optional ByVal parinCliente As Boolean = False)

        With Me
            .cdProcesso = parcdProcesso
            .cdPessoa = parcdPessoa
            .inTipoPessoa = parinTipoPessoa
            .inPrincipalPessoa = parinPrincipalPessoa
            .inCliente = parinCliente
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' The DAL receives this object itself and sets parOutErro; its result is returned unchanged.
    ''' </summary>
    Public Function funExistePessoaProcesso(ByRef parOutErro As Boolean) As Boolean

        funExistePessoaProcesso = glfobjPessoaProcessoDAL.funExistePessoaProcesso(Me, parOutErro)

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The disposing flag is not consulted. Only the DAL reference is cleared, and Pessoa and
    ''' TipoPessoa are left in place.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
