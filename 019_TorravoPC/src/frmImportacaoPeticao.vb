' Filters processes by year, process number, distribution number and distribution date, loads the
' matching ones from a remote service into a checkable grid, and opens a detail dialog for the
' checked IDs. The Leave handlers fill in default range bounds and keep each initial value from
' passing its final value. MontarFiltroConsulta turns whichever fields are filled into the query
' filter. Every grid operation goes through _gridDataPeticao, which the Load handler creates and
' MontarGridSelecao configures before any rows exist. After the dialog closes, the list is
' reloaded with the same filter fields.
Imports LannoLia.modSUSQL
Imports TORRAVO.Utils
Imports IXRORA.Controlador
Imports LannoLia

Partial Class frmImportacaoPeticao

    Private locPrimeiraVez As Short

    ''' <summary>
    ''' Holds the in-memory rows shown in tgrSelecaoPeticao; every helper walks its Dados cursor
    ''' with MoveFirst/MoveNext, so each loop leaves the cursor at EOF.
    ''' </summary>
    Private WithEvents _gridDataPeticao As clsGridData
    Private WithEvents _gridDataPeticoesImportadas As clsGridData
    Private _controleProgresso As TORRAVO.Utils.ControleProgresso

    Private _peticaoControlador As IProcessoControlador

    ''' <summary>
    ''' Created on first access and added to the form's Controls so it can draw over the form;
    ''' SolicitarPeticoes shows it and closes it again in its Finally block.
    ''' </summary>
    Public ReadOnly Property ControleProgresso() As TORRAVO.Utils.ControleProgresso
        Get
            If (_controleProgresso Is Nothing) Then
                _controleProgresso = New TORRAVO.Utils.ControleProgresso()
                Me.Controls.Add(_controleProgresso)
            End If

            Return _controleProgresso
        End Get
    End Property

    ''' <summary>
    ''' Created lazily and then reused for every query made while the form is open.
    ''' </summary>
    Private ReadOnly Property Controlador As IProcessoControlador
        Get
            If (_peticaoControlador Is Nothing) Then
                _peticaoControlador = New ProcessoControlador()
            End If

            Return _peticaoControlador
        End Get
    End Property

    ''' <summary>
    ''' The grid data objects must exist before MontarGridSelecao configures their columns; the
    ''' final Limpa call leaves the filters empty, the grid cleared and Import disabled.
    ''' </summary>
    Private Sub frmImportacaoCDA_Load() Handles MyBase.Load
        _gridDataPeticao = New clsGridData()
        _gridDataPeticoesImportadas = New clsGridData()

        Call MontarGridSelecao()

        Call subPoeHelpContexIdObjetos((Me))

        Call supAtribuiPermissaoBotoes((Me))

        Call supCentralizaForm((Me))

        Call sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Import stays disabled until a query returns rows, so a reset always turns it off; focus
    ''' returns to the initial year.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        sbbButtonBar.ButtonEnabled("Importar") = False
        mskdtAnoInicial.Text = String.Empty
        msknrProcessoInicial.Text = String.Empty

        mskdtAnoFinal.Text = String.Empty
        msknrProcessoFinal.Text = String.Empty

        mskNrDistribuicaoInicial.Text = String.Empty
        mskNrDistribuicaoFinal.Text = String.Empty

        mskdtDistribuicaoInicial.Text = String.Empty
        mskdtDistribuicaoFinal.Text = String.Empty

        tgrSelecaoPeticao.Clear()
        lblTotalizador.Text = "Quantidade: 0"

        Call supVoltaCampo(mskdtAnoInicial)
    End Sub

