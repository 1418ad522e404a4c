' Applies a series of database schema upgrades, one Boolean function per step, each building SQL
' text and passing it to supCreateRecordset along with the shared glbDatabase, glbDataBaseODBC and
' glbPlataforma settings. Each function returns True only when every statement it sends has
' succeeded. A failed call jumps to a trata_erro handler, which either rolls back or asks
' supVerificaErro what to do, and the result stays False. The SAJ tables from funAlteraBase5140200
' must exist before funAlteraBase5160301 widens one of their columns, and each function creates
' tables before the constraints and rows that refer to them.
Imports LannoLia
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>
    ''' Builds the SAJ integration schema: a parameter table, four code tables, three pairing
    ''' tables, new nullable SAJ columns on existing tables, and a table of integration
    ''' inconsistencies. Each block of related statements goes to the database in a single call.
    ''' </summary>
    Public Function funAlteraBase5140200() As Boolean
        On Error GoTo trata_erro

        ' Only inIntegracaoSAJ is NOT NULL, so the seed INSERT below can supply just that column
        ' with 'N' and leave every other parameter NULL.
        glbSQL = "CREATE TABLE ParametroSAJ ("
        glbSQL = glbSQL & vbLf & " inIntegracaoSAJ CHAR(1) NOT NULL,"
        glbSQL = glbSQL & vbLf & " dsUrlSAJ VARCHAR(300) NULL,"
        glbSQL = glbSQL & vbLf & " cdFasePeticaoInicial SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " dsLocalArmazenamentoCertAutenticacao VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeArmazenamentoCertAutenticacao VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeAmigavelCertAutenticacao VARCHAR(100) NULL,"
        glbSQL = glbSQL & vbLf & " dsLocalArmazenamentoCertPeticao VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeArmazenamentoCertPeticao VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeAmigavelCertPeticao VARCHAR(100) NULL,"
        glbSQL = glbSQL & vbLf & " dsLocalArmazenamentoCertCDA VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeArmazenamentoCertCDA VARCHAR(50) NULL,"
        glbSQL = glbSQL & vbLf & " dsNomeAmigavelCertCDA VARCHAR(100) NULL,"
        glbSQL = glbSQL & vbLf & " inIntegracaoAutomatica CHAR(1) NULL,"
        glbSQL = glbSQL & vbLf & " cdTipoDocPeticaoInicial SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " nrDocumentoPeticaoInicial SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " nrSequenciaPeticaoInicial SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " cdTipoDocDividaAtiva SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " nrDocumentoDividaAtiva SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " nrSequenciaDividaAtiva SMALLINT NULL"
        glbSQL = glbSQL & vbLf & ")"

        ' The empty line keeps the CREATE and the INSERT apart in one batch, so ParametroSAJ holds
        ' its single seeded row as soon as the table exists.
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "INSERT INTO ParametroSAJ (inIntegracaoSAJ) VALUES ('N')"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The four code tables each get a primary key first, because the pairing tables and the
        ' ALTERs on Orgao, Area, TipoAcao and Assunto reference these keys and cannot be created
        ' until they exist.
        glbSQL = "CREATE TABLE SAJ_Foro ("
        glbSQL = glbSQL & vbLf & " cdForoSAJ SMALLINT NOT NULL,"
        glbSQL = glbSQL & vbLf & " nmForoSAJ VARCHAR(255) NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Foro ADD CONSTRAINT PK_SAJForo PRIMARY KEY (cdForoSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "CREATE TABLE SAJ_Competencia ("
        glbSQL = glbSQL & vbLf & " cdCompetenciaSAJ INTEGER NOT NULL,"
        glbSQL = glbSQL & vbLf & " nmCompetenciaSAJ VARCHAR(255) NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Competencia ADD CONSTRAINT PK_SAJCompetencia PRIMARY KEY (cdCompetenciaSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "CREATE TABLE SAJ_Classe ("
        glbSQL = glbSQL & vbLf & " cdClasseSAJ INTEGER NOT NULL,   "
        glbSQL = glbSQL & vbLf & " nmClasseSAJ VARCHAR(255) NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Classe ADD CONSTRAINT PK_SAJClasse PRIMARY KEY (cdClasseSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "CREATE TABLE SAJ_Assunto ("
        glbSQL = glbSQL & vbLf & " cdAssuntoSAJ INTEGER NOT NULL,"
        glbSQL = glbSQL & vbLf & " nmAssuntoSAJ VARCHAR(255) NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Assunto ADD CONSTRAINT PK_SAJAssunto PRIMARY KEY (cdAssuntoSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' This pairing table gets only foreign keys and no primary key, so these constraints do
        ' not stop the same competence and class pair from being stored twice.
        glbSQL = "CREATE TABLE SAJ_Competencia_Classe ("
        glbSQL = glbSQL & vbLf & " cdCompetenciaSAJ INTEGER NOT NULL,"
        glbSQL = glbSQL & vbLf & " cdClasseSAJ INTEGER NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Competencia_Classe ADD CONSTRAINT FK_CompetenciaClasse_Competencia"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdCompetenciaSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Competencia (cdCompetenciaSAJ)"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Competencia_Classe ADD CONSTRAINT FK_CompetenciaClasse_Classe"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdClasseSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Classe (cdClasseSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' Foro codes are SMALLINT here to match SAJ_Foro.cdForoSAJ, while competence codes are
        ' INTEGER; a foreign key column has to keep the type of the column it references.
        glbSQL = "CREATE TABLE SAJ_Foro_Competencia ("
        glbSQL = glbSQL & vbLf & " cdForoSAJ SMALLINT NOT NULL,"
        glbSQL = glbSQL & vbLf & " cdCompetenciaSAJ INTEGER NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Foro_Competencia ADD CONSTRAINT FK_ForoCompetencia_Foro"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdForoSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Foro (cdForoSAJ)"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Foro_Competencia ADD CONSTRAINT FK_ForoCompetencia_Competencia"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdCompetenciaSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Competencia (cdCompetenciaSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "CREATE TABLE SAJ_Classe_Assunto ("
        glbSQL = glbSQL & vbLf & " cdClasseSAJ INTEGER NOT NULL,"
        glbSQL = glbSQL & vbLf & " cdAssuntoSAJ INTEGER NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Classe_Assunto ADD CONSTRAINT FK_ClasseAssunto_Classe"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdClasseSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Classe (cdClasseSAJ)"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE SAJ_Classe_Assunto ADD CONSTRAINT FK_ClasseAssunto_Assunto"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdAssuntoSAJ)"
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Assunto (cdAssuntoSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The new column is nullable, so existing Orgao rows receive NULL and pass the new foreign
        ' key without being filled in. Area, TipoAcao and Assunto follow the same pattern below.
        glbSQL = "ALTER TABLE Orgao ADD cdForoSAJ SMALLINT NULL"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE Orgao ADD CONSTRAINT FK_Orgao_SAJForo"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdForoSAJ) "
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Foro (cdForoSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "ALTER TABLE Area ADD cdCompetenciaSAJ INTEGER NULL"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE Area ADD CONSTRAINT FK_Area_SAJCompetencia"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdCompetenciaSAJ) "
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Competencia (cdCompetenciaSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        glbSQL = "ALTER TABLE TipoAcao ADD cdClasseSAJ INTEGER NULL"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE TipoAcao ADD CONSTRAINT FK_TipoAcao_SAJClasse"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdClasseSAJ) "
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Classe (cdClasseSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' Assunto is an existing table, separate from SAJ_Assunto; the new cdAssuntoSAJ column
        ' maps each of its rows to at most one SAJ subject.
        glbSQL = "ALTER TABLE Assunto ADD cdAssuntoSAJ INTEGER NULL"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE Assunto ADD CONSTRAINT FK_Assunto_SAJAssunto"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdAssuntoSAJ) "
        glbSQL = glbSQL & vbLf & " REFERENCES SAJ_Assunto (cdAssuntoSAJ)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' This column is added without any constraint, so any SMALLINT value or NULL is accepted.
        glbSQL = "ALTER TABLE DocumentoProcesso ADD cdTipoDocumento SMALLINT NULL"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' IDENTITY(1,1) numbers cdInconsistencia from 1 in steps of 1. cdProcesso must match an
        ' existing Processo row, and cdEnvio and cdErro may be left empty. dsMensagem is later
        ' widened from 255 to 4000 by funAlteraBase5160301.
        glbSQL = "CREATE TABLE InconsistenciaIntegracaoSAJ ("
        glbSQL = glbSQL & vbLf & " cdInconsistencia INTEGER IDENTITY(1,1) NOT NULL,"
        glbSQL = glbSQL & vbLf & " cdProcesso INTEGER NOT NULL,"
        glbSQL = glbSQL & vbLf & " cdEnvio INTEGER NULL,"
        glbSQL = glbSQL & vbLf & " cdErro SMALLINT NULL,"
        glbSQL = glbSQL & vbLf & " dsMensagem VARCHAR(255) NOT NULL"
        glbSQL = glbSQL & vbLf & ")"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE InconsistenciaIntegracaoSAJ ADD CONSTRAINT PK_InconsistenciaIntegracaoSAJ PRIMARY KEY (cdInconsistencia)"
        glbSQL = glbSQL & vbLf
        glbSQL = glbSQL & vbLf & "ALTER TABLE InconsistenciaIntegracaoSAJ ADD CONSTRAINT FK_InconsIntegraSAJ_cdProcesso"
        glbSQL = glbSQL & vbLf & " FOREIGN KEY (cdProcesso) "
        glbSQL = glbSQL & vbLf & " REFERENCES Processo (cdProcesso)"

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The result becomes True only here, after every batch above has run; any earlier failure
        ' leaves the function at its default of False.
        funAlteraBase5140200 = True
        Exit Function

trata_erro:
        ' A failed supCreateRecordset call and a runtime error both arrive here. Rollback runs
        ' before the mouse pointer is restored and before the error is reported.
        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' A result of 1 from supVerificaErro re-runs the statement that raised the error, and 2
        ' clears the form through supLimpaForm(Nothing). Any other value falls through, so the
        ' function returns False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Runs no statements and returns True. Its handler only restores the pointer and reports
    ''' through supVerificaErro.
    ''' </summary>
    Public Function funAlteraBase5150100() As Boolean
        On Error GoTo trata_erro

        funAlteraBase5150100 = True
        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Adds fields 27, 28 and 29 to query 14 of FD_FormataCampoQuery inside a transaction that is
    ''' committed only after all three inserts.
    ''' </summary>
    Public Function funAlteraBase5150501() As Boolean
        On Error GoTo trata_erro

        Call supBeginTrans()

        glbSQL = "INSERT INTO FD_FormataCampoQuery"
        glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
        glbSQL = glbSQL & " VALUES (14, 27, 'sgUF', 'Pessoa - UF - Sigla', 10)"

        ' If either of the first two inserts fails, Exit Function returns False at once, without
        ' reaching supCommitTrans or the handler. Only the third insert routes its failure to
        ' trata_erro.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FormataCampoQuery"
        glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
        glbSQL = glbSQL & " VALUES (14, 28, 'nrImovel', 'Pessoa - Número Imóvel', 4)"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' The numbers are concatenated as text, and each doubled quote inside the VB string
        ' produces one double quote in the SQL, giving VALUES (14, 29, "XX_ValorCorrigidoCDA",
        ' "CDA - Valor Corrigido (por extenso)", 10).
        glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
        glbSQL = glbSQL & "tpCampo) "
        glbSQL = glbSQL & " VALUES ("
        glbSQL = glbSQL & 14
        glbSQL = glbSQL & ", " & 29
        glbSQL = glbSQL & ", ""XX_ValorCorrigidoCDA"""
        glbSQL = glbSQL & ", ""CDA - Valor Corrigido (por extenso)"""
        glbSQL = glbSQL & ", " & 10
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The commit is reached only when all three inserts succeed.
        Call supCommitTrans()

        funAlteraBase5150501 = True

        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Widens InconsistenciaIntegracaoSAJ.dsMensagem from 255 to 4000 characters inside a
    ''' transaction. The table must already exist from funAlteraBase5140200.
    ''' </summary>
    Public Function funAlteraBase5160301() As Boolean
        Dim strSQL As String

        On Error GoTo trata_erro

        supBeginTrans()

        strSQL = "ALTER TABLE InconsistenciaIntegracaoSAJ ALTER COLUMN dsMensagem VARCHAR(4000)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        supCommitTrans()

        funAlteraBase5160301 = True

        Exit Function

' This handler only rolls back. It shows no message and leaves the mouse pointer alone, and the
' function returns False.
trata_erro:

        supRollback()

    End Function

    ''' <summary>
    ''' Creates the legal-basis tables for tributes and surcharges, then registers two
    ''' document-formatting queries (18 and 19) with their fields and links both to document type 5,
    ''' number 1. All of it runs in one transaction.
    ''' </summary>
    Public Function funAlteraBase5160300() As Boolean
        Dim strSQL As String

        On Error GoTo trata_erro

        Call supBeginTrans()

        ' Each row ties a tribute, identified by cdTipoCadastro and cdTributo, to a fact
        ' description valid up to dtLancamentoAte. The table gets its key at creation, and the
        ' foreign key and unique constraint are added by the separate statements that follow.
        strSQL = "CREATE TABLE FundamentoLegalTributo" _
                  & " (" _
                  & " idFundamentoLegalTributo INT IDENTITY(1,1) NOT NULL" _
                  & ",cdTipoCadastro SMALLINT NOT NULL" _
                  & ",cdTributo SMALLINT NOT NULL" _
                  & ",dtLancamentoAte DATE NOT NULL" _
                  & ",dsFatoGerador VARCHAR(250) NOT NULL" _
                  & ",CONSTRAINT PK_FundamentoLegalTributo PRIMARY KEY(idFundamentoLegalTributo))"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The composite foreign key means every (cdTipoCadastro, cdTributo) pair stored here must
        ' already exist as a pair in Tributo.
        strSQL = "ALTER TABLE FundamentoLegalTributo" _
                  & " ADD CONSTRAINT FK_FundamentoLegalTributo_Tributo FOREIGN KEY (cdTipoCadastro, cdTributo)" _
                  & " REFERENCES Tributo(cdTipoCadastro, cdTributo)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' A tribute can have several rows only if their dtLancamentoAte values differ; a second
        ' row that repeats all three values is rejected.
        strSQL = "ALTER TABLE FundamentoLegalTributo " _
                  & " ADD CONSTRAINT chUnique_01 UNIQUE (cdTipoCadastro, cdTributo, dtLancamentoAte)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' Surcharge bases are not tied to a tribute. The table holds one set of correction,
        ' penalty and interest texts per cutoff date, kept unique by chUnique_02 below.
        strSQL = "CREATE TABLE FundamentoLegalAcrescimo" _
                  & " (" _
                  & " idFundamentoLegalAcrescimo INT IDENTITY(1,1) NOT NULL" _
                  & ",dtLancamentoAte DATE NOT NULL" _
                  & ",dsFatoGeradorCorrecao VARCHAR(100) NOT NULL" _
                  & ",dsFatoGeradorMulta VARCHAR(100) NOT NULL" _
                  & ",dsFatoGeradorJuros VARCHAR(100) NOT NULL" _
                  & ",CONSTRAINT PK_FundamentoLegalAcrescimo PRIMARY KEY(idFundamentoLegalAcrescimo))"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "ALTER TABLE FundamentoLegalAcrescimo " _
                  & " ADD CONSTRAINT chUnique_02 UNIQUE (dtLancamentoAte)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        '...gera a query no Formata Documento

        strSQL = "INSERT INTO FD_FORMATAQUERY(NRQUERY, NMQUERY, DSQUERYUSUARIO) " _
                  & "VALUES(18, 'CDA_FUNDAMENTOLEGAL_TRIBUTO', 'CDA - Fundamento Legal Tributo')"

        ' Queries 18 and 19 must be inserted before their field rows and document links below,
        ' because those rows refer to the query numbers.
        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATAQUERY(NRQUERY, NMQUERY, DSQUERYUSUARIO) " _
                  & "VALUES(19, 'CDA_FUNDAMENTOLEGAL_ACRESCIMO', 'CDA - Fundamento Legal Acréscimos')"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        '...gera os campos que serão chamados no Formata Documentos
        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(18, 1, 'dtLancamentoAte', 'Lançamento até', 3)"

        ' Field numbers start at 1 within each query, and each field name matches a column of the
        ' table the query serves: dtLancamentoAte and dsFatoGerador for 18, and the three
        ' dsFatoGerador texts for 19.
        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(18, 2, 'dsFatoGerador', 'Fato Gerador Tributo', 10)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(19, 1, 'dtLancamentoAte', 'Lançamento até', 3)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(19, 2, 'dsFatoGeradorCorrecao', 'Fato Gerador - Correção', 10)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(19, 3, 'dsFatoGeradorMulta', 'Fato Gerador - Multa', 10)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) " _
                  & "VALUES(19, 4, 'dsFatoGeradorJuros', 'Fato Gerador - Juros', 10) "

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        '...gera as relações de queries na CDA (Formata Documento)
        strSQL = "INSERT INTO FD_FORMATADOCUMENTOQUERY(CDTIPODOCUMENTO, NRDOCUMENTO, NRQUERY, INMULTIPLOSREGISTROS) " _
                  & "VALUES(5, 1, 18, -1)"

        ' Links each new query to document type 5, number 1, with the same INMULTIPLOSREGISTROS
        ' value for both.
        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        strSQL = "INSERT INTO FD_FORMATADOCUMENTOQUERY(CDTIPODOCUMENTO, NRDOCUMENTO, NRQUERY, INMULTIPLOSREGISTROS) " _
                  & "VALUES(5, 1, 19, -1)"

        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo trata_erro
        End If

        ' The commit runs only after every statement above has succeeded. Any failure before it
        ' jumps to the rollback, so none of this function's changes are committed.
        Call supCommitTrans()

        funAlteraBase5160300 = True
        Exit Function

trata_erro:
        ' Undoes the whole transaction and returns False, with no message shown to the user.
        Call supRollback()

    End Function

End Module
