' Keeps one TJE_Manifestante credential row per person. The lookup fills the caller's object,
' funAtualiza inserts or updates the row for the object's cdPessoa, and funExclui deletes by
' cdPessoa. The password column passes through supCriptografaXOR on every write and
' supDescriptografaXOR on every read with the same class key, so the caller's object holds the
' plain value. All three methods share one container, and funAtualiza depends on the row its own
' SELECT left loaded.
Imports LannoLia

Friend Class TJE_ManifestanteDAL
    Implements IDisposable

    ''' <summary>
    ''' Passed to both the save and the load transformation; both must use the same value for a
    ''' stored password to read back as written.
    ''' </summary>
    Private Const CHAVE_SENHA As String = "<CHAVE_SENHA>"

    Private glfTJE_Manifestante As LannoLia.clsContainer

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfTJE_Manifestante = Nothing

    End Sub

    ''' <summary>
    ''' Returns True and fills id, cdPessoa, identifier and password only when a row matches;
    ''' parOutErro is True only for a trapped runtime error.
    ''' </summary>
    Public Function funExisteManifestante(ByVal parobjTJE_Manifestante As TJE_ManifestanteBLL, ByRef parOutErro As Boolean) As Boolean

        Dim varSql As String

        parOutErro = False

        On Error GoTo trataerro

        funExisteManifestante = False

        'Ler 
        varSql = "SELECT * FROM TJE_Manifestante"
        ' id takes precedence; e.g. id 0 and cdPessoa 42 query "WHERE cdPessoa = 42". With both at
        ' zero or below the function returns False without a query.
        If parobjTJE_Manifestante.idManifestante > 0 Then
            varSql = varSql & " WHERE idManifestante = " & parobjTJE_Manifestante.idManifestante
        ElseIf parobjTJE_Manifestante.cdPessoa > 0 Then
            varSql = varSql & " WHERE cdPessoa = " & parobjTJE_Manifestante.cdPessoa
        Else
            Exit Function
        End If
        If glfTJE_Manifestante.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfTJE_Manifestante.EOF = False Then
                parobjTJE_Manifestante.idManifestante = glfTJE_Manifestante.FieldByName("idManifestante").AsInteger
                parobjTJE_Manifestante.cdPessoa = glfTJE_Manifestante.FieldByName("cdPessoa").AsInteger
                parobjTJE_Manifestante.ideManifestante = glfTJE_Manifestante.FieldByName("ideManifestante").AsString
                parobjTJE_Manifestante.dsSenhaManifestante = supDescriptografaXOR(glfTJE_Manifestante.FieldByName("dsSenhaManifestante").AsString, CHAVE_SENHA)

                funExisteManifestante = True
            End If
        End If

        Exit Function

trataerro:

        parOutErro = True


    End Function

    ''' <summary>
    ''' Upsert keyed on cdPessoa: no row means INSERT, otherwise UPDATE of the matched id. There is
    ''' no error trap here, so exceptions propagate; False comes back when the SELECT fails or the
    ''' statement reports failure.
    ''' </summary>
    Public Function funAtualiza(ByVal parobjTJE_Manifestante As TJE_ManifestanteBLL) As Boolean

        funAtualiza = False

        Dim varSql As String

        varSql = "SELECT idManifestante"
        varSql = varSql & " FROM TJE_Manifestante"
        varSql = varSql & " WHERE cdPessoa = " & parobjTJE_Manifestante.cdPessoa

        If glfTJE_Manifestante.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfTJE_Manifestante.EOF Then
                varSql = "INSERT INTO TJE_Manifestante "
                varSql = varSql & "(cdPessoa"
                varSql = varSql & ", ideManifestante"
                varSql = varSql & ", dsSenhaManifestante)"
                varSql = varSql & " VALUES "
                varSql = varSql & "(" & parobjTJE_Manifestante.cdPessoa
                ' Single quotes are doubled so a value such as O'Neil stays inside the SQL string
                ' literal.
                varSql = varSql & ", '" & Replace(parobjTJE_Manifestante.ideManifestante, "'", "''") & "'"
                ' Quotes are doubled after the transformation, because its output is the text
                ' placed in the literal.
                varSql = varSql & ", '" & Replace(supCriptografaXOR(parobjTJE_Manifestante.dsSenhaManifestante, CHAVE_SENHA), "'", "''") & "'"
                varSql = varSql & ")"
            Else
                varSql = "UPDATE TJE_Manifestante"
                varSql = varSql & " SET ideManifestante = '" & Replace(parobjTJE_Manifestante.ideManifestante, "'", "''") & "'"
                varSql = varSql & ", dsSenhaManifestante = '" & Replace(supCriptografaXOR(parobjTJE_Manifestante.dsSenhaManifestante, CHAVE_SENHA), "'", "''") & "'"
                ' Uses the id loaded by the SELECT above, so if several rows share the cdPessoa
                ' only the current one is updated.
                varSql = varSql & " WHERE idManifestante = " & glfTJE_Manifestante.FieldByName("idManifestante").AsInteger
            End If

            If (Not supCreateRecordset(varSql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then

                funAtualiza = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Removes every row for the object's cdPessoa, not one id; the result is True only when the
    ''' execute call reports success.
    ''' </summary>
    Public Function funExclui(ByVal parobjTJE_Manifestante As TJE_ManifestanteBLL) As Boolean

        funExclui = False

        Dim varSql As String

        varSql = "DELETE FROM TJE_Manifestante"
        varSql = varSql & " WHERE cdPessoa = " & parobjTJE_Manifestante.cdPessoa

        If (Not supCreateRecordset(varSql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then

            funExclui = True
        End If

    End Function

    Public Sub New()
        glfTJE_Manifestante = New LannoLia.clsContainer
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
