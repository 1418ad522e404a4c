' Upgrades the database schema and builds query text for debt-certificate (CDA) snapshots.
' funAlteraBase5040200 runs a fixed sequence of DDL and data statements through
' supCreateRecordset. It adds and backfills two date columns, replaces the numeric inTipoFormato
' code with a foreign key into a new TipoArquivo table, then drops the old column. The four
' MontaSnapshot routines only assign a SQL Server query, filtered by certificate year and number,
' to the shared glbSQL. All five routines share one error pattern: a failing step jumps to
' Trata_Erro, where supVerificaErro's result picks between Resume, supLimpaForm or leaving.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>
    ''' Returns True only when every statement below succeeds in order. The steps depend on each
    ''' other: each column must exist before it is filled, filled before it is made NOT NULL, and
    ''' inTipoFormato must be read before it is dropped. Any failing supCreateRecordset call
    ''' branches to Trata_Erro, so the function then ends without assigning True.
    ''' </summary>
    Public Function funAlteraBase5040200() As Boolean

        '-> tarefa 17.245

        Dim rsImportaAtendimento As DAORecordset
        ' Reopened once per loop pass to look up Processo.dtInclusao, and closed at the end of
        ' each pass.
        Dim rsVerificaProcesso As DAORecordset
        Dim rsPercorreDocumentoProcesso As DAORecordset
        Dim rsPercorreTipoArquivo As DAORecordset
        ' Held as String, so a date read from Processo or assigned from Now is stored as text
        ' until Format6 turns it into the SQL literal.
        Dim dtInclusao As String
        Dim dtDocProcesso As String
        Dim strIdentTipoArquivo As String
        Dim strExtTipoArquivo As String
        ' Int16 matches the SMALLINT type of TipoArquivo.cdArquivo and DocumentoProcesso.cdArquivo
        ' created below.
        Dim cdTipoArquivo As Int16

        On Error GoTo Trata_Erro

        dtInclusao = ""
        dtDocProcesso = ""
        strIdentTipoArquivo = ""
        strExtTipoArquivo = ""

        'inclusão do campo dtTipoCustas; popular este campo com a data de inclusão do processo 
        'do processo e não deve aceitar nulo
        '================================================================================================================
        glbSQL = "ALTER TABLE Custas ADD dtTipoCustas DATE"

        ' RECORDSET_EXECUTE runs a statement that returns no rows; the SNAPSHOT calls further down
        ' pass a recordset variable to receive results.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        'trazer todos os processos da tabela Custas 
        glbSQL = "SELECT DISTINCT cdProcesso FROM Custas"

        ' DISTINCT gives one pass per process, because the UPDATE inside the loop already covers
        ' every Custas row of that cdProcesso.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsImportaAtendimento) Then

            GoTo Trata_Erro

        End If

        'atualizar todos os processos que já possuem registros com a data de inclusão da tabela processo
        While Not rsImportaAtendimento.EOF

            ' The key is concatenated without quotes, so cdProcesso is treated as numeric in the
            ' SQL text.
            glbSQL = "SELECT dtInclusao FROM Processo WHERE cdProcesso = " & rsImportaAtendimento("cdProcesso").Value

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsVerificaProcesso) Then

                GoTo Trata_Erro

            End If

            ' Falling back to Now when Processo has no row or a null dtInclusao ensures every
            ' Custas row gets a value, which the NOT NULL change after the loop requires.
            If Not rsVerificaProcesso.EOF Then

                If Not IsNull(rsVerificaProcesso("dtInclusao")) Then

                    dtInclusao = rsVerificaProcesso("dtInclusao").Value

                Else

                    dtInclusao = Now

                End If

            Else

                dtInclusao = Now

            End If

            ' Format6 writes the date month first and wraps it in # delimiters, the date-literal
            ' syntax this statement expects; only the date part is kept, matching the DATE column.
            glbSQL = "UPDATE Custas SET dtTipoCustas = #" & VB6Methods.Format6(dtInclusao, "MM/DD/YYYY", 0, 0) & "# WHERE cdProcesso = " & rsImportaAtendimento("cdProcesso").Value

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                GoTo Trata_Erro

            End If

            ' The cursor advances before the inner recordset closes; the next pass reassigns
            ' rsVerificaProcesso anyway.
            rsImportaAtendimento.MoveNext()

            rsVerificaProcesso.Close()

        End While

        'deixar campo obrigatório
        rsImportaAtendimento.Close()

        ' Platform 3 takes the MySQL MODIFY syntax; every other glbPlataforma value uses ALTER
        ' COLUMN with the type repeated.
        If glbPlataforma = 3 Then 'MySQL

            glbSQL = "ALTER TABLE Custas MODIFY dtTipoCustas NOT NULL"

        Else

            glbSQL = "ALTER TABLE Custas ALTER COLUMN dtTipoCustas DATE NOT NULL"

        End If

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If


        'inclusão do campo dtGravaDoc, populando com a data de inclusão  dados do processo 
        'alterar para que não aceite nulo
        '================================================================================================================
        glbSQL = "ALTER TABLE DocumentoProcesso ADD dtGravaDoc DATE"

        ' The same add, backfill and make-mandatory sequence as for Custas, now applied to
        ' DocumentoProcesso.dtGravaDoc.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        'trazer todos os processos da tabela DocumentoProcesso
        glbSQL = "SELECT DISTINCT cdProcesso FROM DocumentoProcesso"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsPercorreDocumentoProcesso) Then

            GoTo Trata_Erro

        End If

        'atualizar todos os processos que já possuem registros com a data de inclusão da tabela processo
        While Not rsPercorreDocumentoProcesso.EOF

            ' Each process is looked up again here; dates found for Custas above are not reused.
            glbSQL = "SELECT dtInclusao FROM Processo WHERE cdProcesso = " & rsPercorreDocumentoProcesso("cdProcesso").Value

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsVerificaProcesso) Then

                GoTo Trata_Erro

            End If

            ' Same fallback as above: a missing Processo row or a null dtInclusao yields Now, so
            ' no dtGravaDoc stays null before the NOT NULL change.
            If Not rsVerificaProcesso.EOF Then

                If Not IsNull(rsVerificaProcesso("dtInclusao")) Then

                    dtDocProcesso = rsVerificaProcesso("dtInclusao").Value

                Else

                    dtDocProcesso = Now

                End If

            Else

                dtDocProcesso = Now

            End If

            ' Stamps every DocumentoProcesso row of the process with one date, since the WHERE
            ' uses cdProcesso only.
            glbSQL = "UPDATE DocumentoProcesso SET dtGravaDoc = #" & VB6Methods.Format6(dtDocProcesso, "MM/DD/YYYY", 0, 0) & "# WHERE cdProcesso = " & rsPercorreDocumentoProcesso("cdProcesso").Value

            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                GoTo Trata_Erro

            End If

            rsPercorreDocumentoProcesso.MoveNext()

            rsVerificaProcesso.Close()

        End While

        'deixar campo obrigatório
        rsPercorreDocumentoProcesso.Close()

        ' Same platform switch as for Custas.dtTipoCustas.
        If glbPlataforma = 3 Then 'MySQL

            glbSQL = "ALTER TABLE DocumentoProcesso MODIFY dtGravaDoc NOT NULL"

        Else

            glbSQL = "ALTER TABLE DocumentoProcesso ALTER COLUMN dtGravaDoc DATE NOT NULL"

        End If

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        'Criação da tabela de TipoArquivo
        glbSQL = " CREATE TABLE TipoArquivo( 
                        cdArquivo SMALLINT NOT NULL, 
                        dsArquivo VARCHAR(15) NOT NULL, 
                        dsExtensao VARCHAR(3) NOT NULL, 
                        CONSTRAINT I_TipoArquivo_PK PRIMARY KEY (cdArquivo)
                    )"

        ' TipoArquivo must exist before the loop below inserts into it and before the foreign key
        ' references it; every extension assigned below is three letters, matching dsExtensao
        ' VARCHAR(3).
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If


        'Criação do campo cdArquivo e Identificação
        glbSQL = "ALTER TABLE DocumentoProcesso ADD cdArquivo SMALLINT"

        ' Added without NOT NULL so existing rows accept it; the loop below fills it.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        'transferir dados de documentoE e inTipoFormato
        glbSQL = "SELECT * " & _
                 "FROM DocumentoProcesso"

        ' Reads every document row, because the inTipoFormato code of each row decides its file
        ' type.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsPercorreDocumentoProcesso) Then

            GoTo Trata_Erro

        End If

        ' An empty table skips the mapping loop, leaving TipoArquivo empty.
        If Not rsPercorreDocumentoProcesso.EOF Then

            'percorre tabela documentoProcesso
            While Not rsPercorreDocumentoProcesso.EOF

                '***** Verifica tipo do documento ****
                Select Case rsPercorreDocumentoProcesso("inTipoFormato").Value

                    ' Maps codes 1 to 7 to a description and extension; a code outside that range
                    ' matches no case, so the two strings keep whatever the previous row set.
                    Case 1
                        'tabela Arquivo
                        strIdentTipoArquivo = "Microsoft Word"
                        strExtTipoArquivo = "doc"
                    Case 2
                        'tabela Arquivo
                        strIdentTipoArquivo = "Formato Jalbenia"
                        strExtTipoArquivo = "rel"
                    Case 3
                        'tabela Arquivo
                        strIdentTipoArquivo = "Imagem BMP"
                        strExtTipoArquivo = "bmp"
                    Case 4
                        'tabela Arquivo
                        strIdentTipoArquivo = "Imagem GIF"
                        strExtTipoArquivo = "gif"
                    Case 5
                        'tabela Arquivo
                        strIdentTipoArquivo = "Imagem JPG"
                        strExtTipoArquivo = "jpg"
                    Case 6
                        'tabela Arquivo
                        strIdentTipoArquivo = "Microsoft Excel"
                        strExtTipoArquivo = "xls"
                    Case 7
                        'tabela Arquivo
                        strIdentTipoArquivo = "Acrobat Reader"
                        strExtTipoArquivo = "pdf"
                End Select

                'verifica se identificacao já existe
                glbSQL = " SELECT  * 
                            FROM    TipoArquivo 
                            WHERE   dsArquivo = '" & strIdentTipoArquivo & "'"

                ' Searching TipoArquivo by description gives one row per file type. A format
                ' already handled skips the block below, because its first UPDATE covered every
                ' row with that code. With rows of formats 1, 3, 1, the first inserts Word and
                ' updates both format-1 rows, the second inserts BMP, and the third finds Word and
                ' does nothing.
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsPercorreTipoArquivo) Then

                    GoTo Trata_Erro

                End If

                If rsPercorreTipoArquivo.EOF Then 'não achou

                    ' The new primary key comes from funProxCodArquivo and is computed just before
                    ' the INSERT that uses it.
                    cdTipoArquivo = funProxCodArquivo()

                    '****** Insere Registro na Tabela de TipoArquivo
                    glbSQL = " INSERT INTO TipoArquivo (
                                    cdArquivo, 
                                    dsArquivo, 
                                    dsExtensao
                                ) VALUES (
                                    " & cdTipoArquivo & ",
                                    '" & Trim(strIdentTipoArquivo) & "',
                                    '" & Trim(strExtTipoArquivo) & "'
                                )"

                    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                        GoTo Trata_Erro

                    End If

                    '****** Atualiza Tabela de DocumentoProcesso
                    glbSQL = " UPDATE  DocumentoProcesso 
                                SET     cdArquivo = " & cdTipoArquivo & "
                                WHERE   inTipoFormato = " & rsPercorreDocumentoProcesso("inTipoFormato").Value

                    ' Updates all rows sharing this inTipoFormato, not only the current one; that
                    ' is why later rows of the same format need no work.
                    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                        GoTo Trata_Erro

                    End If


                End If

                ' Advances the outer cursor whether or not a new type was inserted.
                rsPercorreDocumentoProcesso.MoveNext()

            End While

            rsPercorreTipoArquivo.Close()

        End If

        ' Closed before the ALTER statements that follow, which change DocumentoProcesso.
        rsPercorreDocumentoProcesso.Close()

        'cria foreign cdArquivo
        glbSQL = "ALTER TABLE DocumentoProcesso ADD Constraint FK_TipoArquivo Foreign Key(cdArquivo) REFERENCES TipoArquivo "

        ' Added only after cdArquivo is filled, so every non-null value already has a TipoArquivo
        ' row; no column list follows the table name, so the constraint points at TipoArquivo's
        ' primary key.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        'Exclui o campo inTipoFormato
        glbSQL = "ALTER TABLE DocumentoProcesso DROP COLUMN inTipoFormato"

        ' Dropped last, because the mapping loop above reads inTipoFormato; running this step
        ' earlier would remove the data the mapping needs.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            GoTo Trata_Erro

        End If

        ' Reached only when every step succeeded; the success flag is set before leaving so the
        ' handler below is skipped.
        funAlteraBase5040200 = True
        Exit Function

' Resets the mouse pointer, then acts on supVerificaErro's result: 1 resumes the failing
' statement, 2 calls supLimpaForm(Nothing), and any other value exits. In every case where the
' function exits here, it returns the default False.
Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Nothing)
        End Select
        Exit Function


    End Function

    ''' <summary>
    ''' Builds, without running it, a query listing the legal grounds for taxes on one certificate.
    ''' The inner query splits XML_CDA into one row per Lancamento of the last Versao. Each row is
    ''' joined to FundamentoLegalTributo by registry type and tax code, and only grounds whose
    ''' dtLancamentoAte is on or after the entry date are kept. DISTINCT removes the repeats left
    ''' when several entries match the same ground.
    ''' </summary>
    Public Sub MontaSnapshot_CDA_FUNDAMENTOLEGALTRIBUTO(ParAnoCertidao As Short, ParNrCertidao As Integer)
        ' The assignment below is plain string building, so this handler covers only failures
        ' while the text is composed.
        On Error GoTo Trata_Erro

        ' CONVERT style 103 renders the date as day/month/year text. The year and number are
        ' concatenated as Short and Integer values, so only digits reach the SQL.
        glbSQL = " SELECT  DISTINCT
                            CONVERT(CHAR, FLT.DTLANCAMENTOATE, 103) DTLANCAMENTOATE,
                            FLT.DSFATOGERADOR
                    FROM    CERTIDAO_DIVIDA_ATIVA
                            INNER JOIN (
                                SELECT	CDA.ID													AS ID_CERTIDAO_DIVIDA_ATIVA,
                                        x.Lancamento.value('CodigoTributo[1]', 'int')				AS CODIGO_TRIBUTO,
                                        x.Lancamento.value('DataLancamento[1]','datetime')			AS DATA_LANCAMENTO
                                FROM	CERTIDAO_DIVIDA_ATIVA CDA
                                        CROSS APPLY CDA.XML_CDA.nodes('/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento') AS x(Lancamento)
                            ) CERTIDAO_DIVIDA_ATIVA_LANCAMENTO
                                ON	CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID		
                            INNER JOIN FundamentoLegalTributo FLT 
                                ON  FLT.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                                    AND FLT.cdTributo = CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO				
                    WHERE   CERTIDAO_DIVIDA_ATIVA.ANO =  " & ParAnoCertidao & "
                            AND CERTIDAO_DIVIDA_ATIVA.NUMERO =  " & ParNrCertidao & "
                            AND CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_LANCAMENTO <= FLT.dtLancamentoAte"

        ' Leaves before the label so normal flow never runs the handler.
        Exit Sub

