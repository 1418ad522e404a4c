' Holds the state of a PDF document while it is being built: page sizes and orientations per page,
' margins, the current X/Y position, font size, colour and style strings, document metadata, view
' preferences and the output text stream. Most properties only store a value in a field. Several
' translate enum members into short codes: alignment L/R/C/FJ, border 1/0/T/B/L/R, and drawing
' mode D/DB. Measurement units become a points-per-unit rate. Page geometry lives in arrays read
' at index glfPaginaIndex - 1. That index must therefore be at least 1, and ConfiguraFormatoPagina
' or ConfiguraOrientacaoPagina must have grown the arrays to that size before the width and height
' properties are read or written. Setting EnderecoFisicoDocumento creates the output file and
' closes any stream opened earlier.
Imports System.Drawing.Bitmap
Imports iTextSharp.text.pdf

<System.Runtime.InteropServices.ProgId("dorsaBex.clsPDF")>
<VBLibrary.VB6ObjectAttribute("dorsaBex.clsPDF")>
Partial Public Class clsPDF

    ''' <summary>
    ''' Win32 kernel32 imports; handles, pointers and the overlapped structure are all passed as
    ''' 32-bit Integer values.
    ''' </summary>
    Private Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    ''' <summary>
    ''' The ANSI entry point, so the String path is marshalled as ANSI text.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    ''' <summary>
    ''' The return value holds only the low 32 bits of the size; the high 32 bits come back through
    ''' lpFileSizeHigh.
    ''' </summary>
    Private Declare Function GetFileSize Lib "kernel32" (ByVal hFile As Integer, ByRef lpFileSizeHigh As Integer) As Integer
    ''' <summary>
    ''' The ANSI form writes the message text into lpBuffer, whose capacity is given by nSize.
    ''' </summary>
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByVal lpSource As Integer, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    'Charset - começo/////////////////////////////////////////////////////////////////////////////////////
    'private constants for generate code128C
    Private Const BCD_C128_BAR_1 As Short = 1
    ''' <summary>
    ''' Code 128 bar and space elements are one to four modules wide, so these four constants cover
    ''' every element width.
    ''' </summary>
    Private Const BCD_C128_BAR_2 As Short = 2
    Private Const BCD_C128_BAR_3 As Short = 3
    Private Const BCD_C128_BAR_4 As Short = 4

    'private constants for generate code128PT
    Private Const BCD_REG_BAR_1 As Double = 0.75
    ''' <summary>
    ''' Three times BCD_REG_BAR_1, giving a 1:3 ratio between narrow and wide elements.
    ''' </summary>
    Private Const BCD_REG_BAR_3 As Double = 2.25

    'charset encoding
    Private glfArrayIndexChar() As String
    Private glfArrayValorChar() As String

    'charset encoding - fim////////////////////////////////////////////////////////////////////////////

    Private Const RATE_MILIMETERS As Double = 2.834643
    ''' <summary>
    ''' Exactly ten times RATE_MILIMETERS, the number of points in one centimetre (72 / 2.54). For
    ''' example, 2 cm × 28.34643 = 56.69 pt.
    ''' </summary>
    Private Const RATE_CENTIMETERS As Double = 28.34643
    ' The unit a new document starts with (InicializaPdf), centimetres with more digits.
    Private Const RATE_CENTIMETERS_PADRAO As Double = 28.346456692913385

    'versao/////////////////////////////////////////////////////////////////////////////////////////////
    Private Const VERSAO_PDF = "1.4"

    'variavel GLOBAIS
    Private glfAbrirDocumento As Boolean
    Private glfAlturaImagem As Double
    Private glfAngulo As Double
    Private glfArquivoPDF As VBLibrary.VB6TextStream
    ''' <summary>
    ''' Declared As Object, so any array held here is late-bound and its indexing is checked only at
    ''' run time.
    ''' </summary>
    Private glfArrayAlturaPagina As Object
    'alteraçao do usuario
    Private glfArrayImagens() As tyfImagem
    Private glfArrayLarguraPagina As Object
    Private glfArrayLinks As Object
    Private glfArrayNumeroFonte As Object
    Private glfArrayObjetoOffSet As Object
    Private glfAssinaDocumento As Boolean
    Private glfBordaCheia As Boolean
    Private glfContadorFonte As Short
    Private glfContadorOffSet As Integer
    Private glfContadorPagina As Integer
    Private glfDataCriacao As Date                'data de criacao do documento pdf
    Private glfDisparaMensagem As Boolean
    Private glfDocumentoFinalizado As Boolean
    Private glfFso As VBLibrary.VB6FileSystemObject
    Private glfIndiceOutline As Short
    Private glfItalico As Boolean
    Private glfLarguraImagem As Double
    Private glfLarguraLinha As Double
    ''' <summary>
    ''' Per-page widths, indexed by glfPaginaIndex - 1 and filled in points by
    ''' ConfiguraFormatoPagina; glfAlturaPagina and glfOrientacaoPagina are kept the same length.
    ''' </summary>
    Private glfLarguraPagina() As Object
    Private glfLayout As Short
    Private glfLinkPagina As Integer
    Private glfListaLinks As Object
    Private glfListaLinksPagina As Object
    Private glfLarguraString As Double
    ''' <summary>
    ''' The margin fields are Short while their properties take Double, so assigned values are
    ''' rounded to whole numbers, and anything outside ±32767 raises OverflowException.
    ''' </summary>
    Private glfMargem As Short
    Private glfMargemEsquerda As Short            'a largura da margem padrao 0 polegada /
    Private glfMargemSuperior As Short            'a largura da margem padrao 0 polegada /
    Private glfMargemInferior As Short            'a largura da margem padrao 0 polegada /
    Private glfMargemDireita As Short             'a largura da margem padrao 0 polegada | na hora de visualizar
    Private glfMargemCelula As Short              'a largura da margem padrao 0 polegada | na hora de visualizar
    Private glfNegrito As Boolean
    Private glfNumeroCatalogo As Integer          'numero do objeto
    Private glfNumeroContent As Integer           'numero do objeto
    Private glfNumeroFontes As Short
    Private glfNumeroICC As Integer               'numero do objeto
    Private glfNumeroImagens As Short             'Quantidade de imagens inseridas
    Private glfNumeroMetadata As Integer
    Private glfNumeroObjetoAtual As Integer       'numero do objeto
    Private glfNumeroPaginaLista As Object
    Private glfNumeroParent As Integer            'numero do objeto
    Private glfNumeroPagina As Integer            'numero do objeto
    Private glfNumeroResource As Integer          'numero do objeto
    Private glfObjetoCorrentePagina As Integer
    Private glfObjetoOffset As Integer
    ''' <summary>
    ''' Holds "l" or "p" per page, as written by ConfiguraOrientacaoPagina.
    ''' </summary>
    Private glfOrientacaoPagina() As Object
    ''' <summary>
    ''' The current page as a 1-based number; every per-page array is read at this value minus 1.
    ''' </summary>
    Private glfPaginaIndex As Integer
    Private glfPossuiMarcaDAgua As Boolean        'sinaliza que existe marca d'agua no documento
    Private glfPossuiPreferenciaVisao As Boolean  'Sinaliza que existe preferencias de visao
    Private glfPossuiMarcador As Boolean          'sinaliza que existe marcador para a proxima pagina
    Private glfPossuiImagem As Boolean            'sinaliza que existe uma imagem na proxima pagina
    Private glfPDFA As Boolean                    'sinaliza que deve ser gerado um PDF/A
    Private glfPropriedadeMarcadores() As tyfPropriedadeMarcador
    Private glfSublinhado As Boolean
    Private glfTamanhoFonte As Double
    Private glfTamanhoStream1 As Integer
    Private glfTamanhoStream2 As Integer
    Private glfTotalCaracteres As Integer         'variavel para contagem do primeiro offset
    Private glfUtilizaThumbs As Boolean
    Private glfUtilizaOutlines As Boolean
    ''' <summary>
    ''' Points per user unit: 1 for points, RATE_MILIMETERS or a centimetre rate otherwise.
    ''' AlturaTexto multiplies by it, while AlturaLinha divides by it.
    ''' </summary>
    Private glfUnidadeMedidaPadrao As Double
    ''' <summary>
    ''' Only meaningful when glfPossuiPreferenciaVisao is True; ConfiguraPreferenciaVisao sets the
    ''' two together.
    ''' </summary>
    Private glfVisao As enuVisaoPDF
    ''' <summary>
    ''' Whole-number zoom; 0 when the value given to ConfiguraZoom was not numeric.
    ''' </summary>
    Private glfVisualizaZoom As Short             'visualiza Zoom
    ''' <summary>
    ''' Single, so CurrentX/CurrentY can hold fractions, but ConfiguraX/ObtemX pass through Short
    ''' and lose them.
    ''' </summary>
    Private glfXCorrente As Single
    Private glfYCorrente As Single
    Private glfValorRetangulo As Integer

#Region "VB 6 Class Initialize"

    '--------------------------------------------------------------------------
    'Implantado VB6 - Class_Initialize
    '--------------------------------------------------------------------------
    Private Sub Class_Initialize_VB6()
        InicializaPdf()
    End Sub

#End Region

#Region "Propriedades Publicas"

    '
    'propriedadas/////////////////////////////////////////////////////////////////////////////
    '
    Public WriteOnly Property AbrirAposGerarPDF() As Boolean
        Set(ByVal valor As Boolean)
            glfAbrirDocumento = valor
        End Set
    End Property

    ''' <summary>
    ''' Has two sources. Through the printer path it measures the capital R in the printer's current
    ''' font, converts that height to points and then into user units. Otherwise it returns the font
    ''' size as stored, with no unit conversion.
    ''' </summary>
    Friend ReadOnly Property AlturaLinha() As Double
        Get
            'Tamanho da Fonte
            If supEhImpressoraPDF() Then
                With Impressora
                    ' Example: a text height of 12 pt with the centimetre rate 28.346 gives 12 /
                    ' 28.346 ≈ 0.423 cm.
                    AlturaLinha = Impressora.ScaleY(Impressora.TextHeight("R"), Impressora.ScaleMode, ScaleModeConstants.vbPoints) / glfUnidadeMedidaPadrao
                End With
            Else
                AlturaLinha = glfTamanhoFonte
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the raw stored value without unit conversion. An IndexOutOfRangeException
    ''' occurs if glfPaginaIndex is 0 or the array has not been grown to the current page.
    ''' </summary>
    Public Property AlturaPagina() As Double
        Get
            AlturaPagina = glfAlturaPagina(glfPaginaIndex - 1)
        End Get
        Set(ByVal valAlturaPagina As Double)
            glfAlturaPagina(glfPaginaIndex - 1) = valAlturaPagina
        End Set
    End Property

    ''' <summary>
    ''' Font size times points per unit. With millimetres, a size of 10 gives 10 × 2.834643 ≈ 28.35.
    ''' </summary>
    Public ReadOnly Property AlturaTexto() As Double
        Get
            AlturaTexto = (glfTamanhoFonte * glfUnidadeMedidaPadrao)
        End Get
    End Property

    ''' <summary>
    ''' Only stores the flag; nothing in this class reads it.
    ''' </summary>
    Friend Property AssinaDocumento() As Boolean
        Get
            AssinaDocumento = glfAssinaDocumento
        End Get
        Set(ByVal parAssinaDocumento As Boolean)
            glfAssinaDocumento = parAssinaDocumento

        End Set
    End Property

    Public WriteOnly Property Assunto() As String
        Set(ByVal valAssunto As String)
            glfAssunto = valAssunto
        End Set
    End Property

    Public WriteOnly Property Autor() As String
        Set(ByVal valAutor As String)
            glfAutor = valAutor
        End Set
    End Property

    ''' <summary>
    ''' Stores whether a message should be raised when the file is finished.
    ''' </summary>
    Public WriteOnly Property AvisaTerminoAquivo as Boolean
        Set(ByVal parMensagem as Boolean)
            glfDisparaMensagem = parMensagem
        End Set
    End Property

    '--------------------------------------------------------------------------------------------------
    ' Rotina.......: set ConfiguraAlinhamento
    ' Retorno......: L = left / R = Right / C = Centro / FJ = Full Justify
    ' Objetivo.....: Configurar o tipo de alinhamento
    '--------------------------------------------------------------------------------------------------
    Public WriteOnly Property ConfiguraAlinhamentoCelula() As enuAlinhamento
        Set(ByVal valAlinhamento As enuAlinhamento)

            ' Any value other than the four known members falls to Case Else and becomes "L".
            Select Case valAlinhamento
                Case enuAlinhamento.suAlinhamentoDireita
                    glfAlinhamento = "R"

                Case enuAlinhamento.suAlinhamentoCentro
                    glfAlinhamento = "C"

                Case enuAlinhamento.suAlinhamentoEsquerda
                    glfAlinhamento = "L"

                Case enuAlinhamento.suAlinhamentoJustificado
                    glfAlinhamento = "FJ"

                Case Else
                    glfAlinhamento = "L"

            End Select
        End Set
    End Property

    ''' <summary>
    ''' The field is cleared first, so a value that matches nothing leaves an empty border string.
    ''' </summary>
    Public WriteOnly Property ConfiguraBorda() As enuBordaCelula
        Set(ByVal valBorda As enuBordaCelula)

            'Inicializa Borda
            glfTipoBorda = ""

            'ESQUERDA - DIREITA - SUPERIOR - INFERIOR
            'Qualquer margem desenhada ou nao

            Select Case valBorda
                Case enuBordaCelula.suTodas
                    glfTipoBorda = "1"
                Case enuBordaCelula.suNenhuma
                    glfTipoBorda = "0"
                Case enuBordaCelula.suSuperior
                    glfTipoBorda = "T"
                Case enuBordaCelula.suInferior
                    glfTipoBorda = "B"
                Case enuBordaCelula.suEsquerda
                    glfTipoBorda = "L"
                Case enuBordaCelula.suDireita
                    glfTipoBorda = "R"
                ' For combined values, InStr turns both numbers into decimal text. A side code is
                ' appended whenever that side's digits occur anywhere in valBorda's digits, always
                ' in the order L, R, T, B.
                Case Else
                    If InStr(1, valBorda, enuBordaCelula.suEsquerda, CompareMethod.Text) <> 0 Then glfTipoBorda += "L"
                    If InStr(1, valBorda, enuBordaCelula.suDireita, CompareMethod.Text) <> 0 Then glfTipoBorda += "R"
                    If InStr(1, valBorda, enuBordaCelula.suSuperior, CompareMethod.Text) <> 0 Then glfTipoBorda += "T"
                    If InStr(1, valBorda, enuBordaCelula.suInferior, CompareMethod.Text) <> 0 Then glfTipoBorda += "B"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The three colour setters are untyped and differ only in the tag passed to zzzCorStream
    ''' ("BORDER", "LINE", "TEXT") and the field that receives the result.
    ''' </summary>
    Public WriteOnly Property ConfiguraCorDesenho()
        Set(ByVal valCorDesenho)
            'borda e desenho
            glfCorDesenho = zzzCorStream(valCorDesenho, "BORDER")
        End Set
    End Property

    Public WriteOnly Property ConfiguraCorLinha()
        Set(ByVal valCorLinha)
            'configura a cor da linha
            glfCorLinha = zzzCorStream(valCorLinha, "LINE")
        End Set
    End Property

    Public WriteOnly Property ConfiguraCorTexto()
        Set(ByVal valCorTexto)
            'configura cor do texto
            glfCorTexto = zzzCorStream(valCorTexto, "TEXT")
        End Set
    End Property

    ''' <summary>
    ''' The enum is turned into the stored style by zzzEstiloLinha.
    ''' </summary>
    Public WriteOnly Property ConfiguraEstiloLinha() As enuEstiloLinha
        Set(ByVal valEstiloLinha As enuEstiloLinha)
            'configura estilo linha
            glfEstiloLinha = zzzEstiloLinha(valEstiloLinha)
        End Set
    End Property

    Public WriteOnly Property ConfiguraFormatoPagina()
        Set(ByVal valFormatoPagina)

            ' ReDim Preserve sets the upper bound to exactly glfPaginaIndex - 1. It grows the
            ' three arrays to hold the current page, and would drop any entries beyond it.
            ReDim Preserve glfLarguraPagina(glfPaginaIndex - 1)
            ReDim Preserve glfAlturaPagina(glfPaginaIndex - 1)
            ReDim Preserve glfOrientacaoPagina(glfPaginaIndex - 1)

            ' A two-element array is taken as (width, height) and stored as given, with no unit
            ' conversion and no change to the page's orientation entry.
            If VBLibrary.VB6Methods.IsArray6(valFormatoPagina) Then
                glfLarguraPagina(glfPaginaIndex - 1) = valFormatoPagina(0)
                glfAlturaPagina(glfPaginaIndex - 1) = valFormatoPagina(1)

                Exit Property

            End If

            ' The sizes are in PDF points (1/72 inch). Letter is 612 × 792 (8.5 × 11 in) and Legal
            ' is 612 × 1008 (8.5 × 14 in).
            Select Case valFormatoPagina

                Case enuFormatoPagina.suA3
                    glfLarguraPagina(glfPaginaIndex - 1) = 841.89
                    glfAlturaPagina(glfPaginaIndex - 1) = 1190.55

                Case enuFormatoPagina.suA5
                    glfLarguraPagina(glfPaginaIndex - 1) = 420.94
                    glfAlturaPagina(glfPaginaIndex - 1) = 595.28

                Case enuFormatoPagina.suLetter
                    glfLarguraPagina(glfPaginaIndex - 1) = 612
                    glfAlturaPagina(glfPaginaIndex - 1) = 792

                Case enuFormatoPagina.suLegal
                    glfLarguraPagina(glfPaginaIndex - 1) = 612
                    glfAlturaPagina(glfPaginaIndex - 1) = 1008

                ' Any other value, including an A4 member if one exists, gets A4: 595.28 × 841.89
                ' pt (210 × 297 mm).
                Case Else
                    glfLarguraPagina(glfPaginaIndex - 1) = 595.28
                    glfAlturaPagina(glfPaginaIndex - 1) = 841.89

            End Select

        End Set
    End Property

    Public WriteOnly Property ConfiguraLarguraLinha() As Double
        Set(ByVal valLarguraLinha As Double)
            'configura a largura da linha
            glfLarguraLinha = valLarguraLinha
        End Set
    End Property

    Public Property ConfiguraLayout() As enuLayout
        Get
            ConfiguraLayout = glfLayout
        End Get
        Set(ByVal valLayout As enuLayout)
            ' Values outside the four accepted members are stored as 0 instead.
            If valLayout = enuLayout.suUma Or valLayout = enuLayout.suContinua Or valLayout = enuLayout.suDuas Or valLayout = enuLayout.suPadraoLayout Then
                glfLayout = valLayout

            Else
                glfLayout = 0

            End If
        End Set
    End Property

    Public ReadOnly Property ConfiguraMedida() As String
        Get
            ' Uses exact Double equality against the rate constants. Both centimetre rates report
            ' "cm", and any other rate leaves the result Nothing.
            Select Case glfUnidadeMedidaPadrao
                Case 1
                    ConfiguraMedida = "pt"
                Case RATE_MILIMETERS
                    ConfiguraMedida = "mm"
                Case RATE_CENTIMETERS, RATE_CENTIMETERS_PADRAO
                    ConfiguraMedida = "cm"
            End Select
        End Get
    End Property

    Public WriteOnly Property ConfiguraModoDesenho() As enuModoDesenho
        Set(ByVal valModoDesenho As enuModoDesenho)
            'configurar o modo de desenho
            Select Case valModoDesenho
                Case enuModoDesenho.suNormalDesenho
                    glfModoDesenho = ""
                Case enuModoDesenho.suDesenho
                    glfModoDesenho = "D"
                Case enuModoDesenho.suBordaComDesenho
                    glfModoDesenho = "DB"
                Case Else
                    glfModoDesenho = ""
            End Select
        End Set
    End Property

    Public WriteOnly Property ConfiguraOrientacaoPagina() As enuOrientacaoPDF
        Set(ByVal valOrientacaoPagina As enuOrientacaoPDF)
            ' The dimensions pass through Short, so fractional sizes are rounded. Swapping A4
            ' portrait to landscape stores 842 × 595 rather than 841.89 × 595.28.
            Dim intLargura As Short, intAltura As Short

            'Quebra o vinculo entre as variaveis
            ReDim Preserve glfLarguraPagina(glfPaginaIndex - 1)
            ReDim Preserve glfAlturaPagina(glfPaginaIndex - 1)
            ReDim Preserve glfOrientacaoPagina(glfPaginaIndex - 1)

            intLargura = glfLarguraPagina(glfPaginaIndex - 1)
            intAltura = glfAlturaPagina(glfPaginaIndex - 1)

            ' A value that is neither landscape nor portrait changes neither the size nor the
            ' orientation entry.
            Select Case valOrientacaoPagina
                Case enuOrientacaoPDF.suPaisagemPDF
                    ' Swaps only when the height exceeds the width, so setting landscape twice
                    ' changes nothing the second time; the "l" flag is written either way.
                    If intAltura > intLargura Then
                        glfLarguraPagina(glfPaginaIndex - 1) = intAltura
                        glfAlturaPagina(glfPaginaIndex - 1) = intLargura
                    End If
                    glfOrientacaoPagina(glfPaginaIndex - 1) = "l"

                    Exit Select
                Case enuOrientacaoPDF.suRetratoPDF
                    ' The mirror case: swaps only when the width exceeds the height, then marks
                    ' the page "p".
                    If intLargura > intAltura Then
                        glfLarguraPagina(glfPaginaIndex - 1) = intAltura
                        glfAlturaPagina(glfPaginaIndex - 1) = intLargura
                    End If

                    glfOrientacaoPagina(glfPaginaIndex - 1) = "p"

                    Exit Select
            End Select

            'Faz a quebra dos VINCULOS
            ReDim Preserve glfLarguraPagina(glfPaginaIndex - 1)
            ReDim Preserve glfAlturaPagina(glfPaginaIndex - 1)
            ReDim Preserve glfOrientacaoPagina(glfPaginaIndex - 1)

        End Set
    End Property

    ''' <summary>
    ''' Raising the flag here is what marks the stored view as one to use.
    ''' </summary>
    Public WriteOnly Property ConfiguraPreferenciaVisao() As enuVisaoPDF
        Set(ByVal valPreferenciaVisao As enuVisaoPDF)
            glfPossuiPreferenciaVisao = True
            glfVisao = valPreferenciaVisao
        End Set
    End Property

    Public WriteOnly Property ConfiguraRotacao() As Double
        Set(ByVal valRotacao As Double)
            ' Stored with its sign reversed; a rotation of 90 is kept as -90.
            glfAngulo = -1 * valRotacao
        End Set
    End Property

    Public WriteOnly Property ConfiguraUnidade() As enuUnidadeString
        Set(ByVal valUnidadeMedida As enuUnidadeString)
            ' Unknown values fall back to RATE_CENTIMETERS, the shorter centimetre constant, not
            ' the one a new document starts with.
            Select Case valUnidadeMedida
                Case enuUnidadeString.suPontos
                    glfUnidadeMedidaPadrao = 1
                Case enuUnidadeString.suMilimetros
                    glfUnidadeMedidaPadrao = RATE_MILIMETERS
                Case enuUnidadeString.suCentimetros
                    glfUnidadeMedidaPadrao = RATE_CENTIMETERS
                Case Else
                    glfUnidadeMedidaPadrao = RATE_CENTIMETERS
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Takes a Short, so only whole positions can be set here; CurrentX accepts fractions.
    ''' </summary>
    Public WriteOnly Property ConfiguraX() As Short
        Set(ByVal valPosicaoX As Short)
            'configura o eixo X
            glfXCorrente = valPosicaoX
        End Set
    End Property

    Public WriteOnly Property ConfiguraY() As Short
        Set(ByVal valPosicaoY As Short)
            'configura o eixo Y
            glfYCorrente = valPosicaoY
        End Set
    End Property

    Public WriteOnly Property ConfiguraZoom() As String
        Set(ByVal valZoom As String)
            ' Int rounds down, so "150.7" becomes 150 and "-1.5" becomes -2. A numeric value
            ' beyond the Short range raises OverflowException.
            If VBLibrary.VB6Methods.IsNumeric6(valZoom) Then
                glfVisualizaZoom = Int(valZoom)
            Else
                glfVisualizaZoom = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stores the flag; nothing in this class reads it.
    ''' </summary>
    Friend Property PDFA() As Boolean
        Get
            PDFA = glfPDFA
        End Get
        Set(ByVal parPDFA As Boolean)
            glfPDFA = parPDFA

        End Set
    End Property

    Public WriteOnly Property Criador() As String
        Set(ByVal valCriador As String)
            glfCriador = valCriador
        End Set
    End Property

    Friend Property CurrentX() As Single
        Get
            CurrentX = glfXCorrente
        End Get
        Set(ByVal parPosicaoX As Single)
            glfXCorrente = parPosicaoX

        End Set
    End Property

    Friend Property CurrentY() As Single
        Get
            CurrentY = glfYCorrente
        End Get
        Set(ByVal parPosicaoY As Single)
            glfYCorrente = parPosicaoY

        End Set
    End Property

    Public ReadOnly Property DocumentoFinalizado() As Boolean
        Get
            DocumentoFinalizado = glfDocumentoFinalizado
        End Get
    End Property

    Public Property EnderecoFisicoDocumento() As String
        Get
            EnderecoFisicoDocumento = glfNomeDocumento
        End Get
        Set(ByVal valNomeDocumento As String)

            ' The path is split on backslashes only. The last piece is the file name, and the text
            ' before it, trailing backslash included, is the folder.
            Dim vlstPath() As String = Nothing
            Dim vlstNomeArquivo As String = ""
            Dim vlstEnderecoFisico As String = ""

            ' The raw string is kept even when no file is opened below.
            glfNomeDocumento = valNomeDocumento    'EndereçoFisico do documento

            vlstPath = VBLibrary.VB6Methods.Split6(valNomeDocumento, "\", -1, CompareMethod.Binary)

            ' Splitting an empty string gives an array with upper bound -1, so an empty path opens
            ' no file.
            If VBLibrary.VB6ArrayMethods.UBound6(vlstPath, 1) <> -1 Then
                vlstNomeArquivo = vlstPath(VBLibrary.VB6ArrayMethods.UBound6(vlstPath, 1))
                ' Example: "C:\pdf\a.pdf" gives the name "a.pdf" and the folder "C:\pdf\", which
                ' BuildPath joins back into "C:\pdf\a.pdf". A bare "a.pdf" gives an empty folder.
                vlstEnderecoFisico = Left(valNomeDocumento, VBLibrary.VB6Methods.Len6(valNomeDocumento) - VBLibrary.VB6Methods.Len6(vlstPath(VBLibrary.VB6ArrayMethods.UBound6(vlstPath, 1))))

                glfArquivoCriado = glfFso.BuildPath(vlstEnderecoFisico, vlstNomeArquivo)

                ' An earlier output stream is closed before a new one replaces it, so two stream
                ' references are never held at once.
                If glfArquivoPDF IsNot Nothing Then glfArquivoPDF.Close()

                ' Overwrite is True and unicode is False, so an existing file of the same name is
                ' replaced with a new ASCII text file.
                glfArquivoPDF = glfFso.CreateTextFile(glfArquivoCriado, True, False)

            End If

        End Set
    End Property

    ''' <summary>
    ''' Same per-page index rule as AlturaPagina: the arrays must already reach glfPaginaIndex - 1.
    ''' </summary>
    Public Property LarguraPagina() As Double
        Get
            LarguraPagina = glfLarguraPagina(glfPaginaIndex - 1)
        End Get
        Set(ByVal valLarguraPagina As Double)
            glfLarguraPagina(glfPaginaIndex - 1) = valLarguraPagina
        End Set
    End Property

    Public WriteOnly Property MarcaDAgua() As String
        Set(ByVal valMarcaDAgua As String)
            ' Setting any text, even an empty one, marks the document as having a watermark.
            glfPossuiMarcaDAgua = True
            glfMarcaDAgua = valMarcaDAgua
        End Set
    End Property

    Public Property MargemCelula() As Double
        Get
            MargemCelula = glfMargemCelula
        End Get

        Set(ByVal valMargemCelula As Double)
            ' The Double is narrowed into the Short field. For example, 1.5 and 2.5 are both
            ' stored as 2, because the conversion rounds halves to even.
            glfMargemCelula = valMargemCelula
        End Set
    End Property

    Public Property MargemDireita() As Double
        Get
            MargemDireita = glfMargemDireita
        End Get
        Set(ByVal valMargemDireita As Double)
            glfMargemDireita = valMargemDireita
        End Set
    End Property

    Public Property MargemEsquerda() As Double
        Get
            MargemEsquerda = glfMargemEsquerda
        End Get
        Set(ByVal valMargemEsquerda As Double)
            glfMargemEsquerda = valMargemEsquerda
        End Set
    End Property

    Public Property MargemInferior() As Double
        Get
            MargemInferior = glfMargemInferior
        End Get
        Set(ByVal valMargemInferior As Double)
            glfMargemInferior = valMargemInferior
        End Set
    End Property

    Public Property MargemSuperior() As Double
        Get
            MargemSuperior = glfMargemSuperior
        End Get
        Set(ByVal valMargemSuperior As Double)
            glfMargemSuperior = valMargemSuperior
        End Set
    End Property

    Public ReadOnly Property MatrizPagina() As Integer
        Get
            ' The upper bound plus 1 is the number of elements in the page list, or 0 when it is
            ' empty with an upper bound of -1.
            MatrizPagina = VBLibrary.VB6ArrayMethods.UBound6(glfNumeroPaginaLista, 1) + 1
        End Get
    End Property

    Public ReadOnly Property NumeroPagina() As Integer
        Get
            NumeroPagina = glfNumeroPagina
        End Get
    End Property

    Public ReadOnly Property ObtemAlinhamento() As String
        Get
            Select Case glfAlinhamento
                Case "C"
                    ObtemAlinhamento = "Center"

                Case "R"
                    ObtemAlinhamento = "Right"

                Case "L"
                    ObtemAlinhamento = "Left"

                ' "FJ" set through ConfiguraAlinhamentoCelula has no case of its own, so justified
                ' alignment is reported as "Left".
                Case Else
                    ObtemAlinhamento = "Left"

            End Select

        End Get
    End Property

    Public ReadOnly Property ObtemCor() As enuCor
        Get
            ' Returns black every time, whatever colour was configured.
            ObtemCor = enuCor.suPreto
        End Get
    End Property

    Public ReadOnly Property ObtemNomeFonte() As String
        Get
            ObtemNomeFonte = glfNomeFonte
        End Get
    End Property

    Public ReadOnly Property ObtemUnidadeMedida() As enuUnidadeString
        Get
            Select Case glfUnidadeMedidaPadrao
                Case 1
                    ObtemUnidadeMedida = enuUnidadeString.suPontos
                Case RATE_MILIMETERS
                    ObtemUnidadeMedida = enuUnidadeString.suMilimetros
                Case RATE_CENTIMETERS, RATE_CENTIMETERS_PADRAO
                    ObtemUnidadeMedida = enuUnidadeString.suCentimetros
                ' A rate that matches no constant is returned converted to the enum type, which
                ' may correspond to no named member.
                Case Else
                    ObtemUnidadeMedida = glfUnidadeMedidaPadrao
            End Select
        End Get

    End Property

    Public ReadOnly Property ObtemX() As Short
        Get
            ' Narrows the Single position to Short, so 3.5 reads back as 4 and 2.5 as 2.
            ObtemX = glfXCorrente
        End Get
    End Property

    Public ReadOnly Property ObtemY() As Short
        Get
            ObtemY = glfYCorrente
        End Get
    End Property

    Public WriteOnly Property PalavraChave() As String
        Set(ByVal valPalavraChave As String)
            glfPalavrasChaves = valPalavraChave
        End Set
    End Property

    ''' <summary>
    ''' True selects filled rather than outline drawing.
    ''' </summary>
    Public WriteOnly Property Preenchimento() As Boolean
        Set(ByVal valPreenchimento As Boolean)
            glfBordaCheia = valPreenchimento
        End Set
    End Property

    Public WriteOnly Property Produtor() As String
        Set(ByVal valProdutor As String)
            glfProdutor = valProdutor
        End Set
    End Property

    ''' <summary>
    ''' Untyped, so callers receive the Short zoom boxed as Object.
    ''' </summary>
    Public ReadOnly Property TipoZoom()
        Get
            TipoZoom = glfVisualizaZoom
        End Get
    End Property

    Public WriteOnly Property Titulo() As String
        Set(ByVal valTitulo As String)
            glfTitulo = valTitulo
        End Set
    End Property

    Public WriteOnly Property UtilizaOutlines() As Boolean
        Set(ByVal valTamanho As Boolean)
            glfUtilizaOutlines = valTamanho
        End Set
    End Property

    Public WriteOnly Property UtilizaThumbs() As Boolean
        Set(ByVal valThumb As Boolean)
            glfUtilizaThumbs = valThumb
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 after showing a message for a name without a dot or a non-JPEG extension, and 0
    ''' without a message when the structure check returns no array. Otherwise it returns element 1
    ''' of the array from zzzVerificaEstruturaJPG.
    ''' </summary>
    Public Function AlturaImagem(ByVal parNomeArquivo As String) As Double

        Dim vlvEstruturaJPG = Nothing

        ' The dot test runs first, so a name such as "fotojpg" is rejected for lacking an
        ' extension before its ending is examined.
        If InStr(parNomeArquivo, ".", CompareMethod.Binary) = 0 Then
            supSMsgBox("Informe a extensão do arquivo", vbInformation)
            AlturaImagem = 0

        ElseIf UCase(Right(parNomeArquivo, 3)) <> "JPG" And
               UCase(Right(parNomeArquivo, 4)) <> "JPEG" Then
            ' The extension check is case-insensitive on the last 3 or 4 characters, so both
            ' "a.JPG" and "a.jpeg" reach the structure check.
            supSMsgBox("Formato da imagem não é suportada", vbInformation)
            AlturaImagem = 0

        Else
            vlvEstruturaJPG = zzzVerificaEstruturaJPG(parNomeArquivo)

            ' Anything other than an array from the check is treated as an unreadable image.
            If Not VBLibrary.VB6Methods.IsArray6(vlvEstruturaJPG) Then
                AlturaImagem = 0

            Else
                AlturaImagem = vlvEstruturaJPG(1)

            End If

        End If

    End Function
#End Region

End Class
