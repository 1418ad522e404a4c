' Runs a one-time schema and data update. It renames a document type and rewrites the user-facing
' labels of queries and their fields in FD_FormataQuery and FD_FormataCampoQuery. It adds new
' field rows, creates and fills a TipoPessoa lookup table, and makes PessoaProcesso.inTipoPessoa a
' non-null SMALLINT bound to it by a foreign key. It also renames cdTipoCadastro field entries.
' Each statement is built into the shared glbSQL and run through supCreateRecordset with
' glbDatabase, glbDataBaseODBC and glbPlataforma, and any False return jumps to the single error
' label. glbPlataforma picks dialect-specific SQL in two places, and the TipoPessoa table, its
' rows, the column rebuild and the foreign key must run in that order.
Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Proxies
Imports LannoLia
Imports VisualBasic6_Support
Partial Module modPCPROJET

    ''' <summary>
    ''' Returns True once every statement has run. If the error handler is reached and does not
    ''' resume, execution falls through to End Function, so the function returns the Boolean
    ''' default, False. Each step assumes the target rows, tables and columns are in the state this
    ''' update expects, so it is meant to run once against a base that has not yet received these
    ''' changes.
    ''' </summary>
    Public Function funAlteraBase5040100() As Boolean

        ' Both real runtime errors and explicit GoTo jumps after a failed supCreateRecordset call
        ' land on the same handler, so one exit path covers all failures.
        On Error GoTo funAlteraBase5040100_Erro
        ' Shared loop counter for every block. Besides choosing the label in each Select Case, its
        ' value is written into the SQL as nrQuery or nrCampo, so a loop's bounds decide which
        ' rows are touched.
        Dim itmX As Short
        Dim nmCampo As String = String.Empty
        ' Used only by the second loop, where the step number and the target field number differ.
        Dim nrCampo As Short
        Dim nmNovoCampo As String = String.Empty
        ' Numeric code copied into the tpCampo column of inserted field rows. It is set only in
        ' the insert loops and keeps its last value between them.
        Dim tpNovoCampo As Short
        ' Holds the description for each TipoPessoa row. Its loop index becomes the row's key.
        Dim dsTipoPessoa As String = String.Empty


        ' Only the row with cdTipoDocumento '002' gets the new description; other document types
        ' are left as they are.
        glbSQL = " UPDATE  FD_TipoDocumento " & vbCrLf & _
                 "                    SET     dsTipoDocumento = 'Documentos Intermediários'" & vbCrLf & _
                 "                    WHERE   cdTipoDocumento = '002'"
        ' Pattern used for every statement: when supCreateRecordset reports failure, control jumps
        ' to the error label, so later steps never run on a partly failed base.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro


        ' Relabels queries 3 through 11 in FD_FormataQuery; queries 1 and 2 keep their current
        ' dsQueryUsuario. Example: itmX 5 gives UPDATE FD_FormataQuery SET dsQueryUsuario =
        ' 'Cadastro do Imóvel ou Estabelecimento' WHERE nrQuery = 5.
        For itmX = 3 To 11
            Select Case itmX
                Case 3
                    nmNovoCampo = "Débitos da Certidão"
                Case 4
                    nmNovoCampo = "Tributos do Débito"
                Case 5
                    nmNovoCampo = "Cadastro do Imóvel ou Estabelecimento"
                Case 6
                    nmNovoCampo = "Pessoas - Autores do Processo"
                Case 7
                    nmNovoCampo = "Pessoas - Autor Principal do Processo"
                Case 8
                    nmNovoCampo = "Pessoas - Réus do Processo"
                Case 9
                    nmNovoCampo = "Pessoas - Réu Principal do Processo"
                Case 10
                    nmNovoCampo = "Pessoas - Advogados do Processo (Cliente)"
                Case 11
                    nmNovoCampo = "Pessoas - Advogado Principal do Processo (Cliente)"
            End Select
            ' String.Format puts the label between quotes as text and inserts itmX as a bare
            ' number, so nrQuery is compared numerically.
            glbSQL = String.Format(" UPDATE  FD_FormataQuery " & vbCrLf & _
                                   "                        SET     dsQueryUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE nrQuery = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        Next itmX

      
        ' The step number only picks a pair of values; the field actually updated is nrCampo, not
        ' itmX. Example: step 4 sets nrCampo 1 and writes 'Código do Processo' to query 1, field
        ' 1. Each step is an independent UPDATE, so the order of steps does not affect the result.
        For itmX = 1 To 7
            Select Case itmX
                Case 1
                    nrCampo = 10
                    nmNovoCampo = "Fase do Processo - Código"
                Case 2
                    nrCampo = 5
                    nmNovoCampo = "Vara - Código"
                Case 3
                    nrCampo = 3
                    nmNovoCampo = "Órgão - Código"
                Case 4
                    nrCampo = 1
                    nmNovoCampo = "Código do Processo"
                Case 5
                    nrCampo = 11
                    nmNovoCampo = "Fase do Processo - Descrição"
                Case 6
                    nrCampo = 6
                    nmNovoCampo = "Vara - Descrição"
                Case 7
                    nrCampo = 4
                    nmNovoCampo = "Órgão - Descrição"
            End Select
            ' Always targets query 1; only the field number and label come from the Select above.
            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 1" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, nrCampo)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        Next


        ' Adds eleven new fields, numbered 20 to 30, to query 1. Here itmX serves both as the
        ' Select key and as the nrCampo value inserted, so the case numbers must stay equal to the
        ' field numbers wanted.
        For itmX = 20 To 30
            Select Case itmX
                Case 20
                    nmCampo = "nrInstancia"
                    nmNovoCampo = "Órgão - Nível (Instância)"
                    tpNovoCampo = 3
                Case 21
                    nmCampo = "inNatureza"
                    nmNovoCampo = "Natureza do Processo"
                    tpNovoCampo = 10
                Case 22
                    nmCampo = "inTipoProcedimento"
                    nmNovoCampo = "Procedimento do Processo"
                    tpNovoCampo = 10
                Case 23
                    nmCampo = "inSituacaoProcesso"
                    nmNovoCampo = "Situação do Processo"
                    tpNovoCampo = 10
                Case 24
                    nmCampo = "nrFolhas"
                    nmNovoCampo = "Folhas"
                    tpNovoCampo = 3
                Case 25
                    nmCampo = "nrVolumes"
                    nmNovoCampo = "Volumes"
                    tpNovoCampo = 3
                Case 26
                    nmCampo = "nrPasta"
                    nmNovoCampo = "Pasta"
                    tpNovoCampo = 10
                Case 27
                    nmCampo = "vlSucumbenciaCalculado"
                    nmNovoCampo = "Valor da Sucumbência Calculado"
                    tpNovoCampo = 5
                Case 28
                    nmCampo = "vlSucumbenciaRecebido"
                    nmNovoCampo = "Valor da Sucumbência Recebido"
                    tpNovoCampo = 5
                Case 29
                    nmCampo = "vldasCustas"
                    nmNovoCampo = "Valor das Custas"
                    tpNovoCampo = 5
                Case 30
                    nmCampo = "dsObservacao"
                    nmNovoCampo = "Observações do Processo"
                    tpNovoCampo = 10
            End Select
            ' Example: itmX 27 inserts nrQuery 1, nrCampo 27, nmCampo 'vlSucumbenciaCalculado',
            ' dsCampoUsuario 'Valor da Sucumbência Calculado' and tpCampo 5. nmCampo and the label
            ' are quoted as text, while the field number and tpCampo are inserted as numbers.
            glbSQL = String.Format(" INSERT INTO FD_FORMATACAMPOQUERY (" & vbCrLf & _
                                   "                            nrQuery, " & vbCrLf & _
                                   "                            nrCampo, " & vbCrLf & _
                                   "                            nmCampo, " & vbCrLf & _
                                   "                            dsCampoUsuario," & vbCrLf & _
                                   "                            tpCampo" & vbCrLf & _
                                   "                        ) VALUES (" & vbCrLf & _
                                   "                            1," & vbCrLf & _
                                   "                            {0}," & vbCrLf & _
                                   "                            '{1}'," & vbCrLf & _
                                   "                            '{2}'," & vbCrLf & _
                                   "                             {3}" & vbCrLf & _
                                   "                        )", itmX, nmCampo, nmNovoCampo, tpNovoCampo)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        'Certidao
        For itmX = 2 To 10

            ' Relabels fields 2 to 10 of query 2. Field 1 is not touched. There is no case for 9,
            ' so on that pass nmNovoCampo would still hold the label set for 8.
            Select Case itmX
                Case 2
                    nmNovoCampo = "Número da Certidão"
                Case 3
                    nmNovoCampo = "Data de Emissão da Certidão"
                Case 4
                    nmNovoCampo = "Titular da Certidão - Código"
                Case 5
                    nmNovoCampo = "Titular da Certidão - Nome"
                Case 6
                    nmNovoCampo = "Titular da Certidão - Nome Reduzido"
                Case 7
                    nmNovoCampo = "Natureza Jurídica do Titular da Certidão"
                Case 8
                    nmNovoCampo = "CPF/CNPJ do Titular da Certidão"
                Case 10
                    nmNovoCampo = "Inscrição Estadual do Titular da Certidão"
            End Select

            ' Skips field 9 so it keeps its existing label instead of receiving the leftover text
            ' from field 8.
            If itmX <> 9 Then

                glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                       "                            SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                       "                            WHERE   nrQuery = 2" & vbCrLf & _
                                       "                                    AND nrCampo = {1}", nmNovoCampo, itmX)
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
            End If

        Next

        'Debito

        For itmX = 2 To 17

            ' Relabels fields 2 to 17 of query 3. Every value in the range has a case, so no guard
            ' is needed here.
            Select Case itmX

                Case 2
                    nmNovoCampo = "Número da Certidão"
                Case 3
                    nmNovoCampo = "Cadastro - Tipo"
                Case 4
                    nmNovoCampo = "Cadastro - Número"
                Case 5
                    nmNovoCampo = "Ano do Débito"
                Case 6
                    nmNovoCampo = "Dívida - Código"
                Case 7
                    nmNovoCampo = "Dívida - Descrição"
                Case 8
                    nmNovoCampo = "Dívida - Descrição Reduzida"
                Case 9
                    nmNovoCampo = "Dívida - Descrição Abreviada"
                Case 10
                    nmNovoCampo = "Subdívida - Código"
                Case 11
                    nmNovoCampo = "Número da Parcela"
                Case 12
                    nmNovoCampo = "Data de Inscrição do Débito"
                Case 13
                    nmNovoCampo = "Número do Livro da Inscrição"
                Case 14
                    nmNovoCampo = "Número da Folha da Inscrição"
                Case 15
                    nmNovoCampo = "Número da Inscrição"
                Case 16
                    nmNovoCampo = "Quantidade de Parcelas do Débito"
                Case 17
                    nmNovoCampo = "Data de Vencimento do Débito"
            End Select


            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 3" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        ' Appends two new fields to query 3 as numbers 23 and 24, after the relabelled range.
        ' Fields 18 to 22 are neither updated nor inserted by this function. Example: itmX 23
        ' inserts nmCampo 'dtAjuizamento' with tpCampo 8.
        For itmX = 23 To 24

            Select Case itmX
                Case 23
                    nmCampo = "dtAjuizamento"
                    nmNovoCampo = "Data de Ajuizamento do Débito"
                    tpNovoCampo = 8
                Case 24
                    nmCampo = "nrDigitoCadastro"
                    nmNovoCampo = "Cadastro - Dígito"
                    tpNovoCampo = 3
            End Select

            ' Same column layout as the query 1 insert, but nrQuery is fixed at 3.
            glbSQL = String.Format(" INSERT INTO FD_FormataCampoQuery (" & vbCrLf & _
                                   "                            nrQuery, " & vbCrLf & _
                                   "                            nrCampo, " & vbCrLf & _
                                   "                            nmCampo, " & vbCrLf & _
                                   "                            dsCampoUsuario, " & vbCrLf & _
                                   "                            tpCampo" & vbCrLf & _
                                   "                        ) VALUES (" & vbCrLf & _
                                   "                            3," & vbCrLf & _
                                   "                            {0}, " & vbCrLf & _
                                   "                            '{1}'," & vbCrLf & _
                                   "                            '{2}'," & vbCrLf & _
                                   "                            {3}" & vbCrLf & _
                                   "                        )", itmX, nmCampo, nmNovoCampo, tpNovoCampo)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        'Tributo

        'Update campos ja criados
        For itmX = 2 To 15

            ' Relabels fields 2 to 15 of query 4. Fields 2 to 11 receive the same labels as the
            ' matching fields of query 3, and 12 to 15 receive tax-specific labels.
            Select Case itmX

                Case 2
                    nmNovoCampo = "Número da Certidão"
                Case 3
                    nmNovoCampo = "Cadastro - Tipo"
                Case 4
                    nmNovoCampo = "Cadastro - Número"
                Case 5
                    nmNovoCampo = "Ano do Débito"
                Case 6
                    nmNovoCampo = "Dívida - Código"
                Case 7
                    nmNovoCampo = "Dívida - Descrição"
                Case 8
                    nmNovoCampo = "Dívida - Descrição Reduzida"
                Case 9
                    nmNovoCampo = "Dívida - Descrição Abreviada"
                Case 10
                    nmNovoCampo = "Subdívida - Código"
                Case 11
                    nmNovoCampo = "Número da Parcela"
                Case 12
                    nmNovoCampo = "Tributo - Código"
                Case 13
                    nmNovoCampo = "Tributo - Descrição"
                Case 14
                    nmNovoCampo = "Tributo - Descrição Reduzida"
                Case 15
                    nmNovoCampo = "Tributo - Descrição Abreviada"
            End Select

            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 4" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        'Cadastra novo campo
        glbSQL = " INSERT INTO FD_FormataCampoQuery (" & vbCrLf & _
                 "                        nrQuery, " & vbCrLf & _
                 "                        nrCampo, " & vbCrLf & _
                 "                        nmCampo, " & vbCrLf & _
                 "                        dsCampoUsuario, " & vbCrLf & _
                 "                        tpCampo" & vbCrLf & _
                 "                    ) VALUES (" & vbCrLf & _
                 "                        4," & vbCrLf & _
                 "                        22," & vbCrLf & _
                 "                        'nrDigitoCadastro'," & vbCrLf & _
                 "                        'Cadastro - Dígito', " & vbCrLf & _
                 "                        3" & vbCrLf & _
                 "                    )"
        ' Adds the nrDigitoCadastro field to query 4 as field 22. The same field name went into
        ' query 3 as field 24 and goes into query 5 as field 29, so the number differs per query.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        'Imovel
        For itmX = 1 To 28

            ' Relabels all 28 existing fields of query 5, from 1 to 28. Each value has a case, so
            ' every pass writes a label of its own.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Cadastro - Tipo"
                Case 2
                    nmNovoCampo = "Cadastro - Número"
                Case 3
                    nmNovoCampo = "Município - Código"
                Case 4
                    nmNovoCampo = "Município - Descrição"
                Case 5
                    nmNovoCampo = "UF do Município - Sigla"
                Case 6
                    nmNovoCampo = "Município - Código TJ"
                Case 7
                    nmNovoCampo = "Logradouro - Código"
                Case 8
                    nmNovoCampo = "Logradouro - Descrição"
                Case 9
                    nmNovoCampo = "Logradouro - Descrição Reduzida"
                Case 10
                    nmNovoCampo = "Bairro - Código"
                Case 11
                    nmNovoCampo = "Bairro - Descrição"
                Case 12
                    nmNovoCampo = "Nome do Proprietário"
                Case 13
                    nmNovoCampo = "Nome do Proprietário (Complemento do Nome)"
                Case 14
                    nmNovoCampo = "CPF/CNPJ do Cadastro"
                Case 15
                    nmNovoCampo = "Número do Imóvel"
                Case 16
                    nmNovoCampo = "Cadastro - Situação"
                Case 17
                    nmNovoCampo = "Complemento do Endereço"
                Case 18
                    nmNovoCampo = "Estabelecimento - Data de Encerramento"
                Case 19
                    nmNovoCampo = "Estabelecimento - Data de Abertura"
                Case 20
                    nmNovoCampo = "Estabelecimento - Inscrição Estadual"
                Case 21
                    nmNovoCampo = "Estabelecimento - CRC do Contador"
                Case 22
                    nmNovoCampo = "Estabelecimento - Tipo de Empresa"
                Case 23
                    nmNovoCampo = "Imobiliário - Número da Zona"
                Case 24
                    nmNovoCampo = "Imobiliário - Número do Quadrante"
                Case 25
                    nmNovoCampo = "Imobiliário - Número do Setor"
                Case 26
                    nmNovoCampo = "Imobiliário - Número da Unidade"
                Case 27
                    nmNovoCampo = "Imobiliário - Número da Quadra"
                Case 28
                    nmNovoCampo = "Imobiliário - Número do Lote"
            End Select

            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 5  " & vbCrLf & _
                                   "                        AND     nrCampo = {1}", nmNovoCampo, itmX)
            ' The new field for query 5 is inserted only after this loop, so it is never
            ' relabelled here.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro


        Next


        'Cadastra novo campo
        glbSQL = " INSERT INTO FD_FormataCampoQuery (" & vbCrLf & _
                 "                        nrQuery, " & vbCrLf & _
                 "                        nrCampo, " & vbCrLf & _
                 "                        nmCampo, " & vbCrLf & _
                 "                        dsCampoUsuario, " & vbCrLf & _
                 "                        tpCampo" & vbCrLf & _
                 "                    ) VALUES (" & vbCrLf & _
                 "                        5," & vbCrLf & _
                 "                        29," & vbCrLf & _
                 "                        'nrDigitoCadastro'," & vbCrLf & _
                 "                        'Cadastro - Dígito'," & vbCrLf & _
                 "                        3" & vbCrLf & _
                 "                    )"
        ' Inserts field 29 into query 5, one past the last relabelled field, with the same name,
        ' label and tpCampo as the digit field added to queries 3 and 4.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro


        'Autores

        For itmX = 1 To 6
            ' Relabels fields 1 to 6 of query 6. Field 2 is the S/N flag marking the main author
            ' among the listed authors.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Autor - Código"
                Case 2
                    nmNovoCampo = "Indicador de Autor Principal (S/N)"
                Case 3
                    nmNovoCampo = "Autor - Nome"
                Case 4
                    nmNovoCampo = "Autor - Nome Reduzido"
                Case 5
                    nmNovoCampo = "Natureza Jurídica do Autor (F/J)"
                Case 6
                    nmNovoCampo = "CPF/CNPJ do Autor"
            End Select

            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 6" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        'Autor Principal

        For itmX = 1 To 25

            ' Relabels fields 1 to 25 of query 7. There is no case for 6, so on that pass
            ' nmNovoCampo still holds the label set for 5.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Autor Principal - Código"
                Case 2
                    nmNovoCampo = "Autor Principal - Nome"
                Case 3
                    nmNovoCampo = "Autor Principal - Nome Reduzido"
                Case 4
                    nmNovoCampo = "Natureza Jurídica do Autor Principal (F/J)"
                Case 5
                    nmNovoCampo = "CPF/CNPJ do Autor Principal"
                Case 7
                    nmNovoCampo = "Inscrição Estadual do Autor Principal"
                Case 8
                    nmNovoCampo = "Município - Código"
                Case 9
                    nmNovoCampo = "Município - Nome"
                Case 10
                    nmNovoCampo = "UF do Município - Sigla"
                Case 11
                    nmNovoCampo = "Município - Código TJ"
                Case 12
                    nmNovoCampo = "Logradouro - Código"
                Case 13
                    nmNovoCampo = "Logradouro - Descrição"
                Case 14
                    nmNovoCampo = "Logradouro - Descrição Reduzida"
                Case 15
                    nmNovoCampo = "Segmento do Logradouro - Número"
                Case 16
                    nmNovoCampo = "Segmento do Logradouro - Descrição"
                Case 17
                    nmNovoCampo = "CEP - Código de Endereçamento Postal"
                Case 18
                    nmNovoCampo = "Tipo de Logradouro - Código"
                Case 19
                    nmNovoCampo = "Tipo de Logradouro - Descrição"
                Case 20
                    nmNovoCampo = "Tipo de Logradouro - Descrição Reduzida"
                Case 21
                    nmNovoCampo = "Tipo de Logradouro - Código TJ"
                Case 22
                    nmNovoCampo = "Complemento do Endereço"
                Case 23
                    nmNovoCampo = "Número do Endereço"
                Case 24
                    nmNovoCampo = "Bairro - Código"
                Case 25
                    nmNovoCampo = "Bairro - Descrição"
            End Select

            ' Leaves field 6 of query 7 with its current label rather than copying the CPF/CNPJ
            ' text into it.
            If itmX <> 6 Then
                glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                       "                            SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                       "                            WHERE   nrQuery = 7" & vbCrLf & _
                                       "                                    AND nrCampo = {1}", nmNovoCampo, itmX)
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
            End If

        Next

        'Réu
        For itmX = 1 To 6
            ' Relabels fields 1 to 6 of query 8 with the same layout as the author fields of query
            ' 6.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Réu - Código"
                Case 2
                    nmNovoCampo = "Indicador de Réu Principal (S/N)"
                Case 3
                    nmNovoCampo = "Réu - Nome"
                Case 4
                    nmNovoCampo = "Réu - Nome Reduzido"
                Case 5
                    nmNovoCampo = "Natureza Jurídica do Réu (F/J)"
                Case 6
                    nmNovoCampo = "CPF/CNPJ do Réu"
            End Select

            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 8" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next

        'Réu Principal
        For itmX = 1 To 25
            ' Relabels fields 1 to 25 of query 9. Unlike queries 7 and 11, field 6 has a case here
            ' (birth date), so all 25 fields are written and no guard is used.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Réu Principal - Código"
                Case 2
                    nmNovoCampo = "Réu Principal - Nome"
                Case 3
                    nmNovoCampo = "Réu Principal - Nome Reduzido"
                Case 4
                    nmNovoCampo = "Natureza Jurídica do Réu Principal (F/J)"
                Case 5
                    nmNovoCampo = "CPF/CNPJ do Réu Principal"
                Case 6
                    nmNovoCampo = "Data de Nascimento do Réu Principal"
                Case 7
                    nmNovoCampo = "Inscrição Estadual do Réu Principal"
                Case 8
                    nmNovoCampo = "Município - Código"
                Case 9
                    nmNovoCampo = "Município - Nome"
                Case 10
                    nmNovoCampo = "UF do Município - Sigla"
                Case 11
                    nmNovoCampo = "Município - Código TJ"
                Case 12
                    nmNovoCampo = "Logradouro - Código"
                Case 13
                    nmNovoCampo = "Logradouro - Descrição"
                Case 14
                    nmNovoCampo = "Logradouro - Descrição Reduzida"
                Case 15
                    nmNovoCampo = "Segmento do Logradouro - Número"
                Case 16
                    nmNovoCampo = "Segmento do Logradouro - Descrição"
                Case 17
                    nmNovoCampo = "CEP - Código de Endereçamento Postal"
                Case 18
                    nmNovoCampo = "Tipo de Logradouro - Código"
                Case 19
                    nmNovoCampo = "Tipo de Logradouro - Descrição"
                Case 20
                    nmNovoCampo = "Tipo de Logradouro - Descrição Reduzida"
                Case 21
                    nmNovoCampo = "Tipo de Logradouro - Código TJ"
                Case 22
                    nmNovoCampo = "Complemento do Endereço"
                Case 23
                    nmNovoCampo = "Número do Endereço"
                Case 24
                    nmNovoCampo = "Bairro - Código"
                Case 25
                    nmNovoCampo = "Bairro - Descrição"
            End Select

            ' Each pass writes exactly one row, query 9 and field itmX, with that pass's label.
            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                           "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                           "                        WHERE   nrQuery = 9" & vbCrLf & _
                          "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next


        'Advogados
        For itmX = 1 To 8

            ' Relabels fields 1 to 8 of query 10. Fields 7 and 8 add the OAB number and state to
            ' the six-field layout used for authors and defendants.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Advogado - Código"
                Case 2
                    nmNovoCampo = "Indicador de Advogado Principal (S/N)"
                Case 3
                    nmNovoCampo = "Advogado - Nome"
                Case 4
                    nmNovoCampo = "Advogado - Nome Reduzido"
                Case 5
                    nmNovoCampo = "Natureza Jurídica do Advogado (F/J)"
                Case 6
                    nmNovoCampo = "CPF/CNPJ do Advogado"
                Case 7
                    nmNovoCampo = "OAB - Número"
                Case 8
                    nmNovoCampo = "OAB - UF (sigla)"
            End Select

            glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                   "                        SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                   "                        WHERE   nrQuery = 10" & vbCrLf & _
                                   "                                AND nrCampo = {1}", nmNovoCampo, itmX)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Next


        'Advogado Principal


        For itmX = 1 To 27

            ' Relabels fields 1 to 27 of query 11. There is no case for 6, and 26 and 27 carry the
            ' OAB data beyond the 25 address-related fields of queries 7 and 9.
            Select Case itmX
                Case 1
                    nmNovoCampo = "Advogado Principal - Código"
                Case 2
                    nmNovoCampo = "Advogado Principal - Nome"
                Case 3
                    nmNovoCampo = "Advogado Principal - Nome Reduzido"
                Case 4
                    nmNovoCampo = "Natureza Jurídica do Advogado Principal (F/J)"
                Case 5
                    nmNovoCampo = "CPF/CNPJ do Advogado Principal"
                Case 7
                    nmNovoCampo = "Inscrição Estadual do Advogado Principal"
                Case 8
                    nmNovoCampo = "Município - Código"
                Case 9
                    nmNovoCampo = "Município - Nome"
                Case 10
                    nmNovoCampo = "UF do Município - Sigla"
                Case 11
                    nmNovoCampo = "Município - Código TJ"
                Case 12
                    nmNovoCampo = "Logradouro - Código"
                Case 13
                    nmNovoCampo = "Logradouro - Descrição"
                Case 14
                    nmNovoCampo = "Logradouro - Descrição Reduzida"
                Case 15
                    nmNovoCampo = "Segmento do Logradouro - Número"
                Case 16
                    nmNovoCampo = "Segmento do Logradouro - Descrição"
                Case 17
                    nmNovoCampo = "CEP - Código de Endereçamento Postal"
                Case 18
                    nmNovoCampo = "Tipo de Logradouro - Código"
                Case 19
                    nmNovoCampo = "Tipo de Logradouro - Descrição"
                Case 20
                    nmNovoCampo = "Tipo de Logradouro - Descrição Reduzida"
                Case 21
                    nmNovoCampo = "Tipo de Logradouro - Código TJ"
                Case 22
                    nmNovoCampo = "Complemento do Endereço"
                Case 23
                    nmNovoCampo = "Número do Endereço"
                Case 24
                    nmNovoCampo = "Bairro - Código"
                Case 25
                    nmNovoCampo = "Bairro - Descrição"
                Case 26
                    nmNovoCampo = "OAB - Número"
                Case 27
                    nmNovoCampo = "OAB - UF (sigla)"
            End Select

            ' Field 6 of query 11 is skipped for the same reason as in query 7: nmNovoCampo would
            ' still hold the label set for 5.
            If itmX <> 6 Then
                glbSQL = String.Format(" UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                                       "                            SET     dsCampoUsuario = '{0}'" & vbCrLf & _
                                       "                            WHERE   nrQuery = 11" & vbCrLf & _
                                       "                                    AND nrCampo = {1}", nmNovoCampo, itmX)
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
            End If

        Next

        'Tabela de tipo de pessoa
        glbSQL = " CREATE TABLE TipoPessoa (" & vbCrLf & _
                 "                        inTipoPessoa SMALLINT NOT NULL, " & vbCrLf & _
                 "                        dsTipoPessoa VARCHAR(20) NOT NULL, " & vbCrLf & _
                 "                        CONSTRAINT I_TipoPessoaUsuario_PK PRIMARY KEY (inTipoPessoa)" & vbCrLf & _
                 "                    ) "
        ' The lookup table must exist, with inTipoPessoa as its primary key, before the foreign
        ' key added further down can reference it. Because this is a plain CREATE TABLE, the step
        ' fails if TipoPessoa already exists.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        ' Fills TipoPessoa with keys 1 to 15. itmX becomes the key and the Select supplies the
        ' description. Example: itmX 9 inserts (9, 'Perito').
        For itmX = 1 To 15

            Select Case itmX
                Case 1
                    dsTipoPessoa = "Autor"
                Case 2
                    dsTipoPessoa = "Réu"
                Case 3
                    dsTipoPessoa = "Advogado Cliente"
                Case 4
                    dsTipoPessoa = "Advogado Contra"
                Case 5
                    dsTipoPessoa = "Testemunha Autor"
                Case 6
                    dsTipoPessoa = "Testemunha Réu"
                Case 7
                    dsTipoPessoa = "Informante Autor"
                Case 8
                    dsTipoPessoa = "Informante Réu"
                Case 9
                    dsTipoPessoa = "Perito"
                Case 10
                    dsTipoPessoa = "Assistente Técnico"
                Case 11
                    dsTipoPessoa = "Oficial de Justiça"
                Case 12
                    dsTipoPessoa = "Rep. Legal Autor"
                Case 13
                    dsTipoPessoa = "Rep. Legal Réu"
                Case 14
                    dsTipoPessoa = "Apelante"
                Case 15
                    dsTipoPessoa = "Apelado"
            End Select

            glbSQL = String.Format(" INSERT INTO TipoPessoa (" & vbCrLf & _
                                   "                            inTipoPessoa, " & vbCrLf & _
                                   "                            dsTipoPessoa" & vbCrLf & _
                                   "                        ) VALUES (" & vbCrLf & _
                                   "                            {0}," & vbCrLf & _
                                   "                            '{1}'" & vbCrLf & _
                                   "                        )", itmX, dsTipoPessoa)
            ' All fifteen rows exist before PessoaProcesso is constrained. On an engine that
            ' checks existing rows when a foreign key is added, any PessoaProcesso.inTipoPessoa
            ' value outside 1 to 15 makes that later step fail.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        Next
        ' glbPlataforma 3 gets a column rebuild ending in MODIFY syntax; every other value takes
        ' the single ALTER COLUMN statement in the Else branch.
        If glbPlataforma = 3 Then
            ' Adds a temporary column to keep the current values before the original column is
            ' dropped.
            glbSQL = "ALTER TABLE PessoaProcesso ADD inTipoPessoaTEMP SMALLINT"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = " UPDATE PessoaProcesso " & vbCrLf & _
                     "                        SET inTipoPessoaTEMP = inTipoPessoa"
            ' The values must be copied before the drop below; reversing these steps would lose
            ' every row's inTipoPessoa.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = "ALTER TABLE PessoaProcesso DROP COLUMN inTipoPessoa"
            ' Drops the original column so it can be re-added with type SMALLINT.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = "ALTER TABLE PessoaProcesso ADD inTipoPessoa SMALLINT"
            ' The re-added column is created nullable, so it can exist on a table that already has
            ' rows before the values are copied back.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = " UPDATE PessoaProcesso " & vbCrLf & _
                     "                        SET inTipoPessoa = inTipoPessoaTEMP"
            ' Restores each row's value. Example: a row that held 2 has inTipoPessoaTEMP 2, then a
            ' null inTipoPessoa after the re-add, and 2 again after this update.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = "ALTER TABLE PessoaProcesso DROP COLUMN inTipoPessoaTEMP"
            ' The temporary column is no longer needed once the values are back in inTipoPessoa.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = "ALTER TABLE PessoaProcesso MODIFY inTipoPessoa SMALLINT NOT NULL "
            ' NOT NULL is applied only now, when every row has its restored value; rows whose
            ' original value was null would make this step fail.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        Else
            ' Changes the type and nullability in place, keeping the data, so no temporary column
            ' is used on the other platforms.
            glbSQL = "ALTER TABLE PessoaProcesso ALTER COLUMN inTipoPessoa SMALLINT NOT NULL"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro
        End If

        'FK para a tabela de tipo de pessoa
        glbSQL = "ALTER TABLE PessoaProcesso ADD CONSTRAINT FK_TipoPessoa FOREIGN KEY(inTipoPessoa) " & _
                 "REFERENCES TipoPessoa "
        ' Binds PessoaProcesso.inTipoPessoa to TipoPessoa. With no column list, REFERENCES
        ' resolves to TipoPessoa's primary key, inTipoPessoa. It has to come after both the
        ' table's rows and the column change above.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro


        'ZF-24785 | FUNÇÃO CHAMADA: Rotina Ocorrência - Tipo de Cadastro e Pauta
        If glbPlataforma = 2 Then
            ' glbPlataforma 2 compares nmCampo after CAST to VARCHAR(100). This renames matching
            ' rows, wherever they appear in FD_FormataCampoQuery, from cdTipoCadastro to
            ' naTipoCadastro.
            glbSQL = " UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                   "                        SET     nmCampo = 'naTipoCadastro'" & vbCrLf & _
                   "                        WHERE   CAST(nmCampo AS VARCHAR(100)) = 'cdTipoCadastro'"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = " UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                   "                        SET     tpCampo = 10" & vbCrLf & _
                   "                        WHERE   CAST(nmCampo AS VARCHAR(100)) = 'naTipoCadastro'"

            ' Must run after the rename: it selects rows by the new name naTipoCadastro and sets
            ' their tpCampo to 10, including any rows already stored under that name.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        Else
            ' On other platforms LCASE makes the match case-insensitive, so cdTipoCadastro stored
            ' in any mix of capital and small letters is renamed.
            glbSQL = " UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                   "                        SET     nmCampo = 'naTipoCadastro'" & vbCrLf & _
                   "                        WHERE   LCASE(nmCampo) = 'cdtipocadastro'"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

            glbSQL = " UPDATE  FD_FormataCampoQuery " & vbCrLf & _
                   "                        SET     tpCampo = 10" & vbCrLf & _
                   "                        WHERE   LCASE(nmCampo) = 'natipocadastro'"


            ' Same order rule as in the platform 2 branch: the tpCampo update matches the name
            ' written by the preceding statement.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo funAlteraBase5040100_Erro

        End If


        ' Reached only when no step jumped to the error label, or after the handler resumed and
        ' the rest of the statements finished.
        Return True

' Shared exit for runtime errors and for statements that supCreateRecordset reported as failed.
funAlteraBase5040100_Erro:

        ' Sets the screen mouse pointer back to the default before error handling continues.
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro receives the Err object and returns a code that chooses what happens
        ' next. Any code other than 1 or 2 simply lets the function end and return False.
        Select Case supVerificaErro(Err)
            ' Resume re-runs the statement that raised the error. For a failed supCreateRecordset
            ' call, glbSQL still holds the statement that failed.
            Case 1 : Resume
            ' Calls supLimpaForm with Nothing as its argument, then lets the function end and
            ' return False.
            Case 2 : supLimpaForm(Nothing)
        End Select

    End Function

End Module
