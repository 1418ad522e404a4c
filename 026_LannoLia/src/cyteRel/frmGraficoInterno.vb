' Shows a chart built from a clsGraficoInterno object, with a list view of its values, a toolbar
' of 14 chart-style buttons and a legend checkbox. Toolbar clicks write a new style into the
' shared graph object, and the legend checkbox moves label text between the axis and the legend.
' Shift plus an arrow key moves the pressed toolbar button. The side panels collapse on
' double-click and reopen on mouse down, and each change calls Form_Resize to redo the layout.
' Printing writes the list view as padded text columns and can add a square JPEG snapshot of the
' chart sized to the paper.
Option Explicit On

Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports VBLibrary
Imports VBLibrary.VB6Methods

Namespace cyteRel
Friend Class frmGraficoInterno
    ''' <summary>
    ''' Graph object used for legend texts and style changes; it is stored only by the constructor
    ''' below, and the handlers use it without checking for Nothing.
    ''' </summary>
    Private glfGrafico As clsGraficoInterno

    ''' <summary>
    ''' Runs the parameterless constructor first, then keeps the graph object for later handler
    ''' calls.
    ''' </summary>
    Public Sub New(ByVal parGrafico As clsGraficoInterno)
        Me.New()

        glfGrafico = parGrafico
    End Sub

    ''' <summary>
    ''' Shown modally, so this call returns only after the window is closed.
    ''' </summary>
    Public Sub MostraJanela()
        Me.DrawMode = VBRUN.DrawModeConstants.vbNotMergePen

        Me.Show(VBRUN.FormShowConstants.vbModal, Nothing)
    End Sub

    ''' <summary>
    ''' Ignores the grayed state. With one data set, the legend shows each point's label text and
    ''' the axis keeps only Y labels. With several sets, legend texts come from RetornaLegenda and
    ''' are copied into the list view headers. Setting DrawMode to gphDraw at the end redraws the
    ''' graph.
    ''' </summary>
    Private Sub chkLegenda_Click() Handles chkLegenda.Click
        Dim nrLinha As Short
        Dim nrColuna As Short

        If chkLegenda.Value <> vbGrayed Then
            If grpPadrao.NumSets = 1 AndAlso chkLegenda.Value = vbChecked Then
                ' Buttons 11, 13 and 14 map to the area, line and polar-line styles in
                ' tlbTipoGrafico_ButtonClick; for a single set, checking the legend is refused
                ' under these styles and the box is cleared.
                If tlbTipoGrafico.Buttons(11).Value = MSComctlLib.ValueConstants.tbrPressed OrElse _
                    tlbTipoGrafico.Buttons(13).Value = MSComctlLib.ValueConstants.tbrPressed OrElse _
                    tlbTipoGrafico.Buttons(14).Value = MSComctlLib.ValueConstants.tbrPressed Then

                    chkLegenda.Value = vbUnchecked

                    Exit Sub
                End If
            End If

            If grpPadrao.NumSets = 1 Then
                If chkLegenda.Value = vbChecked Then
                    grpPadrao.Labels = GraphLib.LabelsConstants.gphYAxisLabelsOnly
                    'Mostra todas as legendas do eixo dos X no rotulo

                    For nrColuna = 1 To grpPadrao.NumPoints
                        ' ThisPoint selects the point that the following LabelText read and
                        ' LegendText write refer to, so each point's axis label becomes its legend
                        ' entry.
                        grpPadrao.ThisPoint = nrColuna
                        grpPadrao.LegendText = grpPadrao.LabelText
                    Next nrColuna
                    'Move todas as legendas do eixo dos X para o rotulo
                Else
                    grpPadrao.Labels = GraphLib.LabelsConstants.gphOn
                    'Mostra todas as legendas do eixo dos X no rotulo

                    grpPadrao.DataReset = GraphLib.DataResetConstants.gphLegendText
                    'Apaga das legendas do eixo dos X
                End If
            Else
                grpPadrao.Labels = GraphLib.LabelsConstants.gphOn
                'Mostra todas as legendas do eixo dos X no rotulo

                If chkLegenda.Value = vbChecked Then
                    For nrLinha = 1 To grpPadrao.NumSets
                        grpPadrao.ThisSet = nrLinha
                        grpPadrao.LegendText = glfGrafico.RetornaLegenda(nrLinha)
                        'Move as legendas do eixo dos X para o rotulo
                    Next nrLinha
                Else
                    grpPadrao.DataReset = GraphLib.DataResetConstants.gphLegendText
                    'Apaga das legendas do eixo dos X

                End If

                For nrLinha = 1 To grpPadrao.NumSets
                    grpPadrao.ThisSet = nrLinha
                    ' The header index is shifted by one because column 1 holds the row labels;
                    ' for example, set 2 names header 3.
                    lvwDados.ColumnHeaders(nrLinha + 1).Text = glfGrafico.RetornaLegenda(nrLinha)
                Next nrLinha
            End If

            grpPadrao.DrawMode = GraphLib.DrawModeConstants.gphDraw
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Shift alone is held (Shift = 1); any other key falls through the Select with
    ''' the flag False, so the loop runs once. Down and Up step two buttons, and Left and Right step
    ''' one, wrapping between 1 and 14. When the target button is disabled, the loop moves past it
    ''' and tries again.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles MyBase.KeyDown
        Dim nrNovoBotao As Integer
        Dim nrBotao As Integer
        Dim flgMudouFoco As Boolean
        Dim nrBotaoAtivo As Integer

        If Shift = 1 Then
            ' Takes the first pressed button; if none is pressed, nrBotaoAtivo stays 0, so Right
            ' gives button 1 and Left gives 14.
            For nrBotao = 1 To 14
                If tlbTipoGrafico.Buttons(nrBotao).Value = MSComctlLib.ValueConstants.tbrPressed Then
                    nrBotaoAtivo = nrBotao
                    Exit For
                End If
            Next nrBotao
            'Pega o numero do botao origem

            Do
                ' The loop repeats only when a pass skipped a disabled button, so the flag must be
                ' cleared on every pass.
                flgMudouFoco = False
                'Reinicia controle de primeira tabulacao

                Select Case KeyCode
                    Case vbKeyDown
                        'Seta para baixo dispara primeira tabulacao

                        If nrBotaoAtivo < 13 Then
                            nrNovoBotao = nrBotaoAtivo + 2
                        Else
                            ' Wraps from the bottom pair to the top pair: 13 goes to 1 and 14 goes
                            ' to 2.
                            nrNovoBotao = nrBotaoAtivo - 12
                        End If
                        'Calcula novo botao de checagem

                        If tlbTipoGrafico.Buttons(nrNovoBotao).Enabled Then
                            tlbTipoGrafico.Buttons(nrNovoBotao).Value = MSComctlLib.ValueConstants.tbrPressed
                            'Muda para o proximo botao, que esta' habilitado
                        Else
                            ' Advances the origin past the disabled button so the next pass
                            ' computes from it. From 5, if 7 is disabled the next target is 9.
                            ' From 13, if 1 is disabled the origin becomes 15 and 15 - 12 gives 3.
                            nrBotaoAtivo = nrBotaoAtivo + 2
                            flgMudouFoco = True
                            'Muda para o proximo botao, nao e' possivel fazer o click pois o botao esta' desabilitado
                        End If
                    Case vbKeyUp
                        'Seta para cima dispara primeira tabulacao

                        If nrBotaoAtivo > 2 Then
                            nrNovoBotao = nrBotaoAtivo - 2
                        Else
                            ' Wraps from the top pair to the bottom pair: 2 goes to 14 and 1 goes
                            ' to 13.
                            nrNovoBotao = 12 + nrBotaoAtivo
                        End If
                        'Calcula novo botao de checagem

                        If tlbTipoGrafico.Buttons(nrNovoBotao).Enabled Then
                            tlbTipoGrafico.Buttons(nrNovoBotao).Value = MSComctlLib.ValueConstants.tbrPressed
                            'Muda para o proximo botao, que esta' habilitado
                        Else
                            nrBotaoAtivo = nrBotaoAtivo - 2
                            flgMudouFoco = True
                            'Muda para o proximo botao, nao e' possivel fazer o click pois o botao esta' desabilitado
                        End If
                    Case vbKeyLeft
                        'Seta para esquerda dispara primeira tabulacao

                        If nrBotaoAtivo > 1 Then
                            nrNovoBotao = nrBotaoAtivo - 1
                        Else
                            nrNovoBotao = 14
                        End If
                        'Calcula novo botao de checagem

                        If tlbTipoGrafico.Buttons(nrNovoBotao).Enabled Then
                            tlbTipoGrafico.Buttons(nrNovoBotao).Value = MSComctlLib.ValueConstants.tbrPressed
                            'Muda para o proximo botao, que esta' habilitado
                        Else
                            nrBotaoAtivo = nrBotaoAtivo - 1
                            flgMudouFoco = True
                            'Muda para o proximo botao, nao e' possivel fazer o click pois o botao esta' desabilitado
                        End If
                    Case vbKeyRight
                        'Seta para direita dispara primeira tabulacao

                        If nrBotaoAtivo < 14 Then
                            nrNovoBotao = nrBotaoAtivo + 1
                        Else
                            nrNovoBotao = 1
                        End If
                        'Calcula novo botao de checagem

                        If tlbTipoGrafico.Buttons(nrNovoBotao).Enabled Then
                            tlbTipoGrafico.Buttons(nrNovoBotao).Value = MSComctlLib.ValueConstants.tbrPressed
                            'Muda para o proximo botao, que esta' habilitado
                        Else
                            nrBotaoAtivo = nrBotaoAtivo + 1
                            flgMudouFoco = True
                            'Muda para o proximo botao, nao e' possivel fazer o click pois o botao esta' desabilitado
                        End If
                End Select
            Loop While flgMudouFoco
        End If
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        sbbBotoes.CenterForm()

        ' An X-axis interval of 1 makes the axis step one category at a time.
        grpPadrao_Control.ChartAreas.Item("ChartArea1").AxisX.Interval = 1
    End Sub

    Private Sub Form_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles MyBase.MouseMove
        ' Puts back the default pointer after the panel MouseMove handlers have shown the resize
        ' pointer.
        Me.MousePointer = vbDefault
    End Sub

    ''' <summary>
    ''' Enforces a minimum size of 5715 high and 7995 wide, checking height first, and lays out
    ''' controls only when both are met. Example: ScaleWidth 9000 with the style panel at 1335 and
    ''' the values panel visible at 2175 gives a chart width of 9000 - 1335 - 2175 - 195 = 5295. On
    ''' Error Resume Next skips any assignment that fails.
    ''' </summary>
    Private Sub Form_Resize() Handles MyBase.Resize
        On Error Resume Next

        If Me.Height < 5715 Then
            Me.Height = 5715
        Else
            If Me.Width < 7995 Then
                Me.Width = 7995
            Else
                With grpPadrao
                    .Visible = True

                    .Left = panEstilo.Left + panEstilo.Width + 45

                    .Width = Me.ScaleWidth - panEstilo.Width - IIf(panValores.Visible, panValores.Width, 0) - 195
                    .Height = Me.ScaleHeight - sbbBotoes.Height - 90

                    .Width = Me.ScaleWidth - panEstilo.Width - IIf(panValores.Visible, panValores.Width, 0) - 195
                    .Height = Me.ScaleHeight - sbbBotoes.Height - 90
                End With

                With panValores
                    .Height = Me.ScaleHeight - sbbBotoes.Height - 90
                    .Left = grpPadrao.Left + grpPadrao.Width + 30
                End With

                ' The list view is 605 shorter than its panel, leaving room below it for the hide
                ' strip and the two print checkboxes, which sit 1115 and 875 above the panel
                ' bottom.
                lvwDados.Height = panValores.Height - 605

                panEscondeValores.Top = lvwDados.Top + lvwDados.Height + 30

                chkImprimirGrafico.Top = panValores.Top + panValores.Height - 1115
                chkImprimirDados.Top = panValores.Top + panValores.Height - 875
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides each of the 14 buttons one by one instead of the whole toolbar, then collapses the
    ''' style panel to a 60-wide strip.
    ''' </summary>
    Private Sub panEscondeEstilo_Db()
        Dim nrControle As Short

        chkLegenda.Visible = False

        For nrControle = 1 To 14
            tlbTipoGrafico.Buttons(nrControle).Visible = False
        Next nrControle

        panEstilo.Width = 60

        panEstilo.ToolTipText = "Dê um clique para exibir os botões de estilo"

        Form_Resize()
    End Sub

    ''' <summary>
    ''' Collapses the style panel to a 60-wide strip; Form_Resize then widens the chart into the
    ''' freed space. The hidden checkbox is the marker that panEstilo_MouseDown uses to reopen the
    ''' panel.
    ''' </summary>
    Private Sub panEscondeEstilo_DblClick() Handles panEscondeEstilo.DblClick
        chkLegenda.Visible = False
        tlbTipoGrafico.Visible = False

        panEstilo.Width = 60

        panEstilo.ToolTipText = "Dê um clique para exibir os botões de estilo"

        Form_Resize()
    End Sub

    ''' <summary>
    ''' The values panel stays visible at width 60, so Form_Resize still subtracts those 60 from the
    ''' chart width.
    ''' </summary>
    Private Sub panEscondeValores_DblClick() Handles panEscondeValores.DblClick
        lvwDados.Visible = False

        panValores.Width = 60

        panValores.ToolTipText = "Dê um clique para exibir os valores"

        Form_Resize()
    End Sub

    ''' <summary>
    ''' Acts only when the panel is collapsed; 1335 is its expanded width, and the layout is redone
    ''' for it.
    ''' </summary>
    Private Sub panEstilo_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles panEstilo.MouseDown
        If Not chkLegenda.Visible Then
            chkLegenda.Visible = True
            tlbTipoGrafico.Visible = True

            panEstilo.Width = 1335

            panEstilo.ToolTipText = ""

            Form_Resize()
        End If
    End Sub

    Private Sub panEstilo_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles panEstilo.MouseMove
        If Not tlbTipoGrafico.Visible Then
            ' The sizing pointer over a collapsed panel hints that a click reopens it.
            Me.MousePointer = vbSizeWE
        Else
            Me.MousePointer = vbDefault
        End If
    End Sub

    Private Sub panValores_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles panValores.MouseDown
        If Not lvwDados.Visible Then
            lvwDados.Visible = True

            ' 2175 is the expanded width of the values panel, which Form_Resize subtracts from the
            ' chart width.
            panValores.Width = 2175

            panValores.ToolTipText = ""

            Form_Resize()
        End If
    End Sub

    Private Sub panValores_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles panValores.MouseMove
        If Not lvwDados.Visible Then
            Me.MousePointer = vbSizeWE
        Else
            Me.MousePointer = vbDefault
        End If
    End Sub


    ''' <summary>
    ''' Any exception during printing restores the pointer and shows a warning instead of
    ''' propagating.
    ''' </summary>
    Private Sub sbbBotoes_Imprime() Handles sbbBotoes.Imprime
        Dim nrLinha As Integer
        Dim nrColuna As Integer
        Dim txtLinhaImpressao As String

        txtLinhaImpressao = ""

        Try
            ' Evaluating the zzzRelatorioVirtual() argument fills glbNovoParametrosRelatorio
            ' before supInicializaRelatorio runs. If initialization returns False, the handler
            ' leaves without printing, while the pointer is still unchanged.
            If Not supInicializaRelatorio(zzzRelatorioVirtual(), "<@" & supNomePrefeitura() & "@>", Nothing) Then
                'Prepara geracao do relatorio.

                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = vbHourglass

            If chkImprimirDados.Value = vbChecked Then
                With grpPadrao
                    supImprimeLinha(.GraphTitle, "<N>")

                    supImprimeLinha("", "")

                    supImprimeLinha("Discriminação dos Valores", "<N>")

                    supImprimeLinha("", "")

                    For nrColuna = 1 To lvwDados.ColumnHeaders.Count
                        ' Builds the header row from the list view column headers. In VB Format
                        ' masks each "@" holds one character, so text is padded to the column
                        ' width; the leading "!" left-aligns column 1, while the other columns are
                        ' right-aligned. For example, "ab" in width 5 gives "ab   " in column 1
                        ' and "   ab" elsewhere. Three spaces separate the columns.
                        txtLinhaImpressao = txtLinhaImpressao & Format6(lvwDados.ColumnHeaders.Item(nrColuna).Text, _
                                                                        IIf(nrColuna = 1, "!", "") & _
                                                                        String6(zzzRetornaTamanhoColuna(nrColuna), "@"), 0, 0) & _
                                                                        Space(3)
                    Next nrColuna

                    ' The header row is printed only if it holds more than blanks.
                    If Len(Trim$(txtLinhaImpressao)) > 0 Then
                        supImprimeLinha(txtLinhaImpressao, "<N>")
                    End If

                    For nrLinha = 1 To lvwDados.ListItems.Count
                        ' Each row starts from an empty line so text from the previous row is not
                        ' carried over.
                        txtLinhaImpressao = ""

                        For nrColuna = 1 To lvwDados.ColumnHeaders.Count
                            If nrColuna = 1 Then
                                txtLinhaImpressao = txtLinhaImpressao & _
                                                    Format6(lvwDados.ListItems(nrLinha).Text, _
                                                    "!" & String6(zzzRetornaTamanhoColuna(1), "@"), 0, 0) & Space(3)
                            Else
                                ' SubItems uses index nrColuna - 1 because column 1 is the item's
                                ' own Text.
                                txtLinhaImpressao = txtLinhaImpressao & _
                                                    Format6(lvwDados.ListItems(nrLinha).SubItems(nrColuna - 1), String6(zzzRetornaTamanhoColuna(nrColuna), "@"), 0, 0) & Space(3)
                            End If
                        Next nrColuna

                        supImprimeLinha(txtLinhaImpressao, "")
                    Next nrLinha
                End With
            End If

            If chkImprimirGrafico.Value = vbChecked Then
                ' Millimetres make ScaleWidth the paper width in millimetres. 3.779527559 is
                ' 96/25.4, pixels per millimetre at 96 DPI. Example: 190 mm gives CInt(190 ×
                ' 3.7795 × 0.75) = 539 px, and the image is printed 539 / 3.7795 ≈ 142.6 mm on
                ' each side.
                Impressora.ScaleMode = vbMillimeters

                ' Saves the on-screen size so that the Finally block restores it even if saving or
                ' printing throws.
                Dim nrChartWidth As Integer = grpPadrao.Chart.Width
                Dim nrChartHeight As Integer = grpPadrao.Chart.Height

                Try
                    'Evaluates new width in pixels, based on paper width in millimeters, and adjusts slightly to 75% to fit in the right margin:
                    Dim nrNovoWidth As Integer = CInt(Impressora.ScaleWidth * 3.779527559 * 0.75)

                    'Sets both new dimensions:
                    grpPadrao.Chart.Height = nrNovoWidth
                    ' The width is used for both dimensions, so the printed chart is square.
                    grpPadrao.Chart.Width = nrNovoWidth

                    Using strGraphic As New MemoryStream
                        ' Renders the resized chart to JPEG in memory and reloads it as an Image.
                        ' supImprimeFigura then prints it from picGrafico at the printer's current
                        ' Y position, after the data section.
                        grpPadrao.Chart.SaveImage(strGraphic, ChartImageFormat.Jpeg)

                        Using imgGraphic As Image = Image.FromStream(strGraphic)
                            picGrafico.Picture = imgGraphic

                            supImprimeFigura(picGrafico, 0, Impressora.CurrentY, nrNovoWidth / 3.779527559, nrNovoWidth / 3.779527559, False)
                        End Using
                    End Using

                Finally
                    grpPadrao.Chart.Height = nrChartHeight
                    grpPadrao.Chart.Width = nrChartWidth
                End Try
            End If

            ' Reached only on success; the pointer is restored on both the success and the error
            ' path.
            supFinalizaRelatorio(Nothing)

            VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Catch glfErro As Exception
            VisualBasic6_Support.Screen6.MousePointer = vbDefault

            MsgBox6("Não foi possível efetuar a impressão. A operação foi cancelada pelo usuário ou ocorreu algum problema técnico na impressora.", MsgBoxStyle.Exclamation, "Mensagem de advertência")
        End Try
    End Sub

    ''' <summary>
    ''' Maps toolbar indexes 1 to 14 to chart styles on the shared graph object; other indexes
    ''' change nothing. chkLegenda_Click and Form_KeyDown rely on the same numbering.
    ''' </summary>
    Private Sub tlbTipoGrafico_ButtonClick(ByVal Button As VBLibrary.VB6Button) Handles tlbTipoGrafico.ButtonClick
        Select Case Button.Index
            Case 1
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasVerticais3D
            Case 2
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasVerticais3DComplementares
            Case 3
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasHorizontais3DSemLegenda
            Case 4
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasHorizontais3DComplementares
            Case 5
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasHorizontais3DSobrepostas
            Case 6
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasVerticais3DSobrepostas
            Case 7
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasHorizontais2DSemLegenda
            Case 8
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasHorizontais2DComplementares
            Case 9
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasVerticais2D
            Case 10
                glfGrafico.Estilo = enuEstiloGrafico.GraficoBarrasVerticais2DComplementares
            Case 11
                glfGrafico.Estilo = enuEstiloGrafico.GraficoArea
            Case 12
                glfGrafico.Estilo = enuEstiloGrafico.GraficoPizza
            Case 13
                glfGrafico.Estilo = enuEstiloGrafico.GraficoLinhas
            Case 14
                glfGrafico.Estilo = enuEstiloGrafico.GraficoLinhasPolar
        End Select
    End Sub


    ''' <summary>
    ''' Fills the global report parameters for a 12cpi text report, including the output file name
    ''' and the title template. The returned 0 is only the report code passed to
    ''' supInicializaRelatorio.
    ''' </summary>
    Private Function zzzRelatorioVirtual() As Short
        With glbNovoParametrosRelatorio
            .cdRelatorio = 0
            .dsCabecalhoLinha1 = ""
            .dsCabecalhoLinha2 = ""
            .dsFonteCabecalhoLinha1 = "Roman 12cpi"
            .dsFonteCabecalhoLinha2 = "Roman 12cpi"
            .dsFonteDados = "Roman 12cpi"
            .dsFonteDoTitulo = "Roman 12cpi"
            .dsNomeArquivo = "Grafico@@@.rel"
            .dsTextoFinal = ""
            .dsTitulo = "<@NmCliente                                               @>                     Página: " & ChrW(14) & "PPPP"
            .inAlinhaCabecalhoLinha1 = 0
            .inAlinhaCabecalhoLinha2 = 0
            .inAlinhaTitulo = 0
            .inGrade = "N"
            .inImprimeRodape = vbTrue
            .inSaidaCriptografada = vbTrue
            .inSaidaRelatorio = 2
            .inTrueGrid = "N"
            .nmRelatorio = "Autorização temporária"
            .nrColunasLinha = 0
            .nrLinasPorPagina = 0
            .nrLinhaAposTitulo = 0
            .nrLinhasAposCabecalhoLinha1 = 1
            .nrLinhasAposCabecalhoLinha2 = 0
            .nrTamanhoFonteCabecalhoLinha1 = 10
            .nrTamanhoFonteCabecalhoLinha2 = 10
            .nrTamanhoFonteDados = 10
            .nrTamanhoFonteTitulo = 10
            .nrTamanhoLinha = 0
            .nrCopias = 1
            .tmPapel = 0
        End With

        Return 0
    End Function

    ''' <summary>
    ''' Returns the largest of the header length and the trimmed length of the column's cell in
    ''' every row. Column 1 reads the item Text, and other columns read SubItems(n - 1). Example:
    ''' header "Mês" (3) with values up to "Janeiro" (7) gives 7. An empty list gives the header
    ''' length.
    ''' </summary>
    Private Function zzzRetornaTamanhoColuna(ByVal parNrColuna As Short) As Integer
        Dim nrLinha As Integer
        Dim nrTamanho As Integer

        nrTamanho = Len(lvwDados.ColumnHeaders.Item(parNrColuna).Text)

        For nrLinha = 1 To lvwDados.ListItems.Count
            If parNrColuna = 1 Then
                If nrTamanho < Len(Trim$(lvwDados.ListItems(nrLinha).Text)) Then nrTamanho = Len(Trim$(lvwDados.ListItems(nrLinha).Text))
            Else
                If nrTamanho < Len(Trim$(lvwDados.ListItems(nrLinha).SubItems(parNrColuna - 1))) Then nrTamanho = Len(Trim$(lvwDados.ListItems(nrLinha).SubItems(parNrColuna - 1)))
            End If
        Next nrLinha

        Return nrTamanho
    End Function
End Class
End Namespace
