' Handles the process form's folder-number, confidentiality-level, value and tab-switching events,
' and saves or deletes a process through the controller. A save runs in a fixed order: permission
' and field checks, debt-certificate refresh and validation, building a DTOProcesso from the
' controls and the locProcesso_* arrays, then an insert or update inside a database transaction
' that also writes the change log. After the commit, a judicial process may be sent for electronic
' initial filing. Deletion follows a similar chain of confirmations before calling the controller
' and logging.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports System.Windows.Forms

Imports IXRORA.Negocio.WebServices

Imports System.ServiceModel

Imports PrilaLio
Imports LannoLia.modSUSQL

Imports System.Linq
Imports System.Collections.Generic

Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Contracts.Proxies

Imports TORRAVO.Utils

Imports IXRORA.Controlador
Imports IXRORA.Dominio

#End Region

Partial Friend Class frmProcesso
	Inherits PrilaLio.SUForm

#Region " Controles de Pasta "

''' <summary>
''' Rebuilds the folder number from the prefix combo and the sequence field. A combo text of
''' "12-ABC" with sequence 7 gives type code 12 and folder "ABC-000007". A blank or non-positive
''' sequence becomes 1 first.
''' </summary>
Private Sub msknrSeqPasta_Leave() Handles msknrSeqPasta.Leave

	Dim lccdTipoPasta As String

	If cmbTipoPrefixoPasta.Text <> "" Then
		If Val(msknrSeqPasta.Text) <= 0 Then
			msknrSeqPasta.Text = 1
		End If
		' The type code is everything before the first hyphen in the combo text.
		lccdTipoPasta = Mid(cmbTipoPrefixoPasta.Text, 1, InStr(1, cmbTipoPrefixoPasta.Text, "-") - 1)
		' Looks for another process already using this type and sequence. The current process code
		' is excluded when it is positive, so an existing record does not collide with itself. If
		' the pair is taken, funProximaSequencia supplies a new sequence.
		If supExisteSQL("SELECT TOP 1 1 FROM Processo WHERE cdTipoPrefixoPasta = " & CLng(Val(lccdTipoPasta)) & " AND nrSeqPasta = " & CLng(Val(msknrSeqPasta.Text)) & If(Val(mskcdProcesso.Text) > 0, " AND cdProcesso <> " & CLng(Val(mskcdProcesso.Text)), ""), 512, glbDataBaseODBC) Then
			msknrSeqPasta.Text = funProximaSequencia()
		End If
		' The prefix is the text after the hyphen. The sequence is zero-padded to six digits.
		mskNrPasta.Text = Mid(cmbTipoPrefixoPasta.Text, InStr(1, cmbTipoPrefixoPasta.Text, "-") + 1, VB6Methods.Len6(cmbTipoPrefixoPasta.Text)) & "-" & VB6Methods.Format6(msknrSeqPasta.Text, "000000", 0, 0)
	End If

End Sub

#End Region

Private Sub mskNrVolumes_Enter() Handles mskNrVolumes.Enter

	' Switches to the first tab so the focused control is visible; the other Enter handlers below
	' do the same.
	tabProcesso.Tab = 0

End Sub

Private Sub mskNrVolumes_Leave() Handles mskNrVolumes.Leave

	' Its result is ignored; the validation routine handles any invalid value itself.
	supValidaCampo(Me.mskNrVolumes)

End Sub

#Region "TJE Nível de Sigilo"

''' <summary>
''' Opens the lookup table for confidentiality levels. A non-empty glbItemSelect means the user
''' picked a row. The first supRetiraRetorno call fills the code and the second fills the
''' description.
''' </summary>
Private Sub mskTJENivelSigilo_ClickButton() Handles mskTJENivelSigilo.ButtonClick
	On Error GoTo ERRO

	funConsultaTabela("NivelSigiloTJE")

	If Not String.IsNullOrEmpty(glbItemSelect) Then
		mskTJENivelSigilo.Text = supRetiraRetorno()
		mskTJENivelSigilo.Description = Trim(supRetiraRetorno())
		' Set before the TAB is sent, so the Leave event it triggers skips validation of a value
		' that came from the lookup.
		glfinExecutandoTJENivelSigiloClickButton = True
		SendKeys("{TAB}", False)
	End If
	Exit Sub

