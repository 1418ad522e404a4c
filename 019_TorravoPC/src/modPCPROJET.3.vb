' Upgrades an existing database's schema and seed data with fixed SQL statements, grouped into
' functions that each cover one batch of changes. Every step puts its statement in the shared
' global glbSQL and runs it through supCreateRecordset with the same global connection values. The
' statements inside a function must run in the order written, because later ones read or constrain
' columns that earlier ones create. None of the steps checks whether its column or row already
' exists, and none is wrapped in a transaction shown here, so a step that fails leaves the earlier
' changes of its batch in place.
Imports LannoLia
Imports LannoLia.CUFuncoes
Imports PrilaLio
Imports VBLibrary.VB6.Tools
Imports VBLibrary.VB6
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports VBLibrary.VB6.TabStrip
Imports VBLibrary.VB6.ListView
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.Compatibility
Imports VBLibrary.Compatibility.VB6
Imports VBLibrary.VBWin32.Win32API
Imports Torravo.Utils
Imports Torravo.Utils.Compatibility
Imports Torravo.Utils.Compatibility.VB6

Partial Module modPCPROJET

    ''' <summary>
    ''' Returns -1, which VB treats as True, only when every statement succeeds. If
    ''' supCreateRecordset reports failure, Exit Function leaves the Short at its default of 0, and
    ''' the remaining steps are skipped.
    ''' </summary>
    Function funAlteraBase5060103() As Short

        On Error GoTo L0001

        ' The date column is created with two SQL dialects. When glbPlataforma is 3, it uses "ADD
        ' COLUMN" and "MODIFY". For any other value, it uses plain "ADD" and "ALTER COLUMN".
        If glbPlataforma = 3 Then
            glbSQL = "ALTER TABLE DEBITOCERTIDAO ADD COLUMN dtLancamento datetime"
            ' The column is added as nullable first, so existing rows can receive it before a
            ' value is available.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
            ' The backfill must come before the NOT NULL change, because the constraint can only
            ' be applied once no row holds NULL. A row whose dtVencimento is NULL would still be
            ' NULL here, and the next statement would then fail.
            glbSQL = "UPDATE DEBITOCERTIDAO SET dtLancamento = dtVencimento"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
            glbSQL = "ALTER TABLE DEBITOCERTIDAO MODIFY dtLancamento datetime NOT NULL"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
        Else
            ' This branch runs the same three steps as the platform 3 branch in the same order:
            ' add, copy from dtVencimento, then constrain to NOT NULL.
            glbSQL = "ALTER TABLE DEBITOCERTIDAO ADD dtLancamento datetime"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
            glbSQL = "UPDATE DEBITOCERTIDAO SET dtLancamento = dtVencimento"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
            glbSQL = "ALTER TABLE DEBITOCERTIDAO ALTER COLUMN dtLancamento datetime NOT NULL"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If
        End If

        ' The statement registers query number 13 before its fields and document links are
        ' inserted. Every following row for this query repeats the value 13, which is the only
        ' thing that ties the three FD_ tables together here.
        glbSQL = "INSERT INTO FD_FORMATAQUERY (NRQUERY, NMQUERY, DSQUERYUSUARIO)"
        glbSQL = glbSQL & " VALUES (13, 'UsuarioLogado', 'Usuário Logado')"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Field numbers for query 13 run from 1 to 5 in the five inserts below. The TPCAMPO codes
        ' are taken as given.
        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (13, 1, 'cdUsuario', 'Usuário - Código', 4)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (13, 2, 'nmUsuario', 'Usuário - Nome', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (13, 3, 'nmCompletoUsuario', 'Usuário - Nome Completo', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (13, 4, 'nrCPFCGC', 'Usuário - CPF/CNPJ', 7)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (13, 5, 'nrMatricula', 'Usuário - Matrícula', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Query 13 is attached to document 1 of document types 1, 2 and 4, each with
        ' INMULTIPLOSREGISTROS set to 0.
        glbSQL = "INSERT INTO FD_FORMATADOCUMENTOQUERY(CDTIPODOCUMENTO, NRDOCUMENTO, NRQUERY, INMULTIPLOSREGISTROS)"
        glbSQL = glbSQL & " VALUES (1, 1, 13, 0)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATADOCUMENTOQUERY(CDTIPODOCUMENTO, NRDOCUMENTO, NRQUERY, INMULTIPLOSREGISTROS)"
        glbSQL = glbSQL & " VALUES (2, 1, 13, 0)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATADOCUMENTOQUERY(CDTIPODOCUMENTO, NRDOCUMENTO, NRQUERY, INMULTIPLOSREGISTROS)"
        glbSQL = glbSQL & " VALUES (4, 1, 13, 0)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' These inserts extend the existing query 2 with field numbers 11 through 15. They assume
        ' numbers 1 to 10 are already taken, and they add no new FD_FORMATAQUERY header.
        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (2, 11, 'vlOriginal', 'CDA - Valor Original', 5)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (2, 12, 'vlJuro', 'CDA - Valor do Juro', 5)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (2, 13, 'vlMulta', 'CDA - Valor da Multa', 5)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (2, 14, 'vlCorrecao', 'CDA - Valor da Correção', 5)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (2, 15, 'vlCorrigido', 'CDA - Valor Corrigido', 5)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' This line is reached only when every step above succeeded. Reaching the handler label
        ' skips it.
        Return -1

L0001:

        ' The handler first resets the screen cursor, then lets supVerificaErro pick an action
        ' from the current Err.
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume runs again the statement that raised the error, so a code of 1 retries
                ' the failing step in place.
                Resume
            Case 2
                ' A code of 2, or any other code, ends the function without its success value, so
                ' the caller receives 0 or False.
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds field 25 to the existing query 3. It returns True only if the insert succeeds, and
    ''' otherwise returns the default False.
    ''' </summary>
    Function funAlteraBase5060104() As Boolean

        On Error GoTo L0001

        glbSQL = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO)"
        glbSQL = glbSQL & " VALUES (3, 25, 'dtLancamento', 'Data de Lançamento do Débito', 8)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        Return True

L0001:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds one column to AcordoValores and two nullable columns to ParametroSistema. Unlike the
    ''' two functions above, a failed step here jumps straight into the error handler instead of
    ''' exiting quietly.
    ''' </summary>
    Function funAlteraBase5060105() As Boolean

        On Error GoTo L0001

        glbSQL = "ALTER TABLE AcordoValores ADD dtVencimento DATE"
        ' A False result sends control to L0001 with GoTo. The handler then runs with whatever
        ' error information Err holds at that moment, and the remaining ALTER statements are not
        ' attempted.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD cdContaFundPerj VARCHAR(17) NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD nrParcelasAcordo SMALLINT NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        Return True

