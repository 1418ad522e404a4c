' Holds four unrelated helpers that work through globals rather than parameters alone.
' MontaSnapShotDebitoCertidao only builds SQL text into glbDebCert, and running it is left to the
' caller. funProxCodArquivo runs a query through supCreateRecordset and reads the result from
' glbSnapShot. funValidaemail checks the shape of an e-mail string, and FunAlteraParaPadrao sets
' the Windows default printer, keeping the name of the current one in GlbnmImpressoraPadrao. Every
' routine with a TrataErro handler resets the mouse pointer there and lets supVerificaErro choose
' between retrying the failing line (1) and clearing the form (2).
Imports LannoLia
Imports VBLibrary

Partial Module modPCPROJET

    ''' <summary>
    ''' Monta Snap Shot de Débitos da Certidão de Divida Ativa
    ''' </summary>
    ''' <param name="parcdProcesso"></param>
    Public Sub MontaSnapShotDebitoCertidao(ByVal parcdProcesso As String)

        ' The query below groups each certificate's entries by certificate, register and entry
        ' details. The inner subquery reads the entries from the XML of the last Versao node only.
        ' Money values arrive as text such as "1.234,56". Removing "." gives "1234,56", and
        ' turning "," into "." gives "1234.56", which is then cast to FLOAT. VlrParcela adds
        ' principal, interest, correction and fine for each row before summing.
        On Error GoTo TrataErro

        ''''' SNAPSHOT que armazena todas as informações da cada certidão de divida ativa
        glbDebCert = " SELECT		CERTIDAO_DIVIDA_ATIVA.ANO								AS dtAnoCertidao, 
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO							AS nrCertidao, 
                                    TIPOCADASTRO.naTipoCadastro								AS naTipoCadastro, 
                                    CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO					    AS cdTipoCadastro,
                                    CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO					AS nrCadastro,
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO				AS dtAnoDebito,
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_INSCRICAO			AS dtInscricao, 
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_LANCAMENTO		AS dtLancamento, 
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_LIVRO			AS nrLivro, 
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_FOLHA			AS nrFolha, 
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_INSCRICAO		AS nrInscricao, 			
                                    CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_VENCIMENTO		AS dtVencimento, 
                                    PROCESSO.dtDistribuicao									AS dtAjuizamento,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL)	AS VlrParcelaOriginal,
                                    SUM(
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO +
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA
                                    )														AS VlrParcela,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS)		AS VlrJuroParcela,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA)		AS VlrMultaParcela,
                                    SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO)	AS VlrCorrecaoParcela						
                        FROM		CERTIDAO_DIVIDA_ATIVA
                                    INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                        ON	CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                                    INNER JOIN PROCESSO
                                        ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO                        			
                                    INNER JOIN TIPOCADASTRO
                                        ON	TIPOCADASTRO.CDTIPOCADASTRO = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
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
                                        ON	CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID "


        ' Val reads the leading number of the text, so "12abc" filters on process 12. Empty or
        ' non-numeric text gives 0, adds no WHERE clause, and the query then covers the
        ' certificates of every process.
        If Val(parcdProcesso) > 0 Then
            glbDebCert += String.Format(" WHERE   PROCESSO.CDPROCESSO = {0}",
                                         Val(parcdProcesso))
        End If


        ' The filter must be added before this GROUP BY and ORDER BY text, because SQL needs the
        ' WHERE clause ahead of grouping.
        glbDebCert += "    GROUP BY	CERTIDAO_DIVIDA_ATIVA.ANO,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO, 
                                        TIPOCADASTRO.NATIPOCADASTRO, 
                                        CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO, 
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO,			
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_INSCRICAO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_LANCAMENTO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_LIVRO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_FOLHA, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_INSCRICAO,			
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_VENCIMENTO, 			
                                        PROCESSO.DTDISTRIBUICAO
                            ORDER BY	CERTIDAO_DIVIDA_ATIVA.ANO,
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO, 
                                        CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO, 
                                        CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO,
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_INSCRICAO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_LIVRO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_FOLHA,		
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_INSCRICAO, 
                                        CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_VENCIMENTO, 
                                        PROCESSO.dtDistribuicao"
        ' On success only the query text in glbDebCert changes, and nothing is run against the
        ' database here.
        Exit Sub

TrataErro:
        ' The handler restores the default cursor before asking the user or the error routine what
        ' to do next.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume runs the failing statement again, so a result of 1 can loop for as long
                ' as the error repeats and the choice is repeated.
                Resume
            Case 2
                supLimpaForm()
        End Select

    End Sub

    Public Function funProxCodArquivo() As Integer

        On Error GoTo TrataErro

        Dim strSelect As String

        strSelect = "Select Max(cdArquivo) as MaxcdArquivoa from TipoArquivo"

        ' The default of 1 stays when MAX returns NULL on an empty table. With a highest cdArquivo
        ' of 7, the result is 8.
        funProxCodArquivo = 1

        ' A return value above zero is treated as failure, and raising 32000 sends control to
        ' TrataErro.
        If supCreateRecordset(strSelect, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' glbSnapShot is the recordset just opened by supCreateRecordset, so this read must come
        ' after that call.
        If Not IsNull(glbSnapShot("MaxcdArquivoa")) Then
            funProxCodArquivo = glbSnapShot("MaxcdArquivoa").Value + 1
        End If

        glbSnapShot.Close()

        Exit Function

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm()
        End Select
        ' Reached when the error is not retried, so callers receive 0 as the failure value instead
        ' of a code.
        funProxCodArquivo = 0

    End Function

    ''' <summary>
    ''' Returns -1 for an accepted address and 0 for a rejected one, checking rules in order and
    ''' stopping at the first that fails.
    ''' </summary>
    Public Function funValidaemail(ByVal parEmail As String) As Short

        Dim strdscarac As String
        Dim intcont As Short

        strdscarac = ""

        parEmail = Trim(parEmail)

        ' Addresses are trimmed first, and anything under 8 characters is rejected.
        If VB6Methods.Len6(parEmail) < 8 Then
            funValidaemail = 0
            Exit Function
        End If

        If InStr(parEmail, "@") = 0 Then
            funValidaemail = 0
            Exit Function
        End If

        ' Searching again from just after the first "@" rejects any address that contains a second
        ' "@".
        If InStr(InStr(parEmail, "@") + 1, parEmail, "@") Then
            funValidaemail = 0
            Exit Function
        End If

        If InStr(parEmail, ".") = 0 Then
            funValidaemail = 0
            Exit Function
        End If

        ' Only the first "@" and the first "." are compared with the first and last positions.
        If InStr(parEmail, "@") = 1 Or InStr(parEmail, "@") = VB6Methods.Len6(parEmail) Or InStr(parEmail, ".") = 1 Or InStr(parEmail, ".") = VB6Methods.Len6(parEmail) Then
            funValidaemail = 0
            Exit Function
        End If

        For intcont = 1 To VB6Methods.Len6(parEmail)
            strdscarac = Mid(parEmail, intcont, 1)
            ' Letters a to z in either case, digits, "@", ".", "-" and "_" are accepted, and any
            ' other character rejects the address.
            If Not (LCase(strdscarac) Like "[a-z]" Or strdscarac = "@" Or strdscarac = "." Or strdscarac = "-" Or strdscarac = "_" Or VB6Methods.IsNumeric6(strdscarac)) Then
                funValidaemail = 0
                Exit Function
            End If
        Next

        intcont = 0

        ' From here on, runtime errors are skipped instead of reaching a handler.
        On Error Resume Next

        strdscarac = Right(parEmail, 4)

        If InStr(strdscarac, ".") = 0 Then
        Else
            If Left(strdscarac, 1) = "." Then
                strdscarac = Right(strdscarac, 3)
            End If
            If Left(Right(strdscarac, 3), 1) = "." Then
                strdscarac = Right(strdscarac, 2)
            End If
            If Left(Right(strdscarac, 2), 1) = "." Then
                strdscarac = Right(strdscarac, 1)
            End If
            If VB6Methods.Len6(strdscarac) < 2 Then
                funValidaemail = 0
                Exit Function
            End If
        End If

        If VB6Methods.Len6(strdscarac) > 3 Then
            funValidaemail = 0
            Exit Function
        End If

        ' -1 is the Visual Basic True value, so callers may test the result as a Boolean.
        funValidaemail = -1

    End Function

    Public Function FunAlteraParaPadrao(ByVal parNomeImpressora As String) As Boolean

        On Error GoTo TrataErro

        FunAlteraParaPadrao = False
        Dim blnResult As Boolean

        ' The current default printer name is fetched into GlbnmImpressoraPadrao, and failure is
        ' reported to the user before returning False.
        blnResult = supNomeImpressoraPadrao(GlbnmImpressoraPadrao)
        If Not blnResult Then
            supSMsgBox("Não Consegui Encontrar Impressora Padrão do Windows", vbOKOnly + vbCritical)
            Exit Function
        Else
            ' If the requested printer is already the default, the function returns True without
            ' changing anything.
            If GlbnmImpressoraPadrao = parNomeImpressora Then
                FunAlteraParaPadrao = True
                Exit Function
            End If
            ' Returns True only when the switch succeeds. Otherwise the user is shown a message
            ' and the function returns False.
            blnResult = supTornaImpressoraPadrao(parNomeImpressora)
            If Not blnResult Then
                supSMsgBox("Não Consegui Alterar para Padrão a Impressora requisitada", vbOKOnly + vbCritical)
                Exit Function
            Else
                FunAlteraParaPadrao = True
            End If
        End If

        Exit Function

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm()
        End Select

    End Function

End Module
