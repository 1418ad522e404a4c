' Serves as the data-entry form for a person record, split across a tabPessoa page set and three
' indexed address tabs. Setup of pictures, panel positions and fixed combo lists runs once on the
' first paint, guarded by the shared glfprimeiraVez flag, and only after that is the form cleared.
' Enter handlers move the tab controls so the focused field sits on the visible page, and Leave
' handlers pass fields to supValidaCampo, with a few adding their own checks. Deletion runs a
' chain of dependency queries through the shared glbSQL and one recordset variable. Only when
' every query finds nothing does it delete addresses, the lawyer link and the person inside one
' transaction.
Option Strict Off
Option Explicit On

Imports Torravo.PC.Controlador
Imports TORRAVO.Utils
Imports Torravo.PC.Negocio
Imports Torravo.PC.Dominio
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports PrilaLio
Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Proxies
Imports System.ServiceModel

Partial Friend Class frmPessoa
	Inherits PrilaLio.SUForm
	
	Private Sub Form_Paint()
		
		' The block runs only while glfprimeiraVez is True, and clearing it first makes every
		' later paint skip the whole setup, so the combo lists are never filled twice.
		If glfprimeiraVez Then
			
			glfprimeiraVez = False
			
			' The three panCopiaDados panels, one per address tab index 0 to 2, start hidden.
			panCopiaDados(0).Visible = False
			panCopiaDados(1).Visible = False
			panCopiaDados(2).Visible = False
			
			' Each of the three image lists supplies its first image as the copy icon and its
			' second as the clear icon, so every list must hold at least two images.
			picCopia(0).Picture = ImageList1(0).ListImages.Item(1).ExtractIcon
			picCopia(1).Picture = ImageList1(1).ListImages.Item(1).ExtractIcon
			picCopia(2).Picture = ImageList1(2).ListImages.Item(1).ExtractIcon
			
			
			
			' ListImages is a 1-based collection, so Item(2) is the second image, not the third.
			picLimpa(0).Picture = ImageList1(0).ListImages.Item(2).ExtractIcon
			picLimpa(1).Picture = ImageList1(1).ListImages.Item(2).ExtractIcon
			picLimpa(2).Picture = ImageList1(2).ListImages.Item(2).ExtractIcon
			
			' The shared counter is reset to 0 so the loop covers exactly indexes 0, 1 and 2.
			' panLocalExtra and panLogradouro of the same index get the same Top of 1020 and
			' differ only in Left (315 against 195), so they overlap in the same area of each tab.
			glfContador = 0
			Do While glfContador <= 2
				panLocalExtra(glfContador).BackColor = SystemColors.Control
				panLocalExtra(glfContador).Top = 1020
				panLocalExtra(glfContador).Left = 315
				panLogradouro(glfContador).BackColor = SystemColors.Control
				panLogradouro(glfContador).Top = 1020
				panLogradouro(glfContador).Left = 195
				glfContador = glfContador + 1
			Loop 
			' AddItem appends in order, so ListIndex follows this list: " " is 0, "Solteiro" 1,
			' "Casado" 2, up to "Não informado" at 6. Any reading or setting of these indexes
			' depends on this order.
			cmbEstadoCivil.AddItem(" ")
			cmbEstadoCivil.AddItem("Solteiro")
			cmbEstadoCivil.AddItem("Casado")
			cmbEstadoCivil.AddItem("Desquitado/Divorciado")
			cmbEstadoCivil.AddItem("Viúvo")
			cmbEstadoCivil.AddItem("Outros")
			cmbEstadoCivil.AddItem("Não informado")
			
			cmbNacionalidade.AddItem(" ")
			cmbNacionalidade.AddItem("Brasileira")
			cmbNacionalidade.AddItem("Estrangeira")
			cmbNacionalidade.AddItem("Não informado")
			
			cmbSexo.AddItem(" ")
			cmbSexo.AddItem("Masculino")
			cmbSexo.AddItem("Feminino")
			cmbSexo.AddItem("Não informado")
			
			' Unlike the other lists, cmbJuiz has no blank entry, so "Não" is index 0 and "Sim" is
			' index 1.
			cmbJuiz.AddItem("Não")
			cmbJuiz.AddItem("Sim")
			
			' The blank first entry here is an empty string rather than a single space, and it
			' shifts "Não" to index 1 and "Sim" to index 2.
			cmbDefienteFisico.AddItem("")
			cmbDefienteFisico.AddItem("Não")
			cmbDefienteFisico.AddItem("Sim")
			cmbDefienteFisico.AddItem("Não informado")
			
			
			' Clearing comes after the lists are filled, so it acts on the populated combos.
			supLimpaForm(Me)
			
			
		End If
		
	End Sub
	
	Private Sub mskcdCep_Enter(ByRef Index As Short)
		
		' Maps the control index to an address tab: 0 goes to tab 0, 1 to tab 1, and any other
		' value, such as 2 or 5, to tab 2. The same expression is used in every indexed Enter
		' handler below.
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub mskcdLogradouro_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub mskcdMunicipio_Enter(ByRef Index As Short)
		' Only index 0 also switches tabPessoa to page 1; indexes 1 and 2 change only tabEndereco.
		If Index = 0 Then
			tabPessoa.Tab = 1
		End If
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
	End Sub
	
	Private Sub mskdsBairroExtra_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub mskdsComplemento_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub mskdsEmail_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub mskdsEmail_Leave(ByRef Index As Short)
		' The format check runs only when supValidaCampo returns True and the trimmed text is not
		' empty, so a blank e-mail is accepted.
		If supValidaCampo(mskdsEmail(Index)) Then
			If Trim(mskdsEmail(Index).Text) <> "" Then
				If Not funValidaemail(mskdsEmail(Index).Text) Then
					supSMsgBox("Endereço de e-mail inválido!", vbExclamation)
					' On a rejected address both tab controls are moved to the page holding this
					' field before supVoltaCampo receives it.
					tabPessoa.Tab = 1
					tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
					supVoltaCampo(mskdsEmail(Index))
				End If
			End If
		End If
	End Sub
	
	
	Private Sub mskdsLogradouroExtra_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	''' <summary>
	''' Fields of the personal-data page bring tabPessoa to page 0 on focus, so the focused field is
	''' on the visible page.
	''' </summary>
	Private Sub mskdtAbertura_Enter() Handles mskdtAbertura.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub mskdtCadastroPIS_Enter() Handles mskdtCadastroPIS.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub mskdtCartProfissional_Enter() Handles mskdtCartProfissional.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub mskdtCartProfissional_Leave() Handles mskdtCartProfissional.Leave
		If supValidaCampo(mskdtCartProfissional) Then
			If Trim(mskdtCartProfissional.Text) <> "" Then
				' The comparison runs only if the issue date passes supValidaData and a birth date
				' has been typed; an empty birth date skips it.
				If supValidaData(mskdtCartProfissional, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then
					If Trim(mskdtNascimento.Text) <> "" Then
						' DateDiff with "d" returns the birth date minus the issue date in days,
						' so any result of 0 or more is rejected. If the birth date equals the
						' issue date the result is 0 and the date is rejected, while a birth date
						' one day earlier gives -1 and passes.
						If VB6VariantMethods.DateDiff6("d", mskdtCartProfissional.FormattedText, mskdtNascimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
							supSMsgBox("A data de expedição da carteira profissional não pode ser menor ou igual a data de nascimento.", 48)
							supVoltaCampo(mskdtCartProfissional)
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	Private Sub mskdtNascimento_Enter() Handles mskdtNascimento.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub mskinscEstadual_Enter() Handles mskinscEstadual.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub mskinscEstadual_Leave() Handles mskinscEstadual.Leave
		' The Boolean result is discarded, so leaving this field runs no further check; the same
		' holds for the other single-call Leave handlers.
		supValidaCampo(mskinscEstadual)
	End Sub
	
	Private Sub msknaPessoa_Leave() Handles msknaPessoa.Leave
		
		' supCampoPreenchido runs only after supValidaCampo accepts the field.
		If supValidaCampo(msknaPessoa) Then
			supCampoPreenchido(msknaPessoa)
		End If
		
	End Sub
	
	Private Sub msknmMae_Enter() Handles msknmMae.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	Private Sub msknmMae_Leave() Handles msknmMae.Leave
		
		supValidaCampo(msknmMae)
		
	End Sub
	
	Private Sub msknmOrgaoIdentidade_Enter() Handles msknmOrgaoIdentidade.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknmOrgaoIdentidade_Leave() Handles msknmOrgaoIdentidade.Leave
		
		supValidaCampo(msknmOrgaoIdentidade)
		
	End Sub
	
	Private Sub msknmPai_Enter() Handles msknmPai.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	Private Sub msknmPai_Leave() Handles msknmPai.Leave
		
		supValidaCampo(msknmPai)
		
	End Sub
	
	Private Sub msknrCartProfissional_Enter() Handles msknrCartProfissional.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrCartProfissional_Leave() Handles msknrCartProfissional.Leave
		
		supValidaCampo(msknrCartProfissional)
		
	End Sub
	
	
	Private Sub msknrCel_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrCNPJ_Enter() Handles msknrCNPJ.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	Private Sub msknrCPF_Enter() Handles msknrCPF.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrFax_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	
	Private Sub msknrIdentidade_Enter() Handles msknrIdentidade.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrIdentidade_Leave() Handles msknrIdentidade.Leave
		supValidaCampo(msknrIdentidade)
	End Sub
	
	
	Private Sub msknrImovel_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrImovel_Leave(ByRef Index As Short)
		
		' Indexed fields validate only the instance at Index, one per address tab.
		supValidaCampo(msknrImovel(Index))
		
	End Sub
	
	
	Private Sub msknrImovelExtra_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrOAB_Enter() Handles msknrOAB.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrOAB_Leave() Handles msknrOAB.Leave
		
		supValidaCampo(msknrOAB)
		
	End Sub
	
	
	Private Sub msknrPIS_Enter() Handles msknrPIS.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrPIS_Leave() Handles msknrPIS.Leave
		
		supValidaCampo(msknrPIS)
		
	End Sub
	
	
	Private Sub msknrSecao_Enter() Handles msknrSecao.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrSecao_Leave() Handles msknrSecao.Leave
		
		supValidaCampo(msknrSecao)
		
	End Sub
	
	
	Private Sub msknrSegmento_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrSerieCartProfissional_Enter() Handles msknrSerieCartProfissional.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrSerieCartProfissional_Leave() Handles msknrSerieCartProfissional.Leave
		
		supValidaCampo(msknrSerieCartProfissional)
		
	End Sub
	
	
	Private Sub msknrTelComercial_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrTelResidencial_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub msknrTitulo_Enter() Handles msknrTitulo.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msknrZona_Enter() Handles msknrZona.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msksgEstadoNaturalidade_Enter() Handles msksgEstadoNaturalidade.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msksgIdentidade_Enter() Handles msksgIdentidade.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub msksgOAB_Enter() Handles msksgOAB.Enter
		
		tabPessoa.Tab = 0
		
	End Sub
	
	
	Private Sub optFisica_Leave() Handles optFisica.Leave
		
		supValidaCampo(optFisica)
		
	End Sub
	
	
	Private Sub optJuridica_Leave() Handles optJuridica.Leave
		
		supValidaCampo(optJuridica)
		
	End Sub
	
	
	''' <summary>
	''' The copy and clear pictures also switch the address tab by index, so giving one focus shows
	''' the tab it belongs to.
	''' </summary>
	Private Sub picCopia_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub picLimpa_Enter(ByRef Index As Short)
		
		tabEndereco.Tab = IIf(Index = 0, 0, IIf(Index = 1, 1, 2))
		
	End Sub
	
	
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
		
		' This handler covers only the supPermiteExclusao call; from the next On Error onward,
		' errors go to TrataErro instead.
		On Error GoTo CancelaTransacao
		
		Dim rstLocal As DAORecordset
		' supPermiteExclusao, the user's confirmation and the profile authorization must all pass,
		' in this order, before any query runs. Any False ends the handler with nothing changed.
		If Not supPermiteExclusao(Me, False, True) Then Exit Sub
		
		On Error GoTo TrataErro
		If Not supConfirmaExclusao Then Exit Sub
		
		'----- Verifica se o perfil do usuário pode executar a operação
		If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
		
		'--- Verifica existencia de processos para a pessoa
		glbSQL = "Select * from PessoaProcesso where cdPessoa = " & Val(mskcdPessoa.Text)
		' Each check reuses rstLocal and glbSQL. A False from supCreateRecordset exits at once,
		' and a snapshot that is not at EOF means at least one row still refers to this person,
		' which blocks deletion. Val turns the code text into a number and drops any trailing
		' non-digits.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existem processos cadastrados para esta pessoa!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		' The recordset is closed on both paths before rstLocal is reused for the next query.
		rstLocal.Close()
		'--- Verifica existencia de certidões para a pessoa
		glbSQL = "Select * from Certidao where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existem certidões cadastradas para esta pessoa!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		'--- Verifica existencia de compromisso na agenda para a pessoa
		glbSQL = "Select * from Agenda where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existem compromissos na agenda cadastrados para esta pessoa!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		'--- Verifica existencia de customização de agenda
		glbSQL = "Select * from AgendaCustomizacao where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existe Customização da Agenda para esta pessoa!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		'--- Verifica existencia de pessoas autorizadas em agenda
		glbSQL = "Select * from AgendaAutorizacao where cdPessoaAgenda = " & Val(mskcdPessoa.Text)
		' This looks for the person as the owner of an agenda; the joined query below looks for
		' the person as someone authorized in another person's agenda.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existe Customização da Agenda para esta pessoa!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		
		rstLocal.Close()
		
		' The join to Pessoa supplies the agenda owner's name, so the message for the first
		' matching row shows it as "(cdPessoaAgenda-nmPessoa)".
		glbSQL = "SELECT AgendaAutorizacao.cdPessoaAgenda, Pessoa.nmPessoa  "
		glbSQL = glbSQL & " FROM  AgendaAutorizacao,Pessoa  "
		glbSQL = glbSQL & " WHERE AgendaAutorizacao.cdPessoaAutorizada = " & Val(mskcdPessoa.Text)
		glbSQL = glbSQL & "   AND Pessoa.cdPessoa = AgendaAutorizacao.cdPessoaAgenda"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. A pessoa informada encontra-se autorizada  " & "na agenda da pessoa (" & rstLocal!cdPessoaAgenda.Value & "-" & rstLocal!nmPessoa.Value & ").", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		'--- Verifica existencia de vinculo com a tabela pessoa usuario
		glbSQL = "Select * from PessoaUsuario where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. Existe vínculo entre a Pessoa e Usuário!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		'--- Verifica existencia de juiz vinculado em uma vara
		glbSQL = "Select * from JuizVara where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. A pessoa está cadastrada como Juiz e vinculada em uma Vara!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		'--- Verifica existencia de pessoa parametrizada como autor padrão
		glbSQL = "Select * from ParametroSistema where cdPessoaAutorPadrao = " & Val(mskcdPessoa.Text)
		' A person referenced as cdPessoaAutorPadrao in ParametroSistema is also blocked; this is
		' the last check before any write.
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rstLocal) Then Exit Sub
		
		If Not rstLocal.EOF Then
			supSMsgBox("Não é permitida a exclusão. A pessoa está parametrizada com autor padrão!", vbExclamation)
			rstLocal.Close()
			Exit Sub
		End If
		
		rstLocal.Close()
		
		
		' All writes from here run in one transaction, and each False result below calls
		' supRollback before exiting, so no partial delete is committed on those paths.
		supBeginTrans()
		' -------------- Log de Atualização  ------------------'
		If Not supLogAtualizacao(mdiPrincipal.mnuManPessoas, "EXC Pessoa-cdPessoa:" & mskcdPessoa.Text) Then
			supRollback()
			Exit Sub
		End If
		
		'--- Exclui o relacionamento entre cliente e endereco
		glbSQL = "Delete from Endereco WHERE cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			supRollback()
			Exit Sub
		End If
		
		'--- Exclui vínculo com advogado
		glbSQL = "Delete from Advogado WHERE cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			supRollback()
			Exit Sub
		End If
		
		
		glbSQL = "Delete from Pessoa where cdPessoa = " & Val(mskcdPessoa.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			supRollback()
			Exit Sub
		End If
		
		' The commit comes only after all three deletes succeed, and the form is then cleared.
		supCommitTrans()
		supLimpaForm(Me)
		
		Exit Sub
TrataErro: 
		
		' supVerificaErro decides the outcome: 1 resumes at the statement that failed, 2 clears
		' the form, and any other value just leaves the handler.
		Select Case supVerificaErro(Err)
			Case 1: Resume
			Case 2: supLimpaForm(Me)
		End Select
		Exit Sub
		
CancelaTransacao: 
		
		' Reached only from errors in supPermiteExclusao. It resets the mouse pointer to the
		' default, then applies the same decision as TrataErro.
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1: Resume
			Case 2: supLimpaForm(Me)
		End Select
		
	End Sub
	
End Class
