' Validates the cells of the grid of other persons linked to a process, the area field, and the
' form's custom Tab navigation. A person is resolved by CPF/CNPJ or by code against the Pessoa
' table. Duplicates are rejected, and birth date, document number and email are copied into that
' row's entry of locProcesso_PessoaOutras. Enter handlers on three controls set glfTabIndex,
' ProcessTabKey reads it to switch the PicTabs page and focus, then resets it to 0. Each error
' handler restores the mouse pointer and lets supVerificaErro choose between retrying and clearing
' the form.
Imports LannoLia

Partial Friend Class frmGeracaoProcLote
	Inherits PrilaLio.SUForm

	'Required by the Windows Form Designer

	Private Sub trgPessoaOutras_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPessoaOutras.CellValidate
		Dim locPessoa As VBLibrary.DAORecordset
		Dim snpPessoa As VBLibrary.DAORecordset
		'UPGRADE_WARNING: Len has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="124DC658-D267-475C-9A1E-6E3550FF5DFF"'

		On Error GoTo ErrorHandler

		' When supValidaCampo rejects the grid, the method returns without setting Cancel, so the
		' edit is accepted unchanged.
		If Not modTALMERIA.supValidaCampo(trgPessoaOutras) Then Return

		Select Case col

			Case 1
				' Values longer than 7 characters are treated as a CPF/CNPJ, shorter ones as a
				' person code, so "12345678901" takes the document lookup and "1234" goes to the
				' ProcuraPessoa check below.
				If Val(VBLibrary.VB6Methods.Len6(Value)) > 7 Then
					' Any non-digit character rejects the document before it is placed in the
					' query.
					If Value Like "*[!0-9]*" Then
						modTALMERIA.supSMsgBox("CPF/CNPJ não cadastrado!", 48)
						SendKeys("{HOME}", False)
						Cancel = True
						Exit Sub
					End If
					'UPGRADE_WARNING: Created a RecordsetAPI for snpPessoa. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B323806D-1828-480F-BC29-84BB5D08A91D"'
					glbSQL = "Select cdPessoa, naPessoa, nrCnpjCpf from Pessoa WHERE nrCnpjCpf = " & Value
					If Not modSUSQL.supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, snpPessoa) Then Return
					If Not snpPessoa.EOF Then
						' When several persons share the document, glbItemSelect is seeded with it
						' before funConsultaTabela, and a non-empty value read back afterwards is
						' taken as the chosen cdPessoa.
						If snpPessoa.RecordCount > 1 Then
							modTALMERIA.glbItemSelect = Value
							funConsultaTabela("Pessoa_CPFCNPJ")
							If Not String.IsNullOrEmpty(modTALMERIA.glbItemSelect) Then
								locProcesso_PessoaOutras(Row).cdPessoa = modTALMERIA.glbItemSelect
								Value = CStr(locProcesso_PessoaOutras(Row).cdPessoa)
								'UPGRADE_WARNING: Couldn't resolve default property of object modTALMERIA.glbItemSelect. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								trgPessoaOutras.ColumnText(2) = ProcuraPessoa(locProcesso_PessoaOutras(Row).cdPessoa)
								' glbItemSelect is cleared so a later lookup does not reuse this
								' selection.
								modTALMERIA.glbItemSelect = VBLibrary.VB6VariantMethods.Null6
							Else
								' An empty selection cancels the edit, with the caret sent to the
								' start of the cell.
								SendKeys("{HOME}", False)
								Cancel = True
								snpPessoa.Close()
								Exit Sub
							End If
						Else
							' With a single match, Value is replaced by the person code, so the
							' duplicate check and CInt below work on the code rather than the
							' document.
							locProcesso_PessoaOutras(Row).cdPessoa = snpPessoa("cdPessoa").Value
							trgPessoaOutras.ColumnText(1) = snpPessoa("cdPessoa").Value
							Value = snpPessoa("cdPessoa").Value
							trgPessoaOutras.ColumnText(2) = snpPessoa("naPessoa").Value
						End If
					Else
						modTALMERIA.supSMsgBox("CPF/CNPJ não cadastrado!", 48)
						SendKeys("{HOME}", False)
						Cancel = True
						snpPessoa.Close()
						Exit Sub
					End If
					snpPessoa.Close()
				Else
					' An empty name from ProcuraPessoa means the code is not registered.
					If ProcuraPessoa(Value) = "" Then
						modTALMERIA.supSMsgBox("Código da pessoa não Cadastrado!", 48)
						Cancel = True
						Exit Sub
					End If
				End If

				' Rows 1 to UBound other than the current one are compared on trimmed codes:
				' entering 15 in row 3 while row 1 already holds 15 cancels the edit.
				For locContador = 1 To VBLibrary.VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
					If locContador <> Row Then
						'UPGRADE_WARNING: Couldn't resolve default property of object locProcesso_PessoaOutras(locContador).cdPessoa. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						If Trim(locProcesso_PessoaOutras(locContador).cdPessoa) = Trim(Value) And Not locContador = Row Then
							modTALMERIA.supSMsgBox("Código da pessoa já informado!", 48)
							Cancel = True
							Exit Sub
						End If
					End If
				Next
				' A Value that CInt cannot convert raises an error, which goes to ErrorHandler.
				locProcesso_PessoaOutras(Row).cdPessoa = CInt(Value)
				trgPessoaOutras.ColumnText(2) = ProcuraPessoa(Trim(locProcesso_PessoaOutras(Row).cdPessoa))

				'UPGRADE_WARNING: Created a RecordsetAPI for locPessoa. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B323806D-1828-480F-BC29-84BB5D08A91D"'
				glbSQL = "Select * from Pessoa where cdPessoa = " & locProcesso_PessoaOutras(Row).cdPessoa
				' If the query fails, the pointer is restored and the method exits without
				' cancelling the edit.
				If Not modSUSQL.supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, locPessoa) Then
					VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
					Exit Sub
				End If
				If Not locPessoa.EOF Then
					'UPGRADE_WARNING: Couldn't resolve default property of object locProcesso_PessoaOutras(Row).dtNascimento. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If IsNull(locPessoa("dtNascimento")) Then
						' A null birth date is stored as an empty string and a null document as 0.
						locProcesso_PessoaOutras(Row).dtNascimento = ""
					Else
						locProcesso_PessoaOutras(Row).dtNascimento = locPessoa("dtNascimento").Value
					End If
					'UPGRADE_WARNING: Couldn't resolve default property of object locProcesso_PessoaOutras(Row).nrCPFCNPJ. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If IsNull(locPessoa("nrCnpjCpf")) Then
						locProcesso_PessoaOutras(Row).nrCPFCNPJ = 0
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object locProcesso_PessoaOutras(Row).nrCPFCNPJ. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						locProcesso_PessoaOutras(Row).nrCPFCNPJ = locPessoa("nrCnpjCpf").Value
					End If
				End If
				' The email is looked up by the code held in the current record of locPessoa.
				locProcesso_PessoaOutras(Row).dsEmail = ProcuraEmailPessoa(locPessoa("cdPessoa").Value)
				locPessoa.Close()
			Case 3
				' Column 3 is the person type, and an empty value is refused.
				If Value = (("")) Then
					modTALMERIA.supSMsgBox("Informe o Tipo de Pessoa!", 48)
					Cancel = True
					Exit Sub
				Else
					' Types "3" and "4" need a row in Advogado for the row's cdPessoa, so column 1
					' must already be validated for this check to see the right person.
					If Value = "3" Or Value = "4" Then
						'UPGRADE_WARNING: Created a RecordsetAPI for snpAdvogado. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B323806D-1828-480F-BC29-84BB5D08A91D"'
						glbSQL = "SELECT * FROM Advogado WHERE cdPessoa = " & locProcesso_PessoaOutras(Row).cdPessoa
						If Not modSUSQL.supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, snpAdvogado) Then Exit Sub
						If snpAdvogado.EOF Then
							modTALMERIA.supSMsgBox("Pessoa não pode ser vinculada como Advogado, pois não possui número de OAB!", 48)
							Cancel = True
							snpAdvogado.Close()
							Exit Sub
						End If
						snpAdvogado.Close()
					End If
					' Both the type code and its description from ProcuraNmTipoPessoa are kept in
					' the row.
					locProcesso_PessoaOutras(Row).inTipoPessoa = Value
					locProcesso_PessoaOutras(Row).dsTipoPessoa = ProcuraNmTipoPessoa(Value)
				End If
			Case 4
				' Column 4 is stored as typed, with no check.
				locProcesso_PessoaOutras(Row).inPrincipal = Value
		End Select

		'UPGRADE_WARNING: Couldn't resolve default property of object trgPessoaOutras.Refresh. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		trgPessoaOutras.Refresh(0)

		' Refresh runs after the Select so ColumnText changes made above are drawn.
		Exit Sub

