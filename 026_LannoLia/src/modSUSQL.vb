' Opens ODBC connections through DAO, runs queries and commands against them, and rewrites
' Access-style SQL into SQL Server syntax before running it. The helpers supConsultaSQL,
' supExecutaSQL, supContaSQL and supValorSQL all reach zzzCreateRecordset. That routine picks the
' connection, converts the text through supConverteSQL unless told not to, opens or executes the
' statement, and turns a DAO failure into the message held in glbMensagemErroODBC. The SQL Server
' converter splits the statement into tokens in the shared glfSQLArray, edits them in place by
' position and joins them back. A counted transaction opens its own workspace and connections;
' while glbInTransacao is set, routed statements run on a connection of that workspace, so
' supBeginTrans comes first and supCommitTrans or supRollback ends the work.
Imports System.Text
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Public Module modSUSQL

  ''' <summary>
  ''' Token record filled by zzzMontaSQLArray. Tipo is 1 for a keyword from the fixed list, 2 for
  ''' any other word, 3 for quoted text, 4 for an operator or punctuation, 5 for text between #
  ''' marks and 6 for a number. The same number later chooses the column of glfSQLArray that the
  ''' token's text is written into.
  ''' </summary>
  Friend Structure typSQLPalavra
    Dim Tipo  As Byte
    Dim Valor As String
  End Structure

  ''' <summary>
  ''' Default connection, used whenever a query helper receives Nothing as its database; the shorter
  ''' supAbreBancoDadosODBC overloads store the opened connection here.
  ''' </summary>
  Public glbDataBaseODBC                    As DAODatabase
  ''' <summary>
  ''' One-based list of the connections opened in the transaction workspace. Each entry keeps its
  ''' DSN and upper-cased server name so that zzzTrocaBancoSeNecessario can match a later connect
  ''' string to an existing entry. Element 0 is never used, and ReDim to 0 means the list is empty.
  ''' </summary>
  Public glbDatabasesTransacao()            As typDatabaseTransacao
  ''' <summary>
  ''' The entry of glbDatabasesTransacao chosen by the most recent zzzTrocaBancoSeNecessario call;
  ''' zzzCreateRecordset sends each statement here while glbInTransacao is True.
  ''' </summary>
  Public glbDatabaseTransacao               As DAODatabase
  ''' <summary>
  ''' Receives dynaset and dynamic recordsets from the six-argument supCreateRecordset; each new
  ''' open closes the recordset held before it.
  ''' </summary>
  Public glbDynaSet                         As DAORecordset
  ''' <summary>
  ''' When True, supBeginTrans skips its development-mode warning about a nested call but still
  ''' counts that call.
  ''' </summary>
  Public glbIgnoraMensagemTransacoesAninhadas As Boolean
  ''' <summary>
  ''' Set by a successful supBeginTrans, or by assigning a workspace that has databases to
  ''' glbWorkSpaceTransacao. It stays set until the outermost commit or rollback, and while it is
  ''' set zzzCreateRecordset reroutes every statement.
  ''' </summary>
  Public glbInTransacao                     As Boolean
  ''' <summary>
  ''' Error number recorded by zzzTrataErroCreateRecordset for the last failed statement: 3200 when
  ''' the provider number was mapped to it, otherwise the number Err held when the failure was
  ''' caught.
  ''' </summary>
  Public glbNrErroODBC                      As Integer
  ''' <summary>
  ''' Set to 2 by supAbreBancoDadosODBC; supConverteSQL applies the SQL Server rewrite for 2 and the
  ''' Access rewrite for 1.
  ''' </summary>
  Public glbPlataforma                      As Integer
  ''' <summary>
  ''' Count of rows affected, refreshed only by a RECORDSET_EXECUTESQL statement that ran without
  ''' error; other statement types leave the previous count in place.
  ''' </summary>
  Public glbRegistrosExecuteSQL             As Integer
  ''' <summary>
  ''' Default snapshot target: each six-argument supCreateRecordset snapshot call replaces it and
  ''' closes the old one, and supTrataDependenciaTabela also leaves its listing here.
  ''' </summary>
  Public glbSnapShot                        As DAORecordset
  ''' <summary>
  ''' Table-type target: zzzCreateRecordset closes it and then reopens it for every RECORDSET_TABLE
  ''' request.
  ''' </summary>
  Public glbTable                           As DAORecordset
  ''' <summary>
  ''' Workspace created on the first supAbreBancoDadosODBC call and reused for every later
  ''' connection opened there.
  ''' </summary>
  Public glbWorkSpace                       As DAOWorkspace
  ''' <summary>
  ''' Token grid rebuilt by zzzMontaSQLArray on each conversion. Row i holds token i, and only the
  ''' column equal to the token's type is filled. Rewrites may place text in other columns of the
  ''' same row. zzzJuntaArray reads columns 1 to 6 of each row in order, so the column chosen
  ''' decides where inserted text lands within that row. Row 0 is always empty.
  ''' </summary>
  Private glfSQLArray(,)                    As String
  ''' <summary>
  ''' Depth counter for supBeginTrans calls. The first call starts a real transaction and later
  ''' calls only add one. supCommitTrans and supRollback subtract one and act only when the counter
  ''' returns to zero.
  ''' </summary>
  Private glfTransacoesAninhadas            As Integer
  ''' <summary>
  ''' Backing field for glbWorkSpaceTransacao; assign through the property so that the list of
  ''' transaction connections is rebuilt.
  ''' </summary>
  Private glfWorkSpaceTransacao             As DAOWorkspace

  Public glbConnect                         As String = ""

  ''' <summary>
  ''' Message built by zzzTrataErroCreateRecordset, with labelled sections for the description, the
  ''' SQL, the connection without its password, the system and the executable. The Friend
  ''' supConsultaSQL and supEnumeraSQL throw it inside a DataException.
  ''' </summary>
  Public glbMensagemErroODBC                As String = ""

  ''' <summary>
  ''' Upper-cased name of the database currently selected on the transaction connection;
  ''' zzzTrocaBancoSeNecessario sends USE only when a statement targets a different name.
  ''' </summary>
  Public glbNmBancoDadosTransacao           As String = ""

  ''' <summary>
  ''' Scratch buffer for the tokeniser, filled from index 1, so one statement can hold at most 16383
  ''' tokens. Each Valor is cleared after it is copied into glfSQLArray, so the next call starts
  ''' blank.
  ''' </summary>
  Private glfSQLPalavras(16383)             As typSQLPalavra

  ''' <summary>
  ''' Setting the workspace also rebuilds glbDatabasesTransacao from its open databases and sets
  ''' glbInTransacao; setting Nothing clears glbInTransacao. A new workspace with no databases
  ''' changes neither value, which is why supBeginTrans fills the list itself afterwards.
  ''' </summary>
  Public Property glbWorkSpaceTransacao As DAOWorkspace
    Get
      glbWorkSpaceTransacao = glfWorkSpaceTransacao
    End Get
    Set(value As DAOWorkspace)
      glfWorkSpaceTransacao = value
      zzzTrataDatabasesTransacao(value)
    End Set
  End Property

  ''' <summary>
  ''' Highest index of glbDatabasesTransacao, which equals the number of transaction connections
  ''' because index 0 is unused.
  ''' </summary>
  Public ReadOnly Property UBoundGlbDatabasesTransacao() As Integer
    Get
      UBoundGlbDatabasesTransacao = UBound6(glbDatabasesTransacao, 1)
    End Get
  End Property

  <Obsolete>
  Public Function supAbreBancoDadosAccess(ByVal parCaminhoBancoDados As String,
                                          ByVal parNomeBancoDados    As String,
                                          Optional ByVal parUsuario  As String = "",
                                          Optional ByVal parSenha    As String = "") _
                                          As Boolean

    Return False

  End Function

  ''' <summary>
  ''' Reads section ODBC of parINI and stores the opened connection in glbDataBaseODBC.
  ''' </summary>
  Public Function supAbreBancoDadosODBC(ByVal parINI As String) _
                                        As Boolean

    Return supAbreBancoDadosODBC(parINI,
                                 "ODBC",
                                 glbDataBaseODBC)

  End Function

  ''' <summary>
  ''' Reads the section the caller names and stores the opened connection in glbDataBaseODBC.
  ''' </summary>
  Public Function supAbreBancoDadosODBC(ByVal parINI       As String,
                                        ByVal parSecaoODBC As String) _
                                        As Boolean

    Return supAbreBancoDadosODBC(parINI,
                                 parSecaoODBC,
                                 glbDataBaseODBC)

  End Function

  ''' <summary>
  ''' Builds an ODBC connect string from parINI and the INI section, opens it in glbWorkSpace, then
  ''' prepares the session: language, privilege check and compatibility level. parDatabase is
  ''' assigned only when every step succeeds, so after a False return it keeps its previous value.
  ''' Example: "INI=app.ini;DATABASE=Db1" reads app.ini from the application folder and takes
  ''' DATABASE from the argument. DRIVER, SERVER or DSN, UID, PWD and COMPAT then come from section
  ''' parSecaoODBC.
  ''' </summary>
  Public Function supAbreBancoDadosODBC(ByVal parINI       As String,
                                        ByVal parSecaoODBC As String,
                                        ByRef parDatabase  As DAODatabase) _
                                        As Boolean

    Dim locPrompt       As Integer
    Dim locConnect      As String = ""
    Dim locI            As Integer
    Dim locDatabase     As DAODatabase
    Dim locPartes()     As String
    Dim locChave        As String = ""
    Dim locCompat       As String = ""
    Dim locValor        As String = ""
    Dim locDriver       As String = ""
    Dim locServer       As String = ""
    Dim locDBQ          As String = ""
    Dim locDSN          As String = ""
    Dim locNomeBanco    As String = ""
    Dim locUID          As String = ""
    Dim locPWD          As String = ""
    Dim locArquivoINI   As String = ""

    On Error GoTo TratarErro

    ' Blank input fails at once, before glbPlataforma or the workspace is touched.
    If Trim(parINI) = "" Then

      Return False

    End If

    ' Without "=", the whole argument is the configuration file name. With "=", it is a list of
    ' key=value pairs separated by semicolons, and the key INI can still name the file.
    If InStr(parINI, "=") = 0 Then

      locArquivoINI = parINI

    Else

      locPartes = Split6(parINI, ";", -1, CompareMethod.Binary)

      For locI = LBound6(locPartes, 1) To UBound6(locPartes, 1)

        ' A part with no "=" sets the key to empty, so the Select below matches nothing and the
        ' part is ignored; keys not listed are ignored the same way. Keys are compared
        ' case-insensitively, values are trimmed, and a repeated key keeps its last value.
        If InStr(locPartes(locI), "=") = 0 Then

          locChave = ""
          locValor = ""

        Else

          locChave = Trim(Left(locPartes(locI),
                               InStr(locPartes(locI), "=") - 1))

          locValor = Trim(Mid(locPartes(locI),
                              InStr(locPartes(locI), "=") + 1))

        End If

        Select Case UCase(locChave)

          Case "INI"

            locArquivoINI = locValor

          Case "DRIVER"

            locDriver = locValor

          Case "SERVER"

            locServer = locValor

          Case "DBQ"

            locDBQ = locValor

          Case "DSN"

            locDSN = locValor

          Case "DATABASE"

            locNomeBanco = locValor

          Case "UID"

            locUID = locValor

          Case "PWD"

            locPWD = locValor

          Case "COMPAT"

            locCompat = locValor

        End Select

      Next locI

    End If

    glbPlataforma = 2

    ' A bare file name with no backslash is resolved against the application folder, and a
    ' separator is added only when the folder path lacks a trailing one.
    If locArquivoINI <> "" And
       InStr(locArquivoINI, "\") = 0 Then

      locArquivoINI = supObjetoApp().Path &
                      If(Right(supObjetoApp().Path, 1) = "\", "", "\") &
                      locArquivoINI

    End If

    ' Values given in the argument win. Each value still empty is read from section parSecaoODBC
    ' through supRetornaValorEntradaINI, with "" as the default.
    If locDriver = "" Then

      locDriver = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "DRIVER", "")

    End If

    ' A connection that names a driver discards any DSN, even one given in the argument, and reads
    ' SERVER from the file. Without a driver the DSN is used, and SERVER is only what the argument
    ' supplied. DBQ is never read from the file.
    If locDriver = "" Then

      If locDSN = "" Then

        locDSN = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "DSN", "")

      End If

    Else

      locDSN = ""

      If locServer = "" Then

        locServer = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "SERVER", "")

      End If

    End If

    If locNomeBanco = "" Then

      locNomeBanco = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "DATABASE", "")

    End If

    If locUID = "" Then

      locUID = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "UID", "")

    End If

    If locPWD = "" Then

      locPWD = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "PWD", "")

    End If

    If locCompat = "" Then

      locCompat = supRetornaValorEntradaINI(locArquivoINI, parSecaoODBC, "COMPAT", "")

    End If

    ' The connect string is built in this order: DRIVER, SERVER, DBQ and DSN, then DATABASE, UID
    ' and PWD, which are appended after the workspace step. Empty values are left out, except PWD,
    ' which is always written and left empty when none was found.
    locConnect = "ODBC;"

    If locDriver <> "" Then

      locConnect = locConnect & "DRIVER=" & locDriver & ";"

    End If

    If locServer <> "" Then

      locConnect = locConnect & "SERVER=" & locServer & ";"

    End If

    If locDBQ <> "" Then

      locConnect = locConnect & "DBQ=" & locDBQ & ";"

    End If

    If locDSN <> "" Then

      locConnect = locConnect & "DSN=" & locDSN & ";"

    End If

    ' locPrompt stays 0 in development mode and becomes 1 otherwise. In DAO's DriverPromptEnum, 1
    ' is dbDriverNoPrompt, so outside development the driver never shows its own dialog.
    If Not supModoDesenvolvimento() Then

      locPrompt = 1

    End If

    ' From here up to the Err check, errors are collected instead of jumping to TratarErro, so a
    ' failed open can be reported with the connection details rather than through the generic
    ' handler.
    On Error Resume Next

    ' The workspace is created only once; later calls reuse it rather than replacing it.
    If glbWorkSpace Is Nothing Then

      glbWorkSpace = DBEngine6.CreateWorkspace("",
                                               "",
                                               "",
                                               DAOEnums.WorkspaceTypeEnum.dbUseODBC)

    End If

    If locNomeBanco <> "" Then

      locConnect = locConnect & "DATABASE=" & locNomeBanco & ";"

    End If

    If locUID <> "" Then

      locConnect = locConnect & "UID=" & locUID & ";"

    End If

    If locPWD <> "" Then

      ' The stored password passes through supDescriptografaXOR, with the user name as the second
      ' argument, before it is placed in the string; the INI value is never used as written.
      locConnect = locConnect & "PWD=" & supDescriptografaXOR(locPWD, locUID) & ";"

    Else

      locConnect = locConnect & "PWD=;"

    End If

    ' OpenDatabase with Nothing as the name relies entirely on the connect string. On failure
    ' zzzTrataErroAbreBanco turns the DAO error list into a readable message, and the function
    ' returns False without setting parDatabase.
    locDatabase = glbWorkSpace.OpenDatabase(Nothing,
                                            locPrompt,
                                            False,
                                            locConnect)

    If Err.Number > 0 Then

      supMsgBox(zzzTrataErroAbreBanco(Err.Number,
                                      locArquivoINI,
                                      locDSN,
                                      locDriver,
                                      locConnect,
                                      locNomeBanco,
                                      locServer),
                MsgBoxStyle.Exclamation,
                "")

      Return False

    End If

    ' Normal error handling resumes here; any unexpected error below is reported through
    ' supTrataErro, and the function returns False.
    On Error GoTo TratarErro

    ' The language command runs with flags 640, which is 512 (no SQL conversion) plus 128 (no
    ' error dialog and no remote log), so a failure is reported only by the message here.
    If Not xxxExecuta_SET_LANGUAGE_us_english(locDatabase) Then

      supSMsgBox("Não foi possível mudar a linguagem da conexão ao banco de dados.", 48)
      Return False

    End If

    ' The login must be a server sysadmin or the owner of the database, as checked by
    ' supVerificaPrivilegioUsuarioSQLServer.
    If Not supVerificaPrivilegioUsuarioSQLServer(locUID, locDatabase) Then

      supSMsgBox("O usuário " & locUID & " não tem privilégio para administrar o banco de dados." & vbCr &
                 " A entrada no sistema será abortada.",
                 48)

      Return False

    End If

    ' The compatibility adjustment runs unless COMPAT is FALSE in any letter case; an empty or
    ' different value still runs it, and its result is ignored.
    If UCase(locCompat) <> "FALSE" Then

      zzzAjustaNivelCompatibilidade(locDatabase, locNomeBanco)

    End If

    parDatabase = locDatabase

    Return True

TratarErro:

    ' When supTrataErro returns True, execution stops in the debugger; either way the function
    ' returns False.
    If supTrataErro(Err, "") Then

      Stop

    End If

    Return False

  End Function

  <Obsolete>
  Public Function supAnexaTabelaODBC(ByVal parDatabase     As DAODatabase,
                                     ByVal parDatabaseODBC As DAODatabase,
                                     ByVal parTabela       As String,
                                     ByVal parSobregrava   As Boolean,
                                     ByVal parExibeErro    As Boolean) _
                                     As Boolean

    Return False

  End Function

  ''' <summary>
  ''' Starts a counted transaction on a dedicated connection. A new workspace named "Transação"
  ''' opens its own copy of glbDataBaseODBC's connect string, so statements routed there stay apart
  ''' from the main connection until commit or rollback. Example: Begin, Begin, Commit, Commit moves
  ''' the counter through 1, 2, 1, 0. Only the first Begin returns True and calls BeginTrans, and
  ''' only the last Commit commits. The inner Begin returns False while the outer transaction
  ''' carries on.
  ''' </summary>
  Public Function supBeginTrans() As Boolean

    Dim locConnect As String = ""

    Try

      supRastrear("supBeginTrans",
                  glfTransacoesAninhadas)

      ' When a transaction is already open, only the counter moves: no second transaction starts,
      ' and the function returns False.
      If glbInTransacao Then

        If Not glbIgnoraMensagemTransacoesAninhadas AndAlso
           supModoDesenvolvimento() Then

          glbGenericas.EmiteMensagem("O procedimento supBeginTrans impede o aninhamento de transações. " &
                                     "A transação será abortada.",
                                     MsgBoxStyle.Critical)

        End If

        glfTransacoesAninhadas = glfTransacoesAninhadas + 1
        Return False

      ElseIf glfTransacoesAninhadas > 0 AndAlso
             supModoDesenvolvimento() Then

        ' Reached when the counter is positive but no transaction is flagged. Only development
        ' mode reports it. The transaction still starts and adds one to the leftover count, so one
        ' more commit is then needed to reach zero.
        glbGenericas.EmiteMensagem("Há um comportamento suspeito na chamada do procedimento supBeginTrans: " &
                                   "glbInTransacao = False; " &
                                   "glfTransacoesAninhadas = " & CStr(glfTransacoesAninhadas) & ".",
                                   MsgBoxStyle.Critical)

      End If

      ' The transaction connection reuses glbDataBaseODBC's connect string. If glbDataBaseODBC was
      ' never opened, this line raises an error, and the Catch returns False.
      locConnect = glbDataBaseODBC.Connect
      glbWorkSpaceTransacao = DBEngine6.CreateWorkspace("Transação",
                                                        "",
                                                        "",
                                                        DAOEnums.WorkspaceTypeEnum.dbUseODBC)

      ' The list is reset to exactly one entry, a second connection to the main database;
      ' zzzTrocaBancoSeNecessario appends more entries when a statement targets another connect
      ' string, DSN or server.
      ReDim glbDatabasesTransacao(1)
      glbDatabasesTransacao(1).Database = glbWorkSpaceTransacao.OpenDatabase(Nothing,
                                                                             DAOEnums.DriverPromptEnum.dbDriverNoPrompt,
                                                                             False,
                                                                             locConnect)

      glbDatabasesTransacao(1).DSN = supRetornaParametro(glbDatabasesTransacao(1).Database.Connect,
                                                         "DSN",
                                                         "")

      ' The server and database names are recorded so that later statements can be matched by
      ' server and switched with USE, instead of opening one connection per database.
      glbDatabasesTransacao(1).ServerName = zzzExtraiNomeServidor(glbDatabasesTransacao(1).Database.Connect)
      glbNmBancoDadosTransacao = zzzExtraiNomeBanco(glbDatabasesTransacao(1).Database.Connect)

      'Permite execução de comandos de longa duração
      glbDatabasesTransacao(1).Database.QueryTimeout = 0

      ' The counter and the flag change only after BeginTrans succeeds, so a failure leaves the
      ' module outside any transaction.
      glbWorkSpaceTransacao.BeginTrans()

      glfTransacoesAninhadas = glfTransacoesAninhadas + 1
      glbInTransacao = True

      Return True

    Catch objException As Exception

      ' For error 3146, the connection-failure message is rebuilt from the DAO error list and
      ' thrown with the original exception inside it; any other error goes to supTrataErro, and
      ' the function returns False.
      If Err.Number = 3146 Then

        Throw New Exception(zzzTrataErroAbreBanco(Err.Number,
                                                  "",
                                                  "",
                                                  "",
                                                  locConnect,
                                                  "",
                                                  ""),
                            objException)

      End If

      If supTrataErro(Err, "") Then

        Stop

      End If

      Return False

    End Try

  End Function

  ''' <summary>
  ''' Takes an exclusive table lock by reading one row WITH (TABLOCKX). Inside a transaction, SQL
  ''' Server holds that lock until commit or rollback; outside one, the lock ends with the
  ''' statement.
  ''' </summary>
  Public Function supBloqueiaTabela(ByVal parDatabaseODBC    As DAODatabase,
                                    ByVal parTabela          As String,
                                    ByVal parPlataforma      As Integer) _
                                    As Boolean

    Return xxxExecuta_SELECT_WITH_TABLOCKX(parTabela,
                                           parDatabaseODBC)

  End Function

  ''' <summary>
  ''' Ends one level of the counted transaction. Only when the counter reaches zero is the workspace
  ''' committed, every transaction connection closed, the list emptied and the workspace released,
  ''' which also clears glbInTransacao through the property. A call made with the counter already at
  ''' zero skips the counting and commits directly; with no transaction workspace open, that raises
  ''' an error, and the function returns False.
  ''' </summary>
  Public Function supCommitTrans() As Boolean

    Dim locCountAux As Integer

    Try

      supRastrear("supCommitTrans",
                  glfTransacoesAninhadas)

      If glfTransacoesAninhadas > 0 Then

        glfTransacoesAninhadas = glfTransacoesAninhadas - 1

        If glfTransacoesAninhadas > 0 Then

          Return False

        End If

      End If

      glbWorkSpaceTransacao.CommitTrans(0)

      ' The list is one-based, so index 0 is skipped.
      For locCountAux = 1 To UBound6(glbDatabasesTransacao, 1)

        glbDatabasesTransacao(locCountAux).Database.Close()

      Next locCountAux

      ReDim glbDatabasesTransacao(0)
      glbWorkSpaceTransacao.Close()
      glbWorkSpaceTransacao = Nothing
      glbInTransacao = False

      Return True

    Catch objException As Exception

      If supTrataErro(Err, "") Then

        Stop

      End If

      Return False

    End Try

  End Function

  <Obsolete>
  Public Function supCompartilhaLDB(ByVal parNomeLDB As String) _
                                   As Boolean

    Return False

  End Function

  ''' <summary>
  ''' Asks about a service by name. It creates a temporary procedure SP_SERVICO that passes the name
  ''' to master.dbo.xp_ServiceControl with QUERYSTATE, executes it, reads the first column and drops
  ''' the procedure again. The result is True only when that column reads RUNNING., in any letter
  ''' case. A failed drop or create returns False; a failed EXEC still drops the procedure and
  ''' returns False.
  ''' </summary>
  Public Function supConsultaServico(ByVal parNomeServico As String) _
                                    As Boolean

    Dim locRetorno As Boolean

    Try

      ' The procedure is dropped first, so a copy left over from an earlier call cannot make
      ' CREATE PROCEDURE fail.
      If Not xxxExecuta_DROP_PROCEDURE_SP_SERVICO() Then

        Return False

      End If

      If Not xxxExecuta_CREATE_PROCEDURE_SP_SERVICO(parNomeServico) Then

        Return False

      End If

      Dim locRecordset As DAORecordset

      If xxxConsulta_EXEC_SP_SERVICO(locRecordset) Then

        locRetorno = (UCase(locRecordset(0).Value) = "RUNNING.")

        locRecordset.Close()

      End If

      If Not xxxExecuta_DROP_PROCEDURE_SP_SERVICO() Then

        Return False

      End If

      Return locRetorno

    Catch objException As Exception

      If supTrataErro(Err, "") Then

        Stop

      End If

      Return False

    End Try

  End Function

  ''' <summary>
  ''' Runs parSQL as a snapshot and hands the recordset back in parRecordset, returning True only
  ''' when zzzCreateRecordset reports -1. The connection is parDatabase, or glbDataBaseODBC when
  ''' that is Nothing, or the matching transaction connection while a transaction is open. On
  ''' failure parRecordset keeps its previous value.
  ''' </summary>
  Public Function supConsultaSQL(ByVal parSQL              As String,
                                 ByVal parParametros       As Integer,
                                 ByVal parDatabase         As DAODatabase,
                                 ByRef parRecordset        As DAORecordset) _
                                 As Boolean

    Return -1 = supCreateRecordset(parSQL,
                                   parParametros,
                                   Nothing,
                                   parDatabase,
                                   TipoRecordset.RECORDSET_SNAPSHOT,
                                   0,
                                   parRecordset)

  End Function

  ''' <summary>
  ''' Exception-style wrapper that returns the recordset. On failure it returns Nothing when flag
  ''' 128 is set and otherwise throws a DataException holding glbMensagemErroODBC. Flag 128 also
  ''' stops the error dialog and the remote log in zzzCreateRecordset, so with 128 a failure raises
  ''' no dialog, log entry or exception.
  ''' </summary>
  Friend Function supConsultaSQL(parSQL        As String,
                                 parParametros As Integer,
                                 parDatabase   As DAODatabase) _
                                 As DAORecordset

    Dim locRecordset    As DAORecordset

    If Not supConsultaSQL(parSQL,
                          parParametros,
                          parDatabase,
                          locRecordset) Then

      If (parParametros And 128) = 128 Then

        Return Nothing

      Else

        Throw New System.Data.DataException(glbMensagemErroODBC)

      End If

    Else

      Return locRecordset

    End If

  End Function

  ''' <summary>
  ''' Returns the number of rows parSQL yields, or -1 when the query fails. The count is complete
  ''' because zzzOpenRecordset moves to the last row before returning: a query yielding 3 rows
  ''' returns 3, and an empty result returns 0. The recordset is closed before the function returns.
  ''' </summary>
  Public Function supContaSQL(ByVal parSQL         As String,
                              Optional ByVal parParametros  As Integer = 0,
                              Optional ByVal parDatabase    As DAODatabase = Nothing) _
                              As Integer

    Dim locRecordset As DAORecordset

    If Not supConsultaSQL(parSQL,
                          parParametros,
                          parDatabase,
                          locRecordset) Then

      Return -1

    End If

    supContaSQL = locRecordset.RecordCount
    locRecordset.Close()

  End Function

  ''' <summary>
  ''' Anything IsNumeric6 rejects gives "". Otherwise the value is formatted with at least two and
  ''' up to sixteen decimals and no thousands separator, and the first comma becomes a dot, so a
  ''' comma-decimal result such as 1234,50 comes out as 1234.50.
  ''' </summary>
  Public Function supConverteNumeroFormatoAmericano(ByVal parValor As String) _
                                                    As String

    Dim locPosicao  As Integer

    If Not IsNumeric6(parValor) Then
      supConverteNumeroFormatoAmericano = ""
    Else
      parValor = Format6(parValor, "#0.00##############", 0, 0)
      locPosicao = InStr(parValor, ",")
      If locPosicao > 0 Then
        Mid(parValor, locPosicao, 1) = "."
      End If
      supConverteNumeroFormatoAmericano = parValor
    End If

  End Function

  ''' <summary>
  ''' Formats a Double with the en-US culture: dot decimal, no grouping, up to sixteen decimals and
  ''' no trailing zeros, so 1234.5 gives 1234.5 and 3 gives 3, whatever the machine's regional
  ''' settings.
  ''' </summary>
  Public Function supConverteNumeroFormatoAmericano(ByVal parValor As Double) _
                                                    As String
    Return parValor.ToString("0.################",
                             System.Globalization.CultureInfo.
                             GetCultureInfo("en-US"))
  End Function

  ''' <summary>
  ''' Prepares SQL text for the target platform. For recordset types numbered below 4, a trimmed
  ''' text with no space is treated as a bare table name, so "Clientes" becomes SELECT * FROM
  ''' Clientes before conversion. Platform 2 runs the SQL Server token rewrite and 1 the Access
  ''' rewrite. Platform 3 only warns in development mode; both 3 and any other value return the text
  ''' trimmed but otherwise unchanged.
  ''' </summary>
  Public Function supConverteSQL(ByVal parSQL              As String,
                                 ByVal parTipoRecordset    As Integer,
                                 ByVal parPlataforma       As Integer) _
                                 As String

    parSQL = Trim(parSQL)

    If parTipoRecordset < 4 AndAlso
       InStr(parSQL, " ") = 0 Then

      parSQL = "SELECT * FROM " & parSQL

    End If

    Select Case parPlataforma

      Case 2

        parSQL = zzzConverteSQLSQLServer(parSQL)

      Case 1

        parSQL = zzzConverteSQLAccess(parSQL)

      Case 3

        If supModoDesenvolvimento() Then

          supSMsgBox("A plataforma Oracle não está mais disponível para conversão.", 48)

        End If

    End Select

    supConverteSQL = parSQL

  End Function

  <Obsolete>
  Public Sub supCreateDynaset(ByVal parDatabase         As DAODatabase,
                              ByVal parSQL              As String,
                              ByVal parParametros       As Integer,
                              ByRef parVariavelRecordSet As Object)

  End Sub

  ''' <summary>
  ''' Opens into a module-level recordset chosen by type. Snapshots replace glbSnapShot, dynasets
  ''' and dynamic recordsets replace glbDynaSet, and execute types get no variable; table opens go
  ''' to glbTable inside zzzCreateRecordset. Because the global is passed ByRef, zzzOpenRecordset
  ''' closes its previous contents once the new one is open. The result is -1 on success, 0 on an
  ''' unexpected error, or the mapped error number.
  ''' </summary>
  Public Function supCreateRecordset(ByVal parSQL              As String,
                                     ByVal parParametros       As Integer,
                                     ByVal parDatabase         As DAODatabase,
                                     ByVal parDatabaseODBC     As DAODatabase,
                                     ByVal parRecordset        As TipoRecordset,
                                     ByVal parPlataforma       As Integer) _
                                     As Integer

    If parRecordset = TipoRecordset.RECORDSET_SNAPSHOT Then

      supCreateRecordset = zzzCreateRecordset(parSQL,
                                              parParametros,
                                              parDatabaseODBC,
                                              parRecordset,
                                              glbSnapShot)

    ElseIf parRecordset = TipoRecordset.RECORDSET_DYNAMIC OrElse
           parRecordset = TipoRecordset.RECORDSET_DYNASET Then

      supCreateRecordset = zzzCreateRecordset(parSQL,
                                              parParametros,
                                              parDatabaseODBC,
                                              parRecordset,
                                              glbDynaSet)

    Else

      supCreateRecordset = zzzCreateRecordset(parSQL,
                                              parParametros,
                                              parDatabaseODBC,
                                              parRecordset,
                                              Nothing)

    End If

  End Function

  ''' <summary>
  ''' Same routing as above, but the recordset goes into the caller's variable, whose previous
  ''' recordset is closed once the new one opens.
  ''' </summary>
  Public Function supCreateRecordset(ByVal parSQL              As String,
                                     ByVal parParametros       As Integer,
                                     ByVal parDatabase         As DAODatabase,
                                     ByVal parDatabaseODBC     As DAODatabase,
                                     ByVal parRecordset        As TipoRecordset,
                                     ByVal parPlataforma       As Integer,
                                     ByRef parVariavelRecordSet As DAORecordset) _
                                     As Integer

    Return zzzCreateRecordset(parSQL,
                              parParametros,
                              parDatabaseODBC,
                              parRecordset,
                              parVariavelRecordSet)

  End Function

  ''' <summary>
  ''' Stores the recordset in glbMatrizSnapShot(parIndice) only on success. Not applied to the
  ''' Integer result is False only for -1, so -1 stores the recordset. A result of 0 (Not gives -1)
  ''' or an error number such as 3022 (Not gives -3023) returns without storing.
  ''' </summary>
  Public Function supCreateRecordsetMatrizSnapshot(ByVal parSQL              As String,
                                                   ByVal parParametros       As Integer,
                                                   ByVal parDatabase         As DAODatabase,
                                                   ByVal parDatabaseODBC     As DAODatabase,
                                                   ByVal parRecordset        As TipoRecordset,
                                                   ByVal parPlataforma       As Integer,
                                                   ByVal parIndice           As Integer) _
                                                   As Integer

    Dim locRetorno       As Integer
    Dim locRecordset       As DAORecordset

    locRetorno = supCreateRecordset(parSQL,
                                    parParametros,
                                    parDatabase,
                                    parDatabaseODBC,
                                    parRecordset,
                                    parPlataforma,
                                    locRecordset)

    If Not locRetorno Then
      supCreateRecordsetMatrizSnapshot = locRetorno
    Else
      glbMatrizSnapShot(parIndice) = locRecordset
      supCreateRecordsetMatrizSnapshot = locRetorno
    End If

  End Function

  ''' <summary>
  ''' Opens a snapshot directly through DAO, without SQL conversion or transaction routing, and
  ''' retries while the open fails. Errors 3011, 3078, 3061 and 3075 end the call at once, with the
  ''' variable unchanged and no message; any other error is retried. After repeated failures the
  ''' user chooses to retry, which restarts the counter, or to end the program; cancelling the
  ''' shutdown also restarts the counter. When parDatabase is Nothing, glbDatabase is used rather
  ''' than glbDataBaseODBC.
  ''' </summary>
  Public Sub supCreateSnapshot(ByVal parDatabase          As DAODatabase,
                               ByVal parSQL               As String,
                               ByVal parParametros        As Integer,
                               ByRef parVariavelRecordSet As Object)

    On Error GoTo TratarErro

