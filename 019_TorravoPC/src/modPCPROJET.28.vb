' Sets up SQL Server logging for the SAJ integration, but only for one municipality, recognised by
' the value of glbNmPrefeitura. Five statements run in sequence through supCreateRecordset, each
' built in the shared glbSQL: two log-table creates, a trigger drop, the trigger create and its
' enable. The first call that returns False ends the routine, so the later steps are skipped.
' Repeated runs leave the tables alone once they exist, while the trigger is dropped and rebuilt
' on every run.
Imports PrilaLio
Imports LannoLia.modSUTRATAERRO
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modSURelatorio
Imports VBLibrary
Imports System.Data.SqlClient
Imports DRAVIREL.Integracao.DTO.ProcessoReferenciaDTO
Imports DRAVIREL.Integracao.Contracts
Imports IXRORA.Controlador
Imports System.ServiceModel
Partial Module modPCPROJET

    ''Global Nome Prefeitura Padrão

    Private Sub subGravaLOGSAJ()

        ' Trim and UCase make the comparison ignore surrounding spaces and letter case, so a
        ' padded or lower-case spelling of the name still matches.
        Dim strNomePfr As String = UCase(glbNmPrefeitura.Value.Trim())

        If (strNomePfr = "PREFEITURA MUNICIPAL DE VELVAREN") Then
            'Tabela LOG_SAJ_XML

            glbSQL = "IF NOT EXISTS ("
            glbSQL = glbSQL & " SELECT * FROM sys.objects"
            glbSQL = glbSQL & " WHERE object_id = OBJECT_ID(N'dbo.LOG_SAJ_XML'))"
            glbSQL = glbSQL & " BEGIN"
            glbSQL = glbSQL & "  CREATE TABLE LOG_SAJ_XML (cdProcesso BIGINT, cdEnvio BIGINT, dsXmlEnvio xml, dsXmlResposta xml, dtAtual datetime);"
            glbSQL = glbSQL & " END;"

            ' If this call returns False the routine stops here, so neither the second table nor
            ' the trigger is touched.
            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

            'Tabela LOG_SAJ_InconsistenciaIntegracaoSAJ
            glbSQL = "IF NOT EXISTS ("
            glbSQL = glbSQL & " SELECT * FROM sys.objects"
            glbSQL = glbSQL & " WHERE object_id = OBJECT_ID(N'dbo.LOG_SAJ_InconsistenciaIntegracaoSAJ'))"
            glbSQL = glbSQL & " BEGIN"
            glbSQL = glbSQL & "  CREATE TABLE LOG_SAJ_InconsistenciaIntegracaoSAJ"
            glbSQL = glbSQL & "  (cdInconsistencia INTEGER NULL,cdProcesso INTEGER NULL,cdEnvio INTEGER NULL,cdErro SMALLINT NULL,"

            glbSQL = glbSQL & "  dsMensagem NVARCHAR(MAX) NULL,XML_DADOS_ENVIO XML NULL,XML_DADOS_RETORNO XML NULL,"
            glbSQL = glbSQL & "  dsFaseIntegracao VARCHAR(100) NULL, nrSequenciaDocumentoProcesso INT NULL);"
            glbSQL = glbSQL & " END;"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

            'Trigger
            glbSQL = "IF OBJECT_ID ('TGR_LOG_SAJ_InconsistenciaIntegracaoSAJ', 'TR') IS NOT NULL  "
            ' Dropping first lets the CREATE TRIGGER below succeed on every run, since it fails
            ' when a trigger of that name already exists.
            glbSQL = glbSQL & " DROP TRIGGER TGR_LOG_SAJ_InconsistenciaIntegracaoSAJ;"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

            ' Executed on its own because SQL Server requires CREATE TRIGGER to be the first
            ' statement in its batch.
            glbSQL = "CREATE TRIGGER [dbo].[TGR_LOG_SAJ_InconsistenciaIntegracaoSAJ]"
            glbSQL = glbSQL & " ON [dbo].[InconsistenciaIntegracaoSAJ] FOR INSERT AS"
            glbSQL = glbSQL & " BEGIN"
            glbSQL = glbSQL & " INSERT INTO LOG_SAJ_InconsistenciaIntegracaoSAJ("
            glbSQL = glbSQL & " cdInconsistencia,cdProcesso,cdEnvio,cdErro,"
            glbSQL = glbSQL & " dsMensagem,XML_DADOS_ENVIO,XML_DADOS_RETORNO,"
            glbSQL = glbSQL & " dsFaseIntegracao,nrSequenciaDocumentoProcesso)"
            ' Reads every row of the inserted pseudo-table, so a multi-row insert logs each row,
            ' copied column for column.
            glbSQL = glbSQL & " SELECT cdInconsistencia,cdProcesso,cdEnvio,"
            glbSQL = glbSQL & " cdErro,dsMensagem,XML_DADOS_ENVIO,XML_DADOS_RETORNO,"
            glbSQL = glbSQL & " dsFaseIntegracao,nrSequenciaDocumentoProcesso"
            glbSQL = glbSQL & " FROM inserted i END"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

            glbSQL = "ALTER TABLE [dbo].[InconsistenciaIntegracaoSAJ] ENABLE TRIGGER [TGR_LOG_SAJ_InconsistenciaIntegracaoSAJ]"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub

        End If

    End Sub

End Module
