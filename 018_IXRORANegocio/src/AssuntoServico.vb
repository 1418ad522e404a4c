' Loads one Assunto by its three-part key (area, action type, subject code) and maps the row into
' domain objects. The query joins TipoAcao to read cdClasseSAJ. The method returns Nothing when
' the subject code is not positive or no row matches, and throws when the query itself fails.
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class AssuntoServico

        Public Shared Function Carregar(ByVal codigoArea As Short, ByVal codigoTipoAcao As Short, ByVal codigoAssunto As Short) As Assunto
            Dim novoAssunto As Assunto = Nothing

            ' A zero or negative subject code skips the database entirely, so callers get Nothing,
            ' not an exception.
            If codigoAssunto > 0 Then
                ' The codes are Short values formatted straight into the SQL. The join must match
                ' both cdTipoAcao and cdArea, so a TipoAcao row from another area is never picked
                ' up.
                Dim sql As String = String.Format("SELECT A.*, TA.cdClasseSAJ
                        FROM Assunto A 
                            INNER JOIN TipoAcao TA ON TA.cdTipoAcao = A.cdTipoAcao
                                   AND TA.cdArea = A.cdArea
                        WHERE A.cdAssunto = {0}
                        AND A.cdTipoAcao = {1}
                        AND A.cdArea = {2}", codigoAssunto, codigoTipoAcao, codigoArea)

                Dim rsAssunto As DAORecordset = Nothing

                If supConsultaSQL(sql, 512, glbDataBaseODBC, rsAssunto) = False Then
                    Throw New Exception("Não foi possível carregar os dados do Órgão.")
                End If

                ' Only the first row is read. The WHERE clause fixes all three key columns, so a
                ' match is expected to be unique.
                If Not rsAssunto.EOF Then
                    ' TipoAcao and Area are filled with codes only, not full records. A NULL
                    ' cdClasseSAJ or cdAssuntoSAJ leaves ClasseSAJ or AssuntoSAJ as Nothing, so
                    ' callers must check them before use.
                    novoAssunto = New Assunto With {
                        .Codigo = codigoAssunto,
                        .Descricao = rsAssunto("dsAssunto").Value,
                        .TipoAcao = New TipoAcao With {
                            .Codigo = rsAssunto("cdTipoAcao").Value,
                            .Area = New Area With {
                                .Codigo = rsAssunto("cdArea").Value
                            },
                            .ClasseSAJ = If(supIsNull(rsAssunto("cdClasseSAJ")) = False, New SAJClasse With {
                                .Codigo = rsAssunto("cdClasseSAJ").Value
                            }, Nothing)
                        },
                        .AssuntoSAJ = If(supIsNull(rsAssunto("cdAssuntoSAJ")) = False, New SAJAssunto With {
                            .Codigo = rsAssunto("cdAssuntoSAJ").Value
                        }, Nothing)
                    }
                End If

                rsAssunto.Close()
            End If

            Return novoAssunto
        End Function
    End Class
End Namespace
