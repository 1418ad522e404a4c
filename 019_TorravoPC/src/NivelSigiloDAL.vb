' Reads, saves and deletes NivelSigilo rows keyed by idNivelSigilo, filling or reading a
' NivelSigiloBLL passed in by the caller. One container field is shared by the read and save
' methods and reloaded on each call, so it holds the latest query. Reading a row also resolves its
' cdNivelSigiloTJE through TJE_NivelSigiloBLL.
Imports LannoLia

Friend Class NivelSigiloDAL
    Implements IDisposable

#Region " Fields "

    ''' <summary>
    ''' Reused by funExisteNivelSigilo and funAtualiza; set to Nothing when the object is disposed.
    ''' </summary>
    Private glfNivelSigilo As New clsContainer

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

        glfNivelSigilo = Nothing

    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' Outcomes: an id of 0 or less, or no matching row, returns False with parOutErro False. A
    ''' failed load or any runtime error jumps to L1 and sets parOutErro True. A non-empty
    ''' cdNivelSigiloTJE that TJE_NivelSigiloBLL does not find is also sent to L1 and counted as an
    ''' error. Otherwise the description and the linked TJE object are filled and True is returned.
    ''' </summary>
    Public Function funExisteNivelSigilo(ByVal parobjNivelSigilo As NivelSigiloBLL, ByRef parOutErro As Boolean) As Boolean

        parOutErro = False
        On Error GoTo L1

        funExisteNivelSigilo = False

        Dim strSQL As String = "SELECT * FROM NivelSigilo"
        If parobjNivelSigilo.idNivelSigilo > 0 Then
            strSQL = strSQL & " WHERE idNivelSigilo = " & parobjNivelSigilo.idNivelSigilo
            If glfNivelSigilo.LoadFromSQL(strSQL, glbDataBaseODBC, 0, False) Then
                If Not glfNivelSigilo.EOF Then
                    parobjNivelSigilo.dsNivelSigilo = glfNivelSigilo.FieldByName("dsNivelSigilo").AsString
                    parobjNivelSigilo.TJE_NivelSigilo = New TJE_NivelSigiloBLL
                    If glfNivelSigilo.FieldByName("cdNivelSigiloTJE").AsString <> "" Then
                        parobjNivelSigilo.TJE_NivelSigilo.subCarregaNivelSigilo(glfNivelSigilo.FieldByName("cdNivelSigiloTJE").AsString)
                        If Not parobjNivelSigilo.TJE_NivelSigilo.funExisteNivelSigilo(parOutErro) Then
                            GoTo L1
                        End If
                        If parOutErro Then
                            Exit Function
                        End If
                    End If
                    Return True
                Else
                    Exit Function
                End If
            End If
        Else
            Exit Function
        End If

L1:
        parOutErro = True

    End Function

    Public Function funAtualiza(ByVal parobjNivelSigilo As NivelSigiloBLL) As Boolean

        funAtualiza = False

        Dim strSQL As String

        strSQL = "SELECT idNivelSigilo"
        strSQL = strSQL & " FROM NivelSigilo"
        strSQL = strSQL & " WHERE idNivelSigilo = " & parobjNivelSigilo.idNivelSigilo

        ' The lookup picks INSERT for a new id and UPDATE for an existing one; an empty
        ' cdNivelSigiloTJE is written as NULL. If the lookup itself fails, nothing is written and
        ' False is returned.
        If glfNivelSigilo.LoadFromSQL(strSQL, glbDataBaseODBC, 0, False) Then

            If glfNivelSigilo.EOF Then

                strSQL = "INSERT INTO NivelSigilo "
                strSQL = strSQL & "(idNivelSigilo, cdNivelSigiloTJE, dsNivelSigilo)"
                strSQL = strSQL & " VALUES "
                strSQL = strSQL & "(" & parobjNivelSigilo.idNivelSigilo
                strSQL = strSQL & ", " & If(parobjNivelSigilo.cdNivelSigiloTJE = "", "NULL", "'" & supDuplicaAspas(parobjNivelSigilo.cdNivelSigiloTJE) & "'")
                strSQL = strSQL & ", '" & supDuplicaAspas(parobjNivelSigilo.dsNivelSigilo) & "'"
                strSQL = strSQL & ")"

            Else

                strSQL = "UPDATE NivelSigilo"
                strSQL = strSQL & " SET cdNivelSigiloTJE = " & If(parobjNivelSigilo.cdNivelSigiloTJE = "", "NULL", "'" & supDuplicaAspas(parobjNivelSigilo.cdNivelSigiloTJE) & "'")
                strSQL = strSQL & "    ,dsNivelSigilo = '" & supDuplicaAspas(parobjNivelSigilo.dsNivelSigilo) & "'"
                strSQL = strSQL & " WHERE idNivelSigilo = " & glfNivelSigilo.FieldByName("idNivelSigilo").AsInteger

            End If

            ' Not is applied to the Boolean result, which is then compared with 0. Success gives
            ' Not True = False, which equals 0, so funAtualiza becomes True only when
            ' supCreateRecordset returns True.
            If (Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma)) = 0 Then
                funAtualiza = True
            End If

        End If

    End Function

    Public Function funExclui(ByVal parobjNivelSigilo As NivelSigiloBLL) As Boolean

        ' Deletes by id without first checking that the row exists.
        If Not supCreateRecordset("DELETE FROM NivelSigilo WHERE idNivelSigilo = " & parobjNivelSigilo.idNivelSigilo, 512, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Return False
        End If
        Return True

    End Function

#End Region

#Region " IDisposable Support "

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
#End Region

End Class