#Region "Filtro"

    Private Sub mskdtAnoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoInicial.Leave
        Try

            If Not supValidaCampo(mskdtAnoInicial) Then
                Exit Sub
            End If

            ' An empty initial year becomes 1960, the same lower bound the initial distribution
            ' date uses.
            If mskdtAnoInicial.Text = String.Empty Then
                mskdtAnoInicial.Text = "1960"
            End If

            If Not funValidaAno(mskdtAnoInicial.Text) Then
                Call supVoltaCampo(mskdtAnoInicial)
                Exit Sub
            End If

            ' Years are compared as strings, which matches numeric order for four-digit years,
            ' e.g. "1999" < "2005"; on a conflict the initial year is cleared and focus returned
            ' to it.
            If Not String.IsNullOrEmpty(mskdtAnoFinal.Text) AndAlso mskdtAnoFinal.Text < mskdtAnoInicial.Text Then
                Call supSMsgBox("Ano inicial deve ser menor que o ano final.", vbInformation)
                mskdtAnoInicial.Text = String.Empty
                Call supVoltaCampo(mskdtAnoInicial)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub mskdtAnoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoFinal.Leave
        Try
            If Not supValidaCampo(mskdtAnoFinal) Then
                Exit Sub
            End If

            If mskdtAnoFinal.Text = String.Empty Then
                ' An empty final year becomes the server's current year, so an open range ends at
                ' the present.
                mskdtAnoFinal.Text = funRetornaAnoServidor()
            End If


            If Not funValidaAno(mskdtAnoFinal.Text) Then
                Call supVoltaCampo(mskdtAnoFinal)

                Exit Sub
            End If

            If Not String.IsNullOrEmpty(mskdtAnoInicial.Text) AndAlso mskdtAnoFinal.Text < mskdtAnoInicial.Text Then
                Call supSMsgBox("Ano final deve ser maior que o ano inicial.", vbInformation)
                mskdtAnoFinal.Text = String.Empty
                Call supVoltaCampo(mskdtAnoFinal)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub msknrCertidaoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrProcessoInicial.Leave
        Try
            If Not supValidaCampo(msknrProcessoInicial) Then
                Exit Sub
            End If

            ' When a number was typed but supCampoPreenchido rejects the initial year, the handler
            ' stops here without defaulting the number.
            If Not String.IsNullOrEmpty(msknrProcessoInicial.Text) AndAlso Not supCampoPreenchido(mskdtAnoInicial) Then
                Exit Sub
            End If


            ' An empty initial number becomes 1, the lowest bound of the range.
            If String.IsNullOrEmpty(msknrProcessoInicial.Text) Then
                msknrProcessoInicial.Text = "1"
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub msknrCertidaoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrProcessoFinal.Leave
        Try
            If Not supValidaCampo(msknrProcessoFinal) Then
                Exit Sub
            End If

            If Not String.IsNullOrEmpty(msknrProcessoFinal.Text) AndAlso Not supCampoPreenchido(mskdtAnoFinal) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(msknrProcessoFinal.Text) Then
                ' An empty final number becomes 999999999 as the upper bound; it still fits the
                ' Int32 conversion in MontarFiltroConsulta.
                msknrProcessoFinal.Text = "999999999"
                Exit Sub
            End If

            ' Numbers are compared only when the final year is not after the initial one; e.g.
            ' 2020/5 to 2021/3 passes because the years differ, while 2020/5 to 2020/3 is
            ' rejected.
            If mskdtAnoFinal.Text <= mskdtAnoInicial.Text AndAlso Val(msknrProcessoFinal.Text) < Val(msknrProcessoInicial.Text) Then
                Call supSMsgBox("Certidão final menor que inicial.", vbInformation)
                Call supVoltaCampo(msknrProcessoFinal)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A click on the header cell of column 1 sets every row to one value: rows all unchecked
    ''' become all checked, while mixed or all checked become all unchecked. E.g. [true,false] gives
    ''' all false and [false,false] gives all true. An empty grid gives False and the loop does
    ''' nothing.
    ''' </summary>
    Private Sub tgrSelecaoPeticao_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles tgrSelecaoPeticao.ClickOnPoint
        Try
            If Col = 1 AndAlso Row = 0 AndAlso _gridDataPeticao.ColunaPorNome("SELECIONADO").Editavel Then
                Dim parChecked As Boolean
                If funVerificaMarcacao(False) Then
                    If funVerificaMarcacao(True) Then
                        parChecked = False
                    Else
                        parChecked = True
                    End If
                Else
                    parChecked = False
                End If
                _gridDataPeticao.Dados.MoveFirst()
                While Not _gridDataPeticao.Dados.EOF
                    _gridDataPeticao.Dados.FieldByName("SELECIONADO").Value = parChecked
                    _gridDataPeticao.Dados.MoveNext()
                End While
                _gridDataPeticao.Atualiza()
            End If
        Catch ex As Exception
            ' The mouse pointer is restored before the error box so it is not left in a busy
            ' state.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#Region "Botões da Toolbar"

    ''' <summary>
    ''' Dispatches the toolbar's custom buttons by name; other event names are ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Select Case parEvento
            Case "Solicita"
                SolicitarPeticoes()

            Case "Importar"
                ImportarPeticoes()

        End Select
    End Sub

#End Region

#End Region

