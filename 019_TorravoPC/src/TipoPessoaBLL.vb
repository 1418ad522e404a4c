''' <summary>
''' Holds an inTipoPessoa code with its dsTipoPessoa text and asks TipoPessoaDAL whether the code
''' exists. PessoaProcessoBLL keeps one of these and reads and writes its inTipoPessoa through this
''' object.
''' </summary>
Friend Class TipoPessoaBLL
    Implements IDisposable

#Region " Fields "

    Private glfinTipoPessoa As Short
    Private glfdsTipoPessoa As String = ""

    ' DAO
    Private glfobjTipoPessoaDAL As New TipoPessoaDAL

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

        glfobjTipoPessoaDAL = Nothing

    End Sub

#End Region

#Region " Properties "

    Public Property inTipoPessoa() As Short
        Get
            inTipoPessoa = glfinTipoPessoa
        End Get
        Set(ByVal Value As Short)
            glfinTipoPessoa = Value
        End Set
    End Property

    Public Property dsTipoPessoa() As String
        Get
            dsTipoPessoa = glfdsTipoPessoa
        End Get
        Set(ByVal Value As String)
            glfdsTipoPessoa = Value
        End Set
    End Property

#End Region

#Region " Public Sub "

    ''' <summary>
    ''' The code is required and the text optional, so loading with only a code replaces any earlier
    ''' text with the default.
    ''' </summary>
    Public Sub subCarregaTipoPessoa(ByVal parinTipoPessoa As Short, _
                             Optional ByVal pardsTipoPessoa As String = "")

        With Me
            .inTipoPessoa = parinTipoPessoa
            .dsTipoPessoa = pardsTipoPessoa
        End With

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' Passes Me to the DAL and returns its result; parOutErro is set by the DAL.
    ''' </summary>
    Public Function funExisteTipoPessoa(ByRef parOutErro As Boolean) As Boolean

        funExisteTipoPessoa = glfobjTipoPessoaDAL.funExisteTipoPessoa(Me, parOutErro)

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The disposing argument is not used; the DAL reference is the only thing cleared.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
