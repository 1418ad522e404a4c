' Inserts federation units and looks them up by name or abbreviation in the UnidadeFederacao
' table. The insert goes through glbDataBaseODBC while the lookups use glbDatabase. The insert
' reports failure by returning False, whereas the lookups throw.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class UnidadeFederacaoServico

    ''' <summary>
    ''' Any exception, including the one thrown below, ends as False, so Err.Description never
    ''' reaches the caller.
    ''' </summary>
    Public Shared Function Adicionar(dUf As UnidadeFederacao) As Boolean
        Try
            ' glbSQL is shared LannoLia state that is overwritten here.
            glbSQL = "INSERT INTO UnidadeFederacao(sgUf,nmUf) "
            glbSQL += String.Format("VALUES ('{0}','{1}' )", supDuplicaApostrofo(dUf.Sigla), supDuplicaApostrofo(dUf.Nome))

            If Not supExecutaSQL(glbSQL, 512, glbDataBaseODBC) Then
                Throw New Exception(Err.Description)
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Public Shared Function ObterPeloNome(dsNome As String) As UnidadeFederacao
        Dim unidadeFederacao As UnidadeFederacao = Nothing

        Dim sql = String.Format("SELECT top 1 * FROM UnidadeFederacao WHERE nmUf = '{0}'", supDuplicaApostrofo(dsNome))
        Dim rs As DAORecordset = Nothing
        ' The generic message is used when Err.Description is blank after a failed query.
        If Not supConsultaSQL(sql, 512, glbDatabase, rs) Then
            If String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Unidade de Federacao.")
            Else
                Throw New Exception(Err.Description)
            End If
        Else
            ' No match returns Nothing. With duplicate names, top 1 picks a single row.
            If Not rs.EOF Then
                unidadeFederacao = New UnidadeFederacao With {
                    .Sigla = rs("sgUf").Value,
                    .Nome = rs("nmUf").Value
                }
            End If
        End If

        Return unidadeFederacao
    End Function

    ''' <summary>
    ''' Works like ObterPeloNome, but matches the sgUf column.
    ''' </summary>
    Public Shared Function ObterPelaSigla(dsSigla As String) As UnidadeFederacao
        Dim unidadeFederacao As UnidadeFederacao = Nothing

        Dim sql = String.Format("SELECT top 1 * FROM UnidadeFederacao WHERE sgUf = '{0}'", supDuplicaApostrofo(dsSigla))
        Dim rs As DAORecordset = Nothing
        If Not supConsultaSQL(sql, 512, glbDatabase, rs) Then
            If String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Unidade de Federacao.")
            Else
                Throw New Exception(Err.Description)
            End If
        Else
            If Not rs.EOF Then
                unidadeFederacao = New UnidadeFederacao With {
                    .Sigla = rs("sgUf").Value,
                    .Nome = rs("nmUf").Value
                }
            End If
        End If

        Return unidadeFederacao
    End Function

End Class
End Namespace
