' Inserts a batch of certidão events into OcorrenciaCertidao through a single dynaset recordset,
' opened once and closed after the last row.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class OcorrenciaCertidaoServico

        ''' <summary>
        ''' Records the events of the certidões (table OcorrenciaCertidao).
        ''' </summary>
        Public Shared Sub Adicionar(ocorrencias As IEnumerable(Of OcorrenciaCertidao))
            Dim rs As DAORecordset = Nothing
            If Not supCreateRecordset("SELECT * FROM OcorrenciaCertidao WHERE 1 = 0", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, rs) Then
                Throw New Exception("Não foi possível registrar as ocorrências das certidões.")
            End If

            ' Each event gets its own AddNew and Update, so a failure midway leaves the earlier
            ' rows written. An empty sequence inserts nothing, and a Nothing sequence throws here
            ' after the recordset is open.
            For Each ocorrencia In ocorrencias
                rs.AddNew()
                rs("dtInclusao").Value = ocorrencia.DataInclusao
                rs("dtAnoCertidao").Value = ocorrencia.AnoCertidao
                rs("nrCertidao").Value = ocorrencia.NumeroCertidao
                ' The four optional fields are assigned only when present, leaving their columns
                ' unset otherwise.
                If ocorrencia.AnoDistribuicao.HasValue Then rs("anDistribuicao").Value = ocorrencia.AnoDistribuicao.Value
                If ocorrencia.CodigoProcesso.HasValue Then rs("cdProcesso").Value = ocorrencia.CodigoProcesso.Value
                If ocorrencia.Data.HasValue Then rs("dtOcorrencia").Value = ocorrencia.Data.Value
                If ocorrencia.NumeroDistribuicao IsNot Nothing Then rs("nrDistribuicao").Value = ocorrencia.NumeroDistribuicao
                rs("cdOcorrencia").Value = ocorrencia.Codigo
                rs("dsOcorrencia").Value = ocorrencia.Descricao
                rs("inMovimento").Value = CStr(ocorrencia.Movimento)
                rs.Update(1, False)
            Next
            rs.Close()
        End Sub
    End Class
End Namespace
