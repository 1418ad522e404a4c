' Wraps a chart window behind a set of properties. The window is a frmGraficoInterno that is
' created with each instance and given a reference back to it. Estilo picks the graph type and
' style on grpPadrao, NumeroSeries switches toolbar buttons and adds value columns to lvwDados,
' Legenda drives the legend check box and Mascara formats the list values.
' AdicionaItemMetodoAntigo reads a text stream one line per call: a header first, then series
' markers and data points, each point written to both the graph and the list. Legends go into a
' keyed collection through AdicionaLegenda and come back through RetornaLegenda, and MostraGrafico
' reapplies the legend before opening the window.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports LannoLia.cyteRel.GraphLib

Namespace cyteRel

<ProgId("cyteRel.clsGrafico")>
<VBLibrary.VB6Object("cyteRel.clsGrafico")>
Class clsGraficoInterno

#Region "Construtor"
    ''' <summary>
    ''' The property setters run in this order against the form that the field initializers have
    ''' already created. At this point glfNumeroSeries is still 0, so Legenda = False passes the
    ''' NumeroSeries &lt;&gt; 1 test and unchecks the legend box before NumeroSeries = 1 configures
    ''' the toolbar.
    ''' </summary>
    Public Sub New()
        Estilo = enuEstiloGrafico.GraficoBarrasVerticais2D
        Legenda = False
        Mascara = "#0.00"
        NumeroSeries = 1
        Rodape = ""
        Titulo = ""
    End Sub
#End Region

#Region "Variáveis Globais"
    Private glfEstilo As enuEstiloGrafico
    Private glfLegenda As Boolean
    ''' <summary>
    ''' Holds legend texts keyed as "Série-" followed by the series number; AdicionaLegenda adds to
    ''' it and RetornaLegenda reads from it.
    ''' </summary>
    Private glfLegendas As New Collection
    Private glfMascara As String = ""
    Private glfNumeroSeries As Short
    Private glfRodape As String = ""
    Private glfTitulo As String = ""
    ''' <summary>
    ''' The form gets this instance and is created with it, before the constructor body runs; every
    ''' setter below writes to its controls, so it must exist before any property is assigned.
    ''' </summary>
    Private glfFormGrafico As New frmGraficoInterno(Me)
#End Region

