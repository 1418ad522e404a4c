' Generates lawsuit records in batch from certificates that are not yet tied to a process.
' funMontaSQLCertidao checks the filter fields and builds the certificate query in locSQL; its
' ORDER BY decides how SubInserenaGrid folds the rows of snpCertidao into the locCertidao array
' and sizes trgCertidao. For each certificate, subGravaProcesso builds a Processo INSERT in the
' shared glbSQL, and subGravaPessoaProcesso writes the two party rows for the same locCdProcesso,
' using entry locCertidao(locContador). subMostraDadosParametroSistema must run first, because it
' loads locPessoaPrefeitura and the default area, action type and subject. Most routines share one
' error pattern that lets supVerificaErro choose between retrying the failing statement and
' clearing the form.
Option Strict Off
Option Explicit On

Imports VBRUN = VBLibrary.VBRUN
Imports VBLibrary
Imports PrilaLio
Imports LannoLia
Imports TORRAVO.Utils

Partial Friend Class frmGeracaoProcLote
	Inherits PrilaLio.SUForm


	''' <summary>
	''' Inserts two PessoaProcesso rows for locCdProcesso. Pass 1 writes the author
	''' locPessoaPrefeitura with type 1 and both flags "S". Pass 2 writes the holder of
	''' locCertidao(locContador) with type 2, principal "S" and inCliente Null, so locContador must
	''' already point at the current certificate.
	''' </summary>
	Sub subGravaPessoaProcesso()
		On Error GoTo LocalErr

		locContadorPessoaProcesso = 1
		Do
text0:
			glbSQL = "INSERT INTO PessoaProcesso ("
			glbSQL = glbSQL & "cdProcesso, "
			glbSQL = glbSQL & "cdPessoa, "
			glbSQL = glbSQL & "inTipoPessoa, "
			glbSQL = glbSQL & "inPrincipalPessoa, "
			glbSQL = glbSQL & "inCliente) "
			glbSQL = glbSQL & "VALUES ("
			glbSQL = glbSQL & locCdProcesso

			If locContadorPessoaProcesso = 1 Then
				glbSQL = glbSQL & ", " & locPessoaPrefeitura
			Else
				glbSQL = glbSQL & ", " & locCertidao(locContador).cdPessoa
				' The defendant's code stays in loccdPessoaReu after the loop ends.
				loccdPessoaReu = locCertidao(locContador).cdPessoa
			End If

			If locContadorPessoaProcesso = 1 Then
				glbSQL = glbSQL & ", " & 1
				' Chr(34) wraps the flag in double quotes so it goes into the SQL as a text
				' literal.
				glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
				glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
			Else
				glbSQL = glbSQL & ", " & 2
				glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
				glbSQL = glbSQL & ", " & "Null"
			End If

			glbSQL = glbSQL & ")"

			' A result above zero counts as failure: the open transaction is rolled back and
			' control jumps to the handler.
			If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
				Call supRollback()
				GoTo LocalErr
			End If
text1:
			locContadorPessoaProcesso = locContadorPessoaProcesso + 1
		Loop While locContadorPessoaProcesso <= 2

		Exit Sub
