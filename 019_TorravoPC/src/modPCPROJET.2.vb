' Registers query number 12, "ProcessoContrato", in the document-formatting tables through a fixed
' series of INSERT statements. Each one is built in the shared glbSQL string and run by
' supCreateRecordset in execute mode. The series first links query 12 to two document layouts,
' then writes the query's header row, then adds its 39 field rows, numbered 1 to 39. The first
' failing insert stops the run and the function reports False. The result becomes True only when
' all 42 inserts have run. Errors are routed to a handler that can retry the failing statement or
' clear the form.
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCPROJET
    ''' <summary>
    ''' Returns a Short rather than a Boolean, so the False and True assigned below arrive as the VB
    ''' numeric values 0 and -1. Callers should test the result for zero or non-zero rather than
    ''' compare it with 1. The statements run strictly in source order, and the function does not
    ''' check whether any of these rows already exist before inserting them.
    ''' </summary>
    Function funAlteraBase5060102() As Short

        ' Any runtime error raised inside the body, including one raised by supCreateRecordset
        ' itself rather than reported through its return value, jumps to the handler label at the
        ' end instead of propagating to the caller.
        On Error GoTo funAlteraBase5060102_Err

        ' Failure is the default result. Every early Exit Function below, and every handler path
        ' that does not resume, therefore returns 0 without further assignment. Only the explicit
        ' assignment after the last insert changes the result.
        funAlteraBase5060102 = False

        '--- Insere o registro Query da DAT para ProcessoContrato
        '--- BO=12: ProcessoContrato
        glbSQL = "INSERT INTO FD_FormataDocumentoQuery" & _
                  " (cdTipoDocumento, nrDocumento, nrQuery, inMultiplosRegistros)" & _
                  " VALUES ("
        '--- cdTipoDocumento: 4=DAT 
        '--- nrDocumento: 1=Referente ao Processo 
        '--- nrQuery: 12=ProcessoContrato
        glbSQL += "4, 1, 12, -1)"
        ' Runs the link row for document type 4, document 1. The last argument 0 and the
        ' RECORDSET_EXECUTE mode ask supCreateRecordset to execute the statement rather than open
        ' a result set. Only its Boolean success is used here.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            ' A failed insert ends the run at once and keeps the default result. The function
            ' issues no rollback of its own, so any rows already written by earlier steps in this
            ' run remain in the tables.
            Exit Function
        End If

        '--- Insere o registro Query para o Lay-out do DAM
        '--- 1=Fiscalizacao
        glbSQL = "INSERT INTO FD_FormataDocumentoQuery" & _
                  " (cdTipoDocumento, nrDocumento, nrQuery, inMultiplosRegistros)" & _
                  " VALUES ("
        '--- cdTipoDocumento: 1=DAM 
        '--- nrDocumento: 1=Acao Fiscal 
        '--- nrQuery: 12=ProcessoContrato
        glbSQL += "1, 1, 12, -1)"
        ' Second layout link, for document type 1, document 1. It uses the same query number 12
        ' and the same -1 in inMultiplosRegistros; -1 is the numeric value VB gives to True.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Header row for query 12. The number 12 is repeated as a literal in every statement of
        ' this function, so renumbering the query means changing all 42 inserts consistently. Its
        ' user-facing description is stored exactly as written, including accented characters.
        glbSQL = " INSERT INTO fd_formataquery(nrQuery, nmQuery, dsQueryUsuario)" & _
                 " values (12, 'ProcessoContrato', 'Cadastro do Imóvel/Estab.das Certidões do Processo')"
        ' This is the third insert. If it fails, both layout links from the earlier steps already
        ' exist for a query number whose header row was not written.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- Campos
        '--- CAD - Cadastro - Tipo
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 1, 'naTipoCadastro', 'CAD - Cadastro - Tipo', 3)"
        ' First field row. Each field row carries the query number, a sequential nrCampo, the
        ' column name nmCampo, the label shown to users and a tpCampo code. The labels use the
        ' prefix CAD for cadastre fields 1 to 29 and CER for certificate fields 30 to 39.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        ' --- CAD - Cadastro - Número
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 2, 'nrCadastro', 'CAD - Cadastro - Número', 7)"
        ' Field 2, the cadastre number. Its tpCampo of 7 is also used by both CPF/CNPJ fields
        ' further down.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Município - Código
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 3, 'cdMunicipio', 'CAD - Município - Código', 4)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        ' --- CAD - Município - Descrição
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
            " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
            " VALUES (12, 4, 'nmMunicipio', 'CAD - Município - Descrição', 10)"
        ' Fields 4 and 5 both use tpCampo 10. That code is the one most often used in this query,
        ' appearing on most of the name, description and number-like text fields.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - UF do Município - Sigla
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 5, 'sgUF', 'CAD - UF do Município - Sigla', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Município - Código TJ
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 6, 'cdMunicipioTJ', 'CAD - Município - Código TJ', 4)"
        ' Field 6 is a separate column, cdMunicipioTJ, from the municipality code in field 3. It
        ' shares tpCampo 4 with the other code columns.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Logradouro - Código
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 7, 'cdLogradouro', 'CAD - Logradouro - Código', 4)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Logradouro - Descrição
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 8, 'nmLogradouro', 'CAD - Logradouro - Descrição', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Logradouro - Descrição Reduzida
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 9, 'naLogradouro', 'CAD - Logradouro - Descrição Reduzida', 10)"
        ' Field 9 stores the reduced street description under its own column name, distinct from
        ' field 8's full description.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - Bairro - Código
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 10, 'cdBairro', 'CAD - Bairro - Código', 4)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Bairro - Descrição
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 11, 'nmBairro', 'CAD - Bairro - Descrição', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - Nome do Proprietário
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 12, 'nmProprietRazao', 'CAD - Nome do Proprietário', 10)"
        ' Fields 12 and 13 split the owner name into the main name and its complement. They are
        ' two rows with consecutive nrCampo values.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Nome do Proprietário (Complemento do Nome)
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 13, 'dsComplNome', 'CAD - Nome do Proprietário (Complemento do Nome)', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - CPF/CNPJ do Cadastro
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 14, 'nrCnpjCpf', 'CAD - CPF/CNPJ do Cadastro', 7)"

        ' Field 14 uses column name nrCnpjCpf. The same name appears again as field 37, so within
        ' query 12 the two rows differ only by nrCampo and label.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Número do Imóvel
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 15, 'nrImovel', 'CAD - Número do Imóvel', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - Cadastro - Situacao
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 16, 'inSituacao', 'CAD - Cadastro - Situação', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Complemento do Endereço
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 17, 'dsComplEndereco', 'CAD - Complemento do Endereço', 10)"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - Estabelecimento - Data de Encerramento
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 18, 'dtEncerramento', 'CAD - Estabelecimento - Data de Encerramento', 8)"
        ' Fields 18 and 19 are the establishment closing and opening dates. Both use tpCampo 8, as
        ' do the other date fields inserted later (32 and 38).
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Estabelecimento - Data de Abertura
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 19, 'dtAbertura', 'CAD - Estabelecimento - Data de Abertura', 8)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Estabelecimento - Inscrição Estadual
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 20, 'nrInscricaoEstad', 'CAD - Estabelecimento - Inscrição Estadual', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Estabelecimento - CRC do Contador
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 21, 'nrCrc', 'CAD - Estabelecimento - CRC do Contador', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Estabelecimento - Tipo de Empresa
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 22, 'inMicroEmpresa', 'CAD - Estabelecimento - Tipo de Empresa', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CAD - Imobiliário - Número da Zona
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 23, 'nrZona', 'CAD - Imobiliário - Número da Zona', 10)"
        ' Fields 23 to 28 carry the real-estate location parts: zone, quadrant, sector, unit,
        ' block and lot. They are inserted in that order with consecutive nrCampo values.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Imobiliário - Número do Quadrante
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 24, 'nrQuadrante', 'CAD - Imobiliário - Número do Quadrante', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Imobiliário - Número do Setor
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 25, 'nrSetor', 'CAD - Imobiliário - Número do Setor', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Imobiliário - Número da Unidade
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 26, 'nrUnidade', 'CAD - Imobiliário - Número da Unidade', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Imobiliário - Número da Quadra
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 27, 'nrQuadra', 'CAD - Imobiliário - Número da Quadra', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Imobiliário - Número do Lote
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 28, 'nrLote', 'CAD - Imobiliário - Número do Lote', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CAD - Cadastro - Dígito
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 29, 'nrDigitoCadastro', 'CAD - Cadastro - Dígito', 3)"
        ' Field 29, the cadastre check digit, still carries the CAD prefix. It sits after the
        ' location fields, so numbering follows insertion order rather than label grouping.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Ano da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 30, 'dtAnoCertidao', 'CER - Ano da Certidão', 3)"
        ' Certificate fields start at nrCampo 30. Field 30 shares tpCampo 3 with the cadastre type
        ' in field 1 and the digit in field 29.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Número da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 31, 'nrCertidao', 'CER - Número da Certidão', 4)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Data de Emissão da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 32, 'dtEmissao', 'CER - Data de Emissão da Certidão', 8)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Titular da Certidão - Código
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 33, 'cdPessoa', 'CER - Titular da Certidão - Código', 4)"
        ' Field 33 is the code of the certificate holder. Fields 34 and 35 give the holder's full
        ' and reduced names as separate columns.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CER - Titular da Certidão - Nome
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 34, 'nmPessoa', 'CER - Titular da Certidão - Nome', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CER - Titular da Certidão - Nome Reduzido
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 35, 'naPessoa', 'CER - Titular da Certidão - Nome Reduzido', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Natureza Jurídica do Titular da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 36, 'inNaturezaJuridica', 'CER - Natureza Jurídica do Titular da Certidão', 10)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - CPF/CNPJ do Titular da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                  " VALUES (12, 37, 'nrCnpjCpf', 'CER - CPF/CNPJ do Titular da Certidão', 7)"

        ' Field 37 repeats the column name nrCampo 14 uses. Any code that looks fields up by
        ' nmCampo alone rather than by nrCampo would see two rows for this name under query 12.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If
        '--- CER - Data de Nascimento do Titular da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 38, 'dtNascimento', 'CER - Data de Nascimento do Titular da Certidão', 8)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        '--- CER - Inscrição Estadual do Titular da Certidão
        glbSQL = "INSERT INTO FD_FormataCampoQuery" & _
                 " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)" & _
                 " VALUES (12, 39, 'nrInscricaoEstadual', 'CER - Inscrição Estadual do Titular da Certidão', 10)"
        ' Last field row, number 39. Adding a field after it means continuing the sequence at 40
        ' with the same statement pattern, placed before the success assignment below.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Reached only when every one of the 42 inserts reported success. This is the single place
        ' the result becomes True, which converts to -1 in the Short return.
        funAlteraBase5060102 = True
        ' Leaves before the handler label. Without this exit, normal flow would fall into the
        ' error-handling code after a successful run.
        Exit Function


' Handler entry. It is reached only through the On Error jump, with Err describing the failure.
funAlteraBase5060102_Err:
        ' Restores the default mouse pointer before any decision is made, so the cursor is reset
        ' whichever branch follows.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' The outcome depends on the code supVerificaErro returns for the current error. Any value
        ' other than 1 or 2 leaves the Select without action and falls through to End Function,
        ' returning the default 0.
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume re-executes the statement that raised the error, normally the last
                ' supCreateRecordset call with the same glbSQL text. An error that keeps producing
                ' code 1 therefore repeats that statement each time.
                Resume
            Case 2
                ' Passes Nothing to supLimpaForm, so no specific form is named. The function then
                ' exits with the default failure result of 0.
                Call supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

End Module
