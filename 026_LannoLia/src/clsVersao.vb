' Brings a database's support tables (users, permissions, log, report parameters, rules, document
' formatter and related tables) from the schema version stored in Parametros.nrVersaoSuporte up to
' version 69, one step at a time. AtualizaTabelasSuporte first runs zzzVersao00, which creates or
' completes the baseline objects and loads the stored version into glfnrVersaoSuporte. It then
' keeps calling the zzzVersaoNN step that matches that field. Each step checks whether its change
' already exists and applies DDL and data fixes through zzzExecutaSQL and related helpers, usually
' between supBeginTrans and supCommitTrans. It ends by calling zzzAtualizaVersaoSuporte with the
' next number, which writes Parametros and advances the shared field. glfMensagem carries the
' current step's description into every error message, and RemoveTabelasSuporte drops the tables
' named by ListaTabelasSuporte.
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports LannoLia.suParametrosExecucao
Imports LannoLia.suDigitoModulo11

<ProgId("dorsaBex.clsVersao")>
<VB6Object("dorsaBex.clsVersao")>
Public Class clsVersao
    ''' <summary>
    ''' Describes the step currently running. Each version step overwrites it before touching the
    ''' schema, and zzzIncluiColuna appends driver error text to it. The failure messages in
    ''' AtualizaTabelasSuporte and zzzMensagemErro include it, so the user sees which step failed
    ''' and why.
    ''' </summary>
    Private glfMensagem As String = ""                  'Conteúdo da mensagem de erro
    ''' <summary>
    ''' Cached support-schema version that drives the dispatch loop. Zero means not loaded, and the
    ''' VersaoSuporte getter then reads it from Parametros. zzzVersao00 sets it from the database,
    ''' and each successful zzzAtualizaVersaoSuporte call raises it to the number just written. As a
    ''' result the loop in AtualizaTabelasSuporte moves forward only when the database update
    ''' succeeded.
    ''' </summary>
    Private glfnrVersaoSuporte As Short                 'Versão atual das tabelas de suporte
    ''' <summary>
    ''' Snapshot of the version found before any step ran, taken right after the nrVersaoSuporte
    ''' block of zzzVersao00. AtualizaTabelasSuporte compares the final version with it to tell the
    ''' caller whether anything was upgraded.
    ''' </summary>
    Private glfnrVersaoSuporteOriginal As Short         'Versão atual original das tabelas de suporte

    ''' <summary>
    ''' Returns the cached version and queries Parametros.nrVersaoSuporte only while the cache is 0.
    ''' After AtualizaTabelasSuporte has run, the getter returns the number reached by the last
    ''' successful step without another query, for example 69 after a full upgrade.
    ''' </summary>
    Public ReadOnly Property VersaoSuporte() As Short
        Get
            'Verifica a versao das tabelas de suporte

            If glfnrVersaoSuporte = 0 Then
                ' If this lookup leaves 0 in the cache, the next Get repeats the query, since only
                ' a nonzero value stops the reload.
                glfnrVersaoSuporte = supValorSQL("SELECT nrVersaoSuporte FROM Parametros", 640, Nothing, "nrVersaoSuporte", 0)
            End If

            VersaoSuporte = glfnrVersaoSuporte
        End Get
    End Property

    ''' <summary>
    ''' Runs the whole upgrade and returns True when the chain ends without failure. parAlteracao is
    ''' only ever set to True, when the final version exceeds the one found at start; nothing here
    ''' sets it to False. Any failure shows a critical message that includes glfMensagem, hides the
    ''' progress window if one was shown, and returns False.
    ''' </summary>
    Public Function AtualizaTabelasSuporte(Optional ByRef parAlteracao As Boolean = False) As Boolean
        'Atualizacao automatica das tabelas de suporte

        Dim flProgresso As clsProgresso

        ' Counts failed steps over the whole run, not per version, and is never reset. After one
        ' failure and a restart from version 1, any second failure in any step ends the loop.
        Dim glfnrTentativas As Short                       'Nº de tentativas executadas para a versão em questão

        Dim result As Boolean

        Try
            'Inicializa as variaveis da classe
            glfnrVersaoSuporte = 0

            'Processa a versão inicial das tabelas de suporte
            result = zzzVersao00()

            ' A failed baseline skips the loop and goes to the error branch below. On success
            ' glfnrVersaoSuporte is at least 1. A database already at 69 or above never enters the
            ' loop, so no progress window appears and the result stays True.
            If result Then
                'Processa as seguintes versões da tabela de suporte, até que chegue a última versão
                Do While (glfnrVersaoSuporte <= 68)

                    ' The window is created inside the loop so that an already current database
                    ' shows nothing. It is created once and reused for every step, and each exit
                    ' path below hides it if it exists.
                    If flProgresso Is Nothing Then
                        flProgresso = New clsProgresso
                        flProgresso(1) = "Aguarde a atualização"
                        flProgresso(2) = "do banco de dados..."
                        flProgresso(3) = "Este processo pode demorar"
                        flProgresso(4) = "alguns minutos."
                        flProgresso.TipoImagem = enuImagemProgresso.Processo
                        flProgresso.BotaoCancela = False
                        flProgresso.MostraJanela()
                    End If

                    ' Each case runs the step that upgrades from version N. On success that step
                    ' has written N+1 and raised glfnrVersaoSuporte, so the next pass picks the
                    ' following case. Example: at 40, zzzVersao40 writes 41, then zzzVersao41
                    ' runs. After zzzVersao68 writes 69 the While condition fails and the loop
                    ' ends with result True.
                    Select Case glfnrVersaoSuporte
                        Case 1
                            result = zzzVersao01()
                        Case 2
                            result = zzzVersao02()
                        Case 3
                            result = zzzVersao03()
                        Case 4
                            result = zzzVersao04()
                        Case 5
                            result = zzzVersao05()
                        Case 6
                            result = zzzVersao06()
                        Case 7
                            result = zzzVersao07()
                        Case 8
                            result = zzzVersao08()
                        Case 9
                            result = zzzVersao09()
                        Case 10
                            result = zzzVersao10()
                        Case 11
                            result = zzzVersao11()
                        Case 12
                            result = zzzVersao12()
                        Case 13
                            result = zzzVersao13()
                        Case 14
                            result = zzzVersao14()
                        Case 15
                            result = zzzVersao15()
                        Case 16
                            result = zzzVersao16()
                        Case 17
                            result = zzzVersao17()
                        Case 18
                            result = zzzVersao18()
                        Case 19
                            result = zzzVersao19()
                        Case 20
                            result = zzzVersao20()
                        Case 21
                            result = zzzVersao21()
                        Case 22
                            result = zzzVersao22()
                        Case 23
                            result = zzzVersao23()
                        Case 24
                            result = zzzVersao24()
                        Case 25
                            result = zzzVersao25()
                        Case 26
                            result = zzzVersao26()
                        Case 27
                            result = zzzVersao27()
                        Case 28
                            result = zzzVersao28()
                        Case 29
                            result = zzzVersao29()
                        Case 30
                            result = zzzVersao30()
                        Case 31
                            result = zzzVersao31()
                        Case 32
                            result = zzzVersao32()
                        Case 33
                            result = zzzVersao33()
                        Case 34
                            result = zzzVersao34()
                        Case 35
                            result = zzzVersao35()
                        Case 36
                            result = zzzVersao36()
                        Case 37
                            result = zzzVersao37()
                        Case 38
                            result = zzzVersao38()
                        Case 39
                            result = zzzVersao39()
                        Case 40
                            result = zzzVersao40()
                        Case 41
                            result = zzzVersao41()
                        Case 42
                            result = zzzVersao42()
                        Case 43
                            result = zzzVersao43()
                        Case 44
                            result = zzzVersao44()
                        Case 45
                            result = zzzVersao45()
                        Case 46
                            result = zzzVersao46()
                        Case 47
                            result = zzzVersao47()
                        Case 48
                            result = zzzVersao48()
                        Case 49
                            result = zzzVersao49()
                        Case 50
                            result = zzzVersao50()
                        Case 51
                            result = zzzVersao51()
                        Case 52
                            result = zzzVersao52()
                        Case 53
                            result = zzzVersao53()
                        Case 54
                            result = zzzVersao54()
                        Case 55
                            result = zzzVersao55()
                        Case 56
                            result = zzzVersao56()
                        Case 57
                            result = zzzVersao57()
                        Case 58
                            result = zzzVersao58()
                        Case 59
                            result = zzzVersao59()
                        Case 60
                            result = zzzVersao60()
                        Case 61
                            result = zzzVersao61()
                        Case 62
                            result = zzzVersao62()
                        Case 63
                            result = zzzVersao63()
                        Case 64
                            result = zzzVersao64()
                        Case 65
                            result = zzzVersao65()
                        Case 66
                            result = zzzVersao66()
                        Case 67
                            result = zzzVersao67()
                        Case 68
                            result = zzzVersao68()
                        ' Reached only for a version below 1, such as a stored 0 or a negative
                        ' number, because the loop condition already stops anything above 68. The
                        ' run then counts as failed, and there is no retry.
                        Case Else
                            result = False
                            Exit Do
                    End Select

                    ' A failed step leaves glfnrVersaoSuporte unchanged. On the first failure the
                    ' chain restarts at version 1 and reruns every step. Most steps check for
                    ' their column or table first, so the rerun skips work already done and
                    ' retries what is missing. Version 1 makes zzzVersao01 write 2 to Parametros
                    ' again.
                    If Not (result) Then
                        glfnrTentativas = glfnrTentativas + 1

                        If (glfnrTentativas > 1) Then
                            Exit Do
                        Else
                            ' Tenta atualizar a partir da versao 1
                            glfnrVersaoSuporte = 1
                        End If
                    End If
                Loop
            End If

            'Aborta o sistema caso não tenha sido possível a conversão das tabelas de suporte
            If Not (result) Then
                ' glfMensagem comes after the fixed text, so the user sees the description of the
                ' step that was running when the chain stopped.
                glbGenericas.EmiteMensagem("Não foi possível efetuar a conversão das tabelas do suporte." & vbCr & vbCr & glfMensagem, vbCritical)
                If flProgresso IsNot Nothing Then flProgresso.EscondeJanela()
                AtualizaTabelasSuporte = False
            Else
                ' Signals that at least one step advanced the stored version, for example starting
                ' at 60 and ending at 69. A database that was already current leaves the caller's
                ' value untouched.
                If glfnrVersaoSuporte > glfnrVersaoSuporteOriginal Then
                    parAlteracao = True
                End If

                If (Not (flProgresso Is Nothing)) Then
                    flProgresso.EscondeJanela()
                End If

                AtualizaTabelasSuporte = True
            End If

        Catch
            ' Exceptions escaping a step or the progress window land here. The message joins the
            ' description looked up for the error number with glfMensagem, that is, with the last
            ' step started.
            glbGenericas.EmiteMensagem(glbInstanciaTratamentoErros.DescricaoErro(Err().Number) & vbCr & vbCr & glfMensagem, vbCritical)
            If flProgresso IsNot Nothing Then flProgresso.EscondeJanela()
            AtualizaTabelasSuporte = False
        End Try
    End Function

    ''' <summary>
    ''' Semicolon-separated names read by RemoveTabelasSuporte. The list is fixed. Tables created by
    ''' the steps but not listed, such as RegraHistorico, CTRLMULTIUSUARIO, MR_Comando and
    ''' MR_ComandoArgumento, are not dropped. A listed name with no matching table just makes its
    ''' DROP fail without stopping the loop.
    ''' </summary>
    Public Function ListaTabelasSuporte() As String
        'Retorna a lista das tabelas criadas pelo sistema através desta classe

        ListaTabelasSuporte = "Argumento;" & _
                              "AutorizacaoTemporaria;" & _
                              "AutorizacaoTemporaria_Menu;" & _
                              "AutorizacaoTemporaria_Usuario;" & _
                              "Chamada;" & _
                              "ChamadaArgumento;" & _
                              "ColunasRelatorio;" & _
                              "ConexaoSistema;" & _
                              "ConsultaCustomizada;" & _
                              "EquivalenciaFontesImpressora;" & _
                              "FD_FormataArquivo;" & _
                              "FD_FormataCampoQuery;" & _
                              "FD_FormataDocumento;" & _
                              "FD_FormataDocumentoCampoQuery;" & _
                              "FD_FormataDocumentoQuery;" & _
                              "FD_FormataQuery;" & _
                              "FD_TipoDocumento;" & _
                              "GrupoUsuarios;" & _
                              "GrupoUsuarios_Usuario;" & _
                              "HorarioAcesso;" & _
                              "Impressora;" & _
                              "ImpressoraPCL;" & _
                              "Log;" & _
                              "MR_Servico;" & _
                              "MR_ServicoArgumento;" & _
                              "Parametros;" & _
                              "ParametrosIntegracao;" & _
                              "ParametrosRelatorio;" & _
                              "ParametrosRelatorioPCL;" & _
                              "PermissaoGravacaoExclusao;" & _
                              "PermissaoNegada;" & _
                              "PersonalizacaoBarraBotoes;" & _
                              "ProgramaExterno;" & _
                              "Regra;" & _
                              "RegraIntegridade;" & _
                              "SU_Arquivo;" & _
                              "SU_Assinante;" & _
                              "SU_LogRemoto;" & _
                              "SU_Macro;" & _
                              "SU_MacroAcao;" & _
                              "SU_MenuFavorito;" & _
                              "SU_Novidade;" & _
                              "SU_NovidadeUsuario;" & _
                              "SU_Parametros;" & _
                              "Usuario;" & _
                              "VersoesSistema"
    End Function

    ''' <summary>
    ''' Drops every listed table, removing each table's indexes, constraints and statistics first.
    ''' The results of the individual drops are ignored, so a missing table does not stop the loop;
    ''' only an exception makes the result False.
    ''' </summary>
    Public Function RemoveTabelasSuporte() As Boolean
        Dim Contador As Short
        Dim flLista() As String

        Try

            ' Split with a limit of -1 returns every piece. The list has no trailing semicolon, so
            ' no empty name is produced.
            flLista = VB6Methods.Split6(ListaTabelasSuporte, ";", -1, CompareMethod.Binary)

            For Contador = 0 To VB6ArrayMethods.UBound6(flLista, 1)
                zzzRemoveTabela(flLista(Contador))
            Next

            RemoveTabelasSuporte = True
        Catch
            RemoveTabelasSuporte = False
        End Try

    End Function

    ''' <summary>
    ''' Builds ALTER TABLE ... ALTER COLUMN from raw text, so parTipo must carry the whole
    ''' definition, including NULL or NOT NULL. Example: ("Usuario", "dsSenha", "VARCHAR(40) NULL").
    ''' Callers may pass another execution mode, as zzzVersao60 and zzzVersao68 do.
    ''' </summary>
    Private Function zzzAlteraColuna(ByVal parTabela As String,
                                     ByVal parColuna As String,
                                     ByVal parTipo As String,
                                     Optional parParametrosExecucao As suParametrosExecucao = suExecucaoSemMensagemErro) As Boolean
        'Altera o tipo de uma coluna

        zzzAlteraColuna = zzzExecutaSQL("ALTER TABLE " & parTabela & " ALTER COLUMN " & parColuna & " " & parTipo, parParametrosExecucao)
    End Function

    ''' <summary>
    ''' Replaces an index with a new column list. The DROP result is ignored, so a missing index is
    ''' not an error; only the CREATE decides the result. zzzVersao42 uses it to rebuild chLog on
    ''' Log over chOpcao, cdUsuario and dtLog.
    ''' </summary>
    Private Function zzzAlteraIndice(ByVal parTabela As String,
                                     ByVal parIndice As String,
                                     ByVal parCampos As String) As Boolean
        'Exclui e cria um indice

        zzzExecutaSQL("DROP INDEX " & parIndice & " ON " & parTabela, suExecucaoSemMensagemErro)
        zzzAlteraIndice = zzzExecutaSQL("CREATE INDEX " & parIndice & " ON " & parTabela & " (" & parCampos & ")", suExecucaoSemMensagemErro)
    End Function

    ''' <summary>
    ''' Central write point for a version step. The cache moves only after the Parametros update
    ''' succeeds, so a failed write leaves the loop on the same version and triggers the retry
    ''' logic. Example: zzzVersao02 ends with zzzAtualizaVersaoSuporte(3), which sets both the
    ''' column and glfnrVersaoSuporte to 3. The UPDATE has no WHERE clause, so it changes every
    ''' Parametros row.
    ''' </summary>
    Private Function zzzAtualizaVersaoSuporte(ByVal parVersao As Short) As Boolean
        'Atualiza a versão de suporte da definição das tabelas

        Dim flSQL As String          'Texto SQL a ser analisado

        flSQL = "UPDATE Parametros SET nrVersaoSuporte = " & parVersao

        If zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) = False Then
            zzzAtualizaVersaoSuporte = False
        Else
            glfnrVersaoSuporte = parVersao
            zzzAtualizaVersaoSuporte = True
        End If
    End Function

    ''' <summary>
    ''' Drops a column with no existence check. zzzVersao57 calls it and ignores the result, so a
    ''' column that is already gone does not fail that step.
    ''' </summary>
    Private Function zzzExcluiColuna(ByVal parTabela As String,
                                     ByVal parColuna As String) As Boolean
        'Exclui uma coluna

        zzzExcluiColuna = zzzExecutaSQL("ALTER TABLE " & parTabela & " DROP COLUMN " & parColuna, suExecucaoSemMensagemErro)
    End Function

    ''' <summary>
    ''' Drops all indexes, constraints and statistics of a table with the nested-transaction message
    ''' switched off. zzzTrataDependenciaTabela begins its own transaction while the caller, for
    ''' example zzzVersao44, already holds one. The previous flag value is restored in Finally, even
    ''' if an exception escapes.
    ''' </summary>
    Private Function zzzExcluiDependencias(ByVal parTabela As String) As Boolean
        'Exclui as dependencias de uma tabela

        Dim ignoraMensagemTransacoesAninhadas As Boolean = glbIgnoraMensagemTransacoesAninhadas
        Try
            glbIgnoraMensagemTransacoesAninhadas = True
            zzzExcluiDependencias = zzzTrataDependenciaTabela(parTabela, "", 2)
        Finally
            glbIgnoraMensagemTransacoesAninhadas = ignoraMensagemTransacoesAninhadas
        End Try
    End Function

    ''' <summary>
    ''' Every statement in this class is executed through here. It hands the chosen execution mode
    ''' to supExecutaSQL and returns its success flag.
    ''' </summary>
    Private Function zzzExecutaSQL(ByVal parSQL As String,
                                   Optional ByVal parParametrosExecucao As suParametrosExecucao = suExecucaoSemMensagemErro) As Boolean

        zzzExecutaSQL = supExecutaSQL(parSQL, parParametrosExecucao, Nothing)
    End Function

    ''' <summary>
    ''' Probes by selecting the column, so any failure yields False, whether the table or the column
    ''' is missing. Steps use it for columns and, by probing a key column, for whole tables, as in
    ''' zzzExisteColuna("Regra", "cdRegra").
    ''' </summary>
    Private Function zzzExisteColuna(ByVal parTabela As String,
                                     ByVal parCampo As String) As Boolean
        'Verifica a existencia de uma coluna

        Dim flRecordSet As DAORecordset

        ' On success the recordset is open and must be closed here; on failure there is nothing to
        ' close.
        If supConsultaSQL("SELECT TOP 1 " & parCampo & " FROM " & parTabela, 128, Nothing, flRecordSet) Then
            flRecordSet.Close()
            zzzExisteColuna = True
        Else
            zzzExisteColuna = False
        End If
    End Function

    ''' <summary>
    ''' Looks the index up by name within one table's object_id in the SQL Server catalog.
    ''' zzzVersao66 uses it to create ixCPFCGC only when it is absent.
    ''' </summary>
    Private Function zzzExisteIndice(parTabela As String,
                                     parIndice As String) As Boolean
        'Verifica a existencia de um indice

        Dim flSQL As String

        flSQL = "SELECT 1 " &
                "FROM sys.indexes " &
                "WHERE name = '" & parIndice & "'" &
                    " AND object_id = (SELECT object_id FROM sys.objects WHERE name = '" & parTabela & "')"

        ' The object is matched in sys.objects by name only, and the equality comparison needs the
        ' subquery to return at most one object_id.
        zzzExisteIndice = supExisteSQL(flSQL, 640, Nothing)
    End Function

    ''' <summary>
    ''' Adds a primary key under the exact name given, without the prefix that zzzMontaNomeChave
    ''' adds. zzzVersao44 reuses the names chPermissaoNegada and chPermissaoGravacaoExclusao after
    ''' zzzExcluiDependencias has removed the old keys.
    ''' </summary>
    Private Function zzzIncluiChave(ByVal parTabela As String,
                                    ByVal parChave As String,
                                    ByVal parCampos As String) As Boolean
        'Inclui uma chave

        zzzIncluiChave = zzzExecutaSQL("ALTER TABLE " & parTabela & " ADD CONSTRAINT " & parChave & " PRIMARY KEY (" & parCampos & ")", suExecucaoSemMensagemErro)
    End Function

    ''' <summary>
    ''' Adds a column and can fill every row. With parVerifica True an existing column returns True
    ''' at once and the fill is skipped, so a rerun keeps current data. parValorPadrao is pasted in
    ''' as raw SQL: a number such as "0", a quoted literal, or an expression such as the CASE in
    ''' zzzVersao53. Example: ("Usuario", "inIntegradoGP", "SMALLINT", "0") runs ALTER TABLE Usuario
    ''' ADD inIntegradoGP SMALLINT and then UPDATE Usuario SET inIntegradoGP = 0.
    ''' </summary>
    Private Function zzzIncluiColuna(ByVal parTabela As String,
                                     ByVal parColuna As String,
                                     ByVal parTipo As String,
                                     Optional ByVal parValorPadrao As String = "",
                                     Optional ByVal parVerifica As Boolean = True) As Boolean
        'Inclui uma coluna

        Dim result As Boolean

        ' AndAlso runs the probe only when parVerifica is True. With False the ALTER always
        ' executes, and it fails if the column already exists.
        If parVerifica AndAlso zzzExisteColuna(parTabela, parColuna) Then
            Return True
        End If

        result = zzzExecutaSQL("ALTER TABLE " & parTabela & " ADD " & parColuna & " " & parTipo, suExecucaoSemMensagemErro)

        If Not (result) Then
            ' Appends the driver's last error text to the step description, so the final message
            ' in AtualizaTabelasSuporte shows why the column could not be added.
            glfMensagem += vbCrLf & glbMensagemErroODBC
            zzzIncluiColuna = False
        Else
            ' An empty default means no fill, so existing rows keep NULL in the new column.
            If parValorPadrao <> "" Then
                result = zzzExecutaSQL("UPDATE " & parTabela & " SET " & parColuna & " = " & parValorPadrao, suExecucaoSemMensagemErro)

                If Not (result) Then
                    glfMensagem += vbCrLf & glbMensagemErroODBC
                    zzzIncluiColuna = False
                Else
                    zzzIncluiColuna = True
                End If
            Else
                zzzIncluiColuna = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Shows a critical message combining the current step description with the VB error number,
    ''' source and description. It is used by the steps that have their own error handlers and by
    ''' zzzTrataDependenciaTabela.
    ''' </summary>
    Private Sub zzzMensagemErro(ByVal parErr As ErrObject)
        'Mensagem de erro

        Dim flMensagemErro As String

        flMensagemErro = "O Seguinte erro ocorreu durante a conversão das tabelas de suporte: " & vbCr & vbLf

        flMensagemErro = flMensagemErro & glfMensagem & vbCr & vbLf

        flMensagemErro = flMensagemErro & "Número: " & parErr.Number & vbCr & vbLf
        flMensagemErro = flMensagemErro & "Origem: " & parErr.Source & vbCr & vbLf
        flMensagemErro = flMensagemErro & "Descrição: " & parErr.Description

        Call glbGenericas.EmiteMensagem(flMensagemErro, vbCritical)
    End Sub

    ''' <summary>
    ''' Prefixes a constraint name with the first two characters of glbGenericas.SiglaSistema.
    ''' Example: an abbreviation starting with "XY" turns chRegra into XYchRegra. Several steps
    ''' build the same prefix inline with Left(..., 2).
    ''' </summary>
    Private Function zzzMontaNomeChave(ByVal parChave As String) As String
        'Retorna o nome da chave no formato requerido

        Dim flNomeChave As String

        flNomeChave = Left(glbGenericas.SiglaSistema, 2) & parChave

        zzzMontaNomeChave = flNomeChave
    End Function

    ''' <summary>
    ''' Lists every statistics object on the table that includes the column, by joining sys.stats,
    ''' sys.stats_columns and sys.columns, and drops each one by name. zzzVersao68 calls it before
    ''' changing the column's type, because statistics that reference a column can block ALTER
    ''' COLUMN. A failed query just returns.
    ''' </summary>
    Private Sub zzzRemoveEstatisticas(parTabela As String, parCampo As String)
        'Remove as estatísticas automáticas relacionadas ao campo informado
        Dim rstEstatistica As clsContainer, flSQL As String
        rstEstatistica = New clsContainer
        'Prepara consulta
        flSQL = "SELECT s.name"
        flSQL = flSQL & " FROM sys.stats s, sys.stats_columns sc, sys.columns c"
        flSQL = flSQL & " WHERE sc.object_id = s.object_id"
        flSQL = flSQL & " AND sc.stats_id = s.stats_id"
        flSQL = flSQL & " AND c.object_id = s.object_id"
        flSQL = flSQL & " AND c.column_id = sc.column_id"
        flSQL = flSQL & " AND s.object_id = OBJECT_ID('" & parTabela & "')"
        flSQL = flSQL & " AND c.name = '" & parCampo & "'"
        'Consultando
        If Not rstEstatistica.LoadFromSQL(flSQL, Nothing, 640, False) Then Exit Sub
        ' Each statistics name found is dropped with brackets around it, so unusual names still
        ' parse. The results of the drops are ignored.
        Do While Not rstEstatistica.EOF
            'Monta e executa SQL
            flSQL = "DROP STATISTICS " & parTabela & ".[" & rstEstatistica.Fields("name").AsString & "]"
            zzzExecutaSQL(flSQL, 640)
            'Avança para próximo registro
            rstEstatistica.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Removes the table's indexes, keys and statistics in their own transaction before the DROP
    ''' TABLE. Both results are ignored, so a missing table does not interrupt RemoveTabelasSuporte.
    ''' </summary>
    Private Sub zzzRemoveTabela(ByVal parTabela As String)
        'Remove as dependencias de uma tabela e depois a tabela em si

        zzzTrataDependenciaTabela(parTabela, "", 2)

        zzzExecutaSQL("DROP TABLE " & parTabela, suExecucaoSemMensagemErro)
    End Sub

    ''' <summary>
    ''' Opens a recordset for reading with the same option value that the existence probes pass.
    ''' zzzVersao54 uses it to walk the Regra keys.
    ''' </summary>
    Private Function zzzSelecionaSQL(ByVal parSQL As String,
                                     ByRef parRecordset As DAORecordset) As Boolean

        zzzSelecionaSQL = supConsultaSQL(parSQL, 128, Nothing, parRecordset)
    End Function

    ''' <summary>
    ''' Finds a table's indexes, statistics and constraints, optionally only those touching one
    ''' column. With partpServico 2 it drops them all in one transaction. Any other service value
    ''' only runs the query and closes the recordset, returning True; outside development mode no
    ''' check rejects an unknown value. Callers that already hold a transaction set
    ''' glbIgnoraMensagemTransacoesAninhadas around the call.
    ''' </summary>
    Private Function zzzTrataDependenciaTabela(ByVal parnmTabela As String,
                                               ByVal parnmCampo As String,
                                               ByVal partpServico As Short) As Boolean
        'Trata as dependencias (indices, chaves e estatísticas) de uma tabela

        Dim flRecordset As DAORecordset
        Dim fllcSQL As String

        Try

            ' The service check runs only in development mode.
            If supModoDesenvolvimento() Then
                If partpServico <> 1 And partpServico <> 2 Then
                    glbGenericas.EmiteMensagem("Serviço inválido para esta função.", vbCritical)
                    zzzTrataDependenciaTabela = False
                    Exit Function
                End If
            End If

            'Seleciona as chaves, estatísticas e índices da tabela
            fllcSQL = "SELECT CASE " & _
                      "           WHEN EXISTS (SELECT '*' FROM SYSOBJECTS WHERE SYSOBJECTS.NAME = SYSINDEXES.NAME AND SYSOBJECTS.PARENT_OBJ = OBJECT_ID('" & parnmTabela & "')  AND SYSOBJECTS.XTYPE IN ('PK', 'FK', 'U')) THEN 'CONSTRAINT' " & _
                      "           WHEN SYSINDEXES.STATUS & (64 | 8388608) > 0 THEN 'STATISTICS' " & _
                      "           ELSE 'INDEX' " & _
                      "       END AS TYPE, " & _
                      "       SYSINDEXES.NAME AS NAME "
            ' The first SELECT classifies each sysindexes row. A name matching a primary key,
            ' foreign key or unique constraint of the table becomes CONSTRAINT, a row whose status
            ' has either of the tested bits becomes STATISTICS, and the rest become INDEX. Without
            ' a column filter only sysindexes and sysindexkeys are joined. With a filter,
            ' syscolumns is added so that only entries containing that column remain.
            If parnmCampo = "" Then
                fllcSQL = fllcSQL & "  FROM SYSINDEXES, SYSINDEXKEYS "
            Else
                fllcSQL = fllcSQL & "  FROM SYSINDEXES, SYSINDEXKEYS, SYSCOLUMNS "
            End If
            ' INDID is kept between 1 and 254. This excludes the heap entry (0) and the text/image
            ' entry (255) of sysindexes, leaving real indexes and statistics.
            fllcSQL = fllcSQL & " WHERE SYSINDEXES.ID = OBJECT_ID('" & parnmTabela & "') " & _
                                "   AND SYSINDEXES.INDID > 0 " & _
                                "   AND SYSINDEXES.INDID < 255 " & _
                                "   AND SYSINDEXES.ID = SYSINDEXKEYS.ID " & _
                                "   AND SYSINDEXES.INDID = SYSINDEXKEYS.INDID "
            ' Without a column filter the join to sysindexkeys returns one row per key column, so
            ' the GROUP BY collapses them to one row per index. With a filter, the column
            ' condition already limits the rows.
            If parnmCampo = "" Then
                fllcSQL = fllcSQL & " GROUP BY SYSINDEXES.ID, SYSINDEXES.NAME, SYSINDEXES.STATUS "
            Else
                fllcSQL = fllcSQL & "   AND SYSINDEXKEYS.ID = SYSCOLUMNS.ID " & _
                                    "   AND SYSINDEXKEYS.COLID = SYSCOLUMNS.COLID " & _
                                    "   AND SYSCOLUMNS.NAME = '" & parnmCampo & "'"
            End If
            ' The UNION adds the table's foreign key constraints, found through sysconstraints and
            ' sysforeignkeys. UNION also removes duplicate rows between the two parts.
            fllcSQL = fllcSQL & "UNION " & _
                                "SELECT 'CONSTRAINT', " & _
                                "       OBJECT_NAME(SYSCONSTRAINTS.CONSTID) " & _
                                "  FROM SYSCONSTRAINTS, SYSFOREIGNKEYS" & _
                                " WHERE SYSCONSTRAINTS.ID = OBJECT_ID('" & parnmTabela & "')" & _
                                "   AND SYSCONSTRAINTS.CONSTID = SYSFOREIGNKEYS.CONSTID"
            ' With a column filter, only foreign keys whose referencing column has that name are
            ' kept. COL_NAME turns the key's table id and column id into the column name.
            If parnmCampo <> "" Then
                fllcSQL = fllcSQL & _
                                "   AND COL_NAME(SYSFOREIGNKEYS.FKEYID, SYSFOREIGNKEYS.FKEY) = '" & parnmCampo & "'"
            End If
            fllcSQL = fllcSQL & " GROUP BY SYSCONSTRAINTS.CONSTID"

            ' A failed catalog query returns False before any transaction is opened, so callers
            ' can roll back their own transaction.
            If Not supConsultaSQL(fllcSQL, 640, Nothing, flRecordset) Then
                zzzTrataDependenciaTabela = False
                Exit Function
            End If

            ' With service 2, each row becomes a DROP in the form that matches its type. One
            ' failure closes the recordset, rolls back the whole transaction and returns False, so
            ' either all dependencies go or none do. Example: for Usuario with column cdUsuario, a
            ' primary key chUsuario yields ALTER TABLE USUARIO DROP CONSTRAINT CHUSUARIO.
            If partpServico = 2 Then
                supBeginTrans()

                Do While Not (flRecordset.EOF)
                    Select Case flRecordset!Type.Value
                        Case "CONSTRAINT"
                            ' Names are upper-cased. Indexes and statistics are addressed as
                            ' TABLE.NAME, while constraints are dropped through ALTER TABLE.
                            fllcSQL = "ALTER TABLE " & UCase$(parnmTabela) & " DROP CONSTRAINT " & UCase$(flRecordset!Name.Value)
                        Case "INDEX"
                            fllcSQL = "DROP INDEX " & UCase$(parnmTabela) & "." & UCase$(flRecordset!Name.Value)
                        Case "STATISTICS"
                            fllcSQL = "DROP STATISTICS " & UCase$(parnmTabela) & "." & UCase$(flRecordset!Name.Value)
                    End Select

                    If Not zzzExecutaSQL(fllcSQL, 640) Then
                        flRecordset.Close()
                        supRollback()

                        zzzTrataDependenciaTabela = False

                        Exit Function
                    End If

                    flRecordset.MoveNext()
                Loop

                ' Commits only after every drop has succeeded. With service 1 no transaction is
                ' begun at all.
                supCommitTrans()
            End If

            flRecordset.Close()

            zzzTrataDependenciaTabela = True
        Catch
            zzzMensagemErro(Err())
            Try
                If flRecordset IsNot Nothing Then flRecordset.Close()
            Catch
            End Try
            zzzTrataDependenciaTabela = False
        End Try
    End Function

    ''' <summary>
    ''' Creates RegraHistorico when the probe of cdRegra fails, then makes sure tpRegra exists,
    ''' filled with 0 only when newly added. zzzVersao46 and zzzVersao54 both call it, and the
    ''' existence checks make the second call change nothing once the table is complete.
    ''' </summary>
    Private Function zzzTrataRegraHistorico() As Boolean
        ' Faz o tratamento da tabela de histórico

        Dim flSQL As String     'Texto sql a ser analisado

        glfMensagem = "Tratamento da tabela RegraHistorico."
        If Not (zzzExisteColuna("RegraHistorico", "cdRegra")) Then
            flSQL = "CREATE TABLE RegraHistorico ("
            flSQL = flSQL & " cdRegra VARCHAR(36), "
            flSQL = flSQL & " nrVersao SMALLINT,"
            flSQL = flSQL & " nmChamada VARCHAR(50),"
            flSQL = flSQL & " nmGrupo VARCHAR(50),"
            flSQL = flSQL & " nmRegra VARCHAR(50),"
            flSQL = flSQL & " nmServico VARCHAR(20),"
            flSQL = flSQL & " nmComando VARCHAR(60),"
            flSQL = flSQL & " inAtiva SMALLINT,"
            flSQL = flSQL & " inFixa SMALLINT,"
            flSQL = flSQL & " dsXml VARCHAR(4000),"
            flSQL = flSQL & " dsVbs VARCHAR(4000),"
            flSQL = flSQL & " dtGravacao DATETIME,"
            flSQL = flSQL & " dsIntegridade VARCHAR(32),"
            flSQL = flSQL & " cdUsuario SMALLINT,"
            ' The composite key on cdRegra and nrVersao lets the table hold several rows per rule,
            ' one for each version number.
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chRegraHistorico") & " PRIMARY KEY (cdRegra, nrVersao)"
            flSQL = flSQL & ")"
            If Not (zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro)) Then
                zzzTrataRegraHistorico = False
                Exit Function
            End If
        End If
        zzzTrataRegraHistorico = zzzIncluiColuna("RegraHistorico", "tpRegra", "SMALLINT", "0", True)
    End Function

    ''' <summary>
    ''' Version 1 baseline. It runs a series of independent blocks, each probing a column or table
    ''' with SELECT TOP 1 and creating or extending it only when the probe fails. It therefore works
    ''' on an empty, a partly built or a complete database. Along the way it reads nrVersaoSuporte
    ''' into glfnrVersaoSuporte and records it as the original version. Errors before the index
    ''' section jump to zzzTrataErro, and the index section at the end ignores errors.
    ''' </summary>
    Private Function zzzVersao00() As Boolean
        'Versão 1
        'Inclusão do campo NrDiasExpiracao na tabela Usuario

        Dim flSQL As String                 'Texto SQL a ser analisado
        Dim flRecordSet As DAORecordset

        On Error GoTo zzzTrataErro

        flSQL = "SELECT TOP 1 CdUsuario FROM Usuario"
        ' A failing probe of Usuario means a new database. The permission table, the user table,
        ' its unique index and the default user are created in one transaction, and any failure
        ' rolls all of them back.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then

            'Cria a tabela de permissões negadas
            glfMensagem = "Etapa (01): criação da tabela PermissaoNegada."

            supBeginTrans()

            flSQL = "CREATE TABLE PermissaoNegada ("
            flSQL = flSQL & "CdUsuario SMALLINT,"
            flSQL = flSQL & "chOpcao VARCHAR (20))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            'Cria a tabela de usuários
            glfMensagem = "Etapa (01): criação da tabela Usuario."

            flSQL = "CREATE TABLE Usuario ("
            flSQL = flSQL & "CdUsuario SMALLINT,"
            flSQL = flSQL & "NmUsuario VARCHAR (10),"
            flSQL = flSQL & "DsSenha VARCHAR (10))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "CREATE UNIQUE INDEX CdUsuario ON Usuario (CdUsuario)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            'Grava o primeiro usuario de acesso a Estação de Trabalho.
            '*** Anteriormente as senhas tinham criptografia bidirecional ***
            flSQL = "INSERT INTO Usuario (CdUsuario, NmUsuario, DsSenha) VALUES ("

            'Usuarios Default
            If glbGenericas.SiglaSistema = "CIcetil" Then
                '    Usuario Administrador do Circuito de informacao
                flSQL = flSQL & "900"
            ElseIf glbGenericas.SiglaSistema = "IGcetil" Then
                '    Usuario Administrador da Irradiacao do Gabarito
                flSQL = flSQL & "950"
            Else
                ' Code 1 is used for every system abbreviation other than the two checked above,
                ' which get 900 and 950.
                flSQL = flSQL & "1"
            End If
            ' The password is written as given here. On a new database the nrVersaoSuporte block
            ' further down runs in the same call and rewrites every password, this one included,
            ' through supCriptografaSenhaUsuario.
            flSQL = flSQL & " , ""JALBENIA"", ""JALBENIA"")"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Amplia os campos da tabela de Usuarios
        flSQL = "SELECT TOP 1 NmCompletoUsuario FROM Usuario"
        ' The probe of NmCompletoUsuario decides whether the whole widening block runs. The block
        ' adds three columns and a unique index on NmUsuario, then fills NrMatricula and
        ' NmCompletoUsuario for existing rows.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela Usuario."

            supBeginTrans()

            flSQL = "ALTER TABLE USUARIO ADD NrCPFCGC FLOAT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Usuario ADD NrMatricula VARCHAR (10) NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Usuario ADD NmCompletoUsuario VARCHAR (50) NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "CREATE UNIQUE INDEX NmUsuario ON Usuario (NmUsuario)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            ' The old DsSenha index may not exist, so the drop's result is ignored and does not
            ' cancel the transaction.
            flSQL = "DROP INDEX DsSenha ON Usuario"
            Call zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro)

            ' Right after the column is added every NrCPFCGC is NULL, so this fills NrMatricula
            ' for every existing user.
            flSQL = "UPDATE Usuario SET NrMatricula = 'sem número' WHERE NrCPFCGC IS NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            ' Copies the login name as the full name wherever none is set, which right after the
            ' ALTER means every row.
            flSQL = "UPDATE Usuario SET NmCompletoUsuario = NmUsuario WHERE NmCompletoUsuario IS NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Cria o campo de dias de expiração do usuário
        flSQL = "SELECT TOP 1 NrDiasExpiracao FROM USUARIO"
        ' Users that exist before this block get 0 expiration days. The block runs only once,
        ' because the probe of NrDiasExpiracao succeeds afterwards.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de usuários."

            supBeginTrans()

            flSQL = "ALTER TABLE Usuario ADD NrDiasExpiracao SMALLINT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Usuario ADD DtExpiracaoAnterior datetime NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "UPDATE Usuario SET NrDiasExpiracao = 0"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de parâmetros
        flSQL = "SELECT TOP 1 NrVersao FROM Parametros"
        ' Parametros is created here outside any transaction and without a row. Later blocks add
        ' columns and update all rows, which changes nothing until a row exists.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela de parâmetros."

            flSQL = "CREATE TABLE Parametros ("
            flSQL = flSQL & "NmPrefeitura VARCHAR (42),"
            flSQL = flSQL & "NrSerie VARCHAR (11),"
            flSQL = flSQL & "DtExpiracao DATETIME,"
            flSQL = flSQL & "NrUsuarios SMALLINT,"
            flSQL = flSQL & "NrVersao INTEGER)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Cria o campo de suporte na tabela de parametros
        flSQL = "SELECT TOP 1 nrVersaoSuporte FROM Parametros"
        ' This block decides the starting version. When nrVersaoSuporte is missing, it is added,
        ' set to 1, and all passwords are converted in the same transaction. Otherwise the stored
        ' value is read.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then

            'Verifica o nome do sistema
            If glbGenericas.SiglaSistema = "" Then
                ' The password conversion below needs SiglaSistema, as the message states, so
                ' without it the baseline fails before any change in this block.
                Call glbGenericas.EmiteMensagem("O nome do sistema não foi atribuido à variável glbGenericas.SiglaSistema. A rotina de criptografação da senha não pode ser concretizada.", vbExclamation)
                zzzVersao00 = False
                Exit Function
            End If

            glfMensagem = "Etapa (01): alteração da tabela de parâmetros."

            supBeginTrans()

            'Cria o campo de versão de suporte
            flSQL = "ALTER TABLE Parametros ADD nrVersaoSuporte SMALLINT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            'Preenche o novo campo
            glfnrVersaoSuporte = 1

            flSQL = "UPDATE Parametros SET nrVersaoSuporte = 1"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            '-----------------------------------------------------------------------------------------------------
            'Nessa versão as senhas sofreram alterações nos algoritmos de criptografação.
            ' Aquelas senhas anteriormente criptografadas com "SENHA = SENHAPURA" serão convertidas para
            ' "SENHA = senha criptografada unidirecionalmente".
            '-----------------------------------------------------------------------------------------------------
            'Grava a senha de todos os usuários de forma criptografada
            '*** Agora as senhas tem criptografia unidirecional ***
            glfMensagem = "Etapa (01): alteração na senha dos usuários."

            ' Each user's stored password is replaced by the result of supCriptografaSenhaUsuario
            ' for that user's code and current password. A failed read or update also rolls back
            ' the new column, so the next run repeats the whole block.
            flSQL = "SELECT cdUsuario, nmUsuario, dsSenha FROM Usuario"
            If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            Do While Not flRecordSet.EOF

                flSQL = supCriptografaSenhaUsuario(flRecordSet.Fields("cdUsuario").Value, flRecordSet.Fields("dsSenha").Value)

                ' One UPDATE per user, keyed by cdUsuario, all inside the open transaction.
                flSQL = "UPDATE Usuario SET DsSenha = """ & flSQL & """ WHERE cdUsuario = " & flRecordSet.Fields("cdUsuario").Value
                If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                    supRollback()
                    zzzVersao00 = False
                    Exit Function
                End If

                flRecordSet.MoveNext()

            Loop

            flRecordSet.Close()

            supCommitTrans()
        Else
            ' An empty Parametros table, a NULL or a 0 all start the chain at 1. Any other stored
            ' value, for example 45, starts the loop at zzzVersao45.
            If Not flRecordSet.EOF Then
                glfnrVersaoSuporte = If((flRecordSet.Fields("nrVersaoSuporte").Value = 0) Or supIsNull(flRecordSet.Fields("nrVersaoSuporte")), 1, flRecordSet.Fields("nrVersaoSuporte").Value)
            Else
                glfnrVersaoSuporte = 1
            End If

            flRecordSet.Close()
        End If

        'Grava a versão original das tabelas de suporte
        glfnrVersaoSuporteOriginal = glfnrVersaoSuporte

        'Cria a tabela de versões do sistema
        flSQL = "SELECT TOP 1 NrVersao FROM VersoesSistema"
        ' When VersoesSistema is first created it gets one row with the current program version
        ' and today's date in #MM/DD/YYYY# form.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela de versões do sistema."

            supBeginTrans()

            flSQL = "CREATE TABLE VersoesSistema ("
            flSQL = flSQL & "nrVersao INT,"
            flSQL = flSQL & "dtVersao DATETIME)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "INSERT INTO VersoesSistema (nrVersao, dtVersao) VALUES ("
            flSQL = flSQL & VB6Methods.Str6(glbGenericas.VersaoSistema) & ", "
            flSQL = flSQL & "#" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "#)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de PermissaoGravacaoExclusao
        flSQL = "SELECT TOP 1 CdUsuario FROM PermissaoGravacaoExclusao"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela de permissões de gravação e exclusão."

            flSQL = "CREATE TABLE PermissaoGravacaoExclusao ("
            flSQL = flSQL & "CdUsuario SMALLINT,"
            flSQL = flSQL & "ChOpcao VARCHAR (20),"
            flSQL = flSQL & "InGravacaoNegada VARCHAR (1),"
            flSQL = flSQL & "InExclusaoNegada VARCHAR (1))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Versão 1 continuação
        'Cria o campo de AUTORIZAÇÃO na tabela de Permissões de Gravação/Exclusão

        'Verifica se o campo de autorização já existe
        flSQL = "SELECT TOP 1 InAutorizacao FROM PermissaoGravacaoExclusao"
        ' InAutorizacao and CdUsuarioAutorizador are added in one transaction, so the probe of the
        ' first column alone tells whether both exist.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de permissões de gravação e exclusão."

            supBeginTrans()

            ' Incluindo a coluna na tabela de permissões de gravação/exclusao
            flSQL = "ALTER TABLE PermissaoGravacaoExclusao ADD InAutorizacao SMALLINT"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE PermissaoGravacaoExclusao ADD CdUsuarioAutorizador SMALLINT"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de log
        flSQL = "SELECT TOP 1 CdUsuario FROM LOG"
        ' Creating the Log table also extends Parametros with log settings in the same
        ' transaction: logging on (-1), automatic cleanup off, and 0 days.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela de log."

            supBeginTrans()

            flSQL = "CREATE TABLE Log ("
            flSQL = flSQL & "CdUsuario SMALLINT,"
            flSQL = flSQL & "ChOpcao VARCHAR (20),"
            flSQL = flSQL & "DtLog DATETIME,"
            flSQL = flSQL & "HrLog SMALLINT)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "CREATE INDEX ChLog ON Log (DtLog)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            'Altera tabela de parâmetros
            glfMensagem = "Etapa (01): alteração da tabela de parâmetros."

            flSQL = "ALTER TABLE Parametros ADD InUtilizacaoLog SMALLINT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Parametros ADD InLimpezaAutomatica SMALLINT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Parametros ADD NrDias SMALLINT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "UPDATE Parametros SET inUtilizacaoLog = -1, inLimpezaAutomatica = 0, nrDias = 0"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        ' Independently of the block above, ChLog is recreated when no index of that name exists.
        ' sys.indexes is searched by name only, not by table, and the CREATE result is ignored.
        flSQL = "select 1 from sys.indexes with(NOLOCK) where name like 'ChLog'"
        If supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            If flRecordSet.EOF Then
                zzzExecutaSQL("CREATE INDEX ChLog ON Log (DtLog)", suExecucaoSemMensagemErro)
            End If
        End If
        flRecordSet.Close()

        'Amplia os campos da tabela de Log
        flSQL = "SELECT TOP 1 NmCompletoUsuario FROM Log"
        ' When Log gains the user columns, existing entries are filled from Usuario by correlated
        ' subqueries on cdUsuario. Entries whose user no longer exists get NULLs.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de log."

            supBeginTrans()

            flSQL = "ALTER TABLE Log ADD NmCompletoUsuario VARCHAR (50) NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Log ADD NrMatricula VARCHAR (10) NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "ALTER TABLE Log ADD NrCPFCGC REAL NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "UPDATE Log "
            flSQL = flSQL & "SET Log.NmCompletoUsuario = (SELECT Usuario.NmCompletoUsuario FROM Usuario WHERE cdUsuario = Log.cdUsuario), "
            flSQL = flSQL & "Log.NrMatricula = (SELECT Usuario.NrMatricula FROM Usuario WHERE cdUsuario = Log.cdUsuario), "
            flSQL = flSQL & "Log.NrCPFCGC = (SELECT Usuario.NrCPFCGC FROM Usuario WHERE cdUsuario = Log.cdUsuario)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Amplia os campos da tabela de Log
        'Correção feita em 09/03/2004

        flSQL = "SELECT TOP 1 NmUsuarioAutorizador FROM Log"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de log."

            flSQL = "ALTER TABLE Log ADD NmUsuarioAutorizador VARCHAR (50) NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        ' zzzVersao06 later relies on this column: it classifies entries with a non-null
        ' dsAtualizacao as internal operations.
        flSQL = "SELECT TOP 1 dsAtualizacao FROM Log"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de log."

            flSQL = "ALTER TABLE Log ADD COLUMN dsAtualizacao LONGTEXT"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Cria o campo de versao na tabela de parâmetros
        flSQL = "SELECT TOP 1 nrVersao FROM Parametros"
        ' This probe repeats the NrVersao check made when Parametros was created, so on a database
        ' that has the column the block is skipped.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): alteração da tabela de parâmetros."

            flSQL = "ALTER TABLE Parametros ADD nrVersao LONG NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de equivalencia de fontes da impressora
        flSQL = "SELECT TOP 1 nrTamanhoFonteOriginal FROM EquivalenciaFontesImpressora"

        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela de equivalência de fontes."

            supBeginTrans()

            flSQL = "CREATE TABLE EquivalenciaFontesImpressora ("
            flSQL = flSQL & "nmImpressora VARCHAR (80),"
            flSQL = flSQL & "nmFonteOriginal VARCHAR (80),"
            flSQL = flSQL & "nrTamanhoFonteOriginal SMALLINT,"
            flSQL = flSQL & "nmFonteConfigurado VARCHAR (80),"
            flSQL = flSQL & "nrTamanhoFonteConfigurado SMALLINT)"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            ' The unique index on printer, original font and size allows one replacement per font
            ' and size on each printer.
            flSQL = "CREATE UNIQUE INDEX chEquivalencia ON EquivalenciaFontesImpressora (nmImpressora, nmFonteOriginal, nrTamanhoFonteOriginal)"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                zzzVersao00 = False
                Exit Function
            End If

            supCommitTrans()
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de parâmetros de relatórios
        flSQL = "SELECT TOP 1 cdRelatorio FROM ParametrosRelatorio"
        ' Report layout table with a unique index on cdRelatorio. Later steps add columns to it,
        ' for example zzzVersao02, zzzVersao15 and zzzVersao42.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): criação da tabela ParametrosRelatorio."

            flSQL = "CREATE TABLE ParametrosRelatorio ("
            flSQL = flSQL & "cdRelatorio INTEGER,"
            flSQL = flSQL & "nmRelatorio VARCHAR (40),"
            flSQL = flSQL & "tmLinha INTEGER,"
            flSQL = flSQL & "nrLinhasPagina INTEGER,"
            flSQL = flSQL & "nrColunas INTEGER,"
            flSQL = flSQL & "inImpressaoGrade VARCHAR (1),"
            flSQL = flSQL & "inUsaTrueGrid VARCHAR (1),"
            flSQL = flSQL & "dsTituloPrincipal TEXT,"
            flSQL = flSQL & "nmFonteTitulo VARCHAR (40),"
            flSQL = flSQL & "tmFonteTitulo REAL,"
            flSQL = flSQL & "inAlinhamentoTitulo INTEGER,"
            flSQL = flSQL & "nrLinhasAposTitulo INTEGER,"
            flSQL = flSQL & "dsCabecalho1 TEXT,"
            flSQL = flSQL & "nmFonteCabecalho1 VARCHAR (40),"
            flSQL = flSQL & "tmFonteCabecalho1 REAL,"
            flSQL = flSQL & "inAlinhamentoCabecalho1 INTEGER,"
            flSQL = flSQL & "nrLinhasAposCabecalho1 INTEGER,"
            flSQL = flSQL & "dsCabecalho2 TEXT,"
            flSQL = flSQL & "nmFonteCabecalho2 VARCHAR (40),"
            flSQL = flSQL & "tmFonteCabecalho2 REAL,"
            flSQL = flSQL & "inAlinhamentoCabecalho2 INTEGER,"
            flSQL = flSQL & "nrLinhasAposCabecalho2 INTEGER,"
            flSQL = flSQL & "nmFonteDados VARCHAR (40),"
            flSQL = flSQL & "tmFonteDados REAL,"
            flSQL = flSQL & "inSaidaPadrao INTEGER,"
            flSQL = flSQL & "dsNomeArquivo VARCHAR (100),"
            flSQL = flSQL & "inAcentuacao INTEGER,"
            flSQL = flSQL & "inVisualizacao INTEGER)"

            If Not zzzExecutaSQL(flSQL, 640) Then
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "CREATE UNIQUE INDEX cdRelatorio ON ParametrosRelatorio (CdRelatorio)"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Cria a tabela de colunas de relatórios
        flSQL = "SELECT TOP 1 cdRelatorio FROM ColunasRelatorio"
        ' Column definitions for each report, unique on the pair cdRelatorio and nrColuna.
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (01): atualização da tabela de colunas de relatório."

            flSQL = "CREATE TABLE ColunasRelatorio ("
            flSQL = flSQL & "cdRelatorio INTEGER,"
            flSQL = flSQL & "nrColuna INTEGER,"
            flSQL = flSQL & "inColunaVisivel VARCHAR (1),"
            flSQL = flSQL & "dsTituloColuna VARCHAR (30),"
            flSQL = flSQL & "inAlinhamentoTitulo INTEGER,"
            flSQL = flSQL & "tmColuna INTEGER,"
            flSQL = flSQL & "inAlinhamentoDados INTEGER,"
            flSQL = flSQL & "inFormato VARCHAR (30),"
            flSQL = flSQL & "inTraduzValores VARCHAR (1))"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If

            flSQL = "CREATE UNIQUE INDEX chColuna ON ColunasRelatorio (cdRelatorio, nrColuna)"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If
        Else
            flRecordSet.Close()
        End If

        'Continua a versão 1

        On Error Resume Next


        'Cria o índice da tabela de permissões de gravação e exclusão
        glfMensagem = "Etapa (01): inclusão de índice na tabela de permissões de gravação e exclusão."

        ' From here on, errors no longer jump to zzzTrataErro. Each index is checked by counting
        ' sysindexes rows with the expected name on the expected table, and it is created only
        ' when the count is 0, so repeated runs do not duplicate indexes.
        flSQL = "SELECT COUNT(I.Name) AS Total " & _
                "FROM SYSINDEXES I, SYSOBJECTS O " & _
                "WHERE I.ID = O.ID " & _
                "AND O.Name = 'PermissaoGravacaoExclusao'" & _
                " AND I.Name = 'ChPermissaoGravacaoExclusao'"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            zzzVersao00 = False
            Exit Function
        End If

        ' Because errors are ignored in this section, a failed CREATE is detected only through its
        ' return value.
        If (flRecordSet.Fields("Total").Value = 0) Then

            flSQL = "CREATE UNIQUE INDEX ChPermissaoGravacaoExclusao ON PermissaoGravacaoExclusao (CdUsuario, ChOpcao)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If

        End If

        flRecordSet.Close()

        'Cria o índice da tabela de permissões negadas
        glfMensagem = "Etapa (01): criação de índice na tabela de permissões negadas."

        flSQL = "SELECT COUNT(I.Name) AS Total " & _
                "FROM SYSINDEXES I, SYSOBJECTS O " & _
                "WHERE I.ID = O.ID " & _
                "AND O.Name = 'PermissaoNegada'" & _
                " AND I.Name = 'ChPermissaoNegada'"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            zzzVersao00 = False
            Exit Function
        End If

        If (flRecordSet.Fields("Total").Value = 0) Then

            flSQL = "CREATE UNIQUE INDEX ChPermissaoNegada ON PermissaoNegada (CdUsuario, ChOpcao)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If

        End If

        flRecordSet.Close()

        'Cria o índice da tabela de usuários
        glfMensagem = "Etapa (01): criação de índice na tabela de usuários."

        flSQL = "SELECT COUNT(I.Name) AS Total " & _
                "FROM SYSINDEXES I, SYSOBJECTS O " & _
                "WHERE I.ID = O.ID " & _
                "AND O.Name = 'Usuario'" & _
                " AND I.Name = 'ChUsuario'"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            zzzVersao00 = False
            Exit Function
        End If

        ' The old CdUsuario index is dropped before ChUsuario is created on the same column. The
        ' drop's result is ignored in case that index never existed.
        If (flRecordSet.Fields("Total").Value = 0) Then

            flSQL = "DROP INDEX CdUsuario ON Usuario"
            Call zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro)


            flSQL = "CREATE UNIQUE INDEX ChUsuario ON Usuario (CdUsuario)"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao00 = False
                Exit Function
            End If

        End If

        flRecordSet.Close()

        ' Restores normal error handling before returning. In the section above, only the creation
        ' failures that were checked can make the baseline return False.
        On Error GoTo 0

        'Encerra o controle de versões
        zzzVersao00 = True

        Exit Function

' Reached from any runtime error raised before the index section. Shows the message and fails the
' baseline.
zzzTrataErro:

        zzzMensagemErro(Err())

        zzzVersao00 = False

        Exit Function
    End Function

    ''' <summary>
    ''' Moves version 1 to 2 with a direct UPDATE. Called at any other version, it changes nothing
    ''' and still returns True. It is the first step to run after a restart from version 1 in
    ''' AtualizaTabelasSuporte.
    ''' </summary>
    Private Function zzzVersao01() As Boolean
        'Atualiza versão de suporte

        Dim flSQL As String                 'Texto SQL a ser analisado

        If (glfnrVersaoSuporte = 1) Then
            flSQL = "UPDATE Parametros SET nrVersaoSuporte = 2"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                zzzVersao01 = False
                Exit Function
            End If

            glfnrVersaoSuporte = 2
        End If

        zzzVersao01 = True
    End Function

    ''' <summary>
    ''' The type text and the "-1" default are passed as given to zzzIncluiColuna, so existing rows
    ''' get inSaidaCriptografada = -1 only when the column is new.
    ''' </summary>
    Private Function zzzVersao02() As Boolean
        'Versão 3
        glfMensagem = "Etapa (02): alteração da tabela ParametrosRelatorio."

        If Not zzzIncluiColuna("ParametrosRelatorio", "inSaidaCriptografada", "SHORT", "-1", True) Then
            zzzVersao02 = False
            Exit Function
        Else
            zzzVersao02 = zzzAtualizaVersaoSuporte(3)
        End If
    End Function

    ''' <summary>
    ''' With no default, inLicencaModulos stays NULL on existing rows. zzzVersao12 and zzzVersao39
    ''' treat a value that is not greater than 0 as no licensed modules.
    ''' </summary>
    Private Function zzzVersao03() As Boolean

        glfMensagem = "Etapa (04): criação do campo inLicencaModulos na tabela Parametros."

        If Not zzzIncluiColuna("Parametros", "inLicencaModulos", "DOUBLE NULL", "", True) Then
            zzzVersao03 = False
            Exit Function
        Else
            zzzVersao03 = zzzAtualizaVersaoSuporte(4)
        End If

    End Function

    ''' <summary>
    ''' Adds dsSenhaValidade and fills it with an expiration password computed from the current
    ''' license data. It writes nrVersaoSuporte = 5 in the same UPDATE, so the column and the
    ''' version commit together. When the column already exists, only the cache is set to 5, and the
    ''' stored number catches up when the next step writes.
    ''' </summary>
    Private Function zzzVersao04() As Boolean
        'Versão 5 - criar o campo dsSenhaValidade na tabela Parametros
        Dim flClsSeguranca As New clsSeguranca, flrstATStdParam As DAORecordset, flcSenha As String, flcSQL As String
        On Error GoTo zzzTrataErro
        'Verifica se o campo já existe
        flcSQL = "SELECT TOP 1 dsSenhaValidade FROM Parametros"
        ' A failing probe means the column is missing. The license fields are read before the
        ' transaction, so the password is ready when the column is added.
        If supConsultaSQL(flcSQL, 128, Nothing, flrstATStdParam) = False Then
            glfMensagem = "Etapa (05): criação do campo dsSenhaValidade na tabela Parametros."
            'Calcula senha antes de alterar versão
            flcSQL = "SELECT TOP 1 nmPrefeitura, nrSerie, nrUsuarios, dtExpiracao FROM Parametros"
            If supConsultaSQL(flcSQL, 128, Nothing, flrstATStdParam) = False Then Return False
            ' The password input is a fixed-width string. It is nmPrefeitura padded with spaces to
            ' 42, nrSerie formatted with "!@@@@@@@@@@@" and padded to 11, NrUsuarios as three
            ' digits, then the first two characters, characters 4 and 5, and the last two
            ' characters of DtExpiracao as text. Example: a 30-character name gets 12 spaces, and
            ' NrUsuarios 7 becomes "007".
            If flrstATStdParam.EOF = False Then
                'Calcula senha de expiração
                flcSenha = flClsSeguranca.CalculaSenhaExpiracao(Trim(flrstATStdParam.Fields("nmPrefeitura").Value) & Space(42 - VB6Methods.Len6(Trim(flrstATStdParam.Fields("nmPrefeitura").Value))) & Trim(VB6Methods.Format6(flrstATStdParam.Fields("nrSerie").Value, "!@@@@@@@@@@@", 0, 0)) & Space(11 - VB6Methods.Len6(Trim(VB6Methods.Format6(flrstATStdParam.Fields("nrSerie").Value, "!@@@@@@@@@@@", 0, 0)))) & Trim(VB6Methods.Format6(flrstATStdParam.Fields("NrUsuarios").Value, "000", 0, 0)) & Space(3 - VB6Methods.Len6(Trim(VB6Methods.Format6(flrstATStdParam.Fields("NrUsuarios").Value, "000", 0, 0)))) & Left(flrstATStdParam.Fields("DtExpiracao").Value, 2) & Mid(flrstATStdParam.Fields("DtExpiracao").Value, 4, 2) & Right(flrstATStdParam.Fields("DtExpiracao").Value, 2))
            End If
            ' With no Parametros row the UPDATE below has nothing to change, so the empty flcSenha
            ' is never stored.
            flrstATStdParam.Close()
            'Inicia transação
            supBeginTrans()
            'Cria campo e atualiza versão
            flcSQL = "ALTER TABLE Parametros ADD dsSenhaValidade VARCHAR (50)"
            ' The ALTER and the password UPDATE share one transaction. A failure rolls back the
            ' new column, so the next run recomputes the password.
            If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) = False Then
                supRollback()
                Return False
            End If
            'Carimba senha de expiração
            flcSQL = "UPDATE Parametros" &
                     " SET nrVersaoSuporte = 5," &
                         " dsSenhaValidade = '" & flcSenha & "'"
            If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) = False Then
                supRollback()
                Return False
            End If
            'Encerra transação
            supCommitTrans()
        Else
            flrstATStdParam.Close()
        End If
        On Error GoTo zzzTrataErro
        'Atualiza versão da tabela de suporte
        glfnrVersaoSuporte = 5
        'Encerra controle de versões
        flClsSeguranca = Nothing
        Return True