#Region "Consulta"

    ''' <summary>
    ''' Only filled fields are set, and empty ones keep the DTO defaults. Years go to Int16 and
    ''' process numbers to Int32. Dates are parsed with the current culture. A conversion failure
    ''' surfaces through SolicitarPeticoes' general Catch as a message.
    ''' </summary>
    Private Function MontarFiltroConsulta() As DTOFiltroImportacaoProcesso
        Dim filtro As New DTOFiltroImportacaoProcesso

        If Not String.IsNullOrEmpty(mskdtAnoInicial.Text) Then
            filtro.AnoProcessoInicial = Convert.ToInt16(mskdtAnoInicial.Text)
        End If

        If Not String.IsNullOrEmpty(mskdtAnoFinal.Text) Then
            filtro.AnoProcessoFinal = Convert.ToInt16(mskdtAnoFinal.Text)
        End If

        If Not String.IsNullOrEmpty(msknrProcessoInicial.Text) Then
            filtro.NumeroProcessoInicial = Convert.ToInt32(msknrProcessoInicial.Text)
        End If

        If Not String.IsNullOrEmpty(msknrProcessoFinal.Text) Then
            filtro.NumeroProcessoFinal = Convert.ToInt32(msknrProcessoFinal.Text)
        End If

        If Not String.IsNullOrEmpty(mskNrDistribuicaoInicial.Text) Then
            filtro.NumeroDistribuicaoInicial = mskNrDistribuicaoInicial.Text
        End If

        If Not String.IsNullOrEmpty(mskNrDistribuicaoFinal.Text) Then
            filtro.NumeroDistribuicaoFinal = mskNrDistribuicaoFinal.Text
        End If

        If Not String.IsNullOrEmpty(mskdtDistribuicaoInicial.Text) Then
            filtro.DataDistribuicaoInicial = Convert.ToDateTime(mskdtDistribuicaoInicial.Text)
        End If

        If Not String.IsNullOrEmpty(mskdtDistribuicaoFinal.Text) Then
            filtro.DataDistribuicaoFinal = Convert.ToDateTime(mskdtDistribuicaoFinal.Text)
        End If


        Return filtro
    End Function

    Private Sub mskdtDistribuicaoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtDistribuicaoInicial.Leave
        Try
            If Not supValidaCampo(mskdtDistribuicaoInicial) Then
                Exit Sub
            End If

            ' Val reads only the leading digits, so an empty field gives 0 and counts as unfilled,
            ' while "01/01/1960" gives 1; an unfilled initial date becomes 01/01/1960.
            If Val(mskdtDistribuicaoInicial.Text) = 0 Then
                mskdtDistribuicaoInicial.Text = "01/01/1960"
                Exit Sub
            End If

            If Not supValidaData(mskdtDistribuicaoInicial, "") Then
                Call supVoltaCampo(mskdtDistribuicaoInicial)
                Exit Sub
            End If

            ' The dates are compared only when the final date is filled, using the same Val test;
            ' on a conflict focus returns to the initial date.
            If Val(mskdtDistribuicaoFinal.Text) > 0 AndAlso Convert.ToDateTime(mskdtDistribuicaoFinal.Text) < Convert.ToDateTime(mskdtDistribuicaoInicial.Text) Then
                Call supSMsgBox(String.Format("Data Inicial ({0}) não pode ser maior que Data Final ({1}).", mskdtDistribuicaoInicial.FormattedText, mskdtDistribuicaoFinal.FormattedText), vbExclamation)
                Call supVoltaCampo(mskdtDistribuicaoInicial)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub mskdtDistribuicaoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtDistribuicaoFinal.Leave
        Try
            If Not supValidaCampo(mskdtDistribuicaoFinal) Then
                Exit Sub
            End If

            If Val(mskdtDistribuicaoFinal.Text) = 0 Then
                ' An unfilled final date becomes 31 December of the server's current year, written
                ' day first like the initial default.
                mskdtDistribuicaoFinal.Text = String.Format("31/12/{0}", funRetornaAnoServidor())
                Exit Sub
            End If


            If Not supValidaData(mskdtDistribuicaoFinal, "") Then
                Call supVoltaCampo(mskdtDistribuicaoFinal)
                Exit Sub
            End If

            ' The same comparison as in the initial-date handler, seen from the other field.
            If Val(mskdtDistribuicaoInicial.Text) > 0 AndAlso Convert.ToDateTime(mskdtDistribuicaoFinal.Text) < Convert.ToDateTime(mskdtDistribuicaoInicial.Text) Then
                Call supSMsgBox(String.Format("Data Final ({0}) não pode ser menor que Data Inicial ({1}).", mskdtDistribuicaoFinal.FormattedText, mskdtDistribuicaoInicial.FormattedText), vbExclamation)
                Call supVoltaCampo(mskdtDistribuicaoFinal)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "[ Funções auxiliares ]"

    ''' <summary>
    ''' Returns the hidden ID of each checked row in grid order; an empty grid or no checks gives an
    ''' empty list, which ImportarPeticoes rejects.
    ''' </summary>
    Private Function ObterIdsSelecionados() As IList(Of Integer)
        Dim idsProcessos As New List(Of Integer)
        _gridDataPeticao.Dados.MoveFirst()
        While Not _gridDataPeticao.Dados.EOF

            If _gridDataPeticao.Dados.FieldByName("SELECIONADO").AsBoolean Then
                idsProcessos.Add(Convert.ToInt32(_gridDataPeticao.Dados.FieldByName("ID").Value))
            End If
            _gridDataPeticao.Dados.MoveNext()
        End While

        Return idsProcessos
    End Function

    Private Sub atualizaTotal()
        ' Counts every loaded row, checked or not, and groups digits with the current culture's
        ' separators.
        lblTotalizador.Text = String.Format("Quantidade: {0}", String.Format("{0: #,###,##0}", _gridDataPeticao.Dados.Count))
    End Sub

    ''' <summary>
    ''' Returns True at the first row whose check equals parChecked, and False for an empty grid.
    ''' </summary>
    Private Function funVerificaMarcacao(ByVal parChecked As Boolean) As Boolean
        _gridDataPeticao.Dados.MoveFirst()
        While Not _gridDataPeticao.Dados.EOF
            If _gridDataPeticao.Dados.FieldByName("SELECIONADO").AsBoolean = parChecked Then
                Return True
            End If
            _gridDataPeticao.Dados.MoveNext()
        End While

        Return False
    End Function

