' Applies schema changes to the application's SQL database, with one public function for each
' target version that returns True when every statement succeeded. Each function builds its
' statement in the shared glbSQL variable and runs it through supCreateRecordset against the
' shared glbDatabase, glbDataBaseODBC and glbPlataforma connection. It jumps to its own error
' label on the first failing statement. The two newest steps wrap their statements in
' supBeginTrans and supCommitTrans, while the older ones run each statement on its own.
' funAteraTabelaZerada writes VERSAO_ATUAL into the ZERADA table.
Imports VB = Microsoft.VisualBasic
Imports VBA = Microsoft.VisualBasic.Strings
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports VBLibrary.DAOWrapper
Imports VBLibrary.ADOWrapper

Imports VBLibrary.DlgLib

Imports TORRAVO.Utils

Partial Module modPCPROJET

    ''' <summary>
    ''' Removes the Bairro and Logradouro foreign keys and indexes from Cadastro inside one
    ''' transaction. Every statement is guarded by an IF EXISTS lookup in sys.foreign_keys or
    ''' sys.indexes, so running it again, or on a database that never had these objects, is a no-op
    ''' rather than an error.
    ''' </summary>
    Public Function funAlteraBase5150102() As Boolean

        On Error GoTo funAlteraBase5150102_Erro

        ' The transaction opened here is committed only after all four drops succeed; any failing
        ' call jumps to the handler before supCommitTrans is reached.
        Call supBeginTrans

        ' The check matches on both the constraint name and its parent table Cadastro, so a
        ' constraint with the same name on another table is left alone.
        glbSQL = "IF EXISTS (SELECT * FROM sys.foreign_keys WHERE object_id = OBJECT_ID(N'[dbo].[FK_Bairro_Cadastro]')"
        glbSQL = glbSQL & " AND parent_object_id = OBJECT_ID(N'[dbo].[Cadastro]'))"
        glbSQL = glbSQL & " ALTER TABLE [dbo].[Cadastro] DROP CONSTRAINT [FK_Bairro_Cadastro]"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo funAlteraBase5150102_Erro
        End If

        glbSQL = "IF  EXISTS (SELECT * FROM sys.foreign_keys WHERE object_id = OBJECT_ID(N'[dbo].[FK_Logradouro_Cadastro]')"
        glbSQL = glbSQL & " AND parent_object_id = OBJECT_ID(N'[dbo].[Cadastro]'))"
        glbSQL = glbSQL & " ALTER TABLE [dbo].[Cadastro] DROP CONSTRAINT [FK_Logradouro_Cadastro]"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo funAlteraBase5150102_Erro
        End If

        ' Indexes are looked up by table object_id plus index name, because index names in
        ' sys.indexes are only unique per table.
        glbSQL = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[Cadastro]') AND name = N'I_Cadastro_Bairro')"
        glbSQL = glbSQL & " DROP INDEX [I_Cadastro_Bairro] ON [dbo].[Cadastro] WITH ( ONLINE = OFF )"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo funAlteraBase5150102_Erro
        End If

        glbSQL = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[Cadastro]') AND name = N'I_Cadastro_Logradouro')"
        glbSQL = glbSQL & " DROP INDEX [I_Cadastro_Logradouro] ON [dbo].[Cadastro] WITH ( ONLINE = OFF )"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo funAlteraBase5150102_Erro
        End If

        Call supCommitTrans

        funAlteraBase5150102 = True

        Exit Function

