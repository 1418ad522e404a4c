' Writes one shipment record to table Envio from an Envio object, inserting through an empty
' dynaset recordset.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class EnvioServico

        ''' <summary>
        ''' Records the shipment (table Envio). It counts no dívida avulsa and no executados, and its documents are
        ''' marked as not issued.
        ''' </summary>
        Public Shared Sub Adicionar(envio As Envio)
            If envio Is Nothing Then Throw New Exception("Não foi possível registrar o envio pois os dados estão vazios.")

            Dim rs As DAORecordset = Nothing
            ' WHERE 1 = 0 reads no rows but still gives an updatable recordset with the table's
            ' columns for AddNew.
            If Not supCreateRecordset("SELECT * FROM Envio WHERE 1 = 0", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, rs) Then
                Throw New Exception("Não foi possível registrar o envio.")
            End If

            rs.AddNew()
            ' cdEnvio is not generated here; the caller supplies it in envio.Codigo, along with
            ' the range of process codes and the counts.
            rs("cdEnvio").Value = envio.Codigo
            rs("cdInicialProcesso").Value = envio.CodigoProcessoInicial
            rs("cdFinalProcesso").Value = envio.CodigoProcessoFinal
            rs("dtEnvio").Value = envio.Data
            rs("qtDividaAvulsa").Value = 0
            rs("qtCertidoes").Value = envio.QuantidadeCertidoes
            rs("qtProcessos").Value = envio.QuantidadeProcessos
            rs("qtExecutados").Value = 0
            rs("inDocumentosEmitidos").Value = "N"
            rs.Update(1, False)
            rs.Close()
        End Sub
    End Class
End Namespace