LocalErr:

		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		' A result of 1 makes Resume run the failing statement again, and 2 clears the form; any
		' other value simply ends the routine.
		Select Case supVerificaErro(Err)
			Case 1

				Resume
			Case 2

				Call supLimpaForm(Me)
		End Select
	End Sub

	''' <summary>
	''' Only builds the INSERT text in glbSQL and runs nothing. The caller must execute it before
	''' anything else, such as subGravaPessoaProcesso, reuses glbSQL. The VALUES list must keep the
	''' same order as the 32 columns above.
	''' </summary>
	Sub subGravaProcesso()

text0:

		glbSQL = "INSERT INTO Processo ("
text1:

		glbSQL = glbSQL & "cdprocesso, "
		glbSQL = glbSQL & "cdEnvio, "
		glbSQL = glbSQL & "cdOrgao, "
		glbSQL = glbSQL & "cdVara, "
		glbSQL = glbSQL & "nrDistribuicao, "
		glbSQL = glbSQL & "inNatureza, "
		glbSQL = glbSQL & "dtInclusao, "
		glbSQL = glbSQL & "dtDistribuicao, "
		glbSQL = glbSQL & "nrFolhas, "
		glbSQL = glbSQL & "insituacaoProcesso, "
		glbSQL = glbSQL & "vlSucumbenciaCalculado, "
		glbSQL = glbSQL & "nrVolumes, "
		glbSQL = glbSQL & "nrPasta, "
		glbSQL = glbSQL & "vlSucumbenciaRecebido, "
		glbSQL = glbSQL & "inTipoProcedimento, "
		glbSQL = glbSQL & "vlCausa, "
		glbSQL = glbSQL & "cdFase, "
		glbSQL = glbSQL & "cdArea, "
		glbSQL = glbSQL & "cdTipoAcao, "
		glbSQL = glbSQL & "cdAssunto, "
		glbSQL = glbSQL & "inRejeitadoTJ, "
		glbSQL = glbSQL & "cdProcessoOrigem, "
		glbSQL = glbSQL & "nrRetornoTJ, "
		glbSQL = glbSQL & "dsobservacao, "
		glbSQL = glbSQL & "cdProcessoSP, "
		glbSQL = glbSQL & "dtAnoExercicio, "
		glbSQL = glbSQL & "vlPedidoCausa,  "
		glbSQL = glbSQL & "vlEstimado,  "
		glbSQL = glbSQL & "dtAtualizacao,  "
		glbSQL = glbSQL & "inProbabilidadePerda,  "
		glbSQL = glbSQL & "cdTipoPrefixoPasta,  "
		glbSQL = glbSQL & "nrSeqPasta  "
		glbSQL = glbSQL & " )"
text2:
		glbSQL = glbSQL & "VALUES ("
		glbSQL = glbSQL & locCdProcesso
		glbSQL = glbSQL & ", Null"
		' cdOrgao gets the whole-number value of the field, for example "0012" becomes 12; empty
		' or zero text writes Null.
		glbSQL = glbSQL & ", " & If(Val(mskcdOrgao.Text) > 0, CStr(CLng(Val(mskcdOrgao.Text))), "Null") 'cdOrgao
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", Null"
		' List index 0 stores "A" and any other selection stores "J".
		If cmbInNatureza.ListIndex = 0 Then
			glbSQL = glbSQL & ", " & Chr(34) & "A" & Chr(34)
		Else
			glbSQL = glbSQL & ", " & Chr(34) & "J" & Chr(34)
		End If
		' Today's date goes in as a #month/day/year# literal with no time part.
		glbSQL = glbSQL & ", #" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "# "
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", " & Chr(34) & "A" & Chr(34)
		glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlSucumbenciaCalculado)
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", " & 0
		' List indexes 0 to 3 map to the text codes "1" to "4".
		If cmbTipoProcedimento.ListIndex = 0 Then
			glbSQL = glbSQL & ", " & Chr(34) & "1" & Chr(34)
		ElseIf cmbTipoProcedimento.ListIndex = 1 Then
			glbSQL = glbSQL & ", " & Chr(34) & "2" & Chr(34)
		ElseIf cmbTipoProcedimento.ListIndex = 2 Then
			glbSQL = glbSQL & ", " & Chr(34) & "3" & Chr(34)
		ElseIf cmbTipoProcedimento.ListIndex = 3 Then
			glbSQL = glbSQL & ", " & Chr(34) & "4" & Chr(34)
		End If
		glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locTotalVlCausa)
		glbSQL = glbSQL & ", Null"
		' Area, action type and subject go through Val, so text that is not numeric is written as
		' 0.
		glbSQL = glbSQL & ", " & CStr(CLng(Val(mskArea.Text)))
		glbSQL = glbSQL & ", " & CStr(CLng(Val(mskTipoAcao.Text)))
		glbSQL = glbSQL & ", " & CStr(CLng(Val(mskAssunto.Text)))
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", Null"
		glbSQL = glbSQL & ", Null"
		' An empty observation writes Null. Otherwise embedded quotes are doubled so the text
		' cannot close the literal early: ab"c becomes "ab""c".
		glbSQL = glbSQL & ", " & If(mskdsObservacao.Text = "", "Null", Chr(34) & Replace(mskdsObservacao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34))
		' cdProcessoSP gets a value only when locSGUFMunicipio is "SP".
		If locSGUFMunicipio = "SP" Then
			glbSQL = glbSQL & ", " & proxSequenciaProcessoSP()
		Else
			glbSQL = glbSQL & ", Null"
		End If
		' dtAnoExercicio is the current year; the remaining six columns get fixed zeros and a
		' Null.
		glbSQL = glbSQL & ", " & Year(Now)
		glbSQL = glbSQL & ", 0 "
		glbSQL = glbSQL & ", 0 "
		glbSQL = glbSQL & ", Null "
		glbSQL = glbSQL & ", 0 "
		glbSQL = glbSQL & ", 0 "
		glbSQL = glbSQL & ", 0 "

		glbSQL = glbSQL & ")"

	End Sub
	''' <summary>
	''' Reads cdProcessoSP from ParametroSistema through the shared glbSnapShot and returns it
	''' unchanged, without advancing the stored value. It returns 1 when the field is Null.
	''' </summary>
	Public Function proxSequenciaProcessoSP() As Integer
		Dim strSQL As String
		Dim vlRetorno As Integer
		On Error GoTo LocalErr
		strSQL = "Select cdProcessoSP from ParametroSistema "
		vlRetorno = 1
		If supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
			' Raising 32000 sends a failed open to the same handler as any other error.
			Err.Raise(32000)
		End If
		If Not IsNull(glbSnapShot("cdProcessoSP")) Then
			vlRetorno = glbSnapShot("cdProcessoSP").Value
		End If
		glbSnapShot.Close()
		proxSequenciaProcessoSP = vlRetorno
		Exit Function

LocalErr:
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				Call supLimpaForm(Me)
		End Select
		' After the handler runs, the result is vlRetorno, which stays 1 unless the field had
		' already been read.
		proxSequenciaProcessoSP = vlRetorno

	End Function

	''' <summary>
	''' Folds the ordered rows of snpCertidao into locCertidao, one entry per run of consecutive
	''' rows with the same year and number, then sets the grid's row count. Entries start at index
	''' 1, and index 0 is never filled.
	''' </summary>
	Sub SubInserenaGrid()

		Dim locAnoAnterior As Short
		Dim locCertidaoAnterior As Integer
		Dim locSomaDevlParcela, locSomaDevlParcelaOriginal As Double
		Dim locCertidaoBloqueada As Boolean
		Dim locContadorCertidao As Short
		Dim locPrimeiraCertidao As Boolean

		' Moving to the last record and back makes DAO fetch the whole recordset before the loop
		' reads it from the start.
		snpCertidao.MoveLast(0)
		snpCertidao.MoveFirst()

		locSomaDevlParcela = 0
		locSomaDevlParcelaOriginal = 0
		locCertidaoBloqueada = False
		locContadorCertidao = 0
		locPrimeiraCertidao = True

		' ReDim(1) creates slots 0 and 1, and each new certificate adds one more slot, so UBound
		' always equals the number of filled entries.
		ReDim locCertidao(1)
		locContador = 1
		Do While Not snpCertidao.EOF
			If Not locPrimeiraCertidao Then
				' A change of year or number closes the current entry: it stores the sums, resets
				' the counters and opens the next slot. For example, rows 2020/15, 2020/15,
				' 2020/16 give two entries.
				If locAnoAnterior <> snpCertidao("dtAnoCertidao").Value Or locCertidaoAnterior <> snpCertidao("nrCertidao").Value Then
					locCertidao(locContador).vlCertidao = CDec(locSomaDevlParcela)
					locCertidao(locContador).vlCertidaoOriginal = CDec(locSomaDevlParcelaOriginal)

					' Under option 1 the query groups and orders by cadastro. So more than one row
					' in a run means the certificate covers several cadastros, and the entry is
					' blocked.
					If optAgrupaCertidoes(1).Value AndAlso locContadorCertidao > 1 Then
						locCertidao(locContador).inbloqueada = True
						locCertidaoBloqueada = True
					End If
					locSomaDevlParcela = 0
					locSomaDevlParcelaOriginal = 0
					locContadorCertidao = 0
					locContador = locContador + 1
					ReDim Preserve locCertidao(VB6ArrayMethods.UBound6(locCertidao, 1) + 1)
				End If
			End If

			' The descriptive fields are overwritten by each row, so an entry keeps the values of
			' its last row; only the two sums add up.
			locCertidao(locContador).cdPessoa = snpCertidao("cdPessoa").Value
			locCertidao(locContador).AnoCertidao = snpCertidao("dtAnoCertidao").Value
			locCertidao(locContador).dtCertidao = snpCertidao("dtEmissao").Value
			locCertidao(locContador).nmPessoa = snpCertidao("naPessoa").Value
			locCertidao(locContador).nrCertidao = snpCertidao("nrCertidao").Value
			locCertidao(locContador).tpCadastro = snpCertidao("cdTipoCadastro").Value
			locCertidao(locContador).nrCadastro = snpCertidao("nrCadastro").Value

			locSomaDevlParcela = locSomaDevlParcela + snpCertidao("SomaDevlParcela").Value
			locSomaDevlParcelaOriginal = locSomaDevlParcelaOriginal + snpCertidao("SomaDevlParcelaOriginal").Value

			locAnoAnterior = snpCertidao("dtAnoCertidao").Value
			locCertidaoAnterior = snpCertidao("nrCertidao").Value
			locContadorCertidao = locContadorCertidao + 1

			locPrimeiraCertidao = False

			snpCertidao.MoveNext()
		Loop

		' The last entry has no following row to close it, so its sums and block flag are set
		' here.
		locCertidao(locContador).vlCertidao = CDec(locSomaDevlParcela)
		locCertidao(locContador).vlCertidaoOriginal = CDec(locSomaDevlParcelaOriginal)
		If optAgrupaCertidoes(1).Value AndAlso locContadorCertidao > 1 Then
			locCertidao(locContador).inbloqueada = True
			locCertidaoBloqueada = True
		End If
		' With option 1 the rows come by cadastro, so a certificate of several cadastros may stand
		' as separate entries: each of them is blocked too.
		If optAgrupaCertidoes(1).Value Then
			' Checks every pair of entries. With rows (cadastro 100, 2020/15), (100, 2020/16),
			' (200, 2020/15), entries 1 and 3 share year and number, so both are blocked.
			For locI As Integer = 1 To VB6ArrayMethods.UBound6(locCertidao, 1)
				For locJ As Integer = locI + 1 To VB6ArrayMethods.UBound6(locCertidao, 1)
					If locCertidao(locI).AnoCertidao = locCertidao(locJ).AnoCertidao AndAlso locCertidao(locI).nrCertidao = locCertidao(locJ).nrCertidao Then
						locCertidao(locI).inbloqueada = True
						locCertidao(locJ).inbloqueada = True
						locCertidaoBloqueada = True
					End If
				Next
			Next
		End If
		' Sets the grid to one row per filled entry, because slot 0 is unused.
		trgCertidao.Rows = VB6ArrayMethods.UBound6(locCertidao, 1)

		If locCertidaoBloqueada Then
			Call supSMsgBox("Atenção: Existem certidões compostas por débitos relativos a cadastros " & " diferentes. Para estas certidões não serão gerados processos com o " & " tipo de agrupamento selecionado! ", CSng(vbOKOnly + vbExclamation))
		End If


		snpCertidao.Close()
	End Sub

	''' <summary>
	''' Returns True only when the whole query text is built. If a range check fails, it warns the
	''' user, switches to the first tab, puts focus on the bad field and returns False with locSQL
	''' left empty.
	''' </summary>
	Function funMontaSQLCertidao() As Boolean
		On Error GoTo LocalErr

		Dim locSQL1 As String

		funMontaSQLCertidao = False

		locSQL1 = ""

		locSQL = ""

		' Val of empty text is 0, so a blank end of a range passes this check; the filter itself
		' is added only when both ends are filled.
		If Val(mskNrCertidaoIni.Text) > Val(mskNrCertidaoFin.Text) Then
			Call supSMsgBox("Número da Certidão Inicial não pode ser maior que o número da Certidão Final!", CSng(vbOKOnly + vbExclamation))
			PicTabs.Tab = 0
			Call supVoltaCampo(mskNrCertidaoIni)
			Exit Function
		End If

		' Formatting both dates as yyyy/mm/dd makes the text comparison follow the calendar:
		' "2021/03/05" is greater than "2020/12/20".
		If VB6Methods.Format6(mskDtEmissaoIni.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskDtEmissaoFin.Text, "yyyy/mm/dd", 0, 0) Then
			Call supSMsgBox("Data inicial não pode ser maior que data final!", CSng(vbOKOnly + vbExclamation))
			PicTabs.Tab = 0
			Call supVoltaCampo(mskDtEmissaoIni)
			Exit Function
		End If

		If Val(mskvlCertidaoIni.Text) > Val(mskvlCertidaoFin.Text) Then
			Call supSMsgBox("Valor da Certidão Inicial não pode ser maior que o valor da Certidão Final!", CSng(vbOKOnly + vbExclamation))
			PicTabs.Tab = 0
			Call supVoltaCampo(mskvlCertidaoIni)
			Exit Function
		End If

		' Returns one row per certificate, cadastro and person, with vlTributo and
		' vlTributoOriginal summed over the certificate's debt parcels. Only certificates whose
		' cdProcesso is Null are included.
		locSQL = "SELECT Certidao.dtAnoCertidao, Certidao.cdPessoa, Certidao.nrCertidao, "
		locSQL = locSQL & "Certidao.dtEmissao, DebitoCertidao.cdTipoCadastro, DebitoCertidao.nrCadastro, "
		locSQL = locSQL & "Pessoa.naPessoa, Pessoa.nrContribuinteGlobal, Sum(TributoDebito.vlTributo) AS SomaDevlParcela, "
		locSQL = locSQL & "Sum(TributoDebito.vlTributoOriginal) AS SomaDevlParcelaOriginal "
		locSQL = locSQL & "FROM (Certidao INNER JOIN Pessoa ON "
		locSQL = locSQL & "Certidao.cdPessoa = Pessoa.cdPessoa) INNER JOIN "
		locSQL = locSQL & "(DebitoCertidao INNER JOIN TributoDebito ON "
		locSQL = locSQL & "(DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao) AND "
		locSQL = locSQL & "(DebitoCertidao.nrCertidao = TributoDebito.nrCertidao) AND "
		locSQL = locSQL & "(DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro) AND "
		locSQL = locSQL & "(DebitoCertidao.nrCadastro = TributoDebito.nrCadastro) AND "
		locSQL = locSQL & "(DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito) AND "
		locSQL = locSQL & "(DebitoCertidao.cdDivida = TributoDebito.cdDivida) AND "
		locSQL = locSQL & "(DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida) AND "
		locSQL = locSQL & "(DebitoCertidao.nrParcela = TributoDebito.nrParcela)) ON "
		locSQL = locSQL & "(Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao) AND "
		locSQL = locSQL & "(Certidao.nrCertidao = DebitoCertidao.nrCertidao) "
		locSQL = locSQL & "Where Certidao.cdProcesso is Null"
		If mskAnoCertidao.Text <> "" Then
			locSQL = locSQL & locSQL1 & " and Certidao.dtAnoCertidao = " & CStr(CLng(Val(mskAnoCertidao.Text)))
		End If
		If mskNrCertidaoIni.Text <> "" And mskNrCertidaoFin.Text <> "" Then
			locSQL = locSQL & locSQL1 & " and Certidao.nrCertidao BETWEEN " & CStr(CLng(Val(mskNrCertidaoIni.Text))) & " AND " & CStr(CLng(Val(mskNrCertidaoFin.Text)))
		End If
		If mskDtEmissaoIni.Text <> "" And mskDtEmissaoFin.Text <> "" Then
			' Both dates are rewritten as Jet #mm/dd/yyyy# literals, whatever the order of the
			' typed text.
			locSQL = locSQL & locSQL1 & " and Certidao.dtEmissao BETWEEN #" & VB6Methods.Format6(CDate(mskDtEmissaoIni.Text), "mm/dd/yyyy", 0, 0) & "# AND #" & VB6Methods.Format6(CDate(mskDtEmissaoFin.Text), "mm/dd/yyyy", 0, 0) & "#"
		End If
		If mskCdPessoa.Text <> "" Then
			locSQL = locSQL & locSQL1 & " and Certidao.cdPessoa = " & CStr(CLng(Val(mskCdPessoa.Text)))
		End If
		If mskContrGlobal.Text <> "" Then
			locSQL = locSQL & locSQL1 & " and Pessoa.nrContribuinteGlobal = " & Chr(34) & Replace(mskContrGlobal.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
		End If
		' Option 0 filters origin "I" and option 1 filters "M"; with neither selected, no origin
		' filter is added.
		If optOrigem(0).Value Then
			locSQL = locSQL & locSQL1 & " and inOrigemDados = " & Chr(34) & "I" & Chr(34)
		End If
		If optOrigem(1).Value Then
			locSQL = locSQL & locSQL1 & " and inOrigemDados = " & Chr(34) & "M" & Chr(34)
		End If

		locSQL = locSQL & " GROUP BY Certidao.cdPessoa, Certidao.dtAnoCertidao, Certidao.nrCertidao, "
		locSQL = locSQL & " DebitoCertidao.cdTipoCadastro, DebitoCertidao.nrCadastro, Pessoa.naPessoa, Certidao.dtEmissao, Pessoa.nrContribuinteGlobal "
		If mskvlCertidaoIni.Text <> "" And mskvlCertidaoFin.Text <> "" Then
			' HAVING filters on the summed value of each certificate and cadastro group. The comma
			' becomes a dot before Val, so "150,75" is read as 150.75.
			locSQL = locSQL & locSQL1 & " HAVING Sum(TributoDebito.vlTributo) BETWEEN " & supConverteNumeroFormatoAmericano(Val(Replace(mskvlCertidaoIni.Text, ",", "."))) & " AND " & supConverteNumeroFormatoAmericano(Val(Replace(mskvlCertidaoFin.Text, ",", ".")))
		End If

		' SubInserenaGrid groups only consecutive rows, so this order decides which rows are
		' merged and which option-1 entries are blocked.
		If optAgrupaCertidoes(0).Value Then
			locSQL = locSQL & " ORDER BY Certidao.dtAnoCertidao, Certidao.nrCertidao"
		ElseIf optAgrupaCertidoes(1).Value Then
			locSQL = locSQL & " ORDER BY Certidao.cdPessoa, DebitoCertidao.nrCadastro, Certidao.dtAnoCertidao, Certidao.nrCertidao"
		Else
			locSQL = locSQL & " ORDER BY Certidao.cdPessoa, Certidao.dtAnoCertidao, Certidao.nrCertidao"
		End If

		funMontaSQLCertidao = True

		Exit Function
LocalErr:

		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1

				Resume
			Case 2

				Call supLimpaForm(Me)
		End Select
	End Function

	''' <summary>
	''' Loads the defaults from ParametroSistema. locPessoaPrefeitura becomes the author party in
	''' subGravaPessoaProcesso, and the area, action type and subject fields and their captions are
	''' filled through the lookup functions.
	''' </summary>
	Sub subMostraDadosParametroSistema()


		Dim snpParametroSistema As DAORecordset

		On Error GoTo LocalErr

