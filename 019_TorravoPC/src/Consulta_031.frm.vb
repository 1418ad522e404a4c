' Fills the process consultation screen from the current row of snpProcesso. It first empties the
' five grids and their backing arrays. It then writes labels straight from the row's columns and
' runs several snapshot queries through supCreateRecordset: favorites, attached documents, latest
' phase, total costs, observation text and joined processes. Each recordset is closed after it is
' read. The grids are refilled by the sub-fillers, and the frame caption is built last from the
' process's role in ProcessosJuntados. If any query fails to open, the sub exits early and the
' rest of the screen is left unfilled.
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Partial Friend Class frmConsultaProcessos
	Inherits PrilaLio.SUForm
	
	''' <summary>
	''' Expects snpProcesso to be positioned on a process row before the call. Every label, and
	''' every query key built in glbSQL, is read from that row.
	''' </summary>
	Private Sub PreencheCampos()
		
		Dim snpCalculoCorrecao As VBLibrary.DAORecordset
		Dim snpProcessosUsuario As VBLibrary.DAORecordset
		Dim snpProcesso2 As VBLibrary.DAORecordset
		
		' Any runtime error jumps to Err_Rotina. Labels already written before the error keep
		' their new text.
		On Error GoTo Err_Rotina
		
		'Verifica Pessoas
		trgPessoaOutras.Enabled = False
		' Each array is shrunk to one element and its grid set to zero rows and repainted, so no
		' rows from a previously shown process remain before the fill calls further down
		' repopulate them.
		ReDim locPessoaOutras(0)
		trgPessoaOutras.Rows = 0
		trgPessoaOutras.Refresh(0)
		trgPessoaClientes.Enabled = False
		ReDim locPessoaClientes(0)
		trgPessoaClientes.Rows = 0
		trgPessoaClientes.Refresh(0)
		trgCertidao.Enabled = False
		ReDim locCertidao(0)
		trgCertidao.Rows = 0
		trgCertidao.Refresh(0)
		trgCustasProcesso.Enabled = False
		ReDim locCustas(0)
		trgCustasProcesso.Rows = 0
		trgCustasProcesso.Refresh(0)
		trgAgenda.Enabled = False
		ReDim locAgenda(0)
		trgAgenda.Rows = 0
		trgAgenda.Refresh(0)
		
		lblCdProcesso.Caption = snpProcesso("cdProcesso").Value
		' Shown as the dtAnoExercicio value, a slash, then cdProcessoSP. This caption and the
		' others under a null check keep their previous text when the column is null.
		If Not IsNull(snpProcesso("cdProcessoSP")) Then
			lblCdProcessoSP.Caption = snpProcesso("dtAnoExercicio").Value & "/" & snpProcesso("cdProcessoSP").Value
		End If
		If Not IsNull(snpProcesso("cdprocessoorigem")) Then
			lblCdProcessoOrigem.Caption = snpProcesso("cdprocessoorigem").Value
		End If
		If Not IsNull(snpProcesso("nrDistribuicao")) Then
			' Only when glfSGUFMunicipio is "SP" is the number followed by " /" and the year of
			' dtInclusao, e.g. 123 becomes "123 /" plus that year. Otherwise the bare number is
			' shown.
			If glfSGUFMunicipio = "SP" Then
				lblNrDistribuicao.Caption = snpProcesso("nrDistribuicao").Value & " /" & Year(snpProcesso("dtInclusao").Value)
			Else
				lblNrDistribuicao.Caption = snpProcesso("nrDistribuicao").Value
			End If
		End If
		If Not IsNull(snpProcesso("cdEnvio")) Then
			lblCdEnvio.Caption = snpProcesso("cdEnvio").Value
		End If
		
		' Only "S" shows Rejeitado, and any other non-null value shows Aceito.
		If Not IsNull(snpProcesso("inRejeitadoTJ")) Then
			If snpProcesso("inRejeitadoTJ").Value = "S" Then
				lblInRejeitadoTj.Caption = "Rejeitado"
			Else
				lblInRejeitadoTj.Caption = "Aceito"
			End If
		End If
		
		'###############################################
		'##       VERIFICA SE O PROCESSOS É UM        ##
		'##     DOS PROCESSOS FAVORITOS DO USUARIO    ##
		'###############################################
		
		'Não foi deste jeito que eu imaginei mas ~:~ ficou almoçado , papado e o "bichinho na cabaça"
		
		locConsultaProcFavoritos = True
		
		' locConsultaProcFavoritos is raised just before the checkbox is set from the database and
		' lowered at 85 once the recordset is closed.
		glbSQL = "SELECT * FROM ProcessosFavoritos "
		glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario
		glbSQL = glbSQL & " AND cdProcesso = " & snpProcesso("cdProcesso").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessosUsuario) Then
			Exit Sub
		End If
		' The checkbox is checked when at least one ProcessosFavoritos row matches both the
		' current user and this process.
		If Not snpProcessosUsuario.EOF Then
			CType(Me.chkProcessosFavoritos, VBLibrary.VB6CheckBox).Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
		Else
			CType(Me.chkProcessosFavoritos, VBLibrary.VB6CheckBox).Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		End If
		snpProcessosUsuario.Close()
		locConsultaProcFavoritos = False
		
		' Area, action type and subject are looked up by progressively longer keys, each including
		' the keys of the level above.
		lblDsArea.Caption = modPCPROJET.ProcuraArea(snpProcesso("cdarea").Value)
		lblDsTipoAcao.Caption = modPCPROJET.ProcuraTipoAcao(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value)
		lblDsAssunto.Caption = modPCPROJET.ProcuraAssunto(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value, snpProcesso("cdassunto").Value)
		If Not IsNull(snpProcesso("cdOrgao")) Then
			lblDsOrgao.Caption = modPCPROJET.ProcuraOrgao(snpProcesso("cdOrgao").Value)
			lblNivelInstancia.Caption = modPCPROJET.ProcuraInstancia(snpProcesso("cdOrgao").Value)
		End If
		
		'###############################################
		'##      VERIFICA E OBTEM EMAIL DO ORGÃO      ##
		'##   CASO TENHA, MOSTRA O ICONE INDICATIVO  ##
		'###############################################
		
		If Not IsNull(snpProcesso("cdOrgao")) Then
			' locEmail and lochomepage are not reset here, so when cdOrgao is null they keep
			' whatever value they held before.
			locEmail = modPCPROJET.ProcuraEmailOrgao(snpProcesso("cdOrgao").Value)
			lochomepage = modPCPROJET.ProcuraHomePageOrgao(snpProcesso("cdOrgao").Value)
		End If
		
		' Image 1 of each ImageList is used when the item exists and image 2 otherwise. The
		' picture is enabled only in the first case, and the same convention holds for site, court
		' email and attached documents.
		If locEmail <> "" Then
			CType(Me.picEmailHabilitado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgEmail, VBLibrary.VB6ImageList).ListImages.Item(1).ExtractIcon()
			picEmailHabilitado.Enabled = True
		Else
			CType(Me.picEmailHabilitado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgEmail, VBLibrary.VB6ImageList).ListImages.Item(2).ExtractIcon()
			picEmailHabilitado.Enabled = False
		End If
		
		'###############################################
		'##      VERIFICA E OBTEM SITE DO ORGÃO      ##
		'##     CASO TENHA, MOSTRA O ICONE INDICATIVO  ##
		'###############################################
		
		If lochomepage <> "" Then
			CType(Me.picSiteHabilitado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgSite, VBLibrary.VB6ImageList).ListImages.Item(1).ExtractIcon()
			picSiteHabilitado.Enabled = True
		Else
			CType(Me.picSiteHabilitado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgSite, VBLibrary.VB6ImageList).ListImages.Item(2).ExtractIcon()
			picSiteHabilitado.Enabled = False
		End If
		
		If Not IsNull(snpProcesso("cdVara")) Then
			' The court (vara) is looked up with the organ code as well as the vara code.
			lblDsVara.Caption = modPCPROJET.ProcuraVara(snpProcesso("cdOrgao").Value, snpProcesso("cdVara").Value)
		End If
		
		'###############################################
		'##      Verifica se a Vara tem Email         ##
		'## Caso tem, Mostra o icone indicativo        ##
		'###############################################
		
		If Not IsNull(snpProcesso("cdvara")) Then
			' Like locEmail, locEmailVara is only assigned when cdVara is non-null.
			locEmailVara = modPCPROJET.ProcuraEmailVara(snpProcesso("cdOrgao").Value, snpProcesso("cdVara").Value)
		End If
		
		If locEmailVara <> "" Then
			CType(Me.picEmailVara, VBLibrary.VB6PictureBox).Picture = CType(Me.imgEmailVara, VBLibrary.VB6ImageList).ListImages.Item(1).ExtractIcon()
			picEmailVara.Enabled = True
		Else
			CType(Me.picEmailVara, VBLibrary.VB6PictureBox).Picture = CType(Me.imgEmailVara, VBLibrary.VB6ImageList).ListImages.Item(2).ExtractIcon()
			picEmailVara.Enabled = False
		End If
		
		' Only "A" is Administrativo; any other value is labelled Judicial.
		If snpProcesso("inNatureza").Value = "A" Then
			lblNatureza.Caption = "Administrativo"
		Else
			lblNatureza.Caption = "Judicial"
		End If
		
		' Values outside 1 to 4 leave the procedure caption unchanged.
		If snpProcesso("inTipoProcedimento").Value = 1 Then
			lblProcedimento.Caption = "Cautelar"
		ElseIf snpProcesso("inTipoProcedimento").Value = 2 Then
			lblProcedimento.Caption = "Especial"
		ElseIf snpProcesso("inTipoProcedimento").Value = 3 Then
			lblProcedimento.Caption = "Ordinário"
		ElseIf snpProcesso("inTipoProcedimento").Value = 4 Then
			lblProcedimento.Caption = "Rito Sumário"
		End If
		
		If Not IsNull(snpProcesso("cdjulgamento")) Then
			' Codes 1 to 5 map to judgment texts; any other code leaves the caption unchanged.
			If snpProcesso("cdjulgamento").Value = 1 Then
				lblJulgamento.Caption = "Acordo"
			End If
			If snpProcesso("cdjulgamento").Value = 2 Then
				lblJulgamento.Caption = "Procedente"
			End If
			If snpProcesso("cdjulgamento").Value = 3 Then
				lblJulgamento.Caption = "Parcialmente Procedente"
			End If
			If snpProcesso("cdjulgamento").Value = 4 Then
				lblJulgamento.Caption = "Improcedente"
			End If
			If snpProcesso("cdjulgamento").Value = 5 Then
				lblJulgamento.Caption = "Extinção sem Julgamento do Mérito"
			End If
		End If
		
		' Only "A" is Ativo; any other value shows Baixado.
		If snpProcesso("inSituacaoProcesso").Value = "A" Then
			lblSituacao.Caption = "Ativo"
		Else
			lblSituacao.Caption = "Baixado"
		End If
		
		' Atualiza variavel global de Doc Anexado
		glbcdProcessoDocAnexo = Val(lblCdProcesso.Caption)
		
		' The global glbcdProcessoDocAnexo is taken from the label via Val, so it always matches
		' the process just displayed. Any DocumentoProcesso row lights the attached-document icon.
		glbSQL = "SELECT * FROM DocumentoProcesso WHERE cdProcesso = " & glbcdProcessoDocAnexo
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDoctosDocAnexos) Then
			Exit Sub
		End If
		If snpDoctosDocAnexos.EOF Then
			CType(Me.picDocAnexado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgDocAnexado, VBLibrary.VB6ImageList).ListImages.Item(2).ExtractIcon()
			picDocAnexado.Enabled = False
		Else
			CType(Me.picDocAnexado, VBLibrary.VB6PictureBox).Picture = CType(Me.imgDocAnexado, VBLibrary.VB6ImageList).ListImages.Item(1).ExtractIcon()
			picDocAnexado.Enabled = True
		End If
		
		snpDoctosDocAnexos.Close()
		
		' The phase shown is the one of the Andamento row with the highest sequence found by
		' MaiorSequencia, joined to Fase for its description. The label is set only if that row
		' exists.
		Dim locUltimaSequencia As Short = MaiorSequencia()
		glbSQL = "SELECT Fase.dsFase, Andamento.cdProcesso, Andamento.nrsequencia "
		glbSQL = glbSQL & "FROM Andamento INNER JOIN Fase ON Andamento.cdFase = Fase.cdFase "
		glbSQL = glbSQL & "WHERE Andamento.cdProcesso = " & snpProcesso("cdProcesso").Value
		glbSQL = glbSQL & " AND Andamento.nrSequencia = " & locUltimaSequencia
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamentoProcesso) Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		
		If Not snpAndamentoProcesso.EOF Then
			lblFase.Caption = snpAndamentoProcesso("dsFase").Value
		End If
		
		snpAndamentoProcesso.Close()
		
		' The electronic-filing indicator is refreshed only if frmSAJ is already visible and
		' inNatureza is exactly "J". Otherwise the frame is hidden, including for natures other
		' than "A" that the label above still calls Judicial.
		If frmSAJ.Visible And snpProcesso("inNatureza").Value = "J" Then
			subIndicadorStatusPeticionamentoEletronico()
		Else
			frmSAJ.Visible = False
		End If
		
		If Not IsNull(snpProcesso("dtInclusao")) Then
			lblDtInclusao.Caption = snpProcesso("dtInclusao").Value
		End If
		
		If Not IsNull(snpProcesso("dtDistribuicao")) Then
			lblDtDistribuicao.Caption = snpProcesso("dtDistribuicao").Value
		End If
		
		If Not IsNull(snpProcesso("nrfolhas")) Then
			lblFolhas.Caption = snpProcesso("nrfolhas").Value
		End If
		
		If Not IsNull(snpProcesso("nrvolumes")) Then
			lblVolumes.Caption = snpProcesso("nrvolumes").Value
		End If
		
		If Not IsNull(snpProcesso("nrPasta")) Then
			lblPasta.Caption = snpProcesso("nrPasta").Value
		End If
		
		' Amounts use two decimals and thousands grouping, e.g. 1234567.5 is shown as 1,234,567.50
		' with the usual separators.
		lblValorCausa.Caption = VBLibrary.VB6Methods.Format6(snpProcesso("vlCausa").Value, "###,###,##0.00", 0, 0)
		lblValorSucumbCalc.Caption = VBLibrary.VB6Methods.Format6(snpProcesso("vlSucumbenciaCalculado").Value, "###,###,##0.00", 0, 0)
		lblValorSucumbRecebido.Caption = VBLibrary.VB6Methods.Format6(snpProcesso("vlSucumbenciaRecebido").Value, "###,###,##0.00", 0, 0)
		lblValorPedidoCausa.Caption = VBLibrary.VB6Methods.Format6(snpProcesso("vlPedidoCausa").Value, "###,###,##0.00", 0, 0)
		lblValorEstimado.Caption = VBLibrary.VB6Methods.Format6(snpProcesso("vlEstimado").Value, "###,###,##0.00", 0, 0)
		
		' funProbabilidadePerda turns the stored code into the text shown.
		lblProbabilidadePerda.Caption = funProbabilidadePerda(snpProcesso("inProbabilidadePerda").Value)
		
		' Aggregates all Custas rows of the process into one total read through the alias
		' SomaDevldasCustas.
		glbSQL = "SELECT Sum(Custas.vldasCustas) AS SomaDevldasCustas "
		glbSQL = glbSQL & "From Custas "
		glbSQL = glbSQL & "WHERE Custas.cdProcesso = " & snpProcesso("cdprocesso").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCalculoCorrecao) Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		
		If Not snpCalculoCorrecao.EOF Then
			lblValorCustas.Caption = VBLibrary.VB6Methods.Format6(snpCalculoCorrecao("SomaDevldasCustas").Value, "###,###,##0.00", 0, 0)
		End If
		
		snpCalculoCorrecao.Close()
		
		' These calls refill the grids emptied at the top of the sub.
		subPreenchePessoasClientes()
		subPreenchePessoasOutras()
		subPreencheCertidoes()
		subPreencheCustas()
		
		' The process row is read again by its key only to get dsobservacao. Appending "" turns a
		' null observation into an empty string.
		glbSQL = "SELECT * from processo "
		glbSQL = glbSQL & "where cdProcesso = " & snpProcesso("cdProcesso").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso2) Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		
		If Not snpProcesso2.EOF Then
			mskdsObservacao.Text = snpProcesso2("dsobservacao").Value & ""
		End If
		
		snpProcesso2.Close()
		
		subPreencheAndamento()
		
		subPreencheCompromissos()
		
		Dim blnProcessoPrincipal As Boolean = False
		Dim blnProcessoAnexado As Boolean = False
		Dim blnProcessoApensado As Boolean = False
		
		' Fetches every link in which this process is either the principal or the joined one.
		glbSQL = "Select * FROM ProcessosJuntados WHERE "
		glbSQL = glbSQL & " (cdProcessoPrincipal = " & snpProcesso("cdProcesso").Value & ")"
		glbSQL = glbSQL & " OR (cdProcessoJuntado = " & snpProcesso("cdProcesso").Value & ")"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessosJuntados) Then
			Exit Sub
		End If
		
		' A row where this process is principal sets the principal flag. Otherwise a row where it
		' is the joined process sets anexado when idTipoJuntada is "AN" and apensado for any other
		' type.
		Do While Not snpProcessosJuntados.EOF
			If snpProcessosJuntados("CdProcessoPrincipal").Value = snpProcesso("cdProcesso").Value Then
				blnProcessoPrincipal = True
			ElseIf snpProcessosJuntados("CdProcessoJuntado").Value = snpProcesso("cdProcesso").Value Then
				If snpProcessosJuntados("idTipoJuntada").Value = "AN" Then
					blnProcessoAnexado = True
				Else
					blnProcessoApensado = True
				End If
			End If
			snpProcessosJuntados.MoveNext()
		Loop
		
		snpProcessosJuntados.Close()
		
		' The caption is assembled in the order Principal, Apensado, Anexado with "/" between
		' them. Principal plus anexado gives "Processo Principal/Anexado"; all three give
		' "Processo Principal/Apensado/Anexado".
		If blnProcessoPrincipal = True Then
			fraProcesso.Caption = "Processo Principal"
			If blnProcessoApensado Or blnProcessoAnexado Then
				fraProcesso.Caption = CType(fraProcesso, VBLibrary.VB6Frame).Caption & "/"
			End If
		End If
		
		If blnProcessoApensado = True Then
			If blnProcessoPrincipal Then
				fraProcesso.Caption = CType(fraProcesso, VBLibrary.VB6Frame).Caption & "Apensado"
			Else
				fraProcesso.Caption = "Processo Apensado"
			End If
			If blnProcessoAnexado Then
				fraProcesso.Caption = CType(fraProcesso, VBLibrary.VB6Frame).Caption & "/"
			End If
		End If
		
		If blnProcessoAnexado = True Then
			If (blnProcessoPrincipal Or blnProcessoApensado) Then
				fraProcesso.Caption = CType(fraProcesso, VBLibrary.VB6Frame).Caption & "Anexado"
			Else
				fraProcesso.Caption = "Processo Anexado"
			End If
		End If
		
		' With no link in either direction the frame is captioned plain "Processo".
		If (Not blnProcessoPrincipal) And (Not blnProcessoApensado) And (Not blnProcessoAnexado) Then
			fraProcesso.Caption = "Processo"
		End If
		
		' The joined-process list is loaded after the caption has been decided.
		subCarregaProcessosJuntados()
		
		Exit Sub
		
' Restores the default mouse pointer. Result 1 from supVerificaErro retries the failing statement
' with Resume, result 2 clears the form with supLimpaForm, and any other result simply ends the
' sub.
Err_Rotina:
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		Select Case supVerificaErro(Err)
			Case 1
				Resume
				
			Case 2
				supLimpaForm(Me)
				
		End Select
		
	End Sub
End Class
