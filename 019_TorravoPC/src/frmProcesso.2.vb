' Validation and certificate-tracking routines for the process form: funTrataCertidaoImportada
' compares the process's stored distribution number and date and its linked Certidao rows with
' what is on the form, and records an occurrence through funGravaOcorrenciaCertidao for each
' imported certificate that gets linked or unlinked. funVerificaAnoCertidao looks up a person's
' certificates for a year taken from the grid, and the two people validators check grid rows
' before the process is accepted. They share form state: the process code in mskcdProcesso, the
' distribution masks, and the locProcesso_Certidao array, which is read from index 1 and ends at
' the first entry whose AnoCertidao is zero. Each function returns False unless it reaches its
' final assignment. On a runtime error each hands Err to supVerificaErro: a result of 1 retries
' the failing statement and 2 calls supLimpaForm on the form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = VBLibrary.VB6Methods
Imports VBRUN = VBLibrary.VBRUN
Imports VB6Variant = VBLibrary.VB6VariantType
Imports VB6File = VBLibrary.VB6Files
Imports VB6ArrayMethods = VBLibrary.VB6ArrayMethods

Imports PrilaLio
Imports LannoLia
Imports System.ServiceModel

Partial Friend Class frmProcesso
	Inherits PrilaLio.SUForm
	
	''' <summary>
	''' Returns True when the occurrences were recorded or when glbRetornoAR is False, and False
	''' after any failed query or write. Occurrence code 4 is written with the text for unlinking
	''' and code 3 with the text for confirming filing, and only certificates whose inOrigemDados is
	''' "I" get one.
	''' </summary>
	Function funTrataCertidaoImportada(ByVal PARacao As String) As Boolean
		
		Dim locRetornoAR As Boolean
		Dim rdoCertidao As VBLibrary.DAORecordset
		Dim rdoProcessoCertidao As VBLibrary.DAORecordset
		Dim locInOrigemDados As String
		Dim locTemOutrosAnos As Boolean
		Dim locIsTrabalhado As Boolean
		
		On Error GoTo TrataErro
		
		locRetornoAR = False
		
		' With glbRetornoAR False the function succeeds without reading or writing anything.
		If modPCARCETIL.glbRetornoAR = False Then
			locRetornoAR = True
			funTrataCertidaoImportada = locRetornoAR
			Exit Function
		End If
		
		locInOrigemDados = ""
		
		' Any PARacao other than "E" takes the comparison path below.
		If PARacao = "E" Then
			
			'---Verifica se foi deletada ou se foi adicionada Data e Número de Distribuição de Certidão no Processo:
			glbSQL = "SELECT Certidao.*, nrDistribuicao, dtDistribuicao from Certidao "
			'UPGRADE_WARNING: Uso de Null/IsNull() detectado. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			glbSQL = glbSQL & " INNER JOIN Processo "
			glbSQL = glbSQL & " ON Certidao.cdProcesso = Processo.cdProcesso "
			'UPGRADE_WARNING: Uso de Null/IsNull() detectado. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			glbSQL = glbSQL & " WHERE Certidao.cdprocesso = " & Val(Me.mskcdProcesso.Text)
			' Rows come back only when the process has both a distribution number and date stored,
			' so without them nothing is recorded.
			glbSQL = glbSQL & " AND Processo.nrdistribuicao is not null "
			glbSQL = glbSQL & " AND Processo.dtdistribuicao is not null "
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoCertidao) Then GoTo TrataErro
			
			If Not rdoCertidao.EOF Then
				Do While Not rdoCertidao.EOF
					If rdoCertidao("inOrigemDados").Value = "I" Then
						locDescOcorrencia = "Desvinculada Certidão no Processo ou deletada Data e Número de Distribuição"
						' The year, date and number are all taken from the stored Processo row,
						' not from the form.
						If funGravaOcorrenciaCertidao(Now, rdoCertidao("dtAnoCertidao").Value, rdoCertidao("nrCertidao").Value, VB6.Format6(rdoCertidao("dtDistribuicao").Value, "YYYY", 0, 0), CInt(Me.mskcdProcesso.Text), rdoCertidao("dtDistribuicao").Value, rdoCertidao("nrDistribuicao").Value, "", 4, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
							GoTo TrataErro
						End If
					End If
					rdoCertidao.MoveNext()
				Loop 
			End If
			
			rdoCertidao.Close()
		Else
			
			' The stored row is compared field by field with the form, so what counts as a change
			' is always judged against the values currently in the database.
			glbSQL = "SELECT * FROM Processo where cdprocesso = " & Val(Me.mskcdProcesso.Text)
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoProcessoCertidao) Then GoTo TrataErro
			
			' No stored row: every imported certificate listed on the form is recorded as
			' confirmed, provided both distribution fields are typed.
			If rdoProcessoCertidao.EOF Then
				
				'---Inclui somente certidões informadas no cadastro de Ajuizamento:
				If Me.mskNrDistribuicao.Text <> "" And Me.mskDtDistribuicao.Text <> "" And VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) > 0 Then
					' A zero year in slot 1 means the list is empty; inside the loop the first
					' zero year ends the list.
					If locProcesso_Certidao(1).AnoCertidao <> 0 Then
						
						For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
							If locProcesso_Certidao(locContador).AnoCertidao = 0 Then
								Exit For
							End If
							If locProcesso_Certidao(locContador).inOrigemDados = "I" Then
								locDescOcorrencia = "Confirmado processo de ajuizamento da Certidão"
								' CInt(Val(...)) turns a blank or non-numeric code into 0 rather
								' than raising, while the other calls use CInt directly, and CInt
								' raises on a blank code, which lands in TrataErro.
								If funGravaOcorrenciaCertidao(Now, locProcesso_Certidao(locContador).AnoCertidao, locProcesso_Certidao(locContador).nrCertidao, VB6.Format6(Me.mskDtDistribuicao.Text, "YYYY", 0, 0), CInt(Val(Me.mskcdProcesso.Text)), Me.mskDtDistribuicao.Text, Me.mskNrDistribuicao.Text, "", 3, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
									GoTo TrataErro
								End If
							End If
						Next 
					End If
				End If
			Else
				'---Se não foi informada Data e Número de Distribuição tanto no Processo quanto na Certidão e ambos estão nulos:
				If IsNull(rdoProcessoCertidao("nrDistribuicao")) And IsNull(rdoProcessoCertidao("dtDistribuicao")) Then 
					' Stored row has neither field: treated like a new process, so the listed
					' imported certificates are confirmed only when both masks are filled.
					If Me.mskNrDistribuicao.Text <> "" And Me.mskDtDistribuicao.Text <> "" Then
						
						If VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) > 0 Then
							If locProcesso_Certidao(1).AnoCertidao <> 0 Then
								
								For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
									If locProcesso_Certidao(locContador).AnoCertidao = 0 Then
										Exit For
									End If
									If locProcesso_Certidao(locContador).inOrigemDados = "I" Then
										locDescOcorrencia = "Confirmado processo de ajuizamento da Certidão"
										If funGravaOcorrenciaCertidao(Now, locProcesso_Certidao(locContador).AnoCertidao, locProcesso_Certidao(locContador).nrCertidao, VB6.Format6(Me.mskDtDistribuicao.Text, "YYYY", 0, 0), CInt(Me.mskcdProcesso.Text), Me.mskDtDistribuicao.Text, Me.mskNrDistribuicao.Text, "", 3, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
											GoTo TrataErro
										End If
									End If
								Next 
							End If
						End If
					End If
					
					'---Se foi informada Data e Número de Distribuição somente no Processo e não na Certidão:
				Else
					' Stored row has at least one distribution field and both masks are now blank:
					' every imported certificate stored for the process is recorded as unlinked,
					' using the stored distribution.
					If Me.mskNrDistribuicao.Text = "" And Me.mskDtDistribuicao.Text = "" Then 
						'---Verifica se foi deletada Data e Número de Distribuição em Processo que possui algum ajuizamento:
						
						glbSQL = "SELECT * from Certidao where cdprocesso = " & Val(Me.mskcdProcesso.Text)
						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoCertidao) Then GoTo TrataErro
						
						If Not rdoCertidao.EOF Then
							Do While Not rdoCertidao.EOF
								If rdoCertidao("inOrigemDados").Value = "I" Then
									locDescOcorrencia = "Desvinculada Certidão no Processo ou deletada Data e Número de Distribuição"
									If funGravaOcorrenciaCertidao(Now, rdoCertidao("dtAnoCertidao").Value, rdoCertidao("nrCertidao").Value, VB6.Format6(rdoProcessoCertidao("dtDistribuicao").Value, "yyyy", 0, 0), CInt(Me.mskcdProcesso.Text), rdoProcessoCertidao("dtDistribuicao").Value, rdoProcessoCertidao("nrDistribuicao").Value, "", 4, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
										GoTo TrataErro
									End If
								End If
								rdoCertidao.MoveNext()
							Loop 
						End If
						
						rdoCertidao.Close()
						
						'----Se foi informada Data e Número de Distribuição no Processo diferente da informada em Certidão:
					Else
						' Stored row has distribution data and at least one mask is filled:
						' certificates are matched in both directions, stored against listed and
						' listed against stored.
						glbSQL = "SELECT * from Certidao where cdprocesso = " & Val(Me.mskcdProcesso.Text)
						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoCertidao) Then GoTo TrataErro
						
						If Not rdoCertidao.EOF Then
							Do While Not rdoCertidao.EOF
								
								' Set when this stored certificate is found in the form's list by
								' both year and number, so its absence from the list marks it as
								' removed.
								locTemOutrosAnos = False
								
								If VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) > 0 Then
									If locProcesso_Certidao(1).AnoCertidao <> 0 Then
										
										For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
											If locProcesso_Certidao(locContador).AnoCertidao = 0 Then
												Exit For
											End If
											'UPGRADE_WARNING: Não foi possível resolver o Default Property do objeto rdoCertidao(dtAnoCertidao).Value. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											'UPGRADE_WARNING: Não foi possível resolver o Default Property do objeto rdoCertidao(nrCertidao).Value. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											If locProcesso_Certidao(locContador).AnoCertidao = rdoCertidao("dtAnoCertidao").Value And locProcesso_Certidao(locContador).nrCertidao = rdoCertidao("nrCertidao").Value Then
												locTemOutrosAnos = True
												Exit For
											End If
										Next 
										
										' Stored imported certificate no longer listed: recorded
										' as unlinked with the stored distribution.
										If locTemOutrosAnos = False Then
											If rdoCertidao("inOrigemDados").Value = "I" Then
												' Marks that at least one occurrence was written on
												' this path, which suppresses the blanket
												' confirmation further down.
												locIsTrabalhado = True
												locDescOcorrencia = "Desvinculada Certidão no Processo ou deletada Data e Número de Distribuição"
												If funGravaOcorrenciaCertidao(Now, rdoCertidao("dtAnoCertidao").Value, rdoCertidao("nrCertidao").Value, VB6.Format6(rdoProcessoCertidao("dtDistribuicao").Value, "yyyy", 0, 0), CInt(Me.mskcdProcesso.Text), rdoProcessoCertidao("dtDistribuicao").Value, rdoProcessoCertidao("nrDistribuicao").Value, "", 4, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
													GoTo TrataErro
												End If
											End If
										End If
									End If
								Else
									
									' The list has no slots at all, so every stored imported
									' certificate counts as removed.
									If rdoCertidao("inOrigemDados").Value = "I" Then
										locIsTrabalhado = True
										locDescOcorrencia = "Desvinculada Certidão no Processo ou deletada Data e Número de Distribuição"
										If funGravaOcorrenciaCertidao(Now, rdoCertidao("dtAnoCertidao").Value, rdoCertidao("nrCertidao").Value, VB6.Format6(rdoProcessoCertidao("dtDistribuicao").Value, "yyyy", 0, 0), CInt(Me.mskcdProcesso.Text), rdoProcessoCertidao("dtDistribuicao").Value, rdoProcessoCertidao("nrDistribuicao").Value, "", 4, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
											GoTo TrataErro
										End If
									End If
								End If
								
								rdoCertidao.MoveNext()
							Loop 
						End If
						rdoCertidao.Close()
						
						' Second direction: listed certificates with no stored Certidao row for
						' this process are new links.
						If VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) > 0 Then
							If locProcesso_Certidao(1).AnoCertidao <> 0 Then
								
								For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
									If locProcesso_Certidao(locContador).AnoCertidao = 0 Then
										Exit For
									End If
									
									' One query per listed entry, keyed by process, year and
									' number.
									glbSQL = "SELECT * from Certidao where cdprocesso = " & Val(Me.mskcdProcesso.Text)
									glbSQL = glbSQL & " AND dtAnoCertidao = " & locProcesso_Certidao(locContador).AnoCertidao
									glbSQL = glbSQL & " AND nrCertidao = " & locProcesso_Certidao(locContador).nrCertidao
									If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoCertidao) Then GoTo TrataErro
									
									' EOF means the certificate is not yet linked to this process,
									' so it is confirmed with the typed distribution.
									If rdoCertidao.EOF Then
										If locProcesso_Certidao(locContador).inOrigemDados = "I" Then
											locIsTrabalhado = True
											locDescOcorrencia = "Confirmado processo de ajuizamento da Certidão"
											If funGravaOcorrenciaCertidao(Now, locProcesso_Certidao(locContador).AnoCertidao, locProcesso_Certidao(locContador).nrCertidao, VB6.Format6(Me.mskDtDistribuicao.Text, "YYYY", 0, 0), CInt(Me.mskcdProcesso.Text), Me.mskDtDistribuicao.Text, Me.mskNrDistribuicao.Text, "", 3, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
												GoTo TrataErro
											End If
										End If
									End If
									' Closed on every pass because the next iteration reopens the
									' same variable.
									rdoCertidao.Close()
								Next 
							End If
						End If
						
						'---Verifica se há ajuizamento de precatório cuja distribuição do processo não correspondente à informada em Certidão:
						If VB6.Format6(Me.mskDtDistribuicao.Text, "dd/mm/yyyy", 0, 0) <> VB6.Format6(rdoProcessoCertidao("dtDistribuicao").Value, "dd/mm/yyyy", 0, 0) Or Me.mskNrDistribuicao.Text <> rdoProcessoCertidao("nrDistribuicao").Value Then 
							
							' Reached when the typed date, compared as dd/mm/yyyy text, or the
							' typed number differs from the stored one. If the certificate set was
							' unchanged, for example stored 10/03/2020 and typed 11/03/2020 with
							' the same certificates, nothing was recorded above, so every listed
							' imported certificate is confirmed again with the new distribution.
							If Not locIsTrabalhado Then
								
								' With an empty list the upper bound is 0 and the loop runs zero
								' times.
								For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
									If locProcesso_Certidao(locContador).AnoCertidao = 0 Then
										Exit For
									End If
									If locProcesso_Certidao(locContador).inOrigemDados = "I" Then
										locDescOcorrencia = "Confirmado processo de ajuizamento da Certidão"
										If funGravaOcorrenciaCertidao(Now, locProcesso_Certidao(locContador).AnoCertidao, locProcesso_Certidao(locContador).nrCertidao, VB6.Format6(Me.mskDtDistribuicao.Text, "YYYY", 0, 0), CInt(Me.mskcdProcesso.Text), Me.mskDtDistribuicao.Text, Me.mskNrDistribuicao.Text, "", 3, locDescOcorrencia, "M", glbDataBaseODBC) = False Then
											GoTo TrataErro
										End If
									End If
								Next 
							End If
						End If
					End If
				End If
			End If
			rdoProcessoCertidao.Close()
		End If
		
		' Success is set only after all branches finish; the error path leaves the result False.
		funTrataCertidaoImportada = True
		
		Exit Function
		
' Shared handler: the mouse pointer is reset first, so a failure never leaves a busy cursor.
TrataErro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		'UPGRADE_WARNING: Com o Tratamento de Erros definido em On Error Resume Next, Err.Number pode ser zero. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CE2D0D52-49E7-4818-B4DB-0E6D7B03C77C"'
		Select Case supVerificaErro(Err)
			Case 1
				' Resume re-executes the statement that raised, so the query or write is retried.
				Resume
			Case 2
				' Any other result ends the function with its current result, False unless already
				' set.
				supLimpaForm(Me)
		End Select
		
		Exit Function
	End Function
	
	''' <summary>
	''' True when the person in glbItemSelect has at least one Certidao row for the year in the
	''' grid. The rows stay in snpCertidao, which is not declared here, so they outlive the call and
	''' can be read by the caller.
	''' </summary>
	Function funVerificaAnoCertidao() As Boolean
		
		On Error GoTo TrataErro
		
		funVerificaAnoCertidao = False
		
		glbSQL = "SELECT * from Certidao where cdPessoa = " & glbItemSelect
		' The year comes from the column left of the current one, so the grid must be positioned
		' on the cell after the year. Val gives 0 for non-numeric text.
		glbSQL = glbSQL & " AND dtAnoCertidao = " & Val(Me.trgCertidao.ColumnText(Me.trgCertidao.ColumnIndex - 1))
		' A failed query returns False after resetting the pointer, without going through
		' supVerificaErro.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpCertidao) Then
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Exit Function
		End If
		
		If snpCertidao.EOF Then
			Exit Function
		End If
		
		funVerificaAnoCertidao = True
		
		Exit Function
		
TrataErro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		'UPGRADE_WARNING: Com o Tratamento de Erros definido em On Error Resume Next, Err.Number pode ser zero. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CE2D0D52-49E7-4818-B4DB-0E6D7B03C77C"'
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select
		
		Exit Function
	End Function
	
	''' <summary>
	''' Fails on the first party row whose inRelPar is 0, moving focus to that row's column 5 so the
	''' user can fill it; any other value passes.
	''' </summary>
	Private Function funTJEVerificaPessoas() As Boolean
		
		Dim i As Short
		
		On Error GoTo TrataErro
		
		funTJEVerificaPessoas = False
		'UPGRADE_WARNING: O limite inferior de matriz glfTJETabParteProcesso tenha sido alterado de 1 para 0. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AA73-47F7-B86B-85CB74E77F4A"'
		For i = 1 To VB6ArrayMethods.UBound6(glfTJETabParteProcesso, 1)
			Select Case glfTJETabParteProcesso(i).inRelPar
				Case 0
					Call supSMsgBox("A relação com a parte deve ser informada obrigatoriamente.", vbExclamation)
					Call supVoltaCampo(trgTJEParteProcesso)
					' The grid is positioned after supVoltaCampo has focused it, so the cursor
					' lands on the offending cell.
					trgTJEParteProcesso.RowIndex = i
					trgTJEParteProcesso.ColumnIndex = 5
					Exit Function
			End Select
		Next 
		
		funTJEVerificaPessoas = True
		
		Exit Function
		
TrataErro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		'UPGRADE_WARNING: Com o Tratamento de Erros definido em On Error Resume Next, Err.Number pode ser zero. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CE2D0D52-49E7-4818-B4DB-0E6D7B03C77C"'
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select
	End Function
	'=========================================================================
	' Verifica se a Pessoa Outras é obrigatória em Processo
	'=========================================================================
	Function funVerificaPessoaOutras() As Boolean
		
		Dim locContador2 As Short
		Dim locContadorPrincipal As Short
		Dim locContadorTipo As Short
		Dim rdoAdvogado As VBLibrary.DAORecordset
		Dim locAutorReu As Boolean
		Dim locClientes As Boolean
		Dim locPreenchidas As Short
		
		On Error GoTo TrataErro
		
		funVerificaPessoaOutras = False
		
		' First pass: rows with cdPessoa above 0 count as filled and must have a type and an
		' indicator; rows with 0 or less are ignored.
		For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
			If locProcesso_PessoaOutras(locContador).cdPessoa > 0 Then
				locPreenchidas = locPreenchidas + 1
				' A missing type fails without moving focus, while a missing indicator below also
				' puts the cursor on column 4 of that row.
				If locProcesso_PessoaOutras(locContador).dsTipoPessoa = "" Then
					Call supSMsgBox("Informe o tipo de pessoa!", vbExclamation)
					Exit Function
				End If
				If locProcesso_PessoaOutras(locContador).inPrincipal = "" Then
					Call supSMsgBox("Informe o indicador da pessoa!", vbExclamation)
					Call supVoltaCampo(trgPessoaOutras)
					trgPessoaOutras.RowIndex = locContador
					trgPessoaOutras.ColumnIndex = 4
					
					Exit Function
				End If
			End If
		Next 
		
		' Second pass, only when at least one row is filled.
		If locPreenchidas > 0 Then
			For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
				If locProcesso_PessoaOutras(locContador).cdPessoa <= 0 Then GoTo PassaValidacao
				' Counts every row of the same type marked "Sim", this row included, so for
				' example two type-1 rows both marked "Sim" give 2 for each of them.
				For locContador2 = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
					If locProcesso_PessoaOutras(locContador).inTipoPessoa = locProcesso_PessoaOutras(locContador2).inTipoPessoa Then
						If locProcesso_PessoaOutras(locContador2).inPrincipal = "Sim" Then
							locContadorPrincipal = locContadorPrincipal + 1
						End If
					End If
				Next 
				
				' Types 3 and 4 require the person to have an Advogado row; type 3 also fails when
				' InProcurador is "N".
				If locProcesso_PessoaOutras(locContador).inTipoPessoa = 3 Or locProcesso_PessoaOutras(locContador).inTipoPessoa = 4 Then
					'Verifica se o cadastro de pessoa tem número de OAB em Advogados.
					'Não deve permitir fazer o vínculo com tipo Advogado ou Procurador se a pessoa não tiver número de OAB.
					glbSQL = "SELECT * FROM Advogado WHERE cdPessoa = " & locProcesso_PessoaOutras(locContador).cdPessoa
					If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rdoAdvogado) Then Exit Function
					If rdoAdvogado.EOF Then
						Call supSMsgBox("Pessoa não pode ser vinculada como Advogado, pois não possui número de OAB!", vbExclamation)
						rdoAdvogado.Close()
						GoTo ValidaPrincipal
					Else
						If locProcesso_PessoaOutras(locContador).inTipoPessoa = 3 And rdoAdvogado("InProcurador").Value = "N" Then
							Call supSMsgBox("A pessoa não pode ser vinculada como Procurador, pois a mesma não está definida como Procurador na funcionalidade Pessoa.", vbExclamation)
							rdoAdvogado.Close()
							GoTo ValidaPrincipal
						End If
					End If
					
					rdoAdvogado.Close()
				End If
				
				' More than one principal of the type fails.
				If locContadorPrincipal > 1 Then
					Call supSMsgBox("Informe apenas 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
					GoTo ValidaPrincipal
				Else
					' Exactly one principal skips this block and reaches PassaValidacao.
					If locContadorPrincipal = 0 Then
						' With no principal among the other people, types 1 and 14 are accepted
						' when the client grid has a principal of type 1 or 14.
						If locProcesso_PessoaOutras(locContador).inTipoPessoa = 1 Or locProcesso_PessoaOutras(locContador).inTipoPessoa = 14 Then
							For locContadorTipo = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
								
								If locProcesso_PessoaClientes(locContadorTipo).inTipoPessoa = 1 Or locProcesso_PessoaClientes(locContadorTipo).inTipoPessoa = 14 Then
									If locProcesso_PessoaClientes(locContadorTipo).inPrincipal = "Sim" Then
										locAutorReu = True
									End If
								End If
							Next 
							If Not locAutorReu Then
								Call supSMsgBox("Informe ao menos 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
								GoTo ValidaPrincipal
							Else
								GoTo PassaValidacao
							End If
						Else
							' Types 2 and 15 are checked the same way against client rows of type
							' 2 or 15; for example an unmarked type-2 row here passes if a client
							' row of type 15 is marked "Sim".
							If locProcesso_PessoaOutras(locContador).inTipoPessoa = 2 Or locProcesso_PessoaOutras(locContador).inTipoPessoa = 15 Then
								For locContadorTipo = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
									
									If locProcesso_PessoaClientes(locContadorTipo).inTipoPessoa = 2 Or locProcesso_PessoaClientes(locContadorTipo).inTipoPessoa = 15 Then
										If locProcesso_PessoaClientes(locContadorTipo).inPrincipal = "Sim" Then
											locClientes = True
										End If
									End If
								Next 
								If Not locClientes Then
									Call supSMsgBox("Informe ao menos 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
									GoTo ValidaPrincipal
								Else
									GoTo PassaValidacao
								End If
							Else
								' Any other type with no principal fails outright.
								Call supSMsgBox("Informe ao menos 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
								GoTo ValidaPrincipal
							End If
						End If
					End If
				End If
PassaValidacao: 
				' Per-row counters are cleared before the next row, since each row's count starts
				' from zero.
				locContadorPrincipal = 0
				locAutorReu = False
			Next 
		Else
			' A grid with no filled row fails outright.
			Call supSMsgBox("É obrigatório informar ao menos 1 Autor/Apelante ou 1 Réu/Apelado na grade Outras Pessoas.", vbExclamation)
			GoTo ValidaPrincipal
		End If
		
		funVerificaPessoaOutras = True
		
		Exit Function
' Every validation failure after the first pass lands here, focusing the Outras Pessoas grid and
' returning False.
ValidaPrincipal: 
		Call supVoltaCampo(Me.trgPessoaOutras)
		Exit Function
		
' A runtime error returns False after supVerificaErro unless it asks for a retry.
TrataErro: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		'UPGRADE_WARNING: Com o Tratamento de Erros definido em On Error Resume Next, Err.Number pode ser zero. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CE2D0D52-49E7-4818-B4DB-0E6D7B03C77C"'
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select
		
		Exit Function
	End Function
End Class