' Same handling as in funAlteraBase5040200, with Exit Sub in place of a return value.
Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Nothing)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds a query listing the legal grounds for correction, fine and interest that apply to one
    ''' certificate. A FundamentoLegalAcrescimo row is kept when at least one entry of the
    ''' certificate has a DataVencimento on or before its dtLancamentoAte. The test uses the due
    ''' date, unlike the tax query above, which compares the entry date.
    ''' </summary>
    Public Sub MontaSnapshot_CDA_FUNDAMENTOLEGALACRESCIMO(ParAnoCertidao As Short, ParNrCertidao As Integer)
        On Error GoTo Trata_Erro

        ' TOP 1 1 inside EXISTS only tests whether a matching entry exists; no column of it is
        ' used.
        glbSQL = " SELECT  DISTINCT 
                            CONVERT(CHAR, FLA.dtLancamentoAte, 103) dtLancamentoAte, 
                            FLA.dsFatoGeradorCorrecao, 
                            FLA.dsFatoGeradorMulta, 
                            FLA.dsFatoGeradorJuros 
                    FROM    FundamentoLegalAcrescimo FLA 
                    WHERE   EXISTS(
                                SELECT	TOP 1 1
                                FROM	CERTIDAO_DIVIDA_ATIVA CDA
                                        CROSS APPLY CDA.XML_CDA.nodes('/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento') AS x(Lancamento)
                                WHERE	CDA.ANO = " & ParAnoCertidao & "
                                        AND CDA.NUMERO = " & ParNrCertidao & "
                                        AND x.Lancamento.value('DataVencimento[1]','datetime') <= FLA.dtLancamentoAte
                            )"

        ' Exits ahead of the shared handler pattern repeated below.
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Nothing)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the registry header query for one certificate: registry type, registry number, owner
    ''' name and document, and address. The inner joins drop any person without an Endereco row. The
    ''' LEFT JOINs keep the row even when the municipality or street is missing, leaving those
    ''' columns null.
    ''' </summary>
    Public Sub MontaSnapshot_CDA_CADASTRO(ParAnoCertidao As Short, ParNrCertidao As Integer)
        On Error GoTo Trata_Erro

        ' GROUP BY lists every selected column, so it works as DISTINCT. No address type is
        ' filtered here, so a person with several Endereco rows yields one row per distinct
        ' address.
        glbSQL = " SELECT	TIPOCADASTRO.NATIPOCADASTRO,
                            CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO		AS NRCADASTRO,
                            MUNICIPIO.CDMUNICIPIO,
                            MUNICIPIO.NMMUNICIPIO,
                            MUNICIPIO.SGUF,
                            MUNICIPIO.CDMUNICIPIOTJ,
                            LOGRADOURO.CDLOGRADOURO,
                            LOGRADOURO.NMLOGRADOURO,
                            LOGRADOURO.NALOGRADOURO,
                            ENDERECO.DSBAIRRO							AS NMBAIRRO,
                            PESSOA.nmPessoa								AS NMPROPRIETRAZAO,        
                            PESSOA.NRCNPJCPF							AS XX_NRCPFCGC,
                            ENDERECO.NRIMOVEL							AS NRIMOVEL,         
                            ENDERECO.dsComplemento						AS DSCOMPLENDERECO              
                    FROM	CERTIDAO_DIVIDA_ATIVA            
                            INNER JOIN TIPOCADASTRO
                                ON	TIPOCADASTRO.CDTIPOCADASTRO = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA_PESSOA
                                ON	CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                            INNER JOIN PESSOA
                                ON	PESSOA.CDPESSOA = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_PESSOA_CDPESSOA
                            INNER JOIN ENDERECO
                                ON ENDERECO.cdPessoa = PESSOA.cdPessoa        
                            LEFT JOIN MUNICIPIO  
                                ON	MUNICIPIO.CDMUNICIPIO = ENDERECO.CDMUNICIPIO
                            LEFT JOIN LOGRADOURO  
                                ON	LOGRADOURO.CDMUNICIPIO = ENDERECO.CDMUNICIPIO
                                    AND LOGRADOURO.CDLOGRADOURO = ENDERECO.CDLOGRADOURO                
                    WHERE	CERTIDAO_DIVIDA_ATIVA.ANO = " & ParAnoCertidao & "
                            AND CERTIDAO_DIVIDA_ATIVA.NUMERO = " & ParNrCertidao & "
                    GROUP BY	TIPOCADASTRO.NATIPOCADASTRO,
                                CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO,
                                MUNICIPIO.CDMUNICIPIO,
                                MUNICIPIO.NMMUNICIPIO,
                                MUNICIPIO.SGUF,
                                MUNICIPIO.CDMUNICIPIOTJ,
                                LOGRADOURO.CDLOGRADOURO,
                                LOGRADOURO.NMLOGRADOURO,
                                LOGRADOURO.NALOGRADOURO,
                                ENDERECO.DSBAIRRO,
                                PESSOA.nmPessoa,
                                PESSOA.NRCNPJCPF,
                                ENDERECO.NRIMOVEL,
                                ENDERECO.dsComplemento"

        ' Exits before the handler as in the routines above.
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Nothing)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the main certificate query: header data, debtor identity and address, and money
    ''' totals summed over the entries of the last XML Versao. The Endereco join requires
    ''' inTipoEndereco = 1. Groups are per person, so a certificate linked to two people returns two
    ''' rows, each carrying the full totals.
    ''' </summary>
    Public Sub MontaSnapshot_CDA_CERTIDAO(ParAnoCertidao As Short, ParNrCertidao As Integer)
        On Error GoTo Trata_Erro

        ' Each amount is stored as text with dots for thousands and a comma for decimals. The dots
        ' are removed first, then the comma becomes a point before the cast: "1.234,56" becomes
        ' "1234,56", then "1234.56", then 1234.56 as FLOAT.
        glbSQL = " SELECT	CERTIDAO_DIVIDA_ATIVA.ANO					                AS dtAnoCertidao, 
                            CERTIDAO_DIVIDA_ATIVA.NUMERO				                AS nrCertidao, 
                            CERTIDAO_DIVIDA_ATIVA.DATA_ATUALIZACAO		                AS dtEmissao, 
                            Pessoa.cdPessoa,
                            Pessoa.nmPessoa, 
                            Pessoa.naPessoa , 
                            Pessoa.inNaturezaJuridica, 
                            Pessoa.nrCnpjCpf as XX_nrCpfCgc,  
                            Pessoa.dtNascimento, 
                            Pessoa.nrInscricaoEstadual,  
                            Municipio.cdMunicipio, 
                            Municipio.nmMunicipio, 
                            Endereco.cdLogradouro, 
                            Endereco.dsLogradouro, 
                            Endereco.dsBairro, 
                            Endereco.cdCep as cdCEPnaoFormat, 
                            Endereco.dsComplemento, 
                            Endereco.nrTelefoneResidencial, 
                            Endereco.nrTelefoneComercial, 
                            Endereco.nrFax, 
                            Endereco.nrTelefoneCelular, 
                            Endereco.dsEmail, 
                            Endereco.nrImovel, 
                            Municipio.sgUF,
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL)		AS vlOriginal,
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS)			AS vlJuro,		
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO)		AS vlCorrecao, 
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA)			AS vlMulta,
                            SUM(
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA
                            )															AS vlCorrigido
                    FROM	CERTIDAO_DIVIDA_ATIVA
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA_PESSOA
                                ON	CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                            INNER JOIN Pessoa  
                                ON	Pessoa.cdPessoa = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_PESSOA_CDPESSOA
                            INNER JOIN (
                                SELECT	CDA.ID														AS ID_CERTIDAO_DIVIDA_ATIVA,
                                        x.Lancamento.value('Ano[1]', 'smallint')					AS ANO_DEBITO,
                                        x.Lancamento.value('CodigoTributo[1]', 'int')				AS CODIGO_TRIBUTO,
                                        x.Lancamento.value('DescricaoTributo[1]','nvarchar(256)')	AS DESCRICAO_TRIBUTO, 
                                        x.Lancamento.value('DataLancamento[1]','datetime')			AS DATA_LANCAMENTO, 
                                        x.Lancamento.value('DataVencimento[1]','datetime')			AS DATA_VENCIMENTO, 
                                        x.Lancamento.value('(Inscricao/Numero)[1]', 'int')			AS NUMERO_INSCRICAO,
                                        x.Lancamento.value('(Inscricao/Data)[1]', 'datetime')		AS DATA_INSCRICAO,
                                        x.Lancamento.value('(Inscricao/NumeroLivro)[1]', 'int')		AS NUMERO_LIVRO,
                                        x.Lancamento.value('(Inscricao/NumeroFolha)[1]', 'int')		AS NUMERO_FOLHA,
                                        CAST(REPLACE(REPLACE(x.Lancamento.value('(Valores/Principal/Valor)[1]', 'nvarchar(15)'), '.', ''), ',', '.') AS FLOAT)	AS VALOR_ORIGINAL,
                                        CAST(REPLACE(REPLACE(x.Lancamento.value('(Valores/Juros/Valor)[1]', 'nvarchar(15)'), '.', ''), ',', '.') AS FLOAT)		AS VALOR_JUROS,
                                        CAST(REPLACE(REPLACE(x.Lancamento.value('(Valores/Multa/Valor)[1]', 'nvarchar(15)'), '.', ''), ',', '.') AS FLOAT)		AS VALOR_MULTA,
                                        CAST(REPLACE(REPLACE(x.Lancamento.value('(Valores/Correcao/Valor)[1]', 'nvarchar(15)'), '.', ''), ',', '.') AS FLOAT)	AS VALOR_CORRECAO						
                                FROM	CERTIDAO_DIVIDA_ATIVA CDA
                                        CROSS APPLY CDA.XML_CDA.nodes('/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento') AS x(Lancamento)				
                            ) CERTIDAO_DIVIDA_ATIVA_LANCAMENTO
                                ON	CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID				
                            INNER JOIN Endereco 
                                ON	Endereco.cdPessoa = Pessoa.cdPessoa
                            INNER JOIN Municipio 
                                ON	Endereco.cdMunicipio = Municipio.cdMunicipio 
                                    AND Endereco.inTipoEndereco = 1  
                    WHERE	CERTIDAO_DIVIDA_ATIVA.ANO = " & ParAnoCertidao & " 
                            AND CERTIDAO_DIVIDA_ATIVA.NUMERO = " & ParNrCertidao & "
                    GROUP BY	CERTIDAO_DIVIDA_ATIVA.ANO, 
                                CERTIDAO_DIVIDA_ATIVA.NUMERO, 
                                CERTIDAO_DIVIDA_ATIVA.DATA_ATUALIZACAO, 
                                PESSOA.cdPessoa,  
                                PESSOA.nmPessoa, 
                                PESSOA.naPessoa, 
                                PESSOA.inNaturezaJuridica , 
                                PESSOA.nrCnpjCpf,  
                                PESSOA.dtNascimento, 
                                PESSOA.nrInscricaoEstadual, 
                                MUNICIPIO.cdMunicipio, 
                                MUNICIPIO.nmMunicipio, 
                                ENDERECO.cdLogradouro, 
                                ENDERECO.dsLogradouro, 
                                ENDERECO.dsBairro, 
                                ENDERECO.cdCep, 
                                ENDERECO.dsComplemento, 
                                ENDERECO.nrTelefoneResidencial, 
                                ENDERECO.nrTelefoneComercial, 
                                ENDERECO.nrFax, 
                                ENDERECO.nrTelefoneCelular, 
                                ENDERECO.dsEmail, 
                                ENDERECO.nrImovel, 
                                MUNICIPIO.sgUF "

        ' vlCorrigido adds all four amounts per entry before summing, so an entry where any of
        ' them is null adds nothing to that total.
        Exit Sub

' Identical handler; the caller learns of a failure only through whatever supVerificaErro and
' supLimpaForm do.
Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Nothing)
        End Select
        Exit Sub

    End Sub
End Module
