Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports LannoLia
Imports Xunit

''' <summary>
''' The Gráficos of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399, TorravoPCApoioConsultas): each screen draws its chart in LannoLia's chart window (frmGraficoInterno; the
''' chart control is the stand-in of stubs/DataVisualization here), whose series' points are checked.
''' </summary>
Public Class TorravoPCGraficosTests
    Implements IDisposable

    Public Sub New()
        TorravoPCApoioConsultas.Prepara()
        AbreSessao()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        TorravoPCApoioConsultas.Limpa()
        LimpaArea930()
    End Sub

    ''' <summary>
    ''' Area 930 (the screens that take an area's code take three digits), its kinds of action 931 (subjects 931 and 932)
    ''' and 932 (subject 931), and processos 9305 to 9307 of March 1993, one of each subject.
    ''' </summary>
    Private Shared Sub PreparaArea930()
        LimpaArea930()
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (930, 'Fiscal 930')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao, pcSucumbencia) VALUES (930, 931, 'Execução 930', 10), (930, 932, 'Embargos 930', 5)")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (930, 931, 931, 'IPTU 930'), (930, 931, 932, 'ISS 930'), (930, 932, 931, 'ITBI 930')")
        For Each p In {New With {.Cd = 9305, .Tipo = 931, .Assunto = 931, .Dia = 3, .Causa = 1000D, .Calc = 100D, .Rec = 60D},
                       New With {.Cd = 9306, .Tipo = 931, .Assunto = 932, .Dia = 7, .Causa = 2000D, .Calc = 200D, .Rec = 140D},
                       New With {.Cd = 9307, .Tipo = 932, .Assunto = 931, .Dia = 12, .Causa = 3000D, .Calc = 300D, .Rec = 0D}}
            Sql("INSERT INTO Processo (cdProcesso, cdOrgao, cdVara, inNatureza, dtInclusao, inSituacaoProcesso, vlSucumbenciaCalculado, vlSucumbenciaRecebido, " &
                "vlCausa, cdArea, cdTipoAcao, cdAssunto) VALUES (@p0, 9301, 9301, 'J', @p1, 'A', @p2, @p3, @p4, 930, @p5, @p6)",
                p.Cd, New Date(1993, 3, p.Dia), p.Calc, p.Rec, p.Causa, p.Tipo, p.Assunto)
        Next
    End Sub

    Private Shared Sub LimpaArea930()
        Sql("DELETE FROM Processo WHERE cdProcesso BETWEEN 9305 AND 9307")
        Sql("DELETE FROM Assunto WHERE cdArea = 930")
        Sql("DELETE FROM TipoAcao WHERE cdArea = 930")
        Sql("DELETE FROM Area WHERE cdArea = 930")
    End Sub

    <Fact>
    Public Sub ProcessosPorArea()
        Dim tela As Object = AbreTela("mnuProcessosPorArea", "frmGProcessosPorArea")
        Dim antes As Integer
        Dim gera = Sub(inicio As String, fim As String)
                       antes = TorravoPCSessao.Mensagens.Count
                       tela.mskDtInicio.Text = inicio
                       tela.mskdtFim.Text = fim
                       tela.chTodos.Value = 1
                       Botao(tela, "Gráfico")
                   End Sub

        ' A period without processos draws nothing; nor does one whose processos are all of one area (5 March 1993).
        gera("01/01/1900", "31/01/1900")
        Assert.Equal("Não há dados suficientes para a composição do gráfico neste período!", Msgs(antes))
        gera("05/03/1993", "05/03/1993")
        Assert.Equal("Existe apenas 1 registro na tabela ou não há informações para esta Área. Para gerar o gráfico são necessários 2 ou mais registros!", Msgs(antes))

        ' 1 to 15 March: two processos of area 9301 and one of 9302, a bar each.
        Dim pontos = Grafico(Sub() gera("01/03/1993", "15/03/1993"))
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("Processos por Área no Período de 01/03/1993 a 15/03/1993 (Quantidade)  | Tributária 93=2 | Cível 93=1", pontos)
    End Sub

    <Fact>
    Public Sub ProcessosPorTipoAcao()
        PreparaArea930()
        Dim tela As Object = AbreTela("mnuProcessosPorTipoAcao", "frmGProcessosPorTipoAcao")
        tela.mskDtInicio.Text = PERIODO_INICIO
        tela.mskDtFim.Text = PERIODO_FIM
        Digita(tela, tela.mskCdArea, "930", tela.chTodos)
        Assert.Equal(2, CInt(tela.lstTipoAcao.ListCount))

        ' None chosen: refused. Execução 930 chosen: its bar, and the kinds left out summed under OUTROS.
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count
        Botao(tela, "Gráfico")
        Assert.Equal("Nenhum Tipo de Ação foi selecionado!", Msgs(antes))
        antes = TorravoPCSessao.Mensagens.Count
        For i As Integer = 0 To CInt(tela.lstTipoAcao.ListCount) - 1
            tela.lstTipoAcao.Selected(i) = (CInt(tela.lstTipoAcao.ItemData(i)) = 931)
        Next
        Dim pontos = Grafico(Sub() Botao(tela, "Gráfico"))
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("Processos por Tipo de Ação no Período de 01/03/1993 a 31/03/1993 (Quantidade)  | Execução 930=2 | OUTROS =1", pontos)
    End Sub

    <Fact>
    Public Sub ProcessosPorAssunto()
        ' The subjects of area 930's Execução 930, by the value of their causes.
        PreparaArea930()
        Dim tela As Object = AbreTela("mnuProcessosporAssunto", "frmGProcessosPorAssunto")
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count
        tela.mskDtInicio.Text = PERIODO_INICIO
        tela.mskDtFim.Text = PERIODO_FIM
        Digita(tela, tela.mskCdArea, "930", tela.mskCdTipoAcao)
        Digita(tela, tela.mskCdTipoAcao, "931", tela.chTodos)
        Assert.Equal(2, CInt(tela.lstAssunto.ListCount))
        tela.chTodos.Value = 1
        tela.optSelecao(1).Value = True
        Dim pontos = Grafico(Sub() Botao(tela, "Gráfico"))
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("Processos por Assunto no Período de 01/03/1993 a 31/03/1993 (Valor Causa)  | IPTU 930=1000 | ISS 930=2000", pontos)
    End Sub

    <Fact>
    Public Sub SucumbenciaPrevistaXRealizada()
        ' The fees of area 930's processos in March: calculated and received.
        PreparaArea930()
        Dim tela As Object = AbreTela("mnuSucumbPrevistaXRealizada", "frmGSucumbPrevXRealizada")
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count
        tela.mskdtInicio.Text = PERIODO_INICIO
        tela.mskdtFim.Text = PERIODO_FIM
        tela.mskcdArea.Text = "930"
        Dim pontos = Grafico(Sub() Botao(tela, "Gráfico"))
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("Sucumbência Prevista X Realizada no Período de 01/03/1993 a 31/03/1993 | SUCUMBÊMCIA CALCULADA=600 | SUCUMBÊMCIA RECEBIDA=200", pontos)
    End Sub

    ''' <summary>
    ''' The chart window (frmGraficoInterno): a click on the Pizza button of its style toolbar redraws the chart as a pie,
    ''' with no error, and Escape closes the window (its button bar is the form's cancel button).
    ''' </summary>
    <Fact>
    Public Sub GraficoEstiloEEscape()
        Dim tela As Object = AbreTela("mnuProcessosPorArea", "frmGProcessosPorArea")
        tela.mskDtInicio.Text = PERIODO_INICIO
        tela.mskdtFim.Text = "15/03/1993"
        tela.chTodos.Value = 1
        Dim tipo As String = "", passo As Integer = 0, escape As Integer = Integer.MaxValue - 10
        Dim relogio As New Timer With {.Interval = 300}
        AddHandler relogio.Tick,
            Sub()
                Dim janela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmGraficoInterno" AndAlso f.Visible)
                If janela Is Nothing Then Return
                passo += 1
                If passo = 1 Then
                    ' The new window gets the X focus, as a window manager gives it.
                    Dim pizza As ToolStripButton = Membro(janela, "tlbTipoGrafico_Button12")
                    Dim ponto = pizza.Owner.PointToScreen(New Drawing.Point(pizza.Bounds.X + pizza.Width \ 2, pizza.Bounds.Y + pizza.Height \ 2))
                    ' (X refuses the focus until it shows the window: asked again, as ClicaX does.)
                    Using x = Process.Start(New ProcessStartInfo("sh", $"-c ""for i in $(seq 25); do xdotool windowfocus --sync {janela.Handle.ToInt64()} 2>/dev/null && break; sleep 0.2; done; xdotool mousemove {ponto.X} {ponto.Y} click 1""") With {.UseShellExecute = False})
                        x.WaitForExit(10000)
                    End Using
                ElseIf tipo = "" Then
                    ' Once the chart shows the click's style (10 s at most), Escape, through the window's own loop.
                    Dim estilo As String = DirectCast(Membro(janela, "grpPadrao_Control"), Chart).Series(0).ChartType.ToString()
                    If estilo <> "Pie" AndAlso passo < 35 Then Return
                    tipo = estilo
                    escape = passo
                    Xdotool("key Escape")
                ElseIf passo = escape + 10 Then
                    janela.Close()
                End If
            End Sub
        relogio.Start()
        Botao(tela, "Gráfico")
        TorravoPCSessao.Espera(Function() tipo <> "" AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "frmGraficoInterno" AndAlso f.Visible), 20)
        relogio.Dispose()
        Assert.Equal("", String.Join(" | ", TorravoPCSessao.Falhas.Select(Function(x) x.Message)))
        Assert.Equal("Pie", tipo)
        Assert.True(passo < escape + 10, "Escape não fechou a janela do gráfico")
    End Sub

    Private Shared Sub Xdotool(argumentos As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False})
            p.WaitForExit(5000)
        End Using
    End Sub

    ''' <summary>Presses a button of a screen's button bar (SUButtonBar runs it once the focus has left the field).</summary>
    Private Shared Sub Botao(tela As Object, nome As String)
        tela.sbbButtonBar.Buttons(nome).Execute()
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>
    ''' Runs what opens the chart window (LannoLia's frmGraficoInterno, modal) and gives what its chart shows: a line a
    ''' series, with the chart's title and the points' labels and values; the window is closed once read.
    ''' </summary>
    Private Shared Function Grafico(acao As Action) As String
        Dim series As New List(Of String)
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick,
            Sub()
                Dim janela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmGraficoInterno" AndAlso f.Visible)
                If janela Is Nothing Then Return
                relogio.Stop()
                Dim controle As Chart = Membro(janela, "grpPadrao_Control")
                For Each s In controle.Series
                    series.Add(String.Join(" | ", controle.Titles.Select(Function(t) t.Text).Concat(s.Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0)))))
                Next
                janela.Close()
            End Sub
        relogio.Start()
        Try
            acao()
            TorravoPCSessao.Espera(Function() Not relogio.Enabled, 10)
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
        Return String.Join(" / ", series)
    End Function

End Class
