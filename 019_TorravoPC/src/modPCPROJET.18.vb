' Builds SQL SELECT text for report snapshots of one process or a range or list of processes,
' covering their debt certificates, principal defendants and process details. Nothing here runs a
' query: each sub only stores its text in a shared global for other code to execute. Codes are
' passed through Val before being written into the text. MontaSnapshotProcessos calls
' MontaSnapshotProcesso and then rewrites that result's range clause into an IN list built by
' ListaCodigosProcesso. MontaSnapshotCDA and MontaSnapshotProcesso both write glbProcesso, so the
' text from one must be used before the other is called.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VisualBasic6_Support
Imports LannoLia

Partial Module modPCPROJET

    ''' <summary>
    ''' Builds, without running it, the query that pairs each debt certificate of one process with
    ''' each principal defendant of person type 2, and stores it in glbCadastroCertProc.
    ''' parcdProcesso goes through Val, so "123" is written as 123 and text with no leading digits
    ''' is written as 0. A process with two certificates and two such defendants gives four rows. In
    ''' those rows the XML-derived columns repeat for both defendants of a certificate, while the
    ''' PESSOA columns differ. The INNER JOIN to TipoCadastro drops any certificate whose
    ''' TIPO_CADASTRO has no match.
    ''' </summary>
    Sub MontaSnapshotCadastroCertidaoProcesso(parcdProcesso As String)

        ' Any runtime error jumps to Trata_Erro. The body only formats a string, so if an error
        ' occurs, glbCadastroCertProc keeps whatever value it held before.
        On Error GoTo Trata_Erro

        ' One Endereco row per defendant is taken, type '1' first, and a defendant with none
        ' still keeps the certificates. Address text comes from the last Versao in the certificate XML, not from
        ' Endereco. nmLogradouro and naLogradouro read the same XML node. Under DISTINCT, any
        ' ORDER BY column must also be in the select list.
        glbCadastroCertProc = String.Format("SELECT	DISTINCT 		
                                        TIPOCADASTRO.naTipoCadastro																									AS naTipoCadastro,
                                        CERTIDAO_DIVIDA_ATIVA.ANO																									AS dtAnoCertidao,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO																								AS nrCertidao,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO																						AS nrCadastro,
                                        MUNICIPIO.cdMunicipio																										AS cdMunicipio,
                                        ENDERECO.cdLogradouro																										AS cdLogradouro,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/PartePassiva/Pessoa/NomeRazaoSocial)[1]', 'varchar(max)')		AS nmProprietRazao,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/PartePassiva/Pessoa/CpfCnpj/*)[1]', 'varchar(max)')			AS nrCnpjCpf,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Numero)[1]', 'varchar(max)')                  AS nrImovel,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Complemento)[1]', 'varchar(max)')             AS dsComplEndereco,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Municipio)[1]', 'varchar(max)')               AS nmMunicipio,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Uf)[1]', 'varchar(max)')          			AS sgUf,
                                        MUNICIPIO.cdMunicipioTJ																										AS cdMunicipioTJ,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Logradouro)[1]', 'varchar(max)')              AS nmLogradouro, 
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Logradouro)[1]', 'varchar(max)')	            AS naLogradouro,
                                        CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao[last()]/EnderecoCadastro/Bairro)[1]', 'varchar(max)')		            AS nmBairro,
                                        PESSOA.naPessoa																												AS naPessoa,  
                                        PESSOA.nmPessoa																												AS nmPessoa,
                                        CERTIDAO_DIVIDA_ATIVA.DATA_ATUALIZACAO																						AS dtEmissao, 
                                        PESSOA.cdPessoa																												AS cdPessoa,
                                        PESSOA.inNaturezaJuridica																									AS inNaturezaJuridica, 
                                        PESSOA.nrCnpjCpf																											AS XX_nrCpfCgc,    
                                        PESSOA.dtNascimento																											AS dtNascimento, 
                                        PESSOA.nrInscricaoEstadual																									AS nrInscricaoEstadual  
                                FROM	CERTIDAO_DIVIDA_ATIVA
                                        INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                            ON	CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                                        INNER JOIN PROCESSO	
                                            ON	PROCESSO.cdProcesso = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                                        INNER JOIN PessoaProcesso
                                            ON	PessoaProcesso.cdProcesso = PROCESSO.cdProcesso				
                                        INNER JOIN PESSOA 
                                            ON	PESSOA.cdPessoa = PessoaProcesso.cdPessoa
                                        OUTER APPLY (SELECT TOP 1 E.cdMunicipio, E.cdLogradouro FROM Endereco E
                                                WHERE E.cdPessoa = PESSOA.cdPessoa
                                                ORDER BY IIF(E.inTipoEndereco = '1', 0, 1), E.cdMunicipio, E.cdLogradouro) AS Endereco
                                        LEFT OUTER JOIN Municipio  
                                            ON	Municipio.cdMunicipio = Endereco.cdMunicipio
                                        LEFT OUTER JOIN Logradouro
                                            ON	Logradouro.cdLogradouro = Endereco.cdLogradouro
                                                AND Logradouro.cdMunicipio = Endereco.cdMunicipio
                                        INNER JOIN TipoCadastro  
                                            ON	TipoCadastro.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                                WHERE	PROCESSO.cdProcesso = {0}
                                        AND PessoaProcesso.inPrincipalPessoa = 'S'
                                        AND PessoaProcesso.inTipoPessoa = 2
                                ORDER BY	CERTIDAO_DIVIDA_ATIVA.ANO,
                                            CERTIDAO_DIVIDA_ATIVA.NUMERO", Val(parcdProcesso))

        ' Keeps the normal path from falling through into the handler below.
        Exit Sub
Trata_Erro:
        ' The cursor is reset to the default pointer before supVerificaErro decides how to
        ' continue.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Return value 1 retries, 2 clears the form through supLimpaForm(Nothing), and any other
        ' value falls through to End Sub without rebuilding the global.
        Select Case supVerificaErro(Err)
            ' Resume reruns the exact statement that raised the error, so the same statement is
            ' retried each time supVerificaErro returns 1.
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select

    End Sub


    ''' <summary>
    ''' Builds the certificate list for one process into glbCertidao. Rows come through
    ''' CERTIDAO_DIVIDA_ATIVA_PESSOA, so each certificate appears once per linked person who is also
    ''' a principal party of the process. Unlike the cadastro query, there is no inTipoPessoa filter
    ''' and no DISTINCT. A person with two principal PessoaProcesso rows in the process therefore
    ''' repeats the certificate. DTEMISSAO is taken from DATA_GERACAO here, whereas
    ''' glbCadastroCertProc takes dtEmissao from DATA_ATUALIZACAO.
    ''' </summary>
    Sub MontaSnapshotCertidao(parcdProcesso As String)

        On Error GoTo Trata_Erro

        ' Amounts in the XML use dot thousands separators and comma decimals. The XML is therefore
        ' cast to text, stripped of every '.', given '.' in place of ',', and cast back before
        ' summing as float. For example, "1.234,56" becomes "1234.56". VLCORRIGIDO sums every
        ' child of Valores: with Principal 100, Juros 10, Multa 5 and Correcao 3 as the only
        ' children, it is 118, while VLORIGINAL is 100. An empty node set sums to 0.
        glbCertidao = String.Format("    SELECT		CERTIDAO_DIVIDA_ATIVA.ANO				AS DTANOCERTIDAO,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO			AS NRCERTIDAO,
                                        PESSOA.CDPESSOA							AS CDPESSOA,
                                        CERTIDAO_DIVIDA_ATIVA.DATA_GERACAO		AS DTEMISSAO,
                                        PROCESSO.CDPROCESSO						AS CDPROCESSO,
                                        PESSOA.NMPESSOA							AS NMPESSOA,
                                        PESSOA.NAPESSOA							AS NAPESSOA,
                                        PESSOA.INNATUREZAJURIDICA				AS INNATUREZAJURIDICA,
                                        PESSOA.DTNASCIMENTO						AS DTNASCIMENTO,
                                        PESSOA.NRCNPJCPF						AS XX_NRCPFCGC,
                                        PESSOA.NRINSCRICAOESTADUAL				AS NRINSCRICAOESTADUAL,			
                                        CAST(REPLACE(REPLACE(CAST(XML_CDA AS nvarchar(max)),'.',''), ',','.') as xml).value('sum(/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento/Valores/Principal/Valor)', 'float')	AS VLORIGINAL,
                                        CAST(REPLACE(REPLACE(CAST(XML_CDA AS nvarchar(max)),'.',''), ',','.') as xml).value('sum(/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento/Valores/*/Valor)', 'float')			AS VLCORRIGIDO,
                                        CAST(REPLACE(REPLACE(CAST(XML_CDA AS nvarchar(max)),'.',''), ',','.') as xml).value('sum(/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento/Valores/Juros/Valor)', 'float')		AS VLJURO,
                                        CAST(REPLACE(REPLACE(CAST(XML_CDA AS nvarchar(max)),'.',''), ',','.') as xml).value('sum(/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento/Valores/Multa/Valor)', 'float')		AS VLMULTA,
                                        CAST(REPLACE(REPLACE(CAST(XML_CDA AS nvarchar(max)),'.',''), ',','.') as xml).value('sum(/CDAe/Dados/Versao[last()]/Lancamentos/Lancamento/Valores/Correcao/Valor)', 'float')	AS VLCORRECAO
                            FROM		CERTIDAO_DIVIDA_ATIVA			
                                        INNER JOIN CERTIDAO_DIVIDA_ATIVA_PESSOA
                                            ON	CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID		
                                        INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                            ON  CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                                        INNER JOIN PROCESSO
                                            ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                                        INNER JOIN PESSOA
                                            ON	PESSOA.CDPESSOA = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_PESSOA_CDPESSOA		
                                        INNER JOIN PESSOAPROCESSO
                                            ON	PESSOAPROCESSO.CDPESSOA = PESSOA.CDPESSOA
                                                AND PESSOAPROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                                                AND PESSOAPROCESSO.INPRINCIPALPESSOA = 'S'
                            WHERE		PROCESSO.CDPROCESSO = {0}
                            ORDER  BY	CERTIDAO_DIVIDA_ATIVA.ANO,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO ", Val(parcdProcesso))


        ' Skips the handler on success.
        Exit Sub
Trata_Erro:
        ' Same recovery as the other builders: the pointer is reset, then supVerificaErro chooses
        ' retry (1), form clear (2) or plain exit.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select


    End Sub

    ''' <summary>
    ''' Builds the principal-defendant query into glbReuPrinc, with one row per defendant per
    ''' Endereco row of type '1' or NULL. A defendant with two such addresses therefore appears
    ''' twice, and no ORDER BY fixes the row order. PosicaoLogradouro must match on municipality,
    ''' street and nrSegmento together, and a NULL nrSegmento matches nothing. Logradouro, Bairro
    ''' and TipoLogradouro hang from PosicaoLogradouro, so they are all NULL whenever it misses. In
    ''' that case inLocalExtra = 'N' yields NULL street, district and CEP. naLogradouro always comes
    ''' from Logradouro, whatever inLocalExtra holds.
    ''' </summary>
    Sub MontaSnapshotReuPrincipal(parcdProcesso As String)

        ' An error during formatting leaves glbReuPrinc unchanged and goes to the shared handler.
        On Error GoTo Trata_Erro

        ' Endereco is a LEFT JOIN whose ON clause keeps only type '1' or NULL-type rows, so a
        ' defendant with no such row is kept with empty address. Person types 2 and 15 are both accepted
        ' here, unlike the certificate queries, which use 2. When inLocalExtra is 'N', street,
        ' district and CEP come from the street tables. Any other value, including NULL, uses
        ' the free-text fields on Endereco.
        glbReuPrinc = String.Format("SELECT  PessoaProcesso.cdProcesso, 
                                PessoaProcesso.inTipoPessoa, 
                                PessoaProcesso.inPrincipalPessoa, 
                                PessoaProcesso.cdPessoa,
                                Pessoa.nmPessoa, 
                                Pessoa.naPessoa, 
                                Pessoa.inNaturezaJuridica, 
                                Pessoa.nrCnpjCpf AS XX_nrCpfCgc, 
                                Pessoa.dtNascimento, 
                                Pessoa.nrInscricaoEstadual, 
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
                                        AND (
                                            Endereco.inTipoEndereco IS NULL
                                            OR Endereco.inTipoEndereco = '1'
                                        )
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
                                AND PessoaProcesso.inPrincipalPessoa = 'S'", Val(parcdProcesso))

        ' Skips the handler on success.
        Exit Sub
Trata_Erro:
        ' Resets the pointer, then retries, clears the form or exits according to supVerificaErro.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select


    End Sub

    ''' <summary>
    ''' Builds a range query over the Certidao table into glbProcesso. It overwrites any text that
    ''' MontaSnapshotProcesso left there. The bounds are Integers, so they are written as plain
    ''' digits with no Val step.
    ''' </summary>
    Sub MontaSnapshotCDA(ParProcessoInicial As Integer, ParProcessoFinal As Integer)

        ' Errors during concatenation leave glbProcesso unchanged and go to the handler.
        On Error GoTo Trata_Erro

        ' Grouping by every selected column and no aggregate makes GROUP BY act as a DISTINCT over
        ' these five columns.
        glbProcesso = "SELECT dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, cdProcesso"
        glbProcesso = glbProcesso & " FROM Certidao"
        ' BETWEEN includes both bounds, so 5 and 5 selects process 5 only. A start greater than
        ' the end, such as 9 and 3, matches no row.
        glbProcesso = glbProcesso & " WHERE cdProcesso BETWEEN " & ParProcessoInicial & " AND " & ParProcessoFinal
        glbProcesso = glbProcesso & " GROUP BY dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, cdProcesso"
        ' Sorting is by certificate year and number only, so rows with the same certificate have
        ' no set order among themselves.
        glbProcesso = glbProcesso & " ORDER BY dtAnoCertidao, nrCertidao"

        ' Skips the handler on success.
        Exit Sub
Trata_Erro:
        ' Resets the pointer, then follows supVerificaErro: 1 retries, 2 clears the form, anything
        ' else exits.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Builds the process detail query into glbProcesso in three parts: a fixed SELECT ending in
    ''' WHERE, filter fragments chosen from the parameters, then GROUP BY and ORDER BY. Each branch
    ''' that can follow WHERE writes a condition with no leading AND, so the later fragments can all
    ''' start with AND. Every fragment begins with spaces, which keep tokens apart when the pieces
    ''' are joined without line breaks.
    ''' </summary>
    Sub MontaSnapshotProcesso(ParProcessoInicial As String, ParProcessoFinal As String, ParNrEnvio As String, parcdOrgao As String, ParCdVara As String, ParSituacaoProcesso As String, Optional ParinNrDistribuicao As Boolean = False)

        ' An error while building leaves glbProcesso only partly rebuilt if it occurs after the
        ' first assignment.
        On Error GoTo Trata_Erro

        ' The certificates column is a correlated subquery. For example, certificates N1/A1 and
        ' N2/A2 produce ",N1/A1,N2/A2", and STUFF then removes the leading comma. COALESCE turns a
        ' process with no certificate into a single space, and the final cast keeps at most 100
        ' characters. The LEFT JOIN to Custas gives one row per cost entry, which GROUP BY folds
        ' back into one row, with a NULL sum when there are none. Orgao is reached through Vara,
        ' so a missing Vara also empties the Orgao columns. A code outside a CASE list gives NULL.
        glbProcesso = "    SELECT  CAST( COALESCE(STUFF((
		                                SELECT DISTINCT ',' + CAST(CERTIDAO_DIVIDA_ATIVA.NUMERO AS VARCHAR) + '/' + CAST(CERTIDAO_DIVIDA_ATIVA.ANO AS varchar) 
		                                FROM CERTIDAO_DIVIDA_ATIVA
		                                INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
					                                ON  CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID							
		                                WHERE PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO		
	                                FOR XML PATH('')), 1, 1, ''),' ') AS VARCHAR(100) ) AS certidoes,
                                    Processo.cdProcesso, 
                                    Processo.nrDistribuicao, 
                                    Processo.dtInclusao,
                                    Processo.dtDistribuicao, 
                                    Processo.vlCausa, 
                                    Orgao.cdOrgao,
                                    Orgao.dsOrgao,  
                                    Vara.cdVara, 
                                    Vara.dsVara, 
                                    Fase.cdFase, 
                                    Fase.dsFase, 
                                    Processo.cdArea, 
                                    Processo.cdTipoAcao, 
                                    Processo.cdAssunto, 
                                    Area.dsArea, 
                                    TipoAcao.dsTipoAcao, 
                                    Assunto.dsAssunto, 
                                    CASE
                                        WHEN Orgao.nrInstancia = '1' THEN '1ª Instância'
                                        WHEN Orgao.nrInstancia = '2' THEN '2ª Instância'
                                        WHEN Orgao.nrInstancia = '3' THEN '3ª Instância'
                                        WHEN Orgao.nrInstancia = '4' THEN 'Instância Especial'
                                    END AS nrInstancia, 
                                    CASE
                                        WHEN Processo.inNatureza = 'A' THEN 'Administrativo'
                                        WHEN Processo.inNatureza = 'J' THEN 'Judicial'
                                    END AS inNatureza, 
                                    CASE
                                        WHEN Processo.inTipoProcedimento = '1' THEN 'Cautelar'
                                        WHEN Processo.inTipoProcedimento = '2' THEN 'Especial'
                                        WHEN Processo.inTipoProcedimento = '3' THEN 'Ordinário'
                                        WHEN Processo.inTipoProcedimento = '4' THEN 'Rito Sumário'
                                    END AS inTipoProcedimento, 
                                    CASE
                                        WHEN Processo.inSituacaoProcesso = 'A' THEN 'Ativo' 
                                        WHEN Processo.inSituacaoProcesso = 'B' THEN 'Baixado'
                                    END AS inSituacaoProcesso, 
                                    Processo.nrFolhas, 
                                    Processo.nrVolumes, 
                                    Processo.nrPasta, 
                                    Processo.vlSucumbenciaCalculado, 
                                    Processo.vlSucumbenciaRecebido, 
                                    SUM(Custas.vldasCustas) AS SomaDasCustasProcesso,
                                    CAST(Processo.dsObservacao AS VARCHAR) as dsObservacao
                            FROM    Processo 
                                    INNER JOIN Assunto 
                                        ON  Processo.cdAssunto = Assunto.cdAssunto
                                            AND Processo.cdTipoAcao = Assunto.cdTipoAcao
                                            AND Processo.cdArea = Assunto.cdArea
                                    INNER JOIN TipoAcao 
                                        ON  Assunto.cdTipoAcao = TipoAcao.cdTipoAcao
                                            AND Assunto.cdArea = TipoAcao.cdArea
                                    INNER JOIN Area 
                                        ON  TipoAcao.cdArea = Area.cdArea
                                    LEFT JOIN Vara 
                                        ON  Processo.cdOrgao = Vara.cdOrgao 
                                            AND Processo.cdVara = Vara.cdVara
                                    LEFT JOIN Orgao 
                                        ON  Vara.cdOrgao = Orgao.cdOrgao
                                    LEFT JOIN Fase 
                                        ON  Processo.cdFase = Fase.cdFase 
                                    LEFT JOIN Custas 
                                        ON  Processo.cdProcesso = Custas.cdProcesso  
                            WHERE   "

        ' A positive filing batch switches the filter to that batch's rows with INREJEITADOTJ =
        ' 'N'. The process range then becomes optional.
        If Val(ParNrEnvio) > 0 Then

            ' This condition sits directly after WHERE, so it has no leading AND.
            glbProcesso = glbProcesso & String.Format("       Processo.cdEnvio = {0}
                                    AND Processo.INREJEITADOTJ = 'N'", Val(ParNrEnvio))

            ' Within a batch, the range is added only when both bounds are nonzero. For example,
            ' batch "5" with bounds "0" and "0" returns all of batch 5, and "-1" and "-1" still
            ' writes the range.
            If Val(ParProcessoInicial) <> 0 And Val(ParProcessoFinal) <> 0 Then

                glbProcesso = glbProcesso & String.Format("   AND Processo.cdProcesso BETWEEN {0} AND {1} ",
                      Val(ParProcessoInicial), Val(ParProcessoFinal))
            End If

        Else

            ' Without a batch, the range is always written, even when it is empty: bounds "0" and
            ' "0" give BETWEEN 0 AND 0.
            glbProcesso = glbProcesso & String.Format("       Processo.cdProcesso BETWEEN {0} AND {1} ",
                      Val(ParProcessoInicial), Val(ParProcessoFinal))

        End If

        ' Court body and vara filter only together. If either one is zero or not numeric, neither
        ' filter is added.
        If Val(parcdOrgao) > 0 And Val(ParCdVara) > 0 Then

            glbProcesso = glbProcesso & String.Format("       AND Processo.cdOrgao = {0}
                                    AND Processo.cdVara = {1}", Val(parcdOrgao), Val(ParCdVara))

        End If

        ' Only the exact texts "Ativos" and "Baixados" add a status filter. Any other value, such
        ' as an empty string, keeps processes of every status.
        If ParSituacaoProcesso = "Ativos" Then

            glbProcesso = glbProcesso & "       AND Processo.inSituacaoProcesso = 'A'"

        ElseIf ParSituacaoProcesso = "Baixados" Then

            glbProcesso = glbProcesso & "       AND Processo.inSituacaoProcesso = 'B'"

        End If

        ' When set, keeps only judicial processes that already have a distribution number.
        If ParinNrDistribuicao = True Then

            glbProcesso = glbProcesso & "       AND Processo.nrDistribuicao IS NOT NULL
                                    AND Processo.inNatureza = 'J' "


        End If

        ' Every non-aggregated select column must appear here. The dsObservacao CAST is repeated
        ' exactly as selected, so changing one without the other makes the statement invalid. A
        ' CAST to VARCHAR with no length keeps 30 characters.
        glbProcesso = glbProcesso & " GROUP BY  Processo.cdProcesso, 
                                    Processo.nrDistribuicao, 
                                    Processo.dtInclusao, 
                                    Processo.dtDistribuicao, 
                                    Processo.vlCausa, 
                                    Orgao.cdOrgao, 
                                    Orgao.dsOrgao, 
                                    Vara.cdVara, 
                                    Vara.dsVara, 
                                    Fase.cdFase, 
                                    Fase.dsFase, 
                                    Processo.cdArea, 
                                    Processo.cdTipoAcao, 
                                    Processo.cdAssunto, 
                                    Area.dsArea, 
                                    TipoAcao.dsTipoAcao, 
                                    Assunto.dsAssunto, 
                                    Orgao.nrInstancia, 
                                    Processo.inNatureza, 
                                    Processo.inTipoProcedimento, 
                                    Processo.inSituacaoProcesso, 
                                    Processo.nrFolhas, 
                                    Processo.nrVolumes, 
                                    Processo.nrPasta, 
                                    Processo.vlSucumbenciaCalculado, 
                                    Processo.vlSucumbenciaRecebido, 
                                    CAST(Processo.dsObservacao AS VARCHAR)
                        ORDER BY    Processo.cdProcesso"

        ' Skips the handler on success.
        Exit Sub
Trata_Erro:
        ' Resets the pointer, then acts on supVerificaErro as the other builders do.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select


    End Sub

    ''' <summary>
    ''' Builds the same process query as MontaSnapshotProcesso, but restricted to a comma-separated
    ''' list of codes instead of a range. For example, ParProcessos "12, 7" yields
    ''' "Processo.cdProcesso IN ( 12, 7 ) ". The batch, court, status and distribution filters are
    ''' passed on unchanged. This sub has no error handler of its own, so an error in the Replace
    ''' goes to the caller.
    ''' </summary>
    Sub MontaSnapshotProcessos(ParProcessos As String, ParNrEnvio As String, parcdOrgao As String, ParCdVara As String, ParSituacaoProcesso As String, Optional ParinNrDistribuicao As Boolean = False)

        ' Passing "-1" for both bounds writes the fixed BETWEEN -1 AND -1 text that the next line
        ' looks for, with a filing batch or without one (nonzero bounds are written in both cases).
        MontaSnapshotProcesso("-1", "-1", ParNrEnvio, parcdOrgao, ParCdVara, ParSituacaoProcesso, ParinNrDistribuicao)

        ' This Replace depends on the exact text written with both bounds at -1,
        ' "Processo.cdProcesso BETWEEN -1 AND -1", so any change to that spacing or wording
        ' stops the swap. A Nothing or empty list gives "IN (  )".
        glbProcesso = glbProcesso.Replace("Processo.cdProcesso BETWEEN -1 AND -1", "Processo.cdProcesso IN ( " & ListaCodigosProcesso(ParProcessos) & " ) ")


    End Sub

    ''' <summary>
    ''' Turns a comma-separated text into a numeric list for an SQL IN clause, with each item passed
    ''' through Val. For example, "12, 7,,abc" splits into "12", " 7", "" and "abc". The blank item
    ''' is skipped, Val ignores the leading space, and "abc" becomes 0, which gives "12, 7, 0".
    ''' </summary>
    Private Function ListaCodigosProcesso(parLista As String) As String

        ' A Nothing list gives an empty string instead of failing on Split.
        If parLista Is Nothing Then Return ""

        Dim codigos As New System.Collections.Generic.List(Of String)
        For Each item As String In parLista.Split(","c)
            ' Items that are empty or only spaces, such as the one between two adjacent commas,
            ' are skipped rather than turned into 0.
            If item.Trim() <> "" Then
                ' Invariant culture keeps a '.' decimal separator, so "3.5" is written as 3.5 and
                ' never as 3,5, which would add an extra IN item.
                codigos.Add(Val(item).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next

        ' Items are joined with ", ". A list whose items are all blank gives an empty string.
        Return String.Join(", ", codigos)

    End Function

End Module
