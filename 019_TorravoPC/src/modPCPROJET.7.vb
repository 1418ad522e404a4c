' Database upgrade steps, each a public Boolean function that sends SQL through supExecutaSQL to
' glbDataBaseODBC between supBeginTrans and supCommitTrans and returns True once the changes are
' committed. Most steps use an On Error handler that rolls back, restores the default mouse
' pointer and lets supVerificaErro choose between retrying, clearing the form through
' supLimpaForm, or falling through so the function returns False. funAlteraBase5180106 uses
' Try/Catch instead, asks the user to confirm first, and writes to and queries tables that
' funAlteraBase5180102 creates. funAlteraBase5200104 takes its rows from the private builder
' RetornaListaDeCamposDeEnderecoDosReusDoProcesso.
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Text.RegularExpressions
Imports IXRORA.Dominio
Imports IXRORA.Dominio.Enumeradores
Imports IXRORA.Negocio
Imports IXRORA.Controlador
Imports IXRORA.Controlador.ProcessoControlador
Imports IXRORA.Controlador.PessoaControlador
Imports System.Configuration
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports TORRAVO.Utils

Partial Module modPCPROJET

    '#########################################################################################
    Public Function funAlteraBase5220101() As Boolean
        ' Makes no database change: the handler is armed, but the function returns True at once,
        ' so callers treat this step as done.
        On Error GoTo TrataErro

        Return True

TrataErro:
        ' The rollback runs before any message or retry, so the retry or the exit starts from a
        ' state with nothing half-written.
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' supVerificaErro decides from Err what happens next. Results other than 1 and 2 leave the
        ' Select, and the function ends without a Return, so it yields False.
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume runs the statement that raised the error again, not the whole step.
                Resume
            Case 2
                ' With result 2 the form is cleared through supLimpaForm, and the step still
                ' reports False.
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5200102() As Boolean
        'DEF05421 - Tabela SAJTipoDiversa_FDFormataDocumento
        'Foram excluídos registros com chave primária duplicada antes de alterar a mesma
        On Error GoTo TrataErro

