' Looks up a person type in TipoPessoa by its numeric code and copies the code and description
' back into the caller's object, using one container per instance that Dispose releases.
Imports LannoLia

Friend Class TipoPessoaDAL
    Implements IDisposable

    Private glfTipoPessoa As LannoLia.clsContainer

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfTipoPessoa = Nothing

    End Sub

    ''' <summary>
    ''' Unlike the other lookups this one has no key guard: zero or negative codes are queried as
    ''' given and return False when no row matches. parOutErro is True only for a trapped runtime
    ''' error.
    ''' </summary>
    Public Function funExisteTipoPessoa(ByVal parobjTipoPessoa As TipoPessoaBLL, ByRef parOutErro As Boolean) As Boolean

        Dim varSql As String

        parOutErro = False

        On Error GoTo trataerro

        funExisteTipoPessoa = False

        'Ler 
        varSql = "SELECT * FROM TipoPessoa WHERE inTipoPessoa = " & parobjTipoPessoa.inTipoPessoa

        If glfTipoPessoa.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfTipoPessoa.EOF = False Then
                parobjTipoPessoa.inTipoPessoa = glfTipoPessoa.FieldByName("inTipoPessoa").AsInteger
                parobjTipoPessoa.dsTipoPessoa = glfTipoPessoa.FieldByName("dsTipoPessoa").AsString

                funExisteTipoPessoa = True
            End If
        End If

        Exit Function

trataerro:

        parOutErro = True


    End Function

    Public Sub New()
        glfTipoPessoa = New LannoLia.clsContainer
        Class_Initialize_VB6()
    End Sub

#Region "IDisposable Support"

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        Class_Terminate_VB6()
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
