' Builds SQL text for a process record and turns numeric codes into descriptions. Two subs only
' store query strings in glbReus and glbTribDeb: one for the people of a process, one for the
' debts on its certificates. Neither runs its query. Each lookup function writes its statement
' into the shared glbSQL, calls supCreateRecordset, reads the first row of glbSnapShot and closes
' it. Lookups therefore must not interleave on those globals. Every error path resets the mouse
' pointer and defers to supVerificaErro, which decides whether to retry the failing statement.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>
    ''' Only assigns query text to glbReus, so a caller must run glbReus afterwards to get rows. Val
    ''' turns the process code into a number: "123" gives cdProcesso = 123, "12abc" gives 12, and
    ''' non-numeric text gives 0.
    ''' </summary>
    Public Sub MontaSnapshotReus(parcdProcesso As String)
        ' Any runtime error, including one raised by String.Format, jumps to trata_erro below.
        On Error GoTo trata_erro

        ' Only PessoaProcesso rows with inTipoPessoa 2 or 15 are taken. The address chain is
        ' left-joined, so a person with no Endereco row still appears, with NULL address columns.
        ' The WHERE keeps inTipoEndereco NULL or '1', so a person whose addresses are all of other
        ' types is dropped, and two type-'1' addresses give two rows. When inLocalExtra is 'N',
        ' CEP, bairro and street name come from the catalogue tables reached through
        ' PosicaoLogradouro. Any other value, NULL included, uses the free-text columns on
        ' Endereco.
        glbReus = String.Format("SELECT  PessoaProcesso.cdPessoa,  
                            PessoaProcesso.inPrincipalPessoa,
                            Pessoa.nmPessoa, 
                            Pessoa.naPessoa, 
                            Pessoa.inNaturezaJuridica,
                            Pessoa.nrCnpjCpf as XX_nrCpfCgc,
                            Endereco.cdMunicipio, 
							Endereco.cdLogradouro, 
							Endereco.nrSegmento, 
							Endereco.dsComplemento, 
							Endereco.nrImovel, 
							Municipio.nmMunicipio, 
							Municipio.sgUf, 
							Municipio.cdMunicipioTJ, 
							PosicaoLogradouro.dsSegmento,
							IIF(Endereco.inLocalExtra = 'N', PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCEPnaoFormat,
							PosicaoLogradouro.cdTpLogradouro,
							PosicaoLogradouro.cdBairro,
							IIF(Endereco.inLocalExtra = 'N', Bairro.nmBairro, Endereco.dsBairro) AS nmBairro,
							IIF(Endereco.inLocalExtra = 'N', Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro,
							Logradouro.naLogradouro, 
							TipoLogradouro.nmTpLogradouro,
							TipoLogradouro.naTpLogradouro, 
							TipoLogradouro.cdTpLogradouroTJ
                    FROM    PessoaProcesso 
                            INNER JOIN Pessoa
                                ON  PessoaProcesso.cdPessoa = Pessoa.cdPessoa
                            LEFT JOIN Endereco 
								ON  Pessoa.cdPessoa = Endereco.cdPessoa
							LEFT JOIN Municipio 
								ON  Endereco.cdMunicipio = Municipio.cdMunicipio
							LEFT JOIN PosicaoLogradouro
								ON  Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio 
									AND Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro
									AND Endereco.nrSegmento = PosicaoLogradouro.nrSegmento
							LEFT JOIN Logradouro
								ON  PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio
									AND PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro
							LEFT JOIN Bairro 
								ON  PosicaoLogradouro.cdBairro = Bairro.cdBairro
									AND PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio
							LEFT JOIN TipoLogradouro
								ON  PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro
                    WHERE   PessoaProcesso.cdProcesso = {0}
                            AND PessoaProcesso.inTipoPessoa IN (2, 15)
                            AND (
								Endereco.inTipoEndereco IS NULL
								OR Endereco.inTipoEndereco = '1'
							)", Val(parcdProcesso))
        ' Keeps normal completion out of the handler below.
        Exit Sub

' If String.Format raised the error, the assignment never happened and glbReus still holds its
' previous text.
trata_erro:
        ' The cursor is reset first, so it is normal while supVerificaErro deals with the error.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume re-executes the statement that raised the error, here the String.Format.
                Resume
            Case 2
                ' Answer 2 clears the form through supLimpaForm with no form argument; any other
                ' answer just leaves the sub.
                Call supLimpaForm(Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Stores in glbTribDeb the query that totals the debts of the certificates linked to process
    ''' Val(parcdProcesso). It yields one row per certificate year and number, cadastro type and
    ''' number, debt year and tributo, ordered by tributo code. vlrTributo adds the four amounts of
    ''' each launch before summing, so a launch with any NULL amount adds nothing to it, while the
    ''' separate SUM columns still count its non-NULL parts. Launches whose tributo has no TRIBUTO
    ''' row for the certificate's cadastro type are dropped by the inner join.
    ''' </summary>
    Public Sub MontaSnapShotTributoDebito(parcdProcesso As String)
        ' Launches are read from XML_CDA, and only the Lancamento nodes of the last Versao count.
        ' Each amount is read as up to 15 characters of text and turned into a FLOAT by first
        ' removing '.' and then changing ',' to '.'. So "1.234,56" becomes "1234,56" and then
        ' 1234.56. Swapping the two REPLACE calls would strip the decimal point as well.
        On Error GoTo trata_erro

        ' Este sql monta o debito do ajuizamento ou do que obtiver o codigo solicitado
        glbTribDeb = String.Format(" SELECT		CERTIDAO_DIVIDA_ATIVA.ANO								AS dtAnoCertidao, 
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO							AS nrCertidao, 
                                    TIPOCADASTRO.naTipoCadastro								AS naTipoCadastro, 
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO					AS nrCadastro, 
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO				AS dtAnoDebito, 		
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO			AS cdTributo, 
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL)	AS vlrTributoOriginal,
                                    SUM(
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA
                                    )														AS vlrTributo,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS)		AS vlrJuro,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA)		AS vlrMulta,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO)	AS vlrCorrecao,				
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DESCRICAO_TRIBUTO		AS dsTributo, 
                                    TRIBUTO.naTributo										AS naTributo, 
                                    TRIBUTO.sgTributo										AS sgTributo, 
                                    TRIBUTO.cdTipoTributo									AS cdTipoTributo  
                        FROM		CERTIDAO_DIVIDA_ATIVA
                                    INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                        ON	CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                                    INNER JOIN PROCESSO
                                        ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                                    INNER JOIN TIPOCADASTRO	
                                        ON	TIPOCADASTRO.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO                        			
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
                                    INNER JOIN TRIBUTO
                                        ON	TRIBUTO.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                                            AND TRIBUTO.cdTributo = CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO
                        WHERE		PROCESSO.cdProcesso = {0}
                        GROUP BY	CERTIDAO_DIVIDA_ATIVA.ANO,
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO,
                                    TIPOCADASTRO.naTipoCadastro,
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO,
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO,
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO,
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DESCRICAO_TRIBUTO,
                                    TRIBUTO.naTributo, 
                                    TRIBUTO.sgTributo, 
                                    TRIBUTO.cdTipoTributo
                        ORDER BY	CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO", Val(parcdProcesso))
        ' As in MontaSnapshotReus, a failure in String.Format leaves glbTribDeb with its earlier
        ' text.
        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                ' The two query builders are the routines in this module that handle answer 2; the
                ' lookups below have no such case.
                Call supLimpaForm(Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Returns dsTipoAcao for the area and action-type pair, or "" when no row matches or the
    ''' recordset is not opened. Both codes pass through Val, so "07" and "7" find the same row.
    ''' </summary>
    Public Function ProcuraTipoAcao(PAREA As String, PTIPOACAO As String) As String
        On Error GoTo trata_erro

        ' Preset so that a missing row or a failed open returns an empty string rather than
        ' Nothing.
        ProcuraTipoAcao = ""

        ' glbSQL is shared by every lookup and is overwritten on each call, so after this call it
        ' holds this statement.
        glbSQL = "SELECT DSTIPOACAO FROM TIPOACAO WHERE CDAREA = " & Val(PAREA) & " AND CDTIPOACAO = " & Val(PTIPOACAO)
        ' Only -1 is treated as success, after which glbSnapShot holds the rows; any other value
        ' skips the read.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            ' Only the first row is read; further matching rows are ignored.
            If Not (glbSnapShot.EOF) Then ProcuraTipoAcao = CStr(glbSnapShot("dsTipoAcao").Value)
            ' Closed within the success branch, so glbSnapShot is released before the next lookup
            ' reuses it.
            glbSnapShot.Close()
        End If

        Exit Function

' Lookups reset the cursor and retry on answer 1. Any other answer falls past End Select and ends
' the function with its current value, normally "".
trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function

    ''' <summary>
    ''' Returns nmBairro for a bairro code within one municipality. Both keys are needed, because
    ''' the same bairro code can exist in several municipalities, as the Bairro join in
    ''' MontaSnapshotReus also assumes.
    ''' </summary>
    Public Function procuraBairro(PMUNICIPIO As String, PBairro As String) As String
        On Error GoTo trata_erro

        procuraBairro = ""

        glbSQL = "SELECT NMBAIRRO FROM BAIRRO WHERE CDMUNICIPIO = " & Val(PMUNICIPIO) & " AND CDBAIRRO = " & Val(PBairro)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then procuraBairro = CStr(glbSnapShot("nmBairro").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    ''' <summary>
    ''' Looks up dsVara by orgao and vara codes, with the same preset, first-row read and close as
    ''' ProcuraTipoAcao.
    ''' </summary>
    Public Function ProcuraVara(PORGAO As String, PVARA As String) As String
        On Error GoTo trata_erro

        ProcuraVara = ""

        glbSQL = "SELECT DSVARA FROM VARA WHERE CDORGAO = " & Val(PORGAO) & " AND CDVARA = " & Val(PVARA)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraVara = CStr(glbSnapShot("dsVara").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function

    ''' <summary>
    ''' Single-key lookup of dsTipoCustas. An empty or non-numeric argument becomes 0 through Val.
    ''' </summary>
    Public Function ProcuraTipoCustas(PTIPOCUSTAS As String) As String
        On Error GoTo trata_erro

        ProcuraTipoCustas = ""

        glbSQL = "SELECT DSTIPOCUSTAS FROM TIPOCUSTAS WHERE CDTIPOCUSTAS = " & Val(PTIPOCUSTAS)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraTipoCustas = CStr(glbSnapShot("dsTipoCustas").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    ''' <summary>
    ''' Returns naTipoCadastro, the same column MontaSnapShotTributoDebito takes from TIPOCADASTRO,
    ''' for one cadastro code.
    ''' </summary>
    Public Function ProcuraTipoCadastro(PTIPOCADASTRO As String) As String
        On Error GoTo trata_erro

        ProcuraTipoCadastro = ""

        glbSQL = "SELECT NATIPOCADASTRO FROM TIPOCADASTRO WHERE CDTIPOCADASTRO = " & Val(PTIPOCADASTRO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraTipoCadastro = CStr(glbSnapShot("naTipoCadastro").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    Public Function ProcuraTipoCompromisso(parTipoCompromisso As Short, parCompromisso As Short) As String
        'Rotina que recebe como parâmetro o tipo
        'de compromisso e o compromisso e retorna o respectivo dsCompromisso

        On Error GoTo trata_erro

        ProcuraTipoCompromisso = ""

        ' The parameters are Short, so Val only converts the number to text and back. A value of 3
        ' stays 3, and the two keys are appended across two statements.
        glbSQL = "SELECT dsCompromisso FROM Tipocompromisso WHERE cdTipoCompromisso = " & Val(parTipoCompromisso)
        glbSQL = glbSQL & " AND cdCompromisso = " & Val(parCompromisso)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraTipoCompromisso = CStr(glbSnapShot("dsCompromisso").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function

    Public Function ProcuraTipoTributo(PTIPOTRIBUTO As String) As String
        On Error GoTo trata_erro

        ProcuraTipoTributo = ""

        ' Unlike the other lookups, the key is text and does not pass through Val, so "07" and "7"
        ' are different keys. It is wrapped in double quotes, with each embedded quote doubled, so
        ' A"B becomes "A""B" inside the statement.
        glbSQL = "SELECT NATIPOTRIBUTO FROM TIPOTRIBUTO WHERE CDTIPOTRIBUTO = " & Chr(34) & Replace(PTIPOTRIBUTO, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraTipoTributo = CStr(glbSnapShot("naTipoTributo").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    Public Function ProcuraFase(PFASE As String) As String
        On Error GoTo trata_erro

        ProcuraFase = ""

        ' Single-key lookup of dsFase, following the shared lookup steps.
        glbSQL = "SELECT DSFASE FROM FASE WHERE CDFASE = " & Val(PFASE)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraFase = CStr(glbSnapShot("dsFase").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function

    ''' <summary>
    ''' The cadastro type comes first in the signature but is appended second in the SQL. Callers
    ''' pass (type, divida), and the function returns dsDividaReduz.
    ''' </summary>
    Public Function ProcuraDivida(PTPCADASTRO As String, PDIVIDA As String) As String
        On Error GoTo trata_erro

        ProcuraDivida = ""

        glbSQL = "SELECT DSDIVIDAREDUZ FROM DIVIDA WHERE CDDIVIDA = " & Val(PDIVIDA)
        glbSQL = glbSQL & " AND CDTIPOCADASTRO = " & Val(PTPCADASTRO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraDivida = CStr(glbSnapShot("dsDividaReduz").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    Public Function ProcuraTributo(PARTPCADASTRO As String, PTPTRIBUTO As String) As String
        On Error GoTo trata_erro

        ProcuraTributo = ""

        ' Keyed by cadastro type and tributo code, the same pair MontaSnapShotTributoDebito uses
        ' to join TRIBUTO, but this lookup returns dsTributo.
        glbSQL = "SELECT DSTRIBUTO FROM Tributo WHERE CDTIPOCADASTRO = " & Val(PARTPCADASTRO)
        glbSQL = glbSQL & " AND CDTRIBUTO = " & Val(PTPTRIBUTO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraTributo = CStr(glbSnapShot("dsTributo").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    Public Function ProcuraOrgao(PORGAO As String) As String
        On Error GoTo trata_erro

        ProcuraOrgao = ""

        ' Single-key lookup of dsOrgao, the parent key that ProcuraVara also requires.
        glbSQL = "SELECT DSORGAO FROM ORGAO WHERE CDORGAO = " & Val(PORGAO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraOrgao = CStr(glbSnapShot("dsOrgao").Value)
            glbSnapShot.Close()
        End If

        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function


    Public Function ProcuraAssunto(PAREA As String, PTIPOACAO As String, PASSUNTO As String) As String
        On Error GoTo trata_erro

        ProcuraAssunto = ""

        ' Three keys are needed: the area and action-type pair used by ProcuraTipoAcao, plus the
        ' subject code, all converted with Val.
        glbSQL = "SELECT DSASSUNTO FROM ASSUNTO WHERE CDAREA = " & Val(PAREA)
        glbSQL = glbSQL & " AND CDTIPOACAO = " & Val(PTIPOACAO)
        glbSQL = glbSQL & " AND CDASSUNTO = " & Val(PASSUNTO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not (glbSnapShot.EOF) Then ProcuraAssunto = CStr(glbSnapShot("dsAssunto").Value)
            glbSnapShot.Close()
        End If

        ' Normal exit before the handler, which behaves as in the other lookups.
        Exit Function

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
        End Select
    End Function

End Module