#Region "Propriedades Públicas"

    Public Property Estilo() As enuEstiloGrafico
        Set(ByVal pro_val As enuEstiloGrafico)
            ' A Static inside an instance property, so each instance has its own flag. An
            ' assignment to Estilo made while this setter is still running is dropped without
            ' effect, and if anything in the block throws, the flag stays set and every later
            ' assignment is ignored.
            Static stcBussy As Boolean '//----> Flag para controle de looping-infinito

            If Not stcBussy Then
                stcBussy = True

                ' The GraphStyle numbers are passed to the control as they stand. A value that no
                ' Case matches leaves GraphType and GraphStyle unchanged, but DrawMode is still
                ' set and the value is still stored.
                Select Case pro_val
                    Case enuEstiloGrafico.GraficoPizza
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphPie3D
                        glfFormGrafico.grpPadrao.GraphStyle = 2

                    Case enuEstiloGrafico.GraficoBarrasVerticais2D, enuEstiloGrafico.GraficoBarrasVerticais2DObsoleto
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar2D
                        glfFormGrafico.grpPadrao.GraphStyle = 0

                    Case enuEstiloGrafico.GraficoBarrasVerticais3D, enuEstiloGrafico.GraficoBarrasVerticais3DObsoleto
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        glfFormGrafico.grpPadrao.GraphStyle = 0

                    Case enuEstiloGrafico.GraficoBarrasHorizontais2DComLegenda, enuEstiloGrafico.GraficoBarrasHorizontais3DComLegenda
                        If pro_val = enuEstiloGrafico.GraficoBarrasHorizontais2DComLegenda Then
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar2D
                        Else
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        End If
                        glfFormGrafico.grpPadrao.GraphStyle = 1
                        ' glfEstilo is updated only after the Select, so inside this Legenda call
                        ' the Estilo getter still returns the previous style, and that style
                        ' decides whether the check box is changed.
                        Legenda = True

                    Case enuEstiloGrafico.GraficoLinhas, enuEstiloGrafico.GraficoLinhasObsoleto
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphLine
                        glfFormGrafico.grpPadrao.GraphStyle = 0
                        glfFormGrafico.grpPadrao.GridStyle = GridStyleConstants.gphBoth
                        ' With a single series, the line, area and polar styles turn the legend
                        ' off; Legenda = False always reaches the check box and unchecks it.
                        If NumeroSeries = 1 Then Legenda = False

                    Case enuEstiloGrafico.GraficoArea, enuEstiloGrafico.GraficoAreaObsoleto
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphArea
                        glfFormGrafico.grpPadrao.GraphStyle = 0
                        glfFormGrafico.grpPadrao.GridStyle = GridStyleConstants.gphBoth
                        If NumeroSeries = 1 Then Legenda = False

                    Case enuEstiloGrafico.GraficoBarrasHorizontais2DSemLegenda, enuEstiloGrafico.GraficoBarrasHorizontais3DSemLegenda
                        If pro_val = enuEstiloGrafico.GraficoBarrasHorizontais2DSemLegenda Then
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar2D
                        Else
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        End If
                        glfFormGrafico.grpPadrao.GraphStyle = 1

                    Case enuEstiloGrafico.GraficoLinhasPolar
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphLogLin
                        glfFormGrafico.grpPadrao.GraphStyle = 0
                        glfFormGrafico.grpPadrao.GridStyle = GridStyleConstants.gphBoth
                        If NumeroSeries = 1 Then Legenda = False

                    Case enuEstiloGrafico.GraficoBarrasHorizontais2DComplementares, enuEstiloGrafico.GraficoBarrasHorizontais3DComplementares
                        If pro_val = enuEstiloGrafico.GraficoBarrasHorizontais2DComplementares Then
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar2D
                        Else
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        End If
                        glfFormGrafico.grpPadrao.GraphStyle = 3

                    Case enuEstiloGrafico.GraficoBarrasVerticais2DComplementares, enuEstiloGrafico.GraficoBarrasVerticais3DComplementares
                        If pro_val = enuEstiloGrafico.GraficoBarrasVerticais2DComplementares Then
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar2D
                        Else
                            glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        End If
                        glfFormGrafico.grpPadrao.GraphStyle = 2

                    Case enuEstiloGrafico.GraficoBarrasHorizontais3DSobrepostas, enuEstiloGrafico.GraficoBarrasVerticais3DSobrepostas
                        glfFormGrafico.grpPadrao.GraphType = GraphTypeConstants.gphBar3D
                        If pro_val = enuEstiloGrafico.GraficoBarrasHorizontais3DSobrepostas Then
                            glfFormGrafico.grpPadrao.GraphStyle = 7
                        Else
                            glfFormGrafico.grpPadrao.GraphStyle = 6
                        End If
                End Select

                glfFormGrafico.grpPadrao.DrawMode = DrawModeConstants.gphDraw
                glfEstilo = pro_val

                stcBussy = False
            End If
        End Set
        Get
            Return glfEstilo
        End Get
    End Property

    Public Property Legenda() As Boolean
        Set(ByVal pro_val As Boolean)
            ' The value is always stored. The check box is left alone only when there is one
            ' series, the new value is True and the style is area, line or polar.
            glfLegenda = pro_val
            If NumeroSeries <> 1 OrElse _
               pro_val = False OrElse _
               Not (Estilo = enuEstiloGrafico.GraficoArea OrElse _
                    Estilo = enuEstiloGrafico.GraficoAreaObsoleto OrElse _
                    Estilo = enuEstiloGrafico.GraficoLinhas OrElse _
                    Estilo = enuEstiloGrafico.GraficoLinhasObsoleto OrElse _
                    Estilo = enuEstiloGrafico.GraficoLinhasPolar) Then
                ' Writing vbGrayed first makes the next assignment always differ from the current
                ' value. CShort(True) is -1 and CShort(False) is 0, so Abs6 gives 1 (checked) or 0
                ' (unchecked).
                glfFormGrafico.chkLegenda.Value = VBLibrary.VBRUN.CheckBoxConstants.vbGrayed
                glfFormGrafico.chkLegenda.Value = CType(VBLibrary.VB6Methods.Abs6(CShort(pro_val)), VBLibrary.VBRUN.CheckBoxConstants)
            End If
        End Set
        Get
            Return glfLegenda
        End Get
    End Property

    Public Property Mascara() As String
        Set(ByVal pro_val As String)
            ' Stored first because the loop reads the new mask back through the Mascara getter.
            glfMascara = pro_val

            For Each item As VBLibrary.VB6ListItem In glfFormGrafico.lvwDados.ListItems
                ' Rows already hold formatted text, and column 1 plus columns 2 to glfNumeroSeries
                ' are reformatted in place. With three series, subitems 1, 2 and 3 are rewritten;
                ' with one series the inner loop does not run.
                item.SubItems(1) = VBLibrary.VB6Methods.Format6(item.SubItems(1), Mascara, 0, 0)

                For i As Integer = 2 To glfNumeroSeries
                    item.SubItems(i) = VBLibrary.VB6Methods.Format6(item.SubItems(i), Mascara, 0, 0)
                Next
            Next
        End Set
        Get
            Return glfMascara
        End Get
    End Property

    Public Property NumeroSeries() As Short
        Set(ByVal pro_val As Short)
            ' Any value other than 1, including 0 or a negative count, takes the Case Else branch.
            Select Case pro_val
                Case 1
                    ' With one series, only buttons 1, 3, 7, 9 and 11 to 14 stay enabled.
                    With glfFormGrafico.tlbTipoGrafico
                        .Buttons.Item(1).Enabled = True
                        .Buttons.Item(2).Enabled = False
                        .Buttons.Item(3).Enabled = True
                        .Buttons.Item(4).Enabled = False
                        .Buttons.Item(5).Enabled = False
                        .Buttons.Item(6).Enabled = False
                        .Buttons.Item(7).Enabled = True
                        .Buttons.Item(8).Enabled = False
                        .Buttons.Item(9).Enabled = True
                        .Buttons.Item(10).Enabled = False
                        .Buttons.Item(11).Enabled = True
                        .Buttons.Item(12).Enabled = True
                        .Buttons.Item(13).Enabled = True
                        .Buttons.Item(14).Enabled = True
                    End With
                    glfFormGrafico.grpPadrao.IndexStyle = IndexStyleConstants.gphStandard

                Case Else
                    For i As Integer = 1 To 14
                        glfFormGrafico.tlbTipoGrafico.Buttons.Item(i).Enabled = True
                    Next

                    glfFormGrafico.grpPadrao.IndexStyle = IndexStyleConstants.gphEnhanced
                    glfFormGrafico.grpPadrao.NumSets = pro_val

                    ' Every assignment other than 1 adds at least one more "Valor" column, right-aligned
                    ' and as wide as column 2, and keeps adding until there is one per series.
                    ' Column 2 must already exist. Assigning 2, then 3, adds two columns.
                    Do
                        glfFormGrafico.lvwDados.ColumnHeaders.Add(-1, Nothing, "Valor", -1.0F, 0, 0).Width = glfFormGrafico.lvwDados.ColumnHeaders.Item(2).Width
                        glfFormGrafico.lvwDados.ColumnHeaders.Item(glfFormGrafico.lvwDados.ColumnHeaders.Count).Alignment = VBLibrary.MSComctlLib.ListColumnAlignmentConstants.lvwColumnRight
                    Loop While glfFormGrafico.lvwDados.ColumnHeaders.Count < pro_val + 1

                    ' Legenda is set before glfNumeroSeries, so its setter still sees the old
                    ' count. Going from 1 to 2 series under a line, area or polar style therefore
                    ' leaves the check box as it was.
                    Legenda = True
            End Select

            ' Mascara reads this field to know how many value columns to reformat.
            glfNumeroSeries = pro_val
        End Set
        Get
            Return glfNumeroSeries
        End Get
    End Property

    Public Property Rodape() As String
        Set(ByVal pro_val As String)
            ' Only stored; nothing in this class passes it to the form.
            glfRodape = pro_val
        End Set
        Get
            Return glfRodape
        End Get
    End Property

    Public Property Titulo() As String
        Set(ByVal pro_val As String)
            glfTitulo = pro_val
            glfFormGrafico.Caption = pro_val
            glfFormGrafico.grpPadrao.GraphTitle = pro_val
        End Set
        Get
            Return glfTitulo
        End Get
    End Property

