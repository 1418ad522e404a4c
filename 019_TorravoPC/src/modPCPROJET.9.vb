' Applies schema and data changes to the application's database, one function per upgrade step,
' and each function returns True only when every statement it issues succeeds. Each function
' builds SQL text in the shared glbSQL variable and passes it to supCreateRecordset, along with
' the shared globals glbDatabase, glbDataBaseODBC and glbPlataforma, and stops at the first call
' that reports failure. The first function registers a document type, adds four queries and links
' them to the document, defines the fields of each query, and finally adds the document's
' formatting row. The other two functions add parameter columns and tax-type rows. All three share
' the same error path: the mouse pointer is reset, then supVerificaErro's result decides whether
' the failing statement is retried or supLimpaForm is called.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports LannoLia
Partial Module modPCPROJET

	''' <summary>
	''' Inserts the rows that define the CDA document in a fixed order: document type, queries 14 to
	''' 17, document-to-query links, the fields of each query, and then the formatting row. The
	''' function issues no rollback of its own, so when a step fails, the rows inserted by earlier
	''' steps are left as they are and the function returns False.
	''' </summary>
	Function funAlteraBase5070200() As Boolean

		' Any runtime error jumps to the handler at the end, where supVerificaErro chooses between
		' retrying the statement, clearing the form, or simply returning.
		On Error GoTo funAlteraBase5070200_Erro

		' Despite their names, sTabela is written to nmCampo, sCampo to dsCampoUsuario and
		' wTamanho to tpCampo in each field insert below.
		Dim sTabela As String = ""
		Dim sCampo As String = ""
		Dim wTamanho As Short

		' The result stays False on every early exit and on every error, because True is assigned
		' only after the last statement succeeds.
		funAlteraBase5070200 = False

		'Inclusão de Tipo de Documento CDA - Certidão de Dívida Ativa
		glbSQL = " insert into fd_tipodocumento(cdTipoDocumento, dsTipoDocumento, inNatureza, " & "cdTipoDocumentoReduzido, nrNivel)"
		' The type code is inserted as the text '005', while the link rows and the formatting row
		' below refer to the document type as the number 5.
		glbSQL = glbSQL & " values('005', 'CDA - Certidão de Dívida Ativa', 'A', 5, 1)"
		' The same guard follows every statement: if supCreateRecordset returns False, the
		' function exits at once with its result still False.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão de uma query para o CDA
		glbSQL = " INSERT INTO fd_formataquery(nrQuery, nmQuery, dsQueryUsuario)"
		' Query numbers 14 to 17 are the keys repeated in the link rows and as the first value of
		' each field-loop insert, so all of these must be changed together.
		glbSQL = glbSQL & " values (14, 'CDA_CERTIDAO', 'CDA - Certidão de Dívida Ativa')"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão de uma query para o CDA
		glbSQL = " INSERT INTO fd_formataquery(nrQuery, nmQuery, dsQueryUsuario)"
		glbSQL = glbSQL & " values (15, 'CDA_DEBITOCERTIDAO', 'CDA - Débitos da Certidão')"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão de uma query para o CDA
		glbSQL = " INSERT INTO fd_formataquery(nrQuery, nmQuery, dsQueryUsuario)"
		glbSQL = glbSQL & " values (16, 'CDA_TRIBUTO', 'CDA - Tributos do Débito')"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão de uma query para o CDA
		glbSQL = " INSERT INTO fd_formataquery(nrQuery, nmQuery, dsQueryUsuario)"
		glbSQL = glbSQL & " values (17, 'CDA_CADASTRO', 'CDA - Cadastro do Imóvel ou Estabelecimento')"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão dos relacionamentos entre o Documento e a Query
		glbSQL = " INSERT INTO fd_formatadocumentoquery(cdTipoDocumento, nrDocumento, nrQuery, " & "inMultiplosRegistros)"
		' The fourth value is 0 for queries 14 and 17 and -1, the value VB uses for True, for
		' queries 15 and 16.
		glbSQL = glbSQL & " values(5, 1, 14, 0)"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		glbSQL = " INSERT INTO fd_formatadocumentoquery(cdTipoDocumento, nrDocumento, nrQuery, " & "inMultiplosRegistros)"
		glbSQL = glbSQL & " values(5, 1, 15, -1)"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		glbSQL = " INSERT INTO fd_formatadocumentoquery(cdTipoDocumento, nrDocumento, nrQuery, " & "inMultiplosRegistros)"
		glbSQL = glbSQL & " values(5, 1, 16, -1)"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		glbSQL = " INSERT INTO fd_formatadocumentoquery(cdTipoDocumento, nrDocumento, nrQuery, " & "inMultiplosRegistros)"
		glbSQL = glbSQL & " values(5, 1, 17, 0)"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Inclusão dos registros referentes aos campos da query da CDA - Certidão
		For intIndice1 As Short = 1 To 15
			' Every index from 1 to 15 has a case, so all three variables are reassigned on each
			' pass and no value carries over from the previous field.
			Select Case intIndice1
				Case 1
					sTabela = "dtAnoCertidao"
					sCampo = "Ano da Certidão"
					' The same column name gets the same tpCampo code in every loop; for example,
					' dtAnoCertidao is always 3, nrCertidao is always 4 and nrCnpjCpf is always 7.
					wTamanho = 3

				Case 2
					sTabela = "nrCertidao"
					sCampo = "Número da Certidão"
					wTamanho = 4

				Case 3
					sTabela = "dtEmissao"
					sCampo = "Data de Emissão da Certidão"
					wTamanho = 8

				Case 4
					sTabela = "cdPessoa"
					sCampo = "Titular da Certidão - Código"
					wTamanho = 4

				Case 5
					sTabela = "nmPessoa"
					sCampo = "Titular da Certidão - Nome"
					wTamanho = 10

				Case 6
					sTabela = "naPessoa"
					sCampo = "Titular da Certidão - Nome Reduzido"
					wTamanho = 10

				Case 7
					sTabela = "inNaturezaJuridica"
					sCampo = "Natureza Jurídica do Titular da Certidão"
					wTamanho = 10

				Case 8
					sTabela = "nrCnpjCpf"
					sCampo = "CPF/CNPJ do Titular da Certidão"
					wTamanho = 7

				Case 9
					sTabela = "dtNascimento"
					sCampo = "Data de Nascimento do Titular da Certidão"
					wTamanho = 8

				Case 10
					sTabela = "nrInscricaoEstadual"
					sCampo = "Inscrição Estadual do Titular da Certidão"
					wTamanho = 10

				Case 11
					sTabela = "vlOriginal"
					sCampo = "CDA - Valor Original"
					wTamanho = 5

				Case 12
					sTabela = "vlJuro"
					sCampo = "CDA - Valor do Juro"
					wTamanho = 5

				Case 13
					sTabela = "vlMulta"
					sCampo = "CDA - Valor da Multa"
					wTamanho = 5

				Case 14
					sTabela = "vlCorrecao"
					sCampo = "CDA - Valor da Correção"
					wTamanho = 5

				Case 15
					sTabela = "vlCorrigido"
					sCampo = "CDA - Valor Corrigido"
					wTamanho = 5

			End Select

			' Builds one field row per index, with nrCampo equal to the loop index. For intIndice1
			' = 2 the text becomes INSERT INTO FD_FormataCampoQuery (...) VALUES (14, 2,
			' "nrCertidao", "Número da Certidão", 4).
			glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
			glbSQL = glbSQL & "tpCampo) "
			glbSQL = glbSQL & " VALUES ("
			glbSQL = glbSQL & 14
			glbSQL = glbSQL & ", " & intIndice1
			' Text values are wrapped in double quotes and are not escaped, so this statement
			' stays valid only while every name and description literal above is free of
			' double-quote characters.
			glbSQL = glbSQL & ", """ & sTabela & """"
			glbSQL = glbSQL & ", """ & sCampo & """"
			glbSQL = glbSQL & ", " & wTamanho
			glbSQL = glbSQL & ")"
			' A failure here exits partway through the loop, so the fields with lower numbers for
			' this query are already stored.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		Next intIndice1

		'Inclusão dos registros referentes aos campos da query da CDA - Débitos da Certidão
		For intIndice1 As Short = 1 To 25
			' Cases 1 to 25 cover the whole loop range, so each insert gets values from its own
			' case.
			Select Case intIndice1
				Case 1
					sTabela = "dtAnoCertidao"
					sCampo = "Ano da Certidão"
					wTamanho = 3

				Case 2
					sTabela = "nrCertidao"
					sCampo = "Número da Certidão"
					wTamanho = 4

				Case 3
					sTabela = "naTipoCadastro"
					sCampo = "Cadastro - Tipo"
					wTamanho = 3

				Case 4
					sTabela = "nrCadastro"
					sCampo = "Cadastro - Número"
					wTamanho = 7

				Case 5
					sTabela = "dtAnoDebito"
					sCampo = "Ano do Débito"
					wTamanho = 3

				Case 6
					sTabela = "cdDivida"
					sCampo = "Dívida - Código"
					wTamanho = 3

				Case 7
					sTabela = "dsDivida"
					sCampo = "Dívida - Descrição"
					wTamanho = 10

				Case 8
					sTabela = "dsDividaReduz"
					sCampo = "Dívida - Descrição Reduzida"
					wTamanho = 10

				Case 9
					sTabela = "dsDividaAbrev"
					sCampo = "Dívida - Descrição Abreviada"
					wTamanho = 10

				Case 10
					sTabela = "cdSubDivida"
					sCampo = "Subdívida - Código"
					wTamanho = 3

				Case 11
					sTabela = "nrParcela"
					sCampo = "Número da Parcela"
					wTamanho = 3

				Case 12
					sTabela = "dtInscricao"
					sCampo = "Data de Inscrição do Débito"
					wTamanho = 8

				Case 13
					sTabela = "nrLivro"
					sCampo = "Número do Livro da Inscrição"
					wTamanho = 3

				Case 14
					sTabela = "nrFolha"
					sCampo = "Número da Folha da Inscrição"
					wTamanho = 3

				Case 15
					sTabela = "nrInscricao"
					sCampo = "Número da Inscrição"
					wTamanho = 4

				Case 16
					sTabela = "qtParcelas"
					sCampo = "Quantidade de Parcelas do Débito"
					wTamanho = 3

				Case 17
					sTabela = "dtVencimento"
					sCampo = "Data de Vencimento do Débito"
					wTamanho = 8

				Case 18
					sTabela = "vlrParcela"
					sCampo = "Valor da Parcela"
					wTamanho = 5

				Case 19
					sTabela = "vlrParcelaOriginal"
					sCampo = "Valor da Parcela (original)"
					wTamanho = 5

				Case 20
					sTabela = "vlrJuroParcela"
					sCampo = "Valor dos Juros da Parcela"
					wTamanho = 5

				Case 21
					sTabela = "vlrCorrecaoParcela"
					sCampo = "Valor da Correção da Parcela"
					wTamanho = 5

				Case 22
					sTabela = "vlrMultaParcela"
					sCampo = "Valor da Multa da Parcela"
					wTamanho = 5

				Case 23
					sTabela = "dtAjuizamento"
					sCampo = "Data de Ajuizamento do Débito"
					wTamanho = 8

				Case 24
					sTabela = "nrDigitoCadastro"
					sCampo = "Cadastro - Dígito"
					wTamanho = 3

				Case 25
					sTabela = "dtLancamento"
					sCampo = "Data de Lançamento do Débito"
					wTamanho = 8

			End Select

			' Same statement layout as the query 14 loop, but with query number 15. For example,
			' index 5 inserts (15, 5, "dtAnoDebito", "Ano do Débito", 3).
			glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
			glbSQL = glbSQL & "tpCampo) "
			glbSQL = glbSQL & " VALUES ("
			glbSQL = glbSQL & 15
			glbSQL = glbSQL & ", " & intIndice1
			glbSQL = glbSQL & ", """ & sTabela & """"
			glbSQL = glbSQL & ", """ & sCampo & """"
			glbSQL = glbSQL & ", " & wTamanho
			glbSQL = glbSQL & ")"
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		Next intIndice1

		'Inclusão dos registros referentes aos campos da query da CDA - Tributos do Débito
		For intIndice1 As Short = 1 To 22
			' Every index from 1 to 22 is covered, so no field reuses the previous pass's values.
			Select Case intIndice1
				Case 1
					sTabela = "dtAnoCertidao"
					sCampo = "Ano da Certidão"
					wTamanho = 3

				Case 2
					sTabela = "nrCertidao"
					sCampo = "Número da Certidão"
					wTamanho = 4

				Case 3
					sTabela = "naTipoCadastro"
					sCampo = "Cadastro - Tipo"
					wTamanho = 3

				Case 4
					sTabela = "nrCadastro"
					sCampo = "Cadastro - Número"
					wTamanho = 7

				Case 5
					sTabela = "dtAnoDebito"
					sCampo = "Ano do Débito"
					wTamanho = 3

				Case 6
					sTabela = "cdDivida"
					sCampo = "Dívida - Código"
					wTamanho = 3

				Case 7
					sTabela = "dsDivida"
					sCampo = "Dívida - Descrição"
					wTamanho = 10

				Case 8
					sTabela = "dsDividaReduz"
					sCampo = "Dívida - Descrição Reduzida"
					wTamanho = 10

				Case 9
					sTabela = "dsDividaAbrev"
					sCampo = "Dívida - Descrição Abreviada"
					wTamanho = 10

				Case 10
					sTabela = "cdSubDivida"
					sCampo = "Subdívida - Código"
					wTamanho = 3

				Case 11
					sTabela = "nrParcela"
					sCampo = "Número da Parcela"
					wTamanho = 3

				Case 12
					sTabela = "cdTributo"
					sCampo = "Tributo - Código"
					wTamanho = 3

				Case 13
					sTabela = "dsTributo"
					sCampo = "Tributo - Descrição"
					wTamanho = 10

				Case 14
					sTabela = "naTributo"
					sCampo = "Tributo - Descrição Reduzida"
					wTamanho = 10

				Case 15
					sTabela = "sgTributo"
					sCampo = "Tributo - Descrição Abreviada"
					wTamanho = 10

				Case 16
					sTabela = "tpTributo"
					sCampo = "Tipo do Tributo"
					wTamanho = 10

				Case 17
					sTabela = "vlrTributo"
					sCampo = "Valor do Tributo"
					wTamanho = 5

				Case 18
					sTabela = "vlrTributoOriginal"
					sCampo = "Valor do Tributo (original)"
					wTamanho = 5

				Case 19
					sTabela = "vlrJuro"
					sCampo = "Valor dos Juros do Tributo"
					wTamanho = 5

				Case 20
					sTabela = "vlrCorrecao"
					sCampo = "Valor da Correção do Tributo"
					wTamanho = 5

				Case 21
					sTabela = "vlrMulta"
					sCampo = "Valor da Multa do Tributo"
					wTamanho = 5

				Case 22
					sTabela = "nrDigitoCadastro"
					sCampo = "Cadastro - Dígito"
					wTamanho = 3

			End Select

			' Same statement layout with query number 16. For example, index 17 inserts (16, 17,
			' "vlrTributo", "Valor do Tributo", 5).
			glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
			glbSQL = glbSQL & "tpCampo) "
			glbSQL = glbSQL & " VALUES ("
			glbSQL = glbSQL & 16
			glbSQL = glbSQL & ", " & intIndice1
			glbSQL = glbSQL & ", """ & sTabela & """"
			glbSQL = glbSQL & ", """ & sCampo & """"
			glbSQL = glbSQL & ", " & wTamanho
			glbSQL = glbSQL & ")"
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		Next intIndice1

		'Inclusão dos registros referentes aos campos da query da CDA - Cadastro do Imóvel ou Estabelecim
		For intIndice1 As Short = 1 To 29
			' Cases 1 to 29 match the loop bounds exactly; raising the bound without adding a case
			' would insert the previous pass's values again under a new field number.
			Select Case intIndice1
				Case 1
					sTabela = "naTipoCadastro"
					sCampo = "Cadastro - Tipo"
					wTamanho = 3

				Case 2
					sTabela = "nrCadastro"
					sCampo = "Cadastro - Número"
					wTamanho = 7

				Case 3
					sTabela = "cdMunicipcio"
					sCampo = "Município - Código"
					wTamanho = 4

				Case 4
					sTabela = "nmMunicipio"
					sCampo = "Município - Descrição"
					wTamanho = 10

				Case 5
					sTabela = "sgUF"
					sCampo = "UF do Município - Sigla"
					wTamanho = 10

				Case 6
					sTabela = "cdMunicipioTJ"
					sCampo = "Município - Código TJ"
					wTamanho = 4

				Case 7
					sTabela = "cdLogradouro"
					sCampo = "Logradouro - Código"
					wTamanho = 4

				Case 8
					sTabela = "nmLogradouro"
					sCampo = "Logradouro - Descrição"
					wTamanho = 10

				Case 9
					sTabela = "naLogradouro"
					sCampo = "Logradouro - Descrição Reduzida"
					wTamanho = 10

				Case 10
					sTabela = "cdBairro"
					sCampo = "Bairro - Código"
					wTamanho = 4

				Case 11
					sTabela = "nmBairro"
					sCampo = "Bairro - Descrição"
					wTamanho = 10

				Case 12
					sTabela = "nmProprietRazao"
					sCampo = "Nome do Proprietário"
					wTamanho = 10

				Case 13
					sTabela = "dsComplNome"
					sCampo = "Nome do Proprietário (Complemento do Nome)"
					wTamanho = 10

				Case 14
					sTabela = "nrCnpjCpf"
					sCampo = "CPF/CNPJ do Cadastro"
					wTamanho = 7

				Case 15
					sTabela = "nrImovel"
					sCampo = "Número do Imóvel"
					wTamanho = 10

				Case 16
					sTabela = "inSituacao"
					sCampo = "Cadastro - Situação"
					wTamanho = 10

				Case 17
					sTabela = "dsComplEndereco"
					sCampo = "Complemento do Endereço"
					wTamanho = 10

				Case 18
					sTabela = "dtEncerramento"
					sCampo = "Estabelecimento - Data de Encerramento"
					wTamanho = 8

				Case 19
					sTabela = "dtAbertura"
					sCampo = "Estabelecimento - Data de Abertura"
					wTamanho = 8

				Case 20
					sTabela = "nrInscricaoEstad"
					sCampo = "Estabelecimento - Inscrição Estadual"
					wTamanho = 10

				Case 21
					sTabela = "nrCrc"
					sCampo = "Estabelecimento - CRC do Contador"
					wTamanho = 10

				Case 22
					sTabela = "inMicroEmpresa"
					sCampo = "Estabelecimento - Tipo de Empresa"
					wTamanho = 10

				Case 23
					sTabela = "nrZona"
					sCampo = "Imobiliário - Número da Zona"
					wTamanho = 10

				Case 24
					sTabela = "nrQuadrante"
					sCampo = "Imobiliário - Número do Quadrante"
					wTamanho = 10

				Case 25
					sTabela = "nrSetor"
					sCampo = "Imobiliário - Número do Setor"
					wTamanho = 10

				Case 26
					sTabela = "nrUnidade"
					sCampo = "Imobiliário - Número da Unidade"
					wTamanho = 10

				Case 27
					sTabela = "nrQuadra"
					sCampo = "Imobiliário - Número da Quadra"
					wTamanho = 10

				Case 28
					sTabela = "nrLote"
					sCampo = "Imobiliário - Número do Lote"
					wTamanho = 10

				Case 29
					sTabela = "nrDigitoCadastro"
					sCampo = "Cadastro - Dígito"
					wTamanho = 3

			End Select

			' Same statement layout with query number 17. For example, index 29 inserts (17, 29,
			' "nrDigitoCadastro", "Cadastro - Dígito", 3).
			glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
			glbSQL = glbSQL & "tpCampo) "
			glbSQL = glbSQL & " VALUES ("
			glbSQL = glbSQL & 17
			glbSQL = glbSQL & ", " & intIndice1
			glbSQL = glbSQL & ", """ & sTabela & """"
			glbSQL = glbSQL & ", """ & sCampo & """"
			glbSQL = glbSQL & ", " & wTamanho
			glbSQL = glbSQL & ")"
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		Next intIndice1

		' Runs only after all queries, links and fields have been inserted. It adds the formatting
		' row for document type 5, document 1, sequence 0, the same type and document numbers used
		' by the link rows.
		glbSQL = " insert into fd_formatadocumento(cdTipoDocumento, nrDocumento, nrSequencia, " & "dsDocumento, nmSubDiretorio, nmArquivoFisico, inTipoFormatacao, "
		glbSQL = glbSQL & "nrVersaoFormatador, nrVersaoModeloPadrao, dtAtualizacaoModeloPadrao, " & "nrVersaoDocumento, dsQuerysUtilizadas, nrTotalCampos, "
		glbSQL = glbSQL & "inPermiteCopia)"
		' The values follow the column list in order: description, subdirectory 'DOCTOS', file
		' 'CDA01', formatting type 1, formatter version text and model version text.
		glbSQL = glbSQL & " values(5, 1, 0, 'CDA - Certidão de Dívida Ativa', 'DOCTOS', 'CDA01', 1, '8.0', " & "'1998.01.01', "
		' The fixed date string is passed through Format6 with the mm/dd/yyyy pattern and enclosed
		' in # characters as a date literal. It is followed by document version 0, an empty query
		' list, zero total fields and -1 for inPermiteCopia.
		glbSQL = glbSQL & "#" & VBLibrary.VB6Methods.Format6("11/16/2005", "mm/dd/yyyy", 0, 0) & "#, 0, '', 0, -1)"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

		'Neste ponto houve sucesso
		funAlteraBase5070200 = True


		' Stops here on success so that control does not fall into the error handler below.
		Exit Function

funAlteraBase5070200_Erro:

		' Resets the mouse pointer to the default before the error is reported, so that a wait
		' cursor set elsewhere is not left on screen.
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

		' With result 1, Resume runs the failing statement again, and it repeats for as long as
		' that statement keeps failing and supVerificaErro keeps returning 1. With result 2,
		' supLimpaForm is called with Nothing. Any other result just ends the function, which
		' returns False.
		Select Case supVerificaErro(Err)
			Case 1
				Resume

			Case 2
				supLimpaForm(Nothing)
		End Select

	End Function

	''' <summary>
	''' Adds four columns to PARAMETROSISTEMA, and right after each ALTER TABLE it runs an UPDATE
	''' that gives the new column a value in every existing row. Each ALTER must come before its
	''' UPDATE, because the UPDATE names the column being added.
	''' </summary>
	Function funAlteraBase5100101() As Boolean

		On Error GoTo funAlteraBase5100101_Erro

		funAlteraBase5100101 = False

		'Inicio Versao 5.10.01 DESF00001189
		glbSQL = "ALTER TABLE PARAMETROSISTEMA add nmLogin VARCHAR(20)"
		' The second argument here is 128, whereas the CDA function passes 0; the same value is
		' used for every statement in this function and the next.
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		' The UPDATE has no WHERE clause, so every existing row is set to null.
		glbSQL = "UPDATE PARAMETROSISTEMA SET nmLogin = null"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "ALTER TABLE PARAMETROSISTEMA add nmSenha VARCHAR(20)"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "UPDATE PARAMETROSISTEMA SET nmSenha = null"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		' nmLink is given 255 characters, while the two columns above get 20 each.
		glbSQL = "ALTER TABLE PARAMETROSISTEMA add nmLink VARCHAR(255)"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "UPDATE PARAMETROSISTEMA SET nmLink = null"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		' This is the only column added here that gets a non-null value afterwards.
		glbSQL = "ALTER TABLE PARAMETROSISTEMA add inTpEnvioTJRJ SMALLINT"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		' Every existing row gets 1, since the UPDATE has no WHERE clause.
		glbSQL = "UPDATE PARAMETROSISTEMA SET inTpEnvioTJRJ = 1"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		'Fim Versao 5.10.01 DESF00001189

		' Neste ponto houve sucesso na alteração da Base1
		funAlteraBase5100101 = True

		Exit Function

funAlteraBase5100101_Erro:

		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

		' Same handling as the other functions: 1 retries the statement, 2 calls supLimpaForm, and
		' any other value returns False.
		Select Case supVerificaErro(Err)
			Case 1
				Resume

			Case 2
				supLimpaForm(Nothing)
		End Select
	End Function

	''' <summary>
	''' Inserts seven TipoTributo rows, and stops with False at the first insert that fails.
	''' </summary>
	Function funAlteraBase5100102() As Boolean

		On Error GoTo funAlteraBase5100102_Erro

		funAlteraBase5100102 = False

		'Inicio Versao 5.10.02 DESF00001230
		glbSQL = "Insert Into TipoTributo values ( 'Acréscimo(s/Jur/Mul/Corr)', 'Acrésc(s/Jr/Ml/Cor)','C')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		' The one-letter codes inserted are C, E, F, G, J, K and L, one per row and each distinct.
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Jur/Mul)', 'Acrésc(s/Jr/Ml)','E')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Jur/Corr)', 'Acrésc(s/Jr/Cor)','F')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Mul/Corr)','Acrésc(s/Ml/Cor)','G')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Juros)','Acrésc(s/Juros)','J')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Multa)','Acrésc(s/Multa)','K')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		glbSQL = "Insert Into TipoTributo values ('Acréscimo(s/Correção)','Acrésc(s/Correção)','L')"
		If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function
		'Fim Versao 5.10.02 DESF00001230

		' Neste ponto houve sucesso na alteração da Base1
		funAlteraBase5100102 = True

		Exit Function

funAlteraBase5100102_Erro:

		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

		' The handler is the same as in the two functions above: 1 resumes at the failing insert,
		' 2 clears through supLimpaForm, and anything else returns False.
		Select Case supVerificaErro(Err)
			Case 1
				Resume

			Case 2
				supLimpaForm(Nothing)
		End Select
	End Function


End Module
