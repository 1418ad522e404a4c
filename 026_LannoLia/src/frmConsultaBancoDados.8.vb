' Drives the condition rows and column display of a database query form. Each condition row's
' value editor is set up from the selected column's type, the current row is highlighted, and the
' edited value is normalised and stored in glfCondicoes. zzzReapresenta copies those rows into the
' current query, recompiles its SQL, and reapplies saved column properties from glfPropriedades to
' the grid. These routines share the form-level state glfConsulta, glfConsultaAtual,
' glfLinhaAtual, glfLinhaTopo and glfEstadoPropriedade. Errors in each routine go to supTrataErro,
' and the routine stops only when that call returns True.
Imports PrilaLio
Imports VBLibrary

Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

    Private Sub zzzPoeFiguraTipoCampo(parIndex As Short)

        Try
            ' The column is found through the ItemData of the selected item in the row's field
            ' combo, so a row with no selection (ListIndex -1) cannot be resolved and goes to the
            ' error handler.
            With glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(parIndex).ItemData(cmbNomeCampo(parIndex).ListIndex))
                Select Case .TipoCampo
                    ' The four integer-like types share one icon, right alignment and digit-only
                    ' entry, and differ only in the mask set below.
                    Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suGUID

                        imgTipoCampo(parIndex).Picture = imlTiposCamposDisponiveis.ListImages(2).ExtractIcon
                        mskValor(parIndex).DataType = BravoVexDataType.suFixedLengthNumberCharacterOnly
                        mskValor(parIndex).Alignment = BravoVexAlignment.bravoVexRightAlignment

                        ' Integer columns get four digit positions and Long, Single and GUID
                        ' columns get nine, so for example 123 fits an Integer field and 123456789
                        ' fits a Long field.
                        Select Case glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(parIndex).ItemData(cmbNomeCampo(parIndex).ListIndex)).TipoCampo
                            Case suTipoColunaConsulta.suCurrency
                            Case suTipoColunaConsulta.suLong, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suGUID
                                mskValor(parIndex).Mask = "########0"
                            Case suTipoColunaConsulta.suInteger
                                mskValor(parIndex).Mask = "###0"
                        End Select

                    ' Dates are entered through a day/month/year mask, and
                    ' zzzPreencheCampoCondicao later checks the result with supValidaData.
                    Case suTipoColunaConsulta.suDate

                        imgTipoCampo(parIndex).Picture = imlTiposCamposDisponiveis.ListImages(4).ExtractIcon
                        mskValor(parIndex).DataType = BravoVexDataType.suDate
                        mskValor(parIndex).Alignment = BravoVexAlignment.bravoVexRightAlignment
                        mskValor(parIndex).Mask = "DD/MM/YYYY"

                    ' Currency allows up to fourteen integer digits and always two decimals.
                    Case suTipoColunaConsulta.suCurrency

                        imgTipoCampo(parIndex).Picture = imlTiposCamposDisponiveis.ListImages(3).ExtractIcon
                        mskValor(parIndex).DataType = BravoVexDataType.suFixedLengthNumberCharacterOnly
                        mskValor(parIndex).Alignment = BravoVexAlignment.bravoVexRightAlignment
                        mskValor(parIndex).Mask = "#############0.00"

                    ' Double values are typed as free characters limited to 16, with no digit
                    ' mask.
                    Case suTipoColunaConsulta.suDouble

                        imgTipoCampo(parIndex).Picture = imlTiposCamposDisponiveis.ListImages(5).ExtractIcon
                        mskValor(parIndex).DataType = BravoVexDataType.suCharacter
                        mskValor(parIndex).Alignment = BravoVexAlignment.bravoVexRightAlignment
                        mskValor(parIndex).MaxLength = 16

                    ' Text-like columns clear the mask so any characters are accepted, and are the
                    ' only type aligned left.
                    Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo

                        imgTipoCampo(parIndex).Picture = imlTiposCamposDisponiveis.ListImages(1).ExtractIcon
                        mskValor(parIndex).DataType = BravoVexDataType.suCharacter
                        mskValor(parIndex).Alignment = BravoVexAlignment.bravoVexLeftAlignment
                        mskValor(parIndex).Mask = ""

                End Select
            End With

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Sub zzzPosicionaLinhaBotao()

        Try
            ' The grid row number is turned into an on-screen slot: with glfLinhaAtual 12 and
            ' glfLinhaTopo 10 the slot is 12 - 10 + 1 = 3. Labels get the Info colour and editable
            ' controls the Window colour.
            lblFundo(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Info
            cmbAgrupamento(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Window
            lblParentesesAntes(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Info
            cmbNomeCampo(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Window
            cmbCondicao(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Window
            mskValor(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Window
            lblParentesesDepois(glfLinhaAtual - glfLinhaTopo + 1).BackColor = SystemColors.Info

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Sub zzzPreencheCampoCondicao(parIndex As Short)

        Dim dtaDate As Date

        Try
            ' A current row beyond the end of glfCondicoes has no slot to store into, so nothing
            ' is written.
            If glfLinhaAtual > VB6ArrayMethods.UBound6(glfCondicoes, 1) Then Exit Sub

            Select Case mskValor(parIndex).DataType
                Case BravoVexDataType.suFixedLengthNumberCharacterOnly
                    ' An empty numeric field is turned into "0", so the stored value is never
                    ' blank for numeric columns.
                    If mskValor(parIndex).FormattedText = "" Then mskValor(parIndex).Text = "0"
                Case BravoVexDataType.suDate
                    ' An empty date defaults to today. An invalid date is also reset to today, but
                    ' then the routine exits before storing, so the row keeps its previous value.
                    If mskValor(parIndex).Text = "" Then mskValor(parIndex).Text = Today
                    If Not supValidaData(mskValor(parIndex), dtaDate) Then
                        mskValor(parIndex).Text = Today
                        Exit Sub
                    End If
            End Select

            ' The stored value is the control's Text, not its FormattedText.
            glfCondicoes(glfLinhaAtual).Valor = mskValor(parIndex).Text

            ' When saved properties are in use, any edit marks the current query's properties as
            ' changed and enables the save button, which is found by its caption.
            If glfEstadoPropriedade.UtilizaPropriedade Then
                glfPropriedades(glfConsultaAtual, 1).Alterado = True
                sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
            End If

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same date defaulting and validation as zzzPreencheCampoCondicao to the
    ''' quick-search field, but stores nothing.
    ''' </summary>
    Private Sub zzzPreencheCampoPesquisaRapida()

        Dim dtaDate As Date

        Try
            Select Case mskValorPesquisaRapida.DataType
                Case BravoVexDataType.suDate
                    If mskValorPesquisaRapida.Text = "" Then mskValorPesquisaRapida.Text = Today
                    If Not supValidaData(mskValorPesquisaRapida, dtaDate) Then mskValorPesquisaRapida.Text = Today
            End Select

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Function zzzReapresenta() As Boolean

        Try
            supMouseHourglass()

            Dim intLinha As Short

            ' The current query's conditions are replaced by a new collection, so rows removed on
            ' screen do not survive the rebuild.
            glfConsulta.Condicoes(glfConsultaAtual) = New ConsultaBDCondicoes

            ' Rows run from 1 to the upper bound, and only rows whose grouping is non-blank after
            ' trimming are added, so blank rows are skipped.
            For intLinha = 1 To VB6ArrayMethods.UBound6(glfCondicoes, 1)
                If Trim(glfCondicoes(intLinha).Agrupamento) <> "" Then _
                    glfConsulta.Condicoes(glfConsultaAtual).Adiciona(glfCondicoes(intLinha).NomeCampo, _
                                                                     glfCondicoes(intLinha).Valor, _
                                                                     glfCondicoes(intLinha).Agrupamento, _
                                                                     glfCondicoes(intLinha).Condicao, _
                                                                     glfCondicoes(intLinha).ParentesesAntes, _
                                                                     glfCondicoes(intLinha).ParentesesDepois)
            Next

            ' If the SQL does not compile, the cursor is restored and False is returned before the
            ' query list is touched.
            If Not glfConsulta.CompilaSQL(glfConsultaAtual) Then
                supMouseDefault()
                zzzReapresenta = False
                Exit Function
            End If

            ' Clearing the selection and then setting it means the assignment counts as a change
            ' even when the same query was already selected. The list index is one less than
            ' glfConsultaAtual.
            cmbConsultas.ListIndex = -1
            cmbConsultas.ListIndex = glfConsultaAtual - 1

            ' The warning appears only on tab 1 and only when the compiled query reports a missing
            ' condition or value. The function still returns True.
            If stbConsulta.Tab = 1 And glfConsulta.ConsultaExtensa(glfConsultaAtual) Then _
                VB6Methods.MsgBox6("A consulta não foi realizada porque uma condição não foi informada ou está sem valor.", MsgBoxStyle.Exclamation, "Mensagem de advertência")

            ' Marks are cleared only when more than one query exists and saved properties are in
            ' use.
            If glfConsulta.NumeroConsultas > 1 And glfEstadoPropriedade.UtilizaPropriedade Then _
                zzzLimpaMarcacoes()

            ' Saved column settings are reapplied only once they have been loaded, because the
            ' grid was just repopulated.
            If glfEstadoPropriedade.UtilizaPropriedade And glfEstadoPropriedade.PropriedadeCarregada Then
                zzzRemontaPropriedades()
            End If

            zzzReapresenta = True

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop
            zzzReapresenta = False

        End Try

    End Function

    ''' <summary>
    ''' Reapplies stored layout to every grid column, from 1 to the second-dimension bound of
    ''' glfPropriedades, for the current query. A blank property leaves that column setting as it
    ''' is.
    ''' </summary>
    Private Sub zzzRemontaPropriedades()

        Try
            Dim intColuna As Short

            For intColuna = 1 To VB6ArrayMethods.UBound6(glfPropriedades, 2)
                With trgConsulta

                    If glfPropriedades(glfConsultaAtual, intColuna).OrdemColunas <> "" Then
                        ' Column order is stored as text, so "3" goes through Decimal to Short 3.
                        .ColumnOrder(intColuna) = CShort(CDec(glfPropriedades(glfConsultaAtual, intColuna).OrdemColunas))
                    End If

                    'alinhamento
                    If glfPropriedades(glfConsultaAtual, intColuna).Alinhamento <> "" Then
                        ' Alignment codes are C for centre, D for right and E for left. Any other
                        ' non-blank code is ignored.
                        If glfPropriedades(glfConsultaAtual, intColuna).Alinhamento = "C" Then
                            .ColumnAlign(intColuna) = SUGridAlignment.suCenter
                        ElseIf glfPropriedades(glfConsultaAtual, intColuna).Alinhamento = "D" Then
                            .ColumnAlign(intColuna) = SUGridAlignment.suRight
                        ElseIf glfPropriedades(glfConsultaAtual, intColuna).Alinhamento = "E" Then
                            .ColumnAlign(intColuna) = SUGridAlignment.suLeft
                        End If
                    End If

                    'cor do texto
                    If glfPropriedades(glfConsultaAtual, intColuna).CorFonte <> "" Then _
                        .ColumnForeColor(intColuna) = VB6Support.FromOleColor6(CDec(glfPropriedades(glfConsultaAtual, intColuna).CorFonte))

                    'cor de fundo
                    If glfPropriedades(glfConsultaAtual, intColuna).CorFundo <> "" Then _
                        .ColumnBackColor(intColuna) = VB6Support.FromOleColor6(CDec(glfPropriedades(glfConsultaAtual, intColuna).CorFundo))
                    'visibilidade
                    If glfPropriedades(glfConsultaAtual, intColuna).ColunaVisivel <> "" Then _
                        .ColumnVisible(intColuna) = (glfPropriedades(glfConsultaAtual, intColuna).ColunaVisivel = "T")
                    'reclassificação
                    If glfPropriedades(glfConsultaAtual, intColuna).Classificacao <> "" Then
                        ' Sorting reuses the handler for menu item 1 after making this column the
                        ' current one, so it depends on ColumnIndex being set first.
                        .ColumnIndex = intColuna
                        panMenu_Click(1)
                    End If
                End With
            Next

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Returns the requested stored property of one column as text. The function returns Nothing
    ''' when the query index is past the first dimension or the property kind matches none of the
    ''' branches.
    ''' </summary>
    Private Function zzzRetornaValorPropriedade(parConsulta As Short, parColuna As Short, parPropriedade As enuPropriedade) As String

        Try
            ' Only the query index is checked against the bounds. An out-of-range column raises an
            ' error and goes to the handler.
            If parConsulta > VB6ArrayMethods.UBound6(glfPropriedades, 1) Then Exit Function

            If parPropriedade = enuPropriedade.suAlinhamento Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).Alinhamento

            ElseIf parPropriedade = enuPropriedade.suColunaVisivel Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).ColunaVisivel

            ElseIf parPropriedade = enuPropriedade.suCorFonte Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).CorFonte

            ElseIf parPropriedade = enuPropriedade.suCorFundo Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).CorFundo

            ElseIf parPropriedade = enuPropriedade.suOrdemColunas Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).OrdemColunas

            ElseIf parPropriedade = enuPropriedade.suClassificacao Then
                zzzRetornaValorPropriedade = glfPropriedades(parConsulta, parColuna).Classificacao
            End If

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Function

    ''' <summary>
    ''' Turns a file-open error code into a result: zero gives True, and any other value shows the
    ''' save-failure message and gives False.
    ''' </summary>
    Private Function zzzTestaAberturaArquivo(parErro As Integer) As Boolean

        Try
            If parErro <> 0 Then
                glbGenericas.EmiteMensagem("Não foi possível efetuar o salvamento do arquivo. Verifique se ele já não está aberto ou se você tem permissão de gravação para esta pasta.", MsgBoxStyle.Exclamation)
                zzzTestaAberturaArquivo = False
            Else
                Return True
            End If

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop
            zzzTestaAberturaArquivo = False

        End Try

    End Function

    ''' <summary>
    ''' The constructor builds the designer controls and then groups the numbered controls into
    ''' control arrays. ObjectIsInitializing is set during that setup and cleared afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        MyBase.ObjectIsInitializing = True

        InitializeComponent()

        Me.panCor = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.panCor_000, Me.panCor_001, Me.panCor_002, Me.panCor_003, Me.panCor_004, Me.panCor_005, Me.panCor_006, Me.panCor_007, Me.panCor_008, Me.panCor_009, Me.panCor_010, Me.panCor_011, Me.panCor_012, Me.panCor_013, Me.panCor_023, Me.panCor_015)
        Me.panMenu = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.panMenu_008, Me.panMenu_007, Me.panMenu_006, Me.panMenu_005, Me.panMenu_004, Me.panMenu_003, Me.panMenu_002, Me.panMenu_001, Me.panMenu_000, Me.panMenu_009, Me.panMenu_010)
        Me.panMenuLinha = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.panMenuLinha_000, Me.panMenuLinha_001, Me.panMenuLinha_002, Me.panMenuLinha_003)
        Me.cmbAgrupamento = New VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)(Me.cmbAgrupamento_010, Me.cmbAgrupamento_009, Me.cmbAgrupamento_008, Me.cmbAgrupamento_007, Me.cmbAgrupamento_006, Me.cmbAgrupamento_005, Me.cmbAgrupamento_004, Me.cmbAgrupamento_003, Me.cmbAgrupamento_002, Me.cmbAgrupamento_001)
        Me.mskValor = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(Me.mskValor_001, Me.mskValor_002, Me.mskValor_003, Me.mskValor_004, Me.mskValor_005, Me.mskValor_006, Me.mskValor_007, Me.mskValor_008, Me.mskValor_009, Me.mskValor_010)
        Me.cmbNomeCampo = New VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)(Me.cmbNomeCampo_010, Me.cmbNomeCampo_009, Me.cmbNomeCampo_008, Me.cmbNomeCampo_007, Me.cmbNomeCampo_006, Me.cmbNomeCampo_005, Me.cmbNomeCampo_004, Me.cmbNomeCampo_003, Me.cmbNomeCampo_002, Me.cmbNomeCampo_001)
        Me.cmbCondicao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)(Me.cmbCondicao_010, Me.cmbCondicao_009, Me.cmbCondicao_008, Me.cmbCondicao_007, Me.cmbCondicao_001, Me.cmbCondicao_002, Me.cmbCondicao_003, Me.cmbCondicao_004, Me.cmbCondicao_005, Me.cmbCondicao_006)
        Me.imgTipoCampo = New VBLibrary.VB6ControlArray(Of PrilaLio.SUImage)(Me.imgTipoCampo_010, Me.imgTipoCampo_009, Me.imgTipoCampo_008, Me.imgTipoCampo_007, Me.imgTipoCampo_006, Me.imgTipoCampo_005, Me.imgTipoCampo_004, Me.imgTipoCampo_003, Me.imgTipoCampo_002, Me.imgTipoCampo_001)
        Me.lblParentesesDepois = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.lblParentesesDepois_010, Me.lblParentesesDepois_009, Me.lblParentesesDepois_008, Me.lblParentesesDepois_006, Me.lblParentesesDepois_007, Me.lblParentesesDepois_005, Me.lblParentesesDepois_004, Me.lblParentesesDepois_003, Me.lblParentesesDepois_002, Me.lblParentesesDepois_001)
        Me.lblParentesesAntes = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.lblParentesesAntes_010, Me.lblParentesesAntes_009, Me.lblParentesesAntes_008, Me.lblParentesesAntes_007, Me.lblParentesesAntes_006, Me.lblParentesesAntes_005, Me.lblParentesesAntes_004, Me.lblParentesesAntes_003, Me.lblParentesesAntes_002, Me.lblParentesesAntes_001)
        Me.lblFundo = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(Me.lblFundo_010, Me.lblFundo_009, Me.lblFundo_008, Me.lblFundo_007, Me.lblFundo_001, Me.lblFundo_002, Me.lblFundo_003, Me.lblFundo_004, Me.lblFundo_005, Me.lblFundo_006)
        Me.imgBotoes = New VBLibrary.VB6ControlArray(Of PrilaLio.SUImage)(Me.imgBotoes_001, Me.imgBotoes_002, Me.imgBotoes_003, Me.imgBotoes_004, Me.imgBotoes_005, Me.imgBotoes_006)

        MyBase.ObjectIsInitializing = False

    End Sub


    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
