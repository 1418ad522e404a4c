' Looks up a forum record in SAJ_Foro by its code and copies its name back into the caller's
' object, using one LannoLia container per instance that Dispose releases.
Imports LannoLia

Friend Class SAJ_ForoDAL
    Implements IDisposable

    Private glfSAJ_Foro As LannoLia.clsContainer

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfSAJ_Foro = Nothing

    End Sub

    ''' <summary>
    ''' Returns True only when a row matches; parOutErro becomes True only on a trapped runtime
    ''' error.
    ''' </summary>
    Public Function funExisteForo(ByVal parobjSAJ_Foro As SAJ_ForoBLL, ByRef parOutErro As Boolean) As Boolean

        Dim varSql As String

        parOutErro = False

        On Error GoTo trataerro

        funExisteForo = False

        'Ler 
        varSql = "SELECT * FROM SAJ_Foro"
        ' Codes of zero or below return False at once, without a query and without flagging an
        ' error.
        If parobjSAJ_Foro.cdForoSAJ > 0 Then
            varSql = varSql & " WHERE cdForoSAJ = " & parobjSAJ_Foro.cdForoSAJ
        Else
            Exit Function
        End If
        If glfSAJ_Foro.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfSAJ_Foro.EOF = False Then
                ' Only nmForoSAJ is copied; the other columns returned by SELECT * are ignored.
                parobjSAJ_Foro.nmForoSAJ = glfSAJ_Foro.FieldByName("nmForoSAJ").AsString

                funExisteForo = True
            End If
        End If

        Exit Function

trataerro:

        parOutErro = True


    End Function

    Public Sub New()
        glfSAJ_Foro = New LannoLia.clsContainer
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
