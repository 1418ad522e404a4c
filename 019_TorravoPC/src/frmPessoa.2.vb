' Loads one person's record into the form and rewrites that person's address rows. MostraDados
' reads the current row of snpPessoa. It fills either the natural-person controls ("F") or the
' legal-person controls, then reads Advogado for lawyer data. Last, it walks the Endereco rows,
' resolving each coded street into names through further lookups. subAlterarEnderecos deletes the
' person's Endereco rows, then sends an UPDATE for each address slot that has a municipality code.
' Both methods build SQL in the shared glbSQL from control text and run it through
' supCreateRecordset. On errors, supVerificaErro decides whether to retry the statement or clear
' the form.
Imports LannoLia
Imports VBLibrary

Partial Class frmPessoa
    Inherits PrilaLio.SUForm

	''' <summary>
	''' Expects snpPessoa to sit on a row and mskcdPessoa to hold the person's code, because that
	''' text is put straight into the Advogado and Endereco queries. If any supCreateRecordset call
	''' fails, the method exits at once, so controls filled up to that point keep their new values.
	''' </summary>
	Public Sub MostraDados()
		Dim snpLogradouro, snpPosicaoLogradouro, snpBairro, snpTipoLogradouro, snpAdvogado As DAORecordset
		' Slot in the address control arrays: inTipoEndereco 1, 2 and 3 map to slots 0, 1 and 2.
		Dim lngajusta As Short
		Dim strSexo, strJuiz As String
		Dim intEstadoCivil, intnacionalidade As Short

		On Error GoTo trataErro

		' Starting from "" makes a null inSexo or inJuiz reach the Select Case below with no
		' match. For sex, that lands in Case Else.
		strSexo = ""
		strJuiz = ""

		' HABILITA BOTAO EXCLUI
		sbbButtonBar.ButtonEnabled("Exclui") = True

		'** Inicio da Rotina Principal
		msknmPessoa.Text = snpPessoa("nmPessoa").Value
		msknaPessoa.Text = snpPessoa("naPessoa").Value
		mskContrGlobal.Text = snpPessoa("nrContribuinteGlobal").Value


		' Only "F" takes the natural-person branch; any other value, including an unexpected one,
		' is shown as a legal person.
		If snpPessoa("inNaturezaJuridica").Value = "F" Then
			frmDocFisica.Visible = True
			frmDadosCadFisica.Visible = True
			frmDadosCadJuridica.Visible = False

			msknrCNPJ.Enabled = False
			mskdtAbertura.Enabled = False
			mskinscEstadual.Enabled = False

			optFisica.Value = True

			msknrCPF.Text = snpPessoa("nrcnpjCpf").Value
			msknrIdentidade.Text = snpPessoa("nrIdentidade").Value
			msknmOrgaoIdentidade.Text = snpPessoa("nmOrgaoIdentidade").Value
			msksgIdentidade.Text = snpPessoa("sgEstadoIdentidade").Value
			msknrCartProfissional.Text = snpPessoa("nrCarteiraProf").Value
			msknrSerieCartProfissional.Text = snpPessoa("nrSerieCarteiraProf").Value
			mskdtCartProfissional.Text = snpPessoa("dtExpedicaoCarteiraProf").Value
			msknrPIS.Text = snpPessoa("nrPis").Value
			mskdtCadastroPIS.Text = snpPessoa("dtCadastroPisPasep").Value
			msknrTitulo.Text = snpPessoa("nrtituloEleitoral").Value
			msknrZona.Text = snpPessoa("nrZonaEleitoral").Value
			msknrSecao.Text = snpPessoa("nrSecaoEleitoral").Value

			' A null code sets index 0, and intEstadoCivil stays 0, so no Case changes it. Codes 1
			' to 6 map to the same index. Any other code leaves the combo at its previous index.
			If IsNull(snpPessoa("cdEstadoCivil")) Then
				cmbEstadoCivil.ListIndex = 0
			Else
				intEstadoCivil = snpPessoa("cdEstadoCivil").Value
			End If

			Select Case intEstadoCivil

				Case 1
					cmbEstadoCivil.ListIndex = 1

				Case 2
					cmbEstadoCivil.ListIndex = 2


				Case 3
					cmbEstadoCivil.ListIndex = 3

				Case 4
					cmbEstadoCivil.ListIndex = 4

				Case 5
					cmbEstadoCivil.ListIndex = 5

				Case 6
					cmbEstadoCivil.ListIndex = 6

			End Select

			' A null code briefly sets index 0, but intnacionalidade is still 0, so Case Else then
			' moves it to 3. Codes 1 and 2 map to indexes 1 and 2; every other code maps to 3.
			If IsNull(snpPessoa("cdNacionalidade")) Then
				cmbNacionalidade.ListIndex = 0
			Else
				intnacionalidade = snpPessoa("cdNacionalidade").Value
			End If

			Select Case intnacionalidade

				Case 1
					cmbNacionalidade.ListIndex = 1

				Case 2
					cmbNacionalidade.ListIndex = 2

				Case Else
					cmbNacionalidade.ListIndex = 3

			End Select

			msksgEstadoNaturalidade.Text = snpPessoa("sgEstadoNaturalidade").Value

			' Null sex sets index 0, then strSexo "" falls into Case Else and ends at 3. "M" gives
			' 1 and "F" gives 2.
			If IsNull(snpPessoa("inSexo")) Then
				cmbSexo.ListIndex = 0
			Else
				strSexo = snpPessoa("inSexo").Value
			End If

			Select Case strSexo
				Case "M"
					cmbSexo.ListIndex = 1
				Case "F"
					cmbSexo.ListIndex = 2
				Case Else
					cmbSexo.ListIndex = 3
			End Select

			mskdtNascimento.Text = snpPessoa("dtNascimento").Value
			msknmMae.Text = snpPessoa("nmMae").Value
			msknmPai.Text = snpPessoa("nmPai").Value
			lbldtultimaAtualFisica.Caption = snpPessoa("dtUltimaAtualizacao").Value

			' Null and "N" both give index 0, and "S" gives 1. Any other stored letter leaves the
			' combo where it was.
			If IsNull(snpPessoa("inJuiz")) Then
				cmbJuiz.ListIndex = 0
			Else
				strJuiz = snpPessoa("inJuiz").Value
			End If

			Select Case strJuiz
				Case "N"
					cmbJuiz.ListIndex = 0
				Case "S"
					cmbJuiz.ListIndex = 1
			End Select

			' A stored 0 is shown at index 3, and null at index 0. Any other value is used
			' directly as the list index, so it must be inside the combo's range.
			If IsNull(snpPessoa("inDeficienteFisico")) Then
				cmbDefienteFisico.ListIndex = 0
			Else
				If snpPessoa("inDeficienteFisico").Value = 0 Then
					cmbDefienteFisico.ListIndex = 3
				Else
					cmbDefienteFisico.ListIndex = snpPessoa("inDeficienteFisico").Value
				End If
			End If

			'pegando informações sobre o Advogado
			glbSQL = "Select * from Advogado where cdPessoa = " & mskcdPessoa.Text
			' If the lawyer query fails, the method exits before any address is loaded.
			If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then
				Exit Sub
			End If
			' With no Advogado row, the OAB fields and the checkbox keep whatever they held
			' before.
			If snpAdvogado.EOF = False Then
				msknrOAB.Text = snpAdvogado("nroab").Value
				msksgOAB.Text = snpAdvogado("sguf").Value
				chkProcurador.Value = If(snpAdvogado("InProcurador").Value = "S", VBRUN.CheckBoxConstants.vbChecked, VBRUN.CheckBoxConstants.vbUnchecked)
			End If
			snpAdvogado.Close()


		Else 'Caso seja pessoa Jurídica
			frmDocFisica.Visible = False
			frmDadosCadFisica.Visible = False
			frmDadosCadJuridica.Visible = True

			msknrCNPJ.Enabled = True
			mskdtAbertura.Enabled = True
			mskinscEstadual.Enabled = True

			optJuridica.Value = True

			msknrCNPJ.Text = snpPessoa("nrcnpjCpf").Value
			' For a legal person, dtNascimento holds the opening date.
			mskdtAbertura.Text = snpPessoa("dtNascimento").Value
			mskinscEstadual.Text = snpPessoa("nrInscricaoEstadual").Value
			lbldtultimaAtualJuridica.Caption = snpPessoa("dtUltimaAtualizacao").Value

		End If


		'BUSCANDO INFORMACOES DE ENDERECOS
		glbSQL = "Select * from Endereco where cdPessoa = " & mskcdPessoa.Text
		' snpEndereco is not declared in this method, so it lives at form level.
		If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpEndereco) Then
			Exit Sub
		End If


		If snpEndereco.EOF = False Then
			While snpEndereco.EOF = False

				' A type other than 1, 2 or 3 keeps the slot of the previous row (0 on the first
				' row), so that row overwrites the slot.
				If snpEndereco("inTipoEndereco").Value = 1 Then
					lngajusta = 0
				ElseIf snpEndereco("inTipoEndereco").Value = 2 Then
					lngajusta = 1
				ElseIf snpEndereco("inTipoEndereco").Value = 3 Then
					lngajusta = 2
				End If

				mskcdMunicipio(lngajusta).Text = snpEndereco("cdMunicipio").Value
				mskcdMunicipio(lngajusta).Description = ProcuraMunicipio(mskcdMunicipio(lngajusta).Text)

				' "N" means a coded street. Each panel's Tag is set to match its Visible state,
				' and the coded-street panel is shown.
				If snpEndereco("inLocalExtra").Value = "N" Then
					panLogradouro(lngajusta).Tag = True
					panLocalExtra(lngajusta).Tag = False
					panLogradouro(lngajusta).Visible = True
					panLocalExtra(lngajusta).Visible = False
					mskcdLogradouro(lngajusta).Text = snpEndereco("cdLogradouro").Value
					msknrSegmento(lngajusta).Text = snpEndereco("nrSegmento").Value
					msknrImovel(lngajusta).Text = snpEndereco("nrimovel").Value

					'Procurando o Segmento do Logradouro
					glbSQL = "Select DsSegmento, cdTpLogradouro, CdBairro, cdCep from PosicaoLogradouro where cdMunicipio = " & mskcdMunicipio(lngajusta).Text
					glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro(lngajusta).Text
					glbSQL = glbSQL & " AND nrSegmento = " & msknrSegmento(lngajusta).Text
					If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPosicaoLogradouro) Then
						Exit Sub
					End If

					' pegando o bairro
					glbSQL = "Select nmBairro From Bairro where cdMunicipio = " & mskcdMunicipio(lngajusta).Text
					' The neighbourhood code comes from the segment row, not from Endereco.
					glbSQL = glbSQL & (" AND cdBairro = " & snpPosicaoLogradouro("cdBairro").Value)
					If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpBairro) Then
						Exit Sub
					End If

					If snpBairro.EOF = True Then
						lblnmBairro(lngajusta).Caption = "Bairro não cadastrado"
					Else
						lblnmBairro(lngajusta).Caption = snpBairro("nmBairro").Value
					End If

					If snpPosicaoLogradouro("DsSegmento").Value <> "" Then
						lbldsSegmento(lngajusta).Caption = Trim(snpPosicaoLogradouro("DsSegmento").Value)
					Else
						lbldsSegmento(lngajusta).Caption = ""
					End If

					' The CEP is shown with the mask "#####-###"; for example, 12345678 displays
					' as "12345-678".
					lblCep(lngajusta).Caption = VB6Methods.Format6(snpPosicaoLogradouro("cdCep").Value, "#####-###", 0, 0)

					glbSQL = "Select naTpLogradouro from TipoLogradouro where cdTpLogradouro = " & snpPosicaoLogradouro("cdTpLogradouro").Value
					If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoLogradouro) Then
						Exit Sub
					End If
					' A missing street type yields an empty prefix instead of an error.
					loclblTpLogradouro = If(snpTipoLogradouro.EOF, "", snpTipoLogradouro("naTpLogradouro").Value)

					glbSQL = "Select naLogradouro from Logradouro where cdMunicipio = " & mskcdMunicipio(lngajusta).Text
					glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro(lngajusta).Text
					If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then
						Exit Sub
					End If
					loclblLogradouro = snpLogradouro("naLogradouro").Value
					' The description joins the street type and the name with a space; for
					' example, "Rua" and "Central" give "Rua Central".
					mskcdLogradouro(lngajusta).Description = loclblTpLogradouro & Chr(32) & loclblLogradouro

				Else
					' Free-text address: cdLogradouro is cleared, and subAlterarEnderecos later
					' writes inLocalExtra "S" when that field is empty.
					panLogradouro(lngajusta).Tag = False
					panLocalExtra(lngajusta).Tag = True
					panLogradouro(lngajusta).Visible = False
					panLocalExtra(lngajusta).Visible = True
					mskcdLogradouro(lngajusta).Text = ""
					mskdsLogradouroExtra(lngajusta).Text = snpEndereco("dsLogradouro").Value
					msknrImovelExtra(lngajusta).Text = snpEndereco("nrImovel").Value
					mskdsBairroExtra(lngajusta).Text = snpEndereco("dsBairro").Value
					mskcdCep(lngajusta).Text = snpEndereco("cdCep").Value
				End If

				mskdsComplemento(lngajusta).Text = snpEndereco("dscomplemento").Value
				msknrTelResidencial(lngajusta).Text = snpEndereco("nrTelefoneresidencial").Value
				msknrCel(lngajusta).Text = snpEndereco("nrTelefoneCelular").Value
				msknrTelComercial(lngajusta).Text = snpEndereco("nrTelefoneComercial").Value
				msknrFax(lngajusta).Text = snpEndereco("nrFax").Value
				mskdsEmail(lngajusta).Text = snpEndereco("dsemail").Value

				' An empty e-mail shows image 2 and disables the picture; a filled one shows image
				' 1 and enables it.
				If mskdsEmail(lngajusta).Text = "" Then
					picEmailHabilitado(lngajusta).Picture = imgEmail(lngajusta).ListImages(2).ExtractIcon()
					picEmailHabilitado(lngajusta).Enabled = False
				Else
					picEmailHabilitado(lngajusta).Picture = imgEmail(lngajusta).ListImages(1).ExtractIcon()
					picEmailHabilitado(lngajusta).Enabled = True
				End If

				snpEndereco.MoveNext()
			End While
		End If

		snpEndereco.Close()
		Exit Sub

' supVerificaErro result 1 retries the failing statement with Resume, and 2 clears the form. Any
' other result returns with the controls as they are.
trataErro:
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume

			Case 2
				supLimpaForm(Me)
		End Select
	End Sub

	''' <summary>
	''' Writes back all three address slots for the person in mskcdPessoa. If the delete fails, it
	''' calls supRollback and goes to erroGravacao.
	''' </summary>
	Public Sub subAlterarEnderecos()

		On Error GoTo trataErro

		'DELETANDO ENDEREÇOS CADASTRADOS A PESSOA
		glbSQL = "Delete from Endereco WHERE cdPessoa = " & mskcdPessoa.Text
		If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			supRollback()
			GoTo erroGravacao
		End If


		' The bound 2 covers slots 0 to 2. Each slot is written as inTipoEndereco = slot + 1,
		' which mirrors the mapping in MostraDados.
		glfContador = 2
		For locIndex = 0 To glfContador
			' A slot with an empty municipality code is skipped, so no statement is sent for it.
			If mskcdMunicipio(locIndex).Text <> "" Then
				'salvando endereço
				glbSQL = "UPDATE Endereco SET "
				glbSQL = glbSQL & "inTipoendereco = " & 1 + locIndex
				' The outer check makes the first branch of this If the one taken every time.
				glbSQL = glbSQL & ", cdMunicipio = " & If(mskcdMunicipio(locIndex).Text <> "", mskcdMunicipio(locIndex).Text, VB6VariantMethods.Null6)
				' inLocalExtra is derived from whether a street code is present, not from which
				' panel is visible.
				If mskcdLogradouro(locIndex).Text <> "" Then
					glbSQL = glbSQL & ", inLocalExtra = " & Chr(34) & "N" & Chr(34)
				Else
					glbSQL = glbSQL & ", inLocalExtra = " & Chr(34) & "S" & Chr(34)
				End If
				' Text values are wrapped in double quotes, and empty fields become the literal
				' Null.
				glbSQL = glbSQL & ", dsComplemento = " & If(mskdsComplemento(locIndex).Text <> "", Chr(34) & supDuplicaAspas(mskdsComplemento(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", nrImovel = " & If(msknrImovel(locIndex).Text <> "", Chr(34) & msknrImovel(locIndex).Text & Chr(34), "Null")
				glbSQL = glbSQL & ", nrTelefoneResidencial = " & If(msknrTelResidencial(locIndex).Text <> "", Chr(34) & supDuplicaAspas(msknrTelResidencial(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", nrTelefoneCelular = " & If(msknrCel(locIndex).Text <> "", Chr(34) & supDuplicaAspas(msknrCel(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", nrTelefoneComercial = " & If(msknrTelComercial(locIndex).Text <> "", Chr(34) & supDuplicaAspas(msknrTelComercial(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", nrFax = " & If(msknrFax(locIndex).Text <> "", Chr(34) & supDuplicaAspas(msknrFax(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", dsEmail = " & If(mskdsEmail(locIndex).Text <> "", Chr(34) & supDuplicaAspas(mskdsEmail(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", dsBairro = " & If(mskdsBairroExtra(locIndex).Text <> "", Chr(34) & supDuplicaAspas(mskdsBairroExtra(locIndex).Text) & Chr(34), "Null")
				glbSQL = glbSQL & ", dslogradouro = " & If(mskdsLogradouroExtra(locIndex).Text <> "", Chr(34) & supDuplicaAspas(mskdsLogradouroExtra(locIndex).Text) & Chr(34), "Null")
				' CEP, street code and segment are inserted without quotes, as numbers.
				glbSQL = glbSQL & ", cdCep = " & If(mskcdCep(locIndex).Text <> "", mskcdCep(locIndex).Text, "Null")
				glbSQL = glbSQL & ", cdlogradouro = " & If(mskcdLogradouro(locIndex).Text <> "", mskcdLogradouro(locIndex).Text, "Null")
				glbSQL = glbSQL & ", nrSegmento = " & If(msknrSegmento(locIndex).Text <> "", msknrSegmento(locIndex).Text, "Null")
				glbSQL = glbSQL & " WHERE "
				glbSQL = glbSQL & "cdPessoa = " & mskcdPessoa.Text
				' A return value greater than zero is treated as a failure: the change is rolled
				' back and erroGravacao clears the form.
				If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
					supRollback()
					GoTo erroGravacao
				End If
			End If

		Next

		Exit Sub

' Resets the mouse pointer and clears the form after a failed delete or update.
erroGravacao:
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		supLimpaForm(Me)
		Exit Sub

trataErro:
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume

			Case 2
				supLimpaForm(Me)
		End Select
	End Sub


End Class