#End Region

#Region "Procedimentos Públicos"

    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub AdicionaItem(ByVal parSerie As Short, ByVal parDescricao As String, ByVal ParamArray parValor As Object())

        VBLibrary.VB6Methods.MsgBox6("Este método ainda não se encontra implementado.", MsgBoxStyle.Exclamation, Nothing)

    End Sub

    Public Sub AdicionaItemMetodoAntigo(ByVal parLinha As String)
        Dim itmLista As VBLibrary.VB6ListItem
        Static stcFila As Integer
        Static stcCont As Integer

        parLinha = Replace(parLinha, "@", Chr(34))

        ' In the header, the number before the first space selects the style: 101 to 199 lose 100,
        ' values above 200 lose 200 and turn the legend on, and anything else, including exactly
        ' 200, is used as is. A header with no space gives Mid a negative length, and a code that
        ' is not a number makes CShort throw.
        If stcFila = 0 Then
            If CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1)) > 100 AndAlso CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1)) < 200 Then
                Me.Estilo = CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1)) - 100
            Else
                If CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1)) > 200 Then
                    Me.Estilo = CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1)) - 200
                    Me.Legenda = True
                Else
                    Me.Estilo = CShort(Mid(parLinha, 1, InStr(parLinha, " ") - 1))
                End If
            End If

            ' Example: "205 @Vendas@ @Total" gives Estilo 5 with Legenda True, Titulo "Vendas",
            ' and the text after the third quote, "Total", as Rodape.
            parLinha = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
            Me.Titulo = Mid(parLinha, 1, InStr(parLinha, Chr(34)) - 1)

            parLinha = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
            Me.Rodape = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
        Else
            ' A marker line has "100" before its first quote and opens the next series: the count
            ' rises, stcFila goes back to row 1 and the text between the quotes becomes that
            ' series' legend. After "100 @Norte@" and then "100 @Sul@", NumeroSeries is 2 and
            ' "Sul" is stored under key "Série-2", since NumeroSeries set NumSets to 2.
            If Trim(Mid(Trim(parLinha), 1, InStr(Trim(parLinha), Chr(34)) - 1)) = "100" Then
                stcCont = stcCont + 1
                Me.NumeroSeries = CShort(stcCont)
                Me.glfFormGrafico.grpPadrao.ThisSet = Me.NumeroSeries

                stcFila = 1
                parLinha = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
                parLinha = Trim(Mid(parLinha, 1, InStr(parLinha, Chr(34)) - 1))
                ' For the first series, NumeroSeries = 1 does not set NumSets, so the key uses
                ' whatever count the graph control already holds.
                AdicionaLegenda(Me.glfFormGrafico.grpPadrao.NumSets, parLinha)
                Exit Sub
            End If

            ' Until the first marker is seen, a line that does not start with a quote is skipped;
            ' quoted lines before any marker are still added as rows.
            If Mid(parLinha, 1, 1) <> Chr(34) AndAlso stcCont = 0 Then Exit Sub

            ' Rows 1 and 2 leave NumPoints as the control has it; from row 3 on, the point count
            ' grows to the current row before ThisPoint selects that row.
            If stcFila > 2 Then Me.glfFormGrafico.grpPadrao.NumPoints = CShort(stcFila)
            Me.glfFormGrafico.grpPadrao.ThisPoint = CShort(stcFila)

            parLinha = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
            ' The label also becomes the point's legend text, but only when the legend is on and
            ' there is more than one series.
            If Legenda AndAlso Me.NumeroSeries > 1 Then Me.glfFormGrafico.grpPadrao.LegendText = Mid(parLinha, 1, InStr(parLinha, Chr(34)) - 1)
            Me.glfFormGrafico.grpPadrao.LabelText = Mid(parLinha, 1, InStr(parLinha, Chr(34)) - 1)

            parLinha = Mid(parLinha, InStr(parLinha, Chr(34)) + 1)
            parLinha = Trim(parLinha)

            ' The trimmed text after the closing quote is the value: the graph gets it as a
            ' Single, and the list gets it as a Double formatted with Mascara. Text that is not a
            ' number makes the conversion throw.
            Me.glfFormGrafico.grpPadrao.GraphData = CSng(parLinha)
            ' Series 0 and 1 add a new list row for each data line. Later series write into column
            ' stcCont of row stcFila, which must already exist. If Norte held "@Jan@ 10" and
            ' "@Fev@ 20", then "@Jan@ 5" under Sul fills row 1, column 2.
            If stcCont <= 1 Then
                itmLista = glfFormGrafico.lvwDados.ListItems.Add(-1, Nothing, glfFormGrafico.grpPadrao.LabelText, 0, 0)
                itmLista.SubItems(1) = VBLibrary.VB6Methods.Format6(CDbl(parLinha), Mascara, 0, 0)
            Else
                Me.glfFormGrafico.lvwDados.ListItems.Item(stcFila).SubItems(stcCont) = VBLibrary.VB6Methods.Format6(CDbl(parLinha), Mascara, 0, 0)
                Me.glfFormGrafico.lvwDados.ListItems.Item(stcFila).Text = glfFormGrafico.grpPadrao.LabelText
            End If
        End If

        ' Runs after the header and after each data line, but not after a marker, which has
        ' already set the row to 1.
        stcFila = stcFila + 1
    End Sub

    Public Sub AdicionaLegenda(ByVal parSerie As Short, ByVal parLegenda As String)

        ' A second legend for the same series number makes Collection.Add throw on the duplicate
        ' key.
        glfLegendas.Add(parLegenda, "Série-" & parSerie)
    End Sub

    Public Sub MostraGrafico()
        ' Assigning the current value again reruns the Legenda setter, so the check box matches
        ' the series count and style at the moment the chart is shown.
        Me.Legenda = Me.Legenda
        Me.glfFormGrafico.MostraJanela()
    End Sub

#End Region

#Region "Procedimentos Friend"

    Friend Function RetornaLegenda(ByVal parSerie As Short) As String

        ' The key is built the same way as in AdicionaLegenda; a series with no stored legend
        ' makes the lookup throw, and the Catch turns that into an empty string.
        Try
            RetornaLegenda = Me.glfLegendas("Série-" & parSerie)
        Catch
            RetornaLegenda = String.Empty
        End Try
    End Function

#End Region

End Class
End Namespace
