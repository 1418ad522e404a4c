' Shared state for the partial form class that pages a text report and draws it on screen. It
' keeps line and page tables, per-zoom font sizes, search-occurrence counters, printer margins,
' export settings and cancel flags, and declares the unit constants and Win32 drawing calls that
' the rest of the class relies on.
Imports System.Drawing.Printing
Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

#Region " Declarações "

    ''' <summary>
    ''' The output-target codes are 0 to 3: screen, printer, text file and hidden. Each value is
    ''' distinct, so a single Short field or argument can carry the choice.
    ''' </summary>
    Private Const ARQUIVOTXT As Short = 2
    Private Const PARA_IMPRESSORA As Short = 1
    Private Const OCULTO As Short = 3
    Private Const TELA As Short = 0
    ''' <summary>
    ''' Search direction codes: 0 restarts at the first match, 1 moves forward and 2 moves back from
    ''' the current occurrence.
    ''' </summary>
    Private Const OCORRENCIA_ANTERIOR As Short = 2
    Private Const PRIMEIRA_OCORRENCIA As Short = 0
    Private Const PROXIMA_OCORRENCIA As Short = 1

    ''' <summary>
    ''' These match the Windows DEVMODE dmOrientation values, where 1 is portrait and 2 is
    ''' landscape.
    ''' </summary>
    Private Const DMORIENT_PORTRAIT As Short = 1
    Private Const DMORIENT_LANDSCAPE As Short = 2
    Private Const AJUSTESOMBRA As Single = 0.1!
    Private Const CENTIMETROS_HORIZONTAIS As Short = 30
    Private Const CENTIMETROS_VERTICAIS As Short = 30
    ''' <summary>
    ''' This is twips per centimetre, since 1440 twips per inch divided by 2.54 is about 566.9. For
    ''' example, 2 cm is 2 × 567 = 1134 twips.
    ''' </summary>
    Private Const ESCALATWIP As Short = 567
    Private Const MARGEMFOLHA As Double = 0.3
    ''' <summary>
    ''' This is centimetres per inch. It pairs with ESCALATWIP when converting between centimetres,
    ''' inches and twips.
    ''' </summary>
    Private Const POLEGADA As Double = 2.54

    Private Const CHAR_IMPRESSAO As String = Chr(14)
    ''' <summary>
    ''' ASCII 12 is the form-feed character. In a report line it marks where a page break falls.
    ''' </summary>
    Private Const CHAR_QUEBRA_PAGINA As String = Chr(12)

    Private glfAchouNoArquivo As Boolean
    Private glfAlturaMaiorFonte As Single
    Private glfAlturaPapel As Single
    Private glfAreaUtil As Single
    Private glfArquivo As Integer
    Private glfArquivoConfigurado As Boolean
    Private glfArquivoCriptografado As Boolean
    Private glfCancelaAbertura As Boolean
    Private glfCancelaESC As Boolean
    Private glfCancelaExportacao As Boolean
    Private glfCancelaPesquisa As Boolean
    Private glfCancelar As Boolean
    Private glfColunaAnterior As Short
    Private glfComprimentoMaiorCaracter As Single
    Private glfComprimentoPapel As Single
    Private glfDescontouMargem As Boolean
    Private glfExibirLarguraPapel As Boolean
    Private glfLarguraVisualizacaoFolha As Single
    Private glfLimparString As Boolean
    Private glfLimparSelecao As Boolean
    Private glfLinhasPolegada As Short
    Private glfLinhaPontilhada As RECT
    Private glfLinhaSelecionada As Short
    Private glfLinhaTopo As Integer
    Private glfMargemImpressora As RECT
    Private glfMatrizLinhas() As tyfLinha
    Private glfMatrizPaginas() As tyfPagina
    Private glfMatrizPixels(,) As tyfStringSelecionada
    Private glfNrColunasFolha As Short
    Private glfNrColunasTela As Short
    Private glfNrLinhasArquivoApoio As Integer
    Private glfNrLinhasFolha As Integer
    Private glfNrLinhasPagina As Integer
    Private glfNrLinhasSaltar As Short
    Private glfNrLinhasTela As Short
    Private glfOcorrencia As Integer
    Private glfOcorrenciaAtual As Integer
    Private glfPaginaArmazenada As Integer
    Private glfPaginaAtual As Integer
    Private glfPaginaMemoria() As tyfLinhaRelatorio
    Private glfPaginaPesquisaEsta As Integer
    Private glfPanoFundo As tyfImagem
    Private glfPosicaoX As Single
    Private glfPosicaoY As Single
    Private glfPressionado As Boolean
    Private glfPropriedadesScroll As tyfScrollVertical
    Private glfPrimeiraVez As Boolean
    Private glfRelatorioCancelado As Boolean
    Private glfStringIluminada As tyfLinhaSelecionada
    Private glfTamanhoFonteGeralZoom050 As Single
    Private glfTamanhoFonteGeralZoom100 As Single
    Private glfTamanhoFonteGeralZoom200 As Single
    Private glfTamanhoFonteGeralZoom300 As Single
    Private glfTamanhoFonteGeralZoom400 As Single
    Private glfTamanhoLinha As Single
    Private glfTemQuebraPagina As Boolean
    Private glfTipoExportacao As enuTipoExportacao
    Private glfTipoVisualizacao As enuTipoVisualizacao
    Private glfZoom As enuZoom

    ''' <summary>
    ''' DrawFocusRect draws in XOR mode, so a second call with the same rectangle erases the first.
    ''' </summary>
    Private Declare Ansi Function DrawFocusRect Lib "user32" (ByVal hDC As Integer, ByRef lpRect As RECT) As Integer
    ''' <summary>
    ''' GetPixel reads a pixel's colour from a device context, and SetPixel writes one, so pixel
    ''' colours can be read and restored.
    ''' </summary>
    Private Declare Ansi Function GetPixel Lib "gdi32" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer) As Integer
    Private Declare Ansi Function SetPixel Lib "gdi32" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal crColor As Integer) As Integer

#End Region

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These are VB6-style control arrays, so each button or line is reached by an index rather
    ''' than by its own field.
    ''' </summary>
    Public cmdMove As VBLibrary.VB6ControlArray(Of PrilaLio.SUFocuslessButton)
    Public linLateral As VBLibrary.VB6ControlArray(Of PrilaLio.SULine)

#End Region

End Class
