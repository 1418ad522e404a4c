' Builds one report page from the open report file and then shows it in picTexto, sends it to
' Impressora or writes it to file number parArquivo, depending on parTipoImpressao. When
' glfArquivoConfigurado is set, it first skips to the page's first logical line. It then parses
' Chr(14)-prefixed tags for fonts, line feeds, header/footer regions and images, and collects
' printable lines into glfPaginaMemoria. Plain files are copied line by line in Courier New. Next
' it builds cumulative line tops in glfMatrizLinhas, sizes picTexto from paper or content
' dimensions, and refits the font for the page-width zoom. It then paints the images and emits
' every line. Last, it recomputes scroll ranges, status text, buttons and the per-zoom font-size
' cache that the next call starts from.
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    '---------------------------------------------------------------------------------------
    ' Método    : zzzMostraFolhaGrafica
    ' Descrição : Rotina utilizada pela impressão e para exibir os dados de uma página (folha)
    '             do relatório.
    ' Parâmetros: Tipo da Exibição (Tela, Impressão ou Exportar arquivo)
    '             Quantidade de linhas impressas por polegada
    '             Número da página
    ' Retorno   : Página montada.
    '---------------------------------------------------------------------------------------
    Private Sub zzzMostraFolhaGrafica(parTipoImpressao As Short, parLinhasPolegada As Short, parPagina As Integer,
                                      Optional parArquivo As Integer = 0)
        ' ----------------------------------------------------------------------------------
        ' Verifica se numero da página solicitada é valido.
        ' Retorna para a rotina que selecionou a pagina invalida.
        ' ----------------------------------------------------------------------------------
        On Error GoTo L5

        ' Pages run from 1 to UBound6(glfMatrizPaginas, 1). A page outside that range, or
        ' glfArquivo = 0, ends the call before any shared state changes, so glfPaginaAtual,
        ' glfPaginaMemoria and the picture still describe the page shown before. parTipoImpressao
        ' is tested below for 0 (draw in picTexto), 1 (send to Impressora), 2 (write lines to
        ' parArquivo) and 3 (build the page data without drawing or writing).
        If parPagina > UBound6(glfMatrizPaginas, 1) Or parPagina <= 0 Or glfArquivo = 0 Then
            MousePointer = MousePointerConstants.vbDefault
            Return
        End If

        '----------------------------------------------------------------------------------------------------------------------------------------------
        ' Redimensiona o PictureBox com o texto, pois quando se exibe a pagina pela primeira vez o tamanho é zerado.
        ' Inicializa as variaveis
        '----------------------------------------------------------------------------------------------------------------------------------------------
        glfAreaUtil = picFilho1.Width - picVertical.Width - 0.2
        ' lfAlturaFonte stays 0 unless an <ALTURA FONTE> tag supplies a height. While it is 0,
        ' each text line's height is measured from the current font of picTexto or Impressora.
        Dim lfAlturaFonte As Single = 0
        ' Only preview mode clears picTexto; printing, export and mode 3 leave whatever is drawn
        ' there untouched.
        If parTipoImpressao = 0 Then picTexto.Cls()

        Dim lfAlturaAcumulada As Single = 0
        ' glfAlturaMaiorFonte is reset per page, so it only reflects this page's tallest font.
        ' With 99 lines per inch it becomes the line pitch.
        glfAlturaMaiorFonte = 0 ' Altura maior da fonte existente na tela
        Dim tyfImagens() As tyfImagem
        Dim inINDICE As Short
        Dim inEOF As Boolean
        Dim inPaginaDefinicao As Integer
        Dim inCaracteresLargura As Short
        Dim linhasFolhaExtendido As Short
        Dim inContadorLinhas As Short
        Dim varLinhaLida As Single
        Dim lfDesconto1 As Single
        Dim lfDesconto2 As Single
        Dim varLarguraFonte As Single
        Dim cont As Integer
        ' pgImagemCarregada tracks which page the reader is on. Images, coordinate tags and text
        ' entries are only recorded while it equals parPagina, and a page-break character inside
        ' an unscrambled line advances it, which stops collection for the rest of the loop.
        Dim pgImagemCarregada As Integer = 1
        glfPaginaAtual = parPagina
        Dim varComprimentoFonte As Single = 0
        ' glfComprimentoMaiorCaracter is reset here and later divides the paper and picture widths
        ' to get column counts for the horizontal scrollbar. A zero is therefore replaced by a
        ' measured width before that division.
        glfComprimentoMaiorCaracter = 0
        Dim varMaiorLinhaDaPagina As Single = 0
        ' Both page-size counters start at zero for each page. glfNrColunasFolha grows to the
        ' length of the longest stored text line, and glfNrLinhasFolha is filled from the stored
        ' line count or from the plain-file loop.
        glfNrLinhasFolha = 0
        glfNrColunasFolha = 0
        ' inLinhaRepetida is True once an entry has been appended for the current output line and
        ' no plain text has filled it yet. This keeps a <N> or <CR> marker line and the text after
        ' it from creating two entries.
        Dim inLinhaRepetida As Boolean = False
        Dim TamanhoFonteAtual As Single
        Dim vlTamanhoFonte As Single
        ' vlTamanhoFonteEstouraPagina holds the font name taken from the last font-change tag.
        ' While it is empty, stored lines get Courier New.
        Dim vlTamanhoFonteEstouraPagina As String = ""
        Dim vlqtRepeticao As Short
        Dim vlDsLinha As String = ""
        ' inVoltaLinhaAnterior is a countdown that a <CR> marker sets to 2. The next plain line
        ' fills the entry and lowers it to 1; the line after that is overlaid on the same entry
        ' and lowers it to 0.
        Dim inVoltaLinhaAnterior As Short = 0
        ' inLinhaRodape is True between a line opening with the Chr(14)<I> tag and one opening
        ' with Chr(14)<F>. Every entry stored in between is flagged inCabecalhoRodape, which the
        ' export filter uses.
        Dim inLinhaRodape As Boolean = False
        Dim lfAlturaTexto As Single = 0

        ' From here on, TextWidth, TextHeight, CurrentX, CurrentY and the size of picTexto are in
        ' centimetres, and every height and width derived from picTexto below uses that unit.
        picTexto.ScaleMode = ScaleModeConstants.vbCentimeters
        ReDim tyfImagens(0)
        ' Both arrays restart with only slot 0, and real entries begin at index 1. Slot 0 of
        ' glfMatrizLinhas is the zero base for cumulative heights. While tyfImagens still has only
        ' slot 0, coordinate tags go to the background image glfPanoFundo.
        ReDim glfMatrizLinhas(0)

        ' TamanhoFonteAtual starts from the per-zoom cache written at the end of the previous
        ' call. If the cached value for the current zoom is 0, the text-line code below falls back
        ' to a fixed size per zoom and stores it here. ZoomLarguraPagina falls into the Else and
        ' uses the 100% value.
        If glfZoom = enuZoom.Zoom05x Then
            TamanhoFonteAtual = glfTamanhoFonteGeralZoom050
        ElseIf glfZoom = enuZoom.Zoom2x Then
            TamanhoFonteAtual = glfTamanhoFonteGeralZoom200
        ElseIf glfZoom = enuZoom.Zoom3x Then
            TamanhoFonteAtual = glfTamanhoFonteGeralZoom300
        ElseIf glfZoom = enuZoom.Zoom4x Then
            TamanhoFonteAtual = glfTamanhoFonteGeralZoom400
        Else
            TamanhoFonteAtual = glfTamanhoFonteGeralZoom100
        End If

        ' The page box is updated only for screen and printer runs, so exporting pages (mode 2) or
        ' building data (mode 3) leaves the number the user sees alone.
        If parTipoImpressao = 0 Or parTipoImpressao = 1 Then
            '------------------------------------------------------------------------------------------------------------------------------------------------
            ' Coloca o número da página atual no MaskedBox
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            mskPaginaAtual.Text = parPagina
        End If

        ' glfPaginaMemoria is rebuilt on every call and holds only the requested page. Each entry
        ' carries the text, font name, size, bold flag, font metrics, the line-feed flag and the
        ' header/footer flag.
        ReDim glfPaginaMemoria(0)
        ' indice counts text lines stored by the configured-file parser and becomes
        ' glfNrLinhasFolha below. It is then reset to 0 and reused as the line counter while
        ' drawing.
        Dim indice As Short = 0

        '-------------------------------------------------------------------------------------------------------------------------------------------------
        ' É zerada a linha selecionada a fim de evitar que se tenha linhas selecionadas de uma página para outra.
        ' Ou seja: o usuário seleciona linhas numa página depois vai para outra página e seleciona mais linhas que serão concatenadas com as anteriores.
        '-------------------------------------------------------------------------------------------------------------------------------------------
        If parTipoImpressao = 0 Then
            glfLinhaSelecionada = 0
        End If

        ' Configured files carry Chr(14)-prefixed tags that must be parsed and unscrambled. The
        ' Else branch handles plain text, where each file line is one page line with a fixed font.
        If glfArquivoConfigurado Then
            ' ----------------------------------------------------------------------------------------------------------------------------------------------
            '' É executada uma repetição até que encontre a linha do inicio da página
            '' Primeira leitura do arquivo - para buscar corretamente a linha inicial porque com o uso de imagem essa numeração pode ser modificada
            '' Isto até que
            '' - Leia todo o arquivo.
            '' - A linha inicial seja encontrada.
            '' - O inicio da definição de uma imagem seja encontado. Neste caso, é guardado numa variável qual foi a linha que começou o carregamento
            ''   com imagem para corrigir a numeração da linha depois.
            '' Ao abrir e encontrar os bytes da imagem em formato texto, eles são convertidos para o formato bitmap grafico e armazenados na memória.
            '' Isto, para agilizar o carregamento das imagens quando o usuário desloca para uma página até então não carregada com imagens.
            '----------------------------------------------------------------------------------------------------------------------------------------------
            FileSeek6(glfArquivo, 1)
            ' This loop counts logical lines: an image block (opening <BYTESIMAGEM tag, byte
            ' lines, closing tag) counts as one, because inINDICE stays -1 from the opening tag
            ' until the closing tag resets it, and only lines read with inINDICE = 0 are counted.
            ' Example: NrLinhaInicial 3 with a five-line block second consumes 7 physical lines.
            ' Only lines holding Chr(14) are unscrambled for the tag test.
            Dim inNrLinhasDaPagina As Integer = 1
            Do While inNrLinhasDaPagina <= glfMatrizPaginas(parPagina).NrLinhaInicial And Not EOF6(glfArquivo)
                vlDsLinha = FileLineInput6(glfArquivo)
                If InStr(1, vlDsLinha, Chr(14), CompareMethod.Text) > 0 Then
                    vlDsLinha = modSUCRYPTO.supDesembString(vlDsLinha)
                    If InStr(1, vlDsLinha, Chr(14) & "<BYTESIMAGEM", CompareMethod.Text) > 0 Then
                        inINDICE = -1
                    ElseIf InStr(1, vlDsLinha, Chr(14) & "<\BYTESIMAGEM>", CompareMethod.Text) > 0 Then
                        inINDICE = 0
                    End If
                End If
                If inINDICE = 0 Then
                    inNrLinhasDaPagina += 1
                End If
            Loop
            Dim inI As Integer = glfMatrizPaginas(parPagina).NrLinhaInicial
            pgImagemCarregada = parPagina
            ' inEOF records that the start-of-page search reached end of file. Later this zeroes
            ' the visible line and column counts and disables the horizontal scrollbar.
            inEOF = EOF6(glfArquivo)
            ' inINDICE is cleared so the main loop starts outside any image block, whatever state
            ' the search loop left.
            inINDICE = 0
            If Not glfTemQuebraPagina Then
                inI += 1
            End If

            '-------------------------------------------------------------------------------------------------------------------------------------------------------
            ' Faz a leitura do arquivo a partir da linha que abre a página que se deseja exibir
            '------------------------------------------------------------------------------------------------------------------------------------------------------
            Do While Not EOF6(glfArquivo)
                vlDsLinha = FileLineInput6(glfArquivo)
                ' ----------------------------------------------------------------------------------------------------------------------------------------------
                ' Verifica se atingiu o fim da página e foi encontrado o caracter de quebra de página.
                ' ----------------------------------------------------------------------------------------------------------------------------------------------
                If InStr(vlDsLinha, Chr(12)) > 0 Then
                    Exit Do
                End If
                '---------------------- ----------------------------------------------------------------------------------------------------------------------
                ' Desembaralha a linha.
                '-----------------------------------------------------------------------------------------------------------------------------------------------
                vlDsLinha = modSUCRYPTO.supDesembString(vlDsLinha)
                ' RTrim drops trailing blanks, so stored lengths, the widest-line measurements and
                ' the overlay merge all count up to the last visible character.
                vlDsLinha = RTrim(vlDsLinha)
                ' A non-zero inINDICE means the reader is inside an image block opened on this
                ' page. Its lines are consumed here and never reach the text entries.
                If inINDICE <> 0 Then
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    ' Guarda o nome da imagem que vai ser utilizada para depois carrega-la, pois um ou mais objetos do tipo PICTUREBOX foram
                    ' criados para carregar a imagem.
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    If tyfImagens(UBound6(tyfImagens, 1)).Id = "" Then
                        tyfImagens(UBound6(tyfImagens, 1)).Caminho = zzzBuscaImagemNoArquivo(glfArquivo, vlDsLinha, "", 0)
                        inINDICE = 0
                    End If
                    ' At the closing tag, an image that has an Id is looked up by Id and
                    ' inPaginaDefinicao without the file handle, but only while the reader is
                    ' still on the requested page.
                    If InStr(1, vlDsLinha, Chr(14) & "<\BYTESIMAGEM>", CompareMethod.Text) > 0 Then
                        inINDICE = 0
                        If parPagina = pgImagemCarregada Then
                            tyfImagens(UBound6(tyfImagens, 1)).Caminho = zzzBuscaImagemNoArquivo(0, "",
                                 tyfImagens(UBound6(tyfImagens, 1)).Id, inPaginaDefinicao)
                        End If
                    End If
                Else
                    '-------------------------------------------------------------------------------------------------------------------------------------------
                    ' Conta a quantidade de linhas da página, pois caso uma imagem seja carregada pelos códigos existentes no arquivo é preciso descartar
                    ' a linha de byte da imagem e recalcular a quantidade de linhas da página a fim de exibir corretamente as linhas.
                    '-------------------------------------------------------------------------------------------------------------------------------------------
                    If inI > glfMatrizPaginas(parPagina).NrLinhaFinal _
                       Or InStr(vlDsLinha, Chr(12)) <> 0 Then
                        Exit Do
                    End If
                    inI += 1
                    ' lfAlturaTexto adds one "F" height per line read, taken from the printer font
                    ' in mode 1 and from picTexto otherwise. A page break inside the loop resets
                    ' it along with glfNrLinhasFolha.
                    If parTipoImpressao = 1 Then
                        lfAlturaTexto += Impressora.TextHeight("F")
                    Else
                        lfAlturaTexto += picTexto.TextHeight("F")
                    End If
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    ' Verifica se apareceu um caracter de quebra de página.
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    If InStr(vlDsLinha, Chr(12)) <> 0 Then
                        pgImagemCarregada += 1
                        lfAlturaTexto = 0
                        glfNrLinhasFolha = 0
                    End If
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    ' Verifica se o inicio da linha está com a tag de inicio de definição da imagem.
                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                    If InStr(1, vlDsLinha, Chr(14) & "<BYTESIMAGEM", CompareMethod.Text) > 0 Then
                        '-------------------------------------------------------------------------------------------------------------------------------------------
                        ' Somente cria uma nova variavel que que ela será utilizada.
                        ' Caso contrário a variável tyfImagens nunca terá sido utilizada.
                        '-------------------------------------------------------------------------------------------------------------------------------------------
                        If parPagina = pgImagemCarregada Then
                            inINDICE = -1
                            ReDim Preserve tyfImagens(UBound6(tyfImagens, 1) + 1)

                            ' The Id is the text between "ID=" and the next space, or the next ">"
                            ' when no space follows. Example: for "<BYTESIMAGEM ID=7
                            ' PAGINADEFINICAO=2>", the space is four characters after "ID=", so
                            ' Mid takes one character, "7".
                            If InStr(vlDsLinha, "ID=") > 0 Then
                                If InStr(InStr(vlDsLinha, "ID="), vlDsLinha, " ") > 0 Then
                                    tyfImagens(UBound6(tyfImagens, 1)).Id = Mid(vlDsLinha, InStr(vlDsLinha, "ID=") + 3, InStr(InStr(vlDsLinha, "ID="), vlDsLinha, " ") - InStr(vlDsLinha, "ID=") - 3)
                                Else
                                    tyfImagens(UBound6(tyfImagens, 1)).Id = Mid(vlDsLinha, InStr(vlDsLinha, "ID=") + 3, InStr(InStr(vlDsLinha, "ID="), vlDsLinha, ">") - InStr(vlDsLinha, "ID=") - 3)
                                End If
                            End If
                            ' PAGINADEFINICAO is cut the same way and converted implicitly to
                            ' Integer. In the example above no space follows "=2", so the ">"
                            ' bounds the value and inPaginaDefinicao becomes 2.
                            If InStr(vlDsLinha, "PAGINADEFINICAO=") > 0 Then
                                If InStr(InStr(vlDsLinha, "PAGINADEFINICAO="), vlDsLinha, " ") > 0 Then
                                    inPaginaDefinicao = Mid(vlDsLinha,
                                                            InStr(vlDsLinha, "PAGINADEFINICAO=") + Len6("PAGINADEFINICAO="),
                                                            InStr(InStr(vlDsLinha, "PAGINADEFINICAO="), vlDsLinha, " ") - InStr(vlDsLinha, "PAGINADEFINICAO=") - Len6("PAGINADEFINICAO="))
                                Else
                                    inPaginaDefinicao = Mid(vlDsLinha,
                                                            InStr(vlDsLinha, "PAGINADEFINICAO=") + Len6("PAGINADEFINICAO="),
                                                            InStr(InStr(vlDsLinha, "PAGINADEFINICAO="), vlDsLinha, ">") - InStr(vlDsLinha, "PAGINADEFINICAO=") - Len6("PAGINADEFINICAO="))
                                End If
                            End If
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------------------------------------------------
                    ' Laço com as seguintes estruturas:
                    ' If: Se encontrar a tag de coordenada da imagem guarda a vaiável de acordo com o que está escrito na linha.
                    ' Else/If: Faz da mesma forma que a estrutura if só que procura outra tag.
                    '--------------------------------------------------------------------------------------------------------------------------------------------
                    If parPagina = pgImagemCarregada Then
                        If InStr(1, vlDsLinha, Chr(14) & "<COORDENADAXIMAGEM>", CompareMethod.Text) > 0 Then
                            If UBound6(tyfImagens, 1) = 0 Then
                                ' The value is everything after the first ">", because Mid with
                                ' Len6 as length takes the rest of the line. Example:
                                ' "<COORDENADAXIMAGEM>2.5" yields "2.5", which is converted
                                ' implicitly.
                                glfPanoFundo.CoordenadaX = Mid(vlDsLinha,
                                                               InStr(vlDsLinha, ">") + 1,
                                                               Len6(vlDsLinha))
                            Else
                                tyfImagens(UBound6(tyfImagens, 1)).CoordenadaX = Mid(vlDsLinha,
                                                                                 InStr(vlDsLinha, ">") + 1,
                                                                                 Len6(vlDsLinha))
                            End If

                        ElseIf InStr(1, vlDsLinha, Chr(14) & "<COORDENADAYIMAGEM>", CompareMethod.Text) > 0 Then
                            If UBound6(tyfImagens, 1) = 0 Then
                                glfPanoFundo.CoordenadaY = Mid(vlDsLinha,
                                                               InStr(vlDsLinha, ">") + 1,
                                                               Len6(vlDsLinha))
                            Else
                                tyfImagens(UBound6(tyfImagens, 1)).CoordenadaY = Mid(vlDsLinha,
                                                                                 InStr(vlDsLinha, ">") + 1,
                                                                                 Len6(vlDsLinha))
                            End If

                        ElseIf InStr(1, vlDsLinha, Chr(14) & "<COMPRIMENTOIMAGEM>", CompareMethod.Text) > 0 Then
                            If UBound6(tyfImagens, 1) = 0 Then
                                glfPanoFundo.Comprimento = Mid(vlDsLinha,
                                                                InStr(vlDsLinha, ">") + 1,
                                                                Len6(vlDsLinha))
                            Else
                                tyfImagens(UBound6(tyfImagens, 1)).Comprimento = Mid(vlDsLinha,
                                                                                  InStr(vlDsLinha, ">") + 1,
                                                                                  Len6(vlDsLinha))
                            End If

                        ElseIf InStr(1, vlDsLinha, Chr(14) & "<ALTURAIMAGEM>", CompareMethod.Text) > 0 Then
                            If UBound6(tyfImagens, 1) = 0 Then
                                glfPanoFundo.Altura = Mid(vlDsLinha,
                                                           InStr(vlDsLinha, ">") + 1,
                                                           Len6(vlDsLinha))
                            Else
                                tyfImagens(UBound6(tyfImagens, 1)).Altura = Mid(vlDsLinha,
                                                                            InStr(vlDsLinha, ">") + 1,
                                                                            Len6(vlDsLinha))
                            End If
                        End If
                    End If

                    '-------------------------------------------------------------------------------------------------------------------------------------------
                    ' Compara a linha com os códigos de impressora:
                    '------------------------------------------------------------------------------------------------------------------------------------------
                    If Not supInStr(vlDsLinha, Chr(14) & "<T>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<PRN>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<F>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<I>") _
                       And Not supInStr(vlDsLinha, Chr(14) & Chr(12)) _
                       And Not supInStr(vlDsLinha, Chr(14) & Chr(14)) _
                       And Not supInStr(vlDsLinha, Chr(14) & "<1/4>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<1/6>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<1/8>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<ALTURA DO PAPEL>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<COMPRIMENTO FONTE>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<ALTURA FONTE>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<COMPRIMENTO DO PAPEL>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<ARQUIVOIMAGEM>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<COORDENADAXIMAGEM>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<COORDENADAYIMAGEM>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<COMPRIMENTOIMAGEM>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<ALTURAIMAGEM>") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<BYTESIMAGEM") _
                       And Not supInStr(vlDsLinha, Chr(14) & "<\BYTESIMAGEM>") Then
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        ' Verifica a quantidade de linhas que estão fora da area da página.
                        ' Isto para acertar o vertical scroll bar.
                        '
                        ' Atualiza a matriz que será utilizada para imprimir as linhas.
                        ' A matriz é preenchida de acordo com a largura da página.
                        ' Tamanho da fonte, altura da fonte e comprimento da fonte são obtidos através da impressora.
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        If linhasFolhaExtendido = 0 Then
                            ' Only lines with none of the listed tags reach here, which means
                            ' report text and the <N>/<CR> marker lines. A new entry is appended,
                            ' and lfAlturaAcumulada grows by the tallest font so far, only on the
                            ' requested page and only when no entry is waiting for text and no
                            ' <CR> overlay is pending. Otherwise the line reuses the last entry.
                            If parPagina = pgImagemCarregada Then
                                If Not inLinhaRepetida And inVoltaLinhaAnterior = 0 Then
                                    lfAlturaAcumulada += glfAlturaMaiorFonte
                                    ReDim Preserve glfPaginaMemoria(UBound6(glfPaginaMemoria, 1) + 1)
                                    inLinhaRepetida = True
                                End If
                            End If
                            ' ----------------------------------------------------------------------------------------------------------------------------------------
                            ' Verifica se a linha que está sendo lida trata de um cabeçalho ou rodapé.
                            ' ----------------------------------------------------------------------------------------------------------------------------------------
                            If inLinhaRodape Then
                                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inCabecalhoRodape = True
                            Else
                                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inCabecalhoRodape = False
                            End If
                            ' A line with both <N> and <CR> sets bold only if glbImprimeNegrito
                            ' allows it. It also flags the entry as a line feed and starts the
                            ' two-step overlay countdown, unless an overlay is already on its last
                            ' step (1).
                            If InStr(1, vlDsLinha, "<N>", CompareMethod.Text) > 0 And InStr(1, vlDsLinha, "<CR>", CompareMethod.Text) > 0 Then
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                ' Caso o caracter de volta de linha seja encontrado com negrito e cr na mesma string.
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                If glbImprimeNegrito = True Then
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito = True
                                Else
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito = False
                                End If
                                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inVoltaLinha = True
                                inContadorLinhas += 1
                                If inVoltaLinhaAnterior <> 1 Then
                                    inVoltaLinhaAnterior = 2
                                End If
                            ElseIf InStr(1, vlDsLinha, "<N>", CompareMethod.Text) <> 0 Then
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                ' Caso seja encontrado o caracter de negrito.
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                If glbImprimeNegrito = True Then
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito = True
                                Else
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito = False
                                End If
                            ElseIf InStr(1, vlDsLinha, "<CR>", CompareMethod.Text) <> 0 Then
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                ' Caso seja encontrado o caracter de volta de carro avança pagina desativado.
                                ' ----------------------------------------------------------------------------------------------------------------------------------------
                                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inVoltaLinha = True
                                inContadorLinhas += 1
                                If inVoltaLinhaAnterior <> 1 Then
                                    inVoltaLinhaAnterior = 2
                                End If
                            Else
                                ' Plain text clears inLinhaRepetida, so the next text line can
                                ' append a new entry once no overlay is pending.
                                inLinhaRepetida = False
                                ' With the countdown at 1, this text is overlaid on the last entry
                                ' instead of starting a new one. inContadorLinhas is brought back
                                ' down to balance the increment made by the marker.
                                If inVoltaLinhaAnterior = 1 Then
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    ' Reescreve a mesma linha com as strings repetidas quando o volta de linha é desativado.
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    inContadorLinhas += -1
                                    If Len6(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha) > Len6(vlDsLinha) Then
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        ' Guarda qual é a maior string para fazer a interação dela.
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        vlqtRepeticao = Len6(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha)
                                    Else
                                        vlqtRepeticao = Len6(vlDsLinha)
                                    End If
                                    ' Each position up to the longer length is compared. A blank
                                    ' in the stored text takes the new character in place; a
                                    ' Chr(0) in the stored text has the new character appended.
                                    ' Past the stored length Mid returns "", so nothing is added
                                    ' there. Example: "AB  " overlaid with "  CD" becomes "ABCD".
                                    For inCaracter As Short = 1 To vlqtRepeticao
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        ' Faz a interação de cada letra das duas strings comparando caracter por caracter
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        If Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = " " Then
                                            Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = Mid(vlDsLinha, inCaracter, 1)
                                        ElseIf Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = Chr(0) Then
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha =
                                                 glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha & Mid(vlDsLinha, inCaracter, 1)
                                        End If
                                    Next
                                ElseIf inVoltaLinhaAnterior = 0 And inContadorLinhas = 1 Then
                                    inContadorLinhas += -1
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    ' Reescreve a mesma linha com as strings repetidas quando há dois caracteres de volta de linha repetidos e desativados.
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    ReDim Preserve glfPaginaMemoria(UBound6(glfPaginaMemoria, 1) - 1)
                                    If Len6(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha) > Len6(vlDsLinha) Then
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        ' Guarda qual é a maior string para fazer a interação dela.
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        vlqtRepeticao = Len6(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha)
                                    Else
                                        vlqtRepeticao = Len6(vlDsLinha)
                                    End If
                                    For inCaracter As Short = 1 To vlqtRepeticao
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        ' Faz a interação de cada letra das duas strings comparando caracter por caracter
                                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                                        If Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = " " Then
                                            Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = Mid(vlDsLinha, inCaracter, 1)
                                        ElseIf Mid(glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha, inCaracter, 1) = Chr(0) Then
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha =
                                                 glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha & Mid(vlDsLinha, inCaracter, 1)
                                        End If
                                    Next
                                Else
                                    ' A normal line fills the entry and counts toward indice. The
                                    ' page's column count follows the longest text: a
                                    ' 132-character line after 80-character ones raises
                                    ' glfNrColunasFolha to 132.
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha = vlDsLinha
                                    indice += 1
                                    If Len6(vlDsLinha) > glfNrColunasFolha Then
                                        glfNrColunasFolha = Len6(vlDsLinha)
                                    End If
                                End If
                                ' The countdown drops by one per plain line, so a <CR> marker
                                ' affects exactly the next two text lines.
                                If inVoltaLinhaAnterior > 0 Then
                                    inVoltaLinhaAnterior = inVoltaLinhaAnterior - 1
                                End If
                                ' Only plain text lines reach this point, so font, size and
                                ' metrics are recorded for text entries and not for marker lines
                                ' that stay unfilled.
                                If vlTamanhoFonteEstouraPagina = "" Then
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).nmFonte = "Courier New"
                                Else
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).nmFonte = vlTamanhoFonteEstouraPagina
                                End If
                                ' A zero TamanhoFonteAtual means no cached or tagged size exists
                                ' yet. The fixed size per zoom is stored on the entry and also in
                                ' TamanhoFonteAtual, so later lines reuse it.
                                If TamanhoFonteAtual = 0 Then
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    ' Atualiza o tamanho da fonte de acordo com o zoom definido.
                                    ' Caso encontre alguma delas, valida a variável TamanhoFonteAtual.
                                    ' ----------------------------------------------------------------------------------------------------------------------------------------
                                    Select Case glfZoom
                                        Case enuZoom.Zoom1x
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 10
                                            TamanhoFonteAtual = 10

                                        Case enuZoom.Zoom2x
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 22
                                            TamanhoFonteAtual = 22

                                        Case enuZoom.Zoom3x
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 34
                                            TamanhoFonteAtual = 34

                                        Case enuZoom.Zoom4x
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 44
                                            TamanhoFonteAtual = 44

                                        Case enuZoom.Zoom05x
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 4
                                            TamanhoFonteAtual = 4
                                        Case Else
                                            glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 10
                                            TamanhoFonteAtual = 10
                                    End Select
                                Else
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = TamanhoFonteAtual
                                End If
                                '----------------------------------------------------------------------------------------------------------------------------------------
                                ' Faz a leitura da largura da fonte.
                                ' Como a rotina somente é executada uma vez, porque a largura é sempre a mesma, se for "zerada"
                                ' seu valor é acumulado e sempre sera atualizada setando o seu valor, ou seja, quando é diferente de zero a rotina sempre
                                ' recupera o valor acumulado.
                                '----------------------------------------------------------------------------------------------------------------------------------------
                                If varComprimentoFonte = 0 Then
                                    If parTipoImpressao = 0 Or parTipoImpressao = 3 Then
                                        picTexto.FontSize = TamanhoFonteAtual
                                        glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).comprimentoFonte = picTexto.TextWidth("F")
                                        varComprimentoFonte = picTexto.TextWidth("F")
                                    Else
                                        Impressora.FontSize = TamanhoFonteAtual
                                        glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).comprimentoFonte = Impressora.TextWidth("F")
                                        varComprimentoFonte = Impressora.TextWidth("F")
                                    End If
                                Else
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).comprimentoFonte = varComprimentoFonte
                                End If
                                '----------------------------------------------------------------------------------------------------------------------------------------
                                ' Seta os valores do negrito e tamanho da fonte caso forem encontrados.
                                '-----------------------------------------------------------------------------------------------------------------------------------------
                                If parTipoImpressao = 0 Or parTipoImpressao = 3 Then
                                    picTexto.FontBold = glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito
                                    picTexto.FontSize = glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte
                                Else
                                    Impressora.FontBold = glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito
                                    Impressora.FontSize = glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte
                                End If
                                '----------------------------------------------------------------------------------------------------------------------------------------
                                ' É feito o teste para verificar se a variável com a altura da fonte é diferente de zero.
                                ' Caso for diferente de zero significa que o arquivo contém o código da configuração manual.
                                ' A altura da fonte é atuaizada de acordo com o parâmetro que é lido no arquivo de configuração.
                                ' É verificado se a altura da fonte é maior que a variável "glfAlturaMaiorFonte" para se acertar.
                                '---------------------------------------------------------------------------------------------------------------------------------------
                                If lfAlturaFonte > 0 Then
                                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).alturaFonte = lfAlturaFonte
                                    If lfAlturaFonte > glfAlturaMaiorFonte Then
                                        glfAlturaMaiorFonte = lfAlturaFonte
                                    End If
                                Else
                                    ' Without a tagged height, modes 0, 2 and 3 read the height
                                    ' from picTexto and only the printer run reads Impressora. For
                                    ' export, the width above came from Impressora and the height
                                    ' comes from picTexto.
                                    If parTipoImpressao = 0 Or parTipoImpressao = 3 Or parTipoImpressao = 2 Then
                                        glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).alturaFonte = picTexto.TextHeight("F")
                                        If picTexto.TextHeight("F") > glfAlturaMaiorFonte Then
                                            glfAlturaMaiorFonte = picTexto.TextHeight("F")
                                        End If
                                    Else
                                        glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).alturaFonte = Impressora.TextHeight("F")
                                        If Impressora.TextHeight("F") > glfAlturaMaiorFonte Then
                                            glfAlturaMaiorFonte = Impressora.TextHeight("F")
                                        End If
                                    End If
                                End If
                                '------------------------------------------------------------------------------------------------------------------------------------------
                                ' Faz o teste para definir qual é a string com maior comprimento da página.
                                ' Isto é feito para se fazer o scroll horizontal.
                                '-----------------------------------------------------------------------------------------------------------------------------------------
                                If varComprimentoFonte > glfComprimentoMaiorCaracter Then
                                    glfComprimentoMaiorCaracter = varComprimentoFonte
                                End If
                                '-----------------------------------------------------------------------------------------------------------------------------------------
                                '' Verifica se a quantidade de linhas por polegada é 99.
                                '' Isto significará que a variável para calcular o tamanho da linha será somente o tamanho da fonte,
                                '' sem considerar o LinhasPolegada.
                                '' Podemos imaginar que seli verá um "Autolinefeed" com as linhas todas juntas sem espaço.
                                '' Caso contrário será considerado 72x4=288 ou 72x6=432 ou 72x8=576 para defenir o tamanho da linha.
                                ''--------------------------------------------------------------------------------------------------------------------------------------
                                If parLinhasPolegada = 99 Then
                                    glfTamanhoLinha = glfAlturaMaiorFonte
                                ElseIf glfZoom = enuZoom.Zoom05x Then
                                    glfTamanhoLinha = POLEGADA / parLinhasPolegada * 0.5
                                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                                    glfTamanhoLinha = POLEGADA / parLinhasPolegada
                                Else
                                    glfTamanhoLinha = POLEGADA / parLinhasPolegada * glfZoom
                                End If
                            End If
                        End If
                    ElseIf InStr(1, vlDsLinha, Chr(14) & Chr(14), CompareMethod.Text) <> 0 Then
                        vlTamanhoFonteEstouraPagina = Mid(vlDsLinha, InStr(vlDsLinha, "<"), Len6(vlDsLinha))

                        If glfZoom = enuZoom.Zoom05x Then
                            ' The size is the text after the last "<" without its final character,
                            ' scaled like the pitch. Example: a line ending "<10>" gives "10"; at
                            ' Zoom05x that becomes 5.
                            TamanhoFonteAtual = Mid(vlDsLinha, InStrRev(vlDsLinha, "<") + 1, Len6(vlDsLinha) - InStrRev(vlDsLinha, "<") - 1) * 0.5
                        ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                            TamanhoFonteAtual = Mid(vlDsLinha, InStrRev(vlDsLinha, "<") + 1, Len6(vlDsLinha) - InStrRev(vlDsLinha, "<") - 1)
                        Else
                            TamanhoFonteAtual = Mid(vlDsLinha, InStrRev(vlDsLinha, "<") + 1, Len6(vlDsLinha) - InStrRev(vlDsLinha, "<") - 1) * glfZoom
                        End If

                        ' The name is taken from just after the first "<" with length InStr(">") -
                        ' 4, which equals the name length when "<" is at position 3, right after
                        ' the two markers. Example: for markers then "<Roman 12cpi>", ">" is at
                        ' 15, giving the 11-character "Roman 12cpi".
                        vlTamanhoFonteEstouraPagina = Mid(vlDsLinha, InStr(vlDsLinha, "<"), Len6(vlDsLinha))
                        vlTamanhoFonteEstouraPagina = Mid(vlDsLinha,
                                                                     InStr(vlDsLinha, "<") + 1,
                                                                     InStr(vlDsLinha, ">") - 4)
                        ' The printer receives the font name at once. On screen the name is only
                        ' recorded and mapped to a size below.
                        If parTipoImpressao = 1 Then
                            Impressora.FontName = vlTamanhoFonteEstouraPagina
                        End If
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        ' Verifica o codigo de ROMAN que é impresso pela impressora no modo DOT MATRIX.
                        ' Se for encontrado atualiza a variavel de tamanho da fonte para que seja zoom da pagina de acordo com o tamanho da fonte.
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        If parTipoImpressao <> 1 Then
                            If InStr(vlTamanhoFonteEstouraPagina, "Draft") > 0 _
                               Or InStr(vlTamanhoFonteEstouraPagina, "Roman") > 0 Then
                                If InStr(vlTamanhoFonteEstouraPagina, "Draft") > 0 Then
                                    vlTamanhoFonteEstouraPagina = Replace(vlTamanhoFonteEstouraPagina, "Draft", "Roman", , , CType(2, CompareMethod))
                                End If
                                If glfZoom = enuZoom.Zoom05x Then
                                    Select Case LCase(vlTamanhoFonteEstouraPagina)
                                        Case LCase("Roman 10cpi")
                                            TamanhoFonteAtual = 6
                                        Case LCase("Roman 12cpi")
                                            TamanhoFonteAtual = 5
                                        Case LCase("Roman 17cpi")
                                            TamanhoFonteAtual = 3.5
                                        Case LCase("Roman 20cpi")
                                            TamanhoFonteAtual = 3
                                    End Select
                                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                                    Select Case LCase(vlTamanhoFonteEstouraPagina)
                                        Case LCase("Roman 10cpi")
                                            TamanhoFonteAtual = 12
                                        Case LCase("Roman 12cpi")
                                            TamanhoFonteAtual = 10
                                        Case LCase("Roman 17cpi")
                                            TamanhoFonteAtual = 7
                                        Case LCase("Roman 20cpi")
                                            TamanhoFonteAtual = 6
                                    End Select
                                Else
                                    Select Case LCase(vlTamanhoFonteEstouraPagina)
                                        Case LCase("Roman 10cpi")
                                            TamanhoFonteAtual = 12 * glfZoom
                                        Case LCase("Roman 12cpi")
                                            TamanhoFonteAtual = 10 * glfZoom
                                        Case LCase("Roman 17cpi")
                                            TamanhoFonteAtual = 7 * glfZoom
                                        Case LCase("Roman 20cpi")
                                            TamanhoFonteAtual = 6 * glfZoom
                                    End Select
                                End If
                            End If
                        Else
                            ' With Resume Next, an unknown font name does not jump to L5. Err 380
                            ' (invalid property value) on a Draft or Roman name maps its pitch to
                            ' a size and switches Impressora to Courier New.
                            On Error Resume Next
                            ' ----------------------------------------------------------------------------------------------------------------------------------------
                            ' Verifica se a string do arquivo requisita concatenar as duas strings a fim de utilizar uma fonte que já está instalada no OS, mas
                            ' não foi procurada pela impressora.
                            ' Ex: o arquivo pode requisitar uma fonte por exemplo "letter gothic 12cpi", esta fonte você pode não ter instalada na impressora, porém
                            ' seu sistema possui a fonte "letter gothic" que, quando necessário, é concatenado com o tamanho da fonte solicitada.
                            ' ----------------------------------------------------------------------------------------------------------------------------------------
                            Impressora.FontName = vlTamanhoFonteEstouraPagina
                            If (InStr(vlTamanhoFonteEstouraPagina, "Draft") > 0 Or InStr(vlTamanhoFonteEstouraPagina, "Roman") > 0) _
                                And Err.Number = 380 Then
                                If InStr(vlTamanhoFonteEstouraPagina, "Draft") > 0 Then
                                    vlTamanhoFonteEstouraPagina = Replace(vlTamanhoFonteEstouraPagina, "Draft", "Roman", , , vbTextCompare)
                                End If
                                Select Case LCase(vlTamanhoFonteEstouraPagina)
                                    Case LCase("Roman 10cpi")
                                        TamanhoFonteAtual = 12
                                    Case LCase("Roman 12cpi")
                                        TamanhoFonteAtual = 10
                                    Case LCase("Roman 17cpi")
                                        TamanhoFonteAtual = 7
                                    Case LCase("Roman 20cpi")
                                        TamanhoFonteAtual = 6
                                End Select
                                Impressora.FontName = "Courier New"
                            End If
                            ' Error handling returns to L5 so later failures in the loop are
                            ' reported through supTrataErro.
                            On Error GoTo L5
                        End If
                    ElseIf InStr(vlDsLinha, Chr(14) & "<CODIGODEBARRAS>") > 0 Then
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        ' Código de barras
                        ' ----------------------------------------------------------------------------------------------------------------------------------------
                        zzzImprimeCodigoBarras(vlDsLinha, True)
                    ElseIf InStr(vlDsLinha, "<COMPRIMENTO FONTE>") <> 0 Then
                        ' The tagged character width is scaled by zoom. Because
                        ' varComprimentoFonte is cleared at the end of this pass, the next text
                        ' line measures again.
                        If glfZoom = enuZoom.Zoom05x Then
                            varComprimentoFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha)) * 0.5
                        ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                            varComprimentoFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha))
                        Else
                            varComprimentoFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha)) * glfZoom
                        End If
                    ElseIf InStr(vlDsLinha, "<ALTURA FONTE>") <> 0 Then
                        ' The tagged font height is scaled by zoom and stays in effect for all
                        ' following text lines on this page.
                        If glfZoom = enuZoom.Zoom05x Then
                            lfAlturaFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha)) * 0.5
                        ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                            lfAlturaFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha))
                        Else
                            lfAlturaFonte = Mid(vlDsLinha, InStr(vlDsLinha, ">") + 1, Len6(vlDsLinha)) * glfZoom
                        End If
                    ElseIf InStr(1, vlDsLinha, Chr(14) & "<I>", CompareMethod.Text) <> 0 Or InStr(1, vlDsLinha, Chr(14) & "<F>", CompareMethod.Text) <> 0 Then
                        '-----------------------------------------------------------------------------------------------------------------------------------------
                        ' Caso seja encontrado o caracter de início de cabeçalho ou rodapé.
                        ' Caso seja encontrado o caracter de fim de cabeçalho ou rodapé.
                        '-----------------------------------------------------------------------------------------------------------------------------------------
                        If Strings.Left(LCase(vlDsLinha), 4) = Chr(14) & LCase("<I>") And Not inLinhaRodape Then
                            inLinhaRodape = True
                        ElseIf Strings.Left(LCase(vlDsLinha), 4) = Chr(14) & LCase("<F>") And inLinhaRodape Then
                            inLinhaRodape = False
                        ElseIf Strings.Left(LCase(vlDsLinha), 4) = Chr(14) & LCase("<F>") Then
                            inLinhaRodape = False
                        End If
                    End If
                End If
                ' Clearing the width here makes every text line in the next pass take its own
                ' measurement.
                varComprimentoFonte = 0
            Loop
        Else
            ' Plain files use one size for the whole page, chosen from the zoom.
            Select Case glfZoom
                Case enuZoom.Zoom1x
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 10
                    TamanhoFonteAtual = 10
                Case enuZoom.Zoom2x
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 22
                    TamanhoFonteAtual = 22
                Case enuZoom.Zoom3x
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 34
                    TamanhoFonteAtual = 34
                Case enuZoom.Zoom4x
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 44
                    TamanhoFonteAtual = 44
                Case enuZoom.Zoom05x
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 10
                    TamanhoFonteAtual = 4
                Case Else
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = 10
                    TamanhoFonteAtual = 10
            End Select
            ' picTexto gets the chosen size and Courier New so every measurement below uses the
            ' same font.
            picTexto.FontSize = TamanhoFonteAtual
            picTexto.FontName = "Courier New"

            ' For plain files, glfAlturaMaiorFonte comes from a single "F" measurement, since all
            ' lines share one font.
            If parTipoImpressao = 1 Then
                lfAlturaTexto += Impressora.TextHeight("F")
                glfAlturaMaiorFonte = Impressora.TextHeight("F")
            Else
                lfAlturaTexto += picTexto.TextHeight("F")
                glfAlturaMaiorFonte = picTexto.TextHeight("F")
            End If

            ' The file is rewound, and lines are skipped until the page's first line without any
            ' unscrambling.
            cont = 0
            FileSeek6(glfArquivo, 1)

            '--------------------------------------------------------------------------------------------------------------------------------------------------
            '' Sem configuração é apenas feita a basedo numero de linhas da página e cada uma
            '' existente no arquivo é lançada abaixo exatamente igual a sua posição no arquivo
            '--------------------------------------------------------------------------------------------------------------------------------------------------
            Do
                ' For page 1 the loop stops when the counter equals NrLinhaInicial, reading
                ' NrLinhaInicial - 1 lines; for other pages it stops once the counter passes it,
                ' reading NrLinhaInicial lines. Example: page 1 with NrLinhaInicial 1 reads
                ' nothing; page 2 with NrLinhaInicial 61 skips 61 lines.
                varLinhaLida = varLinhaLida + 1
                If parPagina = 1 Then
                    If varLinhaLida = glfMatrizPaginas(parPagina).NrLinhaInicial Then
                        Exit Do
                    End If
                ElseIf varLinhaLida > glfMatrizPaginas(parPagina).NrLinhaInicial Then
                    Exit Do
                End If
                vlDsLinha = FileLineInput6(glfArquivo)
            Loop

            ' Exactly NrLinhaSemConfiguracao lines are copied as entries, unchanged and not bold.
            For cont = 1 To glfMatrizPaginas(parPagina).NrLinhaSemConfiguracao
                vlDsLinha = FileLineInput6(glfArquivo)
                ReDim Preserve glfPaginaMemoria(UBound6(glfPaginaMemoria, 1) + 1)
                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).dsLinha = vlDsLinha
                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).nmFonte = "Courier New"
                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).tamanhoFonte = TamanhoFonteAtual
                glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).inNegrito = False
                picTexto.FontSize = TamanhoFonteAtual

                ' For the page-width zoom, the widest line's measured width, its character count
                ' and a non-zero font size are remembered for the font-fitting step.
                If glfZoom = enuZoom.ZoomLarguraPagina Then
                    If Len6(vlDsLinha) * picTexto.TextWidth("F") > varMaiorLinhaDaPagina Then
                        vlTamanhoFonte = If(TamanhoFonteAtual = 0, 1, TamanhoFonteAtual)
                        varMaiorLinhaDaPagina = Len6(vlDsLinha) * picTexto.TextWidth("F")
                        inCaracteresLargura = Len6(vlDsLinha)
                    End If
                End If

                ' Each entry's metrics come from the device it will be output to: Impressora for
                ' printing, picTexto otherwise.
                If parTipoImpressao = 1 Then
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).alturaFonte = Impressora.TextHeight("F")
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).comprimentoFonte = Impressora.TextWidth("F")
                Else
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).alturaFonte = picTexto.TextHeight("F")
                    glfPaginaMemoria(UBound6(glfPaginaMemoria, 1)).comprimentoFonte = picTexto.TextWidth("F")
                End If

                ' Each copied line adds the fixed font height and counts one sheet line.
                lfAlturaAcumulada += glfAlturaMaiorFonte
                glfNrLinhasFolha += 1
                lfAlturaTexto = lfAlturaAcumulada
            Next
        End If
        '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' Preenchendo os acumuladores de altura:
        ' glfMatrizLinhas contém a acumulação das linhas para ser impressa ou exibida.
        ' glfTamanhoLinha é utilizado quando salvar informação em disco.
        '------------------------------------------------------------------------------------------------------------------------------------------------------------------
        For cont = 1 To UBound6(glfPaginaMemoria, 1)
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' Cria a quantidade de linhas para acumular
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            ReDim Preserve glfMatrizLinhas(cont)
            ' Entries with size 0 keep the previous FontSize, so their height is measured in
            ' whatever font the line before left set.
            If glfPaginaMemoria(cont).tamanhoFonte > 0 Then picTexto.FontSize = glfPaginaMemoria(cont).tamanhoFonte
            glfMatrizLinhas(cont).AlturaLinha = picTexto.TextHeight("F")
            If glfLinhasPolegada = 99 Then
                glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + glfMatrizLinhas(cont - 1).AlturaLinha
            ElseIf cont = 1 Then
                glfMatrizLinhas(cont).AlturaAcumulada = 0
            ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + (POLEGADA / glfLinhasPolegada)
            ElseIf glfZoom = enuZoom.Zoom05x Then
                ' Example: at 6 lines per inch under Zoom05x, the step is 1.27 / 6 ≈ 0.2117, so
                ' the third line's top is about 0.4233.
                glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + (1.27 / glfLinhasPolegada)
            Else
                glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + (POLEGADA * glfZoom / glfLinhasPolegada)
            End If
        Next
        ' The page's total height is the last line's top plus its height. With no entries both
        ' come from slot 0, which is zero.
        lfAlturaAcumulada = glfMatrizLinhas(UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(UBound6(glfMatrizLinhas, 1)).AlturaLinha
        '---------------------------------------------------------------------------------------------------------------------------------------------------
        ' Para a impressão em um PictureBox, o acumulador horizontal é zerado para que seja utilizado no laço de controle de impressão linha a linha
        '----------------------------------------------------------------------------------------------------------------------------------------------------
        If parTipoImpressao = 0 Then
            ' In preview the pen returns to the top-left, and the picture takes the content
            ' height, which the paper size may replace below.
            picTexto.CurrentX = 0
            picTexto.CurrentY = 0
            picTexto.Height = lfAlturaAcumulada

        ElseIf parTipoImpressao = 1 Then
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' Na impressão o acumulador é zerado
            Impressora.CurrentX = 0
            ' The printer pen is reset so the line positions computed below are taken from the top
            ' of the sheet.
            Impressora.CurrentY = 0
        End If
        '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' O tamanho do PictureBox é feito em função do tamanho do papel existente no arquivo de configuração.
        '---------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If glfArquivoConfigurado Then
            ' Without a paper height in the file, the picture height stays at the content height
            ' from the line tops.
            If glfAlturaPapel = 0 Then
                ' --------------------------------------------------------------------------------------------------------------------------------------------------------
                ' Se não existir o código com o tamanho do papel configurado no arquivo de configuração a variável com a altura é inicializada como última linha
                ' da página de maior altura de fonte. Isto significa que, se não for encontrado o código do tamanho do papel.
                ' ---------------------------------------------------------------------------------------------------------------------------------------------------------
                glfNrLinhasFolha = indice
                If parTipoImpressao = 0 Then
                    picTexto.Height = lfAlturaAcumulada
                End If
            Else
                glfNrLinhasFolha = indice
                ' A known paper height is scaled like the fonts. Example: 28 becomes 14 under
                ' Zoom05x and 56 when glfZoom's value is 2.
                If glfZoom = enuZoom.Zoom05x Then
                    picTexto.Height = glfAlturaPapel * 0.5
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    picTexto.Height = glfAlturaPapel
                Else
                    picTexto.Height = glfAlturaPapel * glfZoom
                End If
            End If
            '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' O comprimento do papel é testado caso não seja encontrado o valor do mesmo no arquivo existe uma repetição a fim de identificar qual é o maior
            ' objeto existente na matriz.
            ' Caso contrário o comprimento será o tamanho do papel.
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------
            If parTipoImpressao = 0 Then
                ' Without a paper width, the preview width follows the widest stored line,
                ' measured in each entry's own font size.
                If glfComprimentoPapel = 0 Then
                    For cont = 1 To UBound6(glfPaginaMemoria, 1)
                        If glfPaginaMemoria(cont).tamanhoFonte > 0 Then picTexto.FontSize = glfPaginaMemoria(cont).tamanhoFonte
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------
                        ' Verifica se a impressão será feita em impressora caso seja, a biblioteca do controle "impressora" é chamada para ser calculada a largura do texto.
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------
                        If parTipoImpressao = 1 Then
                            If Len6(glfPaginaMemoria(cont).dsLinha) * Impressora.TextWidth("F") > varMaiorLinhaDaPagina Then
                                varMaiorLinhaDaPagina = Len6(glfPaginaMemoria(cont).dsLinha) * Impressora.TextWidth("F")
                            End If
                        Else
                            If Len6(glfPaginaMemoria(cont).dsLinha) * picTexto.TextWidth("F") > varMaiorLinhaDaPagina Then
                                ' Under the page-width zoom, the font size and character count of
                                ' the widest line are also kept for the fitting step.
                                If glfZoom = enuZoom.ZoomLarguraPagina Then
                                    If Len6(glfPaginaMemoria(cont).dsLinha) * picTexto.TextWidth("F") >
                                       varMaiorLinhaDaPagina Then
                                        varMaiorLinhaDaPagina = Len6(glfPaginaMemoria(cont).dsLinha) * picTexto.TextWidth("F")
                                        vlTamanhoFonte = picTexto.FontSize
                                        inCaracteresLargura = Len6(glfPaginaMemoria(cont).dsLinha)
                                    End If
                                Else
                                    varMaiorLinhaDaPagina = Len6(glfPaginaMemoria(cont).dsLinha) * picTexto.TextWidth("F")
                                End If
                            End If
                        End If
                    Next
                    If glfComprimentoMaiorCaracter * varMaiorLinhaDaPagina + glfComprimentoMaiorCaracter > 50 Then
                        picTexto.Width = 50
                    End If
                    ' The final width is the widest line plus one of the widest character widths,
                    ' so the last column is not cut off at the edge.
                    picTexto.Width = varMaiorLinhaDaPagina + glfComprimentoMaiorCaracter
                ElseIf glfZoom = enuZoom.Zoom05x Then
                    If glfComprimentoPapel * 0.5 > 50 Then
                        picTexto.Width = 50
                    End If
                    ' A known paper width is halved for Zoom05x, matching how the height was
                    ' scaled.
                    picTexto.Width = glfComprimentoPapel * 0.5
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    If glfComprimentoPapel > 50 Then
                        picTexto.Width = 50
                    End If
                    ' For the page-width zoom, the paper width itself is the width to fit. The
                    ' character count is paper width over "F" width: 21 / 0.25 gives 84
                    ' characters.
                    picTexto.Width = glfComprimentoPapel
                    varMaiorLinhaDaPagina = glfComprimentoPapel
                    vlTamanhoFonte = picTexto.FontSize
                    inCaracteresLargura = glfComprimentoPapel / picTexto.TextWidth("F")
                Else
                    If glfComprimentoPapel * glfZoom > 50 Then
                        picTexto.Width = 50
                    End If
                    picTexto.Width = glfComprimentoPapel * glfZoom
                End If
            End If
        Else
            ' Plain files take both dimensions from the paper size, scaled by zoom as above.
            If glfZoom = enuZoom.Zoom05x Then
                picTexto.Height = glfAlturaPapel * 0.5
                picTexto.Width = glfComprimentoPapel * 0.5
            ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                picTexto.Height = glfAlturaPapel
                picTexto.Width = glfComprimentoPapel
            Else
                picTexto.Height = glfAlturaPapel * glfZoom
                picTexto.Width = glfComprimentoPapel * glfZoom
            End If
        End If
        '------------------------------------------------------------------------------------------------------------------------------------------------
        ' O Indice zera a página a acida acumulação.
        ' A pintura da imagem de fundo é feita conforme a coordenada inicial.
        '------------------------------------------------------------------------------------------------------------------------------------------------
        indice = 0
        ' The background is painted with -1 before overlay images (0) and before any text, so the
        ' text and images appear on top of it.
        If glfPanoFundo.Caminho <> "" Then
            zzzPintaImagem(glfPanoFundo, parTipoImpressao, -1)
        End If

        ' The page-width zoom looks for the font size at which inCaracteresLargura characters come
        ' closest to glfAreaUtil without reaching it. The difference from the original size is
        ' then applied to every line.
        If glfZoom = enuZoom.ZoomLarguraPagina Then
            ''---------------------------------------------------------------------------------------------------------
            '' O atributo FontSize deve ser guardado para ser reinicializado quando adaptar as linhas no picture
            ''---------------------------------------------------------------------------------------------------------
            Dim varTempTamanhoFonte As Single = picTexto.FontSize
            ' Shrinking goes one point at a time until the widest line is narrower than the area.
            ' Example: starting at 10 and first fitting at 8 gives lfDesconto1 = 2 and
            ' glfDescontoZoomLarguraPagina = 8 * 100 / 10 / 100 = 0.8.
            If varMaiorLinhaDaPagina >= glfAreaUtil Then
                picTexto.FontSize = vlTamanhoFonte
                Do While varMaiorLinhaDaPagina >= glfAreaUtil
                    picTexto.FontSize -= 1
                    varMaiorLinhaDaPagina = inCaracteresLargura * picTexto.TextWidth("F")
                Loop
                glfDescontoZoomLarguraPagina = picTexto.FontSize * 100 / vlTamanhoFonte / 100
                lfDesconto1 = vlTamanhoFonte - picTexto.FontSize
            Else
                ' Growing starts from vlTamanhoFonte (0 is treated as 1) and stops at the first
                ' size that reaches the area. Stepping back one gives the largest size that fits.
                ' Example: 10 growing until 13 overflows ends at 12, so lfDesconto2 = 2 and the
                ' ratio is 1.2.
                picTexto.FontSize = If(vlTamanhoFonte = 0, 1, vlTamanhoFonte)
                Do While glfAreaUtil >= varMaiorLinhaDaPagina
                    picTexto.FontSize += 1
                    varMaiorLinhaDaPagina = inCaracteresLargura * picTexto.TextWidth("F")
                Loop
                picTexto.FontSize -= 1
                glfDescontoZoomLarguraPagina = picTexto.FontSize * 100 / vlTamanhoFonte / 100
                lfDesconto2 = picTexto.FontSize - vlTamanhoFonte
                varMaiorLinhaDaPagina = inCaracteresLargura * picTexto.TextWidth("F")
            End If
            ' The caller-visible FontSize is restored, since the fitting loops changed it only to
            ' measure.
            picTexto.FontSize = varTempTamanhoFonte
            lfDesconto1 = Abs6(lfDesconto1)
            lfDesconto2 = Abs6(lfDesconto2)
            ' Each line's height is measured again at its adjusted size, never below 1. The tops
            ' are rebuilt with the unscaled pitch POLEGADA / glfLinhasPolegada, or chained heights
            ' for 99.
            If lfDesconto2 > 0 Or lfDesconto1 Then
                For cont = 1 To UBound6(glfMatrizLinhas, 1)
                    If lfDesconto1 > 0 Then
                        picTexto.FontSize = If(glfPaginaMemoria(cont).tamanhoFonte - lfDesconto1 <= 0, 1,
                            glfPaginaMemoria(cont).tamanhoFonte - lfDesconto1)
                    Else
                        picTexto.FontSize = If(glfPaginaMemoria(cont).tamanhoFonte + lfDesconto2 <= 0, 1,
                            glfPaginaMemoria(cont).tamanhoFonte + lfDesconto2)
                    End If

                    glfMatrizLinhas(cont).AlturaLinha = picTexto.TextHeight("F")
                    If glfLinhasPolegada = 99 Then
                        glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + glfMatrizLinhas(cont - 1).AlturaLinha
                    ElseIf cont = 1 Then
                        glfMatrizLinhas(cont).AlturaAcumulada = 0
                    Else
                        glfMatrizLinhas(cont).AlturaAcumulada = glfMatrizLinhas(cont - 1).AlturaAcumulada + (POLEGADA / glfLinhasPolegada)
                    End If
                Next
            End If
            ' The picture is sized to the fitted text and centred between the left edge and the
            ' scrollbar. Example: 30 wide, 20-wide page and 1-wide scrollbar give Left = 4.5.
            picTexto.Width = varMaiorLinhaDaPagina + picTexto.TextWidth("F")
            lfAlturaAcumulada = glfMatrizLinhas(UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(UBound6(glfMatrizLinhas, 1)).AlturaLinha
            picTexto.Height = lfAlturaAcumulada
            picTexto.Left = (picFilho1.Width - picTexto.Width - picVertical.Width) / 2
        End If
        '-------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' Caso exista alguma outra imagem (p/ ser exibida em cima da imagem de fundo) a mesma é pintada no picTexto.
        '-------------------------------------------------------------------------------------------------------------------------------------------------------------
        For cont = 1 To UBound6(tyfImagens, 1)
            ' Overlay images are painted with 0, after the background and the width fitting, in
            ' the order their tags appeared.
            zzzPintaImagem(tyfImagens(cont), parTipoImpressao, 0)
        Next

        ' -----------------------------------------------------------------------------------------------------------
        '' Impressão das linhas
        ' -----------------------------------------------------------------------------------------------------------
        For cont = 1 To UBound6(glfPaginaMemoria, 1)
            ' indice restarts at 1 for the first entry drawn and gives each line's position on the
            ' fixed pitch.
            indice += 1
            If parTipoImpressao = 0 Then
                ' A zero size is written back to the entry as 10, so later uses of this page data
                ' see 10 rather than 0.
                If glfPaginaMemoria(cont).tamanhoFonte = 0 Then
                    glfPaginaMemoria(cont).tamanhoFonte = 10
                End If
                picTexto.FontSize = glfPaginaMemoria(cont).tamanhoFonte
                ' The same point difference found by the fitting step is applied here, so drawn
                ' characters match the recomputed line heights.
                If glfZoom = enuZoom.ZoomLarguraPagina Then
                    If Abs6(lfDesconto1) > 0 Then
                        picTexto.FontSize = If(picTexto.FontSize - Abs6(lfDesconto1) <= 0, 1,
                            picTexto.FontSize - Abs6(lfDesconto1))
                    Else
                        picTexto.FontSize = If(picTexto.FontSize + Abs6(lfDesconto2) <= 0, 1,
                            picTexto.FontSize + Abs6(lfDesconto2))
                    End If
                End If
                picTexto.FontBold = glfPaginaMemoria(cont).inNegrito
            ElseIf parTipoImpressao = 1 Then
                ' The printer takes each entry's stored size and bold flag without the page-width
                ' adjustment.
                Impressora.FontSize = glfPaginaMemoria(cont).tamanhoFonte
                Impressora.FontBold = glfPaginaMemoria(cont).inNegrito
            End If

            ' Width and height are read after the font is set, so they describe this line's font.
            Dim varAlturaFonte As Single
            If parTipoImpressao = 1 Then
                '-----------------------------------------------------------------------------------------------
                ' Largura da fonte de uma impressão deverá ser acumulada para
                ' fins de controle da horizontalScrollBar.
                '-----------------------------------------------------------------------------------------------
                varLarguraFonte = Impressora.TextWidth("F")
                varAlturaFonte = Impressora.TextHeight("F")
            Else
                varLarguraFonte = picTexto.TextWidth("F")
                varAlturaFonte = picTexto.TextHeight("F")
            End If

            '-----------------------------------------------------------------------------------------------------
            ' Controle de impressão de linha a linha (somente para impressão)
            ' Caso contrário verifica o tipo de impressão se for
            ' = 0 utiliza o picture = relatório
            ' = 1 utiliza a impressão física
            '-----------------------------------------------------------------------------------------------------
            Dim lfAlturaAcumuladaImpressao As Single
            ' lfAlturaAcumuladaImpressao is declared without an initializer inside the loop, so
            ' Visual Basic keeps its value between passes. At 99 lines per inch it sums font
            ' heights, and a line is placed its own height above that total. Example: heights 0.4
            ' then 0.5 put the second line at 0.9 - 0.5 = 0.4.
            If parLinhasPolegada = 99 Then
                glfTamanhoLinha = varAlturaFonte
                lfAlturaAcumuladaImpressao = lfAlturaAcumuladaImpressao + glfTamanhoLinha
            Else
                '--------------------------------------------------------------------------------------------------
                ' Define o tamanho "real" da linha (altura da fonte) em função da quantidade de linhas
                ' por polegada, em caso de impressão ou exportar texto
                'Porque é a quantidade de linhas que é enviada na impressão ou salva no arquivo
                '--------------------------------------------------------------------------------------------------
                If glfZoom = enuZoom.Zoom05x Then
                    glfTamanhoLinha = POLEGADA / parLinhasPolegada * 0.5
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    glfTamanhoLinha = POLEGADA / parLinhasPolegada
                Else
                    glfTamanhoLinha = POLEGADA / parLinhasPolegada * glfZoom
                End If

                ' With a fixed pitch, line n starts at (n - 1) × glfTamanhoLinha; the third line
                ' sits two pitches down.
                lfAlturaAcumuladaImpressao = ((indice - 1) * glfTamanhoLinha)
            End If

            Dim inI As Short
            ' Lines are emitted one character at a time. An empty line skips this loop entirely,
            ' so its vertical position is never set.
            For inI = 1 To Len6(glfPaginaMemoria(cont).dsLinha)
                If parLinhasPolegada = 99 Then
                    If parTipoImpressao = 0 Then
                        On Error Resume Next
                        ' Error 6 (overflow) while setting the vertical position means the page is
                        ' taller than the device allows. L4 reports this and ends the routine.
                        picTexto.CurrentY = lfAlturaAcumuladaImpressao - varAlturaFonte
                        If Err.Number = 6 Then
                            GoTo L4
                        End If
                        On Error GoTo L5
                    ElseIf parTipoImpressao = 1 Then
                        On Error Resume Next
                        Impressora.CurrentY = lfAlturaAcumuladaImpressao - varAlturaFonte
                        If Err.Number = 6 Then
                            GoTo L4
                        End If
                        On Error GoTo L5
                    End If
                Else
                    If parTipoImpressao = 0 Then
                        On Error Resume Next
                        picTexto.CurrentY = lfAlturaAcumuladaImpressao
                        If Err.Number = 6 Then
                            GoTo L4
                        End If
                        On Error GoTo L5
                    ElseIf parTipoImpressao = 1 Then
                        On Error Resume Next
                        Impressora.CurrentY = lfAlturaAcumuladaImpressao
                        If Err.Number = 6 Then
                            GoTo L4
                        End If
                        On Error GoTo L5
                    End If
                End If

                If parTipoImpressao = 0 Then
                    On Error Resume Next
                    If glfZoom = enuZoom.ZoomLarguraPagina Then
                        ' The column offset (inI - 1) × character width is added to CurrentX
                        ' rather than assigned, so each character's position depends on where the
                        ' previous PrintLine left CurrentX.
                        picTexto.CurrentX += (inI - 1) * picTexto.TextWidth("F")
                    Else
                        picTexto.CurrentX += (inI - 1) * glfPaginaMemoria(cont).comprimentoFonte
                    End If
                    ' Overflow on the horizontal position is reported as a page width the printer
                    ' cannot hold, and the routine ends without the status and scroll updates.
                    If Err.Number = 6 Then
                        modTALMERIA.supSMsgBox("A largura da página não é suportada pela impressora.", vbCritical)
                        Exit Sub
                    End If
                    On Error Resume Next
                    ' In preview, the cumulative top from glfMatrizLinhas is the vertical position
                    ' actually used; it replaces the value set above.
                    picTexto.CurrentY = glfMatrizLinhas(cont).AlturaAcumulada
                    If Err.Number = 6 Then
                        GoTo L4
                    End If
                    On Error GoTo L5
                    If InStr(glfPaginaMemoria(cont).dsLinha, "<CODIGODEBARRAS>") > 0 Then
                        zzzImprimeCodigoBarras(glfPaginaMemoria(cont).dsLinha, True)
                    Else
                        picTexto.PrintLine(Mid(glfPaginaMemoria(cont).dsLinha, inI, 1))
                    End If
                End If
            Next

            ' The printer receives the whole line from column 0 at the vertical position set in
            ' the character loop.
            If parTipoImpressao = 1 Then
                Impressora.CurrentX = 0
                Impressora.Imprime(glfPaginaMemoria(cont).dsLinha, True)
            ElseIf parTipoImpressao = 2 Then
                ' The two export checkboxes combine four ways. Both checked writes every line;
                ' only header/footer checked skips blank lines; only blank lines checked skips
                ' header/footer lines; neither checked skips both kinds.
                If chkExportarCabecalhoRodape.Value = CheckBoxConstants.vbChecked And chkExportarLinhasBranco.Value = CheckBoxConstants.vbChecked Then
                    FilePrintLine6(parArquivo, glfPaginaMemoria(cont).dsLinha)
                ElseIf chkExportarCabecalhoRodape.Value = CheckBoxConstants.vbChecked And chkExportarLinhasBranco.Value <> CheckBoxConstants.vbChecked Then
                    If Trim(glfPaginaMemoria(cont).dsLinha) <> "" Then
                        FilePrintLine6(parArquivo, glfPaginaMemoria(cont).dsLinha)
                    End If
                ElseIf chkExportarCabecalhoRodape.Value <> CheckBoxConstants.vbChecked And chkExportarLinhasBranco.Value = CheckBoxConstants.vbChecked Then
                    If Not glfPaginaMemoria(cont).inCabecalhoRodape Then
                        FilePrintLine6(parArquivo, glfPaginaMemoria(cont).dsLinha)
                    End If
                ElseIf Not glfPaginaMemoria(cont).inCabecalhoRodape And Trim(glfPaginaMemoria(cont).dsLinha) <> "" Then
                    FilePrintLine6(parArquivo, glfPaginaMemoria(cont).dsLinha)
                End If
            End If
        Next

        ' Errors from the divisions below are ignored rather than sent to L5, so a zero pitch or
        ' character width cannot end the routine here.
        On Error Resume Next
        '-------------------------------------------------------------------------------------------------------
        '' Controle de scroll horizontal - calcula o comprimento da maior linha encontrada.
        ' A validação é feita para que não exiba mensagem de erro caso a ultima página não possua
        ' comprimento de linha nenhum.
        '------------------------------------------------------------------------------------------------------
        If Not inEOF Then
            If glfComprimentoMaiorCaracter = 0 Then
                glfComprimentoMaiorCaracter = varLarguraFonte
            End If
            ' Visible lines are the scrollbar height over the pitch, minus one. Example: height 15
            ' with pitch 0.5 gives 29 lines.
            glfNrLinhasTela = ((picVertical.Height / glfTamanhoLinha) - 1)
            glfNrColunasTela = (((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter) - 1)
        Else
            glfNrLinhasTela = 0
            glfNrColunasTela = 0
        End If
        On Error GoTo L5

        If parTipoImpressao = 0 Or parTipoImpressao = 1 Then
            ' The status shows the displayed file name, the current page out of
            ' UBound6(glfMatrizPaginas, 1), and a zoom label. ZoomLarguraPagina gets its own
            ' label.
            lblStatus.Caption = "Arquivo aberto:" & Space(1) & glfNomeArquivoExibicao & Space(11) & "Página" & Space(1) _
                                & parPagina & Space(1) & "de" & Space(1) & UBound6(glfMatrizPaginas, 1)

            Select Case glfZoom
                Case enuZoom.Zoom1x
                    lblStatus.Caption &= Space(11) & "Zoom: 100%"

                Case enuZoom.Zoom2x
                    lblStatus.Caption &= Space(11) & "Zoom: 200%"

                Case enuZoom.Zoom3x
                    lblStatus.Caption &= Space(11) & "Zoom: 300%"

                Case enuZoom.Zoom4x
                    lblStatus.Caption &= Space(11) & "Zoom: 400%"

                Case enuZoom.Zoom05x
                    lblStatus.Caption &= Space(11) & "Zoom: 50%"

                Case enuZoom.ZoomLarguraPagina
                    lblStatus.Caption &= Space(11) & "Zoom: largura da página"

            End Select
        End If
        Me.Caption = "Visualização de Relatórios - " & glfNomeArquivoExibicao

        zzzDisponibilizaCampos(True, 1)

        ' Vertical scrolling is enabled when the page has at least as many lines as fit on screen.
        zzzEnabledScroll(UBound6(glfMatrizLinhas, 1) >= glfNrLinhasTela)

        ' When no count was stored, the page's configured and unconfigured line counts from
        ' glfMatrizPaginas are used instead.
        If glfNrLinhasFolha = 0 Then
            glfNrLinhasFolha = glfMatrizPaginas(parPagina).NrLinhaComConfiguracao +
                glfMatrizPaginas(parPagina).NrLinhaSemConfiguracao
        End If
        ' The count is then raised until the lines overrun the picture height. Example: pitch 0.5,
        ' height 10 and 18 lines end at 21, since 0.5 × 20 = 10 still fits.
        Do While glfTamanhoLinha * glfNrLinhasFolha <= picTexto.Height
            glfNrLinhasFolha += 1
        Loop
        ' The extra scroll range depends on the lines per inch: 1 for 99, and 2, 3 and 4 for 4, 6
        ' and 8. Any other value leaves zzzMaxScroll uncalled.
        If glfLinhasPolegada = 99 Then
            zzzMaxScroll(glfNrLinhasFolha - glfNrLinhasTela + 1)
        ElseIf glfLinhasPolegada = 4 Then
            zzzMaxScroll(glfNrLinhasFolha - glfNrLinhasTela + 2)
        ElseIf glfLinhasPolegada = 6 Then
            zzzMaxScroll(glfNrLinhasFolha - glfNrLinhasTela + 3)
        ElseIf glfLinhasPolegada = 8 Then
            zzzMaxScroll(glfNrLinhasFolha - glfNrLinhasTela + 4)
        End If

        glfPropriedadesScroll.LargeChange = 1
        hsbHorizontal.Value = 0
        hsbHorizontal.Min = 0
        ' With a known paper width, columns are paper width over the widest character width.
        ' Zoom05x halves this; every other zoom, page width included, multiplies by glfZoom's
        ' value.
        If glfComprimentoPapel <> 0 And Not inEOF Then
            If glfZoom = enuZoom.Zoom05x Then
                glfNrColunasFolha = glfComprimentoPapel / glfComprimentoMaiorCaracter * 0.5
            ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                glfNrColunasFolha = glfComprimentoPapel / glfComprimentoMaiorCaracter * glfZoom
            Else
                glfNrColunasFolha = glfComprimentoPapel / glfComprimentoMaiorCaracter * glfZoom
            End If
        End If
        ' The measured width replaces a zero so the division for the scrollbar maximum below has a
        ' divisor.
        If glfComprimentoMaiorCaracter = 0 Then
            glfComprimentoMaiorCaracter = picTexto.TextWidth("F")
        End If
        ' Example: a 20-wide picture with 0.25-wide characters and 60 visible columns gives a
        ' maximum of 80 - 60 + 3 = 23.
        hsbHorizontal.Max = (picTexto.Width / glfComprimentoMaiorCaracter) - glfNrColunasTela + 3
        hsbHorizontal.LargeChange = 6
        glfPropriedadesScroll.LargeChange = 6

        If parTipoImpressao = 0 Then
            '------------------------------------------------------------------------------------------------------
            ' Posições das sombras em relação ao picTexto
            '---------------------------------------------------------------------------------------------------------
            shpSombraLateral.Top = picTexto.Top + AJUSTESOMBRA
            ' The side and bottom shadow shapes follow the new picture position and size, offset
            ' by AJUSTESOMBRA.
            shpSombraLateral.Left = picTexto.Left + picTexto.Width

            shpSombraLateral.Height = picTexto.Height
            shpSombraInferior.Left = picTexto.Left + AJUSTESOMBRA
            shpSombraInferior.Top = picTexto.Top + picTexto.Height
            shpSombraInferior.Width = picTexto.Width
        End If

        MousePointer = MousePointerConstants.vbDefault

        ' Horizontal scrolling is offered only when the page is at least as wide as
        ' glfLarguraVisualizacaoFolha and the page start was found. The page-width zoom disables
        ' it in every case.
        hsbHorizontal.Enabled = ((picTexto.Width >= glfLarguraVisualizacaoFolha) And Not inEOF)
        If glfZoom = enuZoom.ZoomLarguraPagina Then
            hsbHorizontal.Enabled = False
        End If
        ' The highlighted text and its coordinates are cleared because they belonged to the
        ' previously drawn page.
        glfStringIluminada.dsTexto = ""
        glfStringIluminada.X1 = 0
        glfStringIluminada.X2 = 0
        glfStringIluminada.Y1 = 0
        glfStringIluminada.Y2 = 0

        If parTipoImpressao = 0 Then
            ' In preview, zoom buttons are disabled at the smallest and largest zoom, and
            ' navigation needs more than one page. Every other mode disables them all.
            sbbButtonBar.ButtonEnabled("Diminui zoom") = glfZoom <> enuZoom.Zoom05x
            sbbButtonBar.ButtonEnabled("Aumenta zoom") = glfZoom <> enuZoom.Zoom4x

            cmdInicial.Enabled = UBound6(glfMatrizPaginas, 1) > 1
            cmdProxima.Enabled = cmdInicial.Enabled
            cmdAnterior.Enabled = cmdInicial.Enabled
            cmdFinal.Enabled = cmdInicial.Enabled
            mskPaginaAtual.Enabled = cmdInicial.Enabled
        Else
            sbbButtonBar.ButtonEnabled("Diminui zoom") = False
            sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
            cmdInicial.Enabled = False
            cmdProxima.Enabled = False
            cmdAnterior.Enabled = False
            cmdFinal.Enabled = False
            mskPaginaAtual.Enabled = False
        End If

        '----------------------------------------------------------------------------------------------------------
        ' Preenche as variáveis de controle do zoom da tela que são utilizadas para fazer o zoom
        ' em função das fontes definidas pela página aberta.
        '----------------------------------------------------------------------------------------------------------
        If glfZoom = enuZoom.Zoom05x Then
            ' The cache holds the last font size expressed at every zoom and is read at the start
            ' of the next call. Example: 22 at Zoom2x stores 5.5, 11, 22, 33 and 44 for 50% to
            ' 400%. The page-width zoom falls to the Else and treats the size as 100%.
            glfTamanhoFonteGeralZoom050 = TamanhoFonteAtual
            glfTamanhoFonteGeralZoom100 = TamanhoFonteAtual * 2
            glfTamanhoFonteGeralZoom200 = TamanhoFonteAtual * 4
            glfTamanhoFonteGeralZoom300 = TamanhoFonteAtual * 6
            glfTamanhoFonteGeralZoom400 = TamanhoFonteAtual * 8
        ElseIf glfZoom = enuZoom.Zoom2x Then
            glfTamanhoFonteGeralZoom050 = TamanhoFonteAtual / 4
            glfTamanhoFonteGeralZoom100 = TamanhoFonteAtual / 2
            glfTamanhoFonteGeralZoom200 = TamanhoFonteAtual
            glfTamanhoFonteGeralZoom300 = TamanhoFonteAtual * 1.5
            glfTamanhoFonteGeralZoom400 = TamanhoFonteAtual * 2
        ElseIf glfZoom = enuZoom.Zoom3x Then
            glfTamanhoFonteGeralZoom050 = TamanhoFonteAtual / 6
            glfTamanhoFonteGeralZoom100 = TamanhoFonteAtual / 3
            glfTamanhoFonteGeralZoom200 = TamanhoFonteAtual / 1.5
            glfTamanhoFonteGeralZoom300 = TamanhoFonteAtual
            glfTamanhoFonteGeralZoom400 = TamanhoFonteAtual * 1.25
        ElseIf glfZoom = enuZoom.Zoom4x Then
            glfTamanhoFonteGeralZoom050 = TamanhoFonteAtual / 8
            glfTamanhoFonteGeralZoom100 = TamanhoFonteAtual / 4
            glfTamanhoFonteGeralZoom200 = TamanhoFonteAtual / 2
            glfTamanhoFonteGeralZoom300 = TamanhoFonteAtual / 1.25
            glfTamanhoFonteGeralZoom400 = TamanhoFonteAtual
        Else
            glfTamanhoFonteGeralZoom050 = TamanhoFonteAtual / 2
            glfTamanhoFonteGeralZoom100 = TamanhoFonteAtual
            glfTamanhoFonteGeralZoom200 = TamanhoFonteAtual * 2
            glfTamanhoFonteGeralZoom300 = TamanhoFonteAtual * 3
            glfTamanhoFonteGeralZoom400 = TamanhoFonteAtual * 4
        End If

        '--------------------------------------------------------------------------------------------------------
        ' Aplica zoom de acordo com a largura da pagina
        '--------------------------------------------------------------------------------------------------------
        glfExibirLarguraPapel = True
        ' glfExibirLarguraPapel is set and the printer margins are zeroed before the paper-width
        ' handler runs, so that handler sees this state as the last step after the page is built.
        glfMargemImpressora.Bottom = 0
        glfMargemImpressora.Top = 0
        glfMargemImpressora.Left = 0
        glfMargemImpressora.Right = 0
        mnuExibirLarguraPapel_Click()

        ' The normal path ends here so that control never falls into the error labels.
        Exit Sub

L4:
        ' L4 is reached only from the overflow checks on the vertical position. It reports the
        ' height problem and stops without the status and scroll updates.
        modTALMERIA.supSMsgBox("A altura da página não é suportada pela impressora.", vbCritical)
        Exit Sub

L5:
        ' Other runtime errors go to supTrataErro. When it returns True, Stop breaks into the
        ' debugger.
        If modTALMERIA.supTrataErro(Err, "") Then
            Stop
        End If
    End Sub
End Class