#End Region

#Region "Montagem das Grids"

    ''' <summary>
    ''' Rows can be neither inserted nor deleted by the user, and only the check column is set
    ''' editable, so the loaded data stays as the service returned it apart from the checks.
    ''' </summary>
    Private Sub MontarGridSelecao()
        _gridDataPeticao.Grid = tgrSelecaoPeticao
        _gridDataPeticao.PermiteExcluirRegistros = False
        _gridDataPeticao.PermiteInserirRegistros = False
        _gridDataPeticao.Editavel = True

        'Definição das colunas
        _gridDataPeticao.AdicionaColuna("SELECIONADO", enuGridColumnType.enuColBoolean, "X")
        _gridDataPeticao.AdicionaColuna("ANO", enuGridColumnType.enuColLong, "Ano")
        _gridDataPeticao.AdicionaColuna("NUMERO", enuGridColumnType.enuColLong, "Nr. Processo")
        _gridDataPeticao.AdicionaColuna("NUMERO_DISTRIBUICAO", enuGridColumnType.enuColString, "Nr. Distribuição")
        _gridDataPeticao.AdicionaColuna("DATA_DISTRIBUICAO", enuGridColumnType.enucolDate, "Data Distribuição")
        ' The ID column is hidden, yet ObterIdsSelecionados reads it to build the list passed to
        ' the detail dialog.
        _gridDataPeticao.AdicionaColuna("ID", enuGridColumnType.enuColLong, "ID")

        Dim locTab As clsGridColumn
        With _gridDataPeticao
            locTab = .ColunaPorNome("SELECIONADO")
            With locTab
                .Editavel = True
                .Tamanho = 3
            End With

            locTab = .ColunaPorNome("ANO")
            With locTab
                .Tamanho = 6
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With

            locTab = .ColunaPorNome("NUMERO")

            With locTab
                .Tamanho = 13
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With

            locTab = .ColunaPorNome("NUMERO_DISTRIBUICAO")

            With locTab
                .Tamanho = 60
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Left
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Left
            End With

            locTab = .ColunaPorNome("DATA_DISTRIBUICAO")

            With locTab
                .Tamanho = 12
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
            End With

            locTab = .ColunaPorNome("ID")

            With locTab
                .Visivel = False
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With
        End With
        _gridDataPeticao.MontaGrid()
    End Sub

#End Region

