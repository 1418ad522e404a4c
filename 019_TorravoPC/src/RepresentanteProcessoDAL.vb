' Reads and saves process-representative rows of the RepresentanteProcesso table through one
' LannoLia container owned by the instance. funExisteRepresentanteProcesso builds a lookup query
' and copies the found row into the caller's object. It then also requires the linked
' person-process record to exist. funAtualiza inserts or updates a row keyed by the (cdProcesso,
' cdPessoa) pair. Both methods reuse the same container, so each query replaces the previous
' result, and Dispose releases that container.
Imports LannoLia

Friend Class RepresentanteProcessoDAL
    Implements IDisposable

    ''' <summary>
    ''' Shared by both methods; funAtualiza reads the id for its UPDATE from the row this container
    ''' still holds from its own SELECT.
    ''' </summary>
    Private glfRepresentanteProcesso As LannoLia.clsContainer

    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        glfRepresentanteProcesso = Nothing

    End Sub

    Public Sub New()
        glfRepresentanteProcesso = New LannoLia.clsContainer
        Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Returns True only when the row is found and its PessoaProcesso is found too. parOutErro is
    ''' set when a runtime error is trapped or when the PessoaProcesso lookup reports one, and in
    ''' both cases the result stays False.
    ''' </summary>
    Public Function funExisteRepresentanteProcesso(ByVal parobjRepresentanteProcesso As RepresentanteProcessoBLL, ByRef parOutErro As Boolean) As Boolean

        Dim varSql As String

        parOutErro = False

        On Error GoTo trataerro

        funExisteRepresentanteProcesso = False

        'Ler 
        varSql = "SELECT * FROM RepresentanteProcesso"
        ' A positive id wins over the pair; e.g. id 0, cdProcesso 15 and cdPessoa 7 give "WHERE
        ' cdProcesso = 15 AND cdPessoa = 7". With neither key usable the function returns False
        ' without touching the database or flagging an error.
        If parobjRepresentanteProcesso.idRepresentanteProcesso > 0 Then
            varSql = varSql & " WHERE idRepresentanteProcesso = " & parobjRepresentanteProcesso.idRepresentanteProcesso
        ElseIf (parobjRepresentanteProcesso.cdProcesso > 0 And parobjRepresentanteProcesso.cdPessoa > 0) Then
            varSql = varSql & " WHERE cdProcesso = " & parobjRepresentanteProcesso.cdProcesso
            varSql = varSql & " AND cdPessoa = " & parobjRepresentanteProcesso.cdPessoa
        Else
            Exit Function
        End If
        If glfRepresentanteProcesso.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfRepresentanteProcesso.EOF = False Then
                parobjRepresentanteProcesso.idRepresentanteProcesso = glfRepresentanteProcesso.FieldByName("idRepresentanteProcesso").AsInteger
                parobjRepresentanteProcesso.inIntimacao = glfRepresentanteProcesso.FieldByName("inIntimacao").AsCurrency

                ' A fresh PessoaProcesso is attached and loaded from the row's own keys, replacing
                ' any earlier one on the caller's object.
                parobjRepresentanteProcesso.PessoaProcesso = New PessoaProcessoBLL
                parobjRepresentanteProcesso.PessoaProcesso.subCarregaPessoaProcesso(glfRepresentanteProcesso.FieldByName("cdProcesso").AsInteger, _
                    glfRepresentanteProcesso.FieldByName("cdPessoa").AsInteger)
                If parobjRepresentanteProcesso.PessoaProcesso.funExistePessoaProcesso(parOutErro) Then
                    ' Reached only if the lookup returned True, so an error flagged there still
                    ' leaves the result False.
                    If parOutErro = True Then Exit Function

                    funExisteRepresentanteProcesso = True

                End If
            End If
        End If

        Exit Function

trataerro:

        parOutErro = True


    End Function

    ''' <summary>
    ''' Upsert keyed on cdProcesso and cdPessoa, with inIntimacao written as 1 or 0. There is no
    ''' error trap here, so exceptions reach the caller; False comes back if the SELECT fails or the
    ''' statement reports failure.
    ''' </summary>
    Public Function funAtualiza(ByVal parobjRepresentanteProcesso As RepresentanteProcessoBLL) As Boolean

        funAtualiza = False

        Dim varSql As String

        varSql = "SELECT idRepresentanteProcesso"
        varSql = varSql & " FROM RepresentanteProcesso"
        varSql = varSql & " WHERE cdProcesso = " & parobjRepresentanteProcesso.cdProcesso
        varSql = varSql & " AND cdPessoa = " & parobjRepresentanteProcesso.cdPessoa

        If glfRepresentanteProcesso.LoadFromSQL(varSql, glbDataBaseODBC) Then
            If glfRepresentanteProcesso.EOF Then
                varSql = "INSERT INTO RepresentanteProcesso "
                varSql = varSql & "(cdProcesso"
                varSql = varSql & ", cdPessoa"
                varSql = varSql & ", inIntimacao)"
                varSql = varSql & " VALUES "
                varSql = varSql & "(" & parobjRepresentanteProcesso.cdProcesso
                varSql = varSql & ", " & parobjRepresentanteProcesso.cdPessoa
                varSql = varSql & ", " & If(parobjRepresentanteProcesso.inIntimacao = True, 1, 0)
                varSql = varSql & ")"
            Else
                varSql = "UPDATE RepresentanteProcesso"
                varSql = varSql & " SET inIntimacao = " & If(parobjRepresentanteProcesso.inIntimacao = True, 1, 0)
                varSql = varSql & " WHERE idRepresentanteProcesso = " & glfRepresentanteProcesso.FieldByName("idRepresentanteProcesso").AsInteger
            End If

            ' The result becomes True only when supCreateRecordset reports True for the executed
            ' statement.
            If (Not supCreateRecordset(varSql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then

                funAtualiza = True
            End If
        End If

    End Function

#Region "IDisposable Support"

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only clears the container reference; disposing does nothing else.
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
