' Loads and validates a legal process record on the form. Leaving the process code field decides
' between a new record and an existing one: codes that evaluate to zero, or that are not found and
' fall within the next free code read from ParametroSistema, count as new. A found record is
' fetched through Controlador.ObterPeloCodigo, and PreecherCampos copies it into the controls,
' runs the description lookups and three SQL queries, and fills the certificate grid through
' PreencheCertidoes. The subject field offers a lookup filtered by area and action type and checks
' the typed code against the catalogue. The handlers share form-level flags such as
' locNovoRegistro and locProcMenorCustomizacao with globals such as glbItemSelect.
Imports TORRAVO.Utils
Imports System.ServiceModel
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary
Imports Torravo.PC.modPCPROJET

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

    'Recordset utilizado para ler do banco de dados

    'Variável do tipo Certidão
    'Variavel de contagem
    'Esta variável indica se o registro é novo ou existente

    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick
        ' If an error occurs, control jumps to Trata_Erro. There, a supVerificaErro result of 1
        ' retries the failing statement with Resume, 2 clears the whole form, and any other value
        ' just leaves the handler.
        On Error GoTo Trata_Erro

        ' Area and action type must both be filled first, because the lookup filter combines them.
        If Not supCampoPreenchido(mskCdArea) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdTipoAcao) Then
            Exit Sub
        End If

        ' glbItemSelect carries the filter into funConsultaTabela as "area@tipo"; for example,
        ' area 3 and action type 12 give "3@12". After the call it holds the code the user picked.
        glbItemSelect = (mskCdArea.Text & "@" & mskCdTipoAcao.Text)
        funConsultaTabela("Assunto")
        If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then
            mskcdAssunto.Text = glbItemSelect
            ' Sending TAB moves focus to the next control, so this field's Leave handler runs and
            ' resolves the description of the picked code.
            modRotinas.SendKeys("{TAB}", False)
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskcdAssunto) Then Exit Sub

        ' A subject code cannot be resolved without its area and action type, so it is cleared
        ' instead of keeping a value that no longer matches.
        If Not supCampoPreenchido(mskCdArea) Then
            mskcdAssunto.Clear()

            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdTipoAcao) Then
            mskcdAssunto.Clear()

            Exit Sub
        End If

        ' An empty subject is accepted as it is; the description lookup runs only when a code was
        ' typed.
        If Not supCampoPreenchido(mskcdAssunto) Then
            Exit Sub
        End If

        'Mostra a descrição do Assunto
        mskcdAssunto.Description = modPCPROJET.ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

        'Se o Assunto não estiver cadastrado retorna na variável ""
        If mskcdAssunto.Description = "" Then
            ' ProcuraAssunto returns an empty description for an unknown combination, so the user
            ' is warned and supVoltaCampo sends focus back to the field.
            Call supSMsgBox("Assunto não cadastrado!", vbExclamation)
            Call supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    Private Sub mskcdProcesso_ClickButton() Handles mskcdProcesso.ButtonClick
        On Error GoTo Trata_Erro

        ' The lookup returns its choice in glbItemSelect; an empty result means nothing was
        ' picked, and focus goes back to the code field.
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcesso.Text = glbItemSelect
            modRotinas.SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskcdProcesso)
        End If
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub mskcdProcesso_Leave() Handles mskcdProcesso.Leave

        ' This handler uses structured Try/Catch instead of On Error, so any exception, including
        ' the one thrown for a failed parameter query, is shown through supFMsgBox.
        Try
            If Not supValidaCampo(mskcdProcesso) Then Exit Sub

            ' Val returns 0 for blank or non-numeric text, so "", "0" and "abc" all start a new
            ' record without any lookup.
            If Val(mskcdProcesso.Text) = 0 Then
                locNovoRegistro = True
                sbbButtonBar.ButtonEnabled("Grava") = True
                Exit Sub
            End If

            ' Both flags are reset before the lookup so that the state left by a previously typed
            ' code does not carry over.
            locNovoRegistro = False
            locProcMenorCustomizacao = False

            ' CInt(Val(...)) drops leading zeros, so "00123" looks up code 123.
            Dim dto = Controlador.ObterPeloCodigo(CInt(Val(mskcdProcesso.Text)))
            If dto IsNot Nothing Then
                PreecherCampos(dto)
                ' A blank distribution number in the DTO leaves glfNrDistribuicao holding its
                ' previous value.
                If Not String.IsNullOrWhiteSpace(dto.NrDistribuicao) Then glfNrDistribuicao = dto.NrDistribuicao
                ' The warning appears when any one of the four fields is missing. Probability
                ' index 0 is the "no value" entry set by PreecherCampos.
                If (mskNrPasta.Text = "") OrElse (Val(mskvlPedidoCausa.Text) = 0) OrElse (Val(mskvlCausa.Text) = 0) OrElse (cmbProbabilidadePerda.ListIndex = 0) Then
                    supSMsgBox("Os campos citados abaixo, são solicitados pelo Tgalnovio de Contas e podem não estar preenchidos!" & vbCr & vbCr &
                                "Pasta" & vbCr &
                                "Valor da Causa" & vbCr &
                                "Valor Pedido na Causa" & vbCr &
                                "Probabilidade de Perda", vbExclamation)
                End If
            Else
                'Processo novo!
                'Abre o recordset para pesquisar qual o próximo código do processo
                If Not supCreateRecordset("SELECT cdProximoProcesso FROM ParametroSistema", 0,
                             glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then Throw New Exception("Erro ao consultar os parâmetros do sistema.")

                ' Finally closes the parameter recordset on every path, including the Exit Sub in
                ' the first branch.
                Try
                If Not snpParametroSistema.EOF Then
                    'Faz a verificação do cdProximoProcesso com o cdProcesso
                    If mskcdProcesso.Text < snpParametroSistema("cdProximoProcesso").Value Then
                        sbbButtonBar.ButtonEnabled("Grava") = True
                        locNovoRegistro = True
                        locProcMenorCustomizacao = True
                        ' Leaving here skips both the situation combo setup and the reset to the
                        ' first tab below.
                        Exit Sub
                    ElseIf mskcdProcesso.Text = snpParametroSistema("cdProximoProcesso").Value Then
                        sbbButtonBar.ButtonEnabled("Grava") = True
                        locNovoRegistro = True
                        locProcMenorCustomizacao = False
                        glfCdProcessoPar = Val(snpParametroSistema("cdProximoProcesso").Value)
                    Else
                        ' A rejected code keeps locNovoRegistro False as set before the lookup,
                        ' and Grava is not enabled.
                        Call supSMsgBox("Número do processo maior que o disponível!", vbExclamation)
                        Call supVoltaCampo(mskcdProcesso)
                    End If
                End If
                Finally
                    snpParametroSistema.Close()
                End Try

                'Quando o processo for novo ira ocultar a label situação, e liberar o combo de sit do processo
                cmbSituacaoProcesso.Visible = True
                lblSituacaoProcesso.Visible = False
            End If

            ' Reached for an existing record and for a new record that takes the equal or rejected
            ' branch.
            tabProcesso.Tab() = 0 'Coloca o foco no folder "Dados"
        Catch ex As Exception
            supFMsgBox(ex.Message, vbCritical, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Copies a loaded DTO into the controls. If any of the three recordset queries fails, the
    ''' method exits early, so Grava, Exclui and the code-field lock at the end are not applied.
    ''' </summary>
    Private Sub PreecherCampos(pDTOProcesso As DTOProcesso)

        ' An existing record shows its situation as a read-only label instead of the editable
        ' combo.
        cmbSituacaoProcesso.Visible = False
        lblSituacaoProcesso.Visible = True

        mskNrDistribuicao.Text = pDTOProcesso.NrDistribuicao
        ' The distribution number and date are editable only when the glbIdAlteraNrDistribuicao
        ' parameter allows it.
        mskNrDistribuicao.Enabled = glbIdAlteraNrDistribuicao
        mskDtDistribuicao.Enabled = glbIdAlteraNrDistribuicao
        If pDTOProcesso.DataDistribuicao.HasValue Then mskDtDistribuicao.Text = pDTOProcesso.DataDistribuicao.Value
        mskcdprocessoOrigem.Text = pDTOProcesso.CodigoProcessoOrigem
        mskCdArea.Text = pDTOProcesso.Area
        mskCdArea.Description = ProcuraArea(pDTOProcesso.Area)
        mskCdTipoAcao.Text = pDTOProcesso.TipoAcao
        mskCdTipoAcao.Description = ProcuraTipoAcao(pDTOProcesso.Area, pDTOProcesso.TipoAcao)
        mskcdAssunto.Text = pDTOProcesso.Assunto
        mskcdAssunto.Description = ProcuraAssunto(pDTOProcesso.Area, pDTOProcesso.TipoAcao, pDTOProcesso.Assunto)

        ' Natureza Administrativo maps to index 0 and every other value to 1; likewise, any
        ' situation other than Ativo is shown as "Baixado".
        cmbInNatureza.ListIndex = If(pDTOProcesso.Natureza = Global.IXRORA.Controlador.NaturezaProcesso.Administrativo, 0, 1)
        lblSituacaoProcesso.Caption = If(pDTOProcesso.Situacao = Global.IXRORA.Controlador.SituacaoProcesso.Ativo, "Ativo", "Baixado")

        mskdtInclusao.Text = pDTOProcesso.DataInclusao.ToString("dd/MM/yyyy HH:mm")
        mskNrFolhas.Text = pDTOProcesso.NrFolhas
        mskNrVolumes.Text = pDTOProcesso.NrVolumes
        mskNrPasta.Text = pDTOProcesso.NrPasta

        ' The money fields use group separators and two decimals in the current culture's symbols;
        ' for example, 1234567.5 becomes 1,234,567.50 under an invariant culture.
        mskvlsucumbCalculado.Text = pDTOProcesso.ValorSucumbenciaCalculado.ToString("###,###,###,###,##0.00")
        mskvlSucumbRecebido.Text = pDTOProcesso.ValorSucumbenciaRecebido.ToString("###,###,###,###,##0.00")
        mskvlCausa.Text = pDTOProcesso.ValorCausa.ToString("###,###,###,###,##0.00")
        ' A default (Nothing) update date shows as blank instead of a minimum-date text.
        lblUltimaAtualizacao.Caption = If(pDTOProcesso.DataAtualizacao <> Nothing, pDTOProcesso.DataAtualizacao.ToString("dd/MM/yyyy HH:mm"), "")
        mskvlPedidoCausa.Text = pDTOProcesso.ValorPedidoCausa.ToString("###,###,###,###,##0.00")
        mskvlEstimado.Text = pDTOProcesso.ValorEstimado.ToString("###,###,###,###,##0.00")
        ' Index 0 means no probability; any other value is shifted by one, so enum value 0 goes to
        ' index 1.
        cmbProbabilidadePerda.ListIndex = If(Not pDTOProcesso.ProbabilidadePerda.HasValue, 0, CInt(pDTOProcesso.ProbabilidadePerda.Value) + 1)
        msknrSeqPasta.Text = pDTOProcesso.NrSequenciaPasta
        mskdsObservacao.Text = If(String.IsNullOrWhiteSpace(pDTOProcesso.Observacao), "", pDTOProcesso.Observacao)
        lblCdEnvio.Caption = If(String.IsNullOrWhiteSpace(pDTOProcesso.CodigoEnvio), "", pDTOProcesso.CodigoEnvio)
        ' The nullable flag gives three captions: blank when null, "Rejeitado" when True, "Aceito"
        ' when False.
        lblInRejeitadoTj.Caption = If(Not pDTOProcesso.RejeitadoTJ.HasValue, "", If(pDTOProcesso.RejeitadoTJ.Value, "Rejeitado", "Aceito"))

        'Permite a alteração de campos somente se o parâmetro estiver 'LIBERADO'
        mskCdArea.Enabled = glbIdAlteraCamposProcesso
        mskCdTipoAcao.Enabled = glbIdAlteraCamposProcesso
        mskcdAssunto.Enabled = glbIdAlteraCamposProcesso

        mskcdOrgao.Text = pDTOProcesso.Orgao
        lblOrgao.Caption = ProcuraOrgao(pDTOProcesso.Orgao)
        ' Orgao 0 means no court body. The e-mail and site icons and the instance label are then
        ' not touched and keep whatever they showed before. In the image lists, entry 1 is the
        ' enabled icon and entry 2 the disabled one.
        If pDTOProcesso.Orgao <> 0 Then

            'Procura o E-mail do Orgão
            locEmail = ProcuraEmailOrgao(pDTOProcesso.Orgao)
            'Verifica se o campo do e-mail é vazio
            If locEmail <> "" Then
                'Se não for vazio
                'Coloca o ícone do e-mail habilitado
                picEmailHabilitado.Picture = imgEmail.ListImages(1).ExtractIcon()
                picEmailHabilitado.Enabled = True
            Else
                'Se for vazio
                'Coloca o ícone de e-mail desabilitado
                picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon()
                picEmailHabilitado.Enabled = False
            End If

            'Procura a Home-page
            lochomepage = ProcuraHomePageOrgao(pDTOProcesso.Orgao)

            'Verifica se o campo de home-page é vazio
            If lochomepage <> "" Then
                'Se não for vazio,fica habilitado
                picSiteHabilitado.Picture = imgSite.ListImages(1).ExtractIcon()
                picSiteHabilitado.Enabled = True
            Else
                'Se for vazio,fica desabilitado
                picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon()
                picSiteHabilitado.Enabled = False
            End If

            lblInstancia.Caption = ProcuraInstancia(pDTOProcesso.Orgao)

        End If

        mskcdVara.Text = pDTOProcesso.Vara
        lblVara.Caption = ProcuraVara(pDTOProcesso.Orgao, pDTOProcesso.Vara)
        ' The court e-mail icon is updated only for a Vara above zero; otherwise it keeps its
        ' earlier state.
        If pDTOProcesso.Vara > 0 Then
            locEmailVara = ProcuraEmailVara(pDTOProcesso.Orgao, pDTOProcesso.Vara)
            If locEmailVara <> "" Then
                picEmailVara.Picture = imgVara.ListImages(1).ExtractIcon()
                picEmailVara.Enabled = True
            Else
                picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon()
                picEmailVara.Enabled = False
            End If
        End If

        ' A procedure type outside these four leaves the combo's previous index.
        Select Case pDTOProcesso.TipoProcedimento
            Case Global.IXRORA.Controlador.TipoProcedimentoProcesso.Ordinario
                cmbTipoProcedimento.ListIndex = 0
            Case Global.IXRORA.Controlador.TipoProcedimentoProcesso.Sumario
                cmbTipoProcedimento.ListIndex = 1
            Case Global.IXRORA.Controlador.TipoProcedimentoProcesso.Especial
                cmbTipoProcedimento.ListIndex = 2
            Case Global.IXRORA.Controlador.TipoProcedimentoProcesso.Juizado
                cmbTipoProcedimento.ListIndex = 3
        End Select

        ' Only judgement codes 1 to 5 set a caption; any other code leaves lblJulgamento
        ' unchanged.
        Select Case pDTOProcesso.CodigoJulgamento
            Case 1
                lblJulgamento.Caption = "Acordo"
            Case 2
                lblJulgamento.Caption = "Procedente"
            Case 3
                lblJulgamento.Caption = "Parcialmente Procedente"
            Case 4
                lblJulgamento.Caption = "Improcedente"
            Case 5
                lblJulgamento.Caption = "Extinção sem Julgamento do Mérito"
        End Select

        ' A prefix type of 0 leaves both the combo and glfdsTipoPrefixoPasta unchanged.
        If pDTOProcesso.TipoPrefixoPasta <> 0 Then
            cmbTipoPrefixoPasta.Text = funRetornaTipoPrefixoPasta(pDTOProcesso.TipoPrefixoPasta)
            glfdsTipoPrefixoPasta = cmbTipoPrefixoPasta.Text
        End If

        'Lendo os dados do campo CdPes do processo
        PreencheDadosPessoas(pDTOProcesso.Pessoas)
        'Lendo os dados do campo CDPRO do processo
        PreencheCertidoes(pDTOProcesso.Certidoes)

        'Processo JT-E
        If glfTJEPossuiIntegracao Then
            ' The TJE fields are filled only when the integration is active; a null priority
            ' selects index 0.
            cmbTJEPrioridade.ListIndex = If(pDTOProcesso.Prioridade Is Nothing, 0, pDTOProcesso.Prioridade.GetValueOrDefault().GetValue())
            If pDTOProcesso.NivelSigilo > 0 Then
                mskTJENivelSigilo.Text = pDTOProcesso.NivelSigilo
                mskTJENivelSigilo.Description = modPCPROJET.ProcuraNivelSigiloTJE(pDTOProcesso.NivelSigilo)
            End If

            subTJEAtualizaDadosGrid()
        End If

        '# Exibe o valor total da custa do processo #
        Dim sql_SelectCUSTAS As String
        ' The process code is inserted directly into the SQL text. SUM returns a single row even
        ' when the process has no costs.
        sql_SelectCUSTAS = $" SELECT SUM(Custas.vldasCustas) AS SomaDevldasCustas 
                        FROM Custas 
                        WHERE Custas.cdProcesso = {pDTOProcesso.Codigo}"
        ' On failure the mouse pointer is restored and the rest of the loading is skipped.
        If Not supCreateRecordset(sql_SelectCUSTAS, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustasProcesso) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        If Not snpCustasProcesso.EOF Then
            lblValorCustas.Caption = VB6Methods.Format6(snpCustasProcesso("SomaDevldasCustas").Value, "###,###,##0.00", 0, 0)
        End If
        snpCustasProcesso.Close()
        'FIM

        'Exibe a Fase do último Andamento de um determinado Processo
        Dim ultimoAndamento As Double = MaiorSequencia(pDTOProcesso.Codigo)
        Dim sql_SelectFASES As String
        ' Only the andamento whose sequence equals the highest one returned by MaiorSequencia is
        ' joined to its phase, so lblFase shows the latest phase.
        sql_SelectFASES = $" SELECT Fase.dsFase, Andamento.cdProcesso, Andamento.nrsequencia 
                    FROM Andamento INNER JOIN Fase ON Andamento.cdFase = Fase.cdFase 
                    WHERE Andamento.cdProcesso = {pDTOProcesso.Codigo} 
                    AND Andamento.nrSequencia = {ultimoAndamento} "

        If Not supCreateRecordset(sql_SelectFASES, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamentoProcesso) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        If Not snpAndamentoProcesso.EOF Then lblFase.Caption = snpAndamentoProcesso("dsFase").Value
        snpAndamentoProcesso.Close()

        'Documento Anexado ao processo pelo funcionário.
        glbcdProcessoDocAnexo = pDTOProcesso.Codigo
        ' The document icon is enabled when at least one DocumentoProcesso row exists for this
        ' process.
        If Not supCreateRecordset($"SELECT * FROM DocumentoProcesso WHERE cdProcesso = {glbcdProcessoDocAnexo}",
                                              0, glbDatabase,
                                              glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT,
                                              glbPlataforma, snpDoctosDocAnexos) Then
            Exit Sub
        End If
        If snpDoctosDocAnexos.EOF Then
            picDocAnexado.Picture = imgDocAnexado.ListImages(2).ExtractIcon
            picDocAnexado.Enabled = False
        Else
            picDocAnexado.Picture = imgDocAnexado.ListImages(1).ExtractIcon
            picDocAnexado.Enabled = True
        End If
        snpDoctosDocAnexos.Close()

        ' Reached only when all three queries succeeded. The code field is locked so that the key
        ' of the loaded record cannot be edited.
        sbbButtonBar.ButtonEnabled("Grava") = True
        sbbButtonBar.ButtonEnabled("Exclui") = True
        mskcdProcesso.Enabled = False

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Fills a 1-based array for the certificate grid. ReDim to Count creates indices 0..Count, and
    ''' slot 0 stays unused; for example, 3 certificates fill slots 1 to 3, and UBound gives the
    ''' grid 3 rows. An empty list gives 0 rows.
    ''' </summary>
    Private Sub PreencheCertidoes(pCertidoes As IList(Of DTOCertidaoDividaAtiva))

        ' Exclui is enabled here whether or not the list contains any certificates.
        sbbButtonBar.ButtonEnabled("Exclui") = True

        ReDim locProcesso_Certidao(pCertidoes.Count)
        For locContador = 0 To pCertidoes.Count - 1
            locProcesso_Certidao(locContador + 1).AnoCertidao = pCertidoes.Item(locContador).Ano
            locProcesso_Certidao(locContador + 1).nrCertidao = pCertidoes.Item(locContador).Numero
            locProcesso_Certidao(locContador + 1).dtCertidao = pCertidoes.Item(locContador).DataGeracao
            locProcesso_Certidao(locContador + 1).nmPessoa = pCertidoes.Item(locContador).Nome
            locProcesso_Certidao(locContador + 1).vlCertidao = pCertidoes.Item(locContador).Valor
            locProcesso_Certidao(locContador + 1).vlCertidaoCorrecao = pCertidoes.Item(locContador).ValorCorrecao
            locProcesso_Certidao(locContador + 1).vlCertidaoJuro = pCertidoes.Item(locContador).ValorJuros
            locProcesso_Certidao(locContador + 1).vlCertidaoMulta = pCertidoes.Item(locContador).ValorMulta
            locProcesso_Certidao(locContador + 1).vlCertidaoOriginal = pCertidoes.Item(locContador).ValorPrincipal
            ' Origin "I" and IsOld mark each entry as loaded from the database rather than added
            ' in this session.
            locProcesso_Certidao(locContador + 1).inOrigemDados = "I"
            locProcesso_Certidao(locContador + 1).IsOld = True
            ' The key joins year and number without a separator; for example, year 2020 and number
            ' 15 give "202015". Each loaded certificate is appended to CertidoesOriginais.
            CertidoesOriginais.Add(String.Format("{0}{1}", pCertidoes.Item(locContador).Ano, pCertidoes.Item(locContador).Numero))
        Next

        trgCertidao.Rows = VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
        trgCertidao.Refresh(0)

    End Sub

End Class
