' Builds a spreadsheet listing of legal processes and their people, filtered by the form's
' choices. The handler first assembles one SQL query in glbSQL: the base joins, then any optional
' joins, then the WHERE text that funFiltrosRelatorio leaves in locWHERE, then the ordering from
' subOrderByRelatorio, in that order. It walks the resulting snpProcesso rows and writes each
' process in one of two layouts, advancing the shared row counter locLinha. Headers are reprinted
' when the area, action type or subject changes, or when a page break is near. It ends by writing
' a total, setting column widths and finalizing the report.
Imports PrilaLio
Imports LannoLia
Imports LannoLia.modSUEXCEL
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmRelacaoProcessos
	Inherits PrilaLio.SUForm

	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
		On Error GoTo Erro_Frm_Imprime

		Dim snpPessoaAutor As DAORecordset
		Dim locPessoaAutor As String
		Dim locClientePessoaAutor As String
		Dim locPessoaAdv As String
		Dim locClientePessoaAdv As String
		Dim locObservacao2 As String
		Dim locInicioObs As Integer
		Dim locLimObs As Integer
		Dim locFinalObs As Short

		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

		locPessoaAutor = ""
		locClientePessoaAutor = ""
		locPessoaAdv = ""
		locClientePessoaAdv = ""
		locObservacao2 = ""

		Call subDescricaoLabels()

		' With the certificate option, the two extra joins can return the same row once per linked
		' certificate, so DISTINCT folds those repeats back into one.
		glbSQL = " SELECT "
		If chComCDAAtualizada.Checked Then
			glbSQL += "DISTINCT"
		End If

		glbSQL += " Processo.cdProcesso, Processo.nrDistribuicao, Processo.dtInclusao,"
		glbSQL += " Processo.dtDistribuicao, Processo.cdArea, Processo.cdTipoAcao, "
		glbSQL += " Processo.cdAssunto, Processo.cdOrgao, Processo.cdVara, "
		glbSQL += " Processo.inNatureza, Processo.inTipoProcedimento, CONVERT(VARCHAR(MAX),Processo.dsObservacao) AS dsObservacao, "
		glbSQL += " Processo.inSituacaoProcesso, PessoaProcesso.incliente, "
		glbSQL += " Pessoa.naPessoa, PessoaProcesso.inPrincipalPessoa, Processo.nrPasta "
		glbSQL += " FROM (PessoaProcesso "
		glbSQL += " INNER JOIN Pessoa "
		glbSQL += " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa) "
		glbSQL += " INNER JOIN Processo "
		glbSQL += " ON PessoaProcesso.cdProcesso = Processo.cdProcesso"

		' Envio joins in only for the third interval option or a typed envio code, so the query
		' has that table only when those filters are in use.
		If (optIntervalo(2).Value Or mskcdEnvio.Text <> "") Then
			glbSQL += " INNER JOIN Envio ON Processo.cdEnvio = Envio.cdEnvio"
		End If

		If chComCDAAtualizada.Checked Then
			glbSQL += " INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP ON CDAP.ID_PROCESSO_CDPROCESSO = Processo.cdProcesso "
			glbSQL += " INNER JOIN CERTIDAO_DIVIDA_ATIVA CDA ON CDA.ID = CDAP.ID_CERTIDAO_DIVIDA_ATIVA "
		End If

		' funFiltrosRelatorio must run before locWHERE is appended. On failure, focus returns to
		' the person-type list and the cursor is restored before leaving.
		If Not funFiltrosRelatorio() Then
			Call supVoltaCampo(lstTipoPessoa)
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

		glbSQL = glbSQL & locWHERE
		Call subOrderByRelatorio()

		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
			Exit Sub
		End If

		If snpProcesso.EOF Then
			Call supSMsgBox("Não há dados a serem impressos!", MsgBoxStyle.Exclamation)
			Call modTALMERIA.supLimpaForm(Me)
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			snpProcesso.Close()
			Exit Sub
		End If

		locLinha = 2
		' Packs the report settings into tagged fields read by supXLSInicializaRelatorio: version,
		' upper-cased municipality name, the user code padded to three digits as the file name,
		' the current time, then layout tags. For example, user 7 gives "007.XLS".
		locParametro = "<@" & VBLibrary.VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@><@" & UCase(modPCPROJET.glbNmPrefeitura.Value) & "@><@" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@><@" & VBLibrary.VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"

		If glbIdImprimeLogoRelatorios Then
			locParametro += "<LOGO>"
		End If

		If Not supXLSInicializaRelatorio(1, locParametro) Then
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Call modTALMERIA.supLimpaForm(Me)
			Exit Sub
		End If

		' locImprimiCabecalho = 1 means the title line is still due. It is set to 2 once the title
		' is written and back to 1 on every new page.
		glbCabecLinIni = 0
		glbCabecColIni = 0
		glbCabecColFim = 0
		locImprimiCabecalho = 1

		Call ImprimeCabecalho()

		glbCabecLinFim = 0

		' Seeds the previous-group keys from the first row, so the first pass does not reprint the
		' header just written.
		locCdArea = snpProcesso("cdarea").Value
		locCdTipoAcao = snpProcesso("cdtipoacao").Value
		locCdAssunto = snpProcesso("cdassunto").Value

		While Not snpProcesso.EOF

			If chkRelacaoGeral.Value = 0 Then
				' Values are compared through Val, so keys differing only in text form, such as
				' "01" and "1", count as the same group.
				If Val(locCdArea) <> Val(snpProcesso("cdarea").Value) Or Val(locCdTipoAcao) <> Val(snpProcesso("cdtipoacao").Value) Or Val(locCdAssunto) <> Val(snpProcesso("cdassunto").Value) Then

					Call ImprimeCabecalho()
				End If
			End If

			' The first layout puts one line per process with a single person. The other layout
			' uses two lines that show both the principal person of types 1/14 and that of types
			' 2/15.
			If optTipoRelatorio(1).Value Then
				Call supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 1, "D", 8)
				Call supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 2, "E", 8)
				Call supXLSImprimeCelula(snpProcesso("dtInclusao"), locLinha, 3, "E", 8, , , , , , 17)
				Call supXLSImprimeCelula(snpProcesso("dtDistribuicao"), locLinha, 4, "E", 8, , , , , , 17)
				Call supXLSImprimeCelula(snpProcesso("nrPasta"), locLinha, 5, "E", 8)

				' When a person filter is set, the joined naPessoa is the filtered person. The
				' principal person of the role chosen in optListar is therefore fetched per
				' process instead.
				If mskCdPessoa.Text <> "" Then
					glbSQL = "SELECT naPessoa, incliente  "
					glbSQL += " FROM PessoaProcesso INNER JOIN Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
					glbSQL = glbSQL + " WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
					If optListar(1).Value = True Then
						glbSQL += " AND (PessoaProcesso.inTipoPessoa = " & 1 & " or PessoaProcesso.inTipoPessoa = " & 14 & ") and PessoaProcesso.inPrincipalPessoa = ""S"""
					Else
						glbSQL += " AND (PessoaProcesso.inTipoPessoa = " & 2 & " or PessoaProcesso.inTipoPessoa = " & 15 & ") And PessoaProcesso.inPrincipalPessoa = ""S"""
					End If
					If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaAutor) Then Exit Sub
					Call supXLSImprimeCelula(snpPessoaAutor("naPessoa"), locLinha, 7, "E", 8)
					' "(C)" goes in column 6 beside the name when that person's incliente flag is
					' "S".
					If snpPessoaAutor("incliente").Value = "S" Then
						Call supXLSImprimeCelula("(C)", locLinha, 6, "C", 8)
					End If
				Else
					Call supXLSImprimeCelula(snpProcesso("naPessoa"), locLinha, 7, "E", 8)
					If snpProcesso("incliente").Value = "S" Then
						Call supXLSImprimeCelula("(C)", locLinha, 6, "C", 8)
					End If
				End If

				If chkObservacao.Value = 1 Then
					' Long observations are printed in chunks of at most 1200 characters, five
					' chunks at most. Each chunk goes into columns 3 to 7 merged on its own row,
					' and the row height is fitted to it.
					If Not IsNull(snpProcesso("dsobservacao")) Then
						locObservacao2 = snpProcesso("dsobservacao").Value
						locInicioObs = 1
						locLimObs = 1200
						locFinalObs = 0
						Call supXLSPulaLinha(1, locLinha)

						For locContador = 1 To 5
							' A remainder over 1200 characters is cut at its last space within the
							' first 1200. For 3000 characters with a space at 1190, the chunk is
							' 1190 characters, locInicioObs becomes 1191, and the next pass sees
							' the last 1810 characters.
							If VB6Methods.Len6(locObservacao2) > 1200 Then
								locObservacao2 = Mid(locObservacao2, 1, 1200)
								locFinalObs = InStrRev(locObservacao2, " ")
								locLimObs = locLimObs + 1200
							ElseIf VB6Methods.Len6(locObservacao2) > 0 Then
								' An empty search string makes InStrRev return the string's
								' length, so a remainder of 1200 characters or fewer is printed
								' whole.
								locFinalObs = InStrRev(locObservacao2, "")
							End If

							If VB6Methods.Len6(locObservacao2) > 0 Then

								' The leading apostrophe makes the cell store the text as text.
								' Carriage returns are dropped, leaving line feeds to break lines
								' inside the wrapped cell.
								Call supXLSImprimeCelula("'" & Replace(Mid(locObservacao2, 1, locFinalObs), Chr(13), ""), locLinha, 3, "J", 8, , , , , "S", 0, , True)
								Call supXLSAjustaColuna(3, 82)
								Call supXLSAjustaLinha(locLinha)
								Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 7)
								locInicioObs = locInicioObs + locFinalObs

								' The remainder is always re-read from the recordset field
								' starting at locInicioObs. It is not taken from the truncated
								' working copy.
								locObservacao2 = Mid(snpProcesso("dsobservacao").Value, locInicioObs)
							End If
						Next
					End If
				End If
			Else
				' Both roles are fetched in one query sorted by type. If a role has several
				' principal rows, the last one read wins.
				glbSQL = "SELECT naPessoa, inTipopessoa, incliente "
				glbSQL += " FROM PessoaProcesso INNER JOIN Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
				glbSQL = glbSQL + " WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
				glbSQL += " AND (PessoaProcesso.inTipoPessoa = " & 1
				glbSQL += " OR PessoaProcesso.inTipoPessoa = " & 14
				glbSQL += " OR PessoaProcesso.inTipoPessoa = " & 2
				glbSQL += " OR PessoaProcesso.inTipoPessoa = " & 15 & ")"
				glbSQL += " And PessoaProcesso.inPrincipalPessoa = ""S"""
				glbSQL += " ORDER BY inTipoPessoa"
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaAutor) Then Exit Sub

				If Not snpPessoaAutor.EOF Then
					While Not snpPessoaAutor.EOF
						If snpPessoaAutor("inTipoPessoa").Value = 1 Or snpPessoaAutor("inTipoPessoa").Value = 14 Then
							locPessoaAutor = snpPessoaAutor("naPessoa").Value
							If snpPessoaAutor("incliente").Value = "S" Then
								locClientePessoaAutor = "(C)"
							End If
						ElseIf snpPessoaAutor("inTipoPessoa").Value = 2 Or snpPessoaAutor("inTipoPessoa").Value = 15 Then
							locPessoaAdv = snpPessoaAutor("naPessoa").Value
							If snpPessoaAutor("incliente").Value = "S" Then
								locClientePessoaAdv = "(C)"
							End If
						End If
						snpPessoaAutor.MoveNext()
					End While
				End If

				Call supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 1, "D", 8)
				Call supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 2, "E", 8)
				Call supXLSImprimeCelula(snpProcesso("dtInclusao"), locLinha, 3, "E", 8, , , , , , 17)

				' A null órgão leaves column 4 empty, but columns 4 and 5 are still merged so both
				' lines keep the same shape.
				If Not IsNull(snpProcesso("cdOrgao")) Then
					Call supXLSImprimeCelula(ProcuraOrgao(snpProcesso("cdOrgao").Value), locLinha, 4, "E", 8)
				End If
				Call supXLSAgrupaCelulas(locLinha, 4, locLinha, 5)
				Call supXLSImprimeCelula(locClientePessoaAutor, locLinha, 6, "E", 8)
				' Names and client marks are cleared right after printing, so a process with no
				' person in a role does not reuse the previous process's values.
				locClientePessoaAutor = ""
				Call supXLSImprimeCelula(locPessoaAutor, locLinha, 7, "E", 8)
				locPessoaAutor = ""

				Call supXLSPulaLinha(1, locLinha)
				Call supXLSImprimeCelula(snpProcesso("nrPasta"), locLinha, 2, "E", 8)
				Call supXLSImprimeCelula(snpProcesso("dtDistribuicao"), locLinha, 3, "E", 8, , , , , , 17)
				If Not IsNull(snpProcesso("cdOrgao")) And Not IsNull(snpProcesso("cdVara")) Then
					Call supXLSImprimeCelula(ProcuraVara(snpProcesso("cdOrgao").Value, snpProcesso("cdVara").Value), locLinha, 4, "E", 8)
				End If
				Call supXLSAgrupaCelulas(locLinha, 4, locLinha, 5)
				Call supXLSImprimeCelula(locClientePessoaAdv, locLinha, 6, "E", 8)
				locClientePessoaAdv = ""
				Call supXLSImprimeCelula(locPessoaAdv, locLinha, 7, "E", 8)
				locPessoaAdv = ""

				' The extra skip separates this layout's observation block from the two data
				' lines.
				Call supXLSPulaLinha(1, locLinha)

				If chkObservacao.Value = 1 Then
					If Not IsNull(snpProcesso("dsobservacao")) Then
						locObservacao2 = snpProcesso("dsobservacao").Value
						locInicioObs = 1
						locLimObs = 1200
						locFinalObs = 0

						For locContador = 1 To 5
							If VB6Methods.Len6(locObservacao2) > 1200 Then

								locObservacao2 = Mid(locObservacao2, 1, 1200)
								locFinalObs = InStrRev(locObservacao2, " ")
								locLimObs = locLimObs + 1200
							ElseIf VB6Methods.Len6(locObservacao2) > 0 Then
								locFinalObs = InStrRev(locObservacao2, "")
							End If

							If VB6Methods.Len6(locObservacao2) > 0 Then

								Call supXLSImprimeCelula("'" & Replace(Mid(locObservacao2, 1, locFinalObs), Chr(13), ""), locLinha, 3, "J", 8, , , , , "S", 0, , True)
								Call supXLSAjustaColuna(3, 82)
								Call supXLSAjustaLinha(locLinha)
								Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 7)
								locInicioObs = locInicioObs + locFinalObs

								locObservacao2 = Mid(snpProcesso("dsobservacao").Value, locInicioObs)
							End If
						Next
					End If
				End If
			End If

			Call supXLSPulaLinha(1, locLinha)

			' Stores this row's keys for the group-change test on the next row.
			locCdArea = snpProcesso("cdarea").Value
			locCdTipoAcao = snpProcesso("cdtipoacao").Value
			locCdAssunto = snpProcesso("cdassunto").Value

			' SAJ details are added only when the checkbox is on and the process nature is "J".
			If chkInformacoesSAJ.Value = 1 And snpProcesso("inNatureza").Value = "J" Then
				Call subImprimeInformacoesSAJ()
			End If

			' Breaks the page when the next four rows would cross a page boundary. With 60 lines
			' per page and locLinha at 58, Int(58/60)=0 but Int(62/60)=1, so a new page and header
			' start here.
			loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
			loctotPaginasFutur = Int((locLinha + 4) / glbnrLinhasPorPagina)

			If loctotPaginasFutur - loctotPaginasAtual <> 0 Then

				Call supXLSNovaPagina(locLinha)
				locImprimiCabecalho = 1
				Call ImprimeCabecalho()
			End If

			If locImprimiCabecalho = 1 Then
				Call supXLSImprimeCelula("Relação de Processos", locLinha, 1, "C", 10, 1, , , , , 0)
				locImprimiCabecalho = 2
			End If

			snpProcesso.MoveNext()
		End While

		Call supXLSPulaLinha(1, locLinha)
		Call supXLSPulaLinha(1, locLinha)

		Call supXLSImprimeCelula("TOTAL:", locLinha, 1, "E", 10, 1, , , , , 0)
		' The loop has already moved to EOF, so RecordCount reflects every row read rather than
		' only the first.
		Call supXLSImprimeCelula(snpProcesso.RecordCount, locLinha, 2, "E", 10, 1, , , , , 0)

		snpProcesso.Close()

		' These fixed widths are applied last and set the final width of each of the seven
		' columns.
		Call supXLSAjustaColuna(1, 9)
		Call supXLSAjustaColuna(2, 23)
		Call supXLSAjustaColuna(3, 10)
		Call supXLSAjustaColuna(4, 10)
		Call supXLSAjustaColuna(5, 21)
		Call supXLSAjustaColuna(6, 4)
		Call supXLSAjustaColuna(7, 31)

		Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)
		Call supXLSFinalizaRelatorio(glbQuebraPagina, "Relação de Processos", modPCPROJET.glbNmPrefeitura.Value)

		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

		Call modTALMERIA.supLimpaForm(Me)
		Exit Sub


Erro_Frm_Imprime:

		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

		' supVerificaErro decides the outcome. A result of 1 retries the failing statement through
		' Resume, and 2 clears the form. Any other result leaves the sub with the form as it is.
		Select Case supVerificaErro(Err)
			Case 1 ' CONTINUA
				Resume
			Case 2 ' ABORTA PROCESSO
				Call modTALMERIA.supLimpaForm(Me)
		End Select
	End Sub

End Class
