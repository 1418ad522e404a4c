' Prints one of seven lookup tables (Area, Assunto, Fase, Orgao, TipoAcao, TipoCustas, Vara) as a
' spreadsheet report. The user picks a table in cboTabelasGerais and an order in optClassificacao.
' The Imprime handler builds a query for that choice, opens it into snpRelatorio and hands it to
' ImprimeTabela, which writes each record through the supXLS helpers and closes the recordset.
' ImprimeTabela and ImprimeCabecalho share locLinha as the current sheet row, locImprimiCabecalho
' as a title-pending flag, and the two page counters, which keeps headings and page breaks in
' step.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modSUEXCEL

Imports VBLibrary
Imports PrilaLio

Friend Class frmRelTabelasGerais
	
	''' <summary>
	''' Holds the query result from the Imprime handler until ImprimeTabela closes it.
	''' ImprimeCabecalho reads its current record for group headings, so it must still be open and
	''' positioned on the group's first record when a heading is printed.
	''' </summary>
	Private snpRelatorio As DAORecordset
	
	Private snpNumerico As DAORecordset
	
	''' <summary>
	''' Report title chosen per table in the Imprime handler. It is printed at each heading and
	''' passed to the final report call.
	''' </summary>
	Private locTituloGrafico As String
	
	''' <summary>
	''' Current sheet row, shared by ImprimeTabela and ImprimeCabecalho. It is reset to 2 at the
	''' start of each report.
	''' </summary>
	Private locLinha As Integer
	
	''' <summary>
	''' 1 means the title is still to be printed at the next heading. It becomes 2 once printed and
	''' returns to 1 after every page break.
	''' </summary>
	Private locImprimiCabecalho As Short
	
	Private locParametro As String
	
	''' <summary>
	''' Page index of the current row and of the row nine lines further on. When they differ, a page
	''' break is taken.
	''' </summary>
	Private loctotPaginasAtual As Short
	
	Private loctotPaginasFutur As Short
	
	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
		On Error GoTo TrataErro
		
		' ListIndex -1 means no table is selected, so nothing is queried.
		If cboTabelasGerais.ListIndex = -1 Then
			supSMsgBox("Tabela para impressão não informada!", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		' These indices follow the alphabetical order of the captions (0 Área, 1 Assunto, 2 Fase
		' do Processo, 3 Órgão, 4 Tipo de Ação, 5 Tipo de Custas, 6 Vara), not the order of the
		' AddItem calls in Form_Load. ImprimeTabela and ImprimeCabecalho test the same indices, so
		' all three must stay aligned.
		Select Case cboTabelasGerais.ListIndex
			Case 0
				'Área
				locTituloGrafico = "Relação de Áreas"
				glbSQL = "SELECT * FROM Area "
				' optClassificacao(1) orders by code; any other selected option orders by
				' description.
				If optClassificacao(1).Value Then
					glbSQL = glbSQL & "ORDER BY cdArea"
				Else
					glbSQL = glbSQL & "ORDER BY dsArea"
				End If
			Case 1
				'Assunto
				locTituloGrafico = "Relação de Assuntos"
				glbSQL = "SELECT * FROM Assunto "
				If optClassificacao(1).Value Then
					' cdArea and cdTipoAcao lead the sort in both orderings because ImprimeTabela
					' starts a new heading block whenever either key changes between consecutive
					' records. Only within a group do rows follow code or description.
					glbSQL = glbSQL & "ORDER BY cdArea, cdTipoAcao, cdAssunto"
				Else
					glbSQL = glbSQL & "ORDER BY cdArea, cdTipoAcao, dsAssunto"
				End If
				
			Case 2
				'Fase
				locTituloGrafico = "Relação de Fases do Processo"
				glbSQL = "SELECT * FROM Fase "
				If optClassificacao(1).Value Then
					glbSQL = glbSQL & "ORDER BY cdFase"
				Else
					glbSQL = glbSQL & "ORDER BY dsFase"
				End If
			Case 3
				'Orgao
				locTituloGrafico = "Relação de Órgãos"
				glbSQL = "SELECT * FROM Orgao "
				If optClassificacao(1).Value Then
					glbSQL = glbSQL & "ORDER BY cdOrgao"
				Else
					glbSQL = glbSQL & "ORDER BY dsOrgao"
				End If
			Case 4
				'Tipo de Ação
				locTituloGrafico = "Relação de Tipos de Ação"
				glbSQL = "SELECT * FROM TipoAcao "
				If optClassificacao(1).Value Then
					' cdArea leads both orderings so each area's action types come out as one
					' contiguous group under a single area heading.
					glbSQL = glbSQL & "ORDER BY cdArea, cdTipoAcao"
				Else
					glbSQL = glbSQL & "ORDER BY cdArea, dsTipoAcao"
				End If
			Case 5
				'Tipo de Custas
				locTituloGrafico = "Relação de Tipos de Custas"
				glbSQL = "SELECT * FROM TipoCustas "
				If optClassificacao(1).Value Then
					glbSQL = glbSQL & "ORDER BY cdTipoCustas"
				Else
					glbSQL = glbSQL & "ORDER BY dsTipoCustas"
				End If
			Case 6
				'Vara
				locTituloGrafico = "Relação de Varas"
				glbSQL = "SELECT * FROM Vara "
				If optClassificacao(1).Value Then
					' cdOrgao leads both orderings so each body's Vara rows form one group under
					' its own heading.
					glbSQL = glbSQL & "ORDER BY cdOrgao, cdVara"
				Else
					glbSQL = glbSQL & "ORDER BY cdOrgao, dsVara"
				End If
		End Select
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		' If the query cannot be opened, the cursor is restored and the Sub leaves without
		' clearing the form, so the selection stays in place for another attempt.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpRelatorio) Then
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		'Recordset Vazio
		If snpRelatorio.EOF Then
			supSMsgBox("A tabela " & cboTabelasGerais.List(cboTabelasGerais.ListIndex) & " está vazia!", MsgBoxStyle.Exclamation)
		Else
			' ImprimeTabela reads the first record's keys before its loop, so it is only called
			' when the recordset has at least one row.
			ImprimeTabela(locTituloGrafico)
		End If
		
		' The form is cleared whether the table printed or turned out empty.
		supLimpaForm(Me)
		
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		' supVerificaErro decides the recovery: 1 retries the failing statement with Resume, 2
		' resets the form, and any other result simply leaves the Sub. The other handlers in this
		' form follow the same scheme.
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
		
	End Sub
	
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		On Error GoTo TrataErro
		
		' Restores the starting state for a new choice: Imprime is enabled, no table is selected,
		' and code ordering is the default.
		sbbButtonBar.ButtonEnabled("Imprime") = True
		cboTabelasGerais.Enabled = True
		cboTabelasGerais.ListIndex = -1
		optClassificacao(1).Value = True
		supVoltaCampo(cboTabelasGerais)
		Exit Sub
		
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
		
	End Sub
	
	
	Private Sub Form_Load()
		On Error GoTo TrataErro
		
		Call subPoeHelpContexIdObjetos(Me)
		
		supAtribuiPermissaoBotoes(Me)
		
		' Centres the form in mdiPrincipal's client area. For example, a client height of 6000 and
		' a form height of 2000 give Top = 3000 − 1000 = 2000.
		Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
		Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
		
		'Carrega combo box de tabelas
		
		cboTabelasGerais.AddItem("Área")
		cboTabelasGerais.AddItem("Tipo de Ação")
		cboTabelasGerais.AddItem("Assunto")
		cboTabelasGerais.AddItem("Órgão")
		cboTabelasGerais.AddItem("Vara")
		cboTabelasGerais.AddItem("Fase do Processo")
		cboTabelasGerais.AddItem("Tipo de Custas")
		
		' This marker makes the first Form_Paint clear the form once. Paint then empties the Tag,
		' so later repaints skip the clear.
		Me.Tag = "#LIMPAR#"
		
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
	End Sub
	
	Private Sub Form_Paint()
		On Error GoTo TrataErro
		
		' Paint runs on every repaint. The Tag check limits the clear and the KeyPreview switch to
		' the first paint after Form_Load.
		If Me.Tag = "#LIMPAR#" Then
			Me.Tag = ""
			supLimpaForm(Me)
			Me.KeyPreview = True
		End If
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
		End Select
		
	End Sub
	
	''' <summary>
	''' Writes snpRelatorio as a spreadsheet report. It starts the report, prints the first heading,
	''' and lays out each record in a table-specific way, testing for a page break after every
	''' record. It then sets column widths and margins and finishes the report. PARTITULOGRAFICO is
	''' printed when the title flag is still 1 inside the loop and is also passed to the finishing
	''' call; ImprimeCabecalho receives locTituloGrafico.
	''' </summary>
	Private Sub ImprimeTabela(ByVal PARTITULOGRAFICO As String)
		On Error GoTo TrataErro
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		locLinha = 2
		
		
		' Concatenates four <@…@> fields followed by fixed layout tags: the formatted version, the
		' upper-cased prefeitura name, a file name made from the three-digit user code, and the
		' current time. For example, user 7 at 14:05 contributes "<@007.XLS@>" and "<@14:05@>".
		locParametro = "<@" & Format6(VERSAO_ATUAL, "@@@.@@.@@") & "@>" & "<@" & UCase(glbNmPrefeitura.Value) & "@>" & "<@" & Format6(glbCdUsuario, "000") & ".XLS@>" & "<@" & Format6(Now, "hh:mm") & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"
		
		
		' The logo tag is appended only when glbIdImprimeLogoRelatorios is set.
		If glbIdImprimeLogoRelatorios Then
			locParametro = locParametro & "<LOGO>"
		End If
		
		' If the report cannot be started, the cursor is restored, the form is cleared and nothing
		' is written.
		If Not supXLSInicializaRelatorio(CShort(7), locParametro) Then
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Call supLimpaForm(Me)
			Exit Sub
		End If
		'Cabeçalho Vazio
		glbCabecLinIni = 0
		glbCabecColIni = 0
		glbCabecColFim = 0
		
		' Flag 1 makes this first heading print the title. At row 2 no page break is taken when a
		' page holds more than 11 lines: Int(2/N) and Int(11/N) are both 0.
		locImprimiCabecalho = 1
		Call ImprimeCabecalho(locTituloGrafico)
		
		glbCabecLinFim = 0
		
		
		' Each branch below repeats the same loop shape: write the record's cells, advance the
		' row, test for a page break, then move to the next record. Only the cells, the group keys
		' and the column widths differ.
		If cboTabelasGerais.ListIndex = 0 Then
			'AREAS
			
			'   *****************************************
			'   *** Imprime corpo do Relatório
			Do While snpRelatorio.EOF = False
				Call supXLSImprimeCelula(snpRelatorio("cdarea"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsArea"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				
				' The page test that follows compares the page of locLinha with the page of
				' locLinha + 9. With 60 lines per page, row 52 gives 0 against 61 → 1, so a new
				' page and heading start; row 50 gives 0 against 59 → 0, so printing continues on
				' the same page.
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				' A new page sets the title flag back to 1, so ImprimeCabecalho prints the title
				' and column captions at the top of that page.
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					' The title is printed here only if the flag is still 1 after the heading
					' step. ImprimeCabecalho sets the flag to 2 whenever it prints the title
					' itself.
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				snpRelatorio.MoveNext()
			Loop 
			
			' Column widths are fixed per table; here the code column is 9 wide and the
			' description column 74.
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 74)
			
		ElseIf cboTabelasGerais.ListIndex = 1 Then 
			'ASSUNTO
			Dim locAux__1 As Short
			Dim locAux__2 As Short
			
			' Seeding from the first record stops the loop's first comparison from printing a
			' second heading on top of the one already written.
			locAux__1 = snpRelatorio("cdarea").Value
			locAux__2 = snpRelatorio("cdtipoacao").Value
			
			Do While snpRelatorio.EOF = False
				' A change in either key starts a heading block for the new pair. For example,
				' moving from (area 1, type 2) to (area 1, type 3) prints headings for area 1 and
				' type 3. The title flag is not reset here, so the title repeats only when
				' ImprimeCabecalho itself breaks the page.
				If Val(locAux__1) <> Val(snpRelatorio("cdarea").Value) Or Val(locAux__2) <> Val(snpRelatorio("cdtipoacao").Value) Then
					ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *************************************************************
				
				Call supXLSImprimeCelula(snpRelatorio("cdassunto"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsAssunto"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				'   *************************************************************
				locAux__1 = snpRelatorio("cdarea").Value
				locAux__2 = snpRelatorio("cdtipoacao").Value
				
				' The keys saved just above are compared with the next record at the top of the
				' loop.
				snpRelatorio.MoveNext()
			Loop 
			
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 74)

        ElseIf cboTabelasGerais.ListIndex = 2 Then 
			'FASES
			
			'   *****************************************
			'   *** Imprime corpo do Relatório
			
			Do While snpRelatorio.EOF = False
				Call supXLSImprimeCelula(snpRelatorio("cdfase"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsFase"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				
				snpRelatorio.MoveNext()
			Loop 
			
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 74)

        ElseIf cboTabelasGerais.ListIndex = 3 Then 
			'ORGÃO
			
			'   *****************************************
			'   *** Imprime corpo do Relatório
			
			Do While snpRelatorio.EOF = False
				Call supXLSImprimeCelula(snpRelatorio("cdOrgao"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsOrgao"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				
				' nrInstancia values 1 to 4 map to a label in column 3; any other value leaves
				' that column empty.
				If snpRelatorio("nrInstancia").Value = 1 Then
					Call supXLSImprimeCelula("1ª Instância", locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				ElseIf snpRelatorio("nrInstancia").Value = 2 Then 
					Call supXLSImprimeCelula("2ª Instância", locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				ElseIf snpRelatorio("nrInstancia").Value = 3 Then 
					Call supXLSImprimeCelula("3ª Instância", locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				ElseIf snpRelatorio("nrInstancia").Value = 4 Then 
					Call supXLSImprimeCelula("Instância Especial", locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				End If
				' Each Órgão record takes two rows. The first holds code, description and
				' instance; the second holds e-mail and home page under columns 2 and 3. The skip
				' of 2 that follows leaves a blank row before the next record.
				Call supXLSPulaLinha(1, locLinha)
				
				Call supXLSImprimeCelula(snpRelatorio("dsEmail"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsHomePage"), locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				
				Call supXLSPulaLinha(2, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				
				snpRelatorio.MoveNext()
			Loop 
			
			' Órgão uses three columns, so the widths differ from the two-column tables.
			Call supXLSAjustaColuna(1, 6)
			Call supXLSAjustaColuna(2, 48)
			Call supXLSAjustaColuna(3, 38)


        ElseIf cboTabelasGerais.ListIndex = 4 Then 
			'TIPO DE AÇÃO
			Dim locAux As Short
			
			' The first record's area seeds the comparison, so the opening heading is not printed
			' twice.
			locAux = snpRelatorio("cdarea").Value
			
			Do While snpRelatorio.EOF = False
				' A different area starts a new heading block naming that area before its first
				' action type is written.
				If Val(locAux) <> Val(snpRelatorio("cdarea").Value) Then
					ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *************************************************************
				
				Call supXLSImprimeCelula(snpRelatorio("cdtipoacao"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsTipoAcao"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				' pcSucumbencia is written with the XL_PADRAO2 format, while the code and
				' description cells use format 0.
				Call supXLSImprimeCelula(snpRelatorio("pcSucumbencia"), locLinha, CShort(3), "C", CShort(8), parFormato:=XL_FORMATO.XL_PADRAO2)
				
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				'   *************************************************************
				locAux = snpRelatorio("cdarea").Value
				
				snpRelatorio.MoveNext()
			Loop 
			
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 50)
			Call supXLSAjustaColuna(3, 32)
			
        ElseIf cboTabelasGerais.ListIndex = 5 Then 
			'TIPO DE CUSTAS
			
			'   *****************************************
			'   *** Imprime corpo do Relatório
			
			Do While snpRelatorio.EOF = False
				Call supXLSImprimeCelula(snpRelatorio("cdTipoCustas"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsTipoCustas"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				
				snpRelatorio.MoveNext()
			Loop 
			
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 74)
			
        ElseIf cboTabelasGerais.ListIndex = 6 Then 
			'VARA
			Dim locCdOrgao As Integer
			
			' The first record's cdOrgao seeds the comparison, so the opening heading is not
			' repeated.
			locCdOrgao = snpRelatorio("cdOrgao").Value
			Do While snpRelatorio.EOF = False
				' A different cdOrgao starts a heading block for the new body before its first
				' Vara row.
				If Val(locCdOrgao) <> Val(snpRelatorio("cdOrgao").Value) Then
					ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *************************************************************
				
				Call supXLSImprimeCelula(snpRelatorio("cdVara"), locLinha, CShort(1), "C", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsVara"), locLinha, CShort(2), "E", CShort(8), parFormato:=0)
				Call supXLSImprimeCelula(snpRelatorio("dsEmail"), locLinha, CShort(3), "E", CShort(8), parFormato:=0)
				Call supXLSPulaLinha(1, locLinha)
				
				'   *************************************************************
				'   *** Verifica se a proxima linha a ser impressa cabe na página
				'   *************************************************************
				loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
				loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
				
				If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
					'       *******************************
					'       *** Salta para nova página
					'       *******************************
					Call supXLSNovaPagina(locLinha)
					
					locImprimiCabecalho = 1
					Call ImprimeCabecalho(locTituloGrafico)
				End If
				
				'   *** Reimprime Cabeçalho da Coluna
				If locImprimiCabecalho = 1 Then
					Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
					
					locImprimiCabecalho = 2
				End If
				
				
				snpRelatorio.MoveNext()
			Loop 
			
			Call supXLSAjustaColuna(1, 9)
			Call supXLSAjustaColuna(2, 50)
			Call supXLSAjustaColuna(3, 40)
			
		End If
		
		' The recordset is closed only after the last row is written. ImprimeCabecalho reads it,
		' so no heading can be printed after this point.
		snpRelatorio.Close()
		
		' Page setup takes its margins and orientation from the global settings.
		Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao)
		
		' The finishing call receives the global page-break setting, the title and the prefeitura
		' name.
		Call supXLSFinalizaRelatorio(glbQuebraPagina, PARTITULOGRAFICO, glbNmPrefeitura.Value)
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Call supLimpaForm(Me)
		
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			
			Case 1
				Resume 
			Case 2
				Call supLimpaForm(Me)
		End Select
		Exit Sub
	End Sub
	
	''' <summary>
	''' Writes a heading block at locLinha. It first takes a page break if needed, prints the title
	''' while the flag is 1 and merges columns 1–5 of that row, then moves down four rows. Next come
	''' the table-specific group lines and bold column captions shaded grey across columns 1–5, and
	''' the block ends two rows lower. Group lines come from the current snpRelatorio record, so
	''' callers invoke this while positioned on a group's first record.
	''' </summary>
	Sub ImprimeCabecalho(ByVal PARTITULOGRAFICO As String)
		On Error GoTo TrataErro
		
		' This uses the same nine-line look-ahead as the body loops, so a heading block that would
		' cross a page boundary starts on a new page, with the title.
		loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
		loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
		If loctotPaginasFutur - loctotPaginasAtual <> 0 Then
			'       *******************************
			'       *** Salta para nova página
			'       *******************************
			Call supXLSNovaPagina(locLinha)
			
			locImprimiCabecalho = 1
		End If
		If locImprimiCabecalho = 1 Then
			Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			locImprimiCabecalho = 2
		End If
		
		' Columns 1–5 of the current row are merged whether or not the title was printed on it.
		Call supXLSAgrupaCelulas(locLinha, CShort(1), locLinha, CShort(5))
		
		Call supXLSPulaLinha(4, locLinha)
		
		
		If cboTabelasGerais.ListIndex = 0 Then 
			'   *** Imprime Cabcalho da Coluna
			
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 1 Then 
			' The area line shows the stored code followed by the description returned by
			' ProcuraArea.
			Call supXLSImprimeCelula("Área.............: " & snpRelatorio("cdarea").Value & "  -  " & ProcuraArea(snpRelatorio("cdarea").Value), locLinha, CShort(1), "E", CShort(9))
			Call supXLSAgrupaCelulas(locLinha, CShort(1), locLinha, CShort(5))
			
			Call supXLSPulaLinha(1, locLinha)
			
			' Val prints the action-type code as a number, while ProcuraTipoAcao receives the raw
			' area and type values.
			Call supXLSImprimeCelula("Tipo de Ação: " & Val(snpRelatorio("cdtipoacao").Value) & "  -  " & ProcuraTipoAcao(snpRelatorio("cdarea").Value, snpRelatorio("cdtipoacao").Value), locLinha, CShort(1), "E", CShort(9))
			Call supXLSAgrupaCelulas(locLinha, CShort(1), locLinha, CShort(5))
			
			Call supXLSPulaLinha(2, locLinha)
			
			'   *** Imprime Cabcalho da Coluna
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 2 Then 
			'   *** Imprime Cabcalho da Coluna
			
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 3 Then 
			'   *** Imprime Cabcalho da Coluna
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			' Órgão captions span two rows to match the two-row layout of each record.
			Call supXLSImprimeCelula("Nr. Instância", locLinha, CShort(3), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSPulaLinha(1, locLinha)
			
			Call supXLSImprimeCelula("E-mail", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Home Page", locLinha, CShort(3), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			' Shading starts one row up so that both caption rows are coloured.
			Call supXLSPintaCelulas(locLinha - 1, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 4 Then 
			' Action-type groups carry a single area line above the column captions.
			Call supXLSImprimeCelula("Área: " & snpRelatorio("cdarea").Value & "  -  " & ProcuraArea(snpRelatorio("cdarea").Value), locLinha, CShort(1), "E", CShort(9))
			Call supXLSAgrupaCelulas(locLinha, CShort(1), locLinha, CShort(5))
			
			Call supXLSPulaLinha(1, locLinha)
			
			'   *** Imprime Cabcalho da Coluna
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Perc. Sucumbência", locLinha, CShort(3), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 5 Then 
			'   *** Imprime Cabcalho da Coluna
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		ElseIf cboTabelasGerais.ListIndex = 6 Then 
			'   *** Imprime Cabcalho da Coluna
			Call supXLSImprimeCelula("Órgão: " & snpRelatorio("cdOrgao").Value & "  -  " & ProcuraOrgao(snpRelatorio("cdOrgao").Value), locLinha, CShort(1), "E", CShort(9))
			Call supXLSAgrupaCelulas(locLinha, CShort(1), locLinha, CShort(5))
			
			Call supXLSPulaLinha(1, locLinha)
			
			Call supXLSImprimeCelula("Código", locLinha, CShort(1), "C", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("Descrição", locLinha, CShort(2), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			Call supXLSImprimeCelula("E-mail", locLinha, CShort(3), "E", CShort(10), parEstiloFonte:=XL_ESTILO.XL_NEGRITO)
			
			Call supXLSPintaCelulas(locLinha, CShort(1), locLinha, CShort(5), enuIndiceCores.CINZA_25, CShort(0))
			
		End If
		
		' A two-row gap separates the captions from the first data row.
		Call supXLSPulaLinha(2, locLinha)
		
		Exit Sub
TrataErro: 
		' Unlike the other handlers, errors here are only shown as a translated message, with no
		' retry. The calling loop then carries on from wherever locLinha was left.
		supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		
	End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short)
		
		
	End Sub
End Class
