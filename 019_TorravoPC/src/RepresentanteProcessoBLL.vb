''' <summary>
''' Holds an idRepresentanteProcesso, an inIntimacao flag and a PessoaProcessoBLL, and sends itself
''' to RepresentanteProcessoDAL to check existence or save. cdProcesso and cdPessoa live in the
''' nested PessoaProcesso, which is created on first access; cdPessoa goes one level further, to
''' PessoaProcesso.Pessoa. subCarregaRepresentanteProcesso fills all values before
''' funExisteRepresentanteProcesso or funAtualiza is called.
''' </summary>
Friend Class RepresentanteProcessoBLL
    Implements IDisposable

#Region " Fields "

    Private glfidRepresentanteProcesso As Integer
    Private glfPessoaProcesso As PessoaProcessoBLL
    Private glfinIntimacao As Boolean

    ' DAO
    Private glfobjRepresentanteProcessoDAL As New RepresentanteProcessoDAL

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

        glfobjRepresentanteProcessoDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property idRepresentanteProcesso() As Integer
        Get
            idRepresentanteProcesso = glfidRepresentanteProcesso
        End Get
        Set(ByVal Value As Integer)
            glfidRepresentanteProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily like PessoaProcessoBLL.Pessoa. Each new PessoaProcessoBLL also builds its own
    ''' PessoaProcessoDAL through its field initializer.
    ''' </summary>
    Public Property PessoaProcesso() As PessoaProcessoBLL
        Get
            If glfPessoaProcesso Is Nothing Then
                glfPessoaProcesso = New PessoaProcessoBLL
            End If
            PessoaProcesso = glfPessoaProcesso
        End Get
        Set(ByVal Value As PessoaProcessoBLL)
            glfPessoaProcesso = Value
        End Set
    End Property

    Public Property cdProcesso() As Integer
        Get
            cdProcesso = PessoaProcesso.cdProcesso
        End Get
        Set(ByVal Value As Integer)
            PessoaProcesso.cdProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this goes through two lazy getters, PessoaProcesso and then its Pessoa, so one
    ''' assignment can create both objects.
    ''' </summary>
    Public Property cdPessoa() As Integer
        Get
            cdPessoa = PessoaProcesso.cdPessoa
        End Get
        Set(ByVal Value As Integer)
            PessoaProcesso.cdPessoa = Value
        End Set
    End Property

    Public Property inIntimacao() As Boolean
        Get
            inIntimacao = glfinIntimacao
        End Get
        Set(ByVal Value As Boolean)
            glfinIntimacao = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' Every parameter is optional, so a call with no arguments sets the id and both codes to 0 and
    ''' inIntimacao to False, still creating the nested objects on the way.
    ''' </summary>
    Public Sub subCarregaRepresentanteProcesso(Optional ByVal paridRepresentanteProcesso As Integer = 0, _
                                               Optional ByVal parcdProcesso As Integer = 0, _
                                               Optional ByVal parcdPessoa As Integer = 0, _
                                               Optional ByVal parinIntimacao As Boolean = False)

        With Me
            .idRepresentanteProcesso = paridRepresentanteProcesso
            .cdProcesso = parcdProcesso
            .cdPessoa = parcdPessoa
            .inIntimacao = parinIntimacao
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' Both this and funAtualiza hand Me to the DAL and return its result unchanged; parOutErro is
    ''' whatever the DAL sets.
    ''' </summary>
    Public Function funExisteRepresentanteProcesso(ByRef parOutErro As Boolean) As Boolean

        funExisteRepresentanteProcesso = glfobjRepresentanteProcessoDAL.funExisteRepresentanteProcesso(Me, parOutErro)

    End Function

    Public Function funAtualiza() As Boolean
        funAtualiza = glfobjRepresentanteProcessoDAL.funAtualiza(Me)
    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Ignores disposing and clears only the DAL reference; the nested PessoaProcesso is not
    ''' disposed.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