#Region "Importar"

    ''' <summary>
    ''' The form is disabled while the dialog runs and is re-enabled in Finally on every path. An
    ''' empty selection is raised as an exception only so the general Catch shows its message.
    ''' </summary>
    Private Sub ImportarPeticoes()
        Try
            Me.Enabled = False

            Dim idsSelecionados As IList(Of Integer) = ObterIdsSelecionados()

            If Not idsSelecionados.Any() Then
                Throw New Exception("Selecione pelo menos um Processo para importar.")
            End If

            Dim formPeticaoDetalhes As New frmImportacaoPeticaoDetalhes(idsSelecionados)
            ' The dialog is detached from any MDI parent before ShowDialog, because a modal form
            ' cannot be an MDI child.
            formPeticaoDetalhes.MdiParent = Nothing
            formPeticaoDetalhes.ShowDialog()
            formPeticaoDetalhes.Dispose()

            ' Reloads with the current filter fields after the dialog closes.
            SolicitarPeticoes()
        Catch argEx As System.ServiceModel.EndpointNotFoundException
            ' Raised when the service endpoint cannot be reached or is not configured.
            Call supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", vbCritical + vbOKOnly)
        Catch ex As Exception
            ' If a global transaction is still open after a failure, it is rolled back so later
            ' work does not run inside it.
            If (glbInTransacao) Then
                Call supRollback()
            End If

            Call supSMsgBox(ex.Message, vbCritical + vbOKOnly)
        Finally
            Me.Enabled = True
        End Try
    End Sub

#End Region

#Region "Solicitar"

    ''' <summary>
    ''' The grid and its dataset are emptied first, so a failed query leaves an empty list rather
    ''' than stale rows.
    ''' </summary>
    Private Sub SolicitarPeticoes()
        Try
            tgrSelecaoPeticao.Clear()
            _gridDataPeticao.Dados.DeleteAll()

            ControleProgresso.TipoControle = TipoControleProgresso.Texto
            ControleProgresso.Informacao = "Carregando lista de processos do GARMETIX AR..."
            ControleProgresso.Show()

            ' The filter is built from the fields as they are at call time, including any defaults
            ' the Leave handlers filled in.
            Dim listaPeticoes As IList(Of DTOProcesso) = Controlador.ConsultarPeticoesAR(MontarFiltroConsulta())
            If listaPeticoes.Any() Then
                For Each peticao As DTOProcesso In listaPeticoes
                    With _gridDataPeticao.Dados
                        .Insert()
                        .FieldByName("SELECIONADO").AsBoolean = False
                        .FieldByName("ID").AsInteger = peticao.ID
                        ' The year shown comes from the inclusion date, not the distribution date;
                        ' e.g. an inclusion on 10/03/2019 shows 2019.
                        .FieldByName("ANO").AsInteger = peticao.DataInclusao.Year
                        .FieldByName("NUMERO").AsInteger = peticao.Codigo
                        .FieldByName("NUMERO_DISTRIBUICAO").AsString = peticao.NrDistribuicao
                        .FieldByName("DATA_DISTRIBUICAO").AsDate = Convert.ToDateTime(peticao.DataDistribuicao)
                    End With
                Next

                sbbButtonBar.ButtonEnabled("Importar") = True
                _gridDataPeticao.Atualiza()
                ' Row selection starts at the first loaded row.
                _gridDataPeticao.Grid.RowIndex = 1
                Call atualizaTotal()
            Else
                ' With no rows, Import stays off and the counter is reset by hand, because
                ' atualizaTotal is not called on this path.
                sbbButtonBar.ButtonEnabled("Importar") = False
                lblTotalizador.Text = "Quantidade: 0"
                Call supSMsgBox("Nenhum registro encontrado.", vbExclamation)
            End If

            ControleProgresso.Fechar()
        Catch argEx As System.ServiceModel.EndpointNotFoundException
            sbbButtonBar.ButtonEnabled("Importar") = False
            Call supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", vbCritical + vbOKOnly)
        Catch ex As Exception
            sbbButtonBar.ButtonEnabled("Importar") = False
            ' An inner error whose message contains "404" is reported as the service not having
            ' been started; any other error shows its own message.
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("404") Then
                Call supSMsgBox("O serviço GARMETIX AR - Integração deve ser inicializado para realizar a importação das Certidões de Dívida Ativa.", vbCritical + vbOKOnly)
            Else
                Call supSMsgBox(ex.Message, vbCritical + vbOKOnly)
            End If
        Finally
            ' Runs on every path, so the progress display never stays open after a failed query.
            ControleProgresso.Fechar()
        End Try
    End Sub

#End Region

End Class