' Shared handler shape used by every migration here: restore the default mouse pointer, then let
' supVerificaErro classify Err. A result of 1 retries the failing statement with Resume, 2 calls
' supLimpaForm, and anything else falls through, so the function returns its default False.
funAlteraBase5150102_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds the SAJ integration schema: new ParametroSAJ columns, lookup and link tables, and a
    ''' bigint primary key on Envio.cdEnvio referenced from Processo. It then backfills
    ''' SAJ_Integracao. The order of the statements follows the dependencies between the objects
    ''' they create.
    ''' </summary>
    Public Function funAlteraBase5150101() As Boolean

        On Error GoTo funAlteraBase5150101_Erro

        ' supTrataDependenciaTabela is called for cdEnvio on both Processo and Envio before the
        ' transaction starts, ahead of the later statements that change that column's type on both
        ' tables.
        If Not supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "Processo", "cdEnvio", 2) Then
            GoTo funAlteraBase5150101_Erro
        End If

        If Not supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "Envio", "cdEnvio", 2) Then
            GoTo funAlteraBase5150101_Erro
        End If

        Call supBeginTrans

        'Parâmetros do SAJ
        glbSQL = "ALTER TABLE ParametroSAJ ADD cdFasePeticaoIntermediaria     SMALLINT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSAJ ADD cdFaseIntimacao          SMALLINT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSAJ ADD cdProcuradorPadrao          INT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' With NOT NULL plus a default, SQL Server fills the new column with 'N' on every existing
        ' ParametroSAJ row, so the ALTER succeeds on a non-empty table. The CDA flag below relies
        ' on the same behaviour.
        glbSQL = "ALTER TABLE ParametroSAJ ADD inSelecionarCertificadoPeticao CHAR(1) NOT NULL Default 'N'"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSAJ ADD inSelecionarCertificadoCDA     CHAR(1) NOT NULL Default 'N'"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSAJ ADD cdCompromisso SMALLINT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' These constraints are added only after the columns they use, since SQL Server rejects a
        ' foreign key on a column that does not exist yet.
        glbSQL = "ALTER TABLE ParametroSAJ ADD CONSTRAINT FK_ParamSAJ_FasePetIntermediaria"
        glbSQL = glbSQL & " FOREIGN KEY (cdFasePeticaoIntermediaria) REFERENCES Fase(cdFase)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSAJ ADD CONSTRAINT FK_ParamSAJ_FaseIntimacao"
        glbSQL = glbSQL & " FOREIGN KEY (cdFaseIntimacao) REFERENCES Fase(cdFase)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        'SAJ_TipoDiversa
        glbSQL = "CREATE TABLE SAJ_TipoDiversa ("
        glbSQL = glbSQL & "cdTipoDiversa INT NOT NULL,"
        glbSQL = glbSQL & "nmTipoDiversa varchar(255) NOT NULL,"
        glbSQL = glbSQL & "Primary Key(cdTipoDiversa)"
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "CREATE TABLE SAJ_TipoDocumento ("
        glbSQL = glbSQL & "  cdTipoDocumentoSAJ INT          NOT NULL,"
        glbSQL = glbSQL & "  nmTipoDocumentoSAJ VARCHAR(255) NOT NULL,"
        glbSQL = glbSQL & "  PRIMARY KEY(cdTipoDocumentoSAJ)"
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' This table has no primary key, and all its columns are nullable.
        glbSQL = "CREATE TABLE SAJTipoDiversa_FDFormataDocumento ("
        glbSQL = glbSQL & "  cdTipoDiversa   INT,"
        glbSQL = glbSQL & "  cdTipoDocumento SMALLINT,"
        glbSQL = glbSQL & "  nrDocumento     SMALLINT,"
        glbSQL = glbSQL & "  nrSequencia     SMALLINT,"
        glbSQL = glbSQL & "  CONSTRAINT FK_TpDiversaFormataDoc_SAJTipoDiversa"
        glbSQL = glbSQL & "     FOREIGN KEY (cdTipoDiversa) REFERENCES SAJ_TipoDiversa(cdTipoDiversa)"
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' The index on Processo.cdEnvio is dropped first because SQL Server refuses ALTER COLUMN
        ' on a column that an index depends on. The type change two statements below would fail
        ' without this drop.
        glbSQL = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[Processo]') AND name = N'I_Processo_Envio')"
        glbSQL = glbSQL & " DROP INDEX [I_Processo_Envio] ON [dbo].[Processo] WITH ( ONLINE = OFF )"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' Envio.cdEnvio is made bigint NOT NULL before the primary key is added, because
        ' primary-key columns must not allow NULL.
        glbSQL = "ALTER TABLE Envio ALTER COLUMN cdEnvio bigint NOT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE Envio ADD CONSTRAINT I_Envio_PK PRIMARY KEY (cdEnvio)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' Processo.cdEnvio is widened to bigint but stays nullable, so processes without a
        ' shipment keep NULL. The matching type lets the foreign key below reference
        ' Envio.cdEnvio.
        glbSQL = "ALTER TABLE Processo ALTER COLUMN cdEnvio bigint NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' WITH CHECK makes SQL Server validate every existing Processo.cdEnvio against Envio. The
        ' statement fails if any non-null value has no matching Envio row, and the failure sends
        ' control to the error handler.
        glbSQL = "ALTER TABLE [dbo].[Processo]  WITH CHECK ADD  CONSTRAINT [FK_Envio_Processo] FOREIGN KEY([cdEnvio])"
        glbSQL = glbSQL & " References [dbo].[Envio]([cdEnvio])"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "CREATE TABLE SAJ_Integracao ("
        ' IDENTITY(1,1) lets the server number the rows, so the backfill INSERT further down
        ' supplies only cdProcesso and cdStatusPetIni.
        glbSQL = glbSQL & "  cdIntegracaoSAJ   BIGINT    NOT NULL IDENTITY(1,1),"
        glbSQL = glbSQL & "  cdProcesso        INT       NOT NULL,"
        glbSQL = glbSQL & "  cdStatusPetIni    SMALLINT  NULL,"
        glbSQL = glbSQL & "  cdStatusPetInt    SMALLINT  NULL,"
        glbSQL = glbSQL & "  cdStatusIntimacao SMALLINT  NULL,"
        glbSQL = glbSQL & "  PRIMARY KEY (cdIntegracaoSAJ)"
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' This table needs Envio's new primary key, DocumentoProcesso's (cdProcesso, nrSequencia)
        ' key and SAJ_TipoDiversa to exist, which is why it is created only after all three.
        glbSQL = "CREATE TABLE SAJ_PetIntermediaria ("
        glbSQL = glbSQL & "  cdPetIntermediariaSAJ BIGINT    NOT NULL IDENTITY(1,1),"
        glbSQL = glbSQL & "  cdProcesso            INT       NOT NULL,"
        glbSQL = glbSQL & "  nrSequenciaDoc        INT       NOT NULL,"
        glbSQL = glbSQL & "  cdEnvio               BIGINT    NULL,"
        glbSQL = glbSQL & "  cdStatus              SMALLINT  NOT NULL,"
        glbSQL = glbSQL & "  cdTipoDiversa         INT       NOT NULL,"
        glbSQL = glbSQL & "  dsProtocolo         VARCHAR(15) NULL,"
        glbSQL = glbSQL & "  dtHoraProtocolo       DATETIME  NULL,"
        glbSQL = glbSQL & "  PRIMARY KEY (cdPetIntermediariaSAJ),"
        glbSQL = glbSQL & "  CONSTRAINT FK_SAJIntegracao_Envio     "
        glbSQL = glbSQL & "     FOREIGN KEY (cdEnvio) REFERENCES Envio(cdEnvio),"
        glbSQL = glbSQL & "  CONSTRAINT FK_SAJIntegracao_Documento"
        glbSQL = glbSQL & "     FOREIGN KEY (cdProcesso, nrSequenciaDoc) REFERENCES DocumentoProcesso(cdProcesso, nrSequencia),"
        glbSQL = glbSQL & "  CONSTRAINT FK_SAJIntegracao_TipoDiversa"
        glbSQL = glbSQL & "     FOREIGN KEY (cdTipoDiversa) REFERENCES SAJ_TipoDiversa(cdTipoDiversa)"
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' The two DocumentoProcesso columns are nullable, so existing documents need no values.
        ' Their foreign keys are added afterwards, once SAJ_TipoDocumento and SAJ_PetIntermediaria
        ' exist.
        glbSQL = "ALTER TABLE DocumentoProcesso ADD cdTipoDocumentoSAJ INT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE DocumentoProcesso ADD cdPetIntermediariaSAJ BIGINT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE DocumentoProcesso ADD CONSTRAINT FK_DocumentoProcesso_SAJTipoDocumento"
        glbSQL = glbSQL & " FOREIGN KEY (cdTipoDocumentoSAJ) REFERENCES SAJ_TipoDocumento(cdTipoDocumentoSAJ)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE DocumentoProcesso ADD CONSTRAINT FK_DocumentoProcesso_SAJPetIntermediaria"
        glbSQL = glbSQL & " FOREIGN KEY (cdPetIntermediariaSAJ) REFERENCES SAJ_PetIntermediaria(cdPetIntermediariaSAJ)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        'InconsistenciaIntegracaoSAJ
        glbSQL = "ALTER TABLE InconsistenciaIntegracaoSAJ ADD dsFaseIntegracao VARCHAR(100) NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        glbSQL = "ALTER TABLE InconsistenciaIntegracaoSAJ ADD nrSequenciaDocumentoProcesso INT NULL"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' The UPDATE has no WHERE clause, so every existing InconsistenciaIntegracaoSAJ row, all
        ' recorded before the new column existed, is labelled 'Pet. Inicial'.
        glbSQL = "UPDATE InconsistenciaIntegracaoSAJ SET dsFaseIntegracao = 'Pet. Inicial'"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        'Preenche a tabela Saj_Integracao a partir dos processos distribuídos enviados ao SAJ
        glbSQL = "INSERT INTO SAJ_Integracao (cdProcesso, cdStatusPetIni)"
        ' Each selected row is inserted with cdStatusPetIni = 1. The other status columns stay
        ' NULL. Because of the inner join, a process gets one row for each Andamento row meeting
        ' the conditions; for example, a process with two Andamento rows where inTipoAto = 5
        ' yields two inserts.
        glbSQL = glbSQL & " SELECT p.cdProcesso, 1 FROM Processo p"
        glbSQL = glbSQL & "     INNER JOIN Andamento a"
        glbSQL = glbSQL & "        ON a.cdProcesso = p.cdProcesso"
        glbSQL = glbSQL & " WHERE cdEnvio IS NOT NULL"
        glbSQL = glbSQL & "   AND inRejeitadoTJ = 'N' "
        glbSQL = glbSQL & "   AND nrDistribuicao IS NOT NULL "
        glbSQL = glbSQL & "   AND inTipoAto = 5"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5150101_Erro
        End If

        ' Commit only happens after every DDL statement and both data updates have succeeded.
        Call supCommitTrans

        funAlteraBase5150101 = True

        Exit Function

