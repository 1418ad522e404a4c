' Loads the settings shown on the customization form from the database. It fills grid-backed
' arrays with document parameters and with the latest process codes per year, looks up a
' municipality's state code, and copies the single ParametroSAJ row into controls and loc* fields.
' Enter handlers switch tabCustomizacao to the page that holds the focused check box, and Leave
' handlers pass it to supValidaCampo. The loaders share the global glbSQL and glbSnapShot, and use
' the same error path: reset the mouse pointer, then retry the failing statement or clear the form
' depending on supVerificaErro's result.
Imports LannoLia
Imports VBLibrary

Partial Friend Class frmCustomizacao

    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Creates a ParametroSistemaControlador on the first read and caches it in the backing field.
    ''' The setter replaces the cached instance, so a value assigned before the first read is
    ''' returned instead of a new one.
    ''' </summary>
    Private Property ParametroSistemaControlador() As Global.IXRORA.Controlador.IParametroSistemaControlador
        Get
            If Me._parametroSistemaControlador Is Nothing Then
                Me._parametroSistemaControlador = New Global.IXRORA.Controlador.ParametroSistemaControlador()
            End If
            Return Me._parametroSistemaControlador
        End Get
        Set(value As Global.IXRORA.Controlador.IParametroSistemaControlador)
            Me._parametroSistemaControlador = value
        End Set
    End Property

    ''' <summary>
    ''' Fills locCustomizacaoFormulario from index 1 upward, one entry per parameter row, and sizes
    ''' trgFormulario to the number of entries. Index 0 is never filled.
    ''' </summary>
    Private Sub CarregaFormulario()
        Dim SnapShot As VBLibrary.DAORecordset
        Dim L As Short
        Dim SQL As String

        On Error GoTo TrataErro

        SQL = ""

        ' When the grid is empty, the array is reset to bounds 0..1 and the grid to one row, so
        ' the grid never has zero rows before loading.
        If Val(trgFormulario.Rows) < 1 Then
            ReDim locCustomizacaoFormulario(1)
            trgFormulario.Rows = 1
            trgFormulario.Refresh(0)
        End If

        ' Joins each ParametroFormulario row to its FD_FormataDocumento row on the three-part key
        ' (type, number, sequence), then to FD_TipoDocumento through the reduced type code to get
        ' the type description.
        SQL = "Select ParametroFormulario.*, FD_FormataDocumento.dsDocumento,"
        SQL = SQL & " FD_TipoDocumento.dsTipoDocumento"
        SQL = SQL & " FROM (ParametroFormulario INNER JOIN"
        SQL = SQL & " FD_FormataDocumento ON"
        SQL = SQL & " (ParametroFormulario.cdTipoDocumento = FD_FormataDocumento.cdTipoDocumento)"
        SQL = SQL & " AND (ParametroFormulario.nrDocumento = FD_FormataDocumento.nrDocumento)"
        SQL = SQL & " AND (ParametroFormulario.nrSequencia = FD_FormataDocumento.nrSequencia))"
        SQL = SQL & " INNER JOIN FD_TipoDocumento ON"
        SQL = SQL & " FD_FormataDocumento.cdTipoDocumento = FD_TipoDocumento.cdTipoDocumentoReduzido"

        ' If the recordset cannot be created, the method leaves without changing the grid or the
        ' array.
        If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, SnapShot) Then Exit Sub
        L = 0
        If Not SnapShot.EOF Then
            Do While Not SnapShot.EOF
                ' L is incremented before the ReDim, so records land in slots 1..L. For example, 3
                ' rows give array bounds 0..3 and grid Rows = 3.
                L = L + 1
                ReDim Preserve locCustomizacaoFormulario(L)
                With locCustomizacaoFormulario(L)
                    .cdTipoDocto = SnapShot!cdTipoDocumento.Value
                    .nrDocto = SnapShot!nrDocumento.Value
                    .nrSequencia = SnapShot!nrSequencia.Value
                    .nrVias = SnapShot!nrVias.Value
                    ' Only the exact code "I" maps to the printer text; any other value, including
                    ' an empty one, is shown as video.
                    If SnapShot!idOndeImprime.Value = "I" Then
                        .idOndeImprime = "na Impressora"
                    Else
                        .idOndeImprime = "em Vídeo"
                    End If
                    .dsTipoDocumento = SnapShot!dsTipoDocumento.Value
                    .dsDocumento = SnapShot!dsDocumento.Value
                End With
                SnapShot.MoveNext()
            Loop
            ' These lines run only when at least one row came back. With no rows, the grid keeps
            ' its previous row count and enabled state, and the array keeps its previous contents.
            trgFormulario.Rows = L
            trgFormulario.Refresh(0)
            trgFormulario.Enabled = True
        End If
        SnapShot.Close()

        Exit Sub

' A supVerificaErro result of 1 resumes at the failing statement, and 2 clears the form through
' zzzLimpaForm. Any other result just falls through to closing the recordset.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select
        If Not SnapShot Is Nothing Then SnapShot.Close()

    End Sub

    ''' <summary>
    ''' Uses the same fill pattern as CarregaFormulario, but for trgCodigoProcessoSP and
    ''' locCodigoProcesso.
    ''' </summary>
    Private Sub CarregaCodigoProcesso()
        Dim SnapShot As VBLibrary.DAORecordset
        Dim L As Short
        Dim SQL As String

        On Error GoTo TrataErro

        SQL = ""

        If Val(trgCodigoProcessoSP.Rows) < 1 Then
            ReDim locCodigoProcesso(1)
            trgCodigoProcessoSP.Rows = 1
            trgCodigoProcessoSP.Refresh(0)
        End If

        ' Groups processo by dtAnoExercicio and keeps the highest cdProcessoSP of each year,
        ' newest year first. With six distinct years only the five highest are returned, in slots
        ' 1..5.
        SQL = "select top 5 dtAnoExercicio, max(cdProcessoSP) cdProcessoSP"
        SQL = SQL & " from processo group by dtAnoExercicio order by 1 desc"

        If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, SnapShot) Then Exit Sub
        L = 0
        If Not SnapShot.EOF Then
            Do While Not SnapShot.EOF
                L = L + 1
                ReDim Preserve locCodigoProcesso(L)
                With locCodigoProcesso(L)
                    .dtAnoExercicio = SnapShot!dtAnoExercicio.Value
                    .cdProcessoSP = SnapShot!cdProcessoSP.Value
                End With
                SnapShot.MoveNext()
            Loop
            trgCodigoProcessoSP.Rows = L
            trgCodigoProcessoSP.Refresh(0)
            trgCodigoProcessoSP.Enabled = True
        End If
        SnapShot.Close()

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select
        If Not SnapShot Is Nothing Then SnapShot.Close()

    End Sub

    ''' <summary>
    ''' Returns the sgUF of the municipality whose code is given. It returns an empty string when no
    ''' row matches, when the recordset cannot be created, or when an error is handled.
    ''' </summary>
    Public Function ProcuraDescricaoUFMunicipioPadrao(ByVal PMUNICIPIO As String) As String

        On Error GoTo TrataErro

        ProcuraDescricaoUFMunicipioPadrao = ""

        ' Val turns the text into a number before it goes into the SQL. Non-numeric text becomes
        ' 0, and "12a" becomes 12.
        glbSQL = "SELECT sguf FROM MUNICIPIO WHERE CDMUNICIPIO = " & CStr(Val(PMUNICIPIO))
        ' This overload fills the global glbSnapShot rather than a local recordset, and only a
        ' result of -1 (True) is treated as success here.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = -1 Then
            If Not glbSnapShot.EOF Then
                ProcuraDescricaoUFMunicipioPadrao = glbSnapShot!sgUF.Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function
' Unlike the loaders, a result of 2 takes no action here, and the function returns whatever value
' it held when the error occurred.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
        End Select

    End Function

    ''' <summary>
    ''' Each Enter handler selects the tab page that holds its control, using the page's index (0, 1
    ''' or 6 in this form), so focus moved by keyboard brings the right page into view.
    ''' </summary>
    Private Sub chkAnexaDocAutomaticamente_Enter() Handles chkAnexaDocAutomaticamente.Enter
        tabCustomizacao.Tab = 1
    End Sub

    Private Sub chkAnexaDocAutomaticamente_Leave() Handles chkAnexaDocAutomaticamente.Leave
        supValidaCampo(chkAnexaDocAutomaticamente)
    End Sub

    Private Sub chkCamposProcesso_Enter() Handles chkCamposProcesso.Enter
        tabCustomizacao.Tab = 0
    End Sub

    Private Sub chkCamposProcesso_Leave() Handles chkCamposProcesso.Leave
        supValidaCampo(chkCamposProcesso)
    End Sub

    ''' <summary>
    ''' The CDA certificate name can be typed only when automatic selection is off and integration
    ''' is on. Checking either box's opposite state disables the field.
    ''' </summary>
    Private Sub chkCertificadoCDA_Click() Handles chkCertificadoCDA.Click
        mskSAJNomeCertificadoCDA.Enabled = chkCertificadoCDA.Value = 0 And chkSAJIntegra.Value = 1
    End Sub

    Private Sub chkCertificadoPeticao_Click() Handles chkCertificadoPeticao.Click
        mskSAJNomeCertificadoPeticao.Enabled = chkCertificadoPeticao.Value = 0 And chkSAJIntegra.Value = 1
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the box is being unchecked. Answering Yes keeps it unchecked
    ''' through the empty branch, and No checks it again. Any re-entry into this handler then sees a
    ''' checked box and asks nothing.
    ''' </summary>
    Private Sub chkCertImportadas_Click() Handles chkCertImportadas.Click
        If chkCertImportadas.Value = 0 Then
            If supFMsgBox("Desmarcando esta opção, o sistema tornará inacessível as funções subordinadas a opção de menu Integrações/Sistema de Arrecadação, bem como, deixará de registrar os movimentos das Certidões importadas, deixando de existir o sincronismo entre os sistemas de Procuradoria e Arrecadação." & vbLf & "Deseja desmarcar esta caixa de seleção?", vbQuestion Or vbYesNo, 0) = vbYes Then
            Else
                chkCertImportadas.Value = VBRUN.CheckBoxConstants.vbChecked
            End If
        End If
    End Sub

    Private Sub chkCertImportadas_Enter() Handles chkCertImportadas.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkCertImportadas_Leave() Handles chkCertImportadas.Leave
        supValidaCampo(chkCertImportadas)
    End Sub

    Private Sub chkImprimeLogo_Enter() Handles chkImprimeLogo.Enter
        tabCustomizacao.Tab = 0
    End Sub

    Private Sub chkImprimeLogo_Leave() Handles chkImprimeLogo.Leave
        supValidaCampo(chkImprimeLogo)
    End Sub

    Private Sub chkinAtuRegCadastro_Enter() Handles chkinAtuRegCadastro.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinAtuRegCadastro_Leave() Handles chkinAtuRegCadastro.Leave
        supValidaCampo(chkinAtuRegCadastro)
    End Sub

    Private Sub chkinAtuRegTabAcessoria_Enter() Handles chkinAtuRegTabAcessoria.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinAtuRegTabAcessoria_Leave() Handles chkinAtuRegTabAcessoria.Leave
        supValidaCampo(chkinAtuRegTabAcessoria)
    End Sub

    Private Sub chkinContrGlobal_Enter() Handles chkinContrGlobal.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinContrGlobal_Leave() Handles chkinContrGlobal.Leave
        supValidaCampo(chkinContrGlobal)
    End Sub

    Private Sub chkinCPFCNPJ_Enter() Handles chkinCPFCNPJ.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinCPFCNPJ_Leave() Handles chkinCPFCNPJ.Leave
        supValidaCampo(chkinCPFCNPJ)
    End Sub

    Private Sub chkinMantemExecutado_Enter() Handles chkinMantemExecutado.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinMantemExecutado_Leave() Handles chkinMantemExecutado.Leave
        supValidaCampo(chkinMantemExecutado)
    End Sub

    Private Sub chkinNome_Enter() Handles chkinNome.Enter
        tabCustomizacao.Tab = 6
    End Sub

    Private Sub chkinNome_Leave() Handles chkinNome.Leave
        supValidaCampo(chkinNome)
    End Sub

    Private Sub chkNrDistribuicao_Enter() Handles chkNrDistribuicao.Enter
        tabCustomizacao.Tab = 0
    End Sub

    Private Sub chkNrDistribuicao_Leave() Handles chkNrDistribuicao.Leave
        supValidaCampo(chkNrDistribuicao)
    End Sub

    ''' <summary>
    ''' Loads the single ParametroSAJ row into the SAJ controls and loc* codes, then looks up
    ''' display texts for the stored codes.
    ''' </summary>
    Private Sub subCarregaDadosSAJ()

        glbSQL = "SELECT * FROM ParametroSAJ"

        ' Here a positive result counts as failure: the pointer is restored and the form is
        ' unloaded. Zero or negative results continue.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            VB6Methods.Unload6(Me)
            Exit Sub
        End If

        ' Every SAJ field is first reset to a default, so an empty ParametroSAJ table leaves the
        ' form in this state. The store strings match the Windows certificate store locations and
        ' names.
        chkSAJIntegra.Value = VBRUN.CheckBoxConstants.vbUnchecked
        mskSAJURLWebservice.Clear()
        cmbSAJLocalCertificado.Text = "CurrentUser"
        cmbSAJNomeLocalCertificado.Text = "My"
        cmbSAJLocalCertificadoCDA.Text = "LocalMachine"
        cmbSAJNomeLocalCertificadoCDA.Text = "My"
        cmbSAJLocalCertificadoPeticao.Text = "CurrentUser"
        cmbSAJNomeLocalCertificadoPeticao.Text = "My"
        mskSAJNomeCertificado.Clear()
        chkSAJIntegraAutomatico.Value = VBRUN.CheckBoxConstants.vbUnchecked
        mskSAJcdDocPetInicial.Clear()
        locSAJcdFasePeticionamentoInicial = 0
        locSAJcdFasePeticionamentoIntermediario = 0
        locSAJcdFaseIntimacao = 0
        locSAJcdProcuradorPadrao = 0
        locSAJcdCompromisso = 0
        locSAJcdTipoDocPeticaoInicial = 0
        locSAJnrDocumentoPeticaoInicial = 0
        locSAJnrSequenciaPeticaoInicial = 0
        locSAJcdTipoDocDividaAtiva = 0
        locSAJnrDocumentoDividaAtiva = 0
        locSAJnrSequenciaDividaAtiva = 0

        ' Only the first row is read, even if the table holds more than one.
        If Not glbSnapShot.EOF Then

            ' The update button is enabled only when the flag is exactly "S". The check box below
            ' uses the same test, so both agree after loading.
            sbbButtonBar.ButtonEnabled("Atualiza códigos SAJ") = glbSnapShot!inIntegracaoSAJ.Value = "S"

            chkSAJIntegra.Value = IIf(glbSnapShot!inIntegracaoSAJ.Value = "S", 1, 0)
            mskSAJURLWebservice.Text = glbSnapShot!dsUrlSAJ.Value

            ' Null columns leave the code at the 0 set above, and 0 later means "no lookup".
            If Not IsNull(glbSnapShot!cdFasePeticaoInicial) Then locSAJcdFasePeticionamentoInicial = glbSnapShot!cdFasePeticaoInicial.Value
            If Not IsNull(glbSnapShot!cdFasePeticaoIntermediaria) Then locSAJcdFasePeticionamentoIntermediario = glbSnapShot!cdFasePeticaoIntermediaria.Value
            If Not IsNull(glbSnapShot!cdFaseIntimacao) Then locSAJcdFaseIntimacao = glbSnapShot!cdFaseIntimacao.Value
            If Not IsNull(glbSnapShot!cdCompromisso) Then locSAJcdCompromisso = glbSnapShot!cdCompromisso.Value
            If Not IsNull(glbSnapShot!cdProcuradorPadrao) Then locSAJcdProcuradorPadrao = glbSnapShot!cdProcuradorPadrao.Value

            chkCertificadoCDA.Value = IIf(glbSnapShot!inSelecionarCertificadoCDA.Value = "S", 1, 0)
            ' The name field is enabled only for an exact "N", so a null or any other value leaves
            ' it disabled while the box shows unchecked.
            mskSAJNomeCertificadoCDA.Enabled = glbSnapShot!inSelecionarCertificadoCDA.Value = "N"

            chkCertificadoPeticao.Value = IIf(glbSnapShot!inSelecionarCertificadoPeticao.Value = "S", 1, 0)
            mskSAJNomeCertificadoPeticao.Enabled = glbSnapShot!inSelecionarCertificadoPeticao.Value = "N"

            ' A null or blank store location keeps the default chosen above instead of clearing
            ' the combo.
            If Not IsNull(glbSnapShot!dsLocalArmazenamentoCertAutenticacao) Then
                If Trim(glbSnapShot!dsLocalArmazenamentoCertAutenticacao.Value) <> "" Then
                    cmbSAJLocalCertificado.Text = glbSnapShot!dsLocalArmazenamentoCertAutenticacao.Value
                End If
            End If

            If Not IsNull(glbSnapShot!dsNomeArmazenamentoCertAutenticacao) Then
                If Trim(glbSnapShot!dsNomeArmazenamentoCertAutenticacao.Value) <> "" Then
                    cmbSAJNomeLocalCertificado.Text = glbSnapShot!dsNomeArmazenamentoCertAutenticacao.Value
                End If
            End If

            mskSAJNomeCertificado.Text = glbSnapShot!dsNomeAmigavelCertAutenticacao.Value

            If Not IsNull(glbSnapShot!dsLocalArmazenamentoCertPeticao) Then
                If Trim(glbSnapShot!dsLocalArmazenamentoCertPeticao.Value) <> "" Then
                    cmbSAJLocalCertificadoPeticao.Text = glbSnapShot!dsLocalArmazenamentoCertPeticao.Value
                End If
            End If

            If Not IsNull(glbSnapShot!dsNomeArmazenamentoCertPeticao) Then
                If Trim(glbSnapShot!dsNomeArmazenamentoCertPeticao.Value) <> "" Then
                    cmbSAJNomeLocalCertificadoPeticao.Text = glbSnapShot!dsNomeArmazenamentoCertPeticao.Value
                End If
            End If

            mskSAJNomeCertificadoPeticao.Text = glbSnapShot!dsNomeAmigavelCertPeticao.Value

            If Not IsNull(glbSnapShot!dsLocalArmazenamentoCertCDA) Then
                If Trim(glbSnapShot!dsLocalArmazenamentoCertCDA.Value) <> "" Then
                    cmbSAJLocalCertificadoCDA.Text = glbSnapShot!dsLocalArmazenamentoCertCDA.Value
                End If
            End If

            If Not IsNull(glbSnapShot!dsNomeArmazenamentoCertCDA) Then
                If Trim(glbSnapShot!dsNomeArmazenamentoCertCDA.Value) <> "" Then
                    cmbSAJNomeLocalCertificadoCDA.Text = glbSnapShot!dsNomeArmazenamentoCertCDA.Value
                End If
            End If

            mskSAJNomeCertificadoCDA.Text = glbSnapShot!dsNomeAmigavelCertCDA.Value

            chkSAJIntegraAutomatico.Value = IIf(glbSnapShot!inIntegracaoAutomatica.Value = "S", 1, 0)
            ' The three parts of a document key are read together, gated only by the type code
            ' being non-null.
            If Not IsNull(glbSnapShot!cdTipoDocPeticaoInicial) Then
                locSAJcdTipoDocPeticaoInicial = glbSnapShot!cdTipoDocPeticaoInicial.Value
                locSAJnrDocumentoPeticaoInicial = glbSnapShot!nrDocumentoPeticaoInicial.Value
                locSAJnrSequenciaPeticaoInicial = glbSnapShot!nrSequenciaPeticaoInicial.Value
            End If
            If Not IsNull(glbSnapShot!cdTipoDocDividaAtiva) Then
                locSAJcdTipoDocDividaAtiva = glbSnapShot!cdTipoDocDividaAtiva.Value
                locSAJnrDocumentoDividaAtiva = glbSnapShot!nrDocumentoDividaAtiva.Value
                locSAJnrSequenciaDividaAtiva = glbSnapShot!nrSequenciaDividaAtiva.Value
            End If

            ' Descriptions are looked up only for codes above zero.
            If locSAJcdFasePeticionamentoInicial > 0 Then mskSAJFasePetInicial.Text = ProcuraFase(locSAJcdFasePeticionamentoInicial)
            If locSAJcdFasePeticionamentoIntermediario > 0 Then
                ' Every ParametroSAJ column is read above this point because each lookup from here
                ' on reuses glbSQL and refills glbSnapShot, replacing the ParametroSAJ row.
                glbSQL = "SELECT dsFase FROM Fase WHERE cdFase = " & locSAJcdFasePeticionamentoIntermediario
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) <= 0 Then
                    If Not glbSnapShot.EOF Then
                        mskSAJFasePetIntermediaria.Text = glbSnapShot!dsFase.Value
                    End If
                End If
            End If
            If locSAJcdFaseIntimacao > 0 Then
                glbSQL = "SELECT dsFase FROM Fase WHERE cdFase = " & locSAJcdFaseIntimacao
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) <= 0 Then
                    If Not glbSnapShot.EOF Then
                        mskSAJFaseIntimacao.Text = glbSnapShot!dsFase.Value
                    End If
                End If
            End If
            If locSAJcdCompromisso > 0 Then
                glbSQL = "SELECT dsCompromisso FROM TipoCompromisso"
                glbSQL = glbSQL & " WHERE cdCompromisso = " & locSAJcdCompromisso
                ' Compromisso descriptions are accepted only from cdTipoCompromisso 3, so a code
                ' stored under another type leaves the field blank.
                glbSQL = glbSQL & "   AND cdTipoCompromisso = 3"
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) <= 0 Then
                    If Not glbSnapShot.EOF Then
                        mskTipoCompromissoIntimacao.Text = glbSnapShot!dsCompromisso.Value
                    End If
                End If
            End If
            If locSAJcdProcuradorPadrao > 0 Then
                glbSQL = "SELECT nmPessoa FROM Pessoa WHERE cdPessoa = " & locSAJcdProcuradorPadrao
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) <= 0 Then
                    If Not glbSnapShot.EOF Then
                        mskProcuradorPrincipal.Text = glbSnapShot!nmPessoa.Value
                    End If
                End If
            End If
            If locSAJcdTipoDocPeticaoInicial > 0 Then mskSAJcdDocPetInicial.Text = ProcuraDocumento(locSAJcdTipoDocPeticaoInicial, locSAJnrDocumentoPeticaoInicial, locSAJnrSequenciaPeticaoInicial)

        End If
        ' Closes whichever recordset glbSnapShot holds last, which is the last successful lookup
        ' or the ParametroSAJ recordset when no lookup ran.
        glbSnapShot.Close()

        ' Runs after the check box has been set, so it passes False when the table is empty or the
        ' flag is not "S".
        HabilitaCamposSAJ(chkSAJIntegra.Value = 1)

    End Sub

End Class
