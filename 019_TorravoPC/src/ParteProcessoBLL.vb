''' <summary>
''' Represents a party to a process: its own id, three flags, and a PessoaProcessoBLL carrying the
''' process and person codes, with persistence delegated to a ParteProcessoDAL it owns. cdProcesso
''' and cdPessoa read and write through the linked PessoaProcesso, which is created on first access.
''' subCarregaParteProcesso fills everything at once, and the existence check and update pass Me to
''' the DAL.
''' </summary>
Class ParteProcessoBLL : Implements IDisposable
    Private glfidParteProcesso As Integer
    Private glfPessoaProcesso As PessoaProcessoBLL
    Private glfinAssJud As Boolean
    Private glfinIntPen As Boolean
    Private glfinRelPar As Short

    Private glfobjParteProcessoDAL As New ParteProcessoDAL

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()
        glfobjParteProcessoDAL = Nothing
    End Sub

    Public Property idParteProcesso() As Integer
        Get
            idParteProcesso = glfidParteProcesso
        End Get
        Set(ByVal Value As Integer)
            glfidParteProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily; cdProcesso and cdPessoa both live on this object, so assigning a different
    ''' one changes both codes at once.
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

    ''' <summary>
    ''' Has no field of its own; writing it creates PessoaProcesso if needed.
    ''' </summary>
    Public Property cdProcesso() As Integer
        Get
            cdProcesso = PessoaProcesso.cdProcesso
        End Get
        Set(ByVal Value As Integer)
            PessoaProcesso.cdProcesso = Value
        End Set
    End Property

    Public Property cdPessoa() As Integer
        Get
            cdPessoa = PessoaProcesso.cdPessoa
        End Get
        Set(ByVal Value As Integer)
            PessoaProcesso.cdPessoa = Value
        End Set
    End Property

    Public Property inAssJud() As Boolean
        Get
            inAssJud = glfinAssJud
        End Get
        Set(ByVal Value As Boolean)
            glfinAssJud = Value
        End Set
    End Property

    Public Property inIntPen() As Boolean
        Get
            inIntPen = glfinIntPen
        End Get
        Set(ByVal Value As Boolean)
            glfinIntPen = Value
        End Set
    End Property

    Public Property inRelPar() As Short
        Get
            inRelPar = glfinRelPar
        End Get
        Set(ByVal Value As Short)
            glfinRelPar = Value
        End Set
    End Property

    ''' <summary>
    ''' paridParteProcesso defaults to Nothing, which for Short is 0, and is widened to Integer on
    ''' assignment, so ids loaded this way stay within the Short range.
    ''' </summary>
    Public Sub subCarregaParteProcesso(Optional ByVal paridParteProcesso As Short = Nothing, _
                                       Optional ByVal parcdProcesso As Integer = 0, _
                                       Optional ByVal parcdPessoa As Integer = 0, _
                                       Optional ByVal parinAssJud As Boolean = False, _
                                       Optional ByVal parinIntPen As Boolean = False, _
                                       Optional ByVal parinRelPar As Boolean = False)
        idParteProcesso = paridParteProcesso
        cdProcesso = parcdProcesso
        cdPessoa = parcdPessoa
        inAssJud = parinAssJud
        inIntPen = parinIntPen
        ' parinRelPar is Boolean while the property is Short, so VB converts it: True is stored as
        ' -1 and False as 0.
        inRelPar = parinRelPar
    End Sub

    ''' <summary>
    ''' parOutErro is passed ByRef to the DAL, which may set it alongside the returned existence
    ''' flag.
    ''' </summary>
    Public Function funExisteParteProcesso(ByRef parOutErro As Boolean) As Boolean
        funExisteParteProcesso = glfobjParteProcessoDAL.funExisteParteProcesso(Me, parOutErro)
    End Function

    Public Function funAtualiza() As Boolean
        funAtualiza = glfobjParteProcessoDAL.funAtualiza(Me)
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
