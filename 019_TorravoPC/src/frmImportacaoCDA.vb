' Lets the user search the remote AR integration service for certificates of active debt, pick
' some in a grid and import them, then optionally start batch process generation for the ones that
' imported cleanly. Leave handlers on the filter fields fill blanks with defaults and check that
' each start value does not exceed its end value. "Solicita" builds a filter DTO and fills
' _gridDataCDA from the controller's result, and only then enables "Grava". "Grava" sends the
' checked IDs back through the same controller, shows the outcome and reloads the list. The grid's
' column names are shared by the loader, the selection reader, the header toggle and the
' totalizer.
Imports LannoLia
Imports TORRAVO.Utils
Imports PC

''' <summary>
''' Formulário para importação de CDAs do serviço GARMETIX AR – Integração
''' </summary>
''' <remarks></remarks>
Public Class frmImportacaoCDA

#Region " ATRIBUTOS "
    ''' <summary>
    ''' Dataset plus grid binding for the selectable certificates. The Load handler replaces this
    ''' instance before MontarGridSelecao configures it, so column setup always runs on the new
    ''' object.
    ''' </summary>
    Private WithEvents _gridDataCDA As New clsGridData
    Private WithEvents _gridDataCDAsImportadas As New clsGridData
    Private locPrimeiraVez As Short

    ''' <summary>
    ''' Created on first use of the ControleProgresso property. Both handlers call Fechar in
    ''' Finally, so the control exists once either one has run, even after an early exit.
    ''' </summary>
    Private _controleProgresso As ControleProgresso
    Private _certidaoDividaAtivaControlador As Controlador.ICertidaoDividaAtivaControlador


#End Region

#Region " PROPRIEDADES "
    ''' <summary>
    ''' Blank text reads as 0. Any other text goes through Convert.ToDecimal with the current
    ''' culture, so non-numeric text raises an exception here.
    ''' </summary>
    Private ReadOnly Property ValorMinimo() As Decimal
        Get
            If Not String.IsNullOrEmpty(mskValorMinimo.Text) Then
                Return Convert.ToDecimal(mskValorMinimo.Text)
            Else
                Return 0
            End If
        End Get
    End Property

    Private ReadOnly Property ValorMaximo() As Decimal
        Get
            If Not String.IsNullOrEmpty(mskValorMaximo.Text) Then
                Return Convert.ToDecimal(mskValorMaximo.Text)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lazy: the first access creates the progress control and adds it to this form's Controls, and
    ''' later calls reuse it.
    ''' </summary>
    Public ReadOnly Property ControleProgresso As ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New ControleProgresso()
                Me.Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one controller, which is then shared by the load ("Solicita") and import
    ''' ("Grava") paths.
    ''' </summary>
    Private ReadOnly Property Controlador As Controlador.ICertidaoDividaAtivaControlador
        Get
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New Controlador.CertidaoDividaAtivaControlador()
            End If
            Return _certidaoDividaAtivaControlador
        End Get
    End Property

#End Region

#Region " EVENTOS "
    ' Load do Formulário.
    Private Sub frmImportacaoCDA_Load() Handles MyBase.Load

        ' Cria os grids de exibição das Certidões.
        _gridDataCDA = New LannoLia.clsGridData
        ' The grids must exist before MontarGridSelecao binds columns to them. The clear handler
        ' runs last so the form opens with empty filters and "Grava" disabled.
        _gridDataCDAsImportadas = New LannoLia.clsGridData

        ' Monta o grid das Certidões de Dívida Ativa.
        MontarGridSelecao()

        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        supCentralizaForm(Me)
        sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' "Grava" stays disabled until a successful "Solicita" refills the grid, so clearing never
    ''' leaves stale rows importable.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        sbbButtonBar.ButtonEnabled("Grava") = False
        mskdtAnoInicial.Text = String.Empty
        msknrCertidaoInicial.Text = String.Empty
        mskdtAnoFinal.Text = String.Empty
        msknrCertidaoFinal.Text = String.Empty
        mskValorMinimo.Text = String.Empty
        mskValorMaximo.Text = String.Empty
        mskDtEmissaoIni.Text = String.Empty
        mskDtEmissaoFin.Text = String.Empty
        tgrSelecaoCDA.Clear()
        lblTotalizador.Text = "Quantidade: 0          Valor Total: 0,00"

        supVoltaCampo(mskdtAnoInicial)
    End Sub

    ''' <summary>
    ''' An empty start year becomes 1960, the same default "Solicita" uses. Years are compared as
    ''' strings, which orders four-digit years correctly: start "2010" against end "2005" gives
    ''' "2005" &lt; "2010", so the message is shown and the start year is cleared.
    ''' </summary>
    Private Sub mskdtAnoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoInicial.Leave
        Try
            If Not supValidaCampo(mskdtAnoInicial) Then Exit Sub

            If mskdtAnoInicial.Text = String.Empty Then mskdtAnoInicial.Text = "1960"

            If Not funValidaAno(mskdtAnoInicial.Text) Then
                supVoltaCampo(mskdtAnoInicial)
            ElseIf mskdtAnoFinal.Text <> String.Empty AndAlso mskdtAnoFinal.Text < mskdtAnoInicial.Text Then
                supSMsgBox("Ano inicial deve ser menor que o ano final.", vbExclamation)
                mskdtAnoInicial.Text = String.Empty
                supVoltaCampo(mskdtAnoInicial)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' An empty end year becomes the server's current year. The comparison is the same string
    ''' comparison as in the start-year handler.
    ''' </summary>
    Private Sub mskdtAnoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoFinal.Leave
        Try
            If Not supValidaCampo(mskdtAnoFinal) Then Exit Sub

            If mskdtAnoFinal.Text = String.Empty Then mskdtAnoFinal.Text = funRetornaAnoServidor()

            If Not funValidaAno(mskdtAnoFinal.Text) Then
                supVoltaCampo(mskdtAnoFinal)
            ElseIf mskdtAnoInicial.Text <> String.Empty AndAlso mskdtAnoFinal.Text < mskdtAnoInicial.Text Then
                supSMsgBox("Ano final deve ser maior que o ano inicial.", vbExclamation)
                mskdtAnoFinal.Text = String.Empty
                supVoltaCampo(mskdtAnoFinal)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' If a number was typed while the start year is not filled, the handler leaves without
    ''' defaulting. A blank number becomes "1".
    ''' </summary>
    Private Sub msknrCertidaoInicial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrCertidaoInicial.Leave
        Try
            If Not supValidaCampo(msknrCertidaoInicial) Then Exit Sub

            If msknrCertidaoInicial.Text <> String.Empty AndAlso Not supCampoPreenchido(mskdtAnoInicial) Then Exit Sub

            If msknrCertidaoInicial.Text = String.Empty Then msknrCertidaoInicial.Text = "1"

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' A blank end number becomes 999999999, the upper default also used by "Solicita". Numbers are
    ''' compared only when the end year is not after the start year. With years 2020/2020, start 50
    ''' and end 10 is rejected, but 2019/500 to 2020/10 is accepted because the year already orders
    ''' the range.
    ''' </summary>
    Private Sub msknrCertidaoFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles msknrCertidaoFinal.Leave
        Try
            If Not supValidaCampo(msknrCertidaoFinal) Then Exit Sub

            If msknrCertidaoFinal.Text <> String.Empty AndAlso Not supCampoPreenchido(mskdtAnoFinal) Then Exit Sub

            If msknrCertidaoFinal.Text = String.Empty Then
                msknrCertidaoFinal.Text = "999999999"
            ElseIf mskdtAnoFinal.Text <= mskdtAnoInicial.Text AndAlso Val(msknrCertidaoFinal.Text) < Val(msknrCertidaoInicial.Text) Then
                supSMsgBox("Certidão final menor que inicial.", vbExclamation)
                supVoltaCampo(msknrCertidaoFinal)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A blank minimum becomes "0" and skips the comparison. If minimum exceeds a filled maximum,
    ''' focus is sent to the maximum field.
    ''' </summary>
    Private Sub mskValorMinimo_Leave(sender As Object, e As EventArgs) Handles mskValorMinimo.Leave
        If Not supValidaCampo(mskValorMinimo) Then Exit Sub

        If mskValorMinimo.Text = String.Empty Then
            mskValorMinimo.Text = "0"
            Exit Sub
        End If

        If Not ValidaValorMinimoMaiorQueValorMaximo() Then
            supVoltaCampo(mskValorMaximo)
        End If

    End Sub
    ''' <summary>
    ''' Exits unless the minimum is already filled. A blank maximum becomes 9999999, which matches
    ''' the "Solicita" default. On a conflict, focus returns to the minimum field.
    ''' </summary>
    Private Sub mskValorMaximo_Leave(sender As Object, e As EventArgs) Handles mskValorMaximo.Leave
        If Not supValidaCampo(mskValorMaximo) OrElse Not supNumericoPreenchido(mskValorMinimo, True) Then Exit Sub

        If mskValorMaximo.Text = String.Empty Then
            Me.mskValorMaximo.Text = "9999999"
            Exit Sub
        End If

        If Not ValidaValorMinimoMaiorQueValorMaximo() Then
            supVoltaCampo(mskValorMinimo)
        End If
    End Sub

    ''' <summary>
    ''' A click on row 0 of column 1 toggles all check marks at once. Every row is checked only when
    ''' no row is checked yet. Any other state, whether mixed, all checked or empty, clears every
    ''' row. With three rows and one checked, all three end up unchecked.
    ''' </summary>
    Private Sub tgrSelecaoCDA_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles tgrSelecaoCDA.ClickOnPoint
        Try
            Dim check As Boolean
            Select Case Col
                Case 1 'Caso seja o grid de seleção e no cabeçalho
                    If Row = 0 Then
                        If _gridDataCDA.ColunaPorNome("SELECIONADO").Editavel Then

                            ' The first call asks whether any row is unchecked, and the second
                            ' asks whether any row is checked.
                            If funVerificaMarcacao(False) Then
                                If funVerificaMarcacao(True) Then
                                    check = False
                                Else
                                    check = True
                                End If
                            Else : check = False
                            End If

                            Me._gridDataCDA.Dados.MoveFirst()
                            Do While Me._gridDataCDA.Dados.EOF = False
                                _gridDataCDA.Dados.FieldByName("SELECIONADO").Value = check
                                Me._gridDataCDA.Dados.MoveNext()
                            Loop

                            ' Redraws the grid so it shows the new values written to the dataset.
                            Me._gridDataCDA.Atualiza()
                        End If
                    End If
                Case Else
            End Select
        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Only the "Solicita" event is handled. It empties the grid and dataset, shows an endless
    ''' progress indicator, queries the service and repopulates the grid.
    ''' </summary>
    Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Select Case parEvento
            Case "Solicita"
                Try
                    tgrSelecaoCDA.Clear()
                    _gridDataCDA.Dados.DeleteAll()

                    ControleProgresso.TipoControle = TipoControleProgresso.Infinito
                    ControleProgresso.Informacao = "Carregando lista de Certidões de Dívida Ativa..."

                    Dim filtrosCertidaoDividaAtiva = New Controlador.DTOFiltroImportacaoCDA()
                    With filtrosCertidaoDividaAtiva
                        ' por padrão, os valores da escala de data são de 1960 até o ano atual do servidor
                        .AnoInicial = If(String.IsNullOrWhiteSpace(mskdtAnoInicial.Text), 1960, Convert.ToInt16(mskdtAnoInicial.Text))
                        .NumeroInicial = If(String.IsNullOrWhiteSpace(msknrCertidaoInicial.Text), 1, Convert.ToInt32(msknrCertidaoInicial.Text))
                        .AnoFinal = If(String.IsNullOrWhiteSpace(mskdtAnoFinal.Text), CShort(supRetornaDataServidor().Year), Convert.ToInt16(mskdtAnoFinal.Text))
                        .NumeroFinal = If(String.IsNullOrWhiteSpace(msknrCertidaoFinal.Text), 999999999, Convert.ToInt32(msknrCertidaoFinal.Text))
                        .ValorMinimo = If(String.IsNullOrWhiteSpace(mskValorMinimo.Text), 0, Convert.ToDecimal(mskValorMinimo.Text))
                        .ValorMaximo = If(String.IsNullOrWhiteSpace(mskValorMaximo.Text), 9999999, Convert.ToDecimal(mskValorMaximo.Text))
                        .DataGeracaoInicial = If(String.IsNullOrWhiteSpace(mskDtEmissaoIni.Text), New DateTime(1960, 1, 1), Convert.ToDateTime(mskDtEmissaoIni.Text))
                        .DataGeracaoFinal = If(String.IsNullOrWhiteSpace(mskDtEmissaoFin.Text), supRetornaDataServidor, Convert.ToDateTime(mskDtEmissaoFin.Text))
                    End With

                    ' The controller call that contacts the service. Its exceptions go to the
                    ' handlers below.
                    Dim certidoesAR As IEnumerable(Of Controlador.DTOImportacaoCDA) = Controlador.SolicitaCertidoesDoAR(filtrosCertidaoDividaAtiva)

                    'Alimentando o grid de seleção com os dados vindos do serviço do AR
                    For Each cda As Controlador.DTOImportacaoCDA In certidoesAR
                        With _gridDataCDA.Dados
                            .Insert()
                            ' Every loaded row starts unchecked. ID is stored in a hidden column
                            ' so the import can send it back.
                            .FieldByName("SELECIONADO").AsBoolean = False
                            .FieldByName("ANO").AsInteger = cda.Ano
                            .FieldByName("NUMERO").AsInteger = cda.Numero
                            .FieldByName("NOME").AsString = cda.Nome
                            .FieldByName("VALOR_TOTAL").AsCurrency = cda.Valor
                            .FieldByName("ID").AsInteger = cda.ID
                        End With
                    Next

                    ' Importing becomes possible only after the load loop finishes without an
                    ' exception.
                    sbbButtonBar.ButtonEnabled("Grava") = True

                    _gridDataCDA.Atualiza()
                    _gridDataCDA.Grid.RowIndex = 1
                    ' Recomputes the quantity and total label from the freshly loaded rows.
                    atualizaTotal()

                Catch ex As ServiceModel.EndpointNotFoundException
                    sbbButtonBar.ButtonEnabled("Grava") = False
                    supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", vbCritical)
                Catch ex As Exception
                    sbbButtonBar.ButtonEnabled("Grava") = False
                    If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("404") Then
                        supSMsgBox("O serviço GARMETIX AR - Integração deve ser inicializado para realizar a importação das Certidões de Dívida Ativa.", vbCritical)
                    Else
                        supSMsgBox(ex.Message, vbCritical)
                    End If
                Finally
                    ControleProgresso.Fechar()
                End Try

        End Select
    End Sub
    ''' <summary>
    ''' Val returns 0 for an empty mask, so a blank start date becomes 01/01/1960 without further
    ''' checks. The range is compared only when the end date parses to a non-zero leading number.
    ''' </summary>
    Private Sub mskDtEmissaoIni_Leave(sender As Object, e As EventArgs) Handles mskDtEmissaoIni.Leave
        Try
            If Not supValidaCampo(mskDtEmissaoIni) Then Exit Sub

            If Val(mskDtEmissaoIni.Text) = 0 Then
                mskDtEmissaoIni.Text = "01/01/1960"
                Exit Sub
            End If

            If Not supValidaData(mskDtEmissaoIni, "") Then
                supVoltaCampo(mskDtEmissaoIni)
            ElseIf Val(mskDtEmissaoFin.Text) > 0 AndAlso VBLibrary.VB6Methods.CDate6(mskDtEmissaoFin.Text) < VBLibrary.VB6Methods.CDate6(mskDtEmissaoIni.Text) Then
                supSMsgBox("Data Inicial (" & mskDtEmissaoIni.FormattedText & ") não pode ser maior que Data Final (" & mskDtEmissaoFin.FormattedText & ").", vbExclamation)
                supVoltaCampo(mskDtEmissaoIni)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' A blank end date becomes 31/12 of the server's year. Note that "Solicita" uses the full
    ''' server date instead when the field is blank.
    ''' </summary>
    Private Sub mskDtEmissaoFin_Leave(sender As Object, e As EventArgs) Handles mskDtEmissaoFin.Leave
        Try
            If Not supValidaCampo(mskDtEmissaoFin) Then Exit Sub

            If Val(mskDtEmissaoFin.Text) = 0 Then
                mskDtEmissaoFin.Text = "31/12/" & funRetornaAnoServidor()
                Exit Sub
            End If

            If Not supValidaData(mskDtEmissaoFin, "") Then
                supVoltaCampo(mskDtEmissaoFin)
            ElseIf Val(mskDtEmissaoIni.Text) > 0 AndAlso VBLibrary.VB6Methods.CDate6(mskDtEmissaoFin.Text) < VBLibrary.VB6Methods.CDate6(mskDtEmissaoIni.Text) Then
                supSMsgBox("Data Final (" & mskDtEmissaoFin.FormattedText & ") não pode ser menor que Data Inicial (" & mskDtEmissaoIni.FormattedText & ").", vbExclamation)
                supVoltaCampo(mskDtEmissaoFin)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks permission for this menu item and the pressed button first. An empty selection raises
    ''' an exception that the generic handler shows as a message box.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Try
            If Not supVerificaAutorizacao(mdiPrincipal.mnuImportacaoCDA, sbbButtonBar.ActiveButton.Name) Then
                Exit Sub
            End If

            Dim idsSelecionados = ObterListaIdsSelecionados()
            If idsSelecionados.Count <= 0 Then
                Throw New Exception("Selecione pelo menos uma Certidão de Dívida Ativa.")
            End If

            ' Passes the progress control so the controller can report import progress. The result
            ' holds one entry per certificate, with Excecao set on failures.
            Dim certidoesImportadas = Controlador.ImportarCertidoesDoAR(idsSelecionados, ControleProgresso)

            ' Exibe resultado da importação
            Dim frmResultado = New frmImportacaoResultado(certidoesImportadas)
            ' Modal, so the batch prompt appears only after the user closes the result window.
            frmResultado.ShowDialog()
            frmResultado.Dispose()

            ' Seleciona as CDAs que foram importadas com sucesso (sem exceção)
            Dim idsImportado = certidoesImportadas.Where(Function(x) String.IsNullOrWhiteSpace(x.Excecao)).Select(Function(x) x.ID).ToList()

            ' Para as CDAs importadas, gerar o processo em lote se o usuário assim desejar...
            If idsImportado.Count > 0 AndAlso supFMsgBox("Deseja gerar lote de processos para as Certidões de Dívida Ativa Importadas?", vbYesNo Or vbQuestion, vbNo) = vbYes Then
                ' Only IDs with blank Excecao reach the batch form. The prompt defaults to No.
                Dim frmGeracaoProcessosLote = New frmGeracaoProcessosEmLote(idsImportado)

                ' The parent is copied and MdiParent cleared before ShowDialog, since a form
                ' opened modally cannot also be an MDI child.
                frmGeracaoProcessosLote.Parent = Me.Parent
                frmGeracaoProcessosLote.MdiParent = Nothing
                frmGeracaoProcessosLote.ShowDialog()
            End If

            ' Reloads the list with the current filters. This also drops every check mark and
            ' closes the progress control once more through its own Finally.
            sbbButtonBar_OutrosEventos("Solicita")
        Catch ex As ServiceModel.EndpointNotFoundException
            sbbButtonBar.ButtonEnabled("Grava") = False
            supSMsgBox("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", vbCritical)
        Catch ex As Exception
            ' Rolls back only when the global transaction flag says a transaction is open.
            If glbInTransacao Then supRollback()
            supSMsgBox(ex.Message, vbCritical)
        Finally
            ControleProgresso.Fechar()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the whole dataset from the first row and returns the IDs of checked rows in grid
    ''' order. It leaves the cursor at EOF.
    ''' </summary>
    Private Function ObterListaIdsSelecionados() As IEnumerable(Of Int32)
        Dim lista As List(Of Int32) = New List(Of Int32)()

        _gridDataCDA.Dados.MoveFirst()
        While Not _gridDataCDA.Dados.EOF
            If _gridDataCDA.Dados.FieldByName("SELECIONADO").AsBoolean Then
                lista.Add(Convert.ToInt32(_gridDataCDA.Dados.FieldByName("ID").Value))
            End If

            _gridDataCDA.Dados.MoveNext()
        End While

        Return lista
    End Function

#End Region

#Region " PROCEDIMENTOS PRIVADOS "

    ' Atualiza o totalizador do grid de certidões do AR.
    Private Sub atualizaTotal()
        ' Walks the dataset once to sum VALOR_TOTAL. Count is taken from the dataset. Both formats
        ' start with a literal space and use the current culture's separators.
        Dim totalGeral As Decimal

        ' Somando o total da grid geral
        _gridDataCDA.Dados.MoveFirst()
        While Not _gridDataCDA.Dados.EOF
            totalGeral += CDec(_gridDataCDA.Dados.FieldByName("VALOR_TOTAL").AsCurrency)
            _gridDataCDA.Dados.MoveNext()
        End While

        Me.lblTotalizador.Text = String.Format("Quantidade: {0}          Valor Total: {1}",
                                               String.Format("{0: #,###,##0}", _gridDataCDA.Dados.Count),
                                               String.Format("{0: #,###,###,##0.00}", totalGeral))
    End Sub

    ''' <summary>
    ''' Despite its name, this returns True when the values are acceptable. It returns False only
    ''' when the maximum is filled and the minimum is greater than it.
    ''' </summary>
    Private Function ValidaValorMinimoMaiorQueValorMaximo() As Boolean
        If Not String.IsNullOrWhiteSpace(mskValorMaximo.Text) AndAlso ValorMinimo > ValorMaximo Then
            supSMsgBox("Valor Máximo deve ser maior que Valor Mínimo.", vbExclamation)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True at the first row whose check mark equals parChecked, leaving the cursor on that
    ''' row. An empty dataset returns False.
    ''' </summary>
    Private Function funVerificaMarcacao(ByVal parChecked As Boolean) As Boolean
        funVerificaMarcacao = False
        Me._gridDataCDA.Dados.MoveFirst()
        Do While Me._gridDataCDA.Dados.EOF = False
            If Me._gridDataCDA.Dados.FieldByName("SELECIONADO").AsBoolean = parChecked Then
                funVerificaMarcacao = True
                Exit Do
            End If
            Me._gridDataCDA.Dados.MoveNext()
        Loop

    End Function
    ' Monta o grid de seleção de CDA's
    Private Sub MontarGridSelecao()

        ' No rows can be added or removed by the user. Only SELECIONADO is marked editable at
        ' column level, so the check mark is the only thing the user changes.
        _gridDataCDA.Grid = tgrSelecaoCDA
        _gridDataCDA.PermiteExcluirRegistros = False
        _gridDataCDA.PermiteInserirRegistros = False
        _gridDataCDA.Editavel = True

        ' These field names are read by the loader, the header toggle, ObterListaIdsSelecionados
        ' and atualizaTotal, so renaming one requires changing all of them.
        _gridDataCDA.AdicionaColuna("SELECIONADO", LannoLia.enuGridColumnType.enuColBoolean, "X")
        _gridDataCDA.AdicionaColuna("ANO", LannoLia.enuGridColumnType.enuColLong, "Ano")
        _gridDataCDA.AdicionaColuna("NUMERO", LannoLia.enuGridColumnType.enuColLong, "Nr. Certidão")
        _gridDataCDA.AdicionaColuna("NOME", LannoLia.enuGridColumnType.enuColString, "Proprietário/Razão Social")
        _gridDataCDA.AdicionaColuna("VALOR_TOTAL", LannoLia.enuGridColumnType.enuColCurrency, "Valor")
        _gridDataCDA.AdicionaColuna("ID", LannoLia.enuGridColumnType.enuColLong, "ID")

        With _gridDataCDA.ColunaPorNome("SELECIONADO")
            .Editavel = True
            .Tamanho = 3
        End With
        With _gridDataCDA.ColunaPorNome("ANO")
            .Tamanho = 6
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With
        With _gridDataCDA.ColunaPorNome("NUMERO")
            .Tamanho = 13
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With
        With _gridDataCDA.ColunaPorNome("NOME")
            .Tamanho = 60
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Left
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Left
        End With
        With _gridDataCDA.ColunaPorNome("VALOR_TOTAL")
            .Tamanho = 12
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With
        With _gridDataCDA.ColunaPorNome("ID")
            .Visivel = False 'Essa coluna é o ID da CDA, ela fica oculta no grid
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With

        ' Builds the grid only after every column's size, alignment and visibility are set.
        _gridDataCDA.MontaGrid()
    End Sub
#End Region

End Class
