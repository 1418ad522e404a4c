' These functions each apply one step of changes to the database schema and data, sending every
' statement through supCreateRecordset with the shared glbSQL buffer and the glbDatabase,
' glbDataBaseODBC and glbPlataforma globals. A function returns True, stored in its Short result
' as -1, only after all of its statements have run; any False from supCreateRecordset jumps to
' trata_erro and the result stays 0. Within a function the order matters: tables are created
' before the indexes and foreign keys that name them, and columns are added before the updates
' that fill them. Some steps branch on glbPlataforma, and the platform 3 branches use MODIFY
' syntax where the others use ALTER COLUMN.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VisualBasic6_Support
Imports System.Math
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports System.String

Partial Module modPCPROJET

    ''' <summary>
    ''' Moves the agenda settings out of ParametroSistema into new per-person tables, then changes
    ''' DocumentoProcesso column nullability only where the catalog shows the column is not yet in
    ''' the target state.
    ''' </summary>
    Public Function funAlteraBase5020401() As Short

        ' Filled by each of the five catalog queries in turn; only its NULLABLE field is read.
        Dim octrlRegistro As DAORecordset

        On Error GoTo trata_erro

        ' Set first so that every early exit reports failure (0) to the caller.
        funAlteraBase5020401 = False

        ' The two dropped column names reappear in AgendaCustomizacao below, keyed by cdPessoa, so
        ' these values are held per person and no longer in the single parameter table.
        glbSQL = "ALTER TABLE ParametroSistema DROP COLUMN inAgendaInicio"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "ALTER TABLE ParametroSistema DROP COLUMN qtDiasVerAgenda"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' The primary key on cdPessoa, together with the unique index on cdUsuario created next,
        ' makes the link one-to-one: a person has at most one user and a user belongs to at most
        ' one person.
        glbSQL = " CREATE TABLE PessoaUsuario (" & vbCrLf & _
                        "                        cdPessoa INTEGER NOT NULL, " & vbCrLf & _
                        "                        cdUsuario INTEGER NOT NULL, " & vbCrLf & _
                        "                        CONSTRAINT I_PessoaUsuario_PK PRIMARY KEY (cdPessoa), " & vbCrLf & _
                        "                        CONSTRAINT FK_Pessoa_PessoaUsuario FOREIGN KEY (cdPessoa) REFERENCES Pessoa" & vbCrLf & _
                    "                    )"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "CREATE UNIQUE INDEX I_PessoaUsuario_cdUsuario ON PessoaUsuario (cdUsuario) "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' Must be created before AgendaAutorizacao, whose foreign key references this table; both
        ' tables also require Pessoa to exist already.
        glbSQL = " CREATE TABLE AgendaCustomizacao ( " & vbCrLf & _
                        "                        inAgendaInicio CHAR(1) NOT NULL, " & vbCrLf & _
                        "                        cdPessoa INTEGER NOT NULL, " & vbCrLf & _
                        "                        qtDiasVerAgenda SMALLINT NOT NULL, " & vbCrLf & _
                        "                        inSelecionaAgenda CHAR(1) NOT NULL, " & vbCrLf & _
                        "                        qtHorasAntecede DATE NOT NULL, " & vbCrLf & _
                        "                        CONSTRAINT I_AgendaCustomizacao_PK PRIMARY KEY (cdPessoa), " & vbCrLf & _
                        "                        CONSTRAINT FK_Pessoa_AgendaCustomizacao FOREIGN KEY(cdPessoa) REFERENCES Pessoa" & vbCrLf & _
                    "                    )"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' The composite key allows one row per pair of agenda owner and authorized person;
        ' inManutencao is the only column that may be NULL.
        glbSQL = "  CREATE TABLE AgendaAutorizacao ( " & vbCrLf & _
                        "                        cdPessoaAgenda INTEGER NOT NULL, " & vbCrLf & _
                        "                        cdPessoaAutorizada INTEGER NOT NULL, " & vbCrLf & _
                        "                        inManutencao CHAR(1) NULL, " & vbCrLf & _
                        "                        CONSTRAINT I_AgendaAutorizacao_PK PRIMARY KEY (cdPessoaAgenda, cdPessoaAutorizada), " & vbCrLf & _
                        "                        CONSTRAINT FK_Pessoa_AgendaAutoriz FOREIGN KEY(cdPessoaAutorizada) REFERENCES Pessoa, " & vbCrLf & _
                        "                        CONSTRAINT FK_AgendaCustom_AgendaAutoriz FOREIGN KEY(cdPessoaAgenda) REFERENCES AgendaCustomizacao)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro


        ' Separate single-column indexes let lookups by either side of the pair use an index,
        ' including lookups by cdPessoaAutorizada alone, which is not the leading column of the
        ' primary key.
        glbSQL = "CREATE INDEX I_AgendaAutorizacao_cdPessoaAg ON AgendaAutorizacao (cdPessoaAgenda)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = " CREATE INDEX I_AgendaAutorizacao_cdPessoaAu ON AgendaAutorizacao (cdPessoaAutorizada)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' user_tab_columns is the Oracle dictionary view of the current user's columns, and it
        ' stores names in upper case, so the table and column names here must be written in
        ' capitals to match. NULLABLE holds 'Y' or 'N'.
        glbSQL = " SELECT  NULLABLE " & vbCrLf & _
                    "                    FROM    user_tab_columns " & vbCrLf & _
                    "                    WHERE   table_name='DOCUMENTOPROCESSO' " & vbCrLf & _
                            "                            AND COLUMN_NAME='SBDOCUMENTO' "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, octrlRegistro) Then GoTo trata_erro

        ' Altering only while the column is still nullable means a rerun of this step skips a
        ' MODIFY that has already been applied, instead of failing on it.
        If octrlRegistro("NULLABLE").Value = "Y" Then

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY sbDocumento NOT NULL"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        glbSQL = " SELECT  NULLABLE" & vbCrLf & _
                    "                    FROM    user_tab_columns " & vbCrLf & _
                    "                    WHERE   table_name='DOCUMENTOPROCESSO' " & vbCrLf & _
                            "                            AND COLUMN_NAME='DSDOCUMENTO' "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, octrlRegistro) Then GoTo trata_erro

        ' Same check for dsDocumento, which is also made mandatory.
        If octrlRegistro("NULLABLE").Value = "Y" Then

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY dsDocumento NOT NULL"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        glbSQL = " SELECT  NULLABLE " & vbCrLf & _
                    "                    FROM    user_tab_columns " & vbCrLf & _
                    "                    WHERE   table_name='DOCUMENTOPROCESSO' " & vbCrLf & _
                            "                            AND COLUMN_NAME='INTIPOFORMATO' "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, octrlRegistro) Then GoTo trata_erro

        ' Same check for inTipoFormato, which is also made mandatory.
        If octrlRegistro("NULLABLE").Value = "Y" Then

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY inTipoFormato NOT NULL"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        glbSQL = " SELECT  NULLABLE " & vbCrLf & _
                    "                    FROM    user_tab_columns " & vbCrLf & _
                    "                    WHERE   table_name='DOCUMENTOPROCESSO' " & vbCrLf & _
                            "                            AND COLUMN_NAME='NRPAGINAINICIAL' "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, octrlRegistro) Then GoTo trata_erro

        ' The page columns go the other way and become optional, so the test here is for 'N'.
        If octrlRegistro("NULLABLE").Value = "N" Then

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY nrPaginaInicial NULL"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        glbSQL = " SELECT  NULLABLE " & vbCrLf & _
                    "                    FROM    user_tab_columns " & vbCrLf & _
                    "                    WHERE   table_name='DOCUMENTOPROCESSO' " & vbCrLf & _
                            "                            AND COLUMN_NAME='NRPAGINAFINAL' "

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, octrlRegistro) Then GoTo trata_erro

        ' Same as above for nrPaginaFinal.
        If octrlRegistro("NULLABLE").Value = "N" Then

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY nrpaginaFinal NULL"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        ' True converted to Short is -1, which callers receive as the success value.
        funAlteraBase5020401 = True

        Exit Function

trata_erro:

        ' Restores the normal pointer so that the error handling is not shown under a busy cursor.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Code 1 makes Resume rerun the statement that raised the error; code 2 clears the form
        ' and leaves the result 0. Any other code falls through End Select, and the function also
        ' ends with 0.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Widens two Pessoa number columns on platform 2 only, adds an e-mail column to Vara, and
    ''' seeds report parameter rows 9 and 10 when they are missing.
    ''' </summary>
    Public Function funAlteraBase5020501() As Short

        ' Refilled on each loop pass. It is closed after the loop, or before the jump when an
        ' insert fails.
        Dim odtrcParametros As DAORecordset

        On Error GoTo trata_erro

        funAlteraBase5020501 = False

        If glbPlataforma = 2 Then

            glbSQL = "ALTER TABLE Pessoa ALTER COLUMN nrTituloEleitoral NUMERIC(22) NULL"

            ' This call passes 512 where every other call in the file passes 128.
            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

            glbSQL = "ALTER TABLE Pessoa ALTER COLUMN nrPis NUMERIC(22) NULL"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        glbSQL = "ALTER TABLE Vara ADD COLUMN dsEmail VARCHAR(50) NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' Handles report codes 9 and 10. The existence check inside the loop means a rerun does
        ' not insert duplicate rows.
        For i As Short = CShort(9) To CShort(10)

            glbSQL = "SELECT * FROM ParametrosRelatorio WHERE cdRelatorio = " & CStr(i)

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, odtrcParametros) Then GoTo trata_erro

            ' EOF on the select means no row exists yet for this cdRelatorio, so only then is the
            ' insert built.
            If odtrcParametros.EOF Then

                ' The column list names 31 columns. The values appended below must match that
                ' order and count exactly, or the insert fails.
                glbSQL = "INSERT INTO ParametrosRelatorio ("
                glbSQL = glbSQL & "cdRelatorio, "
                glbSQL = glbSQL & "nmRelatorio, "
                glbSQL = glbSQL & "tmLinha, "
                glbSQL = glbSQL & "nrLinhasPagina, "
                glbSQL = glbSQL & "nrColunas, "
                glbSQL = glbSQL & "inImpressaoGrade, "
                glbSQL = glbSQL & "inUsaTrueGrid, "
                glbSQL = glbSQL & "dsTituloPrincipal, "
                glbSQL = glbSQL & "nmFonteTitulo, "
                glbSQL = glbSQL & "tmFonteTitulo, "
                glbSQL = glbSQL & "inAlinhamentoTitulo, "
                glbSQL = glbSQL & "nrLinhasAposTitulo, "
                glbSQL = glbSQL & "dsCabecalho1, "
                glbSQL = glbSQL & "nmFonteCabecalho1, "
                glbSQL = glbSQL & "tmFonteCabecalho1, "
                glbSQL = glbSQL & "inAlinhamentoCabecalho1, "
                glbSQL = glbSQL & "nrLinhasAposCabecalho1, "
                glbSQL = glbSQL & "dsCabecalho2, "
                glbSQL = glbSQL & "nmFonteCabecalho2, "
                glbSQL = glbSQL & "tmFonteCabecalho2, "
                glbSQL = glbSQL & "inAlinhamentoCabecalho2, "
                glbSQL = glbSQL & "nrLinhasAposCabecalho2, "
                glbSQL = glbSQL & "nmFonteDados, "
                glbSQL = glbSQL & "tmFonteDados, "
                glbSQL = glbSQL & "inSaidaPadrao, "
                glbSQL = glbSQL & "dsNomeArquivo, "
                glbSQL = glbSQL & "inAcentuacao, "
                glbSQL = glbSQL & "inVisualizacao, "
                glbSQL = glbSQL & "inSaidaCriptografada, "
                glbSQL = glbSQL & "inImprimeRodape, "
                glbSQL = glbSQL & "DSTEXTOFINAL)"

                glbSQL = glbSQL & "VALUES ("

                ' Text values are wrapped in Chr(34). Report 9 gets the person title and report 10
                ' the process title, both here and again for dsTituloPrincipal.
                If i = CShort(9) Then
                    glbSQL = glbSQL & CStr(9)
                    glbSQL = glbSQL & ", " & Chr(34) & "Prontuário da Pessoa" & Chr(34)
                Else
                    glbSQL = glbSQL & CStr(10)
                    glbSQL = glbSQL & ", " & Chr(34) & "Prontuário do Processo" & Chr(34)
                End If

                ' Zero for tmLinha, nrLinhasPagina and nrColunas.
                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)

                ' 'N' for inImpressaoGrade and inUsaTrueGrid.
                glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)

                If i = CShort(9) Then
                    glbSQL = glbSQL & ", " & Chr(34) & "Prontuário da Pessoa" & Chr(34)
                Else
                    glbSQL = glbSQL & ", " & Chr(34) & "Prontuário do Processo" & Chr(34)
                End If

                ' Title font name, followed by size 8 for tmFonteTitulo and zeros for
                ' inAlinhamentoTitulo and nrLinhasAposTitulo.
                glbSQL = glbSQL & ", " & Chr(34) & "Courier New" & Chr(34)

                glbSQL = glbSQL & ", " & CStr(8)
                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)

                ' dsCabecalho1 and nmFonteCabecalho1 get a single space, and the three zeros that
                ' follow fill its size, alignment and lines-after columns.
                glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)

                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)

                ' The same blank pattern for the second header: two single-space texts followed by
                ' three zeros.
                glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)

                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)
                glbSQL = glbSQL & ", " & CStr(0)

                ' nmFonteDados and tmFonteDados (size 8), then 2 for inSaidaPadrao.
                glbSQL = glbSQL & ", " & Chr(34) & "Courier New" & Chr(34)

                glbSQL = glbSQL & ", " & CStr(8)
                glbSQL = glbSQL & ", " & CStr(2)

                ' The loop yields only 9 or 10, so one branch always adds dsNomeArquivo and the
                ' value count stays at 31.
                If i = CShort(9) Then
                    glbSQL = glbSQL & ", " & Chr(34) & "Rel0009.xls" & Chr(34)
                ElseIf i = CShort(10) Then
                    glbSQL = glbSQL & ", " & Chr(34) & "Rel0010.xls" & Chr(34)
                End If

                ' Empty strings for inAcentuacao and inVisualizacao.
                glbSQL = glbSQL & ", " & Chr(34) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & Chr(34)

                ' inSaidaCriptografada and inImprimeRodape receive -1, and DSTEXTOFINAL an empty
                ' string after that.
                glbSQL = glbSQL & ", " & CStr(-1)
                glbSQL = glbSQL & ", " & CStr(-1)

                glbSQL = glbSQL & ", " & Chr(34) & Chr(34)

                glbSQL = glbSQL & ")"

                ' The select recordset is closed here because trata_erro does not close it.
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                    odtrcParametros.Close()
                    GoTo trata_erro
                End If
            End If
        Next

        ' Closes the recordset left by the last pass, the one for cdRelatorio 10.
        odtrcParametros.Close()

        funAlteraBase5020501 = True

        Exit Function

trata_erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Renumbers person types in PessoaProcesso, adds the inCliente flag and fills it, then makes
    ''' inTipoArquivamento on Andamento optional.
    ''' </summary>
    Public Function funAlteraBase5020601() As Short

        On Error GoTo trata_erro

        funAlteraBase5020601 = False

        ' Codes 4 through 10 each move up by one, starting from the top. For example, 10 becomes
        ' 11 first, then 9 becomes 10, and so on. Running from the bottom up would send 4 to 5,
        ' then those rows to 6, and onward until every row ended at 11.
        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "11" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 10"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "10" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 9"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "9" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 8"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "8" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 7"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "7" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 6"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "6" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 5"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' Last shift, 4 to 5, which leaves code 4 unused by this step.
        glbSQL = "UPDATE PessoaProcesso SET inTipoPessoa = " & Chr(34) & "5" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = 4"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' The column must exist before the update below can set it. Rows not matched by that
        ' update keep it NULL.
        glbSQL = "ALTER TABLE PessoaProcesso ADD COLUMN inCliente CHAR(1) NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' Only rows that are type 1 and marked as principal are flagged 'S'.
        glbSQL = "UPDATE PessoaProcesso SET inCliente = " & Chr(34) & "S" & Chr(34)
        glbSQL = glbSQL & " WHERE inTipoPessoa = " & Chr(34) & "1" & Chr(34)
        glbSQL = glbSQL & " AND inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' Platform 3 uses MODIFY with nullability alone; the other platforms use ALTER COLUMN and
        ' restate the CHAR(1) type.
        If glbPlataforma = 3 Then

            glbSQL = "ALTER TABLE Andamento MODIFY inTipoArquivamento NULL"

        Else

            glbSQL = "ALTER TABLE Andamento ALTER COLUMN inTipoArquivamento CHAR(1) NULL"

        End If

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        funAlteraBase5020601 = True

        Exit Function

trata_erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' On platform 3 only, cleans Pessoa data; then, on every platform, adds two Andamento columns.
    ''' </summary>
    Public Function funAlteraBase5020701() As Short

        On Error GoTo trata_erro

        funAlteraBase5020701 = False

        If glbPlataforma = 3 Then

            ' SUBSTR from position 1 for 11 keeps the first 11 characters. A 14-character value in
            ' a row with inNaturezaJuridica 'F' is cut to 11, and values of 11 or fewer are
            ' excluded by the length test.
            glbSQL = "UPDATE Pessoa SET nrCNPJCPF = SUBSTR(NRCNPJCPF,1,11) "
            glbSQL = glbSQL & " Where inNaturezaJuridica = " & Chr(34) & "F" & Chr(34)
            glbSQL = glbSQL & " And Length(nrCnpjCpf) > 11"

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

            ' With no WHERE clause, every Pessoa row has leading and trailing spaces removed from
            ' both name columns.
            glbSQL = "UPDATE Pessoa SET nmPessoa = TRIM(nmPessoa), "
            glbSQL = glbSQL & " naPessoa = TRIM(naPessoa) "

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        End If

        ' Both Andamento columns are nullable, so existing rows need no value.
        glbSQL = "ALTER TABLE Andamento ADD COLUMN dtAtoJuiz DATETIME NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        glbSQL = "ALTER TABLE Andamento ADD COLUMN inTipoAto SMALLINT NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        funAlteraBase5020701 = True

        Exit Function

trata_erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Adds a nullable nrContribuinteGlobal column to Pessoa and indexes it; the column must be
    ''' added before the index that names it.
    ''' </summary>
    Public Function funAlteraBase5030200() As Short

        On Error GoTo trata_erro

        funAlteraBase5030200 = False

        glbSQL = "ALTER TABLE Pessoa ADD COLUMN nrContribuinteGlobal CHAR(15) NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        ' A plain index, not a unique one, so duplicate and NULL values stay allowed.
        glbSQL = "CREATE INDEX chContribuinteGlobal ON Pessoa (nrContribuinteGlobal)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo trata_erro

        funAlteraBase5030200 = True

        Exit Function

trata_erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Same outcomes as in the earlier steps: retry on 1, clear and return 0 on 2, otherwise
        ' end with 0.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function


End Module