ERRO:
	Screen6.MousePointer = MousePointerConstants.vbDefault
	' supVerificaErro decides the recovery. A result of 1 re-runs the failing statement and 2
	' clears the whole form; any other result simply ends the handler.
	Select Case supVerificaErro(Err)
		Case 1
			Resume
		Case 2
			supLimpaForm(Me)
	End Select

End Sub

Private Sub mskTJENivelSigilo_Leave() Handles mskTJENivelSigilo.Leave
	On Error GoTo ERRO
	'Necessita deste tratamento, pois como o campo é um mskButton, o evento ClickButton é iniciado antes do evento leave e quando retorna, executa também o evento leave.
	If glfinExecutandoTJENivelSigiloClickButton Then
		glfinExecutandoTJENivelSigiloClickButton = False
		Exit Sub
	End If

	' An empty field is accepted without a lookup.
	If Trim(mskTJENivelSigilo.Text) = "" Then
		Exit Sub
	End If
	If Not supValidaCampo(Me.mskTJENivelSigilo) Then
		Exit Sub
	End If
	' A code that passes field validation but has no matching description is rejected, and focus
	' is sent back to the field.
	mskTJENivelSigilo.Description = Trim(ProcuraNivelSigiloTJE(mskTJENivelSigilo.Text))
	If mskTJENivelSigilo.Description = "" Then
		supSMsgBox("Nível de Sigilo não configurado com o TJE!", vbExclamation)
		supVoltaCampo(Me.mskTJENivelSigilo)
	End If
	Exit Sub

ERRO:
	Screen6.MousePointer = MousePointerConstants.vbDefault
	Select Case supVerificaErro(Err)
		Case 1
			Resume
		Case 2
			supLimpaForm(Me)
	End Select
End Sub

#End Region

#Region "Coluna Valores"

Private Sub mskvlCausa_Enter() Handles mskvlCausa.Enter

	tabProcesso.Tab = 0

End Sub

Private Sub mskvlEstimado_Leave() Handles mskvlEstimado.Leave

	' Blank amounts are stored as 0 only after validation succeeds, so an invalid entry is not
	' overwritten.
	If supValidaCampo(Me.mskvlEstimado) Then
		If mskvlEstimado.Text = "" Then
			mskvlEstimado.Text = 0
		End If
	End If

End Sub

Private Sub mskvlPedidoCausa_Leave() Handles mskvlPedidoCausa.Leave

	If supValidaCampo(Me.mskvlPedidoCausa) Then
		If mskvlPedidoCausa.Text = "" Then
			mskvlPedidoCausa.Text = 0
		End If
	End If

End Sub

Private Sub mskvlsucumbCalculado_Enter() Handles mskvlsucumbCalculado.Enter

	tabProcesso.Tab = 0

End Sub


Private Sub mskvlsucumbCalculado_Leave() Handles mskvlsucumbCalculado.Leave

	If supValidaCampo(Me.mskvlsucumbCalculado) Then
		If mskvlsucumbCalculado.Text = "" Then
			mskvlsucumbCalculado.Text = 0
		End If
	End If

End Sub

Private Sub mskvlSucumbRecebido_Enter() Handles mskvlSucumbRecebido.Enter

	tabProcesso.Tab = 0

End Sub


Private Sub mskvlSucumbRecebido_Leave() Handles mskvlSucumbRecebido.Leave

	If supValidaCampo(Me.mskvlSucumbRecebido) Then
		If mskvlSucumbRecebido.Text = "" Then
			mskvlSucumbRecebido.Text = 0
		End If
	End If
End Sub

#End Region

#Region "Coluna Página"

