' Seeds default layout rows for reports 4 through 8 into ParametrosRelatorio, and builds the SQL
' text that other code uses to read a process's lawyers, authors and registry data.
' funAlteraBase5020201 runs the queries it builds through supCreateRecordset, using the shared
' glbSQL as scratch, and returns True only if every pass succeeds. The MontaSnapshot* routines
' only assign text to the globals glbAdvogados, glbAdvogPrinc, glbAutores, glbAutorPrinc and
' glbCadastro; nothing is executed here, so a caller must call one before running its global.
' Every routine ends in the same Trata_Erro handler, which lets supVerificaErro decide between
' Resume and supLimpaForm.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VisualBasic6_Support
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Partial Module modPCPROJET

	''' <summary>
	''' Visits report codes 4 to 8 in order. For each code it looks up the row in
	''' ParametrosRelatorio and inserts one with default values only if none exists, so rows already
	''' present are never changed and a second run inserts nothing for them. It returns False as
	''' soon as a lookup or an insert fails.
	''' </summary>
	Public Function funAlteraBase5020201() As Boolean
		' Both runtime errors and the explicit GoTo jumps below land in Trata_Erro. Earlier passes
		' are not rolled back, so codes inserted before a failure stay in the table.
		On Error GoTo Trata_Erro


		' Receives the snapshot that supCreateRecordset opens for each lookup. Its EOF flag is the
		' only test of whether the code already exists.
		Dim tmpRst As DAORecordset
		Dim tmpCdRel As Short

        ' Do...Loop Until tests at the bottom, so the body runs for 4, 5, 6, 7 and 8, five passes
        ' in all, and the loop stops when tmpCdRel becomes 9.
        tmpCdRel = 4
        Do
            ' CStr on the Short gives plain digits, so the first pass produces "SELECT * FROM
            ' ParametrosRelatorio WHERE cdRelatorio = 4".
            glbSQL = "SELECT * FROM ParametrosRelatorio WHERE cdRelatorio = " & CStr(tmpCdRel)

            ' A False result means the lookup could not be opened, and the whole routine fails
            ' through the else branch below.
            If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, tmpRst) Then
                ' EOF right after opening means there is no row for this code. This is the only
                ' case that builds and runs an INSERT.
                If tmpRst.EOF Then
                    ' The 31 names in this column list must stay in the same order as the 31
                    ' values appended after VALUES. Adding or moving a column means changing both
                    ' lists together.
                    glbSQL = "INSERT INTO ParametrosRelatorio ("
                    glbSQL = glbSQL & "cdRelatorio, "
                    glbSQL = glbSQL & "nmRelatorio, "
                    glbSQL = glbSQL & "tmLinha, "
                    glbSQL = glbSQL & "nrLinhasPagina, "
                    glbSQL = glbSQL & "nrColunas, "
                    glbSQL = glbSQL & "inImpressaoGrade, "
                    glbSQL = glbSQL & "inUsaTrueGrid, "
                    glbSQL = glbSQL & "dsTituloPrincipal, "
                    glbSQL = glbSQL & "nmFonteTitulo, "
                    glbSQL = glbSQL & "tmFonteTitulo, "
                    glbSQL = glbSQL & "inAlinhamentoTitulo, "
                    glbSQL = glbSQL & "nrLinhasAposTitulo, "
                    glbSQL = glbSQL & "dsCabecalho1, "
                    glbSQL = glbSQL & "nmFonteCabecalho1, "
                    glbSQL = glbSQL & "tmFonteCabecalho1, "
                    glbSQL = glbSQL & "inAlinhamentoCabecalho1, "
                    glbSQL = glbSQL & "nrLinhasAposCabecalho1, "
                    glbSQL = glbSQL & "dsCabecalho2, "
                    glbSQL = glbSQL & "nmFonteCabecalho2, "
                    glbSQL = glbSQL & "tmFonteCabecalho2, "
                    glbSQL = glbSQL & "inAlinhamentoCabecalho2, "
                    glbSQL = glbSQL & "nrLinhasAposCabecalho2, "
                    glbSQL = glbSQL & "nmFonteDados, "
                    glbSQL = glbSQL & "tmFonteDados, "
                    glbSQL = glbSQL & "inSaidaPadrao, "
                    glbSQL = glbSQL & "dsNomeArquivo, "
                    glbSQL = glbSQL & "inAcentuacao, "
                    glbSQL = glbSQL & "inVisualizacao, "
                    glbSQL = glbSQL & "inSaidaCriptografada, "
                    glbSQL = glbSQL & "inImprimeRodape, "
                    glbSQL = glbSQL & "DSTEXTOFINAL)"
                    glbSQL = glbSQL & "VALUES ("
                    ' Each loop value from 4 to 8 matches exactly one branch, which appends the
                    ' numeric code followed by the report name. For code 4 the text so far ends
                    ' with "VALUES (4, "Relacão de Processos por Advogado"".
                    If tmpCdRel = 4 Then
                        glbSQL = glbSQL & 4
                        glbSQL = glbSQL & ", ""Relacão de Processos por Advogado"""
                    ElseIf tmpCdRel = 5 Then
                        glbSQL = glbSQL & 5
                        glbSQL = glbSQL & ", ""Custas por Processos"""
                    ElseIf tmpCdRel = 6 Then
                        glbSQL = glbSQL & 6
                        glbSQL = glbSQL & ", ""Relacão de Pessoas"""
                    ElseIf tmpCdRel = 7 Then
                        glbSQL = glbSQL & 7
                        glbSQL = glbSQL & ", ""Relação de Tabelas Gerais"""
                    ElseIf tmpCdRel = 8 Then
                        glbSQL = glbSQL & 8
                        glbSQL = glbSQL & ", ""Relação de Tabelas de Localização"""
                    End If
                    ' tmLinha, nrLinhasPagina and nrColunas default to 0. inImpressaoGrade and
                    ' inUsaTrueGrid get "N". The doubled quotes in VB put one pair of double
                    ' quotes around N in the SQL.
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", ""N"""
                    glbSQL = glbSQL & ", ""N"""
                    ' The report name is repeated as dsTituloPrincipal, so a new report's main
                    ' title is its name.
                    If tmpCdRel = 4 Then
                        glbSQL = glbSQL & ", ""Relacão de Processos por Advogado"""
                    ElseIf tmpCdRel = 5 Then
                        glbSQL = glbSQL & ", ""Custas por Processos"""
                    ElseIf tmpCdRel = 6 Then
                        glbSQL = glbSQL & ", ""Relacão de Pessoas"""
                    ElseIf tmpCdRel = 7 Then
                        glbSQL = glbSQL & ", ""Relação de Tabelas Gerais"""
                    ElseIf tmpCdRel = 8 Then
                        glbSQL = glbSQL & ", ""Relação de Tabelas de Localização"""
                    End If
                    ' Title font Courier New at size 8, with 0 for alignment and 0 lines after the
                    ' title.
                    glbSQL = glbSQL & ", ""Courier New"""
                    glbSQL = glbSQL & ", " & 8
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    ' A literal with a space inside the quotes yields a one-space string. Both
                    ' header lines get a one-space text and a one-space font name, with 0 for
                    ' size, alignment and lines after.
                    glbSQL = glbSQL & ", "" """
                    glbSQL = glbSQL & ", "" """
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", "" """
                    glbSQL = glbSQL & ", "" """
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    ' The data font is Courier New at size 8, and inSaidaPadrao is set to 2.
                    glbSQL = glbSQL & ", ""Courier New"""
                    glbSQL = glbSQL & ", " & 8
                    glbSQL = glbSQL & ", " & 2
                    ' dsNomeArquivo uses a fixed name per code that pads the code to four digits,
                    ' for example code 7 becomes Rel0007.xls.
                    If tmpCdRel = 4 Then
                        glbSQL = glbSQL & ", ""Rel0004.xls"""
                    ElseIf tmpCdRel = 5 Then
                        glbSQL = glbSQL & ", ""Rel0005.xls"""
                    ElseIf tmpCdRel = 6 Then
                        glbSQL = glbSQL & ", ""Rel0006.xls"""
                    ElseIf tmpCdRel = 7 Then
                        glbSQL = glbSQL & ", ""Rel0007.xls"""
                    ElseIf tmpCdRel = 8 Then
                        glbSQL = glbSQL & ", ""Rel0008.xls"""
                    End If
                    ' Five quote characters in VB produce an empty pair of quotes in SQL.
                    ' inAcentuacao and inVisualizacao get empty strings, inSaidaCriptografada 0,
                    ' inImprimeRodape -1, and DSTEXTOFINAL an empty string.
                    glbSQL = glbSQL & ", """""
                    glbSQL = glbSQL & ", """""
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & -1
                    glbSQL = glbSQL & ", """""
                    glbSQL = glbSQL & ")"

                    ' Runs the INSERT in execute mode with no recordset returned. On failure the
                    ' lookup snapshot is closed before jumping to the handler, so it is not left
                    ' open.
                    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                        tmpRst.Close()
                        GoTo Trata_Erro
                    End If
                End If
            Else
                ' A failed lookup ends the loop for all remaining codes. For example, a failure at
                ' code 6 leaves codes 6 to 8 unchecked.
                GoTo Trata_Erro
            End If
            ' Advances to the next report code. The Loop Until test after it ends the loop once
            ' the value passes 8.
            tmpCdRel = tmpCdRel + 1
        Loop Until tmpCdRel > 8

        ' After the last pass this closes the snapshot opened for code 8.
        tmpRst.Close()

        ' This point is reached only when all five codes were checked, and inserted where missing,
        ' without an error jump.
        funAlteraBase5020201 = True
        Exit Function

Trata_Erro: 
        ' Restores the default pointer first, so whatever supVerificaErro decides, the screen is
        ' not left showing a busy cursor.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' If supVerificaErro returns 1, Resume re-runs the statement that raised the error. If it
        ' returns 2, supLimpaForm is called. Any other value just falls through to the False
        ' result.
        Select Case supVerificaErro(Err)
            Case 1
                Resume 
            Case 2
                supLimpaForm()
        End Select
        ' Reached after case 2 or any other non-retry answer. A retry that succeeds continues
        ' normal flow instead.
        funAlteraBase5020201 = False

	End Function

	''' <summary>
	''' Builds in glbAdvogados a query for everyone linked to the process with inTipoPessoa 3 or 4,
	''' principal or not. Each person must also have an Advogado row. It returns the principal flag,
	''' name, naPessoa, legal nature, document number, OAB number and UF, with no address columns.
	''' </summary>
	Public Sub MontaSnapshotAdvogados(ByVal parcdProcesso As String)

		On Error GoTo Trata_Erro

		' The leading spaces and vbNewLine at the end of each piece only lay out the SQL text; the
		' database ignores them.
		glbAdvogados = "   SELECT  PessoaProcesso.cdPessoa, " & vbNewLine
		glbAdvogados = glbAdvogados & "                                    PessoaProcesso.inPrincipalPessoa," & vbNewLine
		glbAdvogados = glbAdvogados & "                                    Pessoa.nmPessoa, " & vbNewLine
		glbAdvogados = glbAdvogados & "                                    Pessoa.naPessoa, " & vbNewLine
		glbAdvogados = glbAdvogados & "                                    Pessoa.inNaturezaJuridica," & vbNewLine
		' The document number is exposed as XX_nrCpfCgc, the same alias used by every query in
		' this module, so readers can use one column name.
		glbAdvogados = glbAdvogados & "                                    Pessoa.nrCnpjCpf as XX_nrCpfCgc, " & vbNewLine
		glbAdvogados = glbAdvogados & "                                    Advogado.nrOAB, " & vbNewLine
		glbAdvogados = glbAdvogados & "                                    Advogado.sgUF " & vbNewLine
		glbAdvogados = glbAdvogados & "                            FROM    Pessoa " & vbNewLine
		' Both joins are inner joins, so a linked person with no Pessoa row or no Advogado row
		' does not appear.
		glbAdvogados = glbAdvogados & "                                    INNER JOIN PessoaProcesso " & vbNewLine
		glbAdvogados = glbAdvogados & "                                        ON  Pessoa.cdPessoa = PessoaProcesso.cdPessoa" & vbNewLine
		glbAdvogados = glbAdvogados & "                                    INNER JOIN Advogado " & vbNewLine
		glbAdvogados = glbAdvogados & "                                        ON  PessoaProcesso.cdPessoa = Advogado.cdPessoa " & vbNewLine
		' Val reads the leading number of the argument, and CStr turns it back into digits, so
		' only a number reaches the SQL. For example "123" gives 123, "12abc" gives 12, and "" or
		' "abc" gives 0, which matches cdProcesso = 0.
		glbAdvogados = glbAdvogados & "                            WHERE   PessoaProcesso.cdProcesso = " & CStr(Val(parcdProcesso)) & vbNewLine
		glbAdvogados = glbAdvogados & "                                    AND PessoaProcesso.inTipoPessoa IN (3, 4)"

		Exit Sub

' Only string concatenation can fail in this routine. If control leaves through this handler
' without a retry, glbAdvogados may keep a partially built query.
Trata_Erro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm()
		End Select

	End Sub

	''' <summary>
	''' Builds in glbAdvogPrinc a query for the process's principal lawyer only, meaning
	''' inTipoPessoa 3 with inPrincipalPessoa 'S'. Unlike glbAdvogados it leaves out type 4, and it
	''' adds birth date, state registration and a full address resolved through municipality, street
	''' position, street, neighbourhood and street type.
	''' </summary>
	Public Sub MontaSnapshotAdvogPrincipal(ByVal parcdProcesso As String)

		On Error GoTo Trata_Erro

		glbAdvogPrinc = "  SELECT  PessoaProcesso.cdProcesso, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    PessoaProcesso.inTipoPessoa," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    PessoaProcesso.inPrincipalPessoa, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    PessoaProcesso.cdPessoa," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.nmPessoa, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.naPessoa, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.inNaturezaJuridica," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.nrCnpjCpf as XX_nrCpfCgc, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.dtNascimento, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Pessoa.nrInscricaoEstadual," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Endereco.cdMunicipio, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Endereco.cdLogradouro, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Endereco.nrSegmento," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Endereco.dsComplemento, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Endereco.nrImovel, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Municipio.nmMunicipio," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Municipio.sgUf, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Municipio.cdMunicipioTJ, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    PosicaoLogradouro.dsSegmento," & vbNewLine
        ' When Endereco.inLocalExtra is 'N', the CEP comes from the street-position table;
        ' otherwise it comes from the address row itself. A NULL inLocalExtra does not equal 'N',
        ' so it also takes the address row's own value.
        glbAdvogPrinc = glbAdvogPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCEPnaoFormat, " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    PosicaoLogradouro.cdTpLogradouro," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    PosicaoLogradouro.cdBairro," & vbNewLine
        ' The same inLocalExtra rule chooses the neighbourhood and street names: the lookup tables
        ' for 'N', otherwise the free-text dsBairro and dsLogradouro stored on the address.
        glbAdvogPrinc = glbAdvogPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', Bairro.nmBairro, Endereco.dsBairro) AS nmBairro," & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Logradouro.naLogradouro, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    TipoLogradouro.nmTpLogradouro," & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    TipoLogradouro.naTpLogradouro, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    TipoLogradouro.cdTpLogradouroTJ, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Advogado.nrOAB, " & vbNewLine
		glbAdvogPrinc = glbAdvogPrinc & "                                    Advogado.sgUF " & vbNewLine
        ' The address tables use LEFT JOINs, so a person with no address still appears, with NULL
        ' in those columns. PosicaoLogradouro must match on all three keys: municipality, street
        ' and segment.
        glbAdvogPrinc = glbAdvogPrinc & "                            FROM    PessoaProcesso " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    INNER JOIN Pessoa" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  PessoaProcesso.cdPessoa = Pessoa.cdPessoa" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN Endereco " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  Pessoa.cdPessoa = Endereco.cdPessoa" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN Municipio " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  Endereco.cdMunicipio = Municipio.cdMunicipio" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN PosicaoLogradouro" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                            AND Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                            AND Endereco.nrSegmento = PosicaoLogradouro.nrSegmento" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN Logradouro" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                            AND PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN Bairro " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  PosicaoLogradouro.cdBairro = Bairro.cdBairro" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                            AND PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    LEFT JOIN TipoLogradouro" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro" & vbNewLine
        ' This inner join comes after the outer joins, so a principal person without an Advogado
        ' row is excluded even when the address matches.
        glbAdvogPrinc = glbAdvogPrinc & "                                    INNER JOIN Advogado " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        ON  Pessoa.cdPessoa = Advogado.cdPessoa" & vbNewLine
        ' The process code is reduced through Val and CStr, the same as in the other builders, so
        ' a non-numeric argument becomes 0.
        glbAdvogPrinc = glbAdvogPrinc & "                            WHERE   PessoaProcesso.cdProcesso = " & CStr(Val(parcdProcesso)) & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    AND PessoaProcesso.inTipoPessoa = 3" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    AND PessoaProcesso.inPrincipalPessoa = 'S'" & vbNewLine
        ' Keeps rows whose address type is NULL, which includes having no Endereco row at all, or
        ' type 1. A person whose only addresses have other types drops out entirely. A person with
        ' several type-1 addresses returns one row per address.
        glbAdvogPrinc = glbAdvogPrinc & "                                    AND (" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        Endereco.inTipoEndereco IS NULL " & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                        OR Endereco.inTipoEndereco = 1" & vbNewLine
        glbAdvogPrinc = glbAdvogPrinc & "                                    )"

		Exit Sub

' A retry answer re-runs the failed concatenation. Any other answer leaves glbAdvogPrinc as built
' up to that point.
Trata_Erro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm()
		End Select


	End Sub

	''' <summary>
	''' Builds in glbAutores a query for every person linked to the process with inTipoPessoa 1 or
	''' 14, principal or not. It returns only the principal flag, name, naPessoa, legal nature and
	''' document number, with no address or lawyer columns.
	''' </summary>
	Public Sub MontaSnapshotAutores(ByVal parcdProcesso As String)

		On Error GoTo Trata_Erro


		glbAutores = " SELECT  PessoaProcesso.cdPessoa, " & vbNewLine
		glbAutores = glbAutores & "                                PessoaProcesso.inPrincipalPessoa," & vbNewLine
		glbAutores = glbAutores & "                                Pessoa.nmPessoa, " & vbNewLine
		glbAutores = glbAutores & "                                Pessoa.naPessoa, " & vbNewLine
		glbAutores = glbAutores & "                                Pessoa.inNaturezaJuridica," & vbNewLine
		glbAutores = glbAutores & "                                Pessoa.nrCnpjCpf as XX_nrCpfCgc" & vbNewLine
		glbAutores = glbAutores & "                        FROM    PessoaProcesso " & vbNewLine
		' The inner join drops process links whose cdPessoa has no Pessoa row.
		glbAutores = glbAutores & "                                INNER JOIN Pessoa" & vbNewLine
		glbAutores = glbAutores & "                                    ON  PessoaProcesso.cdPessoa = Pessoa.cdPessoa" & vbNewLine
		' Only the numeric value of parcdProcesso is embedded; for example "0045" becomes 45.
		glbAutores = glbAutores & "                        WHERE   PessoaProcesso.cdProcesso = " & CStr(Val(parcdProcesso)) & vbNewLine
		glbAutores = glbAutores & "                                AND PessoaProcesso.inTipoPessoa IN (1, 14)"


		Exit Sub

' Same handler as the other builders. glbAutores may be left partly assigned when there is no
' retry.
Trata_Erro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm()
		End Select


	End Sub

	''' <summary>
	''' Builds in glbAutorPrinc the address-rich query for the principal author. It has the same
	''' projection and address joins as glbAdvogPrinc but no Advogado join or OAB columns, and it
	''' matches inTipoPessoa 1 or 14 with inPrincipalPessoa 'S'. If the process has a principal
	''' person of each type, both are returned.
	''' </summary>
	Public Sub MontaSnapshotAutorPrincipal(ByVal parcdProcesso As String)

		On Error GoTo Trata_Erro

		' The tab characters inside these literals are only whitespace in the SQL text.
		glbAutorPrinc = "  SELECT	PessoaProcesso.cdProcesso, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    PessoaProcesso.inTipoPessoa, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    PessoaProcesso.inPrincipalPessoa, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    PessoaProcesso.cdPessoa, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.nmPessoa, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.naPessoa, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.inNaturezaJuridica, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.nrCnpjCpf as XX_nrCpfCgc, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.dtNascimento, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Pessoa.nrInscricaoEstadual, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Endereco.cdMunicipio, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Endereco.cdLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Endereco.nrSegmento, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Endereco.dsComplemento, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Endereco.nrImovel, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Municipio.nmMunicipio, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Municipio.sgUf, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Municipio.cdMunicipioTJ, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    PosicaoLogradouro.dsSegmento, " & vbNewLine
        ' As in glbAdvogPrinc, inLocalExtra 'N' takes CEP, neighbourhood and street from the
        ' lookup tables, and any other value, including NULL, takes them from the address row.
        glbAutorPrinc = glbAutorPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCEPnaoFormat, " & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    PosicaoLogradouro.cdTpLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    PosicaoLogradouro.cdBairro, " & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', Bairro.nmBairro, Endereco.dsBairro) AS nmBairro, " & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    IIF(Endereco.inLocalExtra = 'N', Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    Logradouro.naLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    TipoLogradouro.nmTpLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    TipoLogradouro.naTpLogradouro, " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    TipoLogradouro.cdTpLogradouroTJ " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                            FROM	PessoaProcesso " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    INNER JOIN Pessoa " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	PessoaProcesso.cdPessoa = Pessoa.cdPessoa" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN Endereco " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	Pessoa.cdPessoa = Endereco.cdPessoa" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN Municipio " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	Endereco.cdMunicipio = Municipio.cdMunicipio" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN PosicaoLogradouro " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                            AND Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                            AND Endereco.nrSegmento = PosicaoLogradouro.nrSegmento" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN Logradouro " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                            AND PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN Bairro " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	PosicaoLogradouro.cdBairro = Bairro.cdBairro " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                            AND PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio" & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                    LEFT JOIN TipoLogradouro " & vbNewLine
		glbAutorPrinc = glbAutorPrinc & "                                        ON	PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro " & vbNewLine
		' Val then CStr keeps only the numeric part of the process code, for example "7x" becomes
		' 7.
		glbAutorPrinc = glbAutorPrinc & "                            WHERE	PessoaProcesso.cdProcesso = " & CStr(Val(parcdProcesso)) & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    AND PessoaProcesso.inTipoPessoa IN (1, 14)" & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    AND PessoaProcesso.inPrincipalPessoa = 'S'" & vbNewLine
        ' NULL covers a person with no address row. Otherwise only type-1 addresses pass, and each
        ' matching address yields its own row.
        glbAutorPrinc = glbAutorPrinc & "                                    AND (" & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                        Endereco.inTipoEndereco IS NULL " & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                        OR Endereco.inTipoEndereco = 1" & vbNewLine
        glbAutorPrinc = glbAutorPrinc & "                                    )"

		Exit Sub

' The same shared handler. A non-retry outcome can leave glbAutorPrinc holding a partial query.
Trata_Erro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm()
		End Select


	End Sub

	''' <summary>
	''' Builds in glbCadastro a query that reads registry data for the process from the XML_CDA
	''' column of the certificates linked to it through CERTIDAO_DIVIDA_ATIVA_PROCESSO. The type
	''' abbreviation comes from TipoCadastro. The XML .value() method and CAST syntax are SQL Server
	''' features, so this text only runs on that platform.
	''' </summary>
	Public Sub MontaSnapshotCadastro(ByVal parcdProcesso As String)

		On Error GoTo Trata_Erro


		glbCadastro = "
				SELECT DISTINCT
					naTipoCadastro,
					nrCadastro,
					CAST( nmProprietRazao AS VARCHAR(150) ) nmProprietRazao,
					CAST( XX_nrCpfCgc AS VARCHAR(14) ) XX_nrCpfCgc,
					CAST( nrImovel AS VARCHAR(10) ) nrImovel,
					CAST( dsComplEndereco AS VARCHAR(50) ) dsComplEndereco,
					CAST( nmMunicipio AS VARCHAR(50) ) nmMunicipio,
					CAST( sgUf AS VARCHAR(2) ) sgUf,
					CAST( nmLogradouro AS VARCHAR(50) ) nmLogradouro,
					CAST( naLogradouro AS VARCHAR(50) ) naLogradouro,
					CAST( nmBairro AS VARCHAR(60) ) nmBairro
				FROM
					(
						SELECT
							TipoCadastro.naTipoCadastro                                                                                             			AS naTipoCadastro,
							CERTIDAO_DIVIDA_ATIVA.NUMERO_CADASTRO		                                                                            			AS nrCadastro,			
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/NomeRazaoSocial)[1]', 'varchar(max)') AS TEXT )	AS nmProprietRazao,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/CpfCnpj/*)[1]', 'varchar(max)') AS TEXT )		AS XX_nrCpfCgc,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Numero)[1]', 'varchar(max)') AS TEXT )	            AS nrImovel,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Complemento)[1]', 'varchar(max)') AS TEXT )	        AS dsComplEndereco,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Municipio)[1]', 'varchar(max)') AS TEXT )	        AS nmMunicipio,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Uf)[1]', 'varchar(max)') AS TEXT )			        AS sgUf,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Logradouro)[1]', 'varchar(max)') AS TEXT )	        AS nmLogradouro,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Logradouro)[1]', 'varchar(max)') AS TEXT )	        AS naLogradouro,
							CAST( CERTIDAO_DIVIDA_ATIVA.XML_CDA.value('(/CDAe/Dados/Versao/EnderecoCadastro/Bairro)[1]', 'varchar(max)') AS TEXT )	            AS nmBairro
                        FROM		CERTIDAO_DIVIDA_ATIVA
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO ON
								CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA = CERTIDAO_DIVIDA_ATIVA.ID
                            INNER JOIN Processo ON
								PROCESSO.cdProcesso = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                            INNER JOIN TipoCadastro ON
								TipoCadastro.cdTipoCadastro = CERTIDAO_DIVIDA_ATIVA.TIPO_CADASTRO			
                        WHERE
							PROCESSO.cdProcesso = " & CStr( Val( parcdProcesso ) ) & "
					) Dados "

		' Only the text is stored here; the query is run later by whichever code reads
		' glbCadastro.
		Exit Sub

' Errors here can only come from building the string. Without a retry, glbCadastro keeps whatever
' value it had when the error occurred.
Trata_Erro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm()
		End Select


	End Sub

End Module