text0:
		glbSQL = "SELECT cdAreaexecucaoFiscal, cdTipoAcaoexecucaoFiscal, cdPessoaAutorPadrao, cdAssuntoExecucaoFiscal "
		glbSQL = glbSQL & "FROM ParametroSistema"
text1:
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then Exit Sub
		If Not snpParametroSistema.EOF Then
			locPessoaPrefeitura = snpParametroSistema("cdPessoaAutorPadrao").Value
			mskArea.Text = snpParametroSistema("cdAreaExecucaoFiscal").Value
			mskTipoAcao.Text = snpParametroSistema("cdTipoAcaoExecucaoFiscal").Value
			mskAssunto.Text = snpParametroSistema("cdAssuntoExecucaoFiscal").Value
			lblArea.Caption = modPCPROJET.ProcuraArea(mskArea.Text)
			lblTipoAcao.Caption = ProcuraTipoAcao(mskArea.Text, mskTipoAcao.Text)
			lblAssunto.Caption = modPCPROJET.ProcuraAssunto(mskArea.Text, mskTipoAcao.Text, mskAssunto.Text)
		Else
			' With no ParametroSistema row, the user is warned and the fields keep whatever they
			' held before.
			Call supSMsgBox("O sistema não está Customizado!", CSng(vbOKOnly + vbExclamation))
			snpParametroSistema.Close()
			Exit Sub
		End If

		snpParametroSistema.Close()

		Exit Sub
LocalErr:

		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1

				Resume
			Case 2

				Call supLimpaForm(Me)
		End Select
	End Sub

	''' <summary>
	''' Opens snpProcesso with the highest cdProcesso and snpParametroSistema with
	''' cdProximoProcesso. Neither is compared or closed here, so the reading and closing are left
	''' to the caller.
	''' </summary>
	Sub subVerificaProcessoCustomizacao()

		On Error GoTo LocalErr

text0:

		glbSQL = "Select Max(cdProcesso) as MaxcdProcesso from Processo"

		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
			' On failure it restores the cursor and leaves; the second recordset is not opened in
			' that case.
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

		glbSQL = "SELECT cdProximoProcesso from ParametroSistema "

		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

		Exit Sub
LocalErr:

		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1

				Resume
			Case 2

				Call supLimpaForm(Me)
		End Select
	End Sub
End Class
