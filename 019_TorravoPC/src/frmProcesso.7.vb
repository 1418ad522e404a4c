' Loads one process record from the current row of snpProcesso into the form, turning stored codes
' into descriptions, captions and combo positions. It then runs three more queries to show the
' total of the costs, the phase of the latest progress step and whether documents are attached.
' MaiorSequencia supplies the latest step number that MostraDados needs. ProxSequencia reads the
' next process code from ParametroSistema and advances the stored counter. The Area field's button
' and Leave handlers pick and check an area code. Each routine sends runtime errors to L0, where
' the result of supVerificaErro decides whether to retry the failing statement or clear the form.
#Region "Imports"
Imports System.ComponentModel
Imports IXRORA.Negocio.Processo
Imports IXRORA.Dominio.dsProcessoWS
Imports IXRORA.Dominio.Processo
Imports IXRORA.Controlador.CaracterizacaoProcedimentoInicialAr
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports IXRORA.Controlador
Imports IXRORA.Controlador.ConstantesQuestao
Imports TORRAVO.Utils
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Windows.Forms
Imports PrilaLio
Imports VBLibrary
Imports VisualBasic6_Support
#End Region

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm
#Region "Variáveis Públicas"

#End Region

#Region "Rotinas 2"
    ''' <summary>
    ''' Expects snpProcesso to be open and positioned on the process to show; pCodigoProcesso is
    ''' used only to find the latest Andamento step. The routine ends by enabling Grava and Exclui
    ''' and locking mskcdProcesso, so the loaded key cannot be edited under the record.
    ''' </summary>
    Private Sub MostraDados(pCodigoProcesso As Integer)

        ' Any runtime error jumps to L0; the normal path leaves through the Exit Sub before the
        ' handler.
        On Error GoTo L0

        ' The situation is shown read-only as a caption, with the combo hidden.
        cmbSituacaoProcesso.Visible = False
        lblSituacaoProcesso.Visible = True

        mskNrDistribuicao.Text = snpProcesso("nrDistribuicao").Value
        'glbIdAlteraNrDistribuicao
        mskNrDistribuicao.Enabled = glbIdAlteraNrDistribuicao
        ' One global flag controls both the number and the date of distribution, so the two are
        ' always unlocked or locked together.
        mskDtDistribuicao.Enabled = glbIdAlteraNrDistribuicao

        ' dtDistribuicao is written again further down, so that later assignment is the value that
        ' stays.
        mskDtDistribuicao.Text = snpProcesso("dtDistribuicao").Value
        '13/07/2016 CHAMADO 21416
        mskcdprocessoOrigem.Text = snpProcesso("cdprocessoorigem").Value

        mskCdArea.Text = snpProcesso("cdArea").Value
        ' Area must be loaded first, because the action-type lookup is keyed by area and the
        ' subject lookup by both area and action type.
        mskCdArea.Description = ProcuraArea(mskCdArea.Text)

        mskCdTipoAcao.Text = snpProcesso("cdTipoAcao").Value
        mskCdTipoAcao.Description = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)

        mskcdAssunto.Text = snpProcesso("cdAssunto").Value
        mskcdAssunto.Description = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

        '11/02/2015 - INVERTI A CONDICAO PARA SEGUIR A REGRA CONFORME REUNIAO (9/2/2015)
        If glbIdAlteraCamposProcesso Then
            ' Area, action type and subject are always unlocked or locked together, based on
            ' glbIdAlteraCamposProcesso.
            mskCdArea.Enabled = True
            mskCdTipoAcao.Enabled = True
            mskcdAssunto.Enabled = True
        Else
            mskCdArea.Enabled = False
            mskCdTipoAcao.Enabled = False
            mskcdAssunto.Enabled = False
        End If

        mskcdOrgao.Text = snpProcesso("cdOrgao").Value
        lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)
        ' The e-mail, homepage and instance lookups run only when an organ code is present;
        ' otherwise the two icons and the instance caption keep their current state.
        If Not String.IsNullOrWhiteSpace(mskcdOrgao.Text) Then
            locEmail = ProcuraEmailOrgao(mskcdOrgao.Text)


            If Not String.IsNullOrWhiteSpace(locEmail) Then

                ' The first image is used when an address is found and the second when it is not,
                ' and the picture box is enabled only in the first case.
                picEmailHabilitado.Picture = imgEmail.ListImages(1).ExtractIcon()
                picEmailHabilitado.Enabled = True
            Else
                picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon()
                picEmailHabilitado.Enabled = False
            End If

            ' The same first/second image rule applies to the organ's homepage.
            lochomepage = ProcuraHomePageOrgao(mskcdOrgao.Text)


            If Not String.IsNullOrWhiteSpace(lochomepage) Then
                picSiteHabilitado.Picture = imgSite.ListImages(1).ExtractIcon()
                picSiteHabilitado.Enabled = True
            Else
                picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon()
                picSiteHabilitado.Enabled = False
            End If
            lblInstancia.Caption = ProcuraInstancia(mskcdOrgao.Text)
        End If

        mskcdVara.Text = snpProcesso("cdVara").Value
        ' The court-division description is looked up with the organ code as well, so the organ
        ' must already be filled in.
        lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)
        ' The division's e-mail icon is only refreshed when a division code exists.
        If mskcdVara.Text <> "" Then
            locEmailVara = ProcuraEmailVara(mskcdOrgao.Text, mskcdVara.Text)
            If locEmailVara <> "" Then
                picEmailVara.Picture = imgVara.ListImages(1).ExtractIcon()
                picEmailVara.Enabled = True
            Else
                picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon()
                picEmailVara.Enabled = False
            End If
        End If
        ' Any value other than "A", including an unexpected one, selects the second entry.
        If snpProcesso("inNatureza").Value = "A" Then
            cmbInNatureza.ListIndex = 0
        Else
            cmbInNatureza.ListIndex = 1
        End If


        ' Stored values 1 to 4 map to list positions 0 to 3; any other value leaves the combo's
        ' current selection unchanged.
        If snpProcesso("inTipoProcedimento").Value = 1 Then
            cmbTipoProcedimento.ListIndex = 0
        ElseIf snpProcesso("inTipoProcedimento").Value = 2 Then
            cmbTipoProcedimento.ListIndex = 1
        ElseIf snpProcesso("inTipoProcedimento").Value = 3 Then
            cmbTipoProcedimento.ListIndex = 2
        ElseIf snpProcesso("inTipoProcedimento").Value = 4 Then
            cmbTipoProcedimento.ListIndex = 3
        End If

        ' Judgement codes 1 to 5 each set a fixed caption; a null or other code leaves
        ' lblJulgamento as it was.
        If Not IsNull(snpProcesso("cdjulgamento")) Then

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

        'ALTERAÇÃO CONFORME CHAMADO 14087 24/03/2015
        If snpProcesso("inSituacaoProcesso").Value = "A" Then
            ' Only "A" and "B" set a caption; any other value keeps the previous text.
            lblSituacaoProcesso.Caption = "Ativo"
        ElseIf snpProcesso("inSituacaoProcesso").Value = "B" Then
            lblSituacaoProcesso.Caption = "Baixado"
        End If

        mskdtInclusao.Text = snpProcesso("dtInclusao").Value
        mskDtDistribuicao.Text = snpProcesso("dtDistribuicao").Value
        mskNrFolhas.Text = snpProcesso("nrFolhas").Value
        mskNrVolumes.Text = snpProcesso("nrVolumes").Value
        mskNrPasta.Text = snpProcesso("nrPasta").Value
        ' The mask groups thousands and always shows two decimals, and the 0 before the point
        ' keeps a leading digit, so 0.5 is shown as 0.50.
        mskvlsucumbCalculado.Text = VB6Methods.Format6(snpProcesso("vlSucumbenciaCalculado").Value, "###,###,###,###,##0.00", 0, 0)
        mskvlSucumbRecebido.Text = VB6Methods.Format6(snpProcesso("vlSucumbenciaRecebido").Value, "###,###,###,###,##0.00", 0, 0)
        ' vlCausa is copied as stored, unlike the other money fields, which go through the mask.
        mskvlCausa.Text = snpProcesso("vlCausa").Value
        ' The last-update timestamp is shown as day/month/year with hours and minutes.
        lblUltimaAtualizacao.Caption = VB6Methods.Format6(snpProcesso("dtAtualizacao").Value, "DD/MM/YYYY HH:MM", 0, 0)

        mskvlPedidoCausa.Text = VB6Methods.Format6(snpProcesso("vlPedidoCausa").Value, "###,###,###,###,##0.00", 0, 0)
        mskvlEstimado.Text = VB6Methods.Format6(snpProcesso("vlEstimado").Value, "###,###,###,###,##0.00", 0, 0)
        If Not IsNull(snpProcesso("inProbabilidadePerda")) Then
            ' The stored probability is used directly as the list index, so its values must follow
            ' the combo's item order.
            cmbProbabilidadePerda.ListIndex = snpProcesso("inProbabilidadePerda").Value
        End If

        ' A prefix code of 0 skips the lookup; otherwise the resolved text is also kept in
        ' glfdsTipoPrefixoPasta.
        If snpProcesso("cdTipoPrefixoPasta").Value <> 0 Then
            cmbTipoPrefixoPasta.Text = funRetornaTipoPrefixoPasta(snpProcesso("cdTipoPrefixoPasta").Value)
            glfdsTipoPrefixoPasta = cmbTipoPrefixoPasta.Text
        End If
        msknrSeqPasta.Text = snpProcesso("nrSeqPasta").Value

        ' A null observation is shown as an empty text instead of being assigned directly.
        If IsNull(snpProcesso("dsObservacao")) Then
            'ALTERAÇÃO CONFORME CHAMADO 14087 24/03/2015
            mskdsObservacao.Text = ""
        Else
            mskdsObservacao.Text = snpProcesso("dsObservacao").Value
        End If
        'ALTERAÇÃO 11/09/2017 chamado 32308
        If IsNull(snpProcesso("cdEnvio")) Then
            lblCdEnvio.Caption = ""
        Else
            lblCdEnvio.Caption = snpProcesso("cdEnvio").Value
        End If
        'FIM ALTERAÇÃO 11/09/2017 chamado 32308
        If IsNull(snpProcesso("inRejeitadoTJ")) Then
            lblInRejeitadoTj.Caption = ""
        ElseIf snpProcesso("inRejeitadoTJ").Value = "S" Then
            lblInRejeitadoTj.Caption = "Rejeitado"
        ElseIf snpProcesso("inRejeitadoTJ").Value = "N" Then
            lblInRejeitadoTj.Caption = "Aceito"
        End If


        ' The client parties, the other parties and the certificates are filled by separate
        ' routines after the main fields are set.
        Call subMostraDadosPessoaClientes()

        Call subMostraDadosPessoaOutras()

        Call subMostraDadosCertidão()


        'Integração TJE
        If glfTJEPossuiIntegracao Then
            ' A null priority selects the first entry; otherwise the stored value is the list
            ' index.
            cmbTJEPrioridade.ListIndex = If(IsNull(snpProcesso("inPrioridade")), 0, snpProcesso("inPrioridade").Value)
            If Not IsNull(snpProcesso("idNivelSigilo")) Then
                mskTJENivelSigilo.Text = snpProcesso("idNivelSigilo").Value
                ' The sigilo code is converted to Short for the description lookup, so the text
                ' must hold a number in that range.
                mskTJENivelSigilo.Description = ProcuraNivelSigiloTJE(CShort(mskTJENivelSigilo.Text))
            End If

            ' The TJE grid is refreshed only when the integration flag is on.
            subTJEAtualizaDadosGrid()
        End If

        ' The process code is placed into the SQL text directly as a number.
        glbSQL = "SELECT SUM(Custas.vldasCustas) AS SomaDevldasCustas "
        glbSQL = glbSQL & "FROM Custas "
        glbSQL = glbSQL & "WHERE Custas.cdProcesso = " & snpProcesso("cdProcesso").Value
        ' If the query fails, the mouse pointer is restored and the routine stops, skipping the
        ' phase, the attachment icon and the button enabling.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustasProcesso) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        If Not snpCustasProcesso.EOF Then
            ' The total of the costs uses a shorter mask with the same two-decimal rule.
            lblValorCustas.Caption = VB6Methods.Format6(snpCustasProcesso("SomaDevldasCustas").Value, "###,###,##0.00", 0, 0)
        End If
        snpCustasProcesso.Close()

        Dim locsequencia As Short
        ' MaiorSequencia returns a Double, which is stored here as Short; it is 1 when the process
        ' has no steps.
        locsequencia = MaiorSequencia(pCodigoProcesso)

        '07/07/2014 * ALTERADO LINHA DE INCLUSÃO DO GLBCDPROCESSO DA CONSULTA, COLOQUEI FASE, pois dava erro
        glbSQL = "SELECT Fase.dsFase, Andamento.cdProcesso, Andamento.nrsequencia "
        ' The join gives the phase description of the step with the highest sequence; when no row
        ' matches, lblFase keeps its previous caption.
        glbSQL = glbSQL & "FROM Andamento INNER JOIN Fase ON Andamento.cdFase = Fase.cdFase "
        glbSQL = glbSQL & "WHERE Andamento.cdProcesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " AND Andamento.nrSequencia = " & locsequencia
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamentoProcesso) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        If Not snpAndamentoProcesso.EOF Then
            lblFase.Caption = snpAndamentoProcesso("dsFase").Value
        End If
        snpAndamentoProcesso.Close()

        ' The process code is kept in the global glbcdProcessoDocAnexo, and the document query is
        ' built from that global.
        glbcdProcessoDocAnexo = snpProcesso("cdProcesso").Value
        glbSQL = "SELECT * FROM DocumentoProcesso WHERE cdProcesso = " & CStr(glbcdProcessoDocAnexo)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDoctosDocAnexos) Then
            Exit Sub
        End If
        ' With no DocumentoProcesso rows, the second image is shown and the icon is disabled; with
        ' at least one row, the first image is shown and the icon is enabled.
        If snpDoctosDocAnexos.EOF Then
            picDocAnexado.Picture = imgDocAnexado.ListImages(2).ExtractIcon()
            picDocAnexado.Enabled = False
        Else
            picDocAnexado.Picture = imgDocAnexado.ListImages(1).ExtractIcon()
            picDocAnexado.Enabled = True
        End If
        snpDoctosDocAnexos.Close()

        ' Saving and deleting become available only once the record has fully loaded.
        sbbButtonBar.ButtonEnabled("Grava") = True
        sbbButtonBar.ButtonEnabled("Exclui") = True

        mskcdProcesso.Enabled = False

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 resumes at the statement that failed, a result of 2 clears the whole form,
        ' and any other result just ends the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the highest nrSequencia recorded in Andamento for the process, for example 5 for
    ''' steps 1, 2 and 5, or 1 when the process has no steps. The result is read through the shared
    ''' glbSnapShot.
    ''' </summary>
    Private Function MaiorSequencia(pCodigoProcesso As Integer) As Double

        On Error GoTo L0

        Dim strSQL = String.Format("SELECT MAX(nrSequencia) AS MaxnrSequencia FROM Andamento WHERE cdprocesso = {0}", pCodigoProcesso)
        MaiorSequencia = 1


        ' A positive result from supCreateRecordset counts as a failure and is raised as error
        ' 32000 into the handler.
        If supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' MAX over no rows gives NULL, so the default of 1 is kept.
        If Not IsNull(glbSnapShot("MaxnrSequencia")) Then
            MaiorSequencia = glbSnapShot("MaxnrSequencia").Value
        End If
        glbSnapShot.Close()

        Exit Function

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' funConsultaTabela opens the area lookup and leaves the chosen code in glbItemSelect; an
    ''' empty value means nothing was picked and the field is left alone.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick

        On Error GoTo L0

        'Abre a consulta das areas
        funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdArea.Text = CStr(glbItemSelect)
            ' The simulated TAB moves focus out of the field, which raises mskCdArea_Leave to
            ' check the code and fill its description.
            SendKeys("{TAB}", False)
        End If

        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the current value of cdProximoProcesso and stores that value plus one; for example,
    ''' a stored 41 returns 41 and leaves 42. With no ParametroSistema row, it returns 1 and inserts
    ''' a row with the counter at 2, cdProcessoSP at 500001 and every other column Null.
    ''' </summary>
    Private Function ProxSequencia() As Integer

        On Error GoTo L0

        Dim strSql As String

        strSql = "Select * from ParametroSistema "
        ProxSequencia = 1

        If supCreateRecordset(strSql, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) > 0 Then

            Err.Raise(32000)

        End If

        If Not snpParametroSistema.EOF Then

            ' A row whose counter is null also returns 1, and the update below then stores 2.
            If Not IsNull(snpParametroSistema("cdProximoProcesso")) Then
                ProxSequencia = snpParametroSistema("cdProximoProcesso").Value
            End If

        End If

        If snpParametroSistema.EOF Then

            glbSQL = "INSERT INTO ParametroSistema ("
            glbSQL = glbSQL & "cdAreaExecucaoFiscal, "
            glbSQL = glbSQL & "cdProximoProcesso, "
            glbSQL = glbSQL & "cdTipoAcaoExecucaoFiscal, "
            glbSQL = glbSQL & "cdAssuntoExecucaoFiscal, "
            glbSQL = glbSQL & "cdPessoaAutorPadrao, "
            glbSQL = glbSQL & "cdProximoEnvio, "
            glbSQL = glbSQL & "inGuardaDocumentos, "
            glbSQL = glbSQL & "cdOrgaoExecucaoFiscal, "
            glbSQL = glbSQL & "inRetornoAR, "
            glbSQL = glbSQL & "inDigitoCadastro, "
            glbSQL = glbSQL & "cdMunicipioPadrao, "
            glbSQL = glbSQL & "inAnexaDocAutomaticamente, "
            glbSQL = glbSQL & "cdAtosOficiaisJustica, "
            glbSQL = glbSQL & "cdAtosEscDividaAtiva, "
            glbSQL = glbSQL & "cdAtosDistribuidores1, "
            glbSQL = glbSQL & "CdCAARJ, "
            glbSQL = glbSQL & "cdAtosDistribuidores2, "
            glbSQL = glbSQL & "nrContaCorrente, "
            glbSQL = glbSQL & "cdTaxaJudiciaria, "
            glbSQL = glbSQL & "cdProcessoSP) "

            glbSQL = glbSQL & "VALUES ("

            'DADOS DE ExecucaoFiscal
            glbSQL = glbSQL & "Null" 'cdAreaExecucaoFiscal
            glbSQL = glbSQL & ", " & 2 'cdProximoProcesso
            glbSQL = glbSQL & ", Null" 'cdTipoAcaoExecucaoFiscal
            glbSQL = glbSQL & ", Null" 'cdAssuntoExecucaoFiscal
            glbSQL = glbSQL & ", Null" 'cdPessoaAutorPadrao
            glbSQL = glbSQL & ", Null" 'cdProximoEnvio
            glbSQL = glbSQL & ", Null" 'inGuardaDocumentos
            glbSQL = glbSQL & ", Null" 'cdOrgaoExecucaoFiscal
            glbSQL = glbSQL & ", Null" 'inRetornoAR
            glbSQL = glbSQL & ", Null" 'inDigitoCadastro
            glbSQL = glbSQL & ", Null" 'cdMunicipioPadrao
            glbSQL = glbSQL & ", Null" 'inAnexaDocAutomaticamente
            glbSQL = glbSQL & ", Null" 'cdAtosOficiaisJustica
            glbSQL = glbSQL & ", Null" 'cdAtosEscDividaAtiva
            glbSQL = glbSQL & ", Null" 'cdAtosDistribuidores1
            glbSQL = glbSQL & ", Null" 'CdCAARJ
            glbSQL = glbSQL & ", Null" 'cdAtosDistribuidores2
            glbSQL = glbSQL & ", Null" 'nrContaCorrente
            glbSQL = glbSQL & ", Null" 'cdTaxaJudiciaria
            glbSQL = glbSQL & ", " & 500001 & ")" 'cdProcessoSP

        Else

            ' The UPDATE has no WHERE clause, so it sets the counter on every row of
            ' ParametroSistema.
            glbSQL = "UPDATE ParametroSistema SET "
            glbSQL = glbSQL & "cdProximoProcesso = " & ProxSequencia + 1

        End If

        ' The INSERT or UPDATE is run in execute mode; a positive result is raised as error 32000.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        snpParametroSistema.Close()

        Exit Function

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                ' Unlike the other handlers, this one also calls supRollback after clearing the
                ' form.
                Call supRollback()
        End Select
    End Function

    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave

        On Error GoTo L0

        ' A field that fails supValidaCampo or is left empty exits without any lookup or message.
        If Not supValidaCampo(mskCdArea) Then Exit Sub
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        ' The description is trimmed so that a blank lookup result counts as an unknown area.
        mskCdArea.Description = Trim(ProcuraArea(mskCdArea.Text))

        If mskCdArea.Description = "" Then
            supSMsgBox("Área não cadastrada!", vbExclamation)
            ' For an unknown code, the user is warned and supVoltaCampo is called on the field
            ' before the routine exits.
            supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

#End Region

End Class
