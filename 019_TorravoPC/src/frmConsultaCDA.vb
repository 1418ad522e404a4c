' Lets the user filter debt certificates (CDA) by CPF/CNPJ, year/number range, value range,
' situation and integration flag, list them in a checkable grid with a running count and total,
' and act on the checked rows. Each button first collects the checked row IDs from the in-memory
' grid data set and passes them to the controller. Those actions are print, delete, send, generate
' processes and update. The constructor that takes a list skips the query: Load shows those
' certificates already checked, allows only the update action, and the form closes after updating.
' Every loop and grid event shares one record cursor in _gridDataCDA, so each walk starts with
' MoveFirst or sets Index itself. MontarGrid must run on a fresh clsGridData before any rows are
' inserted.
Imports DRAVIREL.Integracao.Contracts
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports TORRAVO.Utils
Imports LannoLia
Imports PrilaLio
Imports System.ServiceModel
Imports IXRORA.Controlador

Public Class frmConsultaCDA
    ''' <summary>
    ''' Record set plus column layout bound to tgrSelecaoCDA. It is created in Load and created
    ''' again in subInicializaForm. Its column names ("SELECIONADO", "ID", "SITUACAO", ...) are the
    ''' keys every FieldByName call in the form depends on.
    ''' </summary>
    Private WithEvents _gridDataCDA As LannoLia.clsGridData
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Created lazily by the ControleProgresso property. Always reach it through that property,
    ''' never through this field.
    ''' </summary>
    Private _controleProgresso As ControleProgresso
    Private _controlador As ICertidaoDividaAtivaControlador
    ''' <summary>
    ''' True only when the list constructor received at least one certificate. It puts Load into
    ''' update-only mode. It makes Atualiza close the form instead of querying again, and its
    ''' negation is passed to AtualizarCDAProcesso.
    ''' </summary>
    Private inicializaCDAPendenteDeAtualizacao As Boolean
    ''' <summary>
    ''' Certificates handed in by the list constructor. subInicializaForm reads them once during
    ''' Load.
    ''' </summary>
    Private listaCDAAtualizacao As IEnumerable(Of DTOCertidaoDividaAtiva)


    ''' <summary>
    ''' Chains to the parameterless constructor first, so InitializeComponent has created the
    ''' controls before the caption is set. The caption copies the menu item's caption with every
    ''' "&amp;" removed, so "&amp;Abc" becomes "Abc".
    ''' </summary>
    Public Sub New(ByVal listaDTOCDA As IEnumerable(Of DTOCertidaoDividaAtiva))
        Me.New()

        ' An empty list leaves the flag False, so Load behaves as the normal query form and the
        ' stored list is ignored.
        Me.inicializaCDAPendenteDeAtualizacao = listaDTOCDA.Count > 0
        Me.listaCDAAtualizacao = listaDTOCDA

        Me.Caption = Replace(mdiPrincipal.mnuSincronizaCDA.Caption, "&", "")
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Returns the typed year through VB's implicit String-to-Short conversion, so text that is not
    ''' a number in Short range throws. Empty text yields 0.
    ''' </summary>
    Private ReadOnly Property AnoInicialCertidao() As Short
        Get
            If Not String.IsNullOrEmpty(mskdtAnoInicial.Text) Then
                Return mskdtAnoInicial.Text
            End If

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Empty text yields 0. Any other text goes through Convert.ToInt32, which throws on
    ''' non-numeric input.
    ''' </summary>
    Private ReadOnly Property NumeroInicialCertidao() As Integer
        Get
            If Not String.IsNullOrEmpty(msknrCertidaoInicial.Text) Then
                Return Convert.ToInt32(msknrCertidaoInicial.Text)
            End If

            Return 0
        End Get
    End Property

    Private ReadOnly Property AnoFinalCertidao() As Short
        Get
            If Not String.IsNullOrEmpty(mskdtAnoFinal.Text) Then
                Return mskdtAnoFinal.Text
            End If

            Return 0
        End Get
    End Property

    Private ReadOnly Property NumeroFinalCertidao() As Integer
        Get
            If Not String.IsNullOrEmpty(msknrCertidaoFinal.Text) Then
                Return Convert.ToInt32(msknrCertidaoFinal.Text)
            End If

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Drops the final character of the typed CPF/CNPJ, so "123456" becomes "12345". Empty text
    ''' yields an empty string instead of throwing in Remove.
    ''' </summary>
    Private ReadOnly Property NumeroCadastroInicial As String
        Get
            If Not String.IsNullOrEmpty(mskCPFCNPJ.Text) Then
                Return mskCPFCNPJ.Text.Remove(mskCPFCNPJ.Text.Length() - 1)
            End If

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Parsed with Convert.ToDecimal under the current culture. Empty text yields 0, which
    ''' ValidaValorMinimoMaiorQueValorMaximo then compares.
    ''' </summary>
    Private ReadOnly Property ValorMinimo As Decimal
        Get
            If Not String.IsNullOrEmpty(mskValorMinimo.Text) Then
                Return Convert.ToDecimal(mskValorMinimo.Text)

            End If

            Return 0D
        End Get
    End Property

    ''' <summary>
    ''' Same parsing as ValorMinimo. Empty text yields 0, but the comparison that uses this value
    ''' skips the check when the box is blank.
    ''' </summary>
    Private ReadOnly Property ValorMaximo As Decimal
        Get
            If Not String.IsNullOrEmpty(mskValorMaximo.Text) Then
                Return Convert.ToDecimal(mskValorMaximo.Text)

            End If

            Return 0D
        End Get
    End Property


    ''' <summary>
    ''' Position of the selected combo item. Load adds the items in situation order and puts "Todas"
    ''' last.
    ''' </summary>
    Private ReadOnly Property Situacao As Short
        Get
            Return Me.cboSituacao.ListIndex
        End Get
    End Property

    ''' <summary>
    ''' Instancia o objeto de barra de progresso caso não tenho sido instanciado anteriormente.
    ''' </summary>
    ''' <remarks>O comportamento é similar a um singleton, pois o objeto é instanciado sob demanda.</remarks>
    Public ReadOnly Property ControleProgresso() As ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New ControleProgresso
                ' Adding it to the form's Controls lets it show over the form. Ocultar, Fechar and
                ' Incrementar are later called on this same instance.
                Me.Controls.Add(_controleProgresso)
            End If

            Return _controleProgresso
        End Get
    End Property

    Private ReadOnly Property Controlador() As ICertidaoDividaAtivaControlador
        Get
            ' Created on first use and kept for the life of the form. Every controller call in the
            ' form goes through this one instance.
            If _controlador Is Nothing Then
                _controlador = New CertidaoDividaAtivaControlador
            End If

            Return _controlador
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. The grid data object must exist before MontarGrid binds columns to it.
    ''' The combo must be filled before sbbButtonBar_Limpa selects its last item. The preloaded list
    ''' is applied last, so its toolbar and field state replace the cleared state.
    ''' </summary>
    Private Sub frmConsultaCDA_Load() Handles Me.Load


        Me._gridDataCDA = New LannoLia.clsGridData()

        ' Desabilita os botões
        Me.sbbButtonBar.ButtonEnabled("Imprime") = False
        ' Output buttons stay off until a query fills the grid, so nothing is acted on before rows
        ' exist.
        Me.sbbButtonBar.ButtonEnabled("Envia") = False
        Me.sbbButtonBar.ButtonEnabled("Atualiza") = False

        ' Chama rotina que monta a grid auxiliar
        MontarGrid()

        ' Coloca os textos e help_context_id dos objetos da tela.
        subPoeHelpContexIdObjetos(Me)

        ' Procura por autorização de botões e botões de menu (modTalmeRia).
        supAtribuiPermissaoBotoes(Me)

        ' coloca a tela que está acessando em um meio do form considerando o form MDI
        supCentralizaForm(Me)

        ' Coloca itens do combo cboSituacao
        Me.cboSituacao.AddItem(CertidaoDividaAtivaSituacao.Normal.GetDescription, -1)
        Me.cboSituacao.AddItem(CertidaoDividaAtivaSituacao.Cancelada.GetDescription, -1)
        Me.cboSituacao.AddItem(CertidaoDividaAtivaSituacao.Ajuizada.GetDescription, -1)
        Me.cboSituacao.AddItem(CertidaoDividaAtivaSituacao.Quitada.GetDescription, -1)
        Me.cboSituacao.AddItem(CertidaoDividaAtivaSituacao.Suspensa.GetDescription, -1)
        ' "Todas" must stay the last item. Both Limpa and Consulta treat the last index as "no
        ' situation filter".
        Me.cboSituacao.AddItem("Todas", -1)

        ' Limpa as informações
        sbbButtonBar_Limpa()

        ' The flag is only True when the list constructor got a non-empty list, so this path never
        ' runs on the plain constructor.
        If (Me.inicializaCDAPendenteDeAtualizacao) Then
            subInicializaForm(listaCDAAtualizacao)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: clears the visible grid, creates a new data object and
    ''' re-adds the columns. It then inserts every supplied certificate already checked, so Atualiza
    ''' acts on all of them without user selection.
    ''' </summary>
    Private Sub subInicializaForm(plistaCDAAtualizacao As IEnumerable(Of DTOCertidaoDividaAtiva))
        ' An empty list shows the same message as an empty query and leaves the grid as Load
        ' cleared it.
        If plistaCDAAtualizacao.Count = 0 Then
            supSMsgBox("Não há dados a serem consultados.", MsgBoxStyle.Exclamation)
            Return
        End If

        tgrSelecaoCDA.Clear()
        _gridDataCDA = New LannoLia.clsGridData()
        MontarGrid()
        Me.AlimentaGradeResultadoConsulta(True, plistaCDAAtualizacao)

        ' Desabilita os botões do menu do botão e a toobar
        sbbButtonBar.ButtonEnabled("Consulta") = False
        sbbButtonBar.ButtonEnabled("Importa") = False
        sbbButtonBar.ButtonEnabled("Envia") = False
        sbbButtonBar.ButtonEnabled("Imprime") = False
        sbbButtonBar.ButtonEnabled("Gerar Processo") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        sbbButtonBar.ButtonEnabled("Limpa") = False
        sbbButtonBar.ButtonEnabled("Atualiza") = True

        ' Ativa a grade
        _gridDataCDA.Atualiza()
        ' Selects the first data row. Row 0 is treated as the header elsewhere in the form:
        ' RowChange ignores it and ClickOnPoint uses it to toggle every row.
        _gridDataCDA.Grid.RowIndex = 1


        ' Atualiza os totalizadores.
        atualizaTotal()


        ' Filter fields are locked because the grid holds the supplied list, not a query result.
        Me.HabilitaDesabilitaCamposDeFiltro(False)

    End Sub

    ''' <summary>
    ''' pEnabled is untyped. Every caller passes a Boolean, which is assigned straight to each
    ''' control's Enabled.
    ''' </summary>
    Private Sub HabilitaDesabilitaCamposDeFiltro(pEnabled)
        Me.mskCPFCNPJ.Enabled = pEnabled
        Me.mskdtAnoInicial.Enabled = pEnabled
        Me.msknrCertidaoInicial.Enabled = pEnabled
        Me.mskdtAnoFinal.Enabled = pEnabled
        Me.msknrCertidaoFinal.Enabled = pEnabled
        Me.mskValorMinimo.Enabled = pEnabled
        Me.mskValorMaximo.Enabled = pEnabled
        Me.lblSituacao.Enabled = pEnabled
        Me.cboSituacao.Enabled = pEnabled
        Me.chkNaoIntegrada.Enabled = pEnabled
    End Sub

    ''' <summary>
    ''' Restores the query state. Filters are re-enabled and emptied, the situation combo is set
    ''' back to "Todas", and the non-integrated box is unchecked. Row-dependent buttons are
    ''' disabled, and the grid, totals and details panel are cleared.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        HabilitaDesabilitaCamposDeFiltro(True)
        Me.mskCPFCNPJ.Clear()

        Me.mskCPFCNPJ.Text = String.Empty
        Me.mskTipoCadastro.Text = String.Empty
        Me.mskNrCadastroInicial.Text = String.Empty
        Me.mskNrCadastroFinal.Text = String.Empty
        Me.mskdtAnoInicial.Text = String.Empty
        Me.msknrCertidaoInicial.Text = String.Empty
        Me.mskdtAnoFinal.Text = String.Empty
        Me.msknrCertidaoFinal.Text = String.Empty
        Me.mskValorMinimo.Text = String.Empty
        Me.mskValorMaximo.Text = String.Empty

        ' Ja que está desativando por conta da grid acima estar vazia
        ' Desabilita os botões do menu do botão e a toobar
        sbbButtonBar.ButtonEnabled("Imprime") = False
        sbbButtonBar.ButtonEnabled("Envia") = False
        sbbButtonBar.ButtonEnabled("Atualiza") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        sbbButtonBar.ButtonEnabled("Gerar Processo") = False

        ' The last item is "Todas", which leaves the situation out of the next query's filter.
        Me.cboSituacao.SelectedIndex = Me.cboSituacao.Items.Count - 1
        Me.chkNaoIntegrada.Checked = False

        LimpaInformacoesAdicionais()
        LimpaTotais()
        tgrSelecaoCDA.Clear()
        supVoltaCampo(Me.mskCPFCNPJ)

    End Sub

    ''' <summary>
    ''' Resets the process-details panel shown by RowChange. The "-" placeholders match what
    ''' RowChange writes when a process field is blank.
    ''' </summary>
    Private Sub LimpaInformacoesAdicionais()
        Me.fraAdicionaisPeticao.Text = "Informações Adicionais:"
        Me.mskNrProcesso.Text = String.Empty
        Me.mskDataDistribuicao.Text = "-"
        Me.mskNrDistribuicao.Text = "-"
        Me.mskNrOABProcurador.Text = "-"
        Me.mskNomeProcurador.Text = "-"
    End Sub

    ''' <summary>
    ''' Zero totals shown until atualizaTotal recomputes them from the grid.
    ''' </summary>
    Private Sub LimpaTotais()
        Me.mskqtdCDA.Text = "0"
        Me.mskvlTotalCDA.Text = "0,00"
    End Sub

    ''' <summary>
    ''' A blank CPF/CNPJ is accepted and means "no filter". A value failing supValidaCGCCPF is
    ''' cleared and focus is sent back to the field.
    ''' </summary>
    Private Sub mskCPFCNPJ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskCPFCNPJ.Leave
        Try
            If supValidaCampo(Me.mskCPFCNPJ) = False Then Exit Sub

            If Me.mskCPFCNPJ.Text = String.Empty Then Exit Sub

            If supValidaCGCCPF(Me.mskCPFCNPJ, False, False) = False Then
                supSMsgBox("CNPJ/CPF é inválido!", MsgBoxStyle.Exclamation)
                Me.mskCPFCNPJ.Text = String.Empty
                supVoltaCampo(Me.mskCPFCNPJ)
                Exit Sub
            End If

        Catch ex As Exception
            ' Err carries the caught exception here, so the translated text describes the failure
            ' in the Try block.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' A blank start year becomes "1960", the same default Consulta uses. The range check compares
    ''' the two texts as strings, which matches numeric order only when both years have four digits:
    ''' "2019" &lt; "2020".
    ''' </summary>
    Private Sub mskdtAnoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoInicial.Leave
        Try
            If supValidaCampo(Me.mskdtAnoInicial) = False Then Exit Sub

            If Me.mskdtAnoInicial.Text = String.Empty Then
                Me.mskdtAnoInicial.Text = "1960"
            End If

            If funValidaAno(Me.mskdtAnoInicial.Text) = False Then
                supVoltaCampo(Me.mskdtAnoInicial)
                Exit Sub
            End If

            If Me.mskdtAnoFinal.Text <> String.Empty Then
                ' When the end year sorts before the start year, the start year is the one
                ' cleared. The end year already typed is kept.
                If Me.mskdtAnoFinal.Text < Me.mskdtAnoInicial.Text Then
                    supSMsgBox("Ano inicial deve ser menor que o ano final.", MsgBoxStyle.Exclamation)
                    Me.mskdtAnoInicial.Text = String.Empty
                    supVoltaCampo(Me.mskdtAnoInicial)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' A blank end year becomes the server's year from funRetornaAnoServidor, matching the default
    ''' Consulta takes from supRetornaDataServidor.
    ''' </summary>
    Private Sub mskdtAnoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoFinal.Leave
        Try
            If supValidaCampo(Me.mskdtAnoFinal) = False Then Exit Sub

            If Me.mskdtAnoFinal.Text = String.Empty Then
                Me.mskdtAnoFinal.Text = funRetornaAnoServidor()
            End If

            If funValidaAno(Me.mskdtAnoFinal.Text) = False Then
                supVoltaCampo(Me.mskdtAnoFinal)
                Exit Sub
            End If

            If Me.mskdtAnoInicial.Text <> String.Empty Then
                ' When the years are out of order, the field just left is cleared, the mirror of
                ' the start-year handler.
                If Me.mskdtAnoFinal.Text < Me.mskdtAnoInicial.Text Then
                    supSMsgBox("Ano final deve ser maior que o ano inicial.", MsgBoxStyle.Exclamation)
                    Me.mskdtAnoFinal.Text = String.Empty
                    supVoltaCampo(Me.mskdtAnoFinal)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a lookup for a starting certificate and requires the start year first. The controller
    ''' describes the lookup (title, table, field, SQL, columns) in a DTOConsulta, which is copied
    ''' into globals that supConsultaTabela reads.
    ''' </summary>
    Private Sub msknrCertidaoInicial_ButtonClick() Handles msknrCertidaoInicial.ButtonClick
        Try
            If supCampoPreenchido(Me.mskdtAnoInicial) = False Then Exit Sub

            Dim consulta As DTOConsulta = Controlador.ConsultaTabela(AnoInicialCertidao, Me.mskCPFCNPJ.Text)
            If consulta IsNot Nothing Then
                glbConnect = glbDataBaseODBC.Connect

                glbTituloConsulta = consulta.Titulo
                glbNomeTabela = consulta.NomeTabela
                glbCampo = consulta.Campo
                glbRetorno = consulta.Retorno
                glbSQL = consulta.SQL
                glbNomeColunas = consulta.NomeColunas
                glbTamanhoColunas = consulta.TamanhoColunas

                ' After the lookup, glbItemSelect holds the picked row. The first supRetiraRetorno
                ' call fills the year and the second the number, so swapping those two lines would
                ' swap the fields.
                supConsultaTabela("", Nothing)

                If glbItemSelect <> String.Empty Then
                    Me.mskdtAnoInicial.Text = supRetiraRetorno()
                    Me.msknrCertidaoInicial.Text = supRetiraRetorno()
                    ' Resetting glbItemSelect stops a later lookup from reusing this selection.
                    ' The TAB keystroke then moves focus off the number field.
                    glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                    SendKeys("{TAB}", False)
                End If

                If mskdtAnoInicial.Text = String.Empty Then
                    supVoltaCampo(Me.mskdtAnoInicial)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' A blank start number becomes 1, the same default Consulta uses. A typed number is only
    ''' accepted once the start year is filled.
    ''' </summary>
    Private Sub msknrCertidaoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrCertidaoInicial.Leave
        Try
            If supValidaCampo(Me.msknrCertidaoInicial) = False Then Exit Sub

            If Me.msknrCertidaoInicial.Text <> String.Empty Then
                If supCampoPreenchido(mskdtAnoInicial) = False Then Exit Sub
            Else
                Me.msknrCertidaoInicial.Text = 1
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' End-side twin of the start lookup. It filters by the end year and writes the picked year and
    ''' number into the end fields.
    ''' </summary>
    Private Sub msknrCertidaoFinal_ButtonClick() Handles msknrCertidaoFinal.ButtonClick
        Try
            If supCampoPreenchido(Me.mskdtAnoFinal) = False Then Exit Sub

            Dim consulta As DTOConsulta = Controlador.ConsultaTabela(AnoFinalCertidao, Me.mskCPFCNPJ.Text)
            If consulta IsNot Nothing Then
                glbConnect = glbDataBaseODBC.Connect

                glbTituloConsulta = consulta.Titulo
                glbNomeTabela = consulta.NomeTabela
                glbCampo = consulta.Campo
                glbRetorno = consulta.Retorno
                glbSQL = consulta.SQL
                glbNomeColunas = consulta.NomeColunas
                glbTamanhoColunas = consulta.TamanhoColunas

                supConsultaTabela("", Nothing)

                If glbItemSelect <> String.Empty Then

                    Me.mskdtAnoFinal.Text = supRetiraRetorno()
                    Me.msknrCertidaoFinal.Text = supRetiraRetorno()
                    glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                    SendKeys("{TAB}", False)
                End If

                If mskdtAnoInicial.Text = String.Empty Then
                    supVoltaCampo(Me.mskdtAnoFinal)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' A blank end number becomes 999999999, the same upper default Consulta uses, and no range
    ''' check follows. Otherwise the end year must already be filled.
    ''' </summary>
    Private Sub msknrCertidaoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrCertidaoFinal.Leave
        Try
            If supValidaCampo(Me.msknrCertidaoFinal) = False Then Exit Sub

            If Me.msknrCertidaoFinal.Text <> String.Empty Then
                If supCampoPreenchido(mskdtAnoFinal) = False Then Exit Sub
            Else
                Me.msknrCertidaoFinal.Text = "999999999"
                Exit Sub
            End If
            ' Numbers are only compared when the end year does not sort after the start year.
            ' Example: 2020/3 to 2020/5 passes, 2020/5 to 2020/3 warns. A range ending in a later
            ' year skips the number check.
            If mskdtAnoFinal.Text <= mskdtAnoInicial.Text Then
                If Val(msknrCertidaoFinal.Text) < Val(msknrCertidaoInicial.Text) Then
                    supSMsgBox("Certidão final menor que inicial.", MsgBoxStyle.Exclamation)
                    supVoltaCampo(Me.msknrCertidaoFinal)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point that reruns the current query with whatever the filter fields hold.
    ''' </summary>
    Public Sub Reconsultar_CDAs()
        Me.sbbButtonBar_Consulta()
    End Sub

    ''' <summary>
    ''' Builds a DTOConsultaCDA from the filter fields, filling every blank range bound with a
    ''' default. The defaults are year 1960 to the server year, number 1 to 999999999, and value 0
    ''' to 9999999. It then replaces the grid rows with the controller's result.
    ''' </summary>
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Dim dadosCDA As IEnumerable(Of DTOCertidaoDividaAtiva)

        Try
            LimpaInformacoesAdicionais()
            tgrSelecaoCDA.Clear()
            ' Indeterminate mode, because the query's row count is unknown until the controller
            ' returns.
            ControleProgresso.TipoControle = TipoControleProgresso.Indefinido
            ControleProgresso.Informacao = "Carregando lista de Certidões de Dívida Ativa..."

            Dim filtro As New DTOConsultaCDA()

            With filtro
                .TipoCadastro = If(Not String.IsNullOrEmpty(Me.mskTipoCadastro.Text), Convert.ToInt16(Me.mskTipoCadastro.Text), 0)

                ' The last character of the registration number is dropped, as in
                ' NumeroCadastroInicial: "12345" is sent as "1234". The length test ensures one
                ' character is left to send.
                If Not String.IsNullOrEmpty(Me.mskNrCadastroInicial.Text) AndAlso Me.mskNrCadastroInicial.Text.Length > 1 Then
                    Dim numeroCadastroInicial As String = Me.mskNrCadastroInicial.Text.Substring(0, Me.mskNrCadastroInicial.Text.Length - 1)
                    .NumeroCadastroInicial = If(String.IsNullOrEmpty(numeroCadastroInicial), 0, numeroCadastroInicial)
                End If
                If Not String.IsNullOrEmpty(Me.mskNrCadastroFinal.Text) AndAlso Me.mskNrCadastroFinal.Text.Length > 1 Then
                    Dim numeroCadastroFinal As String = Me.mskNrCadastroFinal.Text.Substring(0, Me.mskNrCadastroFinal.Text.Length - 1)
                    .NumeroCadastroFinal = If(String.IsNullOrEmpty(Me.mskNrCadastroFinal.Text), 0, numeroCadastroFinal)
                End If

                .AnoInicial = If(String.IsNullOrWhiteSpace(Me.mskdtAnoInicial.Text), 1960, Convert.ToInt16(Me.mskdtAnoInicial.Text))
                .NumeroInicial = If(String.IsNullOrWhiteSpace(msknrCertidaoInicial.Text), 1, Convert.ToInt32(msknrCertidaoInicial.Text))
                .AnoFinal = If(String.IsNullOrWhiteSpace(Me.mskdtAnoFinal.Text), Convert.ToInt16(modSUSQL.supRetornaDataServidor.Year), Convert.ToInt16(Me.mskdtAnoFinal.Text))
                .NumeroFinal = If(String.IsNullOrWhiteSpace(Me.msknrCertidaoFinal.Text), 999999999, Convert.ToInt32(Me.msknrCertidaoFinal.Text))

                .ValorMinimo = If(String.IsNullOrWhiteSpace(Me.mskValorMinimo.Text), 0D, Convert.ToDecimal(Me.mskValorMinimo.Text))
                .ValorMaximo = If(String.IsNullOrWhiteSpace(Me.mskValorMaximo.Text), 9999999D, Convert.ToDecimal(Me.mskValorMaximo.Text))
                ' A blank CPF/CNPJ is sent as 0.
                .CpfCnpj = If(String.IsNullOrWhiteSpace(Me.mskCPFCNPJ.Text), 0, Me.mskCPFCNPJ.Text)
                ' The checkbox's Value is passed through unchanged.
                .Integrada = Me.chkNaoIntegrada.Value
            End With

            ' Any item before the last "Todas" sets a situation filter. The combo index is passed
            ' to EnumHelper.GetByValue, so reordering the AddItem calls in Load changes which
            ' situation each entry filters on.
            If (cboSituacao.SelectedIndex < (cboSituacao.Items.Count - 1)) Then
                filtro.Situacao = EnumHelper.GetByValue(Of CertidaoDividaAtivaSituacao)(cboSituacao.SelectedIndex)
            End If

            ' Existing rows are removed before the call, so an empty result or a thrown error
            ' leaves the grid empty.
            _gridDataCDA.Dados.DeleteAll()
            dadosCDA = Controlador.ConsultarCDA(filtro)

            ' Exit Sub still runs the Finally block, so the progress control is closed on an empty
            ' result too.
            If (dadosCDA.Count = 0) Then
                supSMsgBox("Não há dados a serem consultados.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Query results arrive unchecked, unlike the preloaded list.
            AlimentaGradeResultadoConsulta(False, dadosCDA)

            ' Habilita os botões do menu do botão e a toobar
            sbbButtonBar.ButtonEnabled("Imprime") = True
            sbbButtonBar.ButtonEnabled("Envia") = True
            sbbButtonBar.ButtonEnabled("Atualiza") = True
            sbbButtonBar.ButtonEnabled("Exclui") = True
            sbbButtonBar.ButtonEnabled("Gerar Processo") = True


            ' Ativa a grade

            _gridDataCDA.Atualiza()
            _gridDataCDA.Grid.RowIndex = 1


            ' Atualiza os totalizadores.
            atualizaTotal()

        Catch ex As Exception
            ' Hidden before the error box appears. Finally closes it on every path.
            ControleProgresso.Ocultar()
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Finally
            ControleProgresso.Fechar()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one grid row per DTO, with the same checked state on all of them. SITUACAO stores
    ''' the enum's GetValue integer, which FetchPicture, FetchToolTip and ObterListaIdsSelecionados
    ''' compare against. DATAATUALIZACAO and XML_CDA are not filled here.
    ''' </summary>
    Private Sub AlimentaGradeResultadoConsulta(ByVal selecionado As Boolean, listaDTOCDA As IEnumerable(Of DTOCertidaoDividaAtiva))
        For Each certidaoDividaAtiva As DTOCertidaoDividaAtiva In listaDTOCDA
            With Me._gridDataCDA.Dados
                .Insert()
                .FieldByName("SELECIONADO").AsBoolean = selecionado
                .FieldByName("ID").AsInteger = certidaoDividaAtiva.ID
                .FieldByName("ANO").AsInteger = certidaoDividaAtiva.Ano
                .FieldByName("NUMERO").AsInteger = certidaoDividaAtiva.Numero
                .FieldByName("NOME").AsString = certidaoDividaAtiva.Nome
                .FieldByName("VALOR_TOTAL").AsCurrency = Convert.ToDecimal(certidaoDividaAtiva.Valor)
                .FieldByName("SITUACAO").AsInteger = certidaoDividaAtiva.Situacao.GetValue()
                .FieldByName("INTEGRADO").AsBoolean = certidaoDividaAtiva.Integrado
            End With
        Next certidaoDividaAtiva
    End Sub

    ''' <summary>
    ''' Public entry point that refreshes the grid by running the query again.
    ''' </summary>
    Public Sub AtualizaGrid()
        'Atualiza o grid conforme os dados atualizados
        sbbButtonBar_Consulta()
    End Sub


    ''' <summary>
    ''' Walks every row from the first and sums VALOR_TOTAL, leaving the shared cursor at EOF. The
    ''' format strings start with a literal space, and group and decimal separators come from the
    ''' current culture. Example: 1234 rows and 1234.5 give " 1,234" and " 1,234.50" under en-US.
    ''' </summary>
    Private Sub atualizaTotal()
        Dim totalNaBaseCliente As Decimal

        Me._gridDataCDA.Dados.MoveFirst()

        While (Not Me._gridDataCDA.Dados.EOF)
            totalNaBaseCliente = totalNaBaseCliente + _gridDataCDA.Dados.FieldByName("VALOR_TOTAL").Value
            Me._gridDataCDA.Dados.MoveNext()
        End While

        Me.mskqtdCDA.Text = String.Format("{0: #,###,##0}", Me._gridDataCDA.Dados.Count)
        Me.mskvlTotalCDA.Text = String.Format("{0: #,###,###,##0.00}", totalNaBaseCliente)
    End Sub

    ''' <summary>
    ''' A blank minimum becomes 0, matching Consulta's default. On a failed comparison focus goes to
    ''' the maximum field, so the user corrects the upper bound.
    ''' </summary>
    Private Sub mskValorMinimo_Leave(sender As Object, e As EventArgs) Handles mskValorMinimo.Leave
        If supValidaCampo(Me.mskValorMinimo) = False Then Return
        If Me.mskValorMinimo.Text = String.Empty Then
            Me.mskValorMinimo.Text = 0
        Else
            Dim valido As Boolean
            valido = ValidaValorMinimoMaiorQueValorMaximo()

            If (valido = False) Then
                supVoltaCampo(Me.mskValorMaximo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns early unless supNumericoPreenchido accepts mskValorMinimo. A blank maximum becomes
    ''' 9999999, the same upper default Consulta uses. On a failed comparison focus goes back to the
    ''' minimum.
    ''' </summary>
    Private Sub mskValorMaximo_Leave(sender As Object, e As EventArgs) Handles mskValorMaximo.Leave
        If supValidaCampo(Me.mskValorMaximo) = False OrElse Not supNumericoPreenchido(Me.mskValorMinimo, True) Then Return

        If Me.mskValorMaximo.Text = String.Empty Then
            Me.mskValorMaximo.Text = 9999999
        Else
            Dim valido As Boolean
            valido = ValidaValorMinimoMaiorQueValorMaximo()

            If (valido = False) Then
                supVoltaCampo(Me.mskValorMinimo)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns False, after a message, only when a maximum is typed and the minimum exceeds it:
    ''' minimum 500 with maximum 100 fails. A blank maximum always returns True.
    ''' </summary>
    Private Function ValidaValorMinimoMaiorQueValorMaximo() As Boolean
        If Not String.IsNullOrWhiteSpace(mskValorMaximo.Text) AndAlso Me.ValorMinimo > Me.ValorMaximo Then
            supSMsgBox("Valor Máximo deve ser maior que Valor Mínimo.", vbInformation + vbOKOnly)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reapplies the CPF/CNPJ input settings. It has no Handles clause, so nothing in this form
    ''' wires it to an event.
    ''' </summary>
    Private Sub rbCpfCnpj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ControlarCampoPorTipoConsulta()
    End Sub

    Private Sub mskCPFCNPJ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskCPFCNPJ.Enter
        Me.ControlarCampoPorTipoConsulta()
    End Sub

    ''' <summary>
    ''' Runs on every entry into the field. It sets 14 digit positions, enough for a 14-digit CNPJ,
    ''' with thousand delimiters.
    ''' </summary>
    Private Sub ControlarCampoPorTipoConsulta()
        Me.mskCPFCNPJ.Caption = "CPF/CNPJ:"
        Me.mskCPFCNPJ.Mask = "##############"
        Me.mskCPFCNPJ.MaxLength = 14
        Me.mskCPFCNPJ.ThousandDelimiter = True
    End Sub

    ''' <summary>
    ''' A click on the header cell of the checkbox column toggles every row. All rows get checked
    ''' only when none is checked; otherwise all get cleared. Example: with 3 rows and one checked,
    ''' all three are cleared. It only acts while the SELECIONADO column is editable.
    ''' </summary>
    Private Sub tgrSelecaoCDA_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles tgrSelecaoCDA.ClickOnPoint
        Try
            If (Col = 1) AndAlso (Row = 0) AndAlso (_gridDataCDA.ColunaPorNome("SELECIONADO").Editavel = True) Then

                Dim boolMarca As Boolean
                ' funVerificaMarcacao(0) finds any unchecked row and (-1) finds any checked row,
                ' since VB stores True as -1.
                If funVerificaMarcacao(0) Then
                    If funVerificaMarcacao(-1) Then
                        boolMarca = False
                    Else
                        boolMarca = True
                    End If
                Else
                    boolMarca = False
                End If
                Me._gridDataCDA.Dados.MoveFirst()

                While Not Me._gridDataCDA.Dados.EOF
                    Me._gridDataCDA.Dados.FieldByName("SELECIONADO").Value = boolMarca
                    Me._gridDataCDA.Dados.MoveNext()
                End While
                ' The grid is redrawn after the loop, because the loop changes only the record
                ' set.
                Me._gridDataCDA.Atualiza()
            End If

        Catch ex As Exception
            ' Resets the mouse pointer before showing the error.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault 'Mouse
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at the first row whose SELECIONADO equals parChecked (0 for unchecked, -1 for
    ''' checked). It leaves the shared cursor on that row or at EOF.
    ''' </summary>
    Private Function funVerificaMarcacao(ByVal parChecked As Short) As Boolean
        'Verifica a existencia de pelo menos um checked=parCheced
        Me._gridDataCDA.Dados.MoveFirst()
        While Not Me._gridDataCDA.Dados.EOF
            If Me._gridDataCDA.Dados.FieldByName("SELECIONADO").Value = parChecked Then
                funVerificaMarcacao = True
                Exit Function
            End If
            Me._gridDataCDA.Dados.MoveNext()
        End While
        funVerificaMarcacao = False
    End Function

    ''' <summary>
    ''' Dispatches the extra toolbar buttons by caption. These strings must match the keys used with
    ''' ButtonEnabled elsewhere in the form.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        'Será realizado os demais processos relacionado as CDA's
        Select Case parEvento
            Case "Importa"
                ' Authorization is checked against the import menu item before the import form
                ' opens modeless.
                If supVerificaAutorizacao(mdiPrincipal.mnuImportacaoCDA, "") = True Then

                    frmImportacaoCDA.Show(vbModeless, Nothing)
                End If

            Case "Envia"

                ' Only checked rows whose situation is Ajuizada are sent. Checked rows in any
                ' other situation are skipped silently.
                Dim listaIdsCDA As IEnumerable(Of Integer) = (Me.ObterListaIdsSelecionados(CertidaoDividaAtivaSituacao.Ajuizada))
                If listaIdsCDA.Count <= 0 Then
                    supSMsgBox("Selecione pelo menos uma Certidão de Dívida Ativa com situação ajuizada.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                EnviaDadosPeticionamento(listaIdsCDA)
                ' Queries again so the grid shows the integration flag after a successful send.
                sbbButtonBar_Consulta()


            Case "Gerar Processo"
                GerarProcesso(Me.ObterListaIdsSelecionados())

            Case "Atualiza"
                AtualizaCDA()
                ' In update-only mode the form closes after updating, because its supplied list is
                ' done. Otherwise the query runs again to refresh the rows.
                If (Me.inicializaCDAPendenteDeAtualizacao) Then
                    supFechaForm()
                Else
                    sbbButtonBar_Consulta()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Supplies the image for column 3. A Normal row gets image 0 only while DATAATUALIZACAO is
    ''' blank, and a Normal row with that date set gets no picture. Each other situation gets its
    ''' own image index from 1 to 4.
    ''' </summary>
    Private Sub tgrSelecaoCDA_FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef ThePicture As System.Drawing.Image) Handles tgrSelecaoCDA.FetchPicture
        ' The data cursor is moved to the drawn row before its fields are read.
        Me._gridDataCDA.Dados.Index = Row
        Select Case (Col)
            Case 3
                If ((_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Normal.GetValue()) And (String.IsNullOrWhiteSpace(_gridDataCDA.Dados.FieldByName("DATAATUALIZACAO").Value))) Then
                    ThePicture = imgListCDA.Images(0)
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Cancelada.GetValue()) Then
                    ThePicture = imgListCDA.Images(1)
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Ajuizada.GetValue()) Then
                    ThePicture = imgListCDA.Images(2)
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Quitada.GetValue()) Then
                    ThePicture = imgListCDA.Images(3)
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Suspensa.GetValue()) Then
                    ThePicture = imgListCDA.Images(4)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Tooltip counterpart of FetchPicture, with the same conditions. The fixed texts here are
    ''' separate from the descriptions the combo uses.
    ''' </summary>
    Private Sub tgrSelecaoCDA_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles tgrSelecaoCDA.FetchToolTip
        Me._gridDataCDA.Dados.Index = Row
        Select Case (Col)
            Case 3
                If ((_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Normal.GetValue()) And (String.IsNullOrWhiteSpace(_gridDataCDA.Dados.FieldByName("DATAATUALIZACAO").Value))) Then
                    Value = "Normal"
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Cancelada.GetValue()) Then
                    Value = "Cancelada"
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Quitada.GetValue()) Then
                    Value = "Quitada"
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Ajuizada.GetValue()) Then
                    Value = "Ajuizada"
                ElseIf (_gridDataCDA.Dados.FieldByName("SITUACAO").Value = CertidaoDividaAtivaSituacao.Suspensa.GetValue()) Then
                    Value = "Suspensa"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The controller returns a dictionary for the checked IDs, and each value is passed to
    ''' supAbreArquivo to open. The integer keys are not read here. Any failure is reported with the
    ''' exception's own message.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        'Imprime o grid atual
        Dim dicionarioPDF As IDictionary(Of Integer, String)
        Dim valor As KeyValuePair(Of Integer, String)

        Try
            dicionarioPDF = Controlador.Imprimir(Me.ObterListaIdsSelecionados())
            For Each valor In dicionarioPDF
                supAbreArquivo(Me, valor.Value)
            Next
        Catch ex As Exception
            supSMsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the checked certificates. One row uses the single-ID overload and a plain success
    ''' message. Several rows use the batch overload with the progress control and show the per-row
    ''' outcome list. Both paths then query again.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim listaIdsCDA As IEnumerable(Of Integer)

        Try
            listaIdsCDA = Me.ObterListaIdsSelecionados()
            Dim quantidadeCDAsSelecionadas = listaIdsCDA.Count()
            If quantidadeCDAsSelecionadas <= 0 Then
                supSMsgBox("Selecione pelo menos uma Certidão de Dívida Ativa.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If quantidadeCDAsSelecionadas = 1 Then
                Controlador.ExcluirCDA(listaIdsCDA.ElementAtOrDefault(0))
                supSMsgBox("Certidão excluída com sucesso.", MsgBoxStyle.Information)
                sbbButtonBar_Consulta()
            Else
                Dim listaRetorno As IEnumerable(Of DTOImportacaoCDA)
                listaRetorno = Controlador.ExcluirCDA(listaIdsCDA, Me.ControleProgresso)
                Dim Consulta As frmImportacaoResultado = New frmImportacaoResultado(listaRetorno)
                Consulta.MdiParent = Nothing
                Consulta.Caption = "Certidão de Dívida Ativa - Exclusão"
                Consulta.ShowDialog()
                sbbButtonBar_Consulta()
            End If
        Catch exEndpoint As EndpointNotFoundException
            supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", MsgBoxStyle.Critical)
        Catch ex As Exception
            supSMsgBox(ex.Message, vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Requires _gridDataCDA to exist, because every call here goes through it. Columns are
    ''' registered by name, then adjusted (width, alignment, visibility, editability), and MontaGrid
    ''' is called last, after all settings are in place.
    ''' </summary>
    Private Sub MontarGrid()
        Me._gridDataCDA.Grid = tgrSelecaoCDA
        Me._gridDataCDA.PermiteExcluirRegistros = False
        Me._gridDataCDA.PermiteInserirRegistros = False
        Me._gridDataCDA.Editavel = True

        ' "SELECIONADO" is the only column made editable below, and ClickOnPoint checks that flag
        ' before toggling.
        _gridDataCDA.AdicionaColuna("SELECIONADO", enuGridColumnType.enuColBoolean, "X")
        _gridDataCDA.AdicionaColuna("ID", enuGridColumnType.enuColLong, "ID")
        _gridDataCDA.AdicionaColuna("SITUACAO", enuGridColumnType.enuColImage, "Situação")
        _gridDataCDA.AdicionaColuna("ANO", enuGridColumnType.enuColLong, "Ano")
        _gridDataCDA.AdicionaColuna("NUMERO", enuGridColumnType.enuColLong, "Nr. Certidão")
        _gridDataCDA.AdicionaColuna("NOME", enuGridColumnType.enuColString, "Proprietário/Razão Social")
        _gridDataCDA.AdicionaColuna("VALOR_TOTAL", enuGridColumnType.enuColCurrency, "Valor")
        _gridDataCDA.AdicionaColuna("DATAATUALIZACAO", enuGridColumnType.enucolDate, "DATAATUALIZACAO")
        _gridDataCDA.AdicionaColuna("XML_CDA", enuGridColumnType.enuColString, "Proprietário/Razão Social")
        _gridDataCDA.AdicionaColuna("INTEGRADO", enuGridColumnType.enuColBoolean, "Integrada")

        '------------------------------------------------------
        ' campo de Selecionado
        Dim colunaSelecionado As clsGridColumn
        colunaSelecionado = Me._gridDataCDA.ColunaPorNome("SELECIONADO")

        With colunaSelecionado
            .Editavel = True
            .Tamanho = 3
        End With

        '------------------------------------------------------
        ' campo Situação
        Dim colunaSituacao As clsGridColumn
        colunaSituacao = Me._gridDataCDA.ColunaPorNome("SITUACAO")

        With colunaSituacao
            .Tamanho = 10
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With
        '------------------------------------------------------
        ' campo de Ano
        Dim colunaAno As clsGridColumn
        colunaAno = Me._gridDataCDA.ColunaPorNome("ANO")

        With colunaAno
            .Tamanho = 8
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With

        '------------------------------------------------------
        ' campo de Numero
        Dim colunaNumero As clsGridColumn
        colunaNumero = Me._gridDataCDA.ColunaPorNome("NUMERO")

        With colunaNumero
            .Tamanho = 14
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With
        '------------------------------------------------------
        ' campo de Nome
        Dim colunaNome As clsGridColumn
        colunaNome = Me._gridDataCDA.ColunaPorNome("NOME")

        With colunaNome
            .Tamanho = 85
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Left
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Left
        End With

        '------------------------------------------------------
        ' campo de ID
        Dim colunaId As clsGridColumn
        ' ID stays hidden but is the value ObterListaIdsSelecionados returns for every checked
        ' row.
        colunaId = Me._gridDataCDA.ColunaPorNome("ID")

        With colunaId
            .Visivel = False
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With
        '------------------------------------------------------
        ' campo de Valor Total
        Dim colunaValorTotal As clsGridColumn
        colunaValorTotal = Me._gridDataCDA.ColunaPorNome("VALOR_TOTAL")

        With colunaValorTotal
            .Tamanho = 15
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With

        'Campo de Data para identificar
        Dim colunaDataAtualizacao As clsGridColumn = Me._gridDataCDA.ColunaPorNome("DATAATUALIZACAO")

        ' DATAATUALIZACAO is hidden but still read by FetchPicture and FetchToolTip to choose the
        ' Normal image.
        With colunaDataAtualizacao
            .Visivel = False
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With

        'Campo de Xml
        Dim colunaXmlCDA As clsGridColumn = Me._gridDataCDA.ColunaPorNome("XML_CDA")

        With colunaXmlCDA
            .Visivel = False
        End With

        '------------------------------------------------------
        ' campo de Integrada
        Dim colunaIntegrada As clsGridColumn = Me._gridDataCDA.ColunaPorNome("INTEGRADO")

        With colunaIntegrada
            .Tamanho = 10
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With

        Me._gridDataCDA.MontaGrid()
    End Sub

    ''' <summary>
    ''' Passing Nothing means "any situation": every checked row's ID is returned.
    ''' </summary>
    Private Overloads Function ObterListaIdsSelecionados() As IEnumerable(Of Integer)
        Return ObterListaIdsSelecionados(Nothing)
    End Function

    ''' <summary>
    ''' Walks all rows and collects the ID of each checked row, optionally only those whose stored
    ''' SITUACAO equals pSituacao. It leaves the shared cursor at EOF. The result is a new List, so
    ''' later grid changes do not alter it.
    ''' </summary>
    Private Overloads Function ObterListaIdsSelecionados(pSituacao As CertidaoDividaAtivaSituacao?) As IEnumerable(Of Integer)
        Dim lista As New List(Of Integer)

        Me._gridDataCDA.Dados.MoveFirst()

        If Not pSituacao.HasValue Then
            While Not Me._gridDataCDA.Dados.EOF
                If Me._gridDataCDA.Dados.FieldByName("SELECIONADO").AsBoolean Then
                    lista.Add(Me._gridDataCDA.Dados.FieldByName("ID").AsInteger)
                End If

                Me._gridDataCDA.Dados.MoveNext()
            End While
        Else

            While Not Me._gridDataCDA.Dados.EOF

                If Me._gridDataCDA.Dados.FieldByName("SELECIONADO").AsBoolean AndAlso Me._gridDataCDA.Dados.FieldByName("SITUACAO").AsInteger = pSituacao Then
                    lista.Add(Me._gridDataCDA.Dados.FieldByName("ID").AsInteger)
                End If

                Me._gridDataCDA.Dados.MoveNext()
            End While
        End If

        Return lista
    End Function


    Private Sub EnviaDadosPeticionamento(pListaIdsCDA As IEnumerable(Of Integer))
        Try
            ' Integration is only recorded after the send returns. If the send throws,
            ' AtualizaCDAIntegrada is skipped.
            Controlador.EnviaDadosPeticionamento(pListaIdsCDA)
            Controlador.AtualizaCDAIntegrada(pListaIdsCDA, True)
            supSMsgBox("Dados enviados com sucesso", MsgBoxStyle.Information)

        Catch ex As Exception
            ' Errors are classified by substrings of the inner exception message: "404", then
            ' "413", then the name-resolution text. Anything else shows the outer message. The
            ' caller queries again whatever the outcome.
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("404") Then
                supSMsgBox("O serviço GARMETIX AR - Integração deve ser inicializado para realizar a importação das Certidões de Dívida Ativa.", MsgBoxStyle.Critical)
            Else
                If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("413") Then
                    supSMsgBox("O serviço GARMETIX AR - Integração sofreu uma sobrecarga de dados. Selecione menos registros para executar a requisição.", MsgBoxStyle.Critical)
                Else
                    If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("O nome remoto não pôde ser resolvido:") Then
                        supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", MsgBoxStyle.Critical)
                    Else
                        supSMsgBox(ex.Message, vbCritical)
                    End If
                End If
            End If
        End Try


    End Sub


    ''' <summary>
    ''' An empty selection stops with a message. Otherwise the batch form opens modeless under the
    ''' same MDI parent, so this form does not wait for it.
    ''' </summary>
    Private Sub GerarProcesso(pListaIdsCDA As IEnumerable(Of Integer))
        If pListaIdsCDA.Count <= 0 Then
            supSMsgBox("É necessário selecionar pelo menos uma Certidão de Dívida Ativa.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim frm As New frmGeracaoProcessosEmLote(pListaIdsCDA)
        frm.MdiParent = Me.MdiParent
        frm.Show(vbModeless, Nothing)
    End Sub

    ''' <summary>
    ''' Updates each checked certificate through the controller and refreshes its linked process:
    ''' cause value, fee and attached PDFs. Per-certificate failures are gathered into a result list
    ''' shown at the end. An error outside the per-process block stops the whole loop and skips the
    ''' result form.
    ''' </summary>
    Private Sub AtualizaCDA()
        Try
            Dim servico As New ProcessoControlador
            Dim listaProcessosBanco As New List(Of DTOProcesso)
            Dim listaProcessos As New List(Of DTOProcesso)
            Dim listaProcessosSincronizar As New List(Of DTOProcesso)
            Dim mensagemErro As String = String.Empty

            Dim bll As New ParametroSAJBLL
            Dim erro As Boolean
            ' erro is filled through the call. A failed parameter check stops before any
            ' certificate is touched.
            Dim isPossuiIntegracao As Boolean = bll.funPossuiIntegracaoTJE(erro)
            bll = Nothing
            If erro Then
                supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", MsgBoxStyle.Critical)
                Return
            End If

            Dim listaIdCDA As IEnumerable(Of Int32) = Me.ObterListaIdsSelecionados()

            If listaIdCDA.Count = 0 Then
                supSMsgBox("É necessário selecionar pelo menos uma Certidão de Dívida Ativa.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Me.ControleProgresso.Informacao = "Atualizando dados dos Processos..."
            ' One progress step per checked ID, matched by the Incrementar call at the end of each
            ' iteration.
            Me.ControleProgresso.ValorMaximo = listaIdCDA.Count()

            Dim resultadoImportacaoCDA As List(Of DTOImportacaoCDA)
            Dim resultadoCDA As IEnumerable(Of CertidaoDividaAtivaContract)
            Dim cdaProcesso As DTOProcesso

            resultadoImportacaoCDA = New List(Of DTOImportacaoCDA)

            For Each idCDA As Int32 In listaIdCDA
                cdaProcesso = Controlador.ObterDadosProcesso(idCDA)

                If cdaProcesso IsNot Nothing Then
                    ' The list is cleared at the end of every iteration, so it holds the process
                    ' of the current certificate at most.
                    listaProcessosBanco.Add(servico.ObterPeloCodigo(cdaProcesso.Codigo))
                End If

                listaProcessos = listaProcessosBanco.Distinct().ToList()

                ' A process keeps its recalculation only if its cause value is 0 or equals the sum
                ' of its certificates' values. Example: 1500 against certificates summing 1500 is
                ' kept, while 1500 against 1200 is dropped. Or evaluates both sides, so the sum is
                ' always computed.
                listaProcessos = listaProcessos.Where(Function(procAntigo) procAntigo.ValorCausa = 0 Or procAntigo.Certidoes.Sum(Function(v) v.Valor) = procAntigo.ValorCausa).Select(Function(procAntigo) procAntigo).ToList()

                Me.ControleProgresso.Informacao = "Atualizando CDA's dos Processos..."

                resultadoCDA = Controlador.AtualizarCDAProcesso(idCDA, Not Me.inicializaCDAPendenteDeAtualizacao)

                ' Only the first returned contract becomes the row of the result list. An empty
                ' result makes First throw, which the outer Catch turns into one message and ends
                ' the loop.
                Dim cdaClienteToDTO = TransformaCDAContractEmDTOImportacaoCDA(resultadoCDA.First())

                Me.ControleProgresso.Informacao = "Atualizando Dados dos Processos..."


                ' Errors in this block become text on the current certificate's result instead of
                ' aborting the loop.
                Try
                    listaProcessosBanco.ForEach(Sub(proc)
                                                    listaProcessos.ForEach(Sub(x)
                                                                               If proc.Codigo = x.Codigo Then
                                                                                   Dim auxCodigo As DTOProcesso = proc
                                                                                   ' The cause value becomes the sum of the values the
                                                                                   ' controller reports for certificates linked to the
                                                                                   ' process. The fee is then derived from ValorCausa,
                                                                                   ' Area and TipoAcao.
                                                                                   auxCodigo.ValorCausa = Me.Controlador.ConsultarValorCDAsVinculadasAoProcesso(proc.Codigo).Sum(Function(y) y.Value)
                                                                                   proc.ValorSucumbenciaCalculado = servico.SucumbenciaPorTipoAcaoEArea(proc.ValorCausa, proc.Area, proc.TipoAcao)
                                                                               End If
                                                                           End Sub)
                                                    ' Runs for every process in the list, including
                                                    ' those the filter above dropped, which are saved
                                                    ' without recalculation.
                                                    servico.AtualizarDadosProcesso(proc, isPossuiIntegracao)
                                                End Sub)

                    listaProcessosBanco.ForEach(Sub(proc)
                                                    ' For each certificate of the process that matches a
                                                    ' returned contract by Ano and Numero, the
                                                    ' contract's PDF is attached as a new process
                                                    ' document. Its description is "CDA_{ano}_{numero}",
                                                    ' for example CDA_2020_15, with the current time and
                                                    ' type Outro.
                                                    proc.Certidoes.SelectMany(Function(cda) resultadoCDA.Where(Function(v) cda.Ano = v.Ano AndAlso cda.Numero = v.Numero)).ToList().ForEach(Sub(certidao)
                                                                                                                                                                                                 Dim pdf As Byte() = resultadoCDA.Where(Function(v) v.Ano = certidao.Ano AndAlso v.Numero = certidao.Numero).FirstOrDefault().Pdf

                                                                                                                                                                                                 If pdf IsNot Nothing Then
                                                                                                                                                                                                     'Adiciona o pdf digitalizado do documento.
                                                                                                                                                                                                     Global.IXRORA.Negocio.DocumentoProcessoServico.Adicionar(New DocumentoProcesso() With {
                                                                                                                                                                                                     .Processo = New Processo With {.Codigo = proc.Codigo},
                                                                                                                                                                                                     .Sequencia = Global.IXRORA.Negocio.DocumentoProcessoServico.ObterProximaSequencia(proc.Codigo),
                                                                                                                                                                                                     .Descricao = String.Format("CDA_{0}_{1}", certidao.Ano, certidao.Numero),
                                                                                                                                                                                                     .Data = Date.Now,
                                                                                                                                                                                                     .TipoDocumento = TipoDocumento.Outro,
                                                                                                                                                                                                     .Documento = pdf
                                                                                                                                                                                                 })

                                                                                                                                                                                                 End If
                                                                                                                                                                                             End Sub)
                                                End Sub)

                Catch ex As Exception
                    ' A newline is added only when text is already present, so earlier error text
                    ' from the contract is kept above this one.
                    cdaClienteToDTO.Excecao += If(String.IsNullOrEmpty(cdaClienteToDTO.Excecao), "", Environment.NewLine)
                    cdaClienteToDTO.Excecao += String.Format("Ocorreu um problema ao atualizar os dados do processo.{0}Detalhes: {1}", Environment.NewLine, ex.Message)
                End Try

                ' Every processed ID adds one result, whether or not the process block failed.
                resultadoImportacaoCDA.Add(cdaClienteToDTO)
                Me.ControleProgresso.Incrementar()

                listaProcessosBanco.Clear()
            Next

            Dim Consulta As frmImportacaoResultado
            Consulta = New frmImportacaoResultado(resultadoImportacaoCDA)

            ' Detached from any parent and shown modally, so the grid is not queried again until
            ' the user closes the results.
            Consulta.Parent = Nothing
            Consulta.MdiParent = Nothing
            Consulta.Caption = "Certidão de Dívida Ativa - Atualização"
            Consulta.ShowDialog()


        Catch ex As Exception
            supSMsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on every exit, including the early returns above. The property creates the
            ' control first if no earlier call did.
            Me.ControleProgresso.Fechar()
        End Try

    End Sub

    ''' <summary>
    ''' Maps each contract field by field into a DTOImportacaoCDA. Any error is rethrown as a plain
    ''' Exception carrying only the original message.
    ''' </summary>
    Private Function TransformaCDAContractEmDTOImportacaoCDA(plista As IEnumerable(Of CertidaoDividaAtivaContract)) As IEnumerable(Of DTOImportacaoCDA)
        Try
            Dim listaDTO As List(Of DTOImportacaoCDA)

            listaDTO = New List(Of DTOImportacaoCDA)
            For Each cda As CertidaoDividaAtivaContract In plista
                listaDTO.Add(New DTOImportacaoCDA() With  _
                             {
                                .Ano = cda.Ano,
                                .Numero = cda.Numero,
                                .Nome = cda.Nome,
                                .ID = cda.ID,
                                .Valor = cda.Valor,
                                .Excecao = cda.Excecao,
                                .Situacao = cda.Situacao
                             })
            Next

            Return listaDTO
        Catch ex As Exception
            Throw New Exception("Ocorreu um problema ao Transformar CDAContratc: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Single-contract form of the same mapping, used by AtualizaCDA for the first returned
    ''' contract.
    ''' </summary>
    Private Function TransformaCDAContractEmDTOImportacaoCDA(pCda As CertidaoDividaAtivaContract) As DTOImportacaoCDA
        Try
            Dim cdaDTO As New DTOImportacaoCDA() With _
                             {
                                .Ano = pCda.Ano,
                                .Numero = pCda.Numero,
                                .Nome = pCda.Nome,
                                .ID = pCda.ID,
                                .Valor = pCda.Valor,
                                .Excecao = pCda.Excecao,
                                .Situacao = pCda.Situacao
                             }


            Return cdaDTO
        Catch ex As Exception
            Throw New Exception("Ocorreu um problema ao Transformar CDAContratc: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Shows the details of the process linked to the newly selected row's year and number. The
    ''' header row 0 is ignored. When no process exists, the panel is reset to its placeholders.
    ''' </summary>
    Private Sub tgrSelecaoCDA_RowChange() Handles tgrSelecaoCDA.RowChange
        Try
            If (tgrSelecaoCDA.RowIndex = 0) Then Exit Sub

            ' Moves the shared cursor to the selected row so the following FieldByName calls read
            ' that row.
            Me._gridDataCDA.Dados.Index = tgrSelecaoCDA.RowIndex

            Dim processoDetalhe = Controlador.ObterDadosProcesso(_gridDataCDA.Dados.FieldByName("Ano").AsShort, _gridDataCDA.Dados.FieldByName("Numero").AsInteger)
            If processoDetalhe Is Nothing Then
                LimpaInformacoesAdicionais()
                Exit Sub
            End If

            fraAdicionaisPeticao.Text = String.Format("Informações Adicionais - CDA: {0}/{1}", _gridDataCDA.Dados.FieldByName("Ano").AsShort, _gridDataCDA.Dados.FieldByName("Numero").AsInteger)

            ' A process code of 0 shows as empty. Blank date, distribution number and attorney
            ' fields show "-", matching LimpaInformacoesAdicionais.
            mskNrProcesso.Text = If(processoDetalhe.Codigo = 0, String.Empty, processoDetalhe.Codigo)
            mskDataDistribuicao.Text = If(processoDetalhe.DataDistribuicao IsNot Nothing, processoDetalhe.DataDistribuicao?.ToShortDateString, "-")
            mskNrDistribuicao.Text = If(String.IsNullOrWhiteSpace(processoDetalhe.NrDistribuicao), "-", processoDetalhe.NrDistribuicao)
            mskNrOABProcurador.Text = If(String.IsNullOrWhiteSpace(processoDetalhe.NumeroOABProcurador), "-", processoDetalhe.NumeroOABProcurador)
            mskNomeProcurador.Text = If(String.IsNullOrWhiteSpace(processoDetalhe.NomeProcurador), "-", processoDetalhe.NomeProcurador)
        Catch ex As Exception
            supSMsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End Try

    End Sub
End Class