funAlteraBase5150101_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Stamps the ZERADA table with VERSAO_ATUAL. With no On Error statement, any exception raised
    ''' here propagates to the caller instead of being handled locally.
    ''' </summary>
    Public Function funAteraTabelaZerada() As Boolean

        funAteraTabelaZerada = False

        glbSQL = "UPDATE ZERADA SET nrVersao = " & VERSAO_ATUAL
        ' Not turns a successful (True) call into False, which equals 0 when compared with the
        ' integer, so the function returns True exactly when supCreateRecordset reported success.
        If (Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then
            funAteraTabelaZerada = True
        End If

    End Function

    ''' <summary>
    ''' The body only sets the result to True, so this version makes no database changes, and the
    ''' error label is reached only through an exception.
    ''' </summary>
    Public Function funAlteraBase5120100() As Boolean

        On Error GoTo funAlteraBase5120100_Erro

        funAlteraBase5120100 = True

        Exit Function

funAlteraBase5120100_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Creates ProcessosJuntados, adds two ParametroSistema flags set to 0, and rebuilds the
    ''' database function through FunCriaFuncaoBancoSQL. No transaction is opened, so each statement
    ''' takes effect on its own as it runs.
    ''' </summary>
    Public Function funAlteraBase5110200() As Boolean

        On Error GoTo funAlteraBase5110200_Erro

        funAlteraBase5110200 = False

        'Criação da tabela ProcessosJuntados
        glbSQL = "CREATE TABLE ProcessosJuntados( "
        glbSQL = glbSQL & " cdProcessoPrincipal INTEGER NOT NULL,"
        glbSQL = glbSQL & " cdProcessoJuntado  INTEGER NOT NULL,"
        glbSQL = glbSQL & " IdTipoJuntada VARCHAR(2) NULL,"
        glbSQL = glbSQL & " DtJuntada DATETIME NULL,"
        ' The composite primary key allows each pair of principal and joined process only once.
        ' Both columns reference Processo, so the two processes must already exist.
        glbSQL = glbSQL & " Constraint PK_ProcessosJuntados "
        glbSQL = glbSQL & "    PRIMARY KEY (cdProcessoPrincipal, cdProcessoJuntado), "
        glbSQL = glbSQL & " Constraint FK_ProcJunt_ProcPrincipal "
        glbSQL = glbSQL & "    FOREIGN KEY (cdProcessoPrincipal) REFERENCES Processo(cdProcesso),"
        glbSQL = glbSQL & " Constraint FK_ProcJunt_ProcJuntado "
        glbSQL = glbSQL & "    FOREIGN KEY (cdProcessoJuntado) REFERENCES Processo(cdProcesso) "
        glbSQL = glbSQL & " ) "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5110200_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN idAlteraNrDistribuicao SMALLINT"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5110200_Erro
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN idAlteraCamposProcesso SMALLINT"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5110200_Erro
        End If

        ' Without a WHERE clause, every ParametroSistema row gets both new flags set to 0, so
        ' existing rows hold 0 rather than NULL.
        glbSQL = "UPDATE ParametroSistema Set idAlteraNrDistribuicao = 0, idAlteraCamposProcesso = 0"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5110200_Erro
        End If

        'Atualização da função pra trazer processos juntados
        If Not FunCriaFuncaoBancoSQL() Then
            GoTo funAlteraBase5110200_Erro
        End If

        ' Return True leaves before the error label, so the handler runs only when a statement
        ' fails or an exception is raised.
        Return True

funAlteraBase5110200_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds a nullable nrDistribuicao column to AcordoValores. Its single failure path jumps to the
    ''' label defined just below.
    ''' </summary>
    Public Function funAlteraBase5100100() As Boolean

        On Error GoTo funAlteraBase5090200_Erro

        funAlteraBase5100100 = False

        ' No default is given, so existing AcordoValores rows get NULL in the new column.
        glbSQL = "ALTER TABLE AcordoValores add nrDistribuicao VARCHAR(25)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5090200_Erro
        End If

        Return True

funAlteraBase5090200_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function
    ''' <summary>
    ''' Backfills dtAnoExercicio for each Processo row where it is null, using the year of that
    ''' row's dtInclusao and issuing one UPDATE per row.
    ''' </summary>
    Public Function funAlteraBase5090201() As Boolean

        Dim rds As VBLibrary.DAORecordset

        On Error GoTo funAlteraBase5090201_Erro

        funAlteraBase5090201 = False

        glbSQL = "SELECT cdProcesso, dtInclusao FROM Processo WHERE dtAnoExercicio is null"

        ' The snapshot holds the rows selected at this point, so the UPDATEs issued inside the
        ' loop do not change which rows it walks.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rds) Then
            GoTo funAlteraBase5090201_Erro
        End If

        ' An empty result skips the loop and goes straight to Close, and the function still
        ' returns True.
        If Not rds.EOF Then
            Do While Not rds.EOF
                ' For example, a row with cdProcesso 42 produces "UPDATE Processo SET
                ' dtAnoExercicio = <year of its dtInclusao> WHERE cdProcesso = 42", which targets
                ' only that process.
                glbSQL = "UPDATE Processo SET dtAnoExercicio = " & Year(rds("dtInclusao").Value)
                glbSQL = glbSQL & " WHERE cdProcesso = " & rds("cdProcesso").Value

                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    GoTo funAlteraBase5090201_Erro
                End If


                rds.MoveNext()
            Loop
        End If

        ' Close is reached only on the success path, after the loop has visited every selected
        ' row.
        rds.Close()

        Return True

funAlteraBase5090201_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

End Module