Private Sub picEmailHabilitado_Enter() Handles picEmailHabilitado.Enter

	tabProcesso.Tab = 0

End Sub

Private Sub picEmailVara_Enter() Handles picEmailVara.Enter

	tabProcesso.Tab = 0

End Sub

Private Sub picSiteHabilitado_Enter() Handles picSiteHabilitado.Enter

	tabProcesso.Tab = 0

End Sub

#End Region

#Region "Controles de Tabelas"

	''' <summary>
	''' The button bar raises named events; the "Nº:" event is routed to the same save routine as
	''' the save button.
	''' </summary>
	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
		Try
			Select Case parEvento
				Case "Nº:"
					Me.sbbButtonBar_Grava()
			End Select
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Runs checks in order and stops at the first refusal: delete permission, user confirmation,
	''' menu authorization, a warning when a distribution number exists, and a warning when linked
	''' appointments exist. Only then does the controller delete the process.
	''' </summary>
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
		Try

			'-- Verifica Inclusão
			If Not supPermiteExclusao(Me, False, True) Then
				supVoltaCampo(Me.sbbButtonBar)
				Exit Sub
			End If

			'-- Confirma Exclusão
			If Not supConfirmaExclusao() Then
				Exit Sub
			End If

			If Not supVerificaAutorizacao(sbbButtonBar.Menu, Me.sbbButtonBar.ActiveButton.Name) Then
				Exit Sub
			End If

			If Not String.IsNullOrWhiteSpace(mskNrDistribuicao.Text) Then
				If supFMsgBox("Este processo possui Distribuição. Deseja excluí-lo?", vbYesNo + vbQuestion, 0) <> vbYes Then
					Exit Sub
				End If
			End If

			' Only the process code is filled in, which is enough for the appointment check and
			' the delete call.
			Dim processoDTO As New DTOProcesso
			processoDTO.Codigo = mskcdProcesso.Text
			If Controlador.VerificarSeExistemCompromissosVinculadosAoProcesso(processoDTO) Then
				If supFMsgBox("Existem compromissos para este processo - Confirma a exclusão?", vbYesNo + vbQuestion, 0) <> vbYes Then
					Exit Sub
				End If
			End If

			Controlador.Excluir(processoDTO)

			' The log entry is written after the controller delete. If logging fails, the handler
			' exits without clearing the form.
			Dim strSql = String.Format("EXC PROCESSO-cdProcesso:{0}", mskcdProcesso.Text)

			If Not supLogAtualizacao(mdiPrincipal.mnuManProcessos, strSql) Then
				Exit Sub
			End If

			Call sbbButtonBar_Limpa()

		Catch ex As System.ServiceModel.EndpointNotFoundException
			supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", vbOKOnly + vbCritical)

		Catch ex As Exception
			supSMsgBox(ex.Message, vbOKOnly + vbCritical)

		End Try
	End Sub

	''' <summary>
	''' Pre-save checks come before any database change; the first one to fail ends the save. The
	''' missing-field warning for audit-required fields is informational and does not stop the save.
	''' </summary>
	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		Try
		'-- Verifica Gravação
		If Not supPermiteGravacao(Me, False, True) Then
			Exit Sub
		End If

		If Not supVerificaAutorizacao(sbbButtonBar.Menu, Me.sbbButtonBar.ActiveButton.Name) Then
			Exit Sub
		End If

		'-- Verifica Campo Obrigatório
		If Not VerificaPreenchimentoCampos() Then
			Exit Sub
		End If

		' Either returns True or throws. A throw lands in this method's catch block, which shows
		' the message.
		If Not ValidaProcessoExecucaoFiscal() Then
			Exit Sub
		End If

		'-- Verifica se Inclui PF/Cli
		If Not funVerificaPessoaClientes() Then
			Exit Sub
		End If

		'-- Verifica se Inclui Outras Pessoas
		If Not funVerificaPessoaOutras() Then
			Exit Sub
		End If

		If String.IsNullOrWhiteSpace(mskNrPasta.Text) OrElse Val(mskvlPedidoCausa.Text) = 0 OrElse Val(mskvlCausa.Text) = 0 OrElse cmbProbabilidadePerda.ListIndex = 0 Then
			supSMsgBox("Os campos citados abaixo, são solicitados pelo Tgalnovio de Contas e podem não estar preenchidos!" + vbCr + vbCr & "Pasta" + vbCr & "Valor da Causa" + vbCr & "Valor Pedido na Causa" + vbCr & "Probabilidade de Perda", vbExclamation)
		End If

			' The two fee amounts are forced to 0 when blank, since their Leave handlers may never
			' have run.
			If String.IsNullOrWhiteSpace(mskvlsucumbCalculado.Text) Then
				mskvlsucumbCalculado.Text = 0
			End If
			If String.IsNullOrWhiteSpace(mskvlSucumbRecebido.Text) Then
				mskvlSucumbRecebido.Text = 0
			End If

			'-- Atualiza Certidões de Dívida Ativa
			AtualizaCDA()

			'-- Faz verificações de inclusão de processos através da situação da(s) CDA(s) contidas no processo
			If ValidaSituacao() Then
				Exit Sub
			End If

			If Not funTrataCertidaoImportada("I") Then
				Exit Sub
			End If

			Dim processoDTO = PreencheDTOProcesso()

			' The insert or update and the change-log write share this transaction. A log failure
			' throws, so the catch block rolls back the process change too.
			supBeginTrans()

			If (locNovoRegistro) Then
				locInAlteracao = "INC"
				' The controller returns the process code, which for a new record is the newly
				' assigned one used in the log and the messages below.
				processoDTO.Codigo = Controlador.Adicionar(processoDTO, glfTJEPossuiIntegracao)
			Else
				locInAlteracao = "ALT"
				processoDTO.Codigo = Controlador.Atualizar(processoDTO, glfTJEPossuiIntegracao)
			End If

			' Advances the shared counter only when the saved code equals the pre-reserved code
			' glfCdProcessoPar.
			If Val(mskcdProcesso.Text) = glfCdProcessoPar And Val(mskcdProcesso.Text) > 0 Then
				'-- Atualiza contador
				Call ProxSequencia()
			End If

			' Blank distribution fields are logged as "Não há" and a blank send code as 0. For
			' example: "INC PROCESSO-cdProcesso: 15, nrDistribuicao: Não há, ...".
			glbSqlLog = String.Format("{0} PROCESSO-cdProcesso: {1}, nrDistribuicao: {2}, dtDistribuicao: {3}, cdEnvio: {4}",
									  locInAlteracao,
									  processoDTO.Codigo,
									  If(mskNrDistribuicao.Text = "", "Não há", mskNrDistribuicao.Text),
									  If(mskDtDistribuicao.Text = "", "Não há", mskDtDistribuicao.Text),
									  If(lblCdEnvio.Text = "", 0, lblCdEnvio.Text))

			If Not supLogAtualizacao(mdiPrincipal.mnuManProcessos, glbSqlLog) Then
				Throw New Exception("Ocorreu um erro ao salvar o histórico de alterações da tabela processo.")
			End If

			supCommitTrans()

			' List index 0 is the administrative nature (see PreencheDTOProcesso), so only
			' judicial processes reach the electronic filing step, and only after the commit.
			If Me.cmbInNatureza.ListIndex <> 0 Then

				Dim enviarPeticaoInicialEletronica As Boolean = True

				'Se não for novo registro, só pergunta se deseja integrar se não possui distribuição e 
				'um andamento com o tipo de ato distribuição
				'Isso acontece quando salva vários processos importados de certidões que podem não vir com o campo de distribuição
				'preenchido. 
				If Not locNovoRegistro Then
					' An existing process qualifies only if it has no distribution number. It also
					' must have no progress entry with act type 5.
					enviarPeticaoInicialEletronica = Not supExisteSQL(String.Format("SELECT 1 FROM Processo WHERE cdProcesso = {0} AND nrDistribuicao IS NOT NULL", processoDTO.Codigo), 512, glbDataBaseODBC)

					If enviarPeticaoInicialEletronica Then
						enviarPeticaoInicialEletronica = Not supExisteSQL(String.Format("SELECT 1 FROM Andamento WHERE cdProcesso = {0} AND inTipoAto = 5", processoDTO.Codigo), 512, glbDataBaseODBC)
					End If

				End If

				If enviarPeticaoInicialEletronica Then
					' With automatic integration, filing proceeds without asking. Otherwise the
					' user is asked, but only when some court integration is configured.
					enviarPeticaoInicialEletronica = funPossuiIntegracaoAutomaticaSAJ()

					If Not enviarPeticaoInicialEletronica Then
						If glfTJEPossuiIntegracao OrElse funPossuiIntegracaoSAJ() Then
							enviarPeticaoInicialEletronica = supFMsgBox("Realizar peticionamento inicial eletrônico imediamente?", vbYesNo + vbQuestion, 0) = vbYes
						End If
					End If
				End If

				If enviarPeticaoInicialEletronica Then
					Dim mensagem = String.Format("O Processo será integrado ao {0}. {1}Esta rotina pode levar alguns minutos.", If(glfTJEPossuiIntegracao, "TJE", "SAJ"), Chr(10))
					supSMsgBox(mensagem, vbInformation)

					Screen6.MousePointer = MousePointerConstants.vbHourglass
					' The form stays disabled while documents are generated and the petition is
					' sent. It is re-enabled here or in the catch block.
					Me.Enabled = False
					If funGeraDocumentosSAJ(processoDTO.Codigo) Then
						Dim integracaoTgalnovioControlador As IIntegracaoTgalnovioControlador = New IntegracaoTgalnovioControlador()
						If integracaoTgalnovioControlador.EnviarPeticaoInicial(processoDTO.Codigo) Then
							supSMsgBox("Processo integrado com sucesso.", vbInformation)
						Else
							supSMsgBox("Processo não foi integrado. Verifique os erros de integração.", vbInformation)
						End If
					Else
						supSMsgBox("Processo não foi integrado. Houve um problema na geração dos documentos.", vbInformation)
					End If
					Me.Enabled = True
					Screen6.MousePointer = MousePointerConstants.vbDefault
				End If
			End If

			' A failure to update the petition data is ignored, so it never blocks the rest of the
			' save.
			Try
				Controlador.AtualizarDadosPeticionamentoNoAR(processoDTO)

			Catch ex As Exception

			End Try

			' The new code is announced only for new records, and not when
			' locProcMenorCustomizacao is set.
			If locNovoRegistro And Not locProcMenorCustomizacao Then
				supSMsgBox("Código do Processo: " & processoDTO.Codigo & "!", vbExclamation)
			End If

			supLimpaForm(Me)


		Catch ex As Exception
			supRollback()
			Me.Enabled = True
			Screen6.MousePointer = MousePointerConstants.vbDefault
			supFMsgBox(ex.Message, vbOKOnly + vbCritical, 0)
		End Try

	End Sub

	''' <summary>
	''' Atualiza a situações da(s) CDA(s)
	''' </summary>
	Private Sub AtualizaCDA()
		' Collects the IDs of every filled certificate and asks the controller to refresh them,
		' reporting percentage progress. Any failure is rethrown with a readable message into the
		' save handler's catch. The progress display is always closed in Finally.
		Try
			ControleProgresso.TipoControle = TipoControleProgresso.Percentual
			ControleProgresso.Informacao = "Atualizando Certidões de Dívida Ativa para a última versão..."

			Dim idsCDAs = ObterListaIdsSelecionados()
			Dim qtdeIdsCDAs = idsCDAs.Count()
			If qtdeIdsCDAs > 0 Then
				CertidaoDividaAtivaControlador.AtualizarCDA(idsCDAs, ControleProgresso)
			End If

		Catch ex As Exception
			ControleProgresso.Ocultar()
			Throw New Exception(String.Format("Não foi possível atualizar os dados da certidão.{0}Detalhes: {1}.", Environment.NewLine, ex.Message))
		Finally
			ControleProgresso.Fechar()
		End Try
	End Sub

	''' <summary>
	''' Checks only certificates added in this session. The function returns True when the
	''' controller reports any situation text, meaning a certificate cannot be linked. If an
	''' exception occurs, its message is shown and the result stays False.
	''' </summary>
	Private Function ValidaSituacao() As Boolean

		Dim existeNaoIntegravel = False

		Try
			ControleProgresso.TipoControle = TipoControleProgresso.Percentual
			ControleProgresso.Informacao = "Buscando situação das Certidões de Dívida Ativa..."

			Dim idsCDAs = ObterListaIdsNovasCDAs()
			Dim resultado As String = String.Empty


			'Verifica se a certidão pode ser vinculada
			Dim qtdeIdsCDAs = idsCDAs.Count()
			If qtdeIdsCDAs > 0 Then
				resultado = CertidaoDividaAtivaControlador.BuscaSituacaoCDA(idsCDAs, ControleProgresso)
			End If

			'Se não puder vincular, exibe a mensagem
			If Not String.IsNullOrWhiteSpace(resultado) Then
				ControleProgresso.Ocultar()
				existeNaoIntegravel = True
				supSMsgBox(String.Format("Alguma CDA informada NÃO poderá fazer parte do processo:{0}{1}{2} ", Environment.NewLine, Environment.NewLine, resultado), vbCritical)
			End If

		Catch ex As Exception
			ControleProgresso.Ocultar()
			supSMsgBox(ex.Message, vbCritical)
		Finally
			ControleProgresso.Fechar()
		End Try

		Return existeNaoIntegravel
	End Function

	''' <summary>
	''' Slot 0 of locProcesso_Certidao is skipped, as in the other loops over these arrays. Only
	''' rows with a positive year and number are looked up by year and number to get their IDs.
	''' </summary>
	Private Function ObterListaIdsSelecionados() As IEnumerable(Of Integer)
		Dim ctrl As Integer
		Dim idsCdas As New List(Of Integer)

		For ctrl = 1 To UBound(locProcesso_Certidao)
			If locProcesso_Certidao(ctrl).AnoCertidao > 0 AndAlso locProcesso_Certidao(ctrl).nrCertidao > 0 Then
				Dim certidao = CertidaoDividaAtivaControlador.ObterPeloAnoENumero(locProcesso_Certidao(ctrl).AnoCertidao, locProcesso_Certidao(ctrl).nrCertidao)
				idsCdas.Add(certidao.ID)
			End If
		Next ctrl

		Return idsCdas
	End Function

	Private Function ObterListaIdsNovasCDAs() As IEnumerable(Of Integer)
		Dim ctrl As Integer
		Dim idsCdas As New List(Of Integer)

		For ctrl = 1 To UBound(locProcesso_Certidao)
			' The original-certificate key is year and number concatenated, e.g. 2020 and 15 give
			' "202015". Rows already present when the process was loaded, or flagged IsOld, are
			' left out.
			If Not CertidoesOriginais.Contains(String.Format("{0}{1}", locProcesso_Certidao(ctrl).AnoCertidao, locProcesso_Certidao(ctrl).nrCertidao)) AndAlso locProcesso_Certidao(ctrl).AnoCertidao > 0 AndAlso locProcesso_Certidao(ctrl).nrCertidao > 0 AndAlso Not locProcesso_Certidao(ctrl).IsOld Then
				Dim certidao = CertidaoDividaAtivaControlador.ObterPeloAnoENumero(locProcesso_Certidao(ctrl).AnoCertidao, locProcesso_Certidao(ctrl).nrCertidao)
				idsCdas.Add(certidao.ID)
			End If
		Next ctrl

		Return idsCdas
	End Function

	Private Function ValidaProcessoExecucaoFiscal() As Boolean
		' For tax-execution processes, at least one row with a non-zero year is required. This
		' count runs over the whole array, slot 0 included.
		If Controlador.VerificaSeProcessoEExecucaoFiscal(Val(mskCdTipoAcao.Text), Val(mskCdArea.Text), Val(mskcdAssunto.Text)) Then
			If (locProcesso_Certidao.Where(Function(x) x.AnoCertidao <> 0).Count() <= 0) Then
				Throw New Exception("É necessário informar pelo menos uma Certidão de Dívida Ativa.")
			End If
		End If

		Return True
	End Function

	Private Function PreencheDTOProcesso() As DTOProcesso
		' When the status combo is visible, index 0 means active (0) and anything else means 1.
		' When it is hidden, the label text "Ativo" decides instead.
		Dim situacao As Short = If(Me.cmbSituacaoProcesso.Visible, If(Me.cmbSituacaoProcesso.ListIndex = 0, 0, 1), If(Me.lblSituacaoProcesso.Caption = "Ativo", 0, 1))

		Dim processoDTO As New DTOProcesso
		With processoDTO
			' Blank numeric fields become 0 and blank dates become Date.MinValue. Non-blank text
			' is converted implicitly to the property's type.
			.Codigo = If(String.IsNullOrWhiteSpace(mskcdProcesso.Text), 0, mskcdProcesso.Text)
			.NrDistribuicao = mskNrDistribuicao.Text
			.CodigoProcessoSP = 0
			.CodigoProcessoOrigem = If(String.IsNullOrWhiteSpace(mskcdprocessoOrigem.Text), 0, mskcdprocessoOrigem.Text)
			.Area = mskCdArea.Text
			.TipoAcao = mskCdTipoAcao.Text
			.Assunto = mskcdAssunto.Text
			.Orgao = If(String.IsNullOrWhiteSpace(mskcdOrgao.Text), 0, mskcdOrgao.Text)
			.Vara = If(String.IsNullOrWhiteSpace(mskcdVara.Text), 0, mskcdVara.Text)
			.Natureza = If(cmbInNatureza.ListIndex = 0, Global.IXRORA.Controlador.NaturezaProcesso.Administrativo, Global.IXRORA.Controlador.NaturezaProcesso.Judicial)
			.Situacao = situacao
			.DataInclusao = If(String.IsNullOrWhiteSpace(mskdtInclusao.Text), Date.MinValue, mskdtInclusao.Text)
			.DataDistribuicao = If(String.IsNullOrWhiteSpace(mskDtDistribuicao.Text), Date.MinValue, CDate(mskDtDistribuicao.Text))
			.NrFolhas = If(String.IsNullOrWhiteSpace(mskNrFolhas.Text), 0, mskNrFolhas.Text)
			.NrVolumes = If(String.IsNullOrWhiteSpace(mskNrVolumes.Text), 0, mskNrVolumes.Text)
			.NrPasta = If(String.IsNullOrWhiteSpace(mskNrPasta.Text), 0, mskNrPasta.Text)
			.ValorCausa = If(String.IsNullOrWhiteSpace(mskvlCausa.Text), 0, mskvlCausa.Text)
			.ValorPedidoCausa = If(String.IsNullOrWhiteSpace(mskvlPedidoCausa.Text), 0, mskvlPedidoCausa.Text)
			.ValorSucumbenciaCalculado = If(String.IsNullOrWhiteSpace(mskvlsucumbCalculado.Text), 0, mskvlsucumbCalculado.Text)
			.ValorSucumbenciaRecebido = If(String.IsNullOrWhiteSpace(mskvlSucumbRecebido.Text), 0, mskvlSucumbRecebido.Text)
			.ValorEstimado = If(String.IsNullOrWhiteSpace(mskvlEstimado.Text), 0, mskvlEstimado.Text)
			' Index 0 of the loss-probability combo means not set. Higher indexes map to the enum
			' value one lower, so index 2 gives enum value 1. Priority below uses the same offset,
			' while procedure type maps the index directly.
			.ProbabilidadePerda = If(cmbProbabilidadePerda.ListIndex <= 0, Global.IXRORA.Controlador.ProbabilidadePerdaProcesso.NaoConfigurado, EnumHelper.GetByValue(Of Global.IXRORA.Controlador.ProbabilidadePerdaProcesso)(cmbProbabilidadePerda.ListIndex - 1))
			.TipoProcedimento = EnumHelper.GetByValue(Of Global.IXRORA.Controlador.TipoProcedimentoProcesso)(cmbTipoProcedimento.ListIndex)

			.Prioridade = If(cmbTJEPrioridade.ListIndex <= 0, Global.IXRORA.Controlador.PrioridadeProcesso.Normal, EnumHelper.GetByValue(Of Global.IXRORA.Controlador.PrioridadeProcesso)(cmbTJEPrioridade.ListIndex - 1))
			.NivelSigilo = If(String.IsNullOrWhiteSpace(mskTJENivelSigilo.Text), 0, mskTJENivelSigilo.Text)
			.Observacao = mskdsObservacao.Text

			.Certidoes = New List(Of DTOCertidaoDividaAtiva)
			.Pessoas = New List(Of DTOPessoaProcesso)

			' Only certificates with a positive year and number are sent.
			For contador = 1 To UBound(locProcesso_Certidao)
				If locProcesso_Certidao(contador).AnoCertidao > 0 AndAlso locProcesso_Certidao(contador).nrCertidao > 0 Then
					.Certidoes.Add(New DTOCertidaoDividaAtiva() With {
						.Ano = locProcesso_Certidao(contador).AnoCertidao,
						.Numero = locProcesso_Certidao(contador).nrCertidao
					})
				End If
			Next

			' Client people are flagged IsCliente True and the other people False. Principal is
			' true only when the stored flag is exactly "Sim".
			For contador = 1 To UBound(locProcesso_PessoaClientes)
				.Pessoas.Add(New DTOPessoaProcesso() With {
						.Codigo = locProcesso_PessoaClientes(contador).cdPessoa,
						.CodigoTipoPessoa = locProcesso_PessoaClientes(contador).inTipoPessoa,
						.CpfCnpj = locProcesso_PessoaClientes(contador).nrCpfCnpj.ToString,
						.DataNascimento = locProcesso_PessoaClientes(contador).dtNascimento,
						.DescricaoTipoPessoa = locProcesso_PessoaClientes(contador).dsTipoPessoa,
						.Email = locProcesso_PessoaClientes(contador).dsEmail,
						.Nome = locProcesso_PessoaClientes(contador).nmPessoa,
						.Principal = "Sim".Equals(locProcesso_PessoaClientes(contador).inPrincipal),
						.IsCliente = True
					})
			Next

			For contador = 1 To UBound(locProcesso_PessoaOutras)
				.Pessoas.Add(New DTOPessoaProcesso() With {
						.Codigo = locProcesso_PessoaOutras(contador).cdPessoa,
						.CodigoTipoPessoa = locProcesso_PessoaOutras(contador).inTipoPessoa,
						.CpfCnpj = locProcesso_PessoaOutras(contador).nrCpfCnpj.ToString,
						.DataNascimento = locProcesso_PessoaOutras(contador).dtNascimento,
						.DescricaoTipoPessoa = locProcesso_PessoaOutras(contador).dsTipoPessoa,
						.Email = locProcesso_PessoaOutras(contador).dsEmail,
						.Nome = locProcesso_PessoaOutras(contador).nmPessoa,
						.Principal = "Sim".Equals(locProcesso_PessoaOutras(contador).inPrincipal),
						.IsCliente = False
					})
			Next

		End With

		Return processoDTO
	End Function

#End Region

End Class