' Target of the retry in the handler. It sits before supBeginTrans so that a retry after the
' rollback opens a fresh transaction.
Reinicia:
        Call supBeginTrans()

        ' Copies each distinct combination of the four columns into temp395421. Rows equal in all
        ' four columns collapse, e.g. two copies of (1, 2, 3, 1) become one, while rows that
        ' differ in any column both stay.
        If Not supExecutaSQL("SELECT DISTINCT cdTipoDiversa, cdTipoDocumento, nrDocumento, nrSequencia" & vbNewLine &
                             "                                INTO temp395421 FROM SAJTipoDiversa_FDFormataDocumento", 512, glbDataBaseODBC) Then

            ' A Throw here is caught by On Error GoTo TrataErro, so it takes the same rollback and
            ' retry path as a failing statement.
            Throw New Exception("Ocorreu um problema ao selecionar os dados da tabela " &
                                "SAJTipoDiversa_FDFormataDocumento.")
        End If

        ' Empties the table so the distinct rows can be written back. The transaction matters
        ' here, since the rollback is what brings the deleted rows back if a later statement
        ' fails.
        If Not (supExecutaSQL("DELETE FROM SAJTipoDiversa_FDFormataDocumento", 512, glbDataBaseODBC)) Then
            ' This path rolls back and returns False itself, skipping the handler and its retry
            ' choice.
            Call supRollback()
            Return False
        End If

        ' Refills the table from the temp copy and drops temp395421 in the same batch, so after
        ' success the table holds only the distinct rows and the temp table is gone.
        If Not supExecutaSQL("INSERT INTO SAJTipoDiversa_FDFormataDocumento (cdTipoDiversa,cdTipoDocumento,nrDocumento,nrSequencia)" & vbNewLine &
                             "                                    (SELECT cdTipoDiversa,cdTipoDocumento,nrDocumento,nrSequencia FROM temp395421)" & vbNewLine &
                             "                                DROP TABLE temp395421", 512, glbDataBaseODBC) Then

            ' Failure goes to the handler, whose rollback undoes the delete above.
            Throw New Exception("Ocorreu um problema ao atualizar a tabela SAJTipoDiversa_FDFormataDocumento.")
        End If

        Call supCommitTrans()
        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Restarts at Reinicia rather than at the failed line, because after the rollback
                ' the copy, delete and refill have to run again as a unit.
                Resume Reinicia
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5200103() As Boolean
        On Error GoTo TrataErro

        Call supBeginTrans()

        ' Registers a single query field: query 1, field 31, column certidoes, with type code 10.
        ' All values are literals, so every run sends the same row.
        If Not supExecutaSQL("INSERT INTO FD_FORMATACAMPOQUERY (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & vbNewLine &
                             "                               VALUES (1, 31, 'certidoes', 'Certidões do Processo', 10)",
                             512, glbDataBaseODBC) Then

            ' Caught by On Error, so the handler rolls back this single insert.
            Throw New Exception("Ocorreu um problema ao incluir dados na tabela FD_FORMATACAMPOQUERY.")
        End If

        Call supCommitTrans()
        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Retries only the statement that raised the error.
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5200104() As Boolean
        On Error GoTo TrataErro

        Call supBeginTrans()

        ' The builder is declared as IEnumerable, but it returns a List, so this assignment
        ' receives that same list.
        Dim formatacaoCampoQuerys As List(Of FD_FormataCampoQuery) = RetornaListaDeCamposDeEnderecoDosReusDoProcesso()
        ' Accumulates every INSERT into one text, so all rows reach the database in a single
        ' supExecutaSQL call.
        Dim txt As String = ""
        For i As Integer = 0 To formatacaoCampoQuerys.Count - 1
            ' Numbers are written bare and the two texts go between single quotes. With the 18
            ' builder rows this yields 18 INSERT statements separated by a space, e.g. the first
            ' one ends in VALUES(8, 8, 'cdMunicipio', 'Município - Código', 4).
            txt += String.Format("INSERT INTO FD_FORMATACAMPOQUERY (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & vbNewLine &
                                 "                    VALUES({0}," & vbNewLine &
                                 "                    {1}," & vbNewLine &
                                 "                    '{2}'," & vbNewLine &
                                 "                    '{3}'," & vbNewLine &
                                 "                    {4}) ",
                                 formatacaoCampoQuerys(i).NumeroQuery,
                                 formatacaoCampoQuerys(i).NumeroCampo,
                                 formatacaoCampoQuerys(i).NomeCampo,
                                 formatacaoCampoQuerys(i).DescricaoCampoUsuario,
                                 formatacaoCampoQuerys(i).TipoCampo)
        Next

        ' Empty text means the builder returned no rows. That is treated as a failure instead of
        ' committing nothing.
        If String.IsNullOrEmpty(txt) Then
            Throw New Exception("Ocorreu um problema ao incluir dados na tabela FD_FORMATACAMPOQUERY.")
        End If

        ' All rows go in one batch: if any INSERT fails, the handler rolls back and none of the
        ' fields remain.
        If Not supExecutaSQL(txt, 512, glbDataBaseODBC) Then
            Throw New Exception("Ocorreu um problema ao incluir dados na tabela FD_FORMATACAMPOQUERY.")
        End If

        Call supCommitTrans()
        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' For this step the statement being retried is the whole batch, so all INSERTs are
                ' sent again.
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5200105() As Boolean
        On Error GoTo TrataErro

        Call supBeginTrans()

        ' With NOT NULL and DEFAULT 6, existing ParametroSAJ rows receive 6 when the column is
        ' added, so every row has a value.
        If Not supExecutaSQL("ALTER TABLE ParametroSAJ ADD Tamanho_Anexo SMALLINT NOT NULL DEFAULT 6", 512, glbDataBaseODBC) Then
            ' A False result is routed into the handler that rolls back, rather than returning
            ' directly.
            GoTo TrataErro
        End If

        Call supCommitTrans()

        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' When the result is neither 1 nor 2, control reaches End Function and the step returns
        ' False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Builds the 18 address fields that funAlteraBase5200104 inserts. Their NumeroCampo values run
    ''' from 8 to 25 without gaps, all under one query number, and their list order is the insert
    ''' order.
    ''' </summary>
    Private Function RetornaListaDeCamposDeEnderecoDosReusDoProcesso() As IEnumerable(Of FD_FormataCampoQuery)
        ' Shared nrQuery for every entry; changing it moves all 18 fields to another query.
        Dim num As Int16 = 8

        ' NomeCampo and DescricaoCampoUsuario are placed into the SQL between single quotes
        ' without escaping, so texts added here must not contain a single quote.
        Return New List(Of FD_FormataCampoQuery)() From {
                New FD_FormataCampoQuery() With {
                     .NumeroQuery = num,
                     .NumeroCampo = 8,
                     .NomeCampo = "cdMunicipio",
                     .DescricaoCampoUsuario = "Município - Código",
                     .TipoCampo = 4
                    },
                    New FD_FormataCampoQuery() With {
                     .NumeroQuery = num,
                     .NumeroCampo = 9,
                     .NomeCampo = "nmMunicipio",
                     .DescricaoCampoUsuario = "Município - Nome",
                     .TipoCampo = 10
                    },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 10,
                   .NomeCampo = "sgUF",
                   .DescricaoCampoUsuario = "UF do Município - Sigla",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 11,
                   .NomeCampo = "cdMunicipioTJ",
                   .DescricaoCampoUsuario = "Município - Código TJ",
                   .TipoCampo = 4
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 12,
                   .NomeCampo = "cdLogradouro",
                   .DescricaoCampoUsuario = "Logradouro - Código",
                   .TipoCampo = 4
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 13,
                   .NomeCampo = "nmLogradouro",
                   .DescricaoCampoUsuario = "Logradouro - Descrição",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 14,
                   .NomeCampo = "naLogradouro",
                   .DescricaoCampoUsuario = "Logradouro - Descrição Reduzida",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 15,
                   .NomeCampo = "nrSegmento",
                   .DescricaoCampoUsuario = "Segmento do Logradouro - Número",
                   .TipoCampo = 3
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 16,
                   .NomeCampo = "dsSegmento",
                   .DescricaoCampoUsuario = "Segmento do Logradouro - Descrição",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 17,
                   .NomeCampo = "cdCEP",
                   .DescricaoCampoUsuario = "CEP - Código de Endereçamento Postal",
                   .TipoCampo = 4
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 18,
                   .NomeCampo = "cdTpLogradouro",
                   .DescricaoCampoUsuario = "Tipo de Logradouro - Código",
                   .TipoCampo = 3
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 19,
                   .NomeCampo = "nmTpLogradouro",
                   .DescricaoCampoUsuario = "Tipo de Logradouro - Descrição",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 20,
                   .NomeCampo = "naTpLogradouro",
                   .DescricaoCampoUsuario = "Tipo de Logradouro - Descrição Reduzida",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 21,
                   .NomeCampo = "cdTpLogradouroTJ",
                   .DescricaoCampoUsuario = "Tipo de Logradouro - Código TJ",
                   .TipoCampo = 3
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 22,
                   .NomeCampo = "dsComplemento",
                   .DescricaoCampoUsuario = "Complemento do Endereço",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 23,
                   .NomeCampo = "nrImovel",
                   .DescricaoCampoUsuario = "Número do Endereço",
                   .TipoCampo = 10
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 24,
                   .NomeCampo = "cdBairro",
                   .DescricaoCampoUsuario = "Bairro - Código",
                   .TipoCampo = 4
                  },
                  New FD_FormataCampoQuery() With {
                   .NumeroQuery = num,
                   .NumeroCampo = 25,
                   .NomeCampo = "nmBairro",
                   .DescricaoCampoUsuario = "Bairro - Descrição",
                   .TipoCampo = 10
                  }
                    }
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5180106() As Boolean
        ' Uses Try/Catch instead of On Error, so every failure ends in one rollback, a message and
        ' False, with no retry.
        Try
            ' The user must confirm that the integration address was set in the configuration
            ' file. Any answer other than 6 stops the step before a transaction begins, and it
            ' returns False.
            If supFMsgBox("Antes de prosseguir com a atualização desta versão, é necessário configurar manualmente o endereço do Integrador do GOVBR AR no arquivo de configuração do GOVBR PC (PCcetil.exe.config). " &
                          "Deseja prosseguir? ",
                          36, 0) <> 6 Then
                Return False
            End If

            Call supBeginTrans()

            ' Copies the ServidorIntegracaoAR app setting into PARAMETRO_SISTEMA as group 1, key
            ' EnderecoServidor. Doubling each single quote keeps the value a valid SQL literal:
            ' O'x is sent as 'O''x' and stored as O'x. UNIQUE (GRUPO, CHAVE) makes a second insert
            ' of this key fail.
            If Not supExecutaSQL(String.Format("INSERT INTO [PARAMETRO_SISTEMA] ([GRUPO], [CHAVE], [VALOR]) VALUES (1, 'EnderecoServidor', '{0}')",
                                                    Strings.Replace(ConfigurationManager.AppSettings.Get("ServidorIntegracaoAR"), "'", "''")),
                                 512, glbDataBaseODBC) Then

                Throw New Exception(" Ocorreu um problema ao atualizar os parametros do Integrador do GOVBR AR na base de dados. ")
            End If

            ' rs is filled by supConsultaSQL through its last argument.
            Dim rs As DAORecordset = Nothing
            Dim processoControlador = New ProcessoControlador()

            ' Selects every process linked to more than one certificate, largest count first. For
            ' example, counts of 3 for process 10, 2 for process 7 and 1 for process 4 give rows
            ' 10 then 7, and process 4 is left untouched.
            If Not supConsultaSQL(" SELECT   P.CDPROCESSO," & vbNewLine &
                                  "                                     COUNT(CP.ID)" & vbNewLine &
                                  "                            FROM" & vbTab & " CERTIDAO_DIVIDA_ATIVA_PROCESSO CP" & vbNewLine &
                                  "                                     INNER JOIN PROCESSO P" & vbNewLine &
                                  "                                        ON" & vbTab & "P.CDPROCESSO = CP.ID_PROCESSO_CDPROCESSO" & vbNewLine &
                                  "                            GROUP BY P.CDPROCESSO" & vbNewLine &
                                  "                            HAVING   COUNT(CP.ID) > 1" & vbNewLine &
                                  "                            ORDER BY COUNT(CP.ID) DESC",
                                  512, glbDataBaseODBC, rs) Then
                Throw New Exception(" Ocorreu um problema ao consultar os dados de petições a serem atualizadas no GOVBR AR. ")
            End If

            ' The inner Try only makes sure the recordset is closed before the exception reaches
            ' the outer Catch.
            Try
                Do While Not rs.EOF
                    ' Each process is loaded by its code and handed to the controller, while the
                    ' outer transaction is still open.
                    Dim processo = processoControlador.ObterPeloCodigo(CInt(rs("CDPROCESSO").Value))
                    processoControlador.AtualizarDadosPeticionamentoNoAR(processo)

                    ' Without MoveNext the loop would never reach EOF.
                    rs.MoveNext()
                Loop
            Catch
                rs.Close()
                ' The rethrow keeps the original exception, so the outer Catch rolls back and
                ' reports it.
                Throw
            End Try

            rs.Close()

            ' Changes DSBAIRRO to VARCHAR(60) NULL. This runs after the loop, inside the same
            ' transaction.
            If Not supExecutaSQL(" ALTER TABLE ENDERECO ALTER COLUMN DSBAIRRO VARCHAR(60) NULL ", 512, glbDataBaseODBC) Then
                Throw New Exception(" Ocorreu um problema ao atualizar a tabela Endereço. ")
            End If

            ' One commit covers the parameter row and the column change together.
            Call supCommitTrans()

            Return True
        Catch ex As Exception
            Call supRollback()
            Screen6.MousePointer = MousePointerConstants.vbDefault
            ' In a VB Catch block Err reflects the caught exception, so the message shown is the
            ' one thrown above or the one raised by the called code.
            Call supSMsgBox(Err.Description, 16)
            Return False
        End Try
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5180105() As Boolean

        ' Makes no change and returns True, so the step counts as done.
        Return True
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5180104() As Boolean
        On Error GoTo TrataErro

        Call supBeginTrans()

        ' Adds an XML column with no default to InconsistenciaIntegracaoSAJ.
        If Not supExecutaSQL(" ALTER TABLE InconsistenciaIntegracaoSAJ ADD XML_DADOS_RETORNO  XML ", 512, glbDataBaseODBC) Then
            ' A False result goes to the handler, which rolls back.
            GoTo TrataErro
        End If

        Call supCommitTrans()

        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Retries the statement that raised the error.
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

    '#########################################################################################
    Public Function funAlteraBase5180102() As Boolean
        On Error GoTo TrataErro

        Call supBeginTrans()

        ' The certificate table is created first because both link tables below reference its ID.
        ' UNIQUE (ANO, NUMERO) allows one certificate per number per year. NR_VERSAO, INTEGRADO
        ' and VALOR_UFIR take their defaults when omitted.
        If Not supExecutaSQL("CREATE TABLE [CERTIDAO_DIVIDA_ATIVA]" & vbNewLine &
                             "                            (" & vbNewLine &
                             "                                [ID] INT NOT NULL IDENTITY (1, 1)," & vbNewLine &
                             "                                [ANO] SMALLINT NOT NULL," & vbNewLine &
                             "                                [NUMERO] INT NOT NULL," & vbNewLine &
                             "                                [XML_CDA] XML NOT NULL," & vbNewLine &
                             "                                [VALOR_TOTAL] MONEY NOT NULL," & vbNewLine &
                             "                                [DATA_GERACAO] SMALLDATETIME NOT NULL," & vbNewLine &
                             "                                [DATA_ATUALIZACAO] SMALLDATETIME NOT NULL," & vbNewLine &
                             "                                [SITUACAO] SMALLINT NOT NULL,                                " & vbNewLine &
                             "                                [NR_VERSAO] SMALLINT NOT NULL DEFAULT 1," & vbNewLine &
                             "                                [ARQUIVO_PDF] IMAGE NULL," & vbNewLine &
                             "                                [INTEGRADO] BIT NOT NULL DEFAULT 1," & vbNewLine &
                             "                                [TIPO_CADASTRO] SMALLINT NOT NULL," & vbNewLine &
                             "                                [NUMERO_CADASTRO] FLOAT NOT NULL," & vbNewLine &
                             "                                [VALOR_UFIR] MONEY NOT NULL DEFAULT 0," & vbNewLine &
                             "                                CONSTRAINT [PK_CERTIDAO_DIVIDA_ATIVA] PRIMARY KEY ([ID])," & vbNewLine &
                             "                                CONSTRAINT [UN_CERTIDAO_DIVIDA_ATIVA] UNIQUE ([ANO], [NUMERO])" & vbNewLine &
                             "                            )",
                             512, glbDataBaseODBC) Then
            ' Any failed statement in this step jumps to the handler, and its rollback discards
            ' what this transaction already created.
            GoTo TrataErro
        End If

        ' Links certificates to processes. The UNIQUE pair blocks linking the same certificate to
        ' the same process twice, while one process may still have several certificates, which is
        ' what funAlteraBase5180106 counts.
        If Not supExecutaSQL("CREATE TABLE [CERTIDAO_DIVIDA_ATIVA_PROCESSO]" & vbNewLine &
                             "                            (" & vbNewLine &
                             "                                [ID] INT NOT NULL IDENTITY (1, 1)," & vbNewLine &
                             "                                [ID_CERTIDAO_DIVIDA_ATIVA] INT NOT NULL," & vbNewLine &
                             "                                [ID_PROCESSO_CDPROCESSO] INT NOT NULL," & vbNewLine &
                             "                                CONSTRAINT [PK_CERTIDAO_DIVIDA_ATIVA_PROCESSO] PRIMARY KEY ([ID])," & vbNewLine &
                             "                                CONSTRAINT [UN_CERTIDAO_DIVIDA_ATIVA_PROCESSO] UNIQUE ([ID_CERTIDAO_DIVIDA_ATIVA], [ID_PROCESSO_CDPROCESSO])," & vbNewLine &
                             "                                CONSTRAINT [FK_PROCESSO-CERTIDAO_DIVIDA_ATIVA_PROCESSO] FOREIGN KEY ([ID_PROCESSO_CDPROCESSO]) REFERENCES [Processo] ([cdProcesso])," & vbNewLine &
                             "                                CONSTRAINT [FK_CERTIDAO_DIVIDA_ATIVA-CERTIDAO_DIVIDA_ATIVA_PROCESSO] FOREIGN KEY ([ID_CERTIDAO_DIVIDA_ATIVA]) REFERENCES [CERTIDAO_DIVIDA_ATIVA] ([ID])" & vbNewLine &
                             "                            )",
                             512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If

        ' Same link shape for persons, with foreign keys to CERTIDAO_DIVIDA_ATIVA and Pessoa and
        ' one row per certificate and person pair.
        If Not supExecutaSQL("CREATE TABLE [CERTIDAO_DIVIDA_ATIVA_PESSOA]" & vbNewLine &
                             "                            (" & vbNewLine &
                             "                                [ID] INT NOT NULL IDENTITY (1, 1)," & vbNewLine &
                             "                                [ID_CERTIDAO_DIVIDA_ATIVA] INT NOT NULL," & vbNewLine &
                             "                                [ID_PESSOA_CDPESSOA] INT NOT NULL," & vbNewLine &
                             "                                CONSTRAINT [PK_CERTIDAO_DIVIDA_ATIVA_PESSOA] PRIMARY KEY ([ID])," & vbNewLine &
                             "                                CONSTRAINT [FK_CERTIDAO_DIVIDA_ATIVA-CERTIDAO_DIVIDA_ATIVA_PESSOA] FOREIGN KEY ([ID_CERTIDAO_DIVIDA_ATIVA]) REFERENCES [CERTIDAO_DIVIDA_ATIVA] ([ID])," & vbNewLine &
                             "                                CONSTRAINT [FK_PESSOA-CERTIDAO_DIVIDA_ATIVA_PESSOA] FOREIGN KEY ([ID_PESSOA_CDPESSOA]) REFERENCES [Pessoa] ([cdPessoa])," & vbNewLine &
                             "                                CONSTRAINT [UN_CERTIDAO_DIVIDA_ATIVA_PESSOA] UNIQUE ([ID_CERTIDAO_DIVIDA_ATIVA], [ID_PESSOA_CDPESSOA])" & vbNewLine &
                             "                            )",
                             512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If

        ' Key/value table keyed by (GRUPO, CHAVE). It has to exist before the insert just below
        ' and before the EnderecoServidor insert in funAlteraBase5180106.
        If Not supExecutaSQL("CREATE TABLE [PARAMETRO_SISTEMA] " & vbNewLine &
                             "                            (" & vbNewLine &
                             "                                [ID] INT IDENTITY (1, 1) NOT NULL," & vbNewLine &
                             "                                [GRUPO] SMALLINT NOT NULL," & vbNewLine &
                             "                                [CHAVE] VARCHAR(104) NOT NULL," & vbNewLine &
                             "                                [VALOR] VARCHAR(1000) NOT NULL," & vbNewLine &
                             "                                CONSTRAINT [PK_PARAMETRO_SISTEMA] PRIMARY KEY ([ID])," & vbNewLine &
                             "                                CONSTRAINT [UN_PARAMETRO_SISTEMA] UNIQUE NONCLUSTERED ([GRUPO], [CHAVE])" & vbNewLine &
                             "                            )",
                             512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If

        ' Records when the conversion ran, under group 0. The formatted date goes into the SQL
        ' without surrounding quotes, so ConvertDateTimeToDatabaseFormat has to return a complete
        ' literal.
        If Not supExecutaSQL(String.Format("INSERT INTO [PARAMETRO_SISTEMA] ([GRUPO], [CHAVE], [VALOR]) VALUES (0, 'DataConversao', {0})",
                                           DateTime.Now.ConvertDateTimeToDatabaseFormat()),
                             512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If

        ' Removes the document types whose reduced code is 5.
        If Not supExecutaSQL("DELETE FD_TIPODOCUMENTO WHERE CDTIPODOCUMENTOREDUZIDO = 5",
                                  512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If

        ' Existing ParametroSAJ rows get 1 in the new column because of NOT NULL with DEFAULT 1.
        If Not supExecutaSQL("ALTER TABLE ParametroSAJ ADD AMBIENTE_HOMOLOGACAO BIT NOT NULL DEFAULT 1",
                             512, glbDataBaseODBC) Then
            GoTo TrataErro
        End If


        ' A single commit covers every statement above, so this step takes effect as a whole or
        ' not at all.
        Call supCommitTrans()

        Return True

TrataErro:
        Call supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Retries the statement that raised the error.
                Resume
            Case 2
                Call supLimpaForm(Nothing)
        End Select
    End Function
    '#########################################################################################

End Module
