' Replaces the stored integration inconsistencies for one process key with a new batch, and
' deletes such rows on request. Adicionar first deletes the rows matching the first item's
' process, phase and document sequence, then inserts every item with a single multi-row INSERT
' built as SQL text. Remover matches a blank phase with IS NULL and a missing sequence as 0, which
' is how Adicionar writes those columns, so the two stay in step. Both run through
' LannoLia.supExecutaSQL on glbDataBaseODBC and throw when it returns False.
Imports System.Text
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
Public Class InconsistenciaIntegracaoSAJServico

    ''' <summary>
    ''' Only the first item's key is cleared beforehand, so items carrying a different process,
    ''' phase or sequence are inserted without any prior delete.
    ''' </summary>
    Public Shared Sub Adicionar(inconsistencias As IEnumerable(Of InconsistenciaIntegracaoSAJ))
        ' An empty batch returns before the delete, so the rows already stored are kept.
        If inconsistencias.Count = 0 Then Return

        Dim primeira = inconsistencias.First()

        ' Deleting first makes a re-run replace earlier rows instead of adding to them, and it
        ' also means that if the INSERT then fails, the earlier rows are already gone.
        Remover(primeira.Processo.Codigo, primeira.FaseIntegracao, primeira.SequenciaDocumentoProcesso)

        Dim sql As New StringBuilder()
        sql.AppendLine("INSERT INTO InconsistenciaIntegracaoSAJ
                            (
                                cdProcesso,
                                cdEnvio,
                                cdErro,
                                dsMensagem,
                                dsFaseIntegracao,
                                nrSequenciaDocumentoProcesso,
                                XML_DADOS_ENVIO,
                                XML_DADOS_RETORNO
                            )
                        VALUES")

        ' Missing numbers become NULL and a missing sequence becomes 0. Text is quoted after
        ' supDuplicaApostrofo. A blank phase or XML is written as NULL, but Mensagem becomes NULL
        ' only when it is Nothing, so an empty message is stored as ''.
        For Each inconsistencia In inconsistencias
            sql.AppendLine(String.Format("(
                                {0},
                                {1},
                                {2},
                                {3},
                                {4},
                                {5},
                                {6},
                                {7}
                            ),",
                                 inconsistencia.Processo.Codigo,
                                 If(inconsistencia.CodigoEnvio.HasValue, inconsistencia.CodigoEnvio.Value, "NULL"),
                                 If(inconsistencia.CodigoErro.HasValue, inconsistencia.CodigoErro.Value, "NULL"),
                                 If(inconsistencia.Mensagem Is Nothing, "NULL", String.Format("'{0}'", LannoLia.supDuplicaApostrofo(inconsistencia.Mensagem))),
                                 If(String.IsNullOrWhiteSpace(inconsistencia.FaseIntegracao), "NULL",
                                    String.Format("'{0}'", LannoLia.supDuplicaApostrofo(inconsistencia.FaseIntegracao))),
                                 If(inconsistencia.SequenciaDocumentoProcesso.HasValue, inconsistencia.SequenciaDocumentoProcesso.Value, "0"),
                                 If(String.IsNullOrWhiteSpace(inconsistencia.XML),
                                    "NULL",
                                     String.Format("'{0}'", LannoLia.supDuplicaApostrofo(inconsistencia.XML))),
                                 If(String.IsNullOrWhiteSpace(inconsistencia.XML_RETORNO),
                                    "NULL",
                                     String.Format("'{0}'", LannoLia.supDuplicaApostrofo(inconsistencia.XML_RETORNO)))
                              ))
        Next

        ' Each row ends with a comma plus the line break from AppendLine, so dropping both
        ' leaves the last row ending at its closing parenthesis.
        sql.Remove(sql.Length - 1 - Environment.NewLine.Length, 1 + Environment.NewLine.Length)
        ' Reached only after the delete above has already succeeded.
        If Not LannoLia.supExecutaSQL(sql.ToString(), 512, LannoLia.glbDataBaseODBC) Then
            Throw New Exception("Não foi possível incluir os registros de inconsistências da integração.")
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing makes the three-argument overload match nrSequenciaDocumentoProcesso = 0.
    ''' </summary>
    Public Shared Sub Remover(codigoProcesso As Integer, faseIntegracao As String)
        Remover(codigoProcesso, faseIntegracao, Nothing)
    End Sub

    ''' <summary>
    ''' Example: Remover(10, "", Nothing) gives WHERE cdProcesso = 10 AND dsFaseIntegracao IS NULL
    ''' AND nrSequenciaDocumentoProcesso = 0. IS NULL is used because comparing with = NULL never
    ''' matches a row.
    ''' </summary>
    Public Shared Sub Remover(codigoProcesso As Integer, faseIntegracao As String, sequenciaDocumentoProcesso As Integer?)
        Dim mensagemExcecao = "Não foi possível excluir os registros de inconsistências da integração."
        If Not LannoLia.supExecutaSQL(String.Format("DELETE FROM InconsistenciaIntegracaoSAJ
                                WHERE cdProcesso = {0}
                                    AND dsFaseIntegracao {1}
                                    AND nrSequenciaDocumentoProcesso = {2}",
                                  codigoProcesso,
                                  If(String.IsNullOrWhiteSpace(faseIntegracao), "IS NULL", String.Format("= '{0}'", LannoLia.supDuplicaApostrofo(faseIntegracao))),
                                  If(sequenciaDocumentoProcesso.HasValue, sequenciaDocumentoProcesso.Value, "0")), 512, LannoLia.glbDataBaseODBC) Then
            Throw New Exception(mensagemExcecao)
        End If
    End Sub
End Class
End Namespace
