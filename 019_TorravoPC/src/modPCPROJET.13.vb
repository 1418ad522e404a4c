' Builds the SQL for two certificate snapshots, and runs small lookups and one schema change, all
' through the shared glbSQL text. The two MontaSnapshot subs only leave their query in glbSQL, so
' the caller must run it before any other method here overwrites that variable. The lookups and
' the schema change each build a statement and pass it to supCreateRecordset, treating a result of
' -1 as success. After a successful open, each lookup reads glbSnapShot and then closes it. Every
' method sends runtime errors to supVerificaErro, where a result of 1 retries the failing
' statement.
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports System.Text.RegularExpressions
Imports DRAVIREL.Integracao.Proxies
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCPROJET
    ''' <summary>
    ''' Builds one row per group of Lancamento entries from the last Versao in the certificate's
    ''' XML_CDA. Rows are grouped by debt year, inscription data, due and launch dates and the
    ''' process distribution date, so entries that differ only in tax code are summed together.
    ''' Because of the INNER JOINs, a certificate with no CERTIDAO_DIVIDA_ATIVA_PROCESSO row gives
    ''' no rows. Amounts drop '.' and then turn ',' into '.', so "1.234,56" becomes 1234.56. An
    ''' entry with any missing amount has a NULL total, so it adds nothing to vlrParcela but still
    ''' adds its other amounts to the separate sums.
    ''' </summary>
    Sub MontaSnapshot_CDA_DEBITOCERTIDAO(ParAnoCertidao As Short,
                                         ParNrCertidao As Integer)


        ' On error, a result of 1 from supVerificaErro resumes at the failing statement and 2
        ' clears the form. Any other result just ends the Sub.
        On Error GoTo TrataErro

        ' Only fills glbSQL; the caller runs it. The year and number are numeric parameters, so
        ' String.Format places them as plain numbers.
        glbSQL = String.Format("SELECT	CERTIDAO_DIVIDA_ATIVA.ANO							    AS dtAnoCertidao, 
                            CERTIDAO_DIVIDA_ATIVA.NUMERO						    AS nrCertidao, 
                            TipoCadastro.naTipoCadastro							    AS naTipoCadastro,
                            CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO				    AS nrCadastro, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO			    AS dtAnoDebito, 		
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_INSCRICAO		    AS dtInscricao, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_LIVRO		    AS nrLivro, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_FOLHA		    AS nrFolha,  
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_INSCRICAO	    AS nrInscricao, 	
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_VENCIMENTO	    AS dtVencimento,  		
                            SUM(
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO
                            )														AS vlrParcela,
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL)	AS vlrParcelaOriginal,  
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS)		AS vlrJuroParcela,  
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO)	AS vlrCorrecaoParcela,  
                            SUM(CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA)		AS vlrMultaParcela ,  		
                            PROCESSO.dtDistribuicao									AS dtAjuizamento,         
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_LANCAMENTO		AS dtLancamento
                    FROM	CERTIDAO_DIVIDA_ATIVA        
                            INNER JOIN TIPOCADASTRO
                                ON	TIPOCADASTRO.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                ON	CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                            INNER JOIN PROCESSO
                                ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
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
                    WHERE		CERTIDAO_DIVIDA_ATIVA.ANO = {0}
                                AND CERTIDAO_DIVIDA_ATIVA.NUMERO = {1}
                    GROUP BY	CERTIDAO_DIVIDA_ATIVA.ANO, 
                                CERTIDAO_DIVIDA_ATIVA.NUMERO, 
                                TipoCadastro.naTipoCadastro,  
                                CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO, 
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO, 			
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_INSCRICAO, 
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_LIVRO,  
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_FOLHA, 
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.NUMERO_INSCRICAO, 			
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_VENCIMENTO, 
                                PROCESSO.dtDistribuicao,            
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DATA_LANCAMENTO", ParAnoCertidao, ParNrCertidao)

        Exit Sub
' Reached only through On Error GoTo, because the Exit Sub above keeps the normal path out of it.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Resume re-runs the statement that failed, so the retry repeats for as long as the check
        ' keeps returning 1.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            ' After the form is cleared the Sub returns with glbSQL as it was when the error
            ' happened, so the caller may find an older query in it.
            Case 2 : supLimpaForm(Nothing)
        End Select
    End Sub
    ''' <summary>
    ''' Lists each Lancamento of the certificate's last XML version with its tax code, the TRIBUTO
    ''' name, abbreviation and type, and its four amounts. VLRTRIBUTO adds the four amounts per row:
    ''' principal 100, juros 10, multa 5 and correcao 2.5 give 117.5. Under SQL rules VLRTRIBUTO is
    ''' NULL when any one amount is missing, while the separate amount columns still show the ones
    ''' present.
    ''' </summary>
    Sub MontaSnapshot_CDA_TRIBUTO(ParAnoCertidao As Short,
                                  ParNrCertidao As Integer)

        On Error GoTo TrataErro

        ' No grouping here: one row per Lancamento. The INNER JOIN to TRIBUTO drops any Lancamento
        ' whose tax code has no TRIBUTO row for the certificate's cadastro type.
        glbSQL = String.Format("SELECT	CERTIDAO_DIVIDA_ATIVA.ANO							AS DTANOCERTIDAO, 
                            CERTIDAO_DIVIDA_ATIVA.NUMERO						AS NRCERTIDAO, 
                            TIPOCADASTRO.NATIPOCADASTRO, 
                            CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO				AS NRCADASTRO, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ANO_DEBITO			AS DTANODEBITO,
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO		AS CDTRIBUTO, 		
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.DESCRICAO_TRIBUTO	AS DSTRIBUTO, 
                            TRIBUTO.NATRIBUTO, 
                            TRIBUTO.SGTRIBUTO, 
                            TRIBUTO.CDTIPOTRIBUTO								AS TPTRIBUTO,  
                            (
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO +
                                CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA		
                            )													AS VLRTRIBUTO, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_ORIGINAL		AS VLRTRIBUTOORIGINAL, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_JUROS		AS VLRJURO,  
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_CORRECAO		AS VLRCORRECAO, 
                            CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.VALOR_MULTA		AS VLRMULTA
                    FROM	CERTIDAO_DIVIDA_ATIVA        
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
                                    ON	CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                                INNER JOIN TRIBUTO
                                    ON	TRIBUTO.CDTIPOCADASTRO = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO
                                        AND TRIBUTO.CDTRIBUTO = CERTIDAO_DIVIDA_ATIVA_LANCAMENTO.CODIGO_TRIBUTO				
                    WHERE	CERTIDAO_DIVIDA_ATIVA.ANO = {0}
                            AND CERTIDAO_DIVIDA_ATIVA.NUMERO = {1}", ParAnoCertidao, ParNrCertidao)

        Exit Sub
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the e-mail of one ORGAO row by its numeric code. A missing row and a failed open
    ''' both give an empty string rather than raising an error.
    ''' </summary>
    Public Function ProcuraEmailOrgao(PORGAO As String) As String

        On Error GoTo TrataErro
        ' Stays empty when the query fails, finds no row or the field holds "Null".
        ProcuraEmailOrgao = ""
        ' Val keeps only the leading numeric part of the text: "12abc" becomes 12 and "abc"
        ' becomes 0. Only a number reaches the SQL.
        glbSQL = "Select DSEMAIL FROM ORGAO WHERE CDORGAO = " & Val(PORGAO)
        ' glbSQL is overwritten here, so any snapshot query built earlier and not yet run is lost.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            ' EOF is tested first and AndAlso short-circuits, so the field is never read when no
            ' row came back.
            If Not glbSnapShot.EOF AndAlso glbSnapShot("dsemail").Value <> "Null" Then
                ProcuraEmailOrgao = glbSnapShot("dsEmail").Value
            End If
            ' Closed only after a successful open, whether or not a row came back.
            glbSnapShot.Close()
        End If
        Exit Function
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Unlike the snapshot subs, a result of 2 does not clear the form. Any result other than 1
        ' returns the value already assigned, which is "" unless the failure came after the e-mail
        ' was read, for example in Close.
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Needs both codes to match one VARA row. A blank PVARA becomes 0 through Val, so "5" and ""
    ''' search for CDORGAO = 5 And CDVARA = 0.
    ''' </summary>
    Public Function ProcuraEmailVara(PORGAO As String, PVARA As String) As String

        On Error GoTo TrataErro
        ProcuraEmailVara = ""
        ' Both codes go through Val, so each condition compares against a number.
        glbSQL = "Select DSEMAIL FROM VARA WHERE CDORGAO = " & Val(PORGAO)
        glbSQL = glbSQL & " And CDVARA = " & Val(PVARA)
        ' Uses the same -1 test as the ORGAO lookup. If several rows match, only the e-mail of the
        ' first row returned is used.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not glbSnapShot.EOF AndAlso glbSnapShot("dsemail").Value <> "Null" Then
                ProcuraEmailVara = glbSnapShot("dsEmail").Value
            End If
            glbSnapShot.Close()
        End If
        Exit Function
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Follows the same lookup pattern as ProcuraEmailOrgao but reads DSHOMEPAGE. The result is ""
    ''' when no row is found or the field reads as the text "Null".
    ''' </summary>
    Public Function ProcuraHomePageOrgao(PORGAO As String) As String

        On Error GoTo TrataErro
        ProcuraHomePageOrgao = ""
        glbSQL = "Select DSHOMEPAGE FROM ORGAO WHERE CDORGAO = " & Val(PORGAO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not glbSnapShot.EOF AndAlso glbSnapShot("dshomepage").Value <> "Null" Then
                ProcuraHomePageOrgao = glbSnapShot("dsHomePage").Value
            End If
            glbSnapShot.Close()
        End If
        Exit Function
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Turns the nrInstancia number of one ORGAO row into a label. For example, 2 gives "2ª
    ''' Instância", 7 gives "Instância Especial", and no row gives "".
    ''' </summary>
    Public Function ProcuraInstancia(PORGAO As String) As String

        On Error GoTo TrataErro
        ProcuraInstancia = ""
        ' Only 1, 2 and 3 map to ordinal instance labels. Any other stored value gives "Instância
        ' Especial".
        glbSQL = "Select nrInstancia FROM ORGAO WHERE CDORGAO = " & Val(PORGAO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            ' Only the presence of a row is checked here. Unlike the e-mail lookups, the number is
            ' read with no test against the text "Null".
            If Not glbSnapShot.EOF Then
                If glbSnapShot("nrInstancia").Value = 1 Then
                    ProcuraInstancia = "1ª Instância"
                ElseIf glbSnapShot("nrInstancia").Value = 2 Then
                    ProcuraInstancia = "2ª Instância"
                ElseIf glbSnapShot("nrInstancia").Value = 3 Then
                    ProcuraInstancia = "3ª Instância"
                Else
                    ProcuraInstancia = "Instância Especial"
                End If
            End If
            glbSnapShot.Close()
        Else
            ' A failed open goes to the same handler as a runtime error.
            GoTo TrataErro
        End If
        Exit Function
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' As in the other lookups, a result of 1 retries and any other result returns the label
        ' assigned so far, which is "" if the error came before the comparisons.
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Returns 0 on failure and True on success. Stored in a Short, True becomes -1.
    ''' </summary>
    Function funAlteraBase5020301() As Short

        On Error GoTo TrataErro

        ' Set before any work, so every path that ends in the handler returns 0.
        funAlteraBase5020301 = 0

        'Tabela de processo
        glbSQL = "ALTER TABLE Processo ADD COLUMN nrRetornoTJ Long"
        ' Not is bitwise, so the step passes only when the call returns -1 (True). Any other
        ' result goes to the handler.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo TrataErro
        ' Sets the new column to Null explicitly on every existing row before the change is
        ' reported as successful.
        glbSQL = "UPDATE Processo Set nrRetornoTJ = Null"
        ' Runs only after the ALTER succeeded, because the earlier GoTo skips it on failure.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo TrataErro

        ' Reached only if both statements succeeded. A failure after the ALTER leaves the column
        ' added while the function still returns 0.
        funAlteraBase5020301 = True
        ' Keeps the success path from falling into the handler below.
        Exit Function

TrataErro:
        ' Restores the pointer before the error check, so it does not stay set from the failed
        ' work.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            ' After the form is cleared, control falls to Exit Function with the result still 0.
            Case 2 : supLimpaForm(Nothing)
        End Select
        ' Any result from supVerificaErro other than 1 ends here, returning the 0 set at the
        ' start.
        Exit Function

    End Function

End Module
