' Reads and writes rows of the Andamento table through shared SQL helpers, all run against
' glbDataBaseODBC. A caller can first test whether a process already has an entry of a given act
' type, then take the next free sequence number for that process, and finally insert a fully
' populated record. The insert uses nrSequencia exactly as set on the object and computes nothing
' itself, so the sequence must be filled in before Adicionar is called.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA

Namespace IXRORA.Negocio
Public Class AndamentoServico

    ''' <summary>
    ''' Returns True when at least one Andamento row matches both the process code and the act
    ''' type's GetValue; TOP 1 1 stops at the first match, so duplicate entries do not change the
    ''' result.
    ''' </summary>
    Public Shared Function VerificarSeExisteAndamento(codigoProcesso As Integer, ato As TipoAto) As Boolean

        Return supExisteSQL(String.Format("SELECT TOP 1 1 FROM Andamento WHERE cdProcesso = {0} AND inTipoAto = {1}", codigoProcesso, ato.GetValue), 512, glbDataBaseODBC)

    End Function

    ''' <summary>
    ''' MAX over no rows gives NULL, which COALESCE turns into 0. A process with no entries
    ''' therefore gets 1, and one whose highest nrSequencia is 7 gets 8. The value is read back
    ''' through the ProximaSequencia column alias.
    ''' </summary>
    Public Shared Function ObterProximaSequencia(codigoProcesso As Integer) As Integer

        Return supValorSQL(String.Format("SELECT COALESCE(MAX(nrSequencia), 0) + 1 AS ProximaSequencia FROM Andamento WHERE cdProcesso = {0}", codigoProcesso), 512, glbDataBaseODBC, "ProximaSequencia", 1)

    End Function

    Public Shared Sub Adicionar(andamento As Andamento)

        ' Only a missing record is rejected here. Processo and Fase are used without checks below,
        ' so either being Nothing fails with a null reference before any SQL runs.
        If andamento Is Nothing Then Throw New Exception("Não foi possível adicionar registro de andamento pois os dados estão vazios.")

        ' Empty or whitespace text columns become NULL; other text goes through
        ' supDuplicaApostrofo inside single quotes. Nullable numbers become their value or NULL,
        ' TipoArquivamento is quoted, and TipoAto goes in as its GetValue. Date placeholders carry
        ' no quotes, so ConvertDateTimeToDatabaseFormat must yield a complete SQL literal.
        Dim sucesso = supExecutaSQL(String.Format("INSERT INTO Andamento (
                        cdProcesso,
                        nrSequencia,
                        cdFase,
                        dtTerminoFase,
                        dtInicioFase,
                        nmDestinoRemessa,
                        qtPrazofase,
                        dsTextoFase,
                        nrMaco,
                        inTipoArquivamento,
                        dsObservacaofase,
                        nmSetorServentia,
                        dtPublicacao,
                        nrFolhasDO,
                        dtAtoJuiz,
                        inTipoAto,
                        dtUltimoMovimento
                    ) VALUES (
                        {0},
                        {1},
                        {2},
                        {3},
                        {4},
                        {5},
                        {6},
                        {7},
                        {8},
                        {9},
                        {10},
                        {11},
                        {12},
                        {13},
                        {14},
                        {15},
                        {16}
                    )",
                                                    andamento.Processo.Codigo,
                                                    andamento.Sequencia,
                                                    andamento.Fase.Codigo,
                                                    andamento.DataTermino.ConvertDateTimeToDatabaseFormat,
                                                    andamento.DataInicio.ConvertDateTimeToDatabaseFormat,
                                                    If(String.IsNullOrWhiteSpace(andamento.DestinoRemessa), "NULL", String.Format("'{0}'", supDuplicaApostrofo(andamento.DestinoRemessa))), 'nmDestinoRemessa
                                                    If(andamento.Prazo.HasValue, andamento.Prazo, "NULL"),
                                                    If(String.IsNullOrWhiteSpace(andamento.Descricao), "NULL", String.Format("'{0}'", supDuplicaApostrofo(andamento.Descricao))), 'dsTextoFase
                                                    If(andamento.Maco.HasValue, andamento.Maco, "NULL"),
                                                    If(andamento.TipoArquivamento.HasValue, String.Format("'{0}'", andamento.TipoArquivamento), "NULL"),
                                                    If(String.IsNullOrWhiteSpace(andamento.Observacao), "NULL", String.Format("'{0}'", supDuplicaApostrofo(andamento.Observacao))), 'dsObservacaofase
                                                    If(String.IsNullOrWhiteSpace(andamento.SetorServentia), "NULL", String.Format("'{0}'", supDuplicaApostrofo(andamento.SetorServentia))), 'nmSetorServentia
                                                    andamento.DataPublicacao.ConvertDateTimeToDatabaseFormat,
                                                    If(andamento.FolhaDiarioOficial.HasValue, andamento.FolhaDiarioOficial, "NULL"),
                                                    andamento.DataAtoJuiz.ConvertDateTimeToDatabaseFormat,
                                                    If(andamento.TipoAto.HasValue, andamento.TipoAto.Value.GetValue, "NULL"),
                                                    andamento.DataUltimoMovimento.ConvertDateTimeToDatabaseFormat),
                                                    512, glbDataBaseODBC)

        ' A False result from supExecutaSQL becomes an exception, so the sub either inserts the
        ' row or throws.
        If Not sucesso Then Throw New Exception("Não foi possível adicionar registros de andamento do processo.")

    End Sub

End Class
End Namespace
