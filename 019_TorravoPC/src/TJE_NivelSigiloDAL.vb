' Resolves a TJE secrecy-level code to its description from TJE_NivelSigilo and writes the text
' into the caller's object, through one instance-owned container that Dispose releases.
Imports LannoLia

Friend Class TJE_NivelSigiloDAL
    Implements IDisposable

    Private glfTJE_NivelSigilo As LannoLia.clsContainer

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfTJE_NivelSigilo = Nothing

    End Sub

    ''' <summary>
    ''' Returns True only when the numeric form of the code matches a row; parOutErro is True only
    ''' for a trapped runtime error.
    ''' </summary>
    Public Function funExisteNivelSigilo(ByVal parobjNivelSigilo As TJE_NivelSigiloBLL, ByRef parOutErro As Boolean) As Boolean

        Dim varSql As String

        parOutErro = False

        On Error GoTo trataerro

        funExisteNivelSigilo = False

        ' The code is held as text, and an empty string returns False without a query.
        If parobjNivelSigilo.cdNivelSigiloTJE = "" Then
            Exit Function
        End If

        'Ler 
        varSql = "SELECT dsNivelSigiloTJE FROM TJE_NivelSigilo"
        ' Val keeps the leading number: "3" becomes 3, "12abc" becomes 12 and "abc" becomes 0, so
        ' the query always compares against a number.
        varSql = varSql & " WHERE cdNivelSigiloTJE = " & Val(parobjNivelSigilo.cdNivelSigiloTJE)
        If glfTJE_NivelSigilo.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfTJE_NivelSigilo.EOF = False Then
                parobjNivelSigilo.dsNivelSigiloTJE = glfTJE_NivelSigilo.FieldByName("dsNivelSigiloTJE").AsString

                funExisteNivelSigilo = True
            End If
        End If

        Exit Function

trataerro:

        parOutErro = True


    End Function

    Public Sub New()
        glfTJE_NivelSigilo = New LannoLia.clsContainer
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