L0001:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds account-number columns to ParametroSistema and several value and date columns to
    ''' AcordoValores. The function fails at the first statement that supCreateRecordset rejects,
    ''' and columns added before that point remain.
    ''' </summary>
    Function funAlteraBase5080200() As Boolean

        On Error GoTo L0001

        glbSQL = "ALTER TABLE ParametroSistema ADD nrContaCorrenteTJERJ VARCHAR(10)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD nrContaCorrenteCAARJ VARCHAR(10)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD nrContaCorrenteFUNPERJ VARCHAR(10)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD nrContaCorrenteFUNDPERJ VARCHAR(10)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema ADD cdContaFunPerj VARCHAR(10)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' The AcordoValores columns are added without NOT NULL or defaults, so existing rows keep
        ' NULL in them until some other code writes values.
        glbSQL = "ALTER TABLE AcordoValores ADD nrSequencialGeracao SMALLINT"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD dtMovimentoBoleto DATE"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD vlTotalBoletoBancario MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD VlDevidoTJERJ MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD VlDevidoCAAARJ MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD VlDevidoFUNDPERJ MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD VlFUNPERJ MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE AcordoValores ADD VlFUNDPERJ MONEY"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' True is returned only after all thirteen ALTER statements have succeeded.
        Return True

L0001:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds seven parameter columns, then gives them starting values. It also replaces Certidao's
    ''' numeric import-file column with a text file name derived from it.
    ''' </summary>
    Function funAlteraBase5090100() As Boolean

        On Error GoTo L0001

        ' Each flag column is added as nullable VARCHAR(1), so it is empty until the UPDATE below
        ' runs.
        glbSQL = "ALTER TABLE ParametroSistema add column inAtuRegTabAcessoria VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column inExeContrGlobal VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column inExeCPFCNPJ VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column inExeNome VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column inMantemExecutado VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column inAtuRegCadastro VARCHAR(1)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE ParametroSistema add column nrVersaoIntegracaoAR LONG"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        glbSQL = "ALTER TABLE Certidao add column nmArqImportacao VARCHAR(30)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' The UPDATE has no WHERE clause, so every ParametroSistema row receives these defaults.
        ' All flags are set to 'S' except inExeNome, which is set to 'N', and nrVersaoIntegracaoAR
        ' is set to 1.
        glbSQL = "UPDATE ParametroSistema SET "
        glbSQL = glbSQL & "inAtuRegTabAcessoria = 'S', "
        glbSQL = glbSQL & "inExeContrGlobal = 'S', "
        glbSQL = glbSQL & "inExeCPFCNPJ = 'S', "
        glbSQL = glbSQL & "inExeNome = 'N', "
        glbSQL = glbSQL & "inMantemExecutado = 'S', "
        glbSQL = glbSQL & "inAtuRegCadastro = 'S', "
        glbSQL = glbSQL & "nrVersaoIntegracaoAR = 1"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' The new name column must be filled while nrArqImportacao still exists, because the DROP
        ' two steps later removes the only source for the value.
        glbSQL = "UPDATE Certidao SET "
        ' The string concatenation, CSTR and COMPLETA calls sit inside the SQL text. The database
        ' engine evaluates them for each row, not Visual Basic, so the result depends on the
        ' engine providing a COMPLETA function.
        glbSQL = glbSQL & "nmArqImportacao = 'CERT' & CSTR(COMPLETA(nrArqImportacao, '0000')) & '.TXT'"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' The old numeric column is dropped only after the copy succeeds. If the UPDATE fails, the
        ' GoTo skips this step and both columns stay in place.
        glbSQL = "ALTER TABLE Certidao drop column nrArqImportacao"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        Return True

L0001:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Adds an exercise-year column to Processo and fills it from each row's inclusion date. It
    ''' returns True only if both statements succeed.
    ''' </summary>
    Function funAlteraBase5090200() As Boolean

        On Error GoTo L0001

        glbSQL = "ALTER TABLE Processo add column dtAnoExercicio SMALLINT"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        ' YEAR extracts the four-digit year, which fits in SMALLINT. Rows whose dtinclusao is NULL
        ' keep a NULL year.
        glbSQL = "UPDATE Processo SET dtAnoExercicio = YEAR(dtinclusao)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo L0001
        End If

        Return True

L0001:

        ' This handler works the same way as the others in this module. A code of 1 retries the
        ' failed statement, and any other code falls through and returns False.
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select

    End Function

End Module