zzzZerarContadorDeTentativas:

    ' The Dim sits after the label, and the GoTo back to zzzZerarContadorDeTentativas re-runs the
    ' assignment below, which is what restarts the attempt count.
    Dim locTentativas       As Integer

    locTentativas = 0

zzzTentarCriarRecordSet:

    ' Errors from the open are tested by number below instead of jumping to TratarErro.
    On Error Resume Next

    If parDatabase Is Nothing Then
      parVariavelRecordSet = glbDatabase.OpenRecordset(parSQL,
                                                       DAOEnums.RecordsetTypeEnum.dbOpenSnapshot,
                                                       Nothing,
                                                       Nothing)
    Else
      parVariavelRecordSet = parDatabase.OpenRecordset(parSQL,
                                                       DAOEnums.RecordsetTypeEnum.dbOpenSnapshot,
                                                       Nothing,
                                                       Nothing)
    End If

    If (Err.Number <> 0) Then

      If Err.Number = 3011 Or
         Err.Number = 3078 Or
         Err.Number = 3061 Or
         Err.Number = 3075 Then

        Exit Sub

      Else

        locTentativas = locTentativas + 1

        If locTentativas > 10 Then

          On Error GoTo TratarErro

          If glbGenericas.EmiteQuestionamento("Alguma das tabelas presentes no comando SQL " &
                                              "se encontra em uso - " & parSQL & "." & vbCr & vbCr &
                                              glbInstanciaTratamentoErros.DescricaoErro(Err.Number) & vbCr & vbCr &
                                              "Deseja tentar novamente?",
                                              MsgBoxStyle.Question Or
                                              MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            GoTo zzzZerarContadorDeTentativas

          ElseIf glbGenericas.EmiteQuestionamento("O número de tentativas foi excedido. " &
                                                  "Confirma o encerramento do sistema?",
                                                  MsgBoxStyle.Critical Or
                                                  MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            glbSuporteVB6.VBEnd()

          Else

            GoTo zzzZerarContadorDeTentativas

          End If

        Else

          ' Between attempts, DBEngine6.Idle is called and supDelay(200) pauses before jumping
          ' back. The counter passes 10 only on the eleventh failure, so the first question
          ' appears after eleven attempts.
          DBEngine6.Idle(Nothing)

          Call supDelay(200)
          GoTo zzzTentarCriarRecordSet

        End If

      End If

    End If

    Exit Sub

TratarErro:

    If supTrataErro(Err, "") Then

      Stop

    End If

  End Sub

  ''' <summary>
  ''' Executes a command as RECORDSET_EXECUTE, converting it unless flag 512 is set, and returns
  ''' True only for -1. Inside a transaction the command runs on the connection chosen by
  ''' zzzTrocaBancoSeNecessario.
  ''' </summary>
  Public Function supExecutaSQL(ByVal parSQL              As String,
                                Optional ByVal parParametros        As Integer = 0,
                                Optional ByVal parDatabase        As DAODatabase = Nothing) _
                                As Boolean

    supExecutaSQL = -1 = supCreateRecordset(parSQL,
                                            parParametros,
                                            Nothing,
                                            parDatabase,
                                            TipoRecordset.RECORDSET_EXECUTE,
                                            0)

  End Function

  ''' <summary>
  ''' True when parSQL returns at least one row; a failing query gives False, the same result as an
  ''' empty one.
  ''' </summary>
  Public Function supExisteSQL(ByVal parSQL          As String,
                               Optional ByVal parParametros    As Integer = 0,
                               Optional ByVal parDatabase    As DAODatabase = Nothing) _
                               As Boolean

    Dim locRecordset As DAORecordset

    If Not supConsultaSQL(parSQL,
                          parParametros,
                          parDatabase,
                          locRecordset) Then
      supExisteSQL = False
    Else
      supExisteSQL = Not locRecordset.EOF
      locRecordset.Close()
    End If

  End Function

  <Obsolete>
  Public Function supIDUsuario() As Integer

    Return 0

  End Function


  ''' <summary>
  ''' A memo field counts as null when its value equals "". Any other field counts as null when its
  ''' Value is a database Null, and any other argument when it is itself Null. A memo holding an
  ''' empty string gives True; an empty text field gives False.
  ''' </summary>
  Public Function supIsNull(parItem As Object) _
                            As Boolean

    If TypeOf parItem Is DAOField Then

      If parItem.Type = DAOEnums.DataTypeEnum.dbMemo Then

        If parItem.Value = "" Then

          Return True

        Else

          Return False

        End If

      Else

        Return VarType6(parItem.Value) = VariantType.Null

      End If

    Else

      Return VarType6(parItem) = VariantType.Null

    End If

  End Function

  ''' <summary>
  ''' Server time from SELECT GETDATE(); the local clock is returned instead when the query fails,
  ''' returns no rows or yields Null.
  ''' </summary>
  Public Function supRetornaDataServidor() As Date

    Return xxxRetorna_GETDATE_dtServidor()

  End Function

  ''' <summary>
  ''' Builds a #MM/DD/YYYY# literal from a day-first date. A ten-character value containing / is
  ''' read as DD/MM/YYYY and an eight-character value as DDMMYYYY, so 05/03/YYYY and 0503YYYY both
  ''' give #03/05/YYYY#. Any other length returns the text NULL. The SQL Server conversion later
  ''' turns the # form into a quoted string.
  ''' </summary>
  Public Function supRetornaDataSQL(ByVal parData As String) _
                                    As String

    If InStr(parData, "/") > 0 And
       Len6(parData) = 10 Then

      supRetornaDataSQL = "#" & Mid(parData, 4, 2) &
                          "/" & Left(parData, 2) &
                          "/" & Right(parData, 4) & "#"

    ElseIf Len6(parData) <> 8 Then

      supRetornaDataSQL = "NULL"

    Else

      supRetornaDataSQL = "#" & Mid(parData, 3, 2) &
                          "/" & Left(parData, 2) &
                          "/" & Right(parData, 4) & "#"

    End If

  End Function

  <Obsolete("O parâmetro [parPlataforma] não é mais necessário.")>
  Public Function supRollback(ByVal parPlataforma As Integer) As Boolean

    Return supRollback()

  End Function

  ''' <summary>
  ''' Undoes one level of the counted transaction. At zero or below nothing happens and False is
  ''' returned; above one the counter only drops. At exactly one, the workspace is rolled back and
  ''' every transaction connection is closed and the state cleared, as in supCommitTrans. Example:
  ''' Begin, Begin, Rollback, Commit moves the counter through 1, 2, 1, 0, and the final Commit
  ''' commits the work of both levels.
  ''' </summary>
  Public Function supRollback() As Boolean

    Dim locCountAux As Integer

    supRastrear("supRollback",
                glfTransacoesAninhadas)

    If glfTransacoesAninhadas <= 0 Then

      Return False

    Else

      glfTransacoesAninhadas = glfTransacoesAninhadas - 1

      If glfTransacoesAninhadas > 0 Then

        Return False

      Else

        glbWorkSpaceTransacao.Rollback()

        For locCountAux = 1 To UBound6(glbDatabasesTransacao, 1)

          glbDatabasesTransacao(locCountAux).Database.Close()

        Next locCountAux

        ReDim glbDatabasesTransacao(0)
        glbWorkSpaceTransacao.Close()
        glbWorkSpaceTransacao = Nothing
        glbInTransacao = False

        Return True

      End If

    End If

  End Function

  ''' <summary>
  ''' Lists the indexes, statistics and constraints of parTabela, limited to those on parCampo when
  ''' one is given. With parServico 2 it drops each one inside a counted transaction, rolling back
  ''' and returning False at the first failed drop; service 1 only lists. The listing is left in
  ''' glbSnapShot, at its end after service 2. The range check on parServico runs only in
  ''' development mode.
  ''' </summary>
  Public Function supTrataDependenciaTabela(ByVal parDatabase        As DAODatabase,
                                            ByVal parDatabaseODBC    As DAODatabase,
                                            ByVal parPlataforma      As Integer,
                                            ByVal parTabela          As String,
                                            ByVal parCampo           As String,
                                            ByVal parServico         As Integer) _
                                            As Boolean

    Dim locRecordset As DAORecordset

    Try

      If supModoDesenvolvimento() AndAlso
         (parServico < 1 Or
          parServico > 2) Then

        glbGenericas.EmiteMensagem("Serviço inválido para esta função.",
                                   MsgBoxStyle.Exclamation)

        Return False

      End If

      If Not xxxConsulta_SYSINDEXES(parTabela,
                                    parCampo,
                                    parDatabaseODBC,
                                    locRecordset) Then

        Return False

      End If

      If parServico = 2 Then

        ' The return value is ignored. If a transaction is already open, this call only deepens
        ' the counter, so the drops join the caller's transaction and the supCommitTrans below
        ' only takes the counter back down.
        supBeginTrans()

        While Not locRecordset.EOF

          ' The Type and Name columns of each row choose the drop command, and because a
          ' transaction is open, zzzCreateRecordset sends each drop to the transaction connection.
          If Not xxxExecuta_DROP_X(locRecordset("Type").Value,
                                   parTabela,
                                   locRecordset("Name").Value,
                                   parDatabaseODBC) Then

            supRollback()
            Return False

          End If

          locRecordset.MoveNext()

        End While

        supCommitTrans()

      End If

      glbSnapShot = locRecordset

      Return True

    Catch objException As Exception

      If supTrataErro(Err, "") Then

        Stop

      End If

      Return False

    End Try

  End Function

  <Obsolete>
  Public Function supTrataStringConexao(ByVal parConnect As String) _
                                        As String

    Return parConnect

  End Function

  ''' <summary>
  ''' Reads field parCampo from the first row of parSQL. It returns parRetornoPadrao when the query
  ''' fails, yields no rows or the field is Null. Example: SELECT MAX(x) AS m FROM t on an empty
  ''' table yields one row whose m is Null, so the default comes back.
  ''' </summary>
  Public Function supValorSQL(ByVal parSQL         As String,
                              ByVal parParametros  As Integer,
                              ByVal parDatabase    As DAODatabase,
                              ByVal parCampo       As String,
                              ByVal parRetornoPadrao As Object) _
                              As Object

    Dim locRecordset    As DAORecordset
    Dim locRetorno      As Object

    locRetorno = parRetornoPadrao

    If supConsultaSQL(parSQL,
                      parParametros,
                      parDatabase,
                      locRecordset) Then

      If Not locRecordset.EOF Then

        locRetorno = locRecordset.Fields(parCampo).Value

        If IsNull6(locRetorno) Then

          locRetorno = parRetornoPadrao

        End If

      End If

      locRecordset.Close()

    End If

    supValorSQL = locRetorno

  End Function

  ''' <summary>
  ''' True when the lock query finds at least one lock held on parTabela in the current database; it
  ''' runs on the default connection without conversion.
  ''' </summary>
  Public Function supVerificaBloqueioTabela(ByVal parTabela As String) _
                                            As Boolean

    supVerificaBloqueioTabela = xxxExiste_SYSLOCKINFO_Por_OBJECT_ID(parTabela)

  End Function

  ''' <summary>
  ''' Grants access when parUsuario, compared case-insensitively, is a member of the server role
  ''' SYSADMIN. Failing that, SP_HELPUSER must list it as the login mapped to user DBO, or as a user
  ''' whose role is DB_OWNER; the group is used when the role column is empty. If either procedure
  ''' cannot run, a message is shown and False returned; an unexpected error reaches TrataErro and
  ''' returns False.
  ''' </summary>
  Public Function supVerificaPrivilegioUsuarioSQLServer(ByVal parUsuario  As String,
                                                        Optional ByVal parDatabase As DAODatabase = Nothing) _
                                                        As Boolean

    Dim locRecordset      As DAORecordset
    Dim locRetorno        As Boolean
    Dim locValor1         As String = ""
    Dim locValor2         As String = ""

    On Error GoTo TrataErro

    If parDatabase Is Nothing Then
      parDatabase = glbDataBaseODBC
    End If

    parUsuario = UCase(parUsuario)

    On Error Resume Next

    ' The procedure runs directly on parDatabase, outside zzzCreateRecordset, so no conversion or
    ' transaction routing applies.
    locRecordset = parDatabase.OpenRecordset("EXEC SP_HELPSRVROLEMEMBER 'SYSADMIN'",
                                              DAOEnums.RecordsetTypeEnum.dbOpenSnapshot,
                                              0,
                                              Nothing)

    If Err.Number <> 0 Then

      supMsgBox("Não foi possível executar a stored procedure SP_HELPSRVROLEMEMBER.",
                MsgBoxStyle.Exclamation,
                "")
      Return False

    End If

    On Error GoTo TrataErro

    While Not locRecordset.EOF

      If UCase(locRecordset("MemberName").Value) = parUsuario Then

        locRecordset.Close()
        Return True

      End If

      locRecordset.MoveNext()

    End While

    locRecordset.Close()

    On Error Resume Next

    locRecordset = parDatabase.OpenRecordset("EXEC SP_HELPUSER",
                                              DAOEnums.RecordsetTypeEnum.dbOpenSnapshot,
                                              0,
                                              Nothing)


    If Err.Number <> 0 Then

      supMsgBox("Não foi possível executar a stored procedure SP_HELPUSER.",
                MsgBoxStyle.Exclamation,
                "")

      Return False

    End If

    On Error GoTo TrataErro

    While Not locRecordset.EOF

      locValor1 = ""
      locValor2 = ""

      ' Appending "" turns a Null column into empty text before UCase, so missing values compare
      ' as "".
      locValor1 = UCase(locRecordset("UserName").Value & "")
      locValor2 = UCase(locRecordset("LoginName").Value & "")

      If locValor1 = "DBO" And
         locValor2 = parUsuario Then

        locRetorno = True

      Else

        locValor2 = ""
        locValor2 = UCase(locRecordset("RoleName").Value & "")

        If locValor2 = "" Then

          locValor2 = UCase(locRecordset("GroupName").Value & "")

        End If

        If locValor1 = parUsuario And
           locValor2 = "DB_OWNER" Then

          locRetorno = True

        End If

      End If

      If locRetorno Then

        locRecordset.Close()
        Return True

      End If

      locRecordset.MoveNext()

    End While

    locRecordset.Close()

    Return False

  TrataErro:

    If supTrataErro(Err, "") Then

      Stop

    End If

  End Function


  <Obsolete>
  Public Function supVerificaServicePackAtualizado() _
                                                     As Boolean

    Return True

  End Function

  ''' <summary>
  ''' Compares the newest backup_start_date in msdb.dbo.backupset with the server's GETDATE(), both
  ''' read in one query, so the client's clock plays no part. More than parMinimoHoras hours returns
  ''' False, with a message when asked. With a minimum of 24, a backup 30 hours old gives False and
  ''' one 24 hours old gives True. With no name given, DATABASE from the connect string is used.
  ''' </summary>
  Public Function supVerificaUltimoBackup(ByVal parDatabase        As DAODatabase,
                                          ByVal parPlataforma      As Integer,
                                          ByVal parMinimoHoras     As Integer,
                                          Optional ByVal parNomeBanco     As String = "",
                                          Optional ByVal parExibeMensagem As Boolean = True) _
                                          As Boolean

    Dim locContainer  As New clsContainer
    Dim locHoras      As Integer

    Try

      If parNomeBanco = "" Then

        parNomeBanco = supRetornaParametro(parDatabase.Connect,
                                           "DATABASE",
                                           "")

      End If

      If Not xxxConsulta_BACKUPSET(parNomeBanco,
                                   parDatabase,
                                   locContainer) Then

        Return False

      End If

      locHoras = DateDiff6("h",
                           locContainer.Fields("dtUltimoBackup").AsDate,
                           locContainer.Fields("dtServidor").AsDate,
                           FirstDayOfWeek.Sunday,
                           FirstWeekOfYear.Jan1)

      If locHoras > parMinimoHoras Then

        If parExibeMensagem Then

          supSMsgBox("A última cópia de segurança executada no banco de dados " &
                     parNomeBanco &
                     " foi realizada há " &
                     CStr(locHoras) &
                     " horas.",
                     64)

        End If

        Return False

      End If

      Return True

    Catch objException As Exception

      If supTrataErro(Err, "") Then

        Stop

      End If

      Return False

    End Try

  End Function

  ''' <summary>
  ''' Access rewrite that applies at most one change. A leading CREATE TABLE # becomes CREATE TABLE
  ''' followed by glbCdUsuario as three digits, so user 7 creating #Tmp gets 007Tmp. Otherwise every
  ''' COMPLETA( becomes FORMAT(, in any letter case.
  ''' </summary>
  Private Function zzzConverteSQLAccess(ByVal parSQL As String) _
                                        As String

    If UCase(Left(parSQL,
                  14)) = "CREATE TABLE #" Then

      parSQL = Replace(parSQL,
                       "CREATE TABLE #",
                       "CREATE TABLE " & Format6(glbCdUsuario,
                                                 "000",
                                                 0,
                                                 0),
                       1,
                       -1,
                       CompareMethod.Text)

    ElseIf InStr(1,
                 UCase(parSQL),
                 "COMPLETA(") > 0 Then

      parSQL = Replace(parSQL,
                       "COMPLETA(",
                       "FORMAT(",
                       1,
                       -1,
                       CompareMethod.Text)

    End If

    Return parSQL

  End Function

  ''' <summary>
  ''' zzzMontaSQLArray splits the text into glfSQLArray, the loop visits each token and edits it and
  ''' its neighbours by position, and zzzJuntaArray joins the grid back together. Rules look ahead
  ''' up to locI+4 and back to locI-1, and they scan forward with zzzEntreParenteses to find the
  ''' comma or parenthesis at the call's own level. On an error supTrataErro is called and the
  ''' function returns Nothing.
  ''' </summary>
  Private Function zzzConverteSQLSQLServer(ByVal parSQL As String) _
                                           As String

    ' Descrição........: Converte strings de SQL para o formato compatível
    '                    com o Microsoft SQL Server

    Dim locTransformou    As Integer
    Dim locFinal          As Integer
    Dim locI              As Integer
    Dim locCampos         As String = ""
    Dim locSegundaString  As String = ""
    Dim locComando        As Integer
    Dim locComandoSELECT  As Boolean

    Try

zzzConverteSQLSQLServerInicio:

      ' The Do loop body runs once and leaves through Exit Do; the restart after a multi-token
      ' COMPLETA rewrite jumps to the label above it instead.
      Do

        zzzMontaSQLArray(parSQL)

        For locI = 1 To UBound6(glfSQLArray, 1)

          ' FORMAT(expr, 'fmt') becomes CONVERT (DATETIME, expr , style). The first of the listed
          ' format literals found after it is blanked, and its style number is written in column 6
          ' of the same row, so FORMAT(dtX, 'DD/MM/YYYY') gives CONVERT (DATETIME, dtX , 103).
          ' Only the seven listed formats translate; with none of them present, development mode
          ' warns.
          If UCase(Trim(glfSQLArray(locI, 1))) = "FORMAT" Then

            glfSQLArray(locI, 1) = "CONVERT "
            glfSQLArray(locI + 1, 4) = "(DATETIME, "
            ' locTransformou serves as a found flag here and later as a character position and a
            ' row index.
            locTransformou = 0

            For locFinal = locI To UBound6(glfSQLArray, 1)

              If Trim(glfSQLArray(locFinal, 3)) <> "" Then

                Select Case UCase(Trim(glfSQLArray(locFinal, 3)))

                  Case "'MM/DD/YYYY'"

                    glfSQLArray(locFinal, 6) = "101"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'DD/MM/YYYY'"

                    glfSQLArray(locFinal, 6) = "103"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'DD-MM-YYYY'"

                    glfSQLArray(locFinal, 6) = "105"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'MM-DD-YYYY'"

                    glfSQLArray(locFinal, 6) = "110"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'YYYY/MM/DD'"

                    glfSQLArray(locFinal, 6) = "111"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'YYYY-MM-DD'"

                    glfSQLArray(locFinal, 6) = "120"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                  Case "'HH:NN:SS'"

                    glfSQLArray(locFinal, 6) = "108"
                    glfSQLArray(locFinal, 3) = ""
                    locTransformou = 1
                    Exit For

                End Select

                If InStr(1,
                         "00",
                         glfSQLArray(locFinal, 3)) <> 0 Then

                  locTransformou = 1

                End If

              End If

            Next locFinal

            If locTransformou = 0 AndAlso
               supModoDesenvolvimento() Then

              glbGenericas.EmiteMensagem("Esta função FORMAT não pôde ser traduzida para a plataforma SQLServer.",
                                         MsgBoxStyle.Exclamation)

            End If

          End If


          ' A single-identifier ISNULL becomes a NULL test. The argument moves to column 2 of the
          ' first row, whose column 1 is blanked, and the following rows receive IS, NOT and NULL.
          ' So NOT ISNULL(x) reads x IS NOT NULL and ISNULL(x) reads x IS NULL. An argument that
          ' is not one identifier token is left as it is.
          If UCase(Trim(glfSQLArray(locI, 1))) = "ISNULL" Then

            If UCase(Trim(glfSQLArray(locI - 1, 1))) = "NOT" Then

              If UCase(Trim(glfSQLArray(locI + 1, 4))) = "(" AndAlso
                 UCase(Trim(glfSQLArray(locI + 2, 2))) <> "" Then

                glfSQLArray(locI - 1, 2) = glfSQLArray(locI + 2, 2)
                glfSQLArray(locI - 0, 1) = "IS "
                glfSQLArray(locI + 1, 1) = "NOT "
                glfSQLArray(locI + 2, 1) = "NULL "
                glfSQLArray(locI - 1, 1) = ""
                glfSQLArray(locI + 1, 4) = ""
                glfSQLArray(locI + 2, 2) = ""
                glfSQLArray(locI + 3, 4) = ""

              End If

            ElseIf UCase(Trim(glfSQLArray(locI + 1, 4))) = "(" AndAlso
                   UCase(Trim(glfSQLArray(locI + 2, 2))) <> "" Then

              glfSQLArray(locI + 0, 2) = glfSQLArray(locI + 2, 2)
              glfSQLArray(locI + 1, 1) = "IS "
              glfSQLArray(locI + 2, 1) = "NULL "
              glfSQLArray(locI + 0, 1) = ""
              glfSQLArray(locI + 1, 4) = ""
              glfSQLArray(locI + 2, 2) = ""
              glfSQLArray(locI + 3, 4) = ""

            End If

          End If

          ' The Access concatenation operator & becomes +; the check matches the tokeniser's exact
          ' "& " value.
          If glfSQLArray(locI, 4) = "& " Then

            glfSQLArray(locI, 4) = "+ "

          End If

          ' Wildcards in the literal right after LIKE are translated: * to %, ? to _, and ! to ^,
          ' so 'AB*' becomes 'AB%'.
          If UCase(Trim(glfSQLArray(locI, 1))) = "LIKE" AndAlso
             glfSQLArray(locI + 1, 3) <> "" Then

            glfSQLArray(locI + 1, 3) = Replace(glfSQLArray(locI + 1, 3),
                                               "*",
                                               "%")

            glfSQLArray(locI + 1, 3) = Replace(glfSQLArray(locI + 1, 3),
                                               "?",
                                               "_")

            glfSQLArray(locI + 1, 3) = Replace(glfSQLArray(locI + 1, 3),
                                               "!",
                                               "^")

          End If

          If UCase(Trim(glfSQLArray(locI, 1))) = "DISTINCTROW" Then

            If supModoDesenvolvimento() Then

              glbGenericas.EmiteMensagem("Este predicado (DISTINCTROW) não encontra equivalente na plataforma SQLServer.",
                                         MsgBoxStyle.Exclamation)

            End If

          End If

          ' Every hyphen is removed from an identifier token longer than one character when its
          ' first hyphen is not preceded by a space.
          If glfSQLArray(locI, 2) <> "" Then

            locTransformou = InStr(1,
                                   glfSQLArray(locI, 2),
                                   "-")

            If Len6(Trim(glfSQLArray(locI, 2))) > 1 AndAlso
               locTransformou > 0 AndAlso
               Mid(glfSQLArray(locI, 2),
                   locTransformou - 1,
                   1) <> " " Then

              glfSQLArray(locI, 2) = Replace(glfSQLArray(locI, 2),
                                             "-",
                                             "")

            End If

          End If

          ' And binds tighter than Or here, so the strip runs when a non-empty identifier token
          ' contains [, or when any identifier token contains ]. Brackets and spaces are removed,
          ' so a lone "[ " token becomes empty.
          If glfSQLArray(locI,
                         2) <> "" And
             InStr(1,
                   glfSQLArray(locI,
                               2),
                   "[") > 0 Or
             InStr(1,
                   glfSQLArray(locI,
                               2),
                   "]") > 0 Then

            glfSQLArray(locI, 2) = Replace(glfSQLArray(locI, 2),
                                           "[",
                                           "")

            glfSQLArray(locI, 2) = Replace(glfSQLArray(locI, 2),
                                           "]",
                                           "")

            glfSQLArray(locI, 2) = Replace(glfSQLArray(locI, 2),
                                           " ",
                                           "")

          End If


          ' IIF(cond, a, b) becomes CASE WHEN cond THEN a ELSE b END. The opening parenthesis is
          ' blanked and WHEN written on its row, the first top-level comma becomes THEN, the
          ' second ELSE, and the matching closing parenthesis END. A nested IIF right after the
          ' second comma is folded into another WHEN, so IIF(x = 1, 'A', IIF(x = 2, 'B', 'C'))
          ' gives CASE WHEN x = 1 THEN 'A' WHEN x = 2 THEN 'B' ELSE 'C' END.
          If UCase(Trim(glfSQLArray(locI, 1))) = "IIF" Then

            glfSQLArray(locI + 0, 1) = "CASE "
            locTransformou = 0
            locComando = 1
            glfSQLArray(locI + 1, 4) = ""
            glfSQLArray(locI + 1, 1) = "WHEN "

            For locFinal = locI To UBound6(glfSQLArray, 1)

              If Trim(glfSQLArray(locFinal, 4)) = "," And
                 locTransformou = 0 Then

                If Not zzzEntreParenteses(glfSQLArray,
                                          locI + 2,
                                          locFinal) Then

                  glfSQLArray(locFinal, 4) = ""
                  glfSQLArray(locFinal, 1) = "THEN "
                  locTransformou = 1

                End If

              ElseIf Trim(glfSQLArray(locFinal, 4)) = "," And
                     locTransformou = 1 Then

                If Not zzzEntreParenteses(glfSQLArray,
                                          locI + 2,
                                          locFinal) Then

                  glfSQLArray(locFinal, 4) = ""

                  If UCase(Trim(glfSQLArray(locFinal + 1, 1))) = "IIF" Then

                    glfSQLArray(locFinal, 1) = "WHEN "
                    glfSQLArray(locFinal + 1, 1) = ""
                    glfSQLArray(locFinal + 2, 4) = ""
                    locFinal = locFinal + 2
                    locComando = locComando + 1
                    locTransformou = 0

                  Else

                    glfSQLArray(locFinal, 1) = "ELSE "

                  End If

                End If

              ElseIf Trim(glfSQLArray(locFinal, 4)) = ")" Then

                ' Counting from the IIF row works because its opening parenthesis, and that of
                ' each folded IIF, has been blanked, so the matching ) sits at balance zero.
                ' locComando counts the folded levels, and the loop below blanks one more ) for
                ' each of them.
                If Not zzzEntreParenteses(glfSQLArray,
                                          locI,
                                          locFinal) Then

                  If Trim(glfSQLArray(locFinal, 4)) = ")" Then

                    glfSQLArray(locFinal, 4) = ""
                    glfSQLArray(locFinal, 1) = "END "
                    locComando = locComando - 1

                    Do Until locComando = 0

                      locFinal = locFinal + 1

                      If locFinal > UBound6(glfSQLArray, 1) OrElse
                         Trim(glfSQLArray(locFinal, 4)) <> ")" Then

                        Exit Do

                      Else

                        glfSQLArray(locFinal, 4) = ""
                        locComando = locComando - 1
                        locTransformou = 0

                      End If

                    Loop

                  End If

                  Exit For

                End If

              End If

            Next locFinal

          End If

          ' Type-5 tokens have their # marks replaced by quotes, so #03/05/YYYY# becomes
          ' '03/05/YYYY'.
          If Trim(glfSQLArray(locI, 5)) <> "" Then

            glfSQLArray(locI, 5) = Replace(glfSQLArray(locI, 5),
                                           "#",
                                           "'")

          End If


          ' DELETE t.* FROM t loses the .* and DELETE * FROM t loses the *, giving DELETE t FROM t
          ' and DELETE FROM t.
          If UCase(Trim(glfSQLArray(locI, 1))) = "DELETE" Then

            If InStr(1,
                     glfSQLArray(locI + 1, 2),
                     ".*") <> 0 Then

              glfSQLArray(locI + 1, 2) = Replace(glfSQLArray(locI + 1, 2),
                                                 ".*",
                                                 "")

            ElseIf InStr(1,
                         glfSQLArray(locI + 1, 2),
                         "*") <> 0 Then

              glfSQLArray(locI + 1, 2) = ""

            End If

          End If

          ' Access type names and functions are mapped to SQL Server ones by replacing column 1.
          ' Conversions that take a type also rewrite the following parenthesis, so CVDATE(x)
          ' becomes CONVERT(DATETIME, x) and VAL(x) becomes CONVERT(NUMERIC, x).
          Select Case UCase(Trim(glfSQLArray(locI, 1)))


            Case "LONG",
                 "INT",
                 "INTEGER",
                 "INTEGER4"

              glfSQLArray(locI, 1) = "INTEGER "

            Case "DOUBLE",
                 "FLOAT",
                 "FLOAT8",
                 "IEEEDOUBLE",
                 "NUMBER",
                 "NUMERIC"

              glfSQLArray(locI, 1) = "FLOAT "


            Case "SINGLE",
                 "FLOAT4",
                 "IEEESINGLE",
                 "REAL"

              glfSQLArray(locI, 1) = "REAL "

            Case "TEXT",
                 "ALPHANUMERIC",
                 "CHAR",
                 "CHARACTER",
                 "STRING",
                 "VARCHAR"

              ' Once a SELECT token has been seen, CHAR is kept as written; every other text type
              ' name, and CHAR before any SELECT, becomes VARCHAR.
              If Not (locComandoSELECT And UCase(Trim(glfSQLArray(locI, 1))) = "CHAR") Then

                glfSQLArray(locI, 1) = "VARCHAR "

              End If

            Case "LONGTEXT",
                 "LONGCHAR",
                 "MEMO",
                 "NOTE"

              glfSQLArray(locI, 1) = "TEXT "

            Case "CURRENCY",
                 "MONEY"

              glfSQLArray(locI, 1) = "MONEY "

            Case "SHORT",
                 "INTERGER2",
                 "SMALLINT"

              glfSQLArray(locI, 1) = "SMALLINT "

            Case "DATETIME",
                 "DATE",
                 "TIME",
                 "TIMESTAMP"

              glfSQLArray(locI, 1) = "DATETIME "

            Case "LONGBINARY",
                 "OLEOBJECT"

              glfSQLArray(locI, 1) = "IMAGE "

            Case "TRUE"

              glfSQLArray(locI, 1) = "-1 "

            Case "FALSE"

              glfSQLArray(locI, 1) = "0 "

            Case "FIX"

              glfSQLArray(locI, 1) = "FLOOR"

            Case "CVDATE"

              glfSQLArray(locI, 1) = "CONVERT"
              glfSQLArray(locI + 1, 4) = "(DATETIME, "

            Case "VAL"

              glfSQLArray(locI, 1) = "CONVERT"
              glfSQLArray(locI + 1, 4) = "(NUMERIC, "

            Case "CSTR"

              glfSQLArray(locI, 1) = "CONVERT"
              glfSQLArray(locI + 1, 4) = "(VARCHAR, "

            Case "CCUR"

              glfSQLArray(locI, 1) = "CONVERT"
              glfSQLArray(locI + 1, 4) = "(MONEY, "

            ' NOW becomes the client's current date as a quoted MM/DD/YYYY literal, fixed at
            ' conversion time, so the time of day is dropped and the client's clock is used rather
            ' than the server's.
            Case "NOW"

              glfSQLArray(locI, 1) = "'" & Format6(Now,
                                                   "MM/DD/YYYY",
                                                   0,
                                                   0) & "' "

            ' MID becomes SUBSTRING. When the first two letters of modTALMERIA.glbnmSistema are in
            ' the fixed list, the first argument is also wrapped in CONVERT(VARCHAR, ...): the
            ' opening ( becomes a comma and the first top-level comma becomes ),. Example: MID(cd,
            ' 2, 3) gives SUBSTRING(CONVERT(VARCHAR,cd ),2 , 3 ).
            Case "MID"

              For locFinal = locI To UBound6(glfSQLArray, 1)

                If Trim(glfSQLArray(locFinal, 4)) = "," AndAlso
                   Not zzzEntreParenteses(glfSQLArray,
                                          locI + 2,
                                          locFinal) Then

                  If InStr(" CP OR ST IA RF PL ",
                           " " & Left(modTALMERIA.glbnmSistema,
                                      2) & " ") > 0 Then

                    glfSQLArray(locI, 1) = "SUBSTRING(CONVERT(VARCHAR"
                    glfSQLArray(locI + 1, 4) = ","
                    glfSQLArray(locFinal, 4) = "),"

                  Else

                    glfSQLArray(locI, 1) = "SUBSTRING"
                    glfSQLArray(locFinal, 4) = ","

                  End If

                  Exit For

                End If

              Next locFinal

            ' WEEKDAY(x) becomes DATEPART (dw, x).
            Case "WEEKDAY"

              glfSQLArray(locI, 1) = "DATEPART "
              glfSQLArray(locI + 1, 4) = "(dw, "

            Case "LCASE"

              glfSQLArray(locI, 1) = "LOWER "

            Case "UCASE"

              glfSQLArray(locI, 1) = "UPPER "

          End Select


          If UCase(Trim(glfSQLArray(locI, 1))) = "SELECT" Then

            locComandoSELECT = True

          End If

          ' COMPLETA(field, 'mask') left-pads the field to the mask's length, where the length is
          ' the literal's length minus its two quotes. For a one-token field the rows are
          ' rewritten in place: COMPLETA(cd, '0000') becomes CAST(REPLICATE(0,(4 - LEN(cd))) +
          ' CAST(cd AS VARCHAR) AS VARCHAR(4)), padding with the mask's first character. locCampos
          ' first gathers the text of the first argument up to its top-level comma.
          If UCase(Trim(glfSQLArray(locI, 1))) = "COMPLETA" AndAlso
             Trim(glfSQLArray(locI + 1, 4)) = "(" Then

            locCampos = ""

            For locFinal = locI + 2 To UBound6(glfSQLArray, 1)

              If Trim(glfSQLArray(locFinal, 4)) = "," AndAlso
                 Not zzzEntreParenteses(glfSQLArray,
                                        locI + 2,
                                        locFinal) Then

                Exit For

              Else

                locCampos = locCampos & glfSQLArray(locFinal, 1) & glfSQLArray(locFinal, 2) & glfSQLArray(locFinal, 3) & glfSQLArray(locFinal, 4) & glfSQLArray(locFinal, 5) & glfSQLArray(locFinal, 6)

              End If

            Next locFinal

            If locI + 3 = locFinal Then

              locCampos = Trim(glfSQLArray(locI + 2, 2))
              locSegundaString = Trim(glfSQLArray(locI + 4, 3))
              glfSQLArray(locI + 0, 1) = ""
              glfSQLArray(locI + 2, 2) = "CAST(REPLICATE(" & Mid(locSegundaString, 2, 1) & ",(" & Len6(locSegundaString) - 2 & " - LEN(" & locCampos & ")))"
              glfSQLArray(locI + 3, 2) = " + "
              glfSQLArray(locI + 3, 4) = ""
              glfSQLArray(locI + 4, 2) = "CAST(" & locCampos & " AS VARCHAR) AS VARCHAR(" & Len6(locSegundaString) - 2 & "))"
              glfSQLArray(locI + 4, 3) = ""

            Else

              ' For a longer first argument, the whole call up to its matching ) is cleared and
              ' replaced by one expression that always pads with 0. The text is then rejoined and
              ' tokenised again from the start, so any further COMPLETA is handled on the next
              ' pass.
              For locTransformou = locI + 2 To UBound6(glfSQLArray, 1)

                If Trim(glfSQLArray(locTransformou, 4)) = ")" AndAlso
                   Not zzzEntreParenteses(glfSQLArray,
                                          locI + 2,
                                          locTransformou) Then

                  Exit For

                End If

              Next locTransformou

              locSegundaString = Trim(glfSQLArray(locFinal + 1, 3))

              For locFinal = locI To locTransformou

                glfSQLArray(locFinal, 1) = ""
                glfSQLArray(locFinal, 2) = ""
                glfSQLArray(locFinal, 3) = ""
                glfSQLArray(locFinal, 4) = ""
                glfSQLArray(locFinal, 5) = ""
                glfSQLArray(locFinal, 6) = ""

              Next locFinal

              glfSQLArray(locI, 1) = "CAST(REPLICATE(0,(" & Len6(locSegundaString) - 2 & "- LEN(" & locCampos & "))) AS VARCHAR(" & Len6(locSegundaString) - 2 & ")) + CAST(" & locCampos & " AS VARCHAR(" & Len6(locSegundaString) - 2 & ")) "

              parSQL = zzzJuntaArray(glfSQLArray)

              GoTo zzzConverteSQLSQLServerInicio

            End If

          End If


          ' Inside DATEADD and DATEDIFF, quoted interval names lose their quotes, so 'YYYY'
          ' becomes YYYY, and 'M', 'D', 'HH', 'N' and 'S' change the same way, because SQL Server
          ' expects the interval as a bare keyword. The scan stops at the call's own closing ).
          ' Passing locFinal + 1 puts that ) in the count, where it balances the opening one.
          If UCase(Trim(glfSQLArray(locI, 1))) = "DATEADD" Or
             UCase(Trim(glfSQLArray(locI, 1))) = "DATEDIFF" Then

            For locFinal = locI To UBound6(glfSQLArray, 1)

              If Trim(glfSQLArray(locFinal, 4)) = ")" AndAlso
                 Not zzzEntreParenteses(glfSQLArray,
                                        locI,
                                        locFinal + 1) Then

                Exit For

              End If

              Select Case UCase(Trim(glfSQLArray(locFinal, 3)))

                Case "'YYYY'"

                  glfSQLArray(locFinal, 3) = "YYYY "

                Case "'M'"

                  glfSQLArray(locFinal, 3) = "M "

                Case "'D'"

                  glfSQLArray(locFinal, 3) = "D "

                Case "'HH'"

                  glfSQLArray(locFinal, 3) = "HH "

                Case "'N'"

                  glfSQLArray(locFinal, 3) = "N "

                Case "'S'"

                  glfSQLArray(locFinal, 3) = "S "

              End Select

            Next locFinal

          End If


          ' For ALTER TABLE name ADD column definitions, but not ADD CONSTRAINT, COLUMN is dropped
          ' and each definition is made NULL-able. Each comma not preceded by NULL becomes "NULL,
          ' ", and the last token gets NULL appended. So ALTER TABLE t ADD c1 LONG, c2 TEXT ends
          ' as ALTER TABLE t ADD c1 INTEGER NULL, c2 VARCHAR NULL. Rows 1, 2, 4 and 5 are read
          ' directly, so the table name must be a single token.
          If UCase(Trim(glfSQLArray(1, 1))) = "ALTER" AndAlso
             UCase(Trim(glfSQLArray(2, 1))) = "TABLE" AndAlso
             UCase(Trim(glfSQLArray(4, 1) & " ")) = "ADD" AndAlso
             UCase(Trim(glfSQLArray(5, 1) & " ")) <> "CONSTRAINT" Then

            If UCase(Trim(glfSQLArray(locI, 1))) = "COLUMN" Then

              glfSQLArray(locI, 1) = ""

            End If

            If Trim(glfSQLArray(locI, 4)) = "," Then

              If Trim(glfSQLArray(locI - 1, 1)) <> "NULL" Then

                glfSQLArray(locI, 2) = "NULL, "
                glfSQLArray(locI, 4) = ""

              End If

            ElseIf locI = UBound6(glfSQLArray, 1) Then

              If Trim(glfSQLArray(locI, 1)) <> "" And
                 Trim(glfSQLArray(locI, 1)) <> "NULL" Then

                glfSQLArray(locI, 1) = glfSQLArray(locI, 1) & "NULL "

              ElseIf Trim(glfSQLArray(locI, 4)) = ")" Then

                glfSQLArray(locI, 4) = ") NULL "

              End If

            End If

            If locI = UBound6(glfSQLArray, 1) And
               UCase(Trim(glfSQLArray(locI, 2))) = "DEFAULT" Then

              glfSQLArray(locI, 2) = glfSQLArray(locI, 2) & "NULL "

            End If

          End If


          ' CREATE INDEX ... WITH PRIMARY loses WITH PRIMARY and gains UNIQUE after CREATE, giving
          ' CREATE UNIQUE INDEX.
          If UCase(Trim(glfSQLArray(1, 1))) = "CREATE" AndAlso
             UCase(Trim(glfSQLArray(2, 1))) = "INDEX" AndAlso
             (UCase(Trim(glfSQLArray(locI - 1, 1))) = "WITH" And
              UCase(Trim(glfSQLArray(locI, 1))) = "PRIMARY") Then

            glfSQLArray(locI - 1, 1) = ""
            glfSQLArray(locI + 0, 1) = ""
            glfSQLArray(1, 2) = "UNIQUE "

          End If

          ' DROP INDEX idx ON tab is reordered into DROP INDEX tab.idx: the names swap around the
          ' ON row, and that row becomes the dot.
          If UCase(Mid(Trim(parSQL),
                       1,
                       11)) = "DROP INDEX " AndAlso
             InStr(1,
                   glfSQLArray(locI, 1),
                   "ON",
                   CompareMethod.Text) > 0 Then

            glfSQLArray(locI, 2) = Trim(glfSQLArray(locI + 1, 2))
            glfSQLArray(locI + 1, 2) = Trim(glfSQLArray(locI - 1, 2))
            glfSQLArray(locI - 1, 2) = Trim(glfSQLArray(locI + 0, 2))
            glfSQLArray(locI + 0, 2) = ""
            glfSQLArray(locI + 0, 1) = "."

          End If

          ' TRIM(x) becomes LTRIM(RTRIM(x)): the function name gains a second opening parenthesis,
          ' and the matching ) gains a second closing one.
          If UCase(Trim(glfSQLArray(locI, 1))) = "TRIM" Then

            glfSQLArray(locI, 1) = "LTRIM(RTRIM"
            For locFinal = locI + 2 To UBound6(glfSQLArray, 1)

              If Trim(glfSQLArray(locFinal, 4)) = ")" AndAlso
                 Not zzzEntreParenteses(glfSQLArray,
                                        locI + 2,
                                        locFinal) Then

                glfSQLArray(locFinal, 4) = ")) "
                Exit For

              End If

            Next locFinal

          End If

        Next locI

        Exit Do

      Loop

      ' CHR becomes CHAR in a separate pass after the main loop, so the new CHAR is not turned
      ' into VARCHAR by the type-name rule.
      For locI = 1 To UBound6(glfSQLArray, 1)

        If UCase(Trim(glfSQLArray(locI, 1))) = "CHR" Then

          glfSQLArray(locI, 1) = "CHAR "

        End If

      Next locI

      zzzConverteSQLSQLServer = zzzJuntaArray(glfSQLArray)

    Catch

      If supTrataErro(Err, "") Then

        Stop

      End If

    End Try

  End Function

  ''' <summary>
  ''' Non-breaking spaces (Chr(160)) are first replaced with spaces, and a Nothing database defaults
  ''' to glbDataBaseODBC. While a transaction is open, the statement moves to the matching
  ''' transaction connection. The text is converted unless flag 512 is set (flag 256 selects
  ''' platform 1, otherwise 2), and the low seven bits go to DAO as options. Returns -1 on success,
  ''' 0 on an unexpected error, or the number from zzzTrataErroCreateRecordset.
  ''' </summary>
  Private Function zzzCreateRecordset(ByVal parSQL                As String,
                                      ByVal parParametros         As Integer,
                                      ByVal parDatabase           As DAODatabase,
                                      ByVal parTipoRecordset      As TipoRecordset,
                                      ByRef parRecordset          As DAORecordset) _
                                      As Integer

    Dim locOpcoes As Integer

    On Error GoTo zzzTratamentoDeErros

    If InStr(parSQL, Chr(160)) > 0 Then

      parSQL = Replace(parSQL, Chr(160), " ")

    End If

    If parDatabase Is Nothing Then

      parDatabase = glbDataBaseODBC

    End If

    If glbInTransacao Then

      If Not zzzTrocaBancoSeNecessario(parDatabase.Connect) Then

        Return 0

      End If

      ' From here on parDatabase is the transaction connection, so a failure reports that
      ' connection's connect string.
      parDatabase = glbDatabaseTransacao

    End If

    If (parParametros And 512) <> 512 Then

      parSQL = supConverteSQL(parSQL,
                              parTipoRecordset,
                              If((parParametros And 256) = 256,
                                 1,
                                 2))

    End If

    ' Example: flags 640 (512 + 128) skip conversion and hand DAO an option value of 0, since the
    ' 128 and 512 bits lie outside the mask.
    locOpcoes = 127 And parParametros

    ' Err is cleared and errors are resumed, so the single check after the Select sees only an
    ' error raised by the open or execute itself.
    Err.Clear()

    On Error Resume Next

    Select Case parTipoRecordset

      Case TipoRecordset.RECORDSET_SNAPSHOT

        parRecordset = zzzOpenRecordset(parRecordset,
                                        parDatabase,
                                        parSQL,
                                        DAOEnums.RecordsetTypeEnum.dbOpenSnapshot,
                                        locOpcoes)

      Case TipoRecordset.RECORDSET_DYNASET

        parRecordset = zzzOpenRecordset(parRecordset,
                                        parDatabase,
                                        parSQL,
                                        DAOEnums.RecordsetTypeEnum.dbOpenDynaset,
                                        locOpcoes)

      Case TipoRecordset.RECORDSET_DYNAMIC

        parRecordset = zzzOpenRecordset(parRecordset,
                                        parDatabase,
                                        parSQL,
                                        DAOEnums.RecordsetTypeEnum.dbOpenDynamic,
                                        0,
                                        DAOEnums.LockTypeEnum.dbPessimistic)

      Case TipoRecordset.RECORDSET_EXECUTE

        parDatabase.Execute(parSQL,
                            locOpcoes)

      Case TipoRecordset.RECORDSET_EXECUTESQL

        parDatabase.Execute(parSQL,
                            locOpcoes)

        ' RecordsAffected is read only after an execute without error, so a failed statement
        ' leaves the previous glbRegistrosExecuteSQL in place.
        If Err.Number = 0 Then

          glbRegistrosExecuteSQL = parDatabase.RecordsAffected

        End If

      ' glbTable is closed first, and Err.Clear then discards any error from that close, such as
      ' when glbTable was never opened, so only the open itself can fail the call.
      Case TipoRecordset.RECORDSET_TABLE

        glbTable.Close()
        Err.Clear()
        glbTable = parDatabase.OpenRecordset(parSQL,
                                             DAOEnums.RecordsetTypeEnum.dbOpenTable,
                                             locOpcoes,
                                             Nothing)

    End Select

    ' A positive error goes to zzzTrataErroCreateRecordset, whose return becomes this function's
    ' result, so callers' comparison with -1 fails.
    If Err.Number > 0 Then

      Return zzzTrataErroCreateRecordset(parSQL,
                                         parDatabase,
                                         parParametros,
                                         Err.Number,
                                         Err.Description)

    End If

    Return -1

' Errors raised before the Resume Next point, during the transaction switch or the conversion,
' land here. supTrataErro runs unless flag 128 is set, and 0 is returned.
zzzTratamentoDeErros:

    If (parParametros And 128) <> 128 Then

      If supTrataErro(Err, "") Then

        Stop

      End If

    End If

    Return 0

  End Function

  ''' <summary>
  ''' Returns True when the text of rows parPosicaoInicial to parPosicaoFinal - 1 has unbalanced
  ''' parentheses, meaning the token at parPosicaoFinal lies inside a group opened in that span.
  ''' Example: F ( a , G ( b , c ) , d ) scanned from just after F's "(" has balance 0 at the first
  ''' comma (False, top level) and 1 at the comma between b and c (True). A final position past the
  ''' grid is clamped to the last row.
  ''' </summary>
  Private Function zzzEntreParenteses(ByVal parSQLArray     As String(,),
                                      ByVal parPosicaoInicial   As Integer,
                                      ByVal parPosicaoFinal     As Integer) _
                                      As Boolean

    Dim locLetra                  As String = ""
    Dim locPosicao                As Integer
    Dim locI                      As Integer
    Dim locComando                As String = ""
    Dim locVerificaParenteses     As Integer

    ' Objetivo.......: Determinar se um dado do Array multidimensional está
    '                  dentro de um Grupo de Parenteses

    If parPosicaoFinal > UBound6(parSQLArray, 1) Then

      parPosicaoFinal = UBound6(parSQLArray, 1)

    End If

    For locPosicao = parPosicaoInicial To parPosicaoFinal - 1

      For locI = 1 To 6

        locComando = locComando & parSQLArray(locPosicao, locI)

      Next locI

    Next locPosicao

    locVerificaParenteses = 0

    For locPosicao = 1 To Len6(locComando)

      locLetra = Mid(locComando,
                     locPosicao,
                     1)

      If locLetra = "(" Then

        locVerificaParenteses = locVerificaParenteses + 1

      ElseIf locLetra = ")" Then

        locVerificaParenteses = locVerificaParenteses - 1

      End If

    Next locPosicao

    Return locVerificaParenteses <> 0

  End Function

  ''' <summary>
  ''' Removes spaces, upper-cases the text and takes what follows DATABASE= up to the next ; or the
  ''' end, so ODBC;DSN=x;DATABASE=Vendas;UID=u gives VENDAS. Because spaces are removed, a name that
  ''' contains spaces comes back without them.
  ''' </summary>
  Private Function zzzExtraiNomeBanco(ByVal parConnect As String) _
                                      As String

    Dim locNMBanco As String = ""

    locNMBanco = UCase(Replace(parConnect,
                               " ",
                               ""))

    locNMBanco = Mid(locNMBanco,
                     InStr(locNMBanco,
                           "DATABASE=") + 9)

    If InStr(locNMBanco, ";") > 0 Then

      locNMBanco = Left(locNMBanco,
                        InStr(locNMBanco, ";") - 1)

    End If

    Return locNMBanco

  End Function

  ''' <summary>
  ''' With SERVER= present, the result is the text between SERVER= and the next ;. Otherwise the DSN
  ''' name is looked up under SOFTWARE\ODBC\ODBC.INI, first in HKEY_LOCAL_MACHINE (&amp;H80000002)
  ''' and then in HKEY_CURRENT_USER (&amp;H80000001), falling back to the DSN name itself. The
  ''' result is upper-cased, so matches ignore letter case.
  ''' </summary>
  Private Function zzzExtraiNomeServidor(ByVal parConnect As String) _
                                         As String

    Dim locServidor         As String = ""
    Dim locServerInstancia  As String = ""

    If InStr(UCase(parConnect),
             "SERVER=") > 0 Then

      locServerInstancia = Mid(parConnect,
                               InStr(UCase(parConnect),
                                     "SERVER=") + 7)

      locServidor = Left(locServerInstancia,
                         InStr(locServerInstancia,
                               ";") - 1)

    Else

      locServerInstancia = Mid(parConnect,
                               InStr(UCase(parConnect),
                                     "DSN=") + 4)

      locServerInstancia = Left(locServerInstancia,
                                InStr(locServerInstancia,
                                      ";") - 1)

      locServidor = glbGenericas.LeEntradaRegistry(&H80000002,
                                                   "SOFTWARE\ODBC\ODBC.INI\" & locServerInstancia,
                                                   "Server",
                                                   "")

      If locServidor = "" Then

        locServidor = glbGenericas.LeEntradaRegistry(&H80000001,
                                                     "SOFTWARE\ODBC\ODBC.INI\" & locServerInstancia,
                                                     "Server",
                                                     "")

      End If

      If locServidor = "" Then

        locServidor = locServerInstancia

      End If

    End If

    Return UCase(locServidor)

  End Function

  ''' <summary>
  ''' Joins the grid row by row, columns 1 to 6 in order, skipping empty cells. The spacing comes
  ''' from the trailing space each token carries, which is why rewrites write values such as "NULL "
  ''' and "CASE " with a trailing space.
  ''' </summary>
  Private Function zzzJuntaArray(ByVal parSQLArray As String(,)) _
                                 As String

    Dim locI              As Integer
    Dim locJ              As Integer
    Dim locComando        As New AutoStringBuilder()

    For locI = 1 To UBound6(parSQLArray, 1)

      For locJ = 1 To 6

        If parSQLArray(locI, locJ) <> "" Then

          locComando &= parSQLArray(locI, locJ)

        End If

      Next locJ

    Next locI

    Return locComando

  End Function

  ''' <summary>
  ''' For every database in glbWorkSpace, writes the names of its open recordsets as rows of field
  ''' R. When any were found, a row with the executable name and formatted version is added and
  ''' everything is sent through supLogRemoto under SU_ERR_0003. Any error here is swallowed, so the
  ''' report cannot disturb the connection failure it accompanies.
  ''' </summary>
  Private Sub zzzLogRemotoRecordsets()

    Dim locContainer          As New clsContainer
    Dim locI                  As Integer
    Dim locJ                  As Integer

    Try

      For locI = 0 To glbWorkSpace.Databases.Count - 1

        With glbWorkSpace.Databases(locI)

          For locJ = 0 To .Recordsets.Count - 1

            locContainer.Insert()
            locContainer.Fields("R").AsString = .Recordsets(locJ).Name

          Next locJ

        End With

      Next locI

      If Not locContainer.EOF Then

        locContainer.Insert()
        locContainer.Fields("R").AsString = "NomeEXE=" & supObjetoApp().EXEName & ";" &
                                    "Versao=" & Format6(glbVersaoRelease,
                                                        "####\.##\.##\.###",
                                                        0,
                                                        0)

        supLogRemoto("SU_ERR_0003",
                     locContainer)

      End If

    Catch

    End Try

  End Sub

  ''' <summary>
  ''' After zzzNormalizaEspacos has spaced out operators and punctuation, the text is walked
  ''' character by character. Quoted text becomes a type-3 token and #...# a type-5 token; anything
  ''' else is a word up to the next space, classed as keyword (1), operator (4), number (6) or other
  ''' (2). Example: SELECT a FROM t WHERE b = "x" gives SELECT(1) a(2) FROM(1) t(2) WHERE(1) b(2)
  ''' =(4) 'x'(3).
  ''' </summary>
  Private Sub zzzMontaSQLArray(ByVal parSQL As String)

    ' Objetivo.: Montar array de SQL dividido em palavras

    Dim locLetra              As Char
    Dim locPalavra            As String = ""
    Dim locLetraAnterior      As Char
    Dim locContadorPalavras   As Integer = 0
    Dim locPosicaoFinal       As Integer
    Dim locPosicaoInicial     As Integer = 1
    Dim locPosicaoAtual       As Integer = 1
    Dim locTamanhoPalavra     As Integer
    Dim locTipoPalavra        As Byte = 0
    Dim locDelimitadorPalavra As Byte

    parSQL = zzzNormalizaEspacos(parSQL)

    Do While locPosicaoAtual < Len6(parSQL)

      locLetraAnterior = locLetra
      locLetra = parSQL(locPosicaoAtual - 1)

      Do While locLetraAnterior = " "c AndAlso
               locLetra = " "c

        locPosicaoAtual = locPosicaoAtual + 1
        locLetra = parSQL(locPosicaoAtual - 1)

      Loop

      Select Case locLetra

        ' A quoted section runs to the next matching quote, and a doubled quote counts as an
        ' escaped one. The content is re-quoted with single quotes, collapsing "" to " and
        ' doubling single quotes, so "it's" becomes 'it''s'.
        Case """"c, "'"c

          locDelimitadorPalavra = CByte(Asc(locLetra))

          For locPosicaoFinal = locPosicaoAtual + 1 To Len6(parSQL)

            If locDelimitadorPalavra = Asc(Mid(parSQL,
                                               locPosicaoFinal,
                                               1)) Then

              If locLetra <> Mid(parSQL,
                                 locPosicaoFinal + 1,
                                 1) Then

                Exit For

              Else

                locPosicaoFinal = locPosicaoFinal + 1

              End If

            End If

          Next locPosicaoFinal

          locTamanhoPalavra = locPosicaoFinal - locPosicaoAtual
          locPalavra = Trim(Mid(parSQL,
                                locPosicaoAtual,
                                locTamanhoPalavra + 1))

          If Len6(locPalavra) > 0 Then

            locPalavra = Mid(locPalavra,
                             2,
                             Len6(locPalavra) - 2)

            locPalavra = Replace(locPalavra,
                                 """""",
                                 """")

            locPalavra = Replace(locPalavra,
                                 "'",
                                 "''")

            locPalavra = "'" & locPalavra & "'"

          End If

          locContadorPalavras = locContadorPalavras + 1
          glfSQLPalavras(locContadorPalavras).Tipo = 3
          glfSQLPalavras(locContadorPalavras).Valor = locPalavra

          locPosicaoAtual = locPosicaoFinal

        ' A # opens a token that runs to the next #. With no closing #, the counter is taken back
        ' and the text is handled as an ordinary word.
        Case "#"c

          locContadorPalavras = locContadorPalavras + 1
          locPosicaoInicial = locPosicaoAtual
          locPosicaoFinal = InStr(locPosicaoInicial + 1,
                                  parSQL,
                                  "#")

          If locPosicaoFinal = 0 Then

            locContadorPalavras = locContadorPalavras - 1
            GoTo zzzMontarPalavra

          End If

          locTamanhoPalavra = locPosicaoFinal - locPosicaoInicial
          glfSQLPalavras(locContadorPalavras).Tipo = 5
          glfSQLPalavras(locContadorPalavras).Valor = Trim(Mid(parSQL,
                                                               locPosicaoInicial,
                                                               locTamanhoPalavra + 1))

          locPosicaoAtual = locPosicaoFinal

        Case Else

zzzMontarPalavra:

          locContadorPalavras = locContadorPalavras + 1
          locPosicaoInicial = locPosicaoAtual
          ' A following space always exists, because zzzNormalizaEspacos ends the text with one.
          locPosicaoFinal = InStr(locPosicaoInicial + 1,
                                  parSQL,
                                  " ")
          locTamanhoPalavra = locPosicaoFinal - locPosicaoInicial
          locPalavra = Trim(Mid(parSQL,
                                locPosicaoInicial,
                                locTamanhoPalavra))

          locPosicaoAtual = locPosicaoFinal

          If Len6(locPalavra) > 0 Then

            ' Membership is tested by wrapping the upper-cased word in commas, so only whole
            ' entries match: LEN is a keyword and LENGTH is not. Table and column names fall
            ' through to type 2.
            If InStr(1,
                     ",LEN,SELECT,UPDATE,DELETE,INSERT,INTO,VALUES,CREATE,TABLE,DROP,ADD,ALTER,INDEX,WITH,PRIMARY,CONSTRAINT,ORDER,GROUP,BY,HAVING,OR,AND,IN,ON,EXISTS,INNER,LEFT,RIGHT,JOIN,ANY,FROM,WHERE,AS,VIEW,CVDATE,UNION,ALL,MID,COMPLETA,WEEKDAY,ISNULL,IS,NOT,NULL,LIKE,DISTINCTROW,TRUE,FALSE,IIF,SHORT,INTEGER2,SMALLINT,LONG,INT,INTEGER,INTEGER4,SINGLE,FLOAT4,IEEESINGLE,REAL,DOUBLE,FLOAT,FLOAT8,IEEEDOUBLE,NUMBER,NUMERIC,CURRENCY,MONEY,DATETIME,DATE,TIME,TIMESTAMP,TEXT,ALPHANUMERIC,CHAR,CHARACTER,STRING,VARCHAR,LONGTEXT,LONGCHAR,MEMO,LONGBINARY,OLEOBJECT,NOTE,CVDATE,VAL,CSTR,CCUR,FORMAT,COMPLETA,DATEADD,DATEDIFF,NOW,COLUMN,TOP,FIRST,LAST,DAY,MONTH,YEAR,LEFT,RIGHT,UCASE,LCASE,FIX,TRIM,CHR,",
                     "," & UCase(locPalavra) & ",") > 0 Then

              locTipoPalavra = 1

            ElseIf InStr(1,
                         ",>=,<=,(,),,,=,>,<,<>,&,",
                         "," & locPalavra & ",") > 0 Then

              locTipoPalavra = 4

            ElseIf IsNumeric6(locPalavra) Then

              locTipoPalavra = 6

            Else

              locTipoPalavra = 2

            End If

            glfSQLPalavras(locContadorPalavras).Tipo = locTipoPalavra
            glfSQLPalavras(locContadorPalavras).Valor = locPalavra

          End If

      End Select

      locPosicaoAtual = locPosicaoAtual + 1

    Loop

    ReDim glfSQLArray(locContadorPalavras,
                      6)

    For locPosicaoAtual = 1 To locContadorPalavras

      locPalavra = glfSQLPalavras(locPosicaoAtual).Valor

      If Len6(locPalavra) > 0 Then

        ' Writing into the column given by Tipo puts keywords in column 1, other words in 2,
        ' strings in 3, operators in 4, # values in 5 and numbers in 6, which is what the rewrite
        ' rules test.
        glfSQLArray(locPosicaoAtual,
                    glfSQLPalavras(locPosicaoAtual).Tipo) = locPalavra & " "

        glfSQLPalavras(locPosicaoAtual).Valor = ""

      End If

    Next locPosicaoAtual

  End Sub

  ''' <summary>
  ''' Puts spaces around comparison operators, parentheses, commas, hyphens and brackets, collapses
  ''' runs of spaces, copies quoted sections untouched and ends the text with a space. No space is
  ''' inserted between &lt;, = and &gt;, so compound operators stay whole: "a&gt;=1" becomes "a
  ''' &gt;= 1 ".
  ''' </summary>
  Private Function zzzNormalizaEspacos(ByVal parSQL As String) _
                                       As String

    ' Objetivo........: Normalizar os espaços em uma dada string

    Dim locAux4           As Byte
    Dim locI1             As Integer
    Dim locLetra          As Char
    Dim locAux5           As Integer
    Dim locResultado      As New System.Text.StringBuilder

    Do While locAux5 < Len6(parSQL)

      locAux5 = locAux5 + 1
      locLetra = parSQL(locAux5 - 1)

      Select Case locLetra

        Case """"c,
             "'"c

          locAux4 = CByte(Asc(locLetra))

          For locI1 = locAux5 + 1 To Len6(parSQL)

            If locAux4 = Asc(Mid(parSQL,
                                 locI1,
                                 1)) Then

              If locLetra <> Mid(parSQL,
                                 locI1 + 1,
                                 1) Then

                Exit For

              Else

                locI1 = locI1 + 1

              End If

            End If

          Next locI1

          locResultado.Append(Mid(parSQL,
                                  locAux5,
                                  locI1 - locAux5 + 1))

          locAux5 = locI1

        Case "<"c, "="c, ">"c

          If InStr(" ><=",
                   Mid(parSQL,
                       locAux5 - 1,
                       1)) = 0 Then

            locResultado.Append(" "c)

          End If

          locResultado.Append(locLetra)

          If InStr(" ><=",
                   Mid(parSQL,
                       locAux5 + 1,
                       1)) = 0 Then

            locResultado.Append(" "c)

          End If

        Case "("c, ")"c, ","c, "-"c, "["c, "]"c

          If Mid(parSQL,
                 locAux5 - 1,
                 1) <> " " Then

            locResultado.Append(" "c)

          End If

          locResultado.Append(locLetra)

          If Mid(parSQL,
                 locAux5 + 1,
                 1) <> " " Then

            locResultado.Append(" "c)

          End If

        Case " "c

          ' A space after another space is removed from the remaining text together with any that
          ' follow it, and the index steps back so the character now at this position is read
          ' next; only the first space of a run is kept.
          If Mid(parSQL,
                 locAux5 - 1,
                 1) = " " Then

            parSQL = Left(parSQL,
                          locAux5 - 1) &
                          LTrim(Mid(parSQL, locAux5))

            locAux5 = locAux5 - 1

          Else

            locResultado.Append(locLetra)

          End If

        Case Else

          locResultado.Append(locLetra)

      End Select

    Loop

    Return locResultado.Append(" "c).ToString

  End Function

  ''' <summary>
  ''' Opens the new recordset before closing the one passed in, so a failed open leaves the caller's
  ''' old recordset in place and still open. After a successful open it moves to the last row and
  ''' back to the first, so RecordCount covers every row, because DAO counts only rows already
  ''' visited. Errors from these moves, or from closing the old recordset, are ignored.
  ''' </summary>
  Private Function zzzOpenRecordset(ByVal parRecordset       As DAORecordset,
                                    ByVal parDatabase          As DAODatabase,
                                    ByVal parSQL         As String,
                                    ByVal parType As DAOEnums.RecordsetTypeEnum,
                                    ByVal parOptions       As Integer,
                                    Optional ByVal parLockEdit As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed) _
                                    As DAORecordset

    FixOptionalParameter6(parLockEdit)

    zzzOpenRecordset = parDatabase.OpenRecordset(parSQL,
                                                 parType,
                                                 parOptions,
                                                 parLockEdit)

    If Not parRecordset Is Nothing Then

      Try

        parRecordset.Close()

      Catch

      End Try

    End If

    If Not zzzOpenRecordset.EOF Then

      Try

        zzzOpenRecordset.MoveLast(0)
        zzzOpenRecordset.MoveFirst()

      Catch

      End Try

    End If

  End Function

  ''' <summary>
  ''' Copies a workspace's open connections into glbDatabasesTransacao, one-based, with each one's
  ''' DSN and server name, and sets glbInTransacao. Nothing clears the flag, and a workspace with no
  ''' databases leaves both the list and the flag unchanged.
  ''' </summary>
  Private Sub zzzTrataDatabasesTransacao(ByVal parWorkspace As DAOWorkspace)

    Dim locI     As Integer
    Dim locDatabase As DAODatabase

    If parWorkspace Is Nothing Then

      glbInTransacao = False

    ElseIf parWorkspace.Databases.Count > 0 Then

      ReDim glbDatabasesTransacao(parWorkspace.Databases.Count)

      For locI = 1 To parWorkspace.Databases.Count

        locDatabase = parWorkspace.Databases(locI - 1)
        glbDatabasesTransacao(locI).Database = locDatabase
        glbDatabasesTransacao(locI).DSN = supRetornaParametro(locDatabase.Connect,
                                                              "DSN",
                                                              "")

        glbDatabasesTransacao(locI).ServerName = zzzExtraiNomeServidor(locDatabase.Connect)

      Next locI

      glbInTransacao = True

    End If

  End Sub

  ''' <summary>
  ''' Builds the text shown when a connection cannot be opened. The SQLSTATE before the first colon
  ''' of the first DAO error, read only when DAO reports more than one error, selects a specific
  ''' message; S1000 only logs the open recordsets. Without a specific message, the text lists the
  ''' file, DSN, server, database, error description and driver text, with &lt;strong&gt; tags when
  ''' not running as desktop. A specific message gets a fixed introduction instead.
  ''' </summary>
  Private Function zzzTrataErroAbreBanco(ByVal parNumber As Integer,
                                         ByVal parINI As String,
                                         ByVal parDSN As String,
                                         ByVal parDriver As Object,
                                         ByVal parConnect As String,
                                         ByVal locNomeBanco As String,
                                         ByVal locServer As String) _
                                         As String

    Dim locErrors           As DAOErrors = DBEngine6.Errors
    Dim locDescricaoErro    As String = ""
    Dim locCodigoErro       As String = ""
    Dim locTagEmphasisOpen  As String = If(supAmbienteDesktop(),
                                         String.Empty,
                                         "<strong>")
    Dim locTagEmphasisClose As String = If(supAmbienteDesktop(),
                                         String.Empty,
                                         "</strong>")

    ' Carrega variável com o texto do erro original
    If locErrors.Count > 1 Then

      locDescricaoErro = Trim(locErrors(0).Description)

    End If

    If InStr(locDescricaoErro, ":") > 0 Then

      Select Case Trim(Left(locDescricaoErro,
                            InStr(locDescricaoErro, ":") - 1))

        Case "28000" ' Credenciais inválidas

          locCodigoErro = "Credenciais (usuário e/ou senha) de " &
                          "acesso ao Microsoft SQL Server inválidas."

        Case "IM002" ' Fonte de dados não encontrada

          If Not String.IsNullOrEmpty(parDSN) Then

            locCodigoErro = "A fonte de dados ODBC " &
                            parDSN &
                            " especificada " &
                            If(String.IsNullOrEmpty(parINI),
                               "na configuração",
                               "no arquivo " & parINI) &
                            " não está cadastrado no Microsoft Windows."

          ElseIf Not String.IsNullOrEmpty(parDriver) Then

            locCodigoErro = "O driver " &
                            parDriver &
                            " especificado " &
                            If(String.IsNullOrEmpty(parINI),
                              "na configuração",
                              "no arquivo de configuração " & parINI) &
                            " não foi encontrado no Microsoft Windows."

          Else

            locCodigoErro = "A fonte de dados ODBC especificada " &
                            If(String.IsNullOrEmpty(parINI),
                               "na configuração",
                               "no arquivo de configuração " & parINI) &
                            " não está cadastrado no Microsoft Windows."

          End If

        Case "08001" ' Servidor não encontrado

          locCodigoErro = "Servidor " &
                          zzzExtraiNomeServidor(parConnect) &
                          " inexistente ou indisponível no momento."

        Case "37000" ' Banco não encontrado

          locCodigoErro = "Banco de Dados" &
                          If(String.IsNullOrEmpty(locNomeBanco),
                             " ",
                             " " & locNomeBanco & " ") &
                          "não localizado no servidor " &
                          zzzExtraiNomeServidor(parConnect) &
                          "."

        Case "S1000"

          zzzLogRemotoRecordsets()

      End Select

    End If


    If String.IsNullOrEmpty(locCodigoErro) Then

      locCodigoErro = "Não foi possível abrir o banco de dados através de uma conexão ODBC."

      locCodigoErro &= Environment.NewLine

      locCodigoErro &= "Verifique se os parâmetros (DSN, Nome do Servidor/Instância, " &
                       "Banco de Dados) foram informados corretamente no arquivo de configuração."

      locCodigoErro &= Environment.NewLine
      locCodigoErro &= Environment.NewLine

      locCodigoErro = locCodigoErro & $"{locTagEmphasisOpen}Informações Adicionais{locTagEmphasisClose}" & Environment.NewLine

      If Not String.IsNullOrEmpty(parINI) Then

        locCodigoErro &= $"{locTagEmphasisOpen}Arquivo de Configuração:{locTagEmphasisClose} {parINI}"
        locCodigoErro &= Environment.NewLine

      End If

      If Not String.IsNullOrEmpty(parDSN) Then

        locCodigoErro &= $"{locTagEmphasisOpen}DSN:{locTagEmphasisClose} {parDSN}"
        locCodigoErro &= Environment.NewLine

      End If

      If Not String.IsNullOrEmpty(locServer) Then

        locCodigoErro &= $"{locTagEmphasisOpen}Servidor/Instância:{locTagEmphasisClose} {locServer}"
        locCodigoErro &= Environment.NewLine

      End If

      If Not String.IsNullOrEmpty(locNomeBanco) Then

        locCodigoErro &= $"{locTagEmphasisOpen}Banco de Dados:{locTagEmphasisClose} {locNomeBanco}"
        locCodigoErro &= Environment.NewLine

      End If

      locCodigoErro &= Environment.NewLine
      locCodigoErro &= $"{locTagEmphasisOpen}Descrição do Erro:{locTagEmphasisClose} {glbInstanciaTratamentoErros.DescricaoErro(parNumber)}"

      If Not String.IsNullOrEmpty(locDescricaoErro) Then

        locCodigoErro &= Environment.NewLine
        locCodigoErro &= Environment.NewLine
        locCodigoErro &= $"{locTagEmphasisOpen}Mensagem original obtida do driver:{locTagEmphasisClose} {locDescricaoErro}"

      End If

    Else

      locCodigoErro = "O seguinte problema foi detectado durante a abertura da " &
                      "conexão ao Microsoft SQL Server:" & vbCrLf & vbCrLf & locCodigoErro

    End If

    Return locCodigoErro

  End Function

  ''' <summary>
  ''' Prefers the number and description of the first DAO error and adds a network hint to
  ''' descriptions starting 01000 or 08S01. It rolls back when flag 2048 is set and maps 2627 to
  ''' 3022 and 547 to 3200. It then fills glbNrErroODBC and glbMensagemErroODBC, logs and shows the
  ''' error unless flag 128 is set, sets Err, and returns the mapped number.
  ''' </summary>
  Private Function zzzTrataErroCreateRecordset(ByVal parSQL As String,
                                               ByVal parDatabase As DAODatabase,
                                               ByVal parParametros As Integer,
                                               ByVal parNumber As Integer,
                                               ByVal parDescription As String) _
                                               As Integer

    Dim locConnect            As String = ""
    Dim locContainer          As clsContainer
    Dim locError              As DAOError
    Dim locErrors             As DAOErrors
    Dim locDataEXE            As String = ""
    Dim locErrNumber          As Integer
    Dim locVersao             As String = ""
    Dim locFimDeLinha         As String = vbCrLf
    Dim locTagEmphasisOpen    As String
    Dim locTagEmphasisClose   As String

    ' Objetivo.....: Disparar erros caso haja problema com o banco de dados e preparar mensagem
    '                com a descricao do erro que será exibida no tratamento de erro principal

    On Error Resume Next

    locErrNumber = parNumber

    locErrors = DBEngine6.Errors

    If locErrors.Count > 0 Then

      locError = locErrors(0)

      If locError.Number <> 0 Then

        parNumber = locError.Number

      End If

      If locError.Description <> "" Then

        parDescription = locError.Description

        If Left(parDescription, 5) = "01000" Or Left(parDescription, 5) = "08S01" Then
          parDescription = parDescription & ". Verifique se a rede está acessível ou o servidor encontra-se disponível."
        End If

      End If

    End If

    ' With flag 2048, a failing statement inside a transaction ends one level of it; supRollback
    ' undoes the work only when that level was the outermost.
    If (parParametros And 2048) = 2048 Then

      supRollback()

    End If

    If parNumber = 2627 Then

      parNumber = 3022

    ElseIf parNumber = 547 Then

      parNumber = 3200

    End If

    ' Example: a DAO number 547 becomes 3200, and glbNrErroODBC is 3200. A DAO number 2627 becomes
    ' 3022 for Err and the return value, while glbNrErroODBC keeps the number that was passed in.
    glbNrErroODBC = If(parNumber = 3200, 3200, locErrNumber)

    locConnect = parDatabase.Connect

    ' Everything from PWD= through the next ; is cut out, so DSN=x;UID=u;PWD=...;DATABASE=d is
    ' shown and logged as DSN=x;UID=u;DATABASE=d.
    If InStr(locConnect, "PWD=") > 0 Then

      locConnect = Mid(locConnect, 1, InStr(locConnect, "PWD=") - 1) & Mid(locConnect, InStr(InStr(locConnect, "PWD="), locConnect, ";") + 1)

    End If

    locDataEXE = supRetornaDataAplicacao()

    ' When the ExibeErroOriginal property is False, the provider's description is replaced by a
    ' generic text in the message, the log and Err.
    If Not supRetornaPropriedade("ExibeErroOriginal",
                                 True) Then

      parDescription = "Falha na execução de comando no banco de dados."

    End If

    ' The version is glbVersaoRelease in four groups when it is positive, otherwise
    ' glbVersaoSistema in three groups.
    If glbVersaoRelease > 0 Then
      locVersao = Format6(glbVersaoRelease,
                          "####\.##\.##\.###",
                          0,
                          0)

    Else
      locVersao = Format6(glbVersaoSistema,
                          "####\.##\.##",
                          0,
                          0)
    End If

    ' Outside desktop the message uses <br/> and <b> tags; on desktop the tag variables stay
    ' Nothing, which concatenates as empty text.
    If Not supAmbienteDesktop() Then

      locFimDeLinha = "<br/>"
      locTagEmphasisOpen = "<b>"
      locTagEmphasisClose = "</b>"

    End If

    glbMensagemErroODBC = locTagEmphasisOpen & "Descrição do Erro: " & locTagEmphasisClose & locFimDeLinha & parDescription & locFimDeLinha & locFimDeLinha

    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "Comando SQL: " & locTagEmphasisClose & locFimDeLinha & parSQL & locFimDeLinha & locFimDeLinha
    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "String de Conexão: " & locTagEmphasisClose & locConnect & locFimDeLinha & locFimDeLinha
    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "Nome do Sistema: " & locTagEmphasisClose & glbGenericas.SiglaSistema & " - " & glbGenericas.NomeSistema & locFimDeLinha
    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "Versão do Sistema: " & locTagEmphasisClose & locVersao & locFimDeLinha
    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "Nome do Executável: " & locTagEmphasisClose & UCase(supObjetoApp().EXEName & ".EXE") & locFimDeLinha
    glbMensagemErroODBC = glbMensagemErroODBC & locTagEmphasisOpen & "Data e Hora do Executável: " & locTagEmphasisClose & locDataEXE & locFimDeLinha

    ' Flag 128 silences both the remote log SU_ERR_0001 and EmiteErroAcessoDados, but
    ' glbMensagemErroODBC is still filled so the wrappers can throw it.
    If (parParametros And 128) <> 128 Then

      locContainer = New clsContainer()

      locContainer.Fields("Numero").AsString = CStr(parNumber)
      locContainer.Fields("Descricao").AsString = parDescription
      locContainer.Fields("NomeEXE").AsString = supObjetoApp().EXEName
      locContainer.Fields("DataEXE").AsString = locDataEXE
      locContainer.Fields("Versao").AsString = locVersao
      locContainer.Fields("GUID").AsString = supGeraGUID()
      locContainer.Fields("Contexto").AsString = supFormsAtivos()
      locContainer.Fields("Rotina").AsString = supPilhaExecucao(3,
                                                                10)
      locContainer.Fields("Usuario").AsString = CStr(CInt(glbCdUsuario))
      locContainer.Fields("UsuarioWin").AsString = supUsuarioComputador()
      locContainer.Fields("Conexao").AsString = locConnect
      locContainer.Fields("SQL").AsString = parSQL

      supLogRemoto("SU_ERR_0001",
                   locContainer)


      glbInstanciaTratamentoErros.EmiteErroAcessoDados(glbNrErroODBC,
                                                       glbMensagemErroODBC)

    End If

    ' Err keeps the mapped number and description for callers that read it after the call.
    Err.Number = parNumber
    Err.Description = parDescription

    Return parNumber

  End Function

  ''' <summary>
  ''' Chooses the transaction connection for a connect string: an entry with the identical string,
  ''' then one with the same DSN, then one on the same server, and otherwise a new connection opened
  ''' in the transaction workspace and appended. It then sends USE when the target database differs
  ''' from glbNmBancoDadosTransacao. So two databases on one server share one connection: a
  ''' statement for DB2 after one for DB1 sends USE DB2 first. Errors propagate to the caller's
  ''' handler.
  ''' </summary>
  Private Function zzzTrocaBancoSeNecessario(ByVal parConnect As String) _
                                           As Boolean

    Dim locAchou      As Boolean
    Dim locI          As Integer
    Dim locNMServer   As String = ""
    Dim locNMBanco    As String = ""
    Dim locDSN        As String

    locDSN = supRetornaParametro(parConnect,
                                 "DSN",
                                 "")

    For locI = 1 To UBound6(glbDatabasesTransacao, 1)

      If glbDatabasesTransacao(locI).Database.Connect = parConnect Then

        glbDatabaseTransacao = glbDatabasesTransacao(locI).Database
        locAchou = True

      ElseIf locDSN <> "" Then

        If glbDatabasesTransacao(locI).DSN = locDSN Then

          glbDatabaseTransacao = glbDatabasesTransacao(locI).Database
          locAchou = True

        End If

      End If

      If locAchou Then

        Exit For

      End If

    Next locI

    ' Server matching compares the upper-cased names produced by zzzExtraiNomeServidor and
    ' recorded when each entry was added.
    If Not locAchou Then

      locNMServer = zzzExtraiNomeServidor(parConnect)

      For locI = 1 To UBound6(glbDatabasesTransacao, 1)

        If locNMServer = glbDatabasesTransacao(locI).ServerName Then

          glbDatabaseTransacao = glbDatabasesTransacao(locI).Database
          locAchou = True
          Exit For

        End If

      Next locI

      If Not locAchou Then

        ReDim Preserve glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1) + 1)
        glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1)).Database = glbWorkSpaceTransacao.OpenDatabase(Nothing,
                                                                                                               DAOEnums.DriverPromptEnum.dbDriverNoPrompt,
                                                                                                               False,
                                                                                                               parConnect)

        glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1)).DSN = locDSN
        glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1)).ServerName = locNMServer
        'Permite execução de comandos de longa duração
        glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1)).Database.QueryTimeout = 0

        glbDatabaseTransacao = glbDatabasesTransacao(UBound6(glbDatabasesTransacao, 1)).Database

      End If

    End If

    locNMBanco = zzzExtraiNomeBanco(parConnect)

    ' USE changes the current database of a shared connection, so glbNmBancoDadosTransacao must
    ' track it; both sides are upper-cased names from zzzExtraiNomeBanco.
    If glbNmBancoDadosTransacao <> locNMBanco Then

      glbNmBancoDadosTransacao = locNMBanco
      glbDatabaseTransacao.Execute("USE " & locNMBanco,
                                   Nothing)

    End If

    zzzTrocaBancoSeNecessario = True

  End Function

  ''' <summary>
  ''' Returns a single row holding the newest backup start time for the database and the server's
  ''' current time; apostrophes in the name are doubled inside the literal.
  ''' </summary>
  Private Function xxxConsulta_BACKUPSET(ByVal parDatabaseName  As String,
                                         ByVal parDatabase      As DAODatabase,
                                         ByVal parRetorno        As clsContainer) _
                                         As Boolean

    Dim locSQL As String

    locSQL = "SELECT MAX(BACKUP_START_DATE) AS dtUltimoBackup, GETDATE() AS dtServidor"
    locSQL = locSQL & " FROM MSDB.DBO.BACKUPSET"
    locSQL = locSQL & " WHERE DATABASE_NAME = '" & Replace(parDatabaseName, "'", "''") & "'"

    xxxConsulta_BACKUPSET = parRetorno.LoadFromSQL(locSQL,
                                                   parDatabase,
                                                   512,
                                                   False)

  End Function

  ''' <summary>
  ''' Reads the product version, as text, and the compatibility level of database parName from
  ''' sys.databases, with flags 640 so no conversion or error dialog applies.
  ''' </summary>
  Private Function xxxConsulta_DATABASES_COMPATIBILITY(ByVal parName       As String,
                                                       ByVal parDatabase   As DAODatabase,
                                                       ByRef parRetorno  As DAORecordset) _
                                                       As Boolean

    xxxConsulta_DATABASES_COMPATIBILITY = supConsultaSQL("SELECT " &
                                                         "CONVERT(VARCHAR(20), SERVERPROPERTY('productversion')) " &
                                                         "Versao, COMPATIBILITY_LEVEL Nivel" &
                                                         " FROM sys.databases" &
                                                         " WHERE name = '" & Replace(parName, "'", "''") & "'",
                                                         640,
                                                         parDatabase,
                                                         parRetorno)

  End Function

  ''' <summary>
  ''' Runs the temporary SP_SERVICO created by supConsultaServico on the default connection, with no
  ''' conversion or error dialog.
  ''' </summary>
  Private Function xxxConsulta_EXEC_SP_SERVICO(ByRef parRetorno As DAORecordset) As Boolean

    xxxConsulta_EXEC_SP_SERVICO = supConsultaSQL("EXEC SP_SERVICO",
                                                 640,
                                                 Nothing,
                                                 parRetorno)

  End Function

  ''' <summary>
  ''' For parTabela, lists each index with a kind: CONSTRAINT when an object of the same name and of
  ''' type PK, FK, U or UQ belongs to the table, STATISTICS when the status mask matches, otherwise
  ''' INDEX. Foreign-key constraints from SYSCONSTRAINTS are added through a UNION. A non-empty
  ''' parCampo limits both parts to that column; an empty one groups the index rows so each index
  ''' appears once. The columns TYPE and NAME are read by supTrataDependenciaTabela.
  ''' </summary>
  Private Function xxxConsulta_SYSINDEXES(ByVal parTabela  As String,
                                          ByVal parCampo   As String,
                                          ByVal parDatabase As DAODatabase,
                                          ByRef parRetorno  As DAORecordset) _
                                          As Boolean

    Dim locSQL                      As String
    Dim locTabela                   As String = Replace(parTabela, "'", "''")
    Dim locCampo                    As String = Replace(parCampo, "'", "''")

    locSQL = "SELECT CASE"
    locSQL = locSQL & " WHEN EXISTS ("
    locSQL = locSQL & "     SELECT '*' FROM SYSOBJECTS"
    locSQL = locSQL & "     WHERE SYSOBJECTS.NAME = SYSINDEXES.NAME"
    locSQL = locSQL & "     AND SYSOBJECTS.PARENT_OBJ = OBJECT_ID('" & locTabela & "')"
    locSQL = locSQL & "     AND SYSOBJECTS.XTYPE IN ('PK', 'FK', 'U', 'UQ')"
    locSQL = locSQL & " ) THEN 'CONSTRAINT' "
    locSQL = locSQL & " WHEN SYSINDEXES.STATUS & (64 | 8388608) > 0 THEN 'STATISTICS' "
    locSQL = locSQL & " ELSE 'INDEX' "
    locSQL = locSQL & " END AS TYPE, "
    locSQL = locSQL & " SYSINDEXES.NAME AS NAME "

    If parCampo = "" Then

      locSQL = locSQL & " FROM SYSINDEXES, SYSINDEXKEYS "

    Else

      locSQL = locSQL & " FROM SYSINDEXES, SYSINDEXKEYS, SYSCOLUMNS "

    End If

    locSQL = locSQL & " WHERE SYSINDEXES.ID = OBJECT_ID('" & locTabela & "') "
    locSQL = locSQL & " AND SYSINDEXES.INDID > 0 "
    locSQL = locSQL & " AND SYSINDEXES.INDID < 255 "
    locSQL = locSQL & " AND SYSINDEXES.ID = SYSINDEXKEYS.ID "

    locSQL = locSQL & " AND SYSINDEXES.INDID = SYSINDEXKEYS.INDID "

    If parCampo = "" Then

      locSQL = locSQL & " GROUP BY SYSINDEXES.ID, SYSINDEXES.NAME, SYSINDEXES.STATUS "

    Else

      locSQL = locSQL & " AND SYSINDEXKEYS.ID = SYSCOLUMNS.ID "
      locSQL = locSQL & " AND SYSINDEXKEYS.COLID = SYSCOLUMNS.COLID "
      locSQL = locSQL & " AND SYSCOLUMNS.NAME = '" & locCampo & "'"

    End If

    locSQL = locSQL & " UNION"
    locSQL = locSQL & " SELECT 'CONSTRAINT', OBJECT_NAME(SYSCONSTRAINTS.CONSTID)"
    locSQL = locSQL & " FROM SYSCONSTRAINTS, SYSFOREIGNKEYS"
    locSQL = locSQL & " WHERE SYSCONSTRAINTS.ID = OBJECT_ID('" & locTabela & "')"
    locSQL = locSQL & " AND SYSCONSTRAINTS.CONSTID = SYSFOREIGNKEYS.CONSTID"

    If parCampo <> "" Then

      locSQL = locSQL & " AND COL_NAME(SYSFOREIGNKEYS.FKEYID, SYSFOREIGNKEYS.FKEY) = '" & locCampo & "'"

    End If

    locSQL = locSQL & " GROUP BY SYSCONSTRAINTS.CONSTID"

    xxxConsulta_SYSINDEXES = supConsultaSQL(locSQL,
                                            512,
                                            parDatabase,
                                            parRetorno)

  End Function

  ''' <summary>
  ''' Sets compatibility level 110 on parName with flags 640, so there is no conversion and no error
  ''' dialog.
  ''' </summary>
  Private Function xxxExecuta_ALTER_DATABASE_COMPATIBILITY(ByVal parName     As String,
                                                           ByVal parDatabase As DAODatabase) _
                                                           As Boolean

    xxxExecuta_ALTER_DATABASE_COMPATIBILITY = supExecutaSQL("ALTER DATABASE " & parName & " SET COMPATIBILITY_LEVEL = 110",
                                                            640,
                                                            parDatabase)

  End Function

  Private Function xxxExecuta_CREATE_PROCEDURE_SP_SERVICO(ByVal parServico As String) As Boolean

    xxxExecuta_CREATE_PROCEDURE_SP_SERVICO = supExecutaSQL("CREATE PROCEDURE SP_SERVICO AS" &
                                                           " DECLARE @PARSERVICO VARCHAR(50)" &
                                                           " SET @PARSERVICO = '" & Replace(parServico, "'", "''") & "'" &
                                                           " EXEC master.dbo.xp_ServiceControl 'QUERYSTATE' , @PARSERVICO",
                                                           640,
                                                           Nothing)

  End Function

  ''' <summary>
  ''' IF EXISTS lets the drop succeed whether or not the procedure is present.
  ''' </summary>
  Private Function xxxExecuta_DROP_PROCEDURE_SP_SERVICO() As Boolean

    xxxExecuta_DROP_PROCEDURE_SP_SERVICO = supExecutaSQL("IF EXISTS (SELECT name FROM sysobjects WHERE name = 'SP_SERVICO')" &
                                                         " DROP PROCEDURE SP_SERVICO",
                                                         640,
                                                         Nothing)

  End Function

  ''' <summary>
  ''' Builds the drop for one listing row: constraints through ALTER TABLE ... DROP CONSTRAINT, and
  ''' indexes and statistics as table.[name]. The brackets allow names with spaces.
  ''' </summary>
  Private Function xxxExecuta_DROP_X(ByVal parTipo      As String,
                                     ByVal parTabela    As String,
                                     ByVal parNome      As String,
                                     ByVal parDatabase  As DAODatabase) _
                                     As Boolean

    Dim locSQL          As String = ""

    Select Case parTipo

      Case "CONSTRAINT"

        locSQL = "ALTER TABLE " & parTabela & " DROP CONSTRAINT [" & parNome & "]"

      Case "INDEX"

        locSQL = "DROP INDEX " & parTabela & ".[" & parNome & "]"

      Case "STATISTICS"

        locSQL = "DROP STATISTICS " & parTabela & ".[" & parNome & "]"

    End Select

    xxxExecuta_DROP_X = supExecutaSQL(locSQL,
                                      512,
                                      parDatabase)

  End Function

  Private Function xxxExecuta_SELECT_WITH_TABLOCKX(ByVal parTabela As String,
                                                   ByVal parDatabase As DAODatabase) _
                                                   As Boolean

    xxxExecuta_SELECT_WITH_TABLOCKX = supExecutaSQL("SELECT TOP 1 * FROM " & parTabela & " WITH (TABLOCKX)",
                                                    512,
                                                    parDatabase)

  End Function

  Private Function xxxExecuta_SET_LANGUAGE_us_english(ByVal parDatabase As DAODatabase) As Boolean

    xxxExecuta_SET_LANGUAGE_us_english = supExecutaSQL("SET LANGUAGE us_english",
                                                       640,
                                                       parDatabase)

  End Function

  ''' <summary>
  ''' Joins the lock view with master.dbo.spt_values only to label each lock; the caller uses just
  ''' whether any row exists for the object.
  ''' </summary>
  Private Function xxxExiste_SYSLOCKINFO_Por_OBJECT_ID(ByVal parObjectID As String) _
                                                       As Boolean

    Dim locSQL      As String

    locSQL = "SELECT CONVERT(SMALLINT, req_spid) AS spid"
    locSQL = locSQL & " , rsc_dbid AS dbid"
    locSQL = locSQL & " , rsc_objid AS ObjId"
    locSQL = locSQL & " , SUBSTRING(w.name, 1, 16) AS ObjName"
    locSQL = locSQL & " , rsc_indid AS IndId"
    locSQL = locSQL & " , SUBSTRING(v.name, 1, 4) AS Type"
    locSQL = locSQL & " , SUBSTRING(rsc_text, 1, 16) AS Resource"
    locSQL = locSQL & " , SUBSTRING(u.name, 1, 8) AS Mode"
    locSQL = locSQL & " , SUBSTRING(x.name, 1, 5) AS Status"
    locSQL = locSQL & " FROM master.dbo.syslockinfo"
    locSQL = locSQL & " , master.dbo.spt_values v"
    locSQL = locSQL & " , master.dbo.spt_values x"
    locSQL = locSQL & " , master.dbo.spt_values u"
    locSQL = locSQL & " , sysobjects w"
    locSQL = locSQL & " WHERE master.dbo.syslockinfo.rsc_type = v.number"
    locSQL = locSQL & " AND v.type = 'LR'"
    locSQL = locSQL & " AND master.dbo.syslockinfo.req_status = x.number"
    locSQL = locSQL & " AND x.type = 'LS'"
    locSQL = locSQL & " AND master.dbo.syslockinfo.req_mode + 1 = u.number"
    locSQL = locSQL & " AND u.type = 'L'"
    locSQL = locSQL & " AND w.id = master.dbo.syslockinfo.rsc_objid"
    locSQL = locSQL & " AND rsc_dbid = db_id()"
    locSQL = locSQL & " AND w.id = object_id('" & Replace(parObjectID, "'", "''") & "')"
    locSQL = locSQL & " ORDER BY spid"

    xxxExiste_SYSLOCKINFO_Por_OBJECT_ID = supExisteSQL(locSQL,
                                                       512,
                                                       Nothing)

  End Function

  Private Function xxxRetorna_GETDATE_dtServidor() As Date

    xxxRetorna_GETDATE_dtServidor = CDate6(supValorSQL("SELECT GETDATE() AS dtServidor",
                                                       640,
                                                       Nothing,
                                                       "dtServidor",
                                                       Now()))

  End Function

  ''' <summary>
  ''' Reads the server version and the database's compatibility level. When the major version is at
  ''' least 11 (Val reads "11.0.x" as 11) and the level is not 110, the level is set to 110. No row
  ''' leaves the version at 0 and changes nothing. Any error returns False, which
  ''' supAbreBancoDadosODBC ignores.
  ''' </summary>
  Private Function zzzAjustaNivelCompatibilidade(ByVal parDatabase As DAODatabase,
                                                 ByVal parNomeBanco As String) _
                                                 As Boolean

    Dim locAlterDatabaseCompatibility As Integer
    Dim locVersion                    As Integer
    Dim locRecordsetDatabases         As DAORecordset

    Try

      If Not xxxConsulta_DATABASES_COMPATIBILITY(parNomeBanco,
                                                 parDatabase,
                                                 locRecordsetDatabases) Then

        Return False

      End If

      If Not locRecordsetDatabases.EOF Then

        locVersion = Val(locRecordsetDatabases("Versao").Value)
        locAlterDatabaseCompatibility = locRecordsetDatabases("Nivel").Value

      End If

      locRecordsetDatabases.Close()

      If locVersion >= 11 And
         locAlterDatabaseCompatibility <> 110 Then

        Return xxxExecuta_ALTER_DATABASE_COMPATIBILITY(parNomeBanco,
                                                       parDatabase)

      End If

      Return True

    Catch

      Return False

    End Try

  End Function

  ''' <summary>
  ''' Yields the rows of parSQL as T objects through extDAORecordset.AsEnumerable. Being an
  ''' iterator, it runs nothing until enumeration starts, so the query and any DataException happen
  ''' at the first MoveNext, not at the call. The Finally closes the recordset when enumeration
  ''' finishes or the enumerator is disposed early, as when a For Each is left. With flag 128, a
  ''' failure yields an empty sequence.
  ''' </summary>
  Public Iterator Function supEnumeraSQL(Of T As New)(ByVal parSQL        As String,
                                                      ByVal parParametros As Integer,
                                                      ByVal parDatabase   As DAODatabase) _
                                                      As IEnumerable(Of T)

    Dim locRecordset    As DAORecordset

    If Not supConsultaSQL(parSQL,
                          parParametros,
                          parDatabase,
                          locRecordset) Then

      If (parParametros And 128) = 128 Then

        Return

      Else

        Throw New System.Data.DataException(glbMensagemErroODBC)

      End If

    End If

    Try

      For Each locItem As T In extDAORecordset.AsEnumerable(Of T)(locRecordset)

        Yield locItem

      Next

    Finally

      locRecordset.Close()

    End Try

  End Function

End Module
