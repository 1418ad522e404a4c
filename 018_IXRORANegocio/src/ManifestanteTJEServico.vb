' Loads the TJE manifestants of one person by querying TJE_Manifestante by cdPessoa and mapping
' each row. A non-positive code returns an empty list without querying, and a failed query throws.
' The Finally closes the recordset even when mapping a row throws.
Imports IXRORA.Dominio
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class ManifestanteTJEServico

    Public Shared Function Carregar(codigoPessoa As Integer) As List(Of TJEManifestante)
        Dim manifestantes = New List(Of TJEManifestante)

        If codigoPessoa <= 0 Then Return manifestantes

        Dim sql = String.Format("SELECT * FROM TJE_Manifestante WHERE cdPessoa = {0}", codigoPessoa)
        Dim rs As DAORecordset = Nothing
        If Not LannoLia.supConsultaSQL(sql, 512, LannoLia.glbDataBaseODBC, rs) Then
            Throw New Exception("Não foi possível carregar os dados de Manifestantes do TJE.")
        Else
            Try
            While Not rs.EOF
                ' The Pessoa holds only its code, so no other person data is loaded.
                manifestantes.Add(New TJEManifestante With {
                        .Codigo = rs("idManifestante").Value,
                        .Pessoa = New Pessoa With {.Codigo = codigoPessoa},
                        .Identificador = rs("ideManifestante").Value,
                        .Senha = rs("dsSenhaManifestante").Value
                    })

                rs.MoveNext()
            End While

            Finally
                rs.Close()
            End Try
        End If

        Return manifestantes
    End Function

End Class
End Namespace
