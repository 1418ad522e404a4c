Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VB = Microsoft.VisualBasic

Partial Public Class clsPDF

    'Variavel que guarda o tamanho da altura da imagem
    'Matriz com as alturas de cada pagina
    'Variavel que guarda o angulo
    'Guarda as alturas de cada pagina respectivamente com pagina e altura
    'Guarda as larguras de cada pagina respectivamente com pagina e largura
    'Guarda os links de forma respectiva pagina e link
    'Miscelanea
    'Miscelanea
    'Guarda o assunto do documento
    'Guarda o autor do documento
    'Contador de off set
    'Contador de pagina
    'Variavel que guarda o contador de fontes
    'Guarda a cor de desenho
    'Guarda o criador do documento
    'Guarda a posição X corrente do ponteiro de desenho
    'Guarda a posição Y corrente do ponteiro de desenho
    'Guarda a cor de desenho de linhas
    'Guarda a cor de desenho da fonte
    'Guarda a data de criação
    'File do stream temporário
    'objeto arquivo
    'Array que definirá o nome das fontes já configuragas no PDF
    'Caso seja true a fonte será em itálico
    'Variavel que guarda o tamanho da largura da imagem
    'Variavel que define a largura da linha de desenho
    'Guarda a página do link
    'Guarda o tamanho da largura da página a fim de evitar a formatação do documento já impresso no pdf
    'Guarda a URL do link
    'Array que guarda os links
    'Array que guarda os links de cada pagina
    'Variavel que guarda a configuração de margem para o documento
    'Variavel que guarda a margem para celulas
    'indica a margem de esquerda
    'indica a margem superior
    'Caso seja true a fonte será em negrito
    'Guarda o nome da fonte corrente
    'Contador de fontes
    'Número de imagens
    'Guarda o objeto atual do stream
    'Array que guarda o numero das paginas
    'Guarda o número da página
    'Indica o numero do objeto corrente
    'Variavel que guarda o off set
    'Array que guarda a orientação da página (paisagem ou retrato)
    'Nome temporario do stream
    'Guarda as palavras da chave
    'Guarda o produtor do documento
    'Index que guarda a página atual e o Stream
    'Caso tenha um imagem em cima de link
    'determina se o texto é sublinhado
    'Guarda o tamanho da fonte
    'Nome temporario do stream
    'Guarda o nome do link
    'Guarda o número total de stream
    'Medida padrão do documento (Pontos, centimetro)
    'Mantem o valor do retangulo atual, utilizado apos funcao ImprimeCampoPDF

    'Finaliza a página do documento
    Public Sub FinalizaPagina()

        glfPaginaIndex += 1

        ' Preserve keeps the sizes of the pages already finished, and the Ty offsets of those
        ' pages depend on them.
        ReDim Preserve glfLarguraPagina(glfPaginaIndex - 1)
        ReDim Preserve glfAlturaPagina(glfPaginaIndex - 1)
        ReDim Preserve glfOrientacaoPagina(glfPaginaIndex - 1)

        'verifica se a pagina é igual ''''''''''''''''''''''''''''''''''''''''''
        If glfLarguraPagina(glfPaginaIndex - 1) = "" Then
            ' The new slot is still Nothing, which equals "" under late binding, so a page with no
            ' size of its own inherits the width, height and orientation of the previous page.
            ' This needs glfPaginaIndex of 2 or more, which holds after InicializaPdf has filled
            ' slot 0.
            glfLarguraPagina(glfPaginaIndex - 1) = glfLarguraPagina(glfPaginaIndex - 2)
            glfAlturaPagina(glfPaginaIndex - 1) = glfAlturaPagina(glfPaginaIndex - 2)
            glfOrientacaoPagina(glfPaginaIndex - 1) = glfOrientacaoPagina(glfPaginaIndex - 2)
        End If

        'Verifica se o Cabeçalho da página está configurado
        zzzConfiguraHeader()

    End Sub
    'Imprime um código de barra
    Public Sub ImprimeCodigoBarras(ByVal parTipo As enuCodigoBarrasPDF, ByVal parResolucao As Double, ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, ByVal parAltura As Double, ByVal parCodigo As String)

        'As vezes o número é em 72 ou 96, por ex: a ANS, o que é solicitado é mais ou menos isto
        If parResolucao < 1 Or parResolucao > 3 Then
            ' Any resolution outside 1 to 3 falls back to 1, so values such as 72 or 96 give the
            ' narrowest bars. Barcode types other than the two handled below draw nothing.
            parResolucao = 1
        End If

        'Inicializa a simbacia do cód de barras código 128
        If parTipo = enuCodigoBarrasPDF.suCodigoBarras128C Then
            'Verifica se as simbacias de código de barras já foram inicializadas
            zzzInicializaCodigoBarras()

            'Desenha o código 128 utilizando a tabela 128C 
            Call zzzDesenhaCodigoBarras(parResolucao, parMargemEsquerda, parMargemSuperior, parAltura, parCodigo)
        ElseIf parTipo = enuCodigoBarrasPDF.suCodigoBarrasRegular Then

            'inicia o código de barras regular
            Call zzzInicializaCodigoBarrasRegular()

            'desenha o código de barras regular
            Call zzzDesenhaCodigoBarrasRegular(parResolucao, parMargemEsquerda, parMargemSuperior, parAltura, parCodigo)

        End If

    End Sub
    'Imprime uma linha de um texto
    Public Sub ImprimeLinha(ByVal parTexto As String, Optional ByVal parMargemEsquerda As Double = 0, Optional ByVal parMargemSuperior As Double = 0)

        Dim íc, y As Short

        Dim mStr As String
        Dim impTexto As String

        'Caso não tenha uma fonte configurada a função é finalizada na linha abaixo
        If glfNomeFonte = "" Then
            supSMsgBox("Informe a fonte para a impressão", vbInformation)
            Exit Sub
        End If

        'Formata o texto à ser impresso de acordo com o que o stream do PDF exige.
        impTexto = zzzEscapaTexto(parTexto)

        mStr = ""

        ' A margin of 0 means "continue from the current position", so an explicit 0 cannot be
        ' requested from here.
        If parMargemEsquerda = 0 Then
            parMargemEsquerda = glfXCorrente
        End If
        If parMargemSuperior = 0 Then
            parMargemSuperior = glfYCorrente
        End If

        'Verifica qual é a fonte para a impressão
        If glfNomeFonte = "" Then
            y = 1
        Else
            ' y is the 1-based position of the font in glfFonte and becomes the /F resource
            ' number. If the name is not found, y stays 0.
            For íc = 0 To CType(VB6ArrayMethods.UBound6(glfFonte, 1), Short)
                'Verifica o nome da fonte à ser impresso
                If glfFonte(íc) = glfNomeFonte Then
                    y = íc + 1
                    Exit For
                End If
            Next
        End If

        'Indica o tamanho da fonte
        If glfTamanhoFonte = 0 Then
            ' The default of 10 is stored in the field, so later lines and LarguraString also use
            ' it.
            glfTamanhoFonte = 10
        End If


        If Not glfCorTexto = "" Then
            ' The "q" saves the graphics state so the colour applies to this line only. The
            ' matching "Q" further down uses the same test, so the save and restore stay balanced.
            zzzImprimeStream(glfTemporarioStream, "q " & glfCorTexto & " ")
        End If

        'Verifica se o texto é sublinhado
        If glfSublinhado Then
            ' The underline is built before BT but written after ET, because path-drawing
            ' operators are not allowed inside a BT/ET text object.
            mStr = zzzSublinhado(False, parTexto, parMargemEsquerda * glfUnidadeMedidaPadrao, parMargemSuperior * glfUnidadeMedidaPadrao)
        End If

        zzzImprimeStream(glfTemporarioStream, "BT")

        'Indica a rotação do texto
        If glfAngulo = 0 Then
            ' PDF puts the origin at the bottom left, so y is the page height minus the top
            ' offset. Example: with the default unit of 28.35, a top of 2 on A4 gives 841.89 -
            ' 56.69 = 785.20. x adds glfMargemEsquerda before scaling, but y adds no top margin.
            zzzImprimeStream(glfTemporarioStream, zzzFormataDouble((parMargemEsquerda + glfMargemEsquerda) * glfUnidadeMedidaPadrao, 2) & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " Td")
        Else
            'Configura a rotação utilizando o Stream
            Call zzzConfiguraRotacaoStream(glfAngulo, parMargemEsquerda, parMargemSuperior)
            'Muda o angulo a 0 para não entrar em loop
            glfAngulo = 0
        End If

        'Guarda o tamanho da fonte a ser impressa
        zzzImprimeStream(glfTemporarioStream, "/F" & y & " " & zzzFormataDouble(glfTamanhoFonte, 2) & " Tf")

        ' The escaped text is written here, but the underline and the width below use parTexto as
        ' given.
        zzzImprimeStream(glfTemporarioStream, "(" & impTexto & ") Tj")

        zzzImprimeStream(glfTemporarioStream, "ET")

        If glfSublinhado Then
            zzzImprimeStream(glfTemporarioStream, mStr)
        End If

        If Not glfCorTexto = "" Then
            zzzImprimeStream(glfTemporarioStream, "Q")
        End If

        'Desconfigura o atributo sublinhado
        glfSublinhado = False

        'Ultima posição da linha
        glfXCorrente = parMargemEsquerda + LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte)

        'Quebre da linha
        glfYCorrente = parMargemSuperior + AlturaLinha

    End Sub
    'Inclui uma imagem no documento
    Public Sub IncluiImage(ByVal parNomeArquivo As String, ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, Optional ByVal parLargura As Double = 0, Optional ByVal parAltura As Double = 0, Optional ByVal parUnidadeMedida As enuUnidadeString = enuUnidadeString.suPontos, Optional ByVal parURLLink As String = "")

        Dim mTamanho As Object

        ' If the JPEG structure cannot be read, mTamanho is not an array and nothing is drawn or
        ' positioned.
        mTamanho = zzzVerificaEstruturaJPG(parNomeArquivo)

        'Calcula o tamanho da imagem
        If VB6Methods.IsArray6(mTamanho) Then

            ' When both sizes are 0, the natural size read from the JPEG is treated as points.
            ' Example: 283.46 wide becomes 10 units at 28.35.
            If parLargura = 0 And parAltura = 0 Then
                parLargura = mTamanho(0) / glfUnidadeMedidaPadrao
                parAltura = mTamanho(1) / glfUnidadeMedidaPadrao
            End If

            ' When only one size is given, the other keeps the aspect ratio. Example: an 800x600
            ' image with a width of 4 gets a height of 3.
            If parLargura = 0 Then
                parLargura = parAltura * mTamanho(0) / mTamanho(1)
            End If

            If parAltura = 0 Then
                parAltura = parLargura * mTamanho(1) / mTamanho(0)
            End If

            'Conta de imagens que estão no documento
            glfNumeroImagens += 1

            'Salva os atributos que serão mudados
            zzzImprimeStream(glfTemporarioStream, "q")
            'Verifica a largura da imagem, altura, margem esquerda e margem superior
            zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parLargura * glfUnidadeMedidaPadrao, 2) & " 0 0 " & zzzFormataDouble(parAltura * glfUnidadeMedidaPadrao, 2) & " " & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura) * glfUnidadeMedidaPadrao, 2) & " cm" & " /ImgJPEG" & glfNumeroImagens & " Do Q")
            ' These sizes are kept for InsereLink, which uses them as the link area when
            ' glfPossuiImagem is set.
            glfLarguraImagem = parLargura
            glfAlturaImagem = parAltura
            'Configura os links
            Call zzzConfiguraLink(parURLLink, "IMAGE", parMargemEsquerda, parMargemSuperior)
            'última posição do objeto
            glfXCorrente = (parMargemEsquerda + parLargura)
            ' Here the position is stored in document units, as in
            ' ImprimeLinha.
            glfYCorrente = (parMargemSuperior + parAltura)

        End If

    End Sub
    'Inicializa o Documento do PDF
    Public Sub InicializaDocumento()

        'Redimesiona lista de páginas
        VB6ArrayMethods.Redim6(glfNumeroPaginaLista, New Integer(1) {})
        'Redimesiona lista de alturas das pagina
        VB6ArrayMethods.Redim6(glfArrayAlturaPagina, New Integer(1) {})
        'Redimesiona lista de larguras das página
        VB6ArrayMethods.Redim6(glfArrayLarguraPagina, New Integer(1) {})
        'Redimensiona lista dos links de cada página
        VB6ArrayMethods.Redim6(glfListaLinksPagina, New Integer(1) {})
        'Redimensoina o tamanho do array onde guardará os links
        VB6ArrayMethods.Redim6(glfArrayLinks, New Integer(1) {})
        'Redimensiona a lista nova dos links
        VB6ArrayMethods.Redim6(glfListaLinks, New Integer(1) {})
        'Redimesiona o array que guarda as fontes
        VB6ArrayMethods.Redim6(glfArrayNumeroFonte, New Integer(1) {})

        'Seta o contador de paginas como 1
        glfNumeroPagina = 1
        'Inicializa o controlador de Off Set
        glfContadorOffSet = 1
        'Inicia o contador de imagens
        glfNumeroImagens = 0
        'Inicializa o objeto
        glfNumeroObjetoAtual = 0
        'Inciializa o contador de off set
        glfObjetoOffset = 0
        'Inicia o objeto corrente da página
        glfObjetoCorrentePagina = 0
        'Inciializa o objeto guarda as fontes
        glfNumeroFontes = 0
        'Inicia o totalcaracteres como 0
        glfTotalCaracteres = 0
        'Inicializa o objeto do stream do PDF
        glfObjetoStream = ""
        'Guarda a data de criação do documento
        glfDataCriacao = Now

        'Configura as informaçãoes do cabeçalho
        zzzConfiguraCabecalho()
        'Configura as informaçõess do documento
        zzzConfiguraInformacoes()

        'Inicializa o Stream
        zzzInicializaStream()

    End Sub
    'Prepara os arrays que serão por toda a classe
    Public Sub InicializaPdf()

        'Inicia o objeto arquivo
        glfFso = New VB6FileSystemObject

        'Carrega as fontes
        zzzCarregaFontes()

        'Inicializa o array
        glfArrayObjetoOffSet = VB6Methods.Array6()
        'Inicializa o array
        glfNumeroPaginaLista = VB6Methods.Array6()
        'Inicializa o ArrayLarguraPagina
        glfArrayLarguraPagina = VB6Methods.Array6()
        'Inicializa o ArrayAlturaPagina
        glfArrayAlturaPagina = VB6Methods.Array6()
        'Array que lista os links por página
        glfListaLinksPagina = VB6Methods.Array6()
        'Inicializa o array que guarda os links
        glfArrayLinks = VB6Methods.Array6()
        'Inicializa o array que guarda os links
        glfListaLinks = VB6Methods.Array6()
        ' Every list starts empty here and is then resized by InicializaDocumento.
        glfArrayNumeroFonte = VB6Methods.Array6()

        'Inicializa o contador de off set
        glfContadorOffSet = 1
        'Inicializa o contador das fontes
        glfContadorFonte = 1
        'Inicializa o contador das paginas
        glfContadorPagina = 1
        'Inicializa o index da página e do stream.
        glfPaginaIndex = 1

        'Verifica o link da página
        glfLinkPagina = 0

        'Verifica se o texto é subliando
        glfSublinhado = False

        'Verifica se o texto é em negrito
        glfNegrito = False
        'verifica se o texto é em itálico
        glfItalico = False

        'Unidadeo de medida padrão para o documento
        glfUnidadeMedidaPadrao = RATE_CENTIMETERS_PADRAO

        'Margens padrão para um documento
        glfMargem = glfUnidadeMedidaPadrao / 28.35

        'Configura as margens do documento
        ConfiguraMargens(glfMargem, glfMargem, -1, -1)

        'Margem para células
        glfMargemCelula = glfUnidadeMedidaPadrao * (glfMargem / 10)

        'Verifica a largura da linha
        glfLarguraLinha = 0.567
        'Última posição de escrita da linha
        glfXCorrente = glfMargemEsquerda
        ' Writing starts at the top-left margin. After the Short conversion, glfMargem is 1, since
        ' 28.3465 / 28.35 rounds to 1.
        glfYCorrente = glfMargemSuperior

        'Inicia o objeto stream
        glfObjetoStream = ""
        ' All streams start empty, and text is appended to glfTemporarioStream by
        ' zzzImprimeStream.
        glfTemporarioStream = ""
        glfEndTemporarioStream = ""
        'Configura a cor de desenho de linhas
        glfCorLinha = "0 G"
        ' "G" sets the stroke grey and "g" sets the fill grey, so lines, fills and text all start
        ' black.
        glfCorDesenho = "0 g"
        'Define a cor do texto
        glfCorTexto = "0 g"

        'Inicializa a variável que guarda as larguras de página
        ReDim Preserve glfLarguraPagina(glfPaginaIndex - 1)
        'Inicializa a variável que gurda as alturas da página
        ReDim Preserve glfAlturaPagina(glfPaginaIndex - 1)
        'Inicializa o array que guarda a orientação da página (paisagem ou retrato)
        ReDim Preserve glfOrientacaoPagina(glfPaginaIndex - 1)

        'Configura o tamanho da página do documento
        glfLarguraPagina(glfPaginaIndex - 1) = 595.28
        ' 595.28 x 841.89 points is A4, 210 x 297 mm, at 72 points per inch. The unit of 28.3465
        ' is 72 / 2.54, which is points per centimetre.
        glfAlturaPagina(glfPaginaIndex - 1) = 841.89 'Padrão A4
        'Configura a orientação da página
        glfOrientacaoPagina(glfPaginaIndex - 1) = "p"

        'Informações do documento
        glfProdutor = ""
        glfAutor = ""
        glfCriador = ""
        glfPalavrasChaves = ""
        glfAssunto = ""

    End Sub
    'Insere link no campo respectivo
    Public Sub InsereLink(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, ByVal parTexto As String, Optional ByVal parLink As String = "")

        ' These hold the width and height of the link area. They are truncated by Int and held in
        ' Short.
        Dim imgAcerto, lkAcerto As Short

        'Verifica se é sublinhado
        glfSublinhado = True
        'Verifica se existe imagem no link
        If glfPossuiImagem Then
            'configura a cor azul para o link
            ConfiguraCorTexto = enuCor.suAzul
            ' A link over an image covers the last image size stored by IncluiImage.
            imgAcerto = Int(glfLarguraImagem)
            lkAcerto = Int(glfAlturaImagem)
            'Imprime a linha
            ImprimeLinha("", parMargemEsquerda, parMargemSuperior)
        Else
            'Verifica qual objeto está com Link
            Select Case glfTipoLink

                ' The shape has already been drawn, so an empty line is printed and the link width
                ' comes from the glfLink text.
                Case "ELLIPSE"
                    imgAcerto = Int(LarguraString(glfLink, glfNomeFonte, glfTamanhoFonte))
                    lkAcerto = Int(glfTamanhoFonte)
                    ImprimeLinha("", parMargemEsquerda, parMargemSuperior)

                Case "RECTANGLE"
                    ' glfValorRetangulo is the value left by the last rectangle drawn.
                    imgAcerto = glfValorRetangulo
                    lkAcerto = Int(glfTamanhoFonte)
                    ImprimeLinha("", parMargemEsquerda, parMargemSuperior)

                Case "CELL"
                    imgAcerto = Int(LarguraString(glfLink, glfNomeFonte, glfTamanhoFonte))
                    lkAcerto = Int(glfTamanhoFonte)
                    ImprimeLinha("", parMargemEsquerda, parMargemSuperior)

                Case Else
                    'calcula a largura do texto
                    imgAcerto = Int(LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte))
                    lkAcerto = Int(glfTamanhoFonte)
                    ' Only plain links print their own text, underlined and in the current colour.
                    ImprimeLinha(parTexto, parMargemEsquerda, parMargemSuperior)
            End Select
        End If
        'Configura o link para false
        glfPossuiImagem = False
        'Configura o sublinhado para false
        glfSublinhado = False
        'Configiura o tipo do link para vazio
        glfTipoLink = ""
        'Caso o link não seja informado utiliza o texto
        If parLink = "" Then
            ' With no URL given, the visible text is also used as the link target.
            parLink = parTexto
        End If
        'Inclui o link no documento
        Call zzzInsereLink(parMargemEsquerda, parMargemSuperior, imgAcerto, lkAcerto, parTexto, parLink)

    End Sub
    'Verifica a largura da imagem JPEG
    Public Function LarguraImagem(ByVal parNomeArquivo As String) As Double

        Dim mTamanho As Object = Nothing
        'Verifica se foi informada a extensão do arquivo
        If InStr(parNomeArquivo, ".") = 0 Then
            supSMsgBox("Informe a extensão do arquivo", vbInformation)
            LarguraImagem = 0
            Exit Function
        End If
        'Verifica se o formato vai ser aceito
        If UCase(Right(parNomeArquivo, 3)) <> "JPG" And UCase(Right(parNomeArquivo, 4)) <> "JPEG" Then
            ' "JPG" is compared on the last 3 characters and "JPEG" on the last 4,
            ' case-insensitively.
            supSMsgBox("Formato da imagem não é suportada", vbInformation)
            LarguraImagem = 0
            Exit Function
        End If
        'Verifica o tamanho do arquivo JPEG
        mTamanho = zzzVerificaEstruturaJPG(parNomeArquivo)

        'verifica o tamanho da imagem
        If Not VB6Methods.IsArray6(mTamanho) Then
            ' 0 also covers a file whose JPEG structure could not be read.
            LarguraImagem = 0
        Else
            ' This returns the natural width as read from the file, not divided by
            ' glfUnidadeMedidaPadrao as IncluiImage does.
            LarguraImagem = mTamanho(0)
        End If

    End Function

End Class
