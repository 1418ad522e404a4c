' Produces a spreadsheet report of legal processes selected by how old their progress entries
' (Andamento rows) are, or of processes that have no entries at all, narrowed by area, action
' type, subject, organ, court division, situation, nature, procedure type and judgment. Form_Load
' fills the combos and resets the filters, and the Leave handlers check each typed code and show
' its description. The Imprime handler builds glbSQL, lets subFiltrosRelatorio append the AND
' clauses, and walks snpProcesso row by row, writing cells through the supXLS helpers. It calls
' ImprimeCabecalho whenever a page break is detected. locLinha and locImprimiCabecalho are shared
' by both routines and carry the sheet position and title state between them.
Option Strict Off
Option Explicit On

Imports PrilaLio
Imports LannoLia
Imports LannoLia.modSUEXCEL
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary


Friend Class frmRelAndamentosProcessuais
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Current sheet row, passed to every supXLS call as the write position and to the page-break
    ''' arithmetic; starts at 2 for each report.
    ''' </summary>
    Dim locLinha As Integer
    Dim snpProcesso As DAORecordset
	''' <summary>
	''' Title state: 1 means the next ImprimeCabecalho call prints the report title, and 2 means the
	''' title is already on the current page.
	''' </summary>
	Dim locImprimiCabecalho As Short
	Dim locParametro As String
	''' <summary>
	''' Page indexes compared by the page-break checks; only whether their difference is zero
	''' matters.
	''' </summary>
	Dim loctotPaginasAtual As Short
	Dim loctotPaginasFutur As Short

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		optListar = New VB6ControlArray(Of SUOptionButton)(New SUOptionButton() {optListar_001, optListar_000})
		optSelecionar = New VB6ControlArray(Of SUOptionButton)(New SUOptionButton() {optSelecionar_001, optSelecionar_000})
		MyBase.ObjectIsInitializing = False
	End Sub
	
    ''' <summary>
    ''' Writes the page header: the title (when locImprimiCabecalho is 1), the area, action type and
    ''' subject filters, and one or two shaded column-heading rows that match the options chosen on
    ''' the form.
    ''' </summary>
    Public Sub ImprimeCabecalho()

		Try
		
		' The header needs about 9 rows. If those rows would cross into the next page index, the
		' page is broken first. Example with 50 rows per page and locLinha 45: Int(0.9)=0 and
		' Int(54/50)=1, so a new page starts.
		loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
		loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
		
		' The difference is used as a Boolean, so any nonzero result means a page boundary lies
		' ahead.
		If (loctotPaginasFutur - loctotPaginasAtual) Then
			supXLSNovaPagina(locLinha)
			locImprimiCabecalho = 1
		End If 
		
		' Printed only once per page, because every page break sets the flag back to 1 before this
		' call.
		If locImprimiCabecalho = 1 Then
			supXLSImprimeCelula("Andamentos Processuais", locLinha, 1, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSAgrupaCelulas(locLinha, 1, locLinha, 8, 0, False)
			supXLSPulaLinha(3, locLinha)
			locImprimiCabecalho = 2
		End If 
		
		supXLSImprimeCelula("Área................: " & lblArea.Caption, locLinha, 1, "E", 9, 0, "", 0, 0, "", 0, "", False, 0)
		supXLSAgrupaCelulas(locLinha, 1, locLinha, 5, 0, False)
		supXLSPulaLinha(1, locLinha)
		
		supXLSImprimeCelula("Tipo de Ação: " & lblTipoAcao.Caption, locLinha, 1, "E", 9, 0, "", 0, 0, "", 0, "", False, 0)
		supXLSAgrupaCelulas(locLinha, 1, locLinha, 5, 0, False)
		supXLSPulaLinha(1, locLinha)
		
		supXLSImprimeCelula("Assunto..........: " & lblAssunto.Caption, locLinha, 1, "E", 9, 0, "", 0, 0, "", 0, "", False, 0)
		supXLSAgrupaCelulas(locLinha, 1, locLinha, 5, 0, False)
		supXLSPulaLinha(2, locLinha)
		
		supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
		supXLSImprimeCelula("Núm. Distribuição ", locLinha, 2, "D", 10, 1, "", 0, 0, "", 0, "", False, 0)
		' The heading must match the person types that sbbButtonBar_Imprime queries: optListar(0)
		' lists types 2 or 15, and optListar(1) lists types 1 or 14.
		If optListar(0).Value = True Then 
			supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 4, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
		Else
			supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 4, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
		End If 
		supXLSImprimeCelula("Dt. Inclusão", locLinha, 5, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
		supXLSImprimeCelula("Dt. Distrib.", locLinha, 6, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
		supXLSImprimeCelula("Último Mov.", locLinha, 7, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
		supXLSImprimeCelula("Núm. Dias", locLinha, 8, "D", 10, 1, "", 0, 0, "", 0, "", False, 0)
		
		' When progress entries are listed, a second heading row is added and the shading covers
		' both rows (locLinha - 1 to locLinha).
		If chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked Then 
			supXLSPulaLinha(1, locLinha)
			supXLSImprimeCelula("Andamentos/Seqüência ", locLinha, 2, "D", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSImprimeCelula(" Fase", locLinha, 4, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSImprimeCelula("Dt. Inicio", locLinha, 5, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSImprimeCelula("Dt. Término", locLinha, 6, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSImprimeCelula("", locLinha, 7, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSImprimeCelula("Prazo", locLinha, 8, "D", 10, 1, "", 0, 0, "", 0, "", False, 0)
			supXLSPintaCelulas(locLinha - 1, 1, locLinha, 8, 15, 0)
		Else
			supXLSPintaCelulas(locLinha, 1, locLinha, 8, 15, 0)
		End If 
		
		supXLSPulaLinha(2, locLinha)
		
		Catch ex As Exception
		supSMsgBox(supRetornaErroTraduzido(Err, True), +vbCritical)
		End Try
		
	End Sub

	''' <summary>
	''' Restores every filter to its default. Codes and captions become empty, and each combo goes
	''' back to its blank first item, which means no filter. Listing switches on with 999 entries,
	''' selection is set to option 0 with 0 days, and the Imprime button is disabled. Only
	''' mskCdArea_Leave enables the button again.
	''' </summary>
	Public Sub Limpa_Form()


		mskCdArea.Text = ""
		mskCdTipoAcao.Text = ""
		mskcdAssunto.Text = ""
		mskcdOrgao.Text = ""
		mskcdVara.Text = ""
		
		' Index 0 is the empty item added first in Form_Load; subFiltrosRelatorio adds no clause
		' for it.
		cmbInNatureza.ListIndex = 0
		cmbTipoProcedimento.ListIndex = 0
		cmbJulgamento.ListIndex = 0
		cmbSituacaoProcesso.ListIndex = 0
		
        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        lblAssunto.Caption = ""
        lblOrgao.Caption = ""
        lblVara.Caption = ""
		
		optListar(0).Value = True
		chkListarUltimos.Enabled = True
		lblImprimeAndamentos.Enabled = True
		chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked
		mskListarUltimosAndamentos.Enabled = True
		' With Option Strict Off, the number is converted to the text "999".
		mskListarUltimosAndamentos.Text = 999
		
        optSelecionar(0).Value = True
		mskSelecionarUltimosAndamentos.Text = 0
		
        Me.sbbButtonBar.ButtonEnabled("Imprime") = False

    End Sub
	
	Public Sub subDescricaoLabels()
		
		
		Try
		
		If mskCdArea.Text = "" Then 
            lblArea.Caption = "Todos"
		End If 
		If mskCdTipoAcao.Text = "" Then 
            lblTipoAcao.Caption = "Todos"
		End If 
		If mskcdAssunto.Text = "" Then 
            lblAssunto.Caption = "Todos"
		End If 
		If mskcdOrgao.Text = "" Then 
            lblOrgao.Caption = "Todos"
		End If 
		If mskcdVara.Text = "" Then 
            lblVara.Caption = "Todos"
		End If 
		
		Catch ex As Exception
		supSMsgBox(supRetornaErroTraduzido(Err, True), +vbCritical)
		End Try
		
		
	End Sub
	
	''' <summary>
	''' Appends filter clauses to glbSQL. Each one starts with AND, so it must run after the query
	''' already has its WHERE clause, which both branches of sbbButtonBar_Imprime supply.
	''' </summary>
	Public Sub subFiltrosRelatorio()

		Try
		
		' Restricts the PessoaProcesso join to the principal person, so each process is paired
		' with its principal parties only.
		glbSQL = glbSQL & " AND PessoaProcesso.inPrincipalPessoa = ""S"""
		
		' Val returning nonzero acts as True, so an empty code or 0 adds no filter. CLng(Val(...))
		' writes a bare number, so "0012" becomes " AND cdArea = 12".
		If Val(mskCdArea.Text) Then 
			glbSQL = glbSQL & " AND cdArea = " & CLng(Val(mskCdArea.Text))
		End If 
		If Val(mskCdTipoAcao.Text) Then 
			glbSQL = glbSQL & " AND cdTipoAcao = " & CLng(Val(mskCdTipoAcao.Text))
		End If 
		If Val(mskcdAssunto.Text) Then 
			glbSQL = glbSQL & " AND cdAssunto = " & CLng(Val(mskcdAssunto.Text))
		End If 
		If Val(mskcdOrgao.Text) Then 
			glbSQL = glbSQL & " AND cdOrgao = " & CLng(Val(mskcdOrgao.Text))
		End If 
		If Val(mskcdVara.Text) Then 
			glbSQL = glbSQL & " AND cdVara = " & CLng(Val(mskcdVara.Text))
		End If 
		
		' The item order set in Form_Load maps to stored codes: index 1 (Ativo) gives "A" and
		' index 2 (Baixado) gives "B".
		If cmbSituacaoProcesso.ListIndex Then 
			If cmbSituacaoProcesso.ListIndex = 1 Then 
				glbSQL = glbSQL & " and Processo.inSituacaoProcesso = ""A"""
			ElseIf cmbSituacaoProcesso.ListIndex = 2 Then 
				glbSQL = glbSQL & " and Processo.inSituacaoProcesso = ""B"""
			End If 
		End If 
		
		' Index 1 (Administrativo) gives "A" and index 2 (Judicial) gives "J"; index 0 adds
		' nothing.
		If cmbInNatureza.ListIndex = 1 Then 
			glbSQL = glbSQL & " and Processo.inNatureza = ""A"""
		ElseIf cmbInNatureza.ListIndex = 2 Then 
			glbSQL = glbSQL & " and Processo.inNatureza = ""J"""
		End If 
		
		' For indexes 1 to 4, the combo index is the stored procedure code itself.
		If cmbTipoProcedimento.ListIndex Then 
			If cmbTipoProcedimento.ListIndex = 1 Then 
				glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 1
			ElseIf cmbTipoProcedimento.ListIndex = 2 Then 
				glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 2
			ElseIf cmbTipoProcedimento.ListIndex = 3 Then 
				glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 3
			ElseIf cmbTipoProcedimento.ListIndex = 4 Then 
				glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 4
			End If 
		End If 
		
		' The combo index is used directly as the judgment code, so "Improcedente" at index 4
		' filters cdjulgamento = 4. Reordering the items in Form_Load would change the codes.
		If cmbJulgamento.ListIndex Then 
            glbSQL = glbSQL & " and Processo.cdjulgamento = " & cmbJulgamento.ListIndex
		End If 
		
		Catch ex As Exception
		supSMsgBox(supRetornaErroTraduzido(Err, True), +vbCritical)
		End Try
		
	End Sub

	''' <summary>
	''' Checking the box re-enables the count with a default of 999. Unchecking clears it, and the
	''' count is then not validated or used at print time.
	''' </summary>
	Private Sub chkListarUltimos_Click() Handles chkListarUltimos.Click
		
		If chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked Then 
			mskListarUltimosAndamentos.Enabled = True
			mskListarUltimosAndamentos.Text = 999
		Else
			mskListarUltimosAndamentos.Enabled = False
			mskListarUltimosAndamentos.Text = ""
		End If 
		
	End Sub

	''' <summary>
	''' Option 1 selects processes with no progress entries, so listing their entries would give
	''' nothing. For that reason the listing controls are disabled and cleared; option 0 restores
	''' them with the 999 default.
	''' </summary>
	Private Sub optSelecionar_Click(ByRef Index As Short)
		
		If optSelecionar(1).Value Then 
			chkListarUltimos.Enabled = False
			lblImprimeAndamentos.Enabled = False
			chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbUnchecked
			mskListarUltimosAndamentos.Enabled = False
			mskListarUltimosAndamentos.Text = ""
		Else
			chkListarUltimos.Enabled = True
			lblImprimeAndamentos.Enabled = True
			chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked
			mskListarUltimosAndamentos.Enabled = True
			mskListarUltimosAndamentos.Text = 999
		End If 
	End Sub

	''' <summary>
	''' Validates the options, builds and runs the selection query, then writes one block per
	''' process. Each block has a row with code, distribution number, principal party, dates and
	''' days since the newest entry. When listing is on, the block also has up to N of the newest
	''' entries below that row. Page breaks are checked before each row.
	''' </summary>
	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime


		Dim snpAux As DAORecordset
		Dim snpFase As DAORecordset
		Dim locData As String
		Dim locDiferencaDias As Short
		
		On Error GoTo ErrorHandler 
		
		locData = ""
		
		' TOP with zero or less would be invalid, so at least one entry is required when listing
		' is on.
		If chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked Then 
			If Val(mskListarUltimosAndamentos.Text) < 1 Then 
				supSMsgBox("É obrigatório informar ao menos uma seqüência de andamento.", +vbExclamation)
				Call supVoltaCampo(mskListarUltimosAndamentos)
				Exit Sub 
			End If 
		End If 
		
		
		' Today has no time, so the cutoff is midnight today
		' minus N days. With 30 days, the cutoff is the serial for today minus 30, and with 0 it
		' is today.
		locData = VB6Support.DateToDouble6(Today) - Val(mskSelecionarUltimosAndamentos.Text)
		
		' DISTINCT is needed because the joins to PessoaProcesso and Andamento would otherwise
		' repeat each process once per matching person or entry.
		glbSQL = " SELECT DISTINCT Processo.cdProcesso, Processo.nrDistribuicao, Processo.dtInclusao, "
		glbSQL = glbSQL & " Processo.dtDistribuicao, cdArea,  "
		glbSQL = glbSQL & " cdTipoAcao, cdAssunto, inSituacaoProcesso, inNatureza, nrPasta, "
		glbSQL = glbSQL & " inTipoProcedimento , cdOrgao, cdVara "
		glbSQL = glbSQL & " FROM Processo "
		glbSQL = glbSQL & " INNER JOIN PessoaProcesso "
		glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso"
		
		' Option 0 keeps a process only when at least one entry is dated before the cutoff and
		' none is dated on or after it, so its newest entry is older than N days. Example with N =
		' 30: a process with entries 40 and 10 days old is removed by the NOT EXISTS clause. Each
		' entry's date is dtInicioFase, or dtUltimoMovimento when dtInicioFase is null.
		If optSelecionar(0).Value = True Then 
			glbSQL = glbSQL & " INNER JOIN Andamento "
			glbSQL = glbSQL & " ON Processo.cdProcesso = Andamento.cdProcesso"
            glbSQL = glbSQL & " WHERE iif(dtInicioFase is Null, dtUltimoMovimento, dtInicioFase) "
			' The cutoff serial is formatted month-first inside # delimiters and used as a date
			' literal.
			glbSQL = glbSQL & " < #" & VB6Methods.Format6(locData, "MM/DD/YYYY", 0, 0) & "#"
			glbSQL = glbSQL & " AND NOT EXISTS (SELECT 1 FROM Andamento AS A2 WHERE A2.cdProcesso = Processo.cdProcesso"
			glbSQL = glbSQL & " AND iif(A2.dtInicioFase is Null, A2.dtUltimoMovimento, A2.dtInicioFase) >= #" & VB6Methods.Format6(locData, "MM/DD/YYYY", 0, 0) & "#)"
		Else
            ' The left join combined with "is Null" keeps only processes that have no Andamento
            ' row; the days field plays no part here.
            glbSQL = glbSQL & " LEFT JOIN Andamento "
			glbSQL = glbSQL & " ON Processo.cdProcesso = Andamento.cdProcesso"
			
			glbSQL = glbSQL & " WHERE Andamento.cdProcesso is Null"
		End If 
		
		subFiltrosRelatorio()
		
		
		glbSQL = glbSQL & " ORDER BY Processo.cdProcesso "
		
		' If the recordset cannot be created, the handler leaves with no report.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpProcesso) Then 
			Exit Sub 
		End If 
		
		' An empty result shows a message and closes the recordset before anything is written.
		If snpProcesso.EOF Then 
			supSMsgBox("Não existem Andamentos Processuais para os filtros relacionados!", +vbExclamation)
			snpProcesso.Close()
			Exit Sub 
		End If 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		' Must run before ImprimeCabecalho, because the header prints these captions.
		subDescricaoLabels()
		
		locLinha = 2
		' Builds the setup string for supXLSInicializaRelatorio from the system version, the
		' upper-cased name in glbNmPrefeitura, the user code padded to three digits with ".XLS",
		' the current time, and fixed layout tags.
		locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@>" & "<@" & UCase(glbNmPrefeitura.Value) & "@>" & "<@" & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@>" & "<@" & VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@>" & "<ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"
		
		If glbIdImprimeLogoRelatorios Then 
			locParametro = locParametro & "<LOGO>"
		End If 
		
		' If setup fails, the empty Then branch skips all writing and goes straight to resetting
		' the cursor and the form.
		If Not supXLSInicializaRelatorio(12, locParametro, False) Then 
		Else
		
		glbCabecLinIni = 0
		glbCabecColIni = 0
		glbCabecColFim = 0
		' Set to 1 so that the first header includes the title.
		locImprimiCabecalho = 1
		glbCabecLinFim = 0

		Call ImprimeCabecalho
		
		Do While Not (snpProcesso.EOF)
			
			
			' A break fires when locLinha has just entered a new page index, within its first five
			' rows. Example with 50 rows per page: at row 51, Int(1.02)=1 and Int(0.92)=0, so a
			' new page and header follow. At row 56 both indexes are 1 and nothing happens.
			loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
			loctotPaginasFutur = Int((locLinha - 5) / glbnrLinhasPorPagina)
			
			If (loctotPaginasFutur - loctotPaginasAtual) Then
				supXLSNovaPagina(locLinha)
				locImprimiCabecalho = 1
				Call ImprimeCabecalho
			End If 
			
			
			supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 1, "D", 8, 0, "", 0, 0, "", 1, "", False, 0)
			supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 2, "D", 8, 0, "", 0, 0, "", 1, "", False, 0)
			
			' Looks up the principal person on the side chosen by optListar. The type pair must
			' stay in step with the heading in ImprimeCabecalho.
			glbSQL = "SELECT * from PessoaProcesso where cdProcesso = " & snpProcesso("cdProcesso").Value
			If optListar(1).Value = True Then 
				glbSQL = glbSQL & " and (PessoaProcesso.inTipoPessoa = " & 1 & " or PessoaProcesso.inTipoPessoa = " & 14 & ")"
			Else
				glbSQL = glbSQL & " and (PessoaProcesso.inTipoPessoa = " & 2 & " or PessoaProcesso.inTipoPessoa = " & 15 & ")"
			End If 
			glbSQL = glbSQL & " and PessoaProcesso.inPrincipalPessoa = ""S"""
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpAux) Then 
				snpProcesso.Close()
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub 
			End If 
			
			' Only the first matching row is read. "(C)" goes in the narrow column 3 when that
			' person's incliente is "S", and column 4 shows the text ProcuraPessoa returns for
			' cdPessoa.
			If Not snpAux.EOF AndAlso snpAux("incliente").Value = "S" Then 
				supXLSImprimeCelula("(C)", locLinha, 3, "C", 8, 0, "", 0, 0, "", 0, "", False, 0)
			End If 
			
			If Not snpAux.EOF Then 
				supXLSImprimeCelula(ProcuraPessoa(snpAux("cdPessoa").Value), locLinha, 4, "E", 8, 0, "", 0, 0, "", 1, "", False, 0)
			End If 
			
			snpAux.Close()
			
			supXLSImprimeCelula(snpProcesso("dtInclusao"), locLinha, 5, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
			supXLSImprimeCelula(snpProcesso("dtDistribuicao"), locLinha, 6, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
			
			' The entry with the highest nrSequencia gives column 7 (its start-of-phase date, or
			' its last movement date when that is null). Column 8 holds the whole days from that
			' date to now. Example: a date 10 days ago gives 10. Processes with no entries leave
			' both columns empty.
			glbSQL = "SELECT TOP 1 dtinicioFase, dtUltimoMovimento FROM Andamento "
			glbSQL = glbSQL & " WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
			glbSQL = glbSQL & " ORDER BY nrSequencia DESC"
			
			
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpFase) Then 
				snpProcesso.Close()
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub 
			End If 
			
			If Not snpFase.EOF Then 
				If Not IsNull(snpFase("dtinicioFase")) Then 
					supXLSImprimeCelula(snpFase("dtinicioFase"), locLinha, 7, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
					locDiferencaDias = VB6VariantMethods.DateDiff6("d", snpFase("dtinicioFase").Value, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
				Else
                    supXLSImprimeCelula(snpFase("dtUltimoMovimento"), locLinha, 7, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
                    locDiferencaDias = VB6VariantMethods.DateDiff6("d", snpFase("dtUltimoMovimento").Value, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                End If 

                supXLSImprimeCelula(locDiferencaDias, locLinha, 8, "D", 8, 0, "", 0, 0, "", 0, "", False, 0)
            End If 
			
			snpFase.Close()
			
			
			' Lists up to N entries, newest sequence first. Each one goes on its own row below the
			' process row, using the column layout of the second heading row.
			If chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked Then
				
				
				glbSQL = "SELECT TOP " & CLng(Val(mskListarUltimosAndamentos.Text)) & " * FROM Andamento "
				glbSQL = glbSQL & " WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
				glbSQL = glbSQL & " ORDER BY nrSequencia DESC"
				
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpFase) Then 
					snpProcesso.Close()
					VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
					Exit Sub 
				End If 
				
				Do While Not (snpFase.EOF)
					
					
					' Same page-break rule as for process rows. It runs before each entry, so a
					' long list can break mid-block and repeat the header.
					loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
					loctotPaginasFutur = Int((locLinha - 5) / glbnrLinhasPorPagina)
					If (loctotPaginasFutur - loctotPaginasAtual) Then
						supXLSNovaPagina(locLinha)
						locImprimiCabecalho = 1
						Call ImprimeCabecalho

					End If 
					
					
					supXLSPulaLinha(1, locLinha)
					
					supXLSImprimeCelula(snpFase("nrSequencia"), locLinha, 2, "D", 8, 0, "", 0, 0, "", 1, "", False, 0)
					supXLSImprimeCelula(ProcuraFase(snpFase("cdfase").Value), locLinha, 4, "E", 8, 0, "", 0, 0, "", 1, "", False, 0)
					supXLSImprimeCelula(snpFase("dtinicioFase"), locLinha, 5, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
					supXLSImprimeCelula(snpFase("dtTerminofase"), locLinha, 6, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
					' Column 7 is written empty so it matches the blank heading above it.
					supXLSImprimeCelula("", locLinha, 7, "E", 8, 0, "", 0, 0, "", 17, "", False, 0)
					supXLSImprimeCelula(snpFase("qtPrazoFase"), locLinha, 8, "D", 8, 0, "", 0, 0, "", 1, "", False, 0)
					
					snpFase.MoveNext()
				Loop 
				
				snpFase.Close()
				
			End If
			

			' A last check covers rows written by the entry loop before the next block starts.
			loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
			loctotPaginasFutur = Int((locLinha - 5) / glbnrLinhasPorPagina)
			If loctotPaginasFutur - loctotPaginasAtual Then
                supXLSNovaPagina(locLinha)
                locImprimiCabecalho = 1
                Call ImprimeCabecalho

            End If 

            snpProcesso.MoveNext()

            ' Blocks that list entries are followed by a blank line so they stay apart; plain
            ' process rows are simply one row apart.
            If chkListarUltimos.Value = VBRUN.CheckBoxConstants.vbChecked Then
                supXLSPulaLinha(2, locLinha)
            Else
                supXLSPulaLinha(1, locLinha)
            End If

        Loop 
		
		snpProcesso.Close()
		
		' Column widths for the eight columns; column 3 is kept narrow because it only holds
		' "(C)".
		supXLSAjustaColuna(1, 9)
		supXLSAjustaColuna(2, 23)
		supXLSAjustaColuna(3, 3)
		supXLSAjustaColuna(4, 30)
		supXLSAjustaColuna(5, 12)
		supXLSAjustaColuna(6, 11)
		supXLSAjustaColuna(7, 11)
		supXLSAjustaColuna(8, 12)
		
		' Page margins and orientation come from the global settings before the workbook is
		' finished under the report title.
		supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)
		supXLSFinalizaRelatorio(glbQuebraPagina, "Andamentos Processuais", glbNmPrefeitura.Value, False, True)
		
		End If
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		supLimpaForm(Me)
		
		Exit Sub 
		
' Used by each handler in this form. If supVerificaErro returns 1, Resume retries the failing
' statement; if it returns 2, the form goes to supLimpaForm. Any other value just ends the
' handler.
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub

	''' <summary>
	''' Resets all filters and puts the focus back on the area code, the first field in the filter
	''' chain.
	''' </summary>
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		
		On Error GoTo ErrorHandler 
		Call Limpa_Form()
		Call supVoltaCampo(mskCdArea)
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub

	''' <summary>
	''' Sets help IDs, transparent labels and button permissions, then centres the form inside
	''' mdiPrincipal. Example: a 6000-high parent and a 3000-high form give Top 1500. It then fills
	''' the combos and resets the filters.
	''' </summary>
	Private Sub Form_Load()
		
		On Error GoTo ErrorHandler 
		
		Call subPoeHelpContexIdObjetos(Me)
		
		Call supTornaLabelTransparente(Me)
		Call supAtribuiPermissaoBotoes(Me)
		
		Me.Top = (My.Forms.mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
		Me.Left = (My.Forms.mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)
		
        ' The order of the items fixes the codes that subFiltrosRelatorio sends. In every combo,
        ' the empty first item means no filter.
        cmbInNatureza.AddItem("", -1)
		cmbInNatureza.AddItem("Administrativo", -1)
		cmbInNatureza.AddItem("Judicial", -1)

		cmbTipoProcedimento.AddItem("", -1)
		cmbTipoProcedimento.AddItem("Cautelar", -1)
		cmbTipoProcedimento.AddItem("Especial", -1)
		cmbTipoProcedimento.AddItem("Ordinário", -1)
		cmbTipoProcedimento.AddItem("Rito Sumário", -1)

		cmbJulgamento.AddItem("", -1)
		cmbJulgamento.AddItem("Acordo", -1)
		cmbJulgamento.AddItem("Procedente", -1)
		cmbJulgamento.AddItem("Parcialmente Procedente", -1)
		cmbJulgamento.AddItem("Improcedente", -1)
		cmbJulgamento.AddItem("Extinção s/ Julg. do Mérito", -1)
		
		cmbSituacaoProcesso.AddItem("", -1)
		cmbSituacaoProcesso.AddItem("Ativo", -1)
		cmbSituacaoProcesso.AddItem("Baixado", -1)
		
		Call Limpa_Form()

		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub

	Private Sub Form_Unload(ByRef Cancel As Short)


	End Sub

	''' <summary>
	''' Opens the lookup for areas; the choice comes back in glbItemSelect. On a selection, a Tab is
	''' sent so that mskCdArea_Leave validates the code and fills the caption.
	''' </summary>
	Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
		
		On Error GoTo ErrorHandler 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		Call funConsultaTabela("Area")
		
		If glbItemSelect <> vbNullString Then 
			mskCdArea.Text = glbItemSelect
		Else
			Call supVoltaCampo(mskCdArea)
			Exit Sub 
		End If 
		
		If mskCdArea.Text <> "" Then 
			Call supVoltaCampo(mskCdArea)
			SendKeys("{TAB}", False)
		End If 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
		
		On Error GoTo ErrorHandler 
		
		If Not supValidaCampo(mskCdArea) Then 
			Exit Sub 
		End If 	
		
		lblArea.Caption = ProcuraArea(mskCdArea.Text)
		
		If mskCdArea.Text = "" Then 
            lblArea.Caption = "Todos"
		Else
			If lblArea.Caption = "" Then 
				supSMsgBox("Área não cadastrada!", +vbExclamation)
				
				Call supVoltaCampo(mskCdArea)
				Exit Sub 
			End If 
		End If 
		
		Me.sbbButtonBar.ButtonEnabled("Imprime") = True
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	''' <summary>
	''' An area and an action type are required first. Both are passed to the lookup through
	''' glbItemSelect as "area@type", because the lookup reads its input from that same global.
	''' </summary>
	Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick
		
		On Error GoTo ErrorHandler 
		
		If Not supCampoPreenchido(mskCdArea) Then 
			lblArea.Caption = ""
			lblTipoAcao.Caption = ""
			Exit Sub 
		End If 
		
		If Not supCampoPreenchido(mskCdTipoAcao) Then 
			Exit Sub 
		End If 
		
		VB6Methods.DoEvents6()
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text
		Call funConsultaTabela("Assunto")
		
		If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then 
			mskcdAssunto.Text = glbItemSelect
		Else
			Call supVoltaCampo(mskcdAssunto)
			Exit Sub 
		End If 
		
		Call supVoltaCampo(mskcdAssunto)
		If mskcdAssunto.Text <> "" Then 
			SendKeys("{TAB}", False)
		End If 
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave
		
		On Error GoTo ErrorHandler 
		
		If Not supValidaCampo(mskcdAssunto) Then 
			Exit Sub 
		End If 		
		
		lblAssunto.Caption = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)
		
		If mskCdArea.Text = "" Or mskCdTipoAcao.Text = "" Then 
			If mskcdAssunto.Text <> "" Then 
				supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", +vbExclamation)
				lblAssunto.Caption = ""
				supVoltaCampo(mskcdAssunto)
				Exit Sub 
			End If 
		End If 
		
		If mskcdAssunto.Text <> "" And lblAssunto.Caption = "" Then 
			supSMsgBox("Assunto não cadastrado!", +vbExclamation)
			lblAssunto.Caption = ""
			supVoltaCampo(mskcdAssunto)
			Exit Sub 
		End If 
		
		If mskcdAssunto.Text = "" Then 
            lblAssunto.Caption = "Todos"
		End If 
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	''' <summary>
	''' Opens the organ lookup. When an item is chosen, Tab is sent so that mskcdOrgao_Leave checks
	''' it.
	''' </summary>
	Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
		
		On Error GoTo ErrorHandler 
		
		Call funConsultaTabela("Orgao")
		Call supVoltaCampo(mskcdOrgao)
		If glbItemSelect <> vbNullString Then 
			mskcdOrgao.Text = glbItemSelect
			SendKeys("{Tab}", False)
		End If 
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
		
		On Error GoTo ErrorHandler 
		
		If Not supValidaCampo(mskcdOrgao) Then 
			Exit Sub 
		End If 
		
		If mskcdOrgao.Text <> "" Then 
			lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)
			If lblOrgao.Caption = "" Then 
				supSMsgBox("Órgão não cadastrado!", +vbExclamation)
				
				Call supVoltaCampo(mskcdOrgao)
				Exit Sub 
			End If 
		Else
            lblOrgao.Caption = "Todos"
		End If 
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub

	Private Sub mskCdProcInicial_Change()
		
		
	End Sub
	
	''' <summary>
	''' An area is required. Its code goes to the action-type lookup through glbItemSelect, so only
	''' types of that area are offered.
	''' </summary>
	Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick
		
		On Error GoTo ErrorHandler 
		
		If Not supCampoPreenchido(mskCdArea) Then 
			lblArea.Caption = ""
			lblTipoAcao.Caption = ""
			Exit Sub 
		End If 
		
		glbItemSelect = mskCdArea.Text
		Call funConsultaTabela("TipoAcao")
		
		If glbItemSelect <> vbNullString Then 
			mskCdTipoAcao.Text = glbItemSelect
			SendKeys("{TAB}", False)
		End If 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave
		
		On Error GoTo ErrorHandler 
		
		If Not supValidaCampo(mskCdTipoAcao) Then 
			Exit Sub 
		End If 
		
		lblTipoAcao.Caption = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)
		
		If mskCdArea.Text = "" And mskCdTipoAcao.Text <> "" Then 
			supSMsgBox("É necessário informar a Área antes de informar o Tipo de Ação!", +vbExclamation)
			lblArea.Caption = ""
			lblTipoAcao.Caption = ""
			supVoltaCampo(mskCdArea)
			Exit Sub 
		End If 
		
		If mskCdTipoAcao.Text <> "" And lblTipoAcao.Caption = "" Then 
			supSMsgBox("Tipo de Ação não cadastrado!", +vbExclamation)
			lblTipoAcao.Caption = ""
			supVoltaCampo(mskCdTipoAcao)
			Exit Sub 
		End If 
		
		If lblTipoAcao.Caption = "" Then 
            lblTipoAcao.Caption = "Todos"
		End If 
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	''' <summary>
	''' An organ is required. Its code goes to the division lookup through glbItemSelect.
	''' </summary>
	Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick
		
		On Error GoTo ErrorHandler 
		
		If Not supCampoPreenchido(mskcdOrgao) Then 
			lblOrgao.Caption = ""
			Exit Sub 
		End If 
		
		glbItemSelect = mskcdOrgao.Text
		Call funConsultaTabela("Vara")
		
		If glbItemSelect <> vbNullString Then 
			mskcdVara.Text = glbItemSelect
			SendKeys("{TAB}", False)
		End If 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
	
	Private Sub mskcdVara_Leave() Handles mskcdVara.Leave
		
		On Error GoTo ErrorHandler 
		
		If Not supValidaCampo(mskcdVara) Then 
			Exit Sub 
		End If 
		
		If mskcdVara.Text <> "" Then 
			If mskcdOrgao.Text = "" Then 
				supSMsgBox("Órgão não informado!", +vbExclamation)
				mskcdVara.Text = ""
				lblVara.Caption = ""
				Call supVoltaCampo(mskcdOrgao)
				Exit Sub 
			End If 
			
			lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)
			
			If lblVara.Caption = "" Then 
				supSMsgBox("Vara não cadastrada!", +vbExclamation)
				
				Call supVoltaCampo(mskcdVara)
				Exit Sub 
			End If 
		Else
            lblVara.Caption = "Todos"
		End If 
		
		Exit Sub 
		
ErrorHandler: 
		
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Me)
		End Select 
		
	End Sub
End Class
