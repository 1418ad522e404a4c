Imports System.Runtime.InteropServices

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    Public WithEvents cmdProxima As PrilaLio.SUCommandButton
    Public WithEvents cmdInicial As PrilaLio.SUCommandButton
    Public WithEvents cmdAnterior As PrilaLio.SUCommandButton
    Public WithEvents cmdFinal As PrilaLio.SUCommandButton
    Public WithEvents mskPaginaAtual As PrilaLio.BravoVex
    Public WithEvents picTexto As PrilaLio.SUPictureBox
    Public WithEvents timRelogio As PrilaLio.SUTimer
    Public WithEvents shpSombraInferior As PrilaLio.SUShape
    Public WithEvents shpSombraLateral As PrilaLio.SUShape
    Public WithEvents fraRodape As PrilaLio.SUFrameNoBorder
    Public WithEvents fraStatus As PrilaLio.SUFrame
    Public WithEvents lblStatus As PrilaLio.SULabel
    Public WithEvents picColunas As PrilaLio.SUPictureBox
    Public WithEvents picCantoSupDireito As PrilaLio.SUPictureBox
    Public WithEvents picCantoSupEsquerdo As PrilaLio.SUPictureBox
    Public WithEvents picCentimetroVertical As PrilaLio.SUPictureBox
    Public WithEvents picLinhas As PrilaLio.SUPictureBox
    Public WithEvents panImprimindo As PrilaLio.SUPictureBox
    Public WithEvents cmdCancelaImpressao As PrilaLio.SUCommandButton
    Public WithEvents lblProgresso As PrilaLio.SULabel
    Public WithEvents lblAcao As PrilaLio.SULabel
    Public WithEvents lblNomeImpressora As PrilaLio.SULabel
    Public WithEvents lblServico As PrilaLio.SULabel
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuVisualizacaoRelatorio As PrilaLio.SUMenu
    Public WithEvents mnuMenu As PrilaLio.SUMenu
    Public WithEvents mnuLocalizar As PrilaLio.SUMenu
    Public WithEvents mnuPrimeiraOcorrência As PrilaLio.SUMenu
    Public WithEvents mnuProximaOcorrencia As PrilaLio.SUMenu
    Public WithEvents mnuAnterior As PrilaLio.SUMenu
    Public WithEvents mnuLinha As ToolStripSeparator
    Public WithEvents mnuPrimeiraPagina As PrilaLio.SUMenu
    Public WithEvents mnupaginaseguinte As PrilaLio.SUMenu
    Public WithEvents mnupaginaanterior As PrilaLio.SUMenu
    Public WithEvents mnuUltimaPagina As PrilaLio.SUMenu
    Public WithEvents mnuLinha2 As ToolStripSeparator
    Public WithEvents mnuExibirLarguraPapel As PrilaLio.SUMenu

    Friend Enum enuTipoExportacao As Integer
        suTXT = 0
        suHTM = 1
        suSXW = 2
        suDOC = 3
        supdf = 4
    End Enum

    Friend Enum enuTipoVisualizacao As Integer
        TEXTUAL = 0
        GRAFICA = 1
    End Enum

    Friend Enum enuZoom As Integer
        Zoom1x = 1
        Zoom2x = 2
        Zoom3x = 3
        Zoom4x = 4
        Zoom05x = 5
        ZoomLarguraPagina = 6
    End Enum

    Friend Structure tyfImagem
        Public Id As String
        Public Caminho As String
        Public CoordenadaX As Double
        Public CoordenadaY As Double
        Public Comprimento As Double
        Public Altura As Double
        Public Pagina As Integer
    End Structure

    Friend Structure tyfLinha
        Public AlturaAcumulada As Single
        Public AlturaLinha As Single
    End Structure

    Friend Structure tyfLinhaRelatorio
        Public comprimentoFonte As Single
        Public dsLinha As String
        <MarshalAs(UnmanagedType.VariantBool)> Public inNegrito As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public inCabecalhoRodape As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public inVoltaLinha As Boolean
        Public nmFonte As String
        Public tamanhoFonte As Single
        Public alturaFonte As Single
    End Structure

    Friend Structure tyfLinhaSelecionada
        Public X1 As Single
        Public X2 As Single
        Public Y1 As Single
        Public Y2 As Single
        Public dsTexto As String
        <MarshalAs(UnmanagedType.VariantBool)> Public inNegrito As Boolean
        Public tamanhoFonte As Short
        Public comprimentoFonte As Single
        Public alturaFonte As Single
    End Structure

    Friend Structure tyfPagina
        Public NrLinhaInicial As Integer
        Public NrLinhaFinal As Integer
        Public NrLinhaComConfiguracao As Integer
        Public NrLinhaSemConfiguracao As Integer
    End Structure

    Friend Structure tyfScrollVertical
        Public Value As Integer
        Public Max As Integer
        Public SmallChange As Integer
        Public LargeChange As Integer
        <MarshalAs(UnmanagedType.VariantBool)> Public Enabled As Boolean
        Public QuantidadeTwips As Single
    End Structure

    Friend Structure tyfStringSelecionada
        Public x As Single
        Public y As Single
        Public CorPixel As Integer
    End Structure
End Class