' Any runtime error is reported with glfMensagem and the step returns False, which makes
' AtualizaTabelasSuporte retry from version 1 or stop.
zzzTrataErro:
        zzzMensagemErro(Err)
        Return False
    End Function

    ''' <summary>
    ''' Both columns are added in one transaction that commits before the version write. If the
    ''' write fails, the columns stay in place, and the rerun finds them and skips the fill.
    ''' </summary>
    Private Function zzzVersao05() As Boolean
        'Versão 6 - criar os campos inImprimeRodape e dsTextoFinal na tabela ParametrosRelatorio
        glfMensagem = "Etapa (06): criação dos campos inImprimeRodape e dsTextoFinal na tabela ParametrosRelatorio."
        supBeginTrans()
        If Not zzzIncluiColuna("ParametrosRelatorio", "inImprimeRodape", "SMALLINT", "-1", True) Then
            supRollback()
            Return False
        ElseIf Not zzzIncluiColuna("ParametrosRelatorio", "dsTextoFinal", "LONGTEXT", "", True) Then
            supRollback()
            Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(6)
    End Function

    ''' <summary>
    ''' Adds an identity event number and type and description columns to Log. chOpcao is recreated
    ''' by copying it to chOpcao2, dropping it, re-adding it and copying it back. Existing entries
    ''' are then classified in order: logins and logouts become types 3 and 4 with chOpcao cleared,
    ''' entries with dsAtualizacao become 5 (overriding 3 or 4), and everything still untyped
    ''' becomes 1.
    ''' </summary>
    Private Function zzzVersao06() As Boolean
        'Versão 7 - criar os campos nrEvento, tpEvento e dsOpcao na tabela Log
        Dim flSQL As String, flRecordSet As DAORecordset
        flSQL = "SELECT TOP 1 nrEvento FROM Log"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordSet) Then
            glfMensagem = "Etapa (07): criação dos campos nrEvento, tpEvento e dsOpcao na tabela Log."
            supBeginTrans()
            'Cria campo de identidade
            flSQL = "ALTER TABLE Log ADD nrEvento INT IDENTITY(1,1)"
            'Cria campos novos
            If Not zzzExecutaSQL(flSQL, 640) Then
                supRollback()
                Return False
            End If
            flSQL = "ALTER TABLE Log ADD tpEvento SMALLINT"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "ALTER TABLE Log ADD dsOpcao TEXT(40)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            'Copia conteudo do campo chOpcao para um campo temporário
            flSQL = "ALTER TABLE Log ADD chOpcao2 TEXT(20)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "UPDATE Log SET chOpcao2 = chOpcao"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "ALTER TABLE Log DROP COLUMN chOpcao"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "ALTER TABLE Log ADD chOpcao TEXT(20)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            'Restaura conteudo do campo chOpcao original
            flSQL = "UPDATE Log SET chOpcao = chOpcao2"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "ALTER TABLE Log DROP COLUMN chOpcao2"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            'Popula campos conforme registros atuais
            flSQL = "UPDATE Log SET tpEvento = 3, chOpcao = '', dsOpcao = 'Entrada no Sistema' WHERE chOpcao = 'ENTRADA NO SISTEMA'"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "UPDATE Log SET tpEvento = 4, chOpcao = '', dsOpcao = 'Saída do Sistema' WHERE chOpcao = 'SAIDA DO SISTEMA'"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            flSQL = "UPDATE Log SET tpEvento = 5, dsOpcao = 'Operação interna' WHERE dsAtualizacao IS NOT NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            ' Runs last, so only entries not matched by the three earlier updates become type 1.
            flSQL = "UPDATE Log SET tpEvento = 1 WHERE tpEvento IS NULL"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
            supCommitTrans()
        Else
            flRecordSet.Close()
        End If
        Return zzzAtualizaVersaoSuporte(7)
    End Function

    ''' <summary>
    ''' Each PCL table is probed through one key column and created within a single transaction, and
    ''' each key name gets the system prefix.
    ''' </summary>
    Private Function zzzVersao07() As Boolean
        'Versão 8 - mapear PCL x Laser
        Dim flSQL As String
        glfMensagem = "Etapa (08): criação da tabela ParametrosRelatorioPCL."
        ' The existence probes below run inside this transaction, and a creation failure rolls
        ' back both tables.
        supBeginTrans()
        'Cria tabela de mapeamento de página PCL
        If Not zzzExisteColuna("ParametrosRelatorioPCL", "cdRelatorio") Then
            flSQL = "CREATE TABLE ParametrosRelatorioPCL ("
            flSQL = flSQL & " cdRelatorio INT NOT NULL,"
            flSQL = flSQL & " nrSequencia SHORT NOT NULL, dsPCL TEXT(200),"
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chParametrosRelatorioPCL") & " PRIMARY KEY NONCLUSTERED (cdRelatorio, nrSequencia))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
        End If
        'Cria tabela básica de impressoras PCL
        If Not zzzExisteColuna("ImpressoraPCL", "nmImpressora") Then
            flSQL = "CREATE TABLE ImpressoraPCL ("
            flSQL = flSQL & " nmImpressora TEXT(80) NOT NULL,"
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chImpressoraPCL") & " PRIMARY KEY NONCLUSTERED (nmImpressora))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                supRollback()
                Return False
            End If
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(8)
    End Function

    ''' <summary>
    ''' The probe of inTempoProtecaoTela guards three changes: two Usuario columns, and a unique
    ''' index on Log.nrEvento, the identity column added by zzzVersao06. Existing users get a
    ''' screen-saver value of 5 and the side menu turned on (-1).
    ''' </summary>
    Private Function zzzVersao08() As Boolean
        'Versão 9 - acrescentar tempo de proteção de tela
        Dim flSQL As String
        Dim flRecordset As DAORecordset
        flSQL = "SELECT TOP 1 inTempoProtecaoTela FROM Usuario"
        If Not supConsultaSQL(flSQL, 128, Nothing, flRecordset) Then
            glfMensagem = "Etapa (09): criação do campo inTempoProtecaoTela na tabela Usuario."
            'Inicia transação
            supBeginTrans()
            'Cria campo
            flSQL = "ALTER TABLE Usuario ADD inTempoProtecaoTela SMALLINT"
            If Not zzzExecutaSQL(flSQL, 640) Then
                supRollback()
                Return False
            End If
            'Cria campo
            flSQL = "ALTER TABLE Usuario ADD inMenuLateral SMALLINT"
            If Not zzzExecutaSQL(flSQL, 640) Then
                supRollback()
                Return False
            End If
            'Cria um índice de número de evento
            flSQL = "CREATE UNIQUE INDEX chNrEvento ON Log (nrEvento)"
            If Not zzzExecutaSQL(flSQL, 640) Then
                supRollback()
                Return False
            End If
            'Seta valores para todos usuários
            flSQL = "UPDATE Usuario SET inTempoProtecaoTela = 5, inMenuLateral = -1"
            If Not zzzExecutaSQL(flSQL, 640) Then
                supRollback()
                Return False
            End If
            'Finaliza transação
            supCommitTrans()
        Else
            flRecordset.Close()
        End If
        Return zzzAtualizaVersaoSuporte(9)
    End Function

    ''' <summary>
    ''' No schema change; it only advances the stored version to 10.
    ''' </summary>
    Private Function zzzVersao09() As Boolean
        'Versão 10 - dados para a nova arquitetura do controla a impressão
        Return zzzAtualizaVersaoSuporte(10)
    End Function

    ''' <summary>
    ''' Uses zzzIncluiColuna's default existence check and no default value.
    ''' </summary>
    Private Function zzzVersao10() As Boolean
        'Versão 11 - guardar nome do arquivo PCL gravado pelo Control-Print
        glfMensagem = "Etapa (11): criação do campo dsArquivo na tabela ParametrosRelatorioPCL."

        If Not zzzIncluiColuna("ParametrosRelatorioPCL", "dsArquivo", "VARCHAR (100) NULL") Then
            zzzVersao10 = False
            Exit Function
        Else
            zzzVersao10 = zzzAtualizaVersaoSuporte(11)
        End If
    End Function

    ''' <summary>
    ''' The five picture columns are added one by one without a transaction. After a failure the
    ''' earlier ones stay, and the rerun skips them through the existence check.
    ''' </summary>
    Private Function zzzVersao11() As Boolean
        'Versão 12 - inclusão de uma figura na tabela de parametros de relatório
        glfMensagem = "Etapa (12): criação de campos na tabela ParametrosRelatorio."

        If Not zzzIncluiColuna("ParametrosRelatorio", "dsCaminhoFigura", "VARCHAR (255) NULL") Then
            zzzVersao11 = False
            Exit Function
        ElseIf Not (zzzIncluiColuna("ParametrosRelatorio", "vlComprimentoFigura", "CURRENCY")) Then
            zzzVersao11 = False
            Exit Function
        ElseIf Not (zzzIncluiColuna("ParametrosRelatorio", "vlAlturaFigura", "CURRENCY")) Then
            zzzVersao11 = False
            Exit Function
        ElseIf Not (zzzIncluiColuna("ParametrosRelatorio", "vlCoordenadaXFigura", "CURRENCY")) Then
            zzzVersao11 = False
            Exit Function
        ElseIf Not (zzzIncluiColuna("ParametrosRelatorio", "vlCoordenadaYFigura", "CURRENCY")) Then
            zzzVersao11 = False
            Exit Function
        End If

        zzzVersao11 = zzzAtualizaVersaoSuporte(12)
    End Function

    ''' <summary>
    ''' Adds dsSenhaAtivacaoModulos and fills it from inLicencaModulos and nrSerie inside a
    ''' transaction tracked by flTransacao, so the Catch rolls back only when a transaction is open.
    ''' If the column already exists nothing is recomputed. zzzVersao39 recomputes the value later
    ''' using a different slice of the series.
    ''' </summary>
    Private Function zzzVersao12() As Boolean
        'Versão 13 - criar o campo dsSenhaAtivacaoModulos na tabela Parametros

        Dim flClsSeguranca As New clsSeguranca
        Dim flrstATStdParam As DAORecordset
        Dim flcSenha As String
        Dim flcSQL As String

        Dim vlAtuais As Double
        Dim flcNrSerie As String
        Dim flTransacao As Boolean


        Try

            flcSQL = "SELECT dsSenhaAtivacaoModulos FROM Parametros"

            If Not supConsultaSQL(flcSQL, 128, Nothing, flrstATStdParam) Then

                glfMensagem = "Etapa (13): criação do campo dsSenhaAtivacaoModulos na tabela Parametros."

                'Inicia transação
                supBeginTrans()
                flTransacao = True

                'Cria campo novo
                flcSQL = "ALTER TABLE Parametros ADD dsSenhaAtivacaoModulos VARCHAR (12) NULL"

                If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) = False Then
                    supRollback()
                    zzzVersao12 = False
                    Exit Function
                End If

                flcSQL = "SELECT inLicencaModulos, nrSerie FROM Parametros"

                If supConsultaSQL(flcSQL, 128, Nothing, flrstATStdParam) = False Then
                    supRollback()
                    zzzVersao12 = False
                    Exit Function
                End If

                ' Stays empty unless a Parametros row exists. An empty table skips the UPDATE, and
                ' only the new column is committed.
                flcSenha = ""

                ' With a positive module count the value is built in steps. First comes the
                ' expiration password from the 11-digit series. Then the count is added to series
                ' characters 2 to 7, a check digit is put in front, and the result is converted to
                ' hexadecimal, left-padded to 6 and appended. Example: series "12345678901" with
                ' count 10 gives 234567 + 10 = 234577 before the check digit.
                If flrstATStdParam.EOF = False Then

                    'Calcula senha de expiração

                    If flrstATStdParam.Fields("inLicencaModulos").Value > 0 Then

                        'Gera a senha de expiração
                        flcSenha = flClsSeguranca.CalculaSenhaExpiracao(VB6Methods.Format6(flrstATStdParam.Fields("nrSerie").Value, "00000000000", 0, 0))

                        'Calcula senha dos módulos
                        '-------------------------
                        'Recupera a quantidade atualmente liberada
                        '-----------------------------------------
                        vlAtuais = flrstATStdParam.Fields("inLicencaModulos").Value

                        'Recupera os dígitos 2 a 7 do SPE
                        '--------------------------------
                        'Soma do SPE
                        '-----------
                        vlAtuais = Val(Mid$(flrstATStdParam.Fields("nrSerie").Value, 2, 6)) + vlAtuais

                        'Calcula o dígito verificador
                        '----------------------------
                        flcNrSerie = "" & glbGenericas.TrataDigitoModulo11(vlAtuais, suCalculaDigitoModulo11) & vlAtuais

                        'Digita zeros à esquerda até completar 6 posições
                        '------------------------------------------------
                        flcNrSerie = VB6Methods.String6(6 - VB6Methods.Len6(Hex(Val(flcNrSerie))), "0") & Hex(Val(flcNrSerie))

                        'Acrescenta aos digitos do SPE a sequência dois digitos a direita
                        '----------------------------------------------------------------
                        flcSenha = flcSenha & flcNrSerie

                        'Embaralha a senha
                        'Função EmbaralhaSenha
                        '---------------------
                        flcSenha = "'" & Mid$(flcSenha, 2, 1) & Mid$(flcSenha, 8, 1) & Mid$(flcSenha, 1, 1) & Mid$(flcSenha, 11, 1) & Mid$(flcSenha, 7, 1) & _
                            Mid$(flcSenha, 10, 1) & Mid$(flcSenha, 12, 1) & Mid$(flcSenha, 5, 1) & Mid$(flcSenha, 9, 1) & Mid$(flcSenha, 4, 1) & _
                            Mid$(flcSenha, 6, 1) & Mid$(flcSenha, 3, 1) & "'"
                    Else
                        'Exemplo de uso do valor Null
                        flcSenha = "Null, inLicencaModulos = NULL"
                    End If

                    ' The hex part above was left-padded to six characters, so "FF" becomes
                    ' "0000FF". Only characters 1 to 12 of the combined string are used, taken in
                    ' the order 2, 8, 1, 11, 7, 10, 12, 5, 9, 4, 6, 3, which matches the
                    ' VARCHAR(12) column. The surrounding quotes only delimit the SQL literal.
                    flrstATStdParam.Close()

                    ' When the count is not positive, flcSenha holds "Null, inLicencaModulos =
                    ' NULL", so this single UPDATE clears both columns. Otherwise it stores the
                    ' quoted 12-character value.
                    flcSQL = "UPDATE Parametros SET dsSenhaAtivacaoModulos = " & flcSenha

                    If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) = False Then
                        supRollback()
                        zzzVersao12 = False
                        Exit Function
                    End If
                Else
                    flrstATStdParam.Close()
                End If


                'Encerra transação
                supCommitTrans()
                flTransacao = False
            Else
                flrstATStdParam.Close()
            End If

            flClsSeguranca = Nothing

            ' The version write happens after the commit, outside the transaction.
            zzzVersao12 = zzzAtualizaVersaoSuporte(13)
        Catch
            zzzMensagemErro(Err())
            If flTransacao Then supRollback()
            Try
                If flrstATStdParam IsNot Nothing Then flrstATStdParam.Close()
            Catch
            End Try
            zzzVersao12 = False
        End Try


    End Function

    ''' <summary>
    ''' Existing Parametros rows get idEmpresaProprietaria 0 only when the column is new.
    ''' </summary>
    Private Function zzzVersao13() As Boolean
        'Versão 14 - criar o campo idEmpresaProprietaria na tabela Parametro
        glfMensagem = "Etapa (15): inclusão do campo idEmpresaProprietaria na tabela Parametros."

        If Not zzzIncluiColuna("Parametros", "idEmpresaProprietaria", "SMALLINT NULL", "0", True) Then
            zzzVersao13 = False
            Exit Function
        Else
            zzzVersao13 = zzzAtualizaVersaoSuporte(14)
        End If
    End Function

    ''' <summary>
    ''' Creates a one-column table whose primary key constraint is named CMCHAVE, without the system
    ''' prefix. The table is not in ListaTabelasSuporte.
    ''' </summary>
    Private Function zzzVersao14() As Boolean
        'Versão 15 - criar a tabela CTRLMULTIUSUARIO
        Dim flrstCM       As DAORecordset
        Dim flcSQL        As String
        'Verifica existência da tabela
        flcSQL = "SELECT CDREGISTRO FROM CTRLMULTIUSUARIO"
        glfMensagem = "Etapa (15): criação da tabela CTRLMULTIUSUARIO."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCM) Then
            flcSQL = "CREATE TABLE CTRLMULTIUSUARIO (CDREGISTRO SMALLINT CONSTRAINT CMCHAVE PRIMARY KEY)"
            If Not zzzExecutaSQL(flcSQL, 640) Then
                Return False
            End If
        Else
            flrstCM.Close()
        End If
        Return zzzAtualizaVersaoSuporte(15)
    End Function

    ''' <summary>
    ''' Four report columns are added with their defaults in one transaction: 1 copy, zero margins,
    ''' and background printing on (-1). The probe checks only nrCopias, and the transaction keeps
    ''' the four columns either all present or all absent.
    ''' </summary>
    Private Function zzzVersao15() As Boolean
        'Versão 16 - Inclusão dos campos de número de cópias, margens, impressão em painel de fundo
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT nrCopias FROM ParametrosRelatorio"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (16): criação dos campos nrCopias, vlMargemEsquerda, vlMargemSuperior e inImprimePanoFundo."
            supBeginTrans()
            'Cria campo de número de cópias
            flcSQL = "ALTER TABLE ParametrosRelatorio ADD nrCopias SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE ParametrosRelatorio SET nrCopias = 1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            'Cria campo de margem esquerda
            flcSQL = "ALTER TABLE ParametrosRelatorio ADD vlMargemEsquerda SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE ParametrosRelatorio SET vlMargemEsquerda = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            'Cria campo de margem superior
            flcSQL = "ALTER TABLE ParametrosRelatorio ADD vlMargemSuperior SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE ParametrosRelatorio SET vlMargemSuperior = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            'Cria campo de impressão em painel de fundo
            flcSQL = "ALTER TABLE ParametrosRelatorio ADD inImprimePanoFundo SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE ParametrosRelatorio SET inImprimePanoFundo = -1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(16)
    End Function

    ''' <summary>
    ''' Existing reports get orientation 0 in the same transaction that adds the column.
    ''' </summary>
    Private Function zzzVersao16() As Boolean
        'Versão 17 - Inclusão do campo de orientação do relatório
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT inOrientacao FROM ParametrosRelatorio"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (17): criação do campo inOrientacao."
            supBeginTrans()
            'Cria campo de orientação
            flcSQL = "ALTER TABLE ParametrosRelatorio ADD inOrientacao SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE ParametrosRelatorio SET inOrientacao = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(17)
    End Function

    ''' <summary>
    ''' Existing users get spreadsheet preference 1 in the same transaction that adds the column.
    ''' </summary>
    Private Function zzzVersao17() As Boolean
        'Versão 18 - Inclusão do campo de preferência de planilha
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT inPlanilha FROM Usuario"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (18): criação do campo inPlanilha."
            supBeginTrans()
            'Cria campo de preferência de planilha
            flcSQL = "ALTER TABLE Usuario ADD inPlanilha SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE Usuario SET inPlanilha = 1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(18)
    End Function

    ''' <summary>
    ''' ProgramaExterno is keyed on cdProgramaExterno with a prefixed constraint name. zzzVersao35
    ''' later replaces that key with one on (cdProgramaExterno, nmExecutavel) under the same name.
    ''' </summary>
    Private Function zzzVersao18() As Boolean
        'Versão 19 - Inclusão da tabela de programas externos
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT cdProgramaExterno FROM ProgramaExterno"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (19): criação da tabela ProgramaExterno."
            supBeginTrans()
            'Cria o comando SQL
            flcSQL = "CREATE TABLE ProgramaExterno"
            flcSQL = flcSQL & " (cdProgramaExterno  INTEGER"
            flcSQL = flcSQL & ", dsProgramaExterno  VARCHAR(100) NOT NULL"
            flcSQL = flcSQL & ", dsLinhaComando     VARCHAR(100) NOT NULL"
            flcSQL = flcSQL & ", CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chProgramaExterno PRIMARY KEY NONCLUSTERED (cdProgramaExterno))"
            ' No mode is passed, so the default suExecucaoSemMensagemErro applies.
            If Not zzzExecutaSQL(flcSQL) Then supRollback() : Return False
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(19)
    End Function

    ''' <summary>
    ''' Introduces user groups in one transaction. It adds a group column to Usuario, creates
    ''' GrupoUsuarios with administrators (1) and users (2), and puts every existing user in group
    ''' 2. It then adds tpPermissao, set to 1, to both permission tables, rebuilds their keys on
    ''' (tpPermissao, cdUsuario, chOpcao), and creates HorarioAcesso. Any failure rolls everything
    ''' back, the dependency drops included.
    ''' </summary>
    Private Function zzzVersao19() As Boolean
        'Versão 20 - Grupos de Usuários
        Dim flrstCT        As DAORecordset
        Dim flcSQL         As String
        Dim flIgnoraAninha As Boolean
        flcSQL = "SELECT TOP 1 cdGrupoUsuarios FROM GrupoUsuarios"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (20): criação da estrutura para grupos de usuários."
            'Atualiza tabelas existentes
            supBeginTrans()
            'Adiciona um campo de grupo de usuários em Usuário
            flcSQL = "ALTER TABLE Usuario ADD COLUMN cdGrupoUsuarios SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria nova tabela
            flcSQL = "CREATE TABLE GrupoUsuarios ("
            flcSQL = flcSQL & "cdGrupoUsuarios SMALLINT NOT NULL,"
            flcSQL = flcSQL & "inAdministrador SMALLINT NOT NULL,"
            flcSQL = flcSQL & "nmGrupoUsuarios TEXT (100) NOT NULL,"
            flcSQL = flcSQL & "dsGrupoUsuarios TEXT (255) NOT NULL)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria chave para nova tabela
            flcSQL = "ALTER TABLE GrupoUsuarios ADD CONSTRAINT chGrupoUsuarios PRIMARY KEY (cdGrupoUsuarios)"
            ' This key is named without the system prefix, unlike most later tables.
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria grupo de usuários administradores
            flcSQL = "INSERT INTO GrupoUsuarios (cdGrupoUsuarios, inAdministrador, nmGrupoUsuarios, dsGrupoUsuarios) VALUES (1, -1, 'Administradores', 'Os administradores do sistema pertencem a este grupo de usuários.')"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria grupo de usuários padrão
            flcSQL = "INSERT INTO GrupoUsuarios (cdGrupoUsuarios, inAdministrador, nmGrupoUsuarios, dsGrupoUsuarios) VALUES (2, 0, 'Usuários', 'Com exceção dos administradores do sistema, todos os demais usuários pertencem a este grupo.')"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Atualiza os usuários atuais como parte do grupo padrão
            flcSQL = "UPDATE Usuario SET cdGrupoUsuarios = 2"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Adiciona um campo de tipo de permissão em PermissaoNegada
            flcSQL = "ALTER TABLE PermissaoNegada ADD COLUMN tpPermissao SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Adiciona um campo de tipo de permissão e tipo do autorizador em PermissaoGravacaoExclusao
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ADD COLUMN tpPermissao SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ADD COLUMN tpAutorizador SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Atualiza campos de tipo
            flcSQL = "UPDATE PermissaoNegada SET tpPermissao = 1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            flcSQL = "UPDATE PermissaoGravacaoExclusao SET tpPermissao = 1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Atualiza os autorizadores (tipos) para codigos do Usuario
            flcSQL = "UPDATE PermissaoGravacaoExclusao SET tpAutorizador = 1 WHERE cdUsuarioAutorizador IS NOT NULL AND cdUsuarioAutorizador > 0"
            ' tpAutorizador becomes 1 for rows with a positive authorizer code. The next update
            ' sets NULL where the code is missing or zero.
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            flcSQL = "UPDATE PermissaoGravacaoExclusao SET tpAutorizador = Null WHERE cdUsuarioAutorizador IS NULL OR cdUsuarioAutorizador = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Exclui índices dependentes dessas 2 tabelas para posterior alteração
            flIgnoraAninha = glbIgnoraMensagemTransacoesAninhadas
            ' The dependency drops run their own transactions nested inside this one. The
            ' nested-transaction message is therefore switched off, and the previous flag is
            ' restored on every path, including the early returns.
            glbIgnoraMensagemTransacoesAninhadas = True
            If Not zzzTrataDependenciaTabela("PermissaoNegada", "", 2) Then glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha : supRollback() : Return False
            If Not zzzTrataDependenciaTabela("PermissaoGravacaoExclusao", "", 2) Then glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha : supRollback() : Return False
            glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha
            'Modifica as chaves nessas tabelas
            flcSQL = "ALTER TABLE PermissaoNegada ALTER COLUMN tpPermissao SMALLINT NOT NULL"
            ' Primary key columns must be NOT NULL, so each key column is altered first;
            ' tpPermissao was set to 1 above, so this works on existing rows. The old indexes and
            ' keys were dropped just before, because ALTER COLUMN fails on a column that an index
            ' or key depends on.
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoNegada ALTER COLUMN cdUsuario SMALLINT NOT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoNegada ALTER COLUMN chOpcao VARCHAR(20) NOT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            ' The new key includes tpPermissao, so the same user and option can appear once for
            ' each permission type.
            flcSQL = "ALTER TABLE PermissaoNegada ADD CONSTRAINT chPermissaoNegada PRIMARY KEY (tpPermissao, cdUsuario, chOpcao)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ALTER COLUMN tpPermissao SMALLINT NOT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ALTER COLUMN cdUsuario SMALLINT NOT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ALTER COLUMN chOpcao VARCHAR(20) NOT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then supRollback() : Return False
            flcSQL = "ALTER TABLE PermissaoGravacaoExclusao ADD CONSTRAINT chPermissaoGravacaoExclusao PRIMARY KEY (tpPermissao, cdUsuario, chOpcao)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria tabela de horário de acesso
            flcSQL = "CREATE TABLE HorarioAcesso ("
            flcSQL = flcSQL & "tpHorarioAcesso SMALLINT NOT NULL,"
            flcSQL = flcSQL & "cdGrupoUsuario SMALLINT NOT NULL,"
            flcSQL = flcSQL & "vlHorarioAcesso TEXT (96) NOT NULL,"
            flcSQL = flcSQL & "idDiaSemana SMALLINT NOT NULL)"
            ' HorarioAcesso holds one 96-character access-time string per type, group and weekday,
            ' as its primary key shows.
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria chave da tabela de horário de acesso
            flcSQL = "ALTER TABLE HorarioAcesso ADD CONSTRAINT chHorarioAcesso PRIMARY KEY (tpHorarioAcesso, cdGrupoUsuario, idDiaSemana)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(20)
    End Function

    ''' <summary>
    ''' Impressora is created without a transaction and keyed by computer and printer name.
    ''' zzzVersao26 later widens nmImpressora and rebuilds that key.
    ''' </summary>
    Private Function zzzVersao20() As Boolean
        'Versão 21 - Auxiliar os relatórios que serão impressos de forma automática (tabela Impressora)
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT nmComputador FROM Impressora"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (21): criação da tabela Impressora."
            'Cria o comando SQL
            flcSQL = "CREATE TABLE Impressora "
            flcSQL = flcSQL & " (nmComputador  VARCHAR(16) NOT NULL"
            flcSQL = flcSQL & ", nmImpressora  VARCHAR(80) NOT NULL"
            flcSQL = flcSQL & ", inPCL     SMALLINT NOT NULL"
            flcSQL = flcSQL & ", CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chImpressora PRIMARY KEY NONCLUSTERED (nmComputador, nmImpressora))"
            If Not zzzExecutaSQL(flcSQL, 640) Then Return False
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(21)
    End Function

    ''' <summary>
    ''' Existing users get Enter-as-Tab turned on (-1) in the same transaction that adds the column.
    ''' </summary>
    Private Function zzzVersao21() As Boolean
        'Versão 22 - Opção da ativação do Enter como Tab
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT inEnterTabAtivo FROM Usuario"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            glfMensagem = "Etapa (22): criação do campo inEnterTabAtivo."
            supBeginTrans()
            flcSQL = "ALTER TABLE Usuario ADD inEnterTabAtivo SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE Usuario SET inEnterTabAtivo = -1"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(22)
    End Function

    ''' <summary>
    ''' No existence check. Widening to VARCHAR(255) can be repeated, so a rerun just applies it
    ''' again.
    ''' </summary>
    Private Function zzzVersao22() As Boolean
        'Versão 23 - Expansão do campo dsLinhaComando na tabela ProgramaExternos
        Dim flcSQL  As String
        flcSQL = "ALTER TABLE ProgramaExterno ALTER COLUMN dsLinhaComando VARCHAR(255)"
        glfMensagem = "Etapa (23): alteração da tabela de programas externos."
        If zzzExecutaSQL(flcSQL, 640) = False Then
            Return False
        End If
        Return zzzAtualizaVersaoSuporte(23)
    End Function

    ''' <summary>
    ''' nmPrefeitura is widened to 100 in the same transaction as the two new columns, and the probe
    ''' of nrHabilitacoes decides whether all three changes run.
    ''' </summary>
    Private Function zzzVersao23() As Boolean
        'Versão 24 - Controle de senha + nome do usuário em Parametros e tamanho do nome du prefeitura
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT nrHabilitacoes FROM Parametros"
        glfMensagem = "Etapa (24): alteração na tabela de parâmetros."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Atualiza tabelas existentes
            supBeginTrans()
            flcSQL = "ALTER TABLE Parametros ADD nrHabilitacoes SMALLINT NULL"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "ALTER TABLE Parametros ADD dsSenhaLicenca TEXT NULL"
            If Not zzzExecutaSQL(flcSQL, 640) Then
                supRollback() : Return False
            End If
            flcSQL = "ALTER TABLE Parametros ALTER COLUMN nmPrefeitura VARCHAR(100)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(24)
    End Function

    ''' <summary>
    ''' Runs unconditionally. It removes every index, key or statistic on Usuario that includes
    ''' cdUsuario, makes the column NOT NULL and adds primary key chUsuario. On a rerun the existing
    ''' chUsuario is dropped as a dependency and created again, so the step can be repeated.
    ''' </summary>
    Private Function zzzVersao24() As Boolean
        'Versão 25 - Chave primária na tabela usuário
        Dim flcSQL As String
        Dim flIgnoraAninha As Boolean
        glfMensagem = "Etapa (25): alteração na tabela de usuários."
        supBeginTrans()
        'Exclui índices dependentes
        flIgnoraAninha = glbIgnoraMensagemTransacoesAninhadas
        glbIgnoraMensagemTransacoesAninhadas = True
        If Not zzzTrataDependenciaTabela("Usuario", "cdUsuario", 2) Then
            glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha
            supRollback() : Return False
        End If
        glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha
        'Altera modelagem da tabela de usuário
        flcSQL = "ALTER TABLE Usuario ALTER COLUMN cdUsuario SMALLINT NOT NULL"
        If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
            supRollback() : Return False
        End If
        'Altera modelagem da tabela de usuário
        flcSQL = "ALTER TABLE Usuario ADD CONSTRAINT chUsuario PRIMARY KEY (cdUsuario)"
        If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
            supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(25)
    End Function

    ''' <summary>
    ''' No schema change despite the step message; it only advances the stored version to 26.
    ''' </summary>
    Private Function zzzVersao25() As Boolean
        'Versão 26 - Remontagem da tabela Parametros
        glfMensagem = "Etapa (26): remontagem da tabela Parametros."
        Return zzzAtualizaVersaoSuporte(26)
    End Function

    ''' <summary>
    ''' Same pattern as zzzVersao24, applied to Impressora. Dependencies on nmImpressora, including
    ''' the prefixed key from zzzVersao20, are dropped so the column can be widened to VARCHAR(255)
    ''' NOT NULL. The key is then added again under the same name.
    ''' </summary>
    Private Function zzzVersao26() As Boolean
        'Versão 27 - Chave primária na tabela impressora
        Dim flcSQL As String
        Dim flIgnoraAninha As Boolean
        glfMensagem = "Etapa (27): alteração na tabela Impressora."
        supBeginTrans()
        'Exclui índices dependentes
        flIgnoraAninha = glbIgnoraMensagemTransacoesAninhadas
        glbIgnoraMensagemTransacoesAninhadas = True
        If Not zzzTrataDependenciaTabela("Impressora", "nmImpressora", 2) Then
            glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha
            supRollback() : Return False
        End If
        glbIgnoraMensagemTransacoesAninhadas = flIgnoraAninha
        'Altera modelagem da tabela de impressora
        flcSQL = "ALTER TABLE Impressora ALTER COLUMN nmImpressora VARCHAR(255) NOT NULL"
        If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
            supRollback() : Return False
        End If
        'Altera modelagem da tabela de impressora
        flcSQL = "ALTER TABLE Impressora ADD CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chImpressora PRIMARY KEY (nmComputador, nmImpressora)"
        If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
            supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(27)
    End Function

    ''' <summary>
    ''' Gives users without a side-menu value the default -1; users that have a value keep it.
    ''' </summary>
    Private Function zzzVersao27() As Boolean
        'Versão 28 - Adição de valor padrão para o campo de controle do menu lateral
        Dim flcSQL As String
        flcSQL = "UPDATE USUARIO SET inMenuLateral = -1 WHERE inMenuLateral IS NULL"
        glfMensagem = "Etapa (28): adição de valor padrão no campo inMenuLateral."
        If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
            Return zzzAtualizaVersaoSuporte(28)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' One probe of dtUltimaRemocaoLog guards two Parametros columns and two Usuario columns; the
    ''' Usuario columns are filled with 0.
    ''' </summary>
    Private Function zzzVersao28() As Boolean
        'Versão 29 - Acrescentados dois parâmetros de nome e caminho do arquivo LIC e um parâmetero da última remoção dos registros de log
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT dtUltimaRemocaoLog FROM Parametros"
        glfMensagem = "Etapa (29): inclusão dos campos dsCaminhoLIC e dtUltimaRemocaoLog na tabela Parametros e inclusão dos campos inTipoConsulta e inSubstituiArquivo na tabela Usuario."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Atualiza tabelas existentes
            supBeginTrans()
            flcSQL = "ALTER TABLE Parametros ADD dtUltimaRemocaoLog DATETIME"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "ALTER TABLE Parametros ADD dsCaminhoLIC VARCHAR(500)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "ALTER TABLE Usuario ADD inSubstituiArquivo SMALLINT"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "ALTER TABLE Usuario ADD inTipoConsulta SMALLINT"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE Usuario SET inSubstituiArquivo = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE Usuario SET inTipoConsulta = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(29)
    End Function

    ''' <summary>
    ''' Existing rows get inBloqueioDocumentoFD 0 in the same transaction that adds the column.
    ''' </summary>
    Private Function zzzVersao29() As Boolean
        'Versão 30 - Incluído um parâmetro para bloqueio de documento fontes
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT inBloqueioDocumentoFD FROM Parametros"
        glfMensagem = "Etapa (30): inclusão do campo inBloqueioDocumentoFD na tabela Parametros."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Atualiza tabelas existentes
            supBeginTrans()
            flcSQL = "ALTER TABLE Parametros ADD inBloqueioDocumentoFD SMALLINT"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "UPDATE Parametros SET inBloqueioDocumentoFD = 0"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(30)
    End Function

    ''' <summary>
    ''' One transaction widens nmUsuario to 30 and adds the integrated-login columns and the
    ''' per-operation authorization columns. The first statement uses suExecucaoSemConversaoSQL, and
    ''' the rest use suExecucaoSemMensagemErro.
    ''' </summary>
    Private Function zzzVersao30() As Boolean
        'Versão 31 - Criação do campo de controle de login para o AD
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT inAcessoIntegrado FROM Parametros"
        glfMensagem = "Etapa (31): modificações nas tabelas Usuario, Log, Parametros e PermissaoGravacaoExclusao."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Cria campos nas tabelas existentes
            supBeginTrans()
            If Not zzzExecutaSQL("ALTER TABLE Usuario ALTER COLUMN nmUsuario VARCHAR(30)", suExecucaoSemConversaoSQL) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE Log ADD nmComputador VARCHAR(100)", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE Parametros ADD inAcessoIntegrado SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE Usuario ADD nmUsuarioAcessoIntegrado VARCHAR(255)", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD inAutorizacaoGravacao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD tpAutorizadorGravacao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD cdAutorizadorGravacao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD inAutorizacaoExclusao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD tpAutorizadorExclusao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE PermissaoGravacaoExclusao ADD cdAutorizadorExclusao SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(31)
    End Function

    ''' <summary>
    ''' nrTentativasAcesso starts at 3, and nrTentativasBloqueio stays NULL.
    ''' </summary>
    Private Function zzzVersao31() As Boolean
        'Versão 32 - Criação dos campos de controle de tentativas da tela de login
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT nrTentativasAcesso FROM Parametros"
        glfMensagem = "Etapa (32): modificações na tabela Parametros."
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Cria campos nas tabelas existentes
            supBeginTrans()
            If Not zzzExecutaSQL("ALTER TABLE Parametros ADD nrTentativasAcesso SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE Parametros ADD nrTentativasBloqueio SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("UPDATE Parametros SET nrTentativasAcesso = 3", suExecucaoSemMensagemErro) Then supRollback() : Return False
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(32)
    End Function

    ''' <summary>
    ''' The default is passed as the integer 0, which becomes the string "0" for zzzIncluiColuna's
    ''' String parameter.
    ''' </summary>
    Private Function zzzVersao32() As Boolean
        'Versão 33
        glfMensagem = "Etapa (33): modificações na tabela ParametrosRelatorio."
        If Not zzzIncluiColuna("ParametrosRelatorio", "inUtilizaAssinatura", "SMALLINT", 0, True) Then
            Return False
        End If
        Return zzzAtualizaVersaoSuporte(33)
    End Function

    ''' <summary>
    ''' Moves group membership from a column on Usuario to the junction table GrupoUsuarios_Usuario.
    ''' A first transaction gives users without a group a new group. A second creates the junction
    ''' table, copies each user's group, drops the old column, and creates the temporary
    ''' authorization and toolbar tables. If the second part fails, the first stays committed; the
    ''' rerun finds no user without a group and adds no duplicate group.
    ''' </summary>
    Private Function zzzVersao33() As Boolean
        'Versão 34 - Grupos de Usuários
        Dim flrstCT        As DAORecordset
        Dim flcSQL         As String
        flcSQL = "SELECT TOP 1 cdGrupoUsuarios FROM GrupoUsuarios_Usuario"
        glfMensagem = "Etapa (34): criação da tabela GrupoUsuarios_Usuario"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            'Atualiza tabelas existentes
            supBeginTrans()
            'Possíveis usuários sem grupo
            flcSQL = "SELECT TOP 1 cdGrupoUsuarios FROM Usuario WHERE cdGrupoUsuarios IS NULL"
            If Not supConsultaSQL(flcSQL, 0, Nothing, flrstCT) Then
                supRollback() : Return False
            End If
            ' A row here means at least one user has no group, which leads to a catch-all group.
            ' Otherwise the query is just closed.
            If Not flrstCT.EOF Then
                'Encerra consulta
                flrstCT.Close()
                Dim nrMAX As Short
                'Recupera o próximo código de grupo de usuários disponível
                flcSQL = "SELECT MAX(cdGrupoUsuarios) + 1 AS nrMAX FROM GrupoUsuarios"
                ' The new group code is one more than the highest existing code; for example,
                ' groups 1 and 2 give 3.
                If Not supConsultaSQL(flcSQL, 0, Nothing, flrstCT) Then
                    supRollback() : Return False
                End If
                If Not flrstCT.EOF Then
                    nrMAX = flrstCT.Fields("nrMAX").Value
                Else
                    nrMAX = 1
                End If
                flrstCT.Close()
                'Cria um grupo de sem usuários
                flcSQL = "INSERT INTO GrupoUsuarios (cdGrupoUsuarios, inAdministrador, nmGrupoUsuarios, dsGrupoUsuarios) VALUES (" & nrMAX & ", 0, 'Usuários sem Grupo', 'Contém os usuários sem grupos definidos.')"
                If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
                'Atualiza usuários sem grupo para que caíam nesse novo grupo
                flcSQL = "UPDATE Usuario SET cdGrupoUsuarios = " & nrMAX & " WHERE cdGrupoUsuarios IS NULL"
                If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            Else
                'Encerra consulta
                flrstCT.Close()
            End If
            ' Committed before the table creation, so the new group and its members persist even
            ' if the rest of the step fails.
            supCommitTrans()
            'Cria tabela de grupos usuários x usuários
            supBeginTrans()
            flcSQL = "CREATE TABLE GrupoUsuarios_Usuario ("
            flcSQL = flcSQL & "  cdGrupoUsuarios SMALLINT"
            flcSQL = flcSQL & ", cdUsuario SMALLINT"
            flcSQL = flcSQL & ", CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chGrupoUsuarios_Usuario"
            flcSQL = flcSQL & " PRIMARY KEY (cdGrupoUsuarios, cdUsuario))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Popula com dados do usuário
            flcSQL = "INSERT INTO GrupoUsuarios_Usuario (cdGrupoUsuarios, cdUsuario)"
            flcSQL = flcSQL & " SELECT cdGrupoUsuarios, cdUsuario FROM Usuario"
            ' Copies every user's single group into the junction table before the column is
            ' dropped. From then on a user can belong to several groups.
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Exclui campo de grupo do usuário para uso com relação 1 para 1
            flcSQL = "ALTER TABLE Usuario DROP COLUMN cdGrupoUsuarios"
            ' Dropping the column makes the junction table the only record of group membership. It
            ' also leaves the probe of GrupoUsuarios_Usuario as the only sign that this step
            ' finished.
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria tabela de autorização (temporária)
            flcSQL = "CREATE TABLE AutorizacaoTemporaria ("
            flcSQL = flcSQL & " cdAutorizacao VARCHAR(10) NOT NULL,"
            flcSQL = flcSQL & " nrVezesOriginal INT NOT NULL,"
            flcSQL = flcSQL & " nrVezesAtual INT NULL,"
            flcSQL = flcSQL & " cdAutorizador SMALLINT NOT NULL,"
            flcSQL = flcSQL & " NmUsuario VARCHAR(10),"
            flcSQL = flcSQL & " NmCompletoUsuario VARCHAR(50) NOT NULL,"
            flcSQL = flcSQL & " inEstado SMALLINT NOT NULL,"
            flcSQL = flcSQL & " dtInicial DATETIME NOT NULL,"
            flcSQL = flcSQL & " dtFinal DATETIME NOT NULL,"
            flcSQL = flcSQL & " dsIntegridade VARCHAR(32) NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chAutorizacaoTemporaria"
            flcSQL = flcSQL & " PRIMARY KEY (cdAutorizacao))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria tabela de usuários autorizados (temporário)
            flcSQL = "CREATE TABLE AutorizacaoTemporaria_Usuario ("
            flcSQL = flcSQL & " cdAutorizacao VARCHAR(10) NOT NULL,"
            flcSQL = flcSQL & " cdUsuario SMALLINT NOT NULL,"
            flcSQL = flcSQL & " NmCompletoUsuario VARCHAR (50) NOT NULL,"
            flcSQL = flcSQL & " NmUsuario VARCHAR (10),"
            flcSQL = flcSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chAutorizacaoTemp_Usuario"
            flcSQL = flcSQL & " PRIMARY KEY (cdAutorizacao,cdUsuario))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria tabela de menus autorizados (temporário)
            flcSQL = "CREATE TABLE AutorizacaoTemporaria_Menu ("
            flcSQL = flcSQL & " cdAutorizacao VARCHAR(10) NOT NULL,"
            flcSQL = flcSQL & " cdUsuario SMALLINT NOT NULL, "
            flcSQL = flcSQL & " chOpcao VARCHAR(20) NOT NULL,"
            flcSQL = flcSQL & " tpAutorizacao INT NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chAutorizacaoTemporaria_Menu"
            flcSQL = flcSQL & " PRIMARY KEY (cdAutorizacao,cdUsuario,chOpcao))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            'Cria tabela de personalização da barra de botões
            flcSQL = "CREATE TABLE PersonalizacaoBarraBotoes ("
            flcSQL = flcSQL & " cdUsuario SMALLINT NOT NULL,"
            flcSQL = flcSQL & " nmModulo VARCHAR(50) NOT NULL,"
            flcSQL = flcSQL & " cdBotao SMALLINT NOT NULL,"
            flcSQL = flcSQL & " nmBotao VARCHAR(50),"
            flcSQL = flcSQL & " nmMenu VARCHAR(50),"
            flcSQL = flcSQL & " nrImagem SMALLINT,"
            flcSQL = flcSQL & " inSeparadorApos SMALLINT NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "PersonalizacaoBarraBotoes"
            flcSQL = flcSQL & " PRIMARY KEY (cdUsuario, nmModulo, cdBotao))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
            supCommitTrans()
        Else
            flrstCT.Close()
        End If
        Return zzzAtualizaVersaoSuporte(34)
    End Function

    ''' <summary>
    ''' Creates the document formatter tables, ConsultaCustomizada and two PCL columns, each guarded
    ''' by its own probe. Only FD_FormataQuery with its unique index and the PCL columns use
    ''' transactions; the other tables are single CREATE statements. A rerun after a partial failure
    ''' therefore creates only what is missing.
    ''' </summary>
    Private Function zzzVersao34() As Boolean
        'Versão 35 - Tabela de consulta customizada
        Dim flrstCT As DAORecordset
        Dim flcSQL  As String
        flcSQL = "SELECT TOP 1 nrQuery FROM FD_FormataCampoQuery"
        glfMensagem = "Etapa (35): criação das tabelas do formatador de documentos"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_FormataCampoQuery
            flcSQL = "CREATE TABLE FD_FormataCampoQuery ("
            flcSQL = flcSQL & "nrQuery SMALLINT,"
            flcSQL = flcSQL & "nrCampo SMALLINT,"
            flcSQL = flcSQL & "nmCampo VARCHAR(2000),"
            flcSQL = flcSQL & "dsCampoUsuario VARCHAR(50),"
            flcSQL = flcSQL & "tpCampo FLOAT)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        flcSQL = "SELECT TOP 1 cdTipoDocumento FROM FD_FormataDocumento"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_FormataDocumento
            flcSQL = "CREATE TABLE FD_FormataDocumento ("
            flcSQL = flcSQL & "cdTipoDocumento SMALLINT,"
            flcSQL = flcSQL & "nrDocumento SMALLINT,"
            flcSQL = flcSQL & "nrSequencia SMALLINT,"
            flcSQL = flcSQL & "dsDocumento VARCHAR(50),"
            flcSQL = flcSQL & "nmSubDiretorio VARCHAR(250),"
            flcSQL = flcSQL & "nmArquivoFisico VARCHAR(8),"
            flcSQL = flcSQL & "inTipoFormatacao SMALLINT,"
            flcSQL = flcSQL & "nrVersaoFormatador VARCHAR(10),"
            flcSQL = flcSQL & "nrVersaoModeloPadrao VARCHAR(50),"
            flcSQL = flcSQL & "dtAtualizacaoModeloPadrao DATETIME,"
            flcSQL = flcSQL & "nrVersaoDocumento INT,"
            flcSQL = flcSQL & "dsQuerysUtilizadas VARCHAR(2000),"
            flcSQL = flcSQL & "nrTotalCampos SMALLINT,"
            flcSQL = flcSQL & "inPermiteCopia SMALLINT)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        flcSQL = "SELECT TOP 1 cdTipoDocumento FROM FD_FormataDocumentoCampoQuery"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_FormataDocumentoCampoQuery
            flcSQL = "CREATE TABLE FD_FormataDocumentoCampoQuery ("
            flcSQL = flcSQL & "cdTipoDocumento SMALLINT,"
            flcSQL = flcSQL & "nrDocumento SMALLINT,"
            flcSQL = flcSQL & "nrSequencia SMALLINT,"
            flcSQL = flcSQL & "nrQuery SMALLINT,"
            flcSQL = flcSQL & "nrCampo SMALLINT,"
            flcSQL = flcSQL & "nmCampoWord VARCHAR(16),"
            flcSQL = flcSQL & "dsPergunta VARCHAR(255))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        flcSQL = "SELECT TOP 1 cdTipoDocumento FROM FD_FormataDocumentoQuery"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_FormataDocumentoQuery
            flcSQL = "CREATE TABLE FD_FormataDocumentoQuery ("
            flcSQL = flcSQL & "cdTipoDocumento SMALLINT,"
            flcSQL = flcSQL & "nrDocumento SMALLINT,"
            flcSQL = flcSQL & "nrQuery SMALLINT,"
            flcSQL = flcSQL & "inMultiplosRegistros SMALLINT)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        flcSQL = "SELECT TOP 1 nrQuery FROM FD_FormataQuery"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_FormataQuery
            supBeginTrans()

            flcSQL = "CREATE TABLE FD_FormataQuery ("
            flcSQL = flcSQL & "nrQuery SMALLINT,"
            flcSQL = flcSQL & "nmQuery VARCHAR(50),"
            flcSQL = flcSQL & "dsQueryUsuario VARCHAR(50))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If
            flcSQL = "CREATE UNIQUE INDEX nrQuery ON FD_FormataQuery (nrQuery)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                supRollback() : Return False
            End If

            supCommitTrans()
        Else
            flrstCT.Close()
        End If

        flcSQL = "SELECT TOP 1 cdTipoDocumento FROM FD_TipoDocumento"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            ' Tabela FD_TipoDocumento
            flcSQL = "CREATE TABLE FD_TipoDocumento ("
            flcSQL = flcSQL & "cdTipoDocumento SMALLINT,"
            flcSQL = flcSQL & "dsTipoDocumento VARCHAR(50),"
            flcSQL = flcSQL & "inNatureza VARCHAR(1),"
            flcSQL = flcSQL & "cdTipoDocumentoReduzido SMALLINT,"
            flcSQL = flcSQL & "nrNivel SMALLINT)"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        ' ConsultaCustomizada has a five-column primary key: user, query identifier, query number,
        ' property code and column.
        glfMensagem = "Etapa (36): criação da tabela de consulta customizada"
        flcSQL = "SELECT TOP 1 nrConsulta FROM ConsultaCustomizada"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            flcSQL = "CREATE TABLE ConsultaCustomizada ("
            flcSQL = flcSQL & "cdUsuario SMALLINT NOT NULL,"
            flcSQL = flcSQL & "nrIdentificadorConsulta SMALLINT NOT NULL,"
            flcSQL = flcSQL & "nrConsulta INT NOT NULL,"
            flcSQL = flcSQL & "cdPropriedade SMALLINT NOT NULL,"
            flcSQL = flcSQL & "vlPropriedade VARCHAR (100),"
            flcSQL = flcSQL & "nrColuna SMALLINT NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chConsultaCustomizada"
            flcSQL = flcSQL & " PRIMARY KEY (cdUsuario, nrIdentificadorConsulta, nrConsulta, cdPropriedade, nrColuna))"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        Else
            flrstCT.Close()
        End If

        glfMensagem = "Etapa (37): alteração da tabela de parametros de relatório PCL"
        flcSQL = "SELECT dsPCLVerso FROM ParametrosRelatorioPCL"
        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            supBeginTrans()

            If Not zzzExecutaSQL("ALTER TABLE ParametrosRelatorioPCL ADD dsPCLVerso VARCHAR(200)", suExecucaoSemMensagemErro) Then supRollback() : Return False
            If Not zzzExecutaSQL("ALTER TABLE ParametrosRelatorioPCL ADD inVersoFixo SMALLINT", suExecucaoSemMensagemErro) Then supRollback() : Return False

            supCommitTrans()
        Else
            flrstCT.Close()
        End If

        Return zzzAtualizaVersaoSuporte(35)

    End Function

    ''' <summary>
    ''' Extends ProgramaExterno's key with the executable name. All dependencies are dropped first,
    ''' before the transaction, so the old prefixed key is gone and its name can be reused. Every
    ''' row then gets the running program's EXE name, with apostrophes doubled for the SQL literal.
    ''' </summary>
    Private Function zzzVersao35() As Boolean
        'Versão 36 - Modificação da tabela de programas externos, para evitar conflito de execução do programa na rotina de início rápido.
        Dim flSQL As String
        glfMensagem = "Etapa (38): modificações na tabela ProgramaExterno."

        ' The probe of nmExecutavel decides the whole step; when the column exists, only the
        ' version advances.
        If Not zzzExisteColuna("ProgramaExterno", "nmExecutavel") Then
            If Not zzzTrataDependenciaTabela("ProgramaExterno", "", 2) Then
                zzzVersao35 = False
                Exit Function
            End If
            supBeginTrans()
            ' DEFAULT '' lets the NOT NULL column be added to a table that already has rows. Those
            ' rows are overwritten with the EXE name right after the key is created.
            flSQL = "ALTER TABLE ProgramaExterno ADD nmExecutavel VARCHAR(40) NOT NULL DEFAULT ''"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : zzzVersao35 = False : Exit Function
            flSQL = "ALTER TABLE ProgramaExterno ADD CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chProgramaExterno PRIMARY KEY NONCLUSTERED (cdProgramaExterno, nmExecutavel)"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : zzzVersao35 = False : Exit Function
            flSQL = "UPDATE ProgramaExterno SET nmExecutavel = '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : zzzVersao35 = False : Exit Function
            supCommitTrans()
        End If

        Return zzzAtualizaVersaoSuporte(36)

    End Function

    ''' <summary>
    ''' Creates ParametrosIntegracao, keyed by service name, when the probe of nrVersao fails.
    ''' </summary>
    Private Function zzzVersao36() As Boolean
        'Versão 37 - Criação da tabela ParametrosIntegracao
        Dim flSQL As String
        glfMensagem = "Etapa (39): criação da tabela ParametrosIntegracao."

        If Not zzzExisteColuna("ParametrosIntegracao", "nrVersao") Then
            flSQL = "CREATE TABLE ParametrosIntegracao ("
            flSQL = flSQL & " nmServico VARCHAR(30)"
            flSQL = flSQL & ",nrVersao INT"
            flSQL = flSQL & ",CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chParametrosIntegracao PRIMARY KEY (nmServico))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then zzzVersao36 = False : Exit Function
        End If

        Return zzzAtualizaVersaoSuporte(37)

    End Function

    ''' <summary>
    ''' Adds dsEnderecoIP to Log; the existence check lets the step be repeated.
    ''' </summary>
    Private Function zzzVersao37() As Boolean
        'Versão 38 - Inclusao do endereco do IP do computador que chamou o sistema
        glfMensagem = "Etapa (37): Inclusão do campo dsEnderecoIP na tabela Log."

        If Not zzzIncluiColuna("Log", "dsEnderecoIP", "VARCHAR(15)") Then
            Return False
        End If

        Return zzzAtualizaVersaoSuporte(38)
    End Function

    ''' <summary>
    ''' FD_FormataArquivo holds document content in a binary column, keyed by type, number, sequence
    ''' and formatting type.
    ''' </summary>
    Private Function zzzVersao38() As Boolean
        'Versão 39 - Documentos salvos no Banco de Dados
        Dim flSQL As String

        glfMensagem = "Etapa (41): Criação da tabela FD_FormataArquivo."

        If Not zzzExisteColuna("FD_FormataArquivo", "cdTipoDocumento") Then
            flSQL = "CREATE TABLE FD_FormataArquivo ("
            flSQL = flSQL & "cdTipoDocumento SMALLINT,"
            flSQL = flSQL & "nrDocumento SMALLINT,"
            flSQL = flSQL & "nrSequencia SMALLINT,"
            flSQL = flSQL & "inTipoFormatacao SMALLINT,"
            flSQL = flSQL & "sbDocumento LONGBINARY,"
            flSQL = flSQL & " CONSTRAINT " & Left(glbGenericas.SiglaSistema, 2) & "chFD_FormataArquivo"
            flSQL = flSQL & " PRIMARY KEY (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao))"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then
                Return False
            End If
        End If

        Return zzzAtualizaVersaoSuporte(39)

    End Function

    ''' <summary>
    ''' Recomputes dsSenhaAtivacaoModulos with the same steps as zzzVersao12, but adds series
    ''' characters 4 to 7 instead of 2 to 7. Example: series "12345678901" with count 10 gives 4567
    ''' + 10 = 4577 before the check digit. No transaction is used, because there is a single
    ''' UPDATE.
    ''' </summary>
    Private Function zzzVersao39() As Boolean
        'Versão 40 - Recalcula a senha de ativação, devido ao módulo de Ecologia Urbana

        Dim flClsSeguranca As New clsSeguranca

        Dim flrstCT As DAORecordset
        Dim flcSQL As String
        Dim flcSenha As String
        Dim vlAtuais As Double
        Dim flcNrSerie As String

        flcSenha = ""
        flcSQL = "SELECT inLicencaModulos, nrSerie FROM Parametros"
        flcNrSerie = ""

        glfMensagem = "Etapa (39): Recalculo do campo dsSenhaAtivacaoModulos na tabela Parametros."


        If Not supConsultaSQL(flcSQL, 128, Nothing, flrstCT) Then
            Return False
        Else
            If flrstCT.EOF = False Then

                'Calcula senha de expiração

                If flrstCT.Fields("inLicencaModulos").Value > 0 Then

                    'Gera a senha de expiração
                    flcSenha = flClsSeguranca.CalculaSenhaExpiracao(VB6Methods.Format6(flrstCT.Fields("nrSerie").Value, "00000000000", 0, 0))

                    'Calcula senha dos módulos
                    '-------------------------
                    'Recupera a quantidade atualmente liberada
                    '-----------------------------------------
                    vlAtuais = flrstCT.Fields("inLicencaModulos").Value

                    'Recupera os dígitos 4 a 7 do SPE
                    '--------------------------------
                    'Soma do SPE
                    '-----------
                    vlAtuais = Val(Mid$(flrstCT.Fields("nrSerie").Value, 4, 4)) + vlAtuais

                    'Calcula o dígito verificador
                    '----------------------------
                    flcNrSerie = "" & glbGenericas.TrataDigitoModulo11(vlAtuais, suCalculaDigitoModulo11) & vlAtuais

                    'Digita zeros à esquerda até completar 6 posições
                    '------------------------------------------------
                    flcNrSerie = VB6Methods.String6(6 - VB6Methods.Len6(Hex(Val(flcNrSerie))), "0") & Hex(Val(flcNrSerie))

                    'Acrescenta aos digitos do SPE a sequência dois digitos a direita
                    '----------------------------------------------------------------
                    flcSenha = flcSenha & flcNrSerie

                    'Embaralha a senha
                    'Função EmbaralhaSenha
                    '---------------------
                    flcSenha = "'" & Mid$(flcSenha, 2, 1) & Mid$(flcSenha, 8, 1) & Mid$(flcSenha, 1, 1) & Mid$(flcSenha, 11, 1) &
                               Mid$(flcSenha, 7, 1) & Mid$(flcSenha, 10, 1) & Mid$(flcSenha, 12, 1) & Mid$(flcSenha, 5, 1) &
                               Mid$(flcSenha, 9, 1) & Mid$(flcSenha, 4, 1) & Mid$(flcSenha, 6, 1) & Mid$(flcSenha, 3, 1) & "'"
                Else
                    'Exemplo de uso do valor Null
                    flcSenha = "Null, inLicencaModulos = NULL"
                End If

                flrstCT.Close()

                flcSQL = "UPDATE Parametros SET dsSenhaAtivacaoModulos = " & flcSenha

                If zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) = False Then
                    zzzVersao39 = False
                    Exit Function
                End If
            Else
                ' An empty Parametros table leaves nothing to recompute, and the version still
                ' advances.
                flrstCT.Close()
            End If

            zzzVersao39 = zzzAtualizaVersaoSuporte(40)
        End If
    End Function

    ''' <summary>
    ''' In one transaction, widens nmUsuario to 30 in both temporary authorization tables to match
    ''' Usuario.nmUsuario. It also adds inAcessoEstendido (0) to Parametros and dsDadosAcesso to
    ''' Usuario.
    ''' </summary>
    Private Function zzzVersao40() As Boolean
        'Versão 41 - Expande campo nmUsuario da tabela de Autorização Temporária, pois pode ter o mesmo tamanho que o nmUsuario (30)

        glfMensagem = "Etapa (40): alteração nas tabelas de autorização temporária."

        supBeginTrans()

        If Not zzzAlteraColuna("AutorizacaoTemporaria", "nmUsuario", "VARCHAR(30)") Then
            supRollback() : zzzVersao40 = False : Exit Function
        End If

        If Not zzzAlteraColuna("AutorizacaoTemporaria_Usuario", "nmUsuario", "VARCHAR(30)") Then
            supRollback() : zzzVersao40 = False : Exit Function
        End If

        If Not zzzIncluiColuna("Parametros", "inAcessoEstendido", "SMALLINT", "0") Then
            supRollback() : zzzVersao40 = False : Exit Function
        End If

        If Not zzzIncluiColuna("Usuario", "dsDadosAcesso", "VARCHAR(255)") Then
            supRollback() : zzzVersao40 = False : Exit Function
        End If

        supCommitTrans()

        zzzVersao40 = zzzAtualizaVersaoSuporte(41)

    End Function

    ''' <summary>
    ''' ALTER COLUMN without an existence check; a rerun applies the same type again.
    ''' </summary>
    Private Function zzzVersao41() As Boolean
        'Versão 42 - Aumento do tamanho do campo dsOpcao na tabela Log

        glfMensagem = "Etapa (41): Alteração do campo dsOpcao na tabela Log."

        If Not zzzAlteraColuna("Log", "dsOpcao", "TEXT(60)") Then
            zzzVersao41 = False
        Else
            zzzVersao41 = zzzAtualizaVersaoSuporte(42)
        End If

    End Function

    ''' <summary>
    ''' In one transaction, adds tmPapel filled with 0 and rebuilds the chLog index on Log over
    ''' chOpcao, cdUsuario and dtLog.
    ''' </summary>
    Private Function zzzVersao42() As Boolean
        'Versão 43 - Inclusão do parâmetro tmPapel

        glfMensagem = "Etapa (42): Alteração no índice da tabela Log."

        supBeginTrans()

        If Not zzzIncluiColuna("ParametrosRelatorio", "tmPapel", "SMALLINT", 0) Then
            supRollback() : zzzVersao42 = False : Exit Function
        End If

        If Not zzzAlteraIndice("Log", "chLog", "chOpcao, cdUsuario, dtLog") Then
            supRollback() : zzzVersao42 = False : Exit Function
        End If

        supCommitTrans()

        zzzVersao42 = zzzAtualizaVersaoSuporte(43)

    End Function

    ''' <summary>
    ''' Adds a binary image column to Usuario, with no default.
    ''' </summary>
    Private Function zzzVersao43() As Boolean
        'Versão 44 - Inclusão da imagem do usuário
        glfMensagem = "Etapa (43): Criação do campo de imagem na tabela de Usuario"

        If Not zzzIncluiColuna("Usuario", "sbImagem", "LONGBINARY") Then
            Return False
        End If

        Return zzzAtualizaVersaoSuporte(44)

    End Function

    ''' <summary>
    ''' For each permission table, the existing keys and indexes are dropped, chOpcao is widened to
    ''' 60 as NOT NULL, and the key is added again under its plain name. dsRepositorioRelatorios is
    ''' added to Parametros. All of it shares one transaction.
    ''' </summary>
    Private Function zzzVersao44() As Boolean
        'Versão 45 - Inclusao do campo dsRepositorioRelatorios na tabela Parametros
        'e expansao do campo chOpcao para 60 nas tabelas PermissoesNegada e PermissoesGravacaoExclusao

        glfMensagem = "Etapa (44): Alteração na tabela PermissaoNegada, PermissaoGravacaoExclusao e Parametros"

        supBeginTrans()

        If Not zzzExcluiDependencias("PermissaoNegada") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzAlteraColuna("PermissaoNegada", "chOpcao", "VARCHAR(60) NOT NULL") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzIncluiChave("PermissaoNegada", "chPermissaoNegada", "tpPermissao, cdUsuario, chOpcao") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzExcluiDependencias("PermissaoGravacaoExclusao") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzAlteraColuna("PermissaoGravacaoExclusao", "chOpcao", "VARCHAR(60) NOT NULL") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzIncluiChave("PermissaoGravacaoExclusao", "chPermissaoGravacaoExclusao", "tpPermissao, cdUsuario, chOpcao") Then supRollback() : zzzVersao44 = False : Exit Function
        If Not zzzIncluiColuna("Parametros", "dsRepositorioRelatorios", "VARCHAR(255)") Then supRollback() : zzzVersao44 = False : Exit Function

        supCommitTrans()

        zzzVersao44 = zzzAtualizaVersaoSuporte(45)

    End Function

    ''' <summary>
    ''' Creates the Regra and RegraIntegridade tables if they are missing. zzzVersao46 calls this
    ''' step first, so the write of version 46 also happens from there.
    ''' </summary>
    Private Function zzzVersao45() As Boolean
        'Versão 46 - Criação das tabelas do motor de regras

        Dim flcSQL        As String
        glfMensagem = "Etapa (45): Criação das tabelas do motor de regras."
        supBeginTrans()
        'Tabela Regra
        If Not zzzExisteColuna("Regra", "cdRegra") Then
            flcSQL = "CREATE TABLE Regra ("
            flcSQL = flcSQL & " cdRegra VARCHAR(36),"
            flcSQL = flcSQL & " nmChamada VARCHAR(50),"
            flcSQL = flcSQL & " nmGrupo VARCHAR(50),"
            flcSQL = flcSQL & " nmRegra VARCHAR(50),"
            flcSQL = flcSQL & " inAtiva SMALLINT,"
            flcSQL = flcSQL & " inFixa SMALLINT,"
            flcSQL = flcSQL & " nrVersao SMALLINT,"
            flcSQL = flcSQL & " dsXml VARCHAR(4000),"
            flcSQL = flcSQL & " dsVbs VARCHAR(4000),"
            flcSQL = flcSQL & " dtGravacao DATETIME,"
            flcSQL = flcSQL & " dsIntegridade VARCHAR(32),"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chRegra") & " PRIMARY KEY (cdRegra)"
            flcSQL = flcSQL & " )"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Tabela RegraIntegridade
        If Not zzzExisteColuna("RegraIntegridade", "qtRegras") Then
            flcSQL = "CREATE TABLE RegraIntegridade ("
            flcSQL = flcSQL & " qtRegras INTEGER,"
            flcSQL = flcSQL & " dtGravacao DATETIME,"
            flcSQL = flcSQL & " dsIntegridade VARCHAR(32)"
            flcSQL = flcSQL & " )"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(46)
    End Function

    ''' <summary>
    ''' Runs zzzVersao45 again to make sure the rule tables exist, which writes version 46. It then
    ''' adds nmServico and nmComando to Regra and completes RegraHistorico before writing 47.
    ''' zzzVersao45 commits its own transaction before this one begins.
    ''' </summary>
    Private Function zzzVersao46() As Boolean
        'Versão 47 - Criação da tabela RegraHistorico

        glfMensagem = "Etapa (46): Criação da tabela RegraHistorico."
        ' If zzzVersao45 fails, the step returns False before its own transaction begins.
        If Not zzzVersao45() Then Return False
        supBeginTrans()
        If Not zzzIncluiColuna("Regra", "nmServico", "VARCHAR(20)") Then supRollback() : Return False
        If Not zzzIncluiColuna("Regra", "nmComando", "VARCHAR(60)") Then supRollback() : Return False
        If Not (zzzTrataRegraHistorico()) Then supRollback() : Return False
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(47)
    End Function

    Private Function zzzVersao47() As Boolean
        'Versão 48 - Criação das tabelas do WebServices

        Dim flcSQL        As String
        glfMensagem = "Etapa (47): Criação da tabela Chamada, Argumento e ChamadaArgumento"
        supBeginTrans()
        'Tabela Chamada
        If Not zzzExisteColuna("Chamada", "cdChamada") Then
            flcSQL = "CREATE TABLE Chamada ("
            flcSQL = flcSQL & " cdChamada INTEGER,"
            flcSQL = flcSQL & " nmChamada VARCHAR(50),"
            flcSQL = flcSQL & " nmGrupo VARCHAR(50),"
            flcSQL = flcSQL & " nmServico VARCHAR(20),"
            flcSQL = flcSQL & " nmComando VARCHAR(60),"
            flcSQL = flcSQL & " nrVersao SMALLINT,"
            flcSQL = flcSQL & " vlMinimo INTEGER,"
            flcSQL = flcSQL & " vlMaximo INTEGER,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chChamada") & " PRIMARY KEY (cdChamada)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Tabela Argumento
        If Not zzzExisteColuna("Argumento", "cdArgumento") Then
            flcSQL = "CREATE TABLE Argumento("
            flcSQL = flcSQL & " cdArgumento INTEGER,"
            flcSQL = flcSQL & " nmArgumento VARCHAR(50),"
            flcSQL = flcSQL & " tpArgumento SMALLINT,"
            flcSQL = flcSQL & " dsArgumento VARCHAR(250),"
            flcSQL = flcSQL & " inConsulta SMALLINT,"
            flcSQL = flcSQL & " nmGrupo VARCHAR(50),"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chArgumento") & " PRIMARY KEY (cdArgumento)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Tabela ChamadaArgumento
        If Not zzzExisteColuna("ChamadaArgumento", "cdChamada") Then
            flcSQL = "CREATE TABLE ChamadaArgumento("
            flcSQL = flcSQL & " cdChamada INTEGER,"
            flcSQL = flcSQL & " cdArgumento INTEGER,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chChamadaArgumento") & " PRIMARY KEY (cdChamada, cdArgumento)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(48)
    End Function

    ''' <summary>
    ''' The two unique indexes are attempted without checking the result, so an index that already
    ''' exists does not fail the step.
    ''' </summary>
    Private Function zzzVersao48() As Boolean
        'Versão 49 - Inclui o dsIntegridade nas tabelas do WebServices

        glfMensagem = "Etapa (48): Alteração nas tabelas Chamada, Argumento e ChamadaArgumento"
        supBeginTrans()
        If Not zzzIncluiColuna("Chamada", "dsIntegridade", "VARCHAR(32)") Then supRollback() : Return False
        If Not zzzIncluiColuna("Argumento", "dsIntegridade", "VARCHAR(32)") Then supRollback() : Return False
        If Not zzzIncluiColuna("ChamadaArgumento", "dsIntegridade", "VARCHAR(32)") Then supRollback() : Return False
        Call zzzExecutaSQL("CREATE UNIQUE INDEX nmChamada ON Chamada (nmChamada)", suExecucaoSemMensagemErro)
        Call zzzExecutaSQL("CREATE UNIQUE INDEX nmArgumento ON Argumento (nmArgumento)", suExecucaoSemMensagemErro)
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(49)
    End Function

    ''' <summary>
    ''' No step message is set, so a failure here reports the message left by the previous step.
    ''' </summary>
    Private Function zzzVersao49() As Boolean
        ' Versão 50 - Inclusão do campo de prioridade da chamada

        Dim result As Boolean

        result = zzzIncluiColuna("Chamada", "nrPrioridade", "SMALLINT")

        If Not (result) Then
            zzzVersao49 = False
            Exit Function
        End If

        zzzVersao49 = zzzAtualizaVersaoSuporte(50)
    End Function

    ''' <summary>
    ''' MR_Comando gets a unique index on nmComando only when the table is created in this run, and
    ''' the index result is ignored. Neither table is listed in ListaTabelasSuporte.
    ''' </summary>
    Private Function zzzVersao50() As Boolean
        'Versão 51 - Criação das tabelas de comandos para integração

        Dim flcSQL     As String

        glfMensagem = "Etapa (50): Criação das tabelas MR_Comando e MR_ComandoArgumento."

        supBeginTrans()
        'Tabela MR_Comando
        If Not zzzExisteColuna("MR_Comando", "cdComando") Then
            flcSQL = "CREATE TABLE MR_Comando ("
            flcSQL = flcSQL & " cdComando SMALLINT,"
            flcSQL = flcSQL & " nmComando VARCHAR(60),"
            flcSQL = flcSQL & " dsIntegridade VARCHAR(32)"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chMR_Comando") & " PRIMARY KEY (cdComando)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False

            Call zzzExecutaSQL("CREATE UNIQUE INDEX nmComando ON MR_Comando (nmComando)", suExecucaoSemMensagemErro)
        End If
        'Tabela MR_ComandoArgumento
        If Not zzzExisteColuna("MR_ComandoArgumento", "cdComando") Then
            flcSQL = "CREATE TABLE MR_ComandoArgumento ("
            flcSQL = flcSQL & " cdComando SMALLINT,"
            flcSQL = flcSQL & " cdArgumento SMALLINT,"
            flcSQL = flcSQL & " nmArgumento VARCHAR(50),"
            flcSQL = flcSQL & " dsArgumento VARCHAR(250),"
            flcSQL = flcSQL & " tpArgumento SMALLINT,"
            flcSQL = flcSQL & " vlPadrao VARCHAR(250),"
            flcSQL = flcSQL & " inEditavel SMALLINT,"
            flcSQL = flcSQL & " inConsulta SMALLINT,"
            flcSQL = flcSQL & " dsIntegridade VARCHAR(32)"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chMR_ComandoArgumento") & " PRIMARY KEY (cdComando, cdArgumento)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(51)
    End Function

    ''' <summary>
    ''' Creates ConexaoSistema, adds an integration flag to Parametros, and adds four integration
    ''' columns to Usuario, all defaulting to 0, in one transaction. The ElseIf chain stops at the
    ''' first failure, rolls back and returns False.
    ''' </summary>
    Private Function zzzVersao51() As Boolean
        'Versão 52 - Inclusão de tabela de conexão e integração com o Gestão de Pessoas
        Dim flcSQL As String

        glfMensagem = "Etapa (51): Criação da tabela ConexaoSistema."

        supBeginTrans()
        'Tabela ConexaoSistema
        If Not zzzExisteColuna("ConexaoSistema", "sgSistema") Then
            flcSQL = "CREATE TABLE ConexaoSistema ("
            flcSQL = flcSQL & " sgSistema VARCHAR(20),"
            flcSQL = flcSQL & " inDesativada SMALLINT,"
            flcSQL = flcSQL & " inPersonalizada SMALLINT,"
            flcSQL = flcSQL & " dsDSN VARCHAR(50),"
            flcSQL = flcSQL & " dsDriver VARCHAR(50),"
            flcSQL = flcSQL & " dsServer VARCHAR(50),"
            flcSQL = flcSQL & " dsUID VARCHAR(50),"
            flcSQL = flcSQL & " dsPWD VARCHAR(100),"
            flcSQL = flcSQL & " dsDatabase VARCHAR(50),"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chConexaoSistema") & " PRIMARY KEY (sgSistema)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Campo inIntegradoGP em Parametros
        If Not zzzIncluiColuna("Parametros", "inIntegradoGP", "SMALLINT", "0") Then
            supRollback() : Return False
        ElseIf Not zzzIncluiColuna("Usuario", "inIntegradoGP", "SMALLINT", "0") Then
            supRollback() : Return False
        ElseIf Not zzzIncluiColuna("Usuario", "cdEmpresaGP", "INTEGER", "0") Then
            supRollback() : Return False
        ElseIf Not zzzIncluiColuna("Usuario", "cdMatriculaGP", "INTEGER", "0") Then
            supRollback() : Return False
        ElseIf Not zzzIncluiColuna("Usuario", "sqContratoGP", "SMALLINT", "0") Then
            supRollback() : Return False
        Else
            supCommitTrans()
            Return zzzAtualizaVersaoSuporte(52)
        End If

    End Function

    ''' <summary>
    ''' Both macro tables use identity keys with prefixed constraint names. Each is created only
    ''' when the probe of its key column fails.
    ''' </summary>
    Private Function zzzVersao52() As Boolean
        'Versão 53 - Inclusão da estrutura de macros
        Dim flcSQL As String

        glfMensagem = "Etapa (52): Criação de campos na tabela SU_Macro e SU_MacroAcao."
        supBeginTrans()
        'Tabela SU_Macro
        If Not zzzExisteColuna("SU_Macro", "cdMacro") Then
            flcSQL = "CREATE TABLE SU_Macro ("
            flcSQL = flcSQL & " cdMacro int NOT NULL IDENTITY (1, 1),"
            flcSQL = flcSQL & " nmMacro varchar(100) NOT NULL,"
            flcSQL = flcSQL & " dsLog varchar(100) NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_Macro") & " PRIMARY KEY (cdMacro)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Tabela SU_MacroAcao
        If Not zzzExisteColuna("SU_MacroAcao", "cdAcao") Then
            flcSQL = "CREATE TABLE SU_MacroAcao ("
            flcSQL = flcSQL & " cdAcao int NOT NULL IDENTITY (1, 1),"
            flcSQL = flcSQL & " nrOrdem int NOT NULL,"
            flcSQL = flcSQL & " cdMacro int NOT NULL,"
            flcSQL = flcSQL & " tpAcao int NOT NULL,"
            flcSQL = flcSQL & " nmFormulario varchar(100) NOT NULL,"
            flcSQL = flcSQL & " nmCampo varchar(100) NOT NULL,"
            flcSQL = flcSQL & " nmFonteDados varchar(50) NOT NULL,"
            flcSQL = flcSQL & " dsValor varchar(1000) NOT NULL,"
            flcSQL = flcSQL & " tpValor int NOT NULL,"
            flcSQL = flcSQL & " nrEspera int NOT NULL,"
            flcSQL = flcSQL & " dsCondicoes varchar(1000) NOT NULL,"
            flcSQL = flcSQL & " flExcessao bit NOT NULL,"
            flcSQL = flcSQL & " tpDado varchar(100) NOT NULL"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_MacroAcao") & " PRIMARY KEY (cdAcao)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(53)
    End Function

    ''' <summary>
    ''' inIntegradoAD on Usuario is filled by a CASE expression: -1 for users with a non-null
    ''' integrated login name, 0 otherwise, evaluated once when the column is added.
    ''' nmUsuarioAcessoIntegrado is then widened to 150 without an existence check.
    ''' </summary>
    Private Function zzzVersao53() As Boolean
        'Versão 54 - Inclusão do módulo de acesso integrado do Colab

        glfMensagem = "Etapa (53): Criação de campos na tabela Usuario e Parametros."

        supBeginTrans()
        'Modifica tabela Parametros
        If Not zzzIncluiColuna("Parametros", "inIntegradoAD", "SMALLINT", "0") Then
            supRollback() : Return False
        End If
        'Modifica tabela Usuario
        If Not (zzzIncluiColuna("Usuario", "inAcessoIntegrado", "SMALLINT", "0")) Then
            supRollback() : Return False
        End If
        If Not (zzzIncluiColuna("Usuario", "inIntegradoAD", "SMALLINT", "(CASE WHEN NOT nmUsuarioAcessoIntegrado IS NULL THEN -1 ELSE 0 END)")) Then
            supRollback() : Return False
        End If
        If Not (zzzIncluiColuna("Usuario", "dsEmail", "VARCHAR(60) NULL")) Then
            supRollback() : Return False
        End If
        If Not (zzzIncluiColuna("Usuario", "nrCelular", "VARCHAR(30) NULL")) Then
            supRollback() : Return False
        End If
        If Not zzzAlteraColuna("Usuario", "nmUsuarioAcessoIntegrado", "VARCHAR(150)") Then
            supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(54)
    End Function

    ''' <summary>
    ''' After adding tpRegra and completing RegraHistorico, computes the integrity value of every
    ''' existing rule through clsMotorRegras.GravaIntegridadeRegra. The first rule that fails closes
    ''' the recordset and rolls back the whole step.
    ''' </summary>
    Private Function zzzVersao54() As Boolean
        'Versão 55 - Inclusão de dsIntegridade na tabela Regra

        Dim flClsMotorRegras   As New clsMotorRegras
        Dim flRecordSet        As DAORecordset
        glfMensagem = "Etapa (54): Criação de campos na tabela Regra."
        supBeginTrans()
        'Adiciona campos à tabela Regra e cria a tabela RegraHistorico
        If Not zzzIncluiColuna("Regra", "tpRegra", "SMALLINT", "0") Then supRollback() : Return False
        If Not (zzzTrataRegraHistorico()) Then supRollback() : Return False
        'Calcula a integridade das regras existentes
        If Not zzzSelecionaSQL("SELECT cdRegra FROM Regra", flRecordSet) Then supRollback() : Return False
        Do While Not flRecordSet.EOF
            ' Each rule code is passed to GravaIntegridadeRegra while the transaction is open.
            If Not flClsMotorRegras.GravaIntegridadeRegra(flRecordSet.Fields("cdRegra").Value) Then flRecordSet.Close() : supRollback() : Return False
            flRecordSet.MoveNext()
        Loop
        flRecordSet.Close()
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(55)
    End Function

    ''' <summary>
    ''' Adds dsUrlCentral to Parametros in its own transaction, with no default.
    ''' </summary>
    Private Function zzzVersao55() As Boolean
        'Versão 56 - Acrescentar campo dsUrlCentral

        glfMensagem = "Etapa (55): Atualização da tabela Parametros referente ao GARMETIX Central."

        supBeginTrans()

        If Not zzzIncluiColuna("Parametros", "dsUrlCentral", "VARCHAR(60) NULL") Then
            supRollback() : Return False
        End If

        supCommitTrans()

        zzzVersao55 = zzzAtualizaVersaoSuporte(56)
    End Function

    ''' <summary>
    ''' Password policy: nrTamanhoSenha and inSenhaForte start at 0, and Usuario.dsSenha is widened
    ''' to VARCHAR(40).
    ''' </summary>
    Private Function zzzVersao56() As Boolean
        'Versão 57 - Adicionado a Política de Senhas


        glfMensagem = "Etapa (56): Atualização da tabela Parametros referente a políticas de senha."

        supBeginTrans()

        'Acrescenta o campo de tamanho da senha da tabela de parâmetros
        If Not zzzIncluiColuna("Parametros", "nrTamanhoSenha", "SMALLINT", "0") Then
            supRollback() : Return False
        End If

        'Acrescenta o campo de senha forte da tabela de parâmetros
        If Not zzzIncluiColuna("Parametros", "inSenhaForte", "SMALLINT", "0") Then
            supRollback() : Return False
        End If

        'Expande o campo de senha de usuários
        If Not zzzAlteraColuna("Usuario", "dsSenha", "VARCHAR(40) NULL") Then
            supRollback() : Return False
        End If

        supCommitTrans()

        zzzVersao56 = zzzAtualizaVersaoSuporte(57)
    End Function

    ''' <summary>
    ''' Adds dtAcesso, filled with the server date and time as a #-delimited literal. Then adds
    ''' dsIntegridade, filled with the SHA-1 hex of that same literal text, so both values derive
    ''' from one flData string.
    ''' </summary>
    Private Function zzzVersao57() As Boolean
        'Versão 58 - Inclusão dos campos dtAcesso e dsIntegridade na tabela Parametros

        Dim flIntegridade As String
        Dim flData As String

        glfMensagem = "Etapa (57): Atualização da tabela Parametros referente a políticas de acesso."

        ' The date comes from the database server, not the client, and is formatted as MM/DD/YYYY
        ' HH:NN:SS between # delimiters.
        flData = "#" & VB6Methods.Format6(supRetornaDataServidor(), "MM/DD/YYYY HH:NN:SS", 0, 0) & "#"

        supBeginTrans()

        'Inclui campos de auxílio nas políticas de acesso
        If Not zzzIncluiColuna("Parametros", "dtAcesso", "DATETIME", flData) Then
            supRollback() : Return False
        End If

        flIntegridade = supComputaSHA1Hex(flData)
        ' If the local SHA-1 helper returns nothing, the server computes the hash. CONVERT style 1
        ' turns the HASHBYTES result into text starting with 0x, and Mid from position 3 removes
        ' that prefix, leaving 40 hex digits that fit VARCHAR(40).
        If flIntegridade = "" Then flIntegridade = Mid$(supValorSQL("SELECT CONVERT(VARCHAR(42), HASHBYTES('SHA1', '" & flData & "'), 1) AS dsIntegridade", 0, Nothing, "dsIntegridade", ""), 3)

        ' The hash is wrapped in quotes so that zzzIncluiColuna's UPDATE receives a string
        ' literal.
        If Not zzzIncluiColuna("Parametros", "dsIntegridade", "VARCHAR(40)", "'" & flIntegridade & "'") Then
            supRollback() : Return False
        End If

        supCommitTrans()

        ' Dropped after the commit with the result ignored, so a missing column does not fail the
        ' step.
        Call zzzExcluiColuna("Parametros", "dsRepositorioRelatorios")

        zzzVersao57 = zzzAtualizaVersaoSuporte(58)
    End Function

    ''' <summary>
    ''' Both news tables are keyed by a two-character system abbreviation and the news code, and the
    ''' per-user table also includes cdUsuario in its key.
    ''' </summary>
    Private Function zzzVersao58() As Boolean
        'Versão 59 - Adicionado as tabelas de Novidade no Sistema

        Dim flcSQL        As String
        glfMensagem = "Etapa (58): Criação de campos na tabela SU_Novidade e SU_NovidadeUsuario."
        supBeginTrans()
        'Tabela SU_Novidade
        If Not zzzExisteColuna("SU_Novidade", "cdNovidade") Then
            flcSQL = "CREATE TABLE SU_Novidade ("
            flcSQL = flcSQL & " sgSistema VARCHAR(2) NOT NULL,"
            flcSQL = flcSQL & " cdNovidade INT NOT NULL,"
            flcSQL = flcSQL & " dsTitulo VARCHAR(150) NOT NULL,"
            flcSQL = flcSQL & " dsDescricao VARCHAR(2000) NOT NULL,"
            flcSQL = flcSQL & " nrExercicio SMALLINT NOT NULL,"
            flcSQL = flcSQL & " sgUF VARCHAR(2) NOT NULL,"
            flcSQL = flcSQL & " nrContextID INT NOT NULL,"
            flcSQL = flcSQL & " nrRelease FLOAT NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_Novidade") & " PRIMARY KEY (sgSistema, cdNovidade)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        'Tabela SU_NovidadeUsuario
        If Not zzzExisteColuna("SU_NovidadeUsuario", "cdNovidade") Then
            flcSQL = "CREATE TABLE SU_NovidadeUsuario ("
            flcSQL = flcSQL & " sgSistema VARCHAR(2) NOT NULL,"
            flcSQL = flcSQL & " cdNovidade INT NOT NULL,"
            flcSQL = flcSQL & " cdUsuario INT NOT NULL,"
            flcSQL = flcSQL & " dtVisao DATETIME NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_NovidadeUsuario") & " PRIMARY KEY (sgSistema, cdNovidade, cdUsuario)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(59)
    End Function

    ''' <summary>
    ''' Adds dsObservacoes to Usuario and creates SU_LogRemoto with an identity key, in one
    ''' transaction.
    ''' </summary>
    Private Function zzzVersao59() As Boolean
        'Versão 60 - Inclusão do campo dsObservacoes na tabela Usuario e tabela SU_LogRemoto

        Dim flcSQL        As String
        glfMensagem = "Etapa (59): Atualização da tabela Usuario e inclusão da tabela SU_LogRemoto"
        supBeginTrans()
        'Tabela Usuario
        If Not zzzIncluiColuna("Usuario", "dsObservacoes", "VARCHAR(500)") Then
            supRollback() : Return False
        End If
        'Tabela SU_LogRemoto
        If Not zzzExisteColuna("SU_LogRemoto", "cdLog") Then
            flcSQL = "CREATE TABLE SU_LogRemoto ("
            flcSQL = flcSQL & " cdLog INT NOT NULL IDENTITY (1, 1),"
            flcSQL = flcSQL & " dsLog VARCHAR(2000) NOT NULL,"
            flcSQL = flcSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_LogRemoto") & " PRIMARY KEY (cdLog)"
            flcSQL = flcSQL & ")"
            If Not zzzExecutaSQL(flcSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(60)
    End Function

    ''' <summary>
    ''' dsLog becomes TEXT NOT NULL, with execution mode 640 passed as the fourth argument of
    ''' zzzAlteraColuna. dtLog is then added with no default. Both changes share one transaction.
    ''' </summary>
    Private Function zzzVersao60() As Boolean
        'Versão 61 - Amplia o campo dsLog da tabela SU_LogRemoto e adiciona o campo dtLog

        glfMensagem = "Etapa (60): Alteração da tabela SU_LogRemoto"
        supBeginTrans()
        If Not zzzAlteraColuna("SU_LogRemoto", "dsLog", "TEXT NOT NULL", 640) Then
            supRollback() : Return False
        ElseIf Not zzzIncluiColuna("SU_LogRemoto", "dtLog", "DATETIME") Then
            supRollback() : Return False
        Else
            supCommitTrans()
            Return zzzAtualizaVersaoSuporte(61)
        End If

    End Function

    ''' <summary>
    ''' Creates SU_MenuFavorito with an identity primary key and a unique constraint on user and
    ''' menu option, so a user can mark each option only once.
    ''' </summary>
    Private Function zzzVersao61() As Boolean
        'Versão 62 - Cria a tabela SU_MenuFavorito

        glfMensagem = "Etapa (61): Cria a tabela SU_MenuFavorito"
        supBeginTrans()

        If Not zzzExisteColuna("SU_MenuFavorito", "cdMenuFavorito") Then

            Dim flCommand As New System.Text.StringBuilder

            flCommand.Append("CREATE TABLE SU_MenuFavorito (")
            flCommand.Append(" cdMenuFavorito INT PRIMARY KEY IDENTITY (1, 1),")
            flCommand.Append(" cdUsuario SMALLINT NOT NULL,")
            flCommand.Append(" chOpcao VARCHAR (60) NOT NULL,")
            ' The identity key is declared inline, so the primary key gets a name chosen by the
            ' server rather than a prefixed one.
            flCommand.Append(" CONSTRAINT UN_SU_MenuFavorito UNIQUE (cdUsuario, chOpcao));")

            If Not zzzExecutaSQL(flCommand.ToString(), suExecucaoSemMensagemErro) Then supRollback() : Return False

        End If

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(62)

    End Function

    ''' <summary>
    ''' Adds dtAtualizacao to Usuario, with no default.
    ''' </summary>
    Private Function zzzVersao62() As Boolean
        'Versão 63 - Inclusao da data da última atualização do usuário na tabela Usuario

        glfMensagem = "Etapa (62): Alteração da tabela Usuario inclusao dtAtualizacao"
        supBeginTrans()

        If Not zzzIncluiColuna("Usuario", "dtAtualizacao", "DATETIME") Then
            supRollback() : Return False
        End If

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(63)

    End Function

    ''' <summary>
    ''' Adds an integration flag and a token to Usuario, and an integration flag and a document type
    ''' to ParametrosRelatorio. It also creates SU_Assinante and SU_Parametros. All changes share
    ''' one transaction.
    ''' </summary>
    Private Function zzzVersao63() As Boolean
        'Versão 64 - Preparação de integração com o Portal de Serviços.

        glfMensagem = "Etapa (63): Alteração das tabelas Usuario e ParametrosRelatorio. Criação das tabelas SU_Assinante e SU_Parametros."
        supBeginTrans()

        If Not zzzIncluiColuna("Usuario", "inIntegradoGD", "SMALLINT", "0") Then
            supRollback() : Return False
        End If

        If Not zzzIncluiColuna("Usuario", "dsTokenGD", "VARCHAR(200)") Then
            supRollback() : Return False
        End If

        If Not zzzIncluiColuna("ParametrosRelatorio", "inIntegradoGD", "SMALLINT", "0") Then
            supRollback() : Return False
        End If

        If Not zzzIncluiColuna("ParametrosRelatorio", "tpDocumentoGD", "INTEGER", "0") Then
            supRollback() : Return False
        End If

        Dim flSQL As String

        If Not zzzExisteColuna("SU_Assinante", "cdRelatorio") Then
            flSQL = "CREATE TABLE SU_Assinante ("
            flSQL = flSQL & " cdRelatorio INTEGER NOT NULL,"
            flSQL = flSQL & " cdUsuario SMALLINT NOT NULL,"
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_Assinante") & " PRIMARY KEY (cdRelatorio, cdUsuario)"
            flSQL = flSQL & ")"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If

        If Not zzzExisteColuna("SU_Parametros", "dsChave") Then
            flSQL = "CREATE TABLE SU_Parametros ("
            flSQL = flSQL & " dsChave VARCHAR(100) NOT NULL,"
            flSQL = flSQL & " dsValor VARCHAR(2000) NULL,"
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_Parametros") & " PRIMARY KEY (dsChave)"
            flSQL = flSQL & ")"
            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False
        End If

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(64)

    End Function

    ''' <summary>
    ''' The unique index on Chamada.nmChamada is dropped before the column is widened and recreated
    ''' after, both with results ignored. Regra and RegraHistorico get the same width, so all three
    ''' tables hold names up to 100 characters.
    ''' </summary>
    Private Function zzzVersao64() As Boolean
        'Versão 65 - Aumentando o tamanho do campo nmChamada das tabelas Chamada e Regra de 50 para 100.

        glfMensagem = "Etapa (64): Alteração do campo nmChamada nas tabelas Chamada, Regra e RegraHistorico."
        supBeginTrans()

        ' The index is dropped using the table.index syntax, because ALTER COLUMN fails on a
        ' column that an index depends on.
        zzzExecutaSQL("DROP INDEX Chamada.nmChamada", suExecucaoSemMensagemErro)
        If Not zzzAlteraColuna("Chamada", "nmChamada", "VARCHAR(100)") Then
            supRollback() : Return False
        End If
        zzzExecutaSQL("CREATE UNIQUE INDEX nmChamada ON Chamada (nmChamada)", suExecucaoSemMensagemErro)

        If Not zzzAlteraColuna("Regra", "nmChamada", "VARCHAR(100)") Then
            supRollback() : Return False
        End If

        If Not zzzAlteraColuna("RegraHistorico", "nmChamada", "VARCHAR(100)") Then
            supRollback() : Return False
        End If

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(65)

    End Function

    ''' <summary>
    ''' Adds dtAceiteTermosUso to Usuario, with no default.
    ''' </summary>
    Private Function zzzVersao65() As Boolean
        'Versão 66 - Adição do campo de data de aceite dos termos de uso na tabela usuário

        glfMensagem = "Etapa (65): Inclusão do campo dtAceiteTermosUso na tabela Usuario."
        supBeginTrans()
        If Not zzzIncluiColuna("Usuario", "dtAceiteTermosUso", "DATETIME") Then supRollback() : Return False
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(66)

    End Function

    ''' <summary>
    ''' AndAlso runs the CREATE only when zzzExisteIndice finds no ixCPFCGC; an existing index goes
    ''' straight to the commit.
    ''' </summary>
    Private Function zzzVersao66() As Boolean
        'Versão 67 - Inclusao índice ixCPFCGC na tabela Usuario

        glfMensagem = "Etapa (66): Criação do indice ixCPFCGC na tabela Usuario."
        supBeginTrans()
        If Not zzzExisteIndice("Usuario", "ixCPFCGC") AndAlso Not zzzExecutaSQL("CREATE INDEX ixCPFCGC ON Usuario (NrCPFCGC)", suExecucaoSemMensagemErro) Then supRollback() : Return False
        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(67)

    End Function

    ''' <summary>
    ''' Creates SU_Arquivo for stored files and adds cdArquivoTermo and cdAutorizador to Usuario,
    ''' both filled with 0 when new.
    ''' </summary>
    Private Function zzzVersao67() As Boolean
        'Versão 68 - Criação das tabelas de documentos e do relacionamento 1xN com a tabela de usuários (Termos de Uso).

        Dim flSQL As String

        glfMensagem = "Etapa (67): Criação da tabela SU_Arquivo."

        supBeginTrans()

        If Not zzzExisteColuna("SU_Arquivo", "cdArquivo") Then

            flSQL = "CREATE TABLE SU_Arquivo ("
            flSQL = flSQL & " cdArquivo INTEGER NOT NULL,"
            flSQL = flSQL & " nmArquivo VARCHAR(200) NULL,"
            flSQL = flSQL & " dsArquivo VARCHAR(500) NULL,"
            flSQL = flSQL & " dtArquivo DATETIME NULL,"
            flSQL = flSQL & " tmArquivo INTEGER NULL,"
            flSQL = flSQL & " sbArquivo LONGBINARY NULL,"
            flSQL = flSQL & " CONSTRAINT " & zzzMontaNomeChave("chSU_Arquivo") & " PRIMARY KEY (cdArquivo)"
            flSQL = flSQL & ")"

            If Not zzzExecutaSQL(flSQL, suExecucaoSemMensagemErro) Then supRollback() : Return False

        End If

        If Not zzzIncluiColuna("Usuario", "cdArquivoTermo", "INTEGER", "0") Then supRollback() : Return False

        If Not zzzIncluiColuna("Usuario", "cdAutorizador", "SMALLINT", "0") Then supRollback() : Return False

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(68)

    End Function

    ''' <summary>
    ''' Changes Log.NrCPFCGC, created as REAL by the baseline, to FLOAT and restores full values
    ''' from Usuario. Statistics on the column are removed first so they do not block the ALTER.
    ''' </summary>
    Private Function zzzVersao68() As Boolean
        'Versão 69 - Alteração do campo CPF da tabela Log de CURRENCY para FLOAT

        glfMensagem = "Etapa (68): Atualização da coluna CPF da tabela Log."

        supBeginTrans()

        Call zzzRemoveEstatisticas("Log", "NrCPFCGC")

        ' Uses suExecucaoSemConversaoSQL, as does the UPDATE below.
        If Not zzzAlteraColuna("Log", "NrCPFCGC", "FLOAT NULL", suExecucaoSemConversaoSQL) Then supRollback() : Return False

        Dim flSQL As String

        ' REAL keeps only about seven significant digits, so an 11-digit number stored in Log
        ' differs from the FLOAT value in Usuario. The join matches each Log value against
        ' Usuario's value cast to REAL and copies back the exact FLOAT value. Entries without a
        ' match keep their widened REAL value.
        flSQL = "UPDATE Log"
        flSQL = flSQL & " SET Log.NrCPFCGC = Usuario.NrCPFCGC"
        flSQL = flSQL & " FROM Usuario"
        flSQL = flSQL & " WHERE Log.NrCPFCGC = CAST(Usuario.NrCPFCGC AS REAL)"

        If Not zzzExecutaSQL(flSQL, suExecucaoSemConversaoSQL) Then supRollback() : Return False

        supCommitTrans()
        Return zzzAtualizaVersaoSuporte(69)

    End Function

End Class
