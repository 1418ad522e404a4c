' Database upgrade steps, one public function per step, each returning True when its schema or
' data change is committed and False otherwise. Most steps open a transaction with supBeginTrans,
' send SQL through supExecutaSQL or supCreateRecordset, and commit with supCommitTrans; a failed
' call jumps to a handler that calls supRollback. Two error styles coexist: On Error handlers ask
' supVerificaErro whether to retry or clear the form, while Try blocks show the error text and
' return False. Several steps touch no table and simply return True. All steps share the global
' connection values glbDatabase, glbDataBaseODBC and glbPlataforma.
Imports System.Data.SqlClient
Imports IXRORA.Controlador
Imports TORRAVO.Utils.Base.Imagem
Imports System.Drawing.Imaging
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Partial Module modPCPROJET

    ''' <summary>
    ''' Creates the TipoPrefixoPasta lookup table, adds six columns to Processo, then zeroes five of
    ''' them, all inside one transaction so a failure at any step leaves neither table changed.
    ''' </summary>
    Public Function funAlteraBase5160302() As Boolean
        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String = _
        "CREATE TABLE TipoPrefixoPasta (" & vbLf & _
        " cdTipoPrefixoPasta INTEGER NOT NULL,   " & vbLf & _
        " dsTipoPrefixoPasta VARCHAR(6) NOT NULL" & vbLf & _
        ")" & vbLf & vbLf & _
        "ALTER TABLE TipoPrefixoPasta ADD CONSTRAINT PK_TipoPrefixoPasta PRIMARY KEY (cdTipoPrefixoPasta)"

        ' The CREATE TABLE and the primary key ALTER go to the server as one batch, so the key is
        ' added in the same call that creates the table.
        If Not supCreateRecordset(sql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo Trata_Erro

        sql = "ALTER TABLE Processo " & _
                "ADD vlPedidoCausa float " & _
                ", vlEstimado float " & _
                ", dtAtualizacao datetime" & _
                ", inProbabilidadePerda smallint " & _
                ", cdTipoPrefixoPasta integer " & _
                ", nrSeqPasta float "

        If Not supCreateRecordset(sql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo Trata_Erro

        ' There is no WHERE, so every existing Processo row gets 0 in the five numeric columns;
        ' dtAtualizacao is not set and stays NULL. This must follow the ALTER above, because the
        ' columns do not exist before it.
        sql = " Update Processo set inProbabilidadePerda = 0, vlPedidoCausa = 0, vlEstimado = 0, nrSeqPasta = 0, cdTipoPrefixoPasta = 0 "

        If Not supCreateRecordset(sql, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo Trata_Erro

        supCommitTrans()

        Return True


Trata_Erro:


        ' No Return follows the rollback, so execution reaches End Function and the Boolean result
        ' keeps its default, False.
        supRollback()

    End Function

    ''' <summary>
    ''' Makes no database change and reports success; the handler below can only be reached by an
    ''' error, and no statement here raises one.
    ''' </summary>
    Public Function funAlteraBase5170101() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5170102() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String

        sql = "ALTER TABLE TJE_Manifestante ALTER COLUMN dsSenhaManifestante VARCHAR(120)"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

' Because Return True sits above this label, it is reached only through the GoTo or an error, and
' every path out of it except Resume leaves the result at its default False.
Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' A result of 1 makes Resume run the failing statement again; 2 clears the form before
        ' exiting; any other value exits directly.
        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5170103() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function


    Public Function funAlteraBase5170104() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        ' Without As, sql takes its type String from the literal. The column is nullable, so
        ' existing DebitoCertidao rows need no value.
        Dim sql = "ALTER TABLE DebitoCertidao ADD nrProcAdministrativo VARCHAR(12) NULL"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        ' Registers the new column as field 26 of query 15, with a user label.
        ' funAlteraBase5180103 later deletes this same query 15, field 26 row from
        ' FD_FORMATACAMPOQUERY.
        sql = "INSERT INTO FD_FORMATACAMPOQUERY(NRQUERY, NRCAMPO, NMCAMPO, DSCAMPOUSUARIO, TPCAMPO) VALUES (15, 26, 'nrProcAdministrativo', 'Número do Processo Administrativo', 10)"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5170105() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String

        ' Marks status 1 only for processes whose intermediate petitions all have cdStatus 2: IN
        ' needs at least one such row, and NOT IN drops any process with a different status.
        ' Example: statuses {2, 2} are updated, {2, 3} are not, and a process with no petitions is
        ' not. A NULL cdStatus makes "<> 2" unknown, so {2, NULL} still qualifies.
        sql = "UPDATE SAJ_Integracao SET cdStatusPetInt = 1
                              WHERE cdStatusPetInt <> 1
                                AND cdProcesso IN (SELECT cdProcesso FROM SAJ_PetIntermediaria WHERE cdStatus = 2)
                                AND cdProcesso NOT IN (SELECT cdProcesso FROM SAJ_PetIntermediaria WHERE cdStatus <> 2)"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5170106() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String

        ' Nullable, so existing inconsistency rows keep NULL in the new XML column.
        sql = "ALTER TABLE InconsistenciaIntegracaoSAJ ADD XML_DADOS_ENVIO XML NULL"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5170107() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String

        ' Cleans the data before the narrowing below; without it the ALTER would fail on text that
        ' cannot become SMALLINT. '3' stays '3', 'A' becomes 0, and NULL also becomes 0 because
        ' ISNUMERIC(NULL) is 0, which lets NOT NULL succeed.
        sql = "UPDATE Cadastro SET inSituacao = CASE WHEN ISNUMERIC(inSituacao) = 1 THEN inSituacao ELSE 0 END"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        sql = "ALTER TABLE Cadastro ALTER COLUMN inSituacao SMALLINT NOT NULL"
        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5180101() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    Public Function funAlteraBase5180103() As Boolean

        On Error GoTo Trata_Erro

        supBeginTrans()

        Dim sql As String

        ' The filter here and the one on the second DELETE are identical lists of query and field
        ' pairs, so a change to one must be copied to the other. Document-field rows are removed
        ' before the field rows themselves.
        sql = " DELETE 
                                FROM	FD_FORMATADOCUMENTOCAMPOQUERY 
                                WHERE	(NRQUERY = 3 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 16))
                                        OR (NRQUERY = 4 AND NRCAMPO IN (6, 7, 8, 9, 10, 11))
                                        OR (NRQUERY = 5 AND NRCAMPO IN (3, 6, 7, 10, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))
                                        OR (NRQUERY = 12 AND NRCAMPO IN (10, 13, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))
                                        OR (NRQUERY = 15 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 16, 24, 26))
                                        OR (NRQUERY = 16 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 22))
                                        OR (NRQUERY = 17 AND NRCAMPO IN (10, 13, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))"

        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        sql = " DELETE	 
                                FROM	FD_FORMATACAMPOQUERY
                                WHERE	(NRQUERY = 3 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 16))
                                        OR (NRQUERY = 4 AND NRCAMPO IN (6, 7, 8, 9, 10, 11))
                                        OR (NRQUERY = 5 AND NRCAMPO IN (3, 6, 7, 10, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))
                                        OR (NRQUERY = 12 AND NRCAMPO IN (10, 13, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))
                                        OR (NRQUERY = 15 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 16, 24, 26))
                                        OR (NRQUERY = 16 AND NRCAMPO IN (6, 7, 8, 9, 10, 11, 22))
                                        OR (NRQUERY = 17 AND NRCAMPO IN (10, 13, 16, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29))"

        If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then GoTo Trata_Erro

        supCommitTrans()

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' For each process tied to a debt certificate that has a type-2 person whose nrCNPJCPF is 0,
    ''' this removes that zero-number defendant link and rebuilds the people of every linked
    ''' certificate. It then widens the street-name columns, with all of it committed together.
    ''' </summary>
    Public Function funAlteraBase5180107() As Boolean

        Dim ximpCDA As New CertidaoDividaAtivaControlador
        Dim xprocessoControlador As New ProcessoControlador
        Dim xpessoaControlador As New PessoaControlador
        Dim lsql As String
        Dim rcProcesso As DAORecordset
        Try

            ' A process appears once for each matching zero-number person, so one with two such
            ' rows goes through the loop twice and has its certificates rebuilt twice.
            lsql = "SELECT PP.cdProcesso FROM PESSOAPROCESSO PP
                    INNER JOIN PESSOA P ON
                    PP.cdPessoa = P.cdPessoa
                    WHERE EXISTS (SELECT TOP 1 1 FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
                                    WHERE CDAP.ID_PROCESSO_CDPROCESSO = PP.cdProcesso)
                    AND P.nrCNPJCPF=0
                    AND PP.inTipoPessoa = 2
                    ORDER BY PP.cdProcesso"

            ' The query runs before the transaction opens. On failure, the thrown text reaches the
            ' user through Err.Description in the Catch block, because VB fills Err when a Catch
            ' is entered.
            If Not supConsultaSQL(lsql, 512, glbDataBaseODBC, rcProcesso) Then
                Throw New Exception("Não foi possível consultar os processos com CNPJ zerados.")
            End If

            supBeginTrans()
            ' EOF is tested before each pass, so an empty set skips straight to the widening below.
            Do Until rcProcesso.EOF
                xprocessoControlador.ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(rcProcesso!cdProcesso.Value)
                For Each xcda In xprocessoControlador.ObterCertidoesVinculadasAoProcesso(rcProcesso!cdProcesso.Value)
                    ' The certificate's people are cleared first and then reloaded; if
                    ' ObterOuImportarPessoasCDA returns Nothing, the certificate is left with no
                    ' people.
                    ximpCDA.ExcluirPessoasCDA(xcda)
                    Dim xPessoas = ximpCDA.ObterOuImportarPessoasCDA(xcda)
                    If xPessoas IsNot Nothing Then
                        For Each xPessoa In xPessoas
                            ximpCDA.AdicionarPessoaCDA(xcda.ID, xPessoa.Codigo)
                            ' Only the zero-number link was removed above, so this check keeps a
                            ' person already on the process from being added as a defendant a
                            ' second time.
                            If Not xpessoaControlador.VerificaSePessoaEstaVinculadaAoProcesso(xPessoa.Codigo, rcProcesso("cdProcesso").Value) Then
                                xprocessoControlador.AdicionaReusNoProcesso(rcProcesso("cdProcesso").Value, xPessoa.Codigo)
                            End If
                        Next
                    End If
                Next
                rcProcesso.MoveNext()
            Loop
            rcProcesso.Close()
            ' Clearing the reference after Close keeps the Finally block from closing the
            ' recordset a second time on the success path.
            rcProcesso = Nothing

            ' Both ALTER statements go in one call, widening the street name to 60 characters in
            ' Logradouro and in Endereco.
            If Not supExecutaSQL("ALTER TABLE Logradouro ALTER COLUMN nmLogradouro VARCHAR(60)
                   ALTER TABLE Endereco ALTER COLUMN dsLogradouro VARCHAR(60)", 512, glbDataBaseODBC) Then Throw New Exception("Não foi possível alterar o tipo de dado do campo descrição do logradouro nas tabelas Endereco/Logradouro.")
            supCommitTrans()
            Return True

        Catch ex As Exception
            supRollback()
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supSMsgBox(Err.Description, vbCritical)
            Return False
        Finally
            ' Closes the recordset only when an exception left it open.
            If rcProcesso IsNot Nothing Then rcProcesso.Close()
        End Try

    End Function

    ''' <summary>
    ''' Adds the parameter VerificaVersaoCDAInicializacao with value 'N', adds NR_VERSAO_SAJ to
    ''' certificates, then seeds it from NR_VERSAO in one transaction.
    ''' </summary>
    Public Function funAlteraBase5180108() As Boolean
        Try
            supBeginTrans()

            Dim sql As String

            sql = "INSERT INTO [PARAMETRO_SISTEMA] ([GRUPO], [CHAVE], [VALOR]) VALUES (1, 'VerificaVersaoCDAInicializacao', 'N')"
            If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then Throw New Exception(" Ocorreu um problema ao atualizar os parametros do Integrador do GARMETIX AR na base de dados. ")

            sql = "ALTER TABLE CERTIDAO_DIVIDA_ATIVA ADD NR_VERSAO_SAJ SMALLINT NULL"
            ' Unlike the other two steps, this failure rolls back and returns False without
            ' throwing, so no message box is shown.
            If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then supRollback() : Return False

            ' Only certificates linked to a process with a SAJ_Integracao row, a non-null
            ' nrDistribuicao, situation 'A' and nature 'J' receive a value; all others keep NULL.
            ' A certificate matched through several joins gets the same NR_VERSAO each time.
            sql = " UPDATE CERTIDAO_DIVIDA_ATIVA
                                    SET NR_VERSAO_SAJ = NR_VERSAO
                                    FROM CERTIDAO_DIVIDA_ATIVA CDA
                                    INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP ON CDA.ID = CDAP.ID_CERTIDAO_DIVIDA_ATIVA
                                    INNER JOIN Processo P ON p.cdprocesso = CDAP.ID_PROCESSO_CDPROCESSO
                                    INNER JOIN SAJ_Integracao SAJ ON SAJ.cdProcesso = P.cdProcesso
                                         WHERE P.nrDistribuicao IS NOT NULL
	                                       AND P.inSituacaoProcesso = 'A'
	                                       AND P.inNatureza = 'J'"
            If supExecutaSQL(sql, 512, glbDataBaseODBC) = False Then Throw New Exception(" Ocorreu um problema ao atualizar a versão das Certidões de Dívida na base de dados.")
            supCommitTrans()

            Return True

        Catch ex As Exception

            supRollback()

            Screen6.MousePointer = MousePointerConstants.vbDefault

            supSMsgBox(Err.Description, vbCritical)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Like funAlteraBase5170101, this makes no database change and reports success.
    ''' </summary>
    Public Function funAlteraBase5190101() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Makes no database change and returns True; the handler below has the same shape as the
    ''' others.
    ''' </summary>
    Public Function funAlteraBase5200101() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Makes no database change and returns True, as the two steps above do.
    ''' </summary>
    Public Function funAlteraBase5210101() As Boolean

        On Error GoTo Trata_Erro

        Return True

Trata_Erro:

        supRollback()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

End Module
