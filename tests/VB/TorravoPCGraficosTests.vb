Imports LannoLia
Imports Xunit

''' <summary>
''' The Gráficos of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399, TorravoPCApoioConsultas). The chart window itself (LannoLia's frmGraficoInterno) does not open under
''' Mono, whose System.Windows.Forms.DataVisualization is a skeleton (Chart.BeginInit not implemented, ChartArea.AxisX
''' and Series.Points Nothing); the screens' checks before it are tested.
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
                       tela.sbbButtonBar.Buttons("Gráfico").Execute()
                       TorravoPCSessao.Espera(Function() False, 0)
                   End Sub

        ' A period without processos draws nothing; nor does one whose processos are all of one area (5 March 1993).
        gera("01/01/1900", "31/01/1900")
        Assert.Equal("Não há dados suficientes para a composição do gráfico neste período!", Msgs(antes))
        gera("05/03/1993", "05/03/1993")
        Assert.Equal("Existe apenas 1 registro na tabela ou não há informações para esta Área. Para gerar o gráfico são necessários 2 ou mais registros!", Msgs(antes))
    End Sub

End Class