ErrorHandler:
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

		' A result of 1 retries the failing statement with Resume, 2 clears the form, and any
		' other result just leaves the method.
		Select Case modTALMERIA.supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				modTALMERIA.supLimpaForm(Me)
		End Select
	End Sub

	Private Sub mskArea_Leave() Handles mskArea.Leave

		On Error GoTo ErrorHandler

		' Both supValidaCampo and supCampoPreenchido must pass before the area is looked up.
		If Not modTALMERIA.supValidaCampo(mskArea) Then Exit Sub
		If Not modTALMERIA.supCampoPreenchido(mskArea) Then Exit Sub

		If mskArea.Text <> ("") Then
			' ProcuraArea returns the area's description. An empty result is reported, and focus
			' is sent back to mskArea.
			lblArea.Caption = ProcuraArea(mskArea.Text)
			If lblArea.Caption = (("")) Then
				modTALMERIA.supSMsgBox("Área não cadastrada!", 48)
				modTALMERIA.supVoltaCampo(mskArea)
			End If
		Else
			lblArea.Caption = ""
		End If

		Exit Sub

ErrorHandler:
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

		Select Case modTALMERIA.supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				modTALMERIA.supLimpaForm(Me)
		End Select
	End Sub

	Private Sub optAgrupaCertidoes_002_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAgrupaCertidoes_002.Enter
		' Each of the three Enter handlers records its stop number, 1 to 3, for ProcessTabKey to
		' consume.
		glfTabIndex = 1
	End Sub

	Private Sub cmdMarcaDesmarca_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMarcaDesmarca.Enter
		glfTabIndex = 2
	End Sub

	Private Sub cmdGrava_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrava.Enter
		glfTabIndex = 3
	End Sub

	Private Sub sbbButtonBar_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbbButtonBar.Enter
		' With no stop pending, glfLastTabIndex is mapped to a new stop (1→3, 2→1, 3→2), and any
		' other value leaves glfTabIndex at 0.
		If glfTabIndex = 0 Then
			Select Case glfLastTabIndex
				Case 1
					glfTabIndex = 3
				Case 2
					glfTabIndex = 1
				Case 3
					glfTabIndex = 2
				Case Else
					Exit Sub
			End Select
		End If
	End Sub

	Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
		' The base call moves focus first, which may fire one of the Enter handlers that set
		' glfTabIndex.
		MyBase.ProcessTabKey(forward)

		If glfTabIndex = 0 Then
			ProcessTabKey = True
		Else
			glfLastTabIndex = glfTabIndex
			Select Case glfTabIndex
				Case 1
					' For example, tabbing onto cmdMarcaDesmarca sets 2, which shows page 2 and
					' puts focus on mskArea.
					PicTabs.Tab = 1
				Case 2
					PicTabs.Tab = 2
					modTALMERIA.supVoltaCampo(mskArea)
				Case 3
					PicTabs.Tab = 0
					modTALMERIA.supVoltaCampo(mskAnoCertidao)
			End Select
			' glfTabIndex is reset so the next Tab uses default handling unless another Enter
			' handler sets it, and True marks the key as handled in both branches.
			glfTabIndex = 0
			ProcessTabKey = True
		End If
	End Function

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		ObjectIsInitializing = True
		InitializeComponent()
		Me.lblAgrupamento = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.lblAgrupamento_001, Me.lblAgrupamento_000})
		Me.optAgrupaCertidoes = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optAgrupaCertidoes_000, Me.optAgrupaCertidoes_001, Me.optAgrupaCertidoes_002})
		Me.optOrigem = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optOrigem_001, Me.optOrigem_002, Me.optOrigem_000})
		ObjectIsInitializing = False
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			' Components are disposed only on an explicit dispose, and Finally makes sure the base
			' Dispose still runs if that throws.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
End Class
