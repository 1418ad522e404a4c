Imports System.IO
Imports iTextSharp.text.pdf

Partial Public Class clsPDF
                                                'Utilizado, por exemplo, para imprimir um texto ao lado de um retangulo.
                                                'Unidade Default: Milimetro
                                                'Utilizado, por exemplo, para imprimir um texto ao lado de um retangulo.
                                                'Unidade Default: Milimetro
                                                'Exemplo: para cor preta, a variavel devera receber "0 G".
                                                'estrutura e strings internas nao podem mais ser alteradas).
                                                'Exemplo: para linha tracejada, a variavel devera receber "0 0 d".
                                                'o texto e a borda que limita a celula, em qualquer direcao
                                                'Unidade Default: Pontos
                                                'Unidade Default: Pontos
                                                'Unidade Default: Pontos
                                                'Unidade Default: Pontos
                                                'preenchido e com borda ("DB") ou apenas delineado ("")
                                            'E gradualmente carregada com os comandos PDF para desenhar retangulos, ellipse, linhas, etc.
                                            '1 (borda completa, equivalente a "LRTB").
                                            'Indica o link a ser utilizado na proxima rotina que use comando do tipo /Rect no PDF

    Public Sub Celula(ByVal parTexto As String, ByVal parMargenEsqueda As Double, _
                      ByVal parMargenSuperior As Double, ByVal parTamanhoColuna As Double, _
                      ByVal parDistanciaEntreLinhas As Double, _
    Optional ByVal parURLLink As String = "")

        Dim wLarguraDisponivel As Double  'Largura disponivel para o texto dentro da celula
        Dim wPosicaoInicial As Short      'Posicao do caracter corrente do parametro parTexto
        Dim wPosicaoFim As Short          'Posicao do inicio da linha que ainda nao foi impressa
        Dim wCaracter As String           'Caracter individual que vai sendo extraido do caracter parTexto
        Dim wComprimentoMaximo As Double  'Largura maxima (em pontos) da string que pode ser desenhada para caber na celula
        Dim wPosicaoEspaco As Short       'Utilizada para saber qual foi o ultimo espaco encontrado para efetuar quebras
                                          'dentro das palavras.
        Dim wLarguraString As Short       'Largura (em pontos) acumulada dos caracteres da linha corrente. Sera utilizado
                                          'para saber, por exemplo, quando quebrar a linha.
        Dim wLimpaCelula As Double        'Posicao (margem superior) onde deve ser impressa a proxima linha da celula.
        Dim wBordaOriginal As String      'Borda a ser utilizada na linha corrente
        Dim wBordaAlterada As String      'Borda a ser utilizada a partir da segunda linha da celula
        Dim wTipoBordaRecebido As String  'Tipo de borda configurado ao iniciar a rotina
        Dim wAgir As Boolean              'Indica que ao menos uma linha da celula ja foi impressa
        Dim wBordaExtraCalculo As Short   'Contador de linhas processadas

        ' Every cell must have a border type set beforehand. An empty value is rejected rather
        ' than drawn without a border.
        If glfTipoBorda = "" Then
            Call zzzThrow("Tipo de borda não definida.")
        End If

        wComprimentoMaximo = parTamanhoColuna
        wLimpaCelula = parMargenSuperior
        ' Scales the usable width inversely with font size after removing the cell margin on both
        ' sides. For example, a column of 100 with a cell margin of 2 at size 10 gives (100 - 4) *
        ' 10 / 10 = 96, and at size 12 gives 96 * 10 / 12 = 80. A font size of zero makes this
        ' value infinite, so no line would ever wrap.
        wLarguraDisponivel = (parTamanhoColuna - 2 * glfMargemCelula) * 10 / glfTamanhoFonte

        ' Text positions are held in Short, so text longer than 32767 characters overflows these
        ' counters.
        Dim wTamanhoMaximo As Short = VBLibrary.VB6Methods.Len6(parTexto)

        'Tirar o CR/LF do final do texto (ja ha um analisador mais abaixo para caso um CR/LF escondido seja encontrado, qdo os dados
        'sao elencados caracter por caracter).
        If wTamanhoMaximo > 0 AndAlso Right(parTexto, 2) = vbCrLf Then
            wTamanhoMaximo = wTamanhoMaximo - 2
        End If

        wBordaOriginal = ""

        'Alterar LRTB para LRT e LR, pois a borda inferior so deve aparecer na ultima linha e a superior na primeira.
        wTipoBordaRecebido = glfTipoBorda
        ' A full border is split so that only the first line gets the top edge and only the last
        ' line gets the bottom edge. Middle lines get just the left and right edges.
        If glfTipoBorda = "LRTB" Or glfTipoBorda = "1" Then
            wBordaOriginal = "LRT"
            wBordaAlterada = "LR"
        Else
            wBordaAlterada = ""
            If InStr(1, glfTipoBorda, "L", CompareMethod.Text) <> 0 Then
                wBordaAlterada = wBordaAlterada & "L"
            End If
            If InStr(1, glfTipoBorda, "R", CompareMethod.Text) <> 0 Then
                wBordaAlterada = wBordaAlterada & "R"
            End If
            wBordaOriginal = If(InStr(1, glfTipoBorda, "T", CompareMethod.Text) <> 0, wBordaAlterada & "T", wBordaAlterada)
        End If

        ' A value of -1 means no space has been found yet on the current line.
        wPosicaoEspaco = -1
        wPosicaoInicial = 1
        wPosicaoFim = 1
        wLarguraString = 0
        wBordaExtraCalculo = 1

        'Percorrer a string passada por parametro caracter por caracter
        While wPosicaoInicial <= wTamanhoMaximo
            'Caracter corrente (inclusive CR/LF)
            wCaracter = Mid(parTexto, wPosicaoInicial, 1)

            'Quebra de linha (verifica se há algum "CR", escondido, Ex: parTexto = "Campo1" & chr(13) & "Campo 2")
            If wCaracter = vbCr Then
                ' The border for the line being printed must be set in glfTipoBorda before the
                ' print call, which reads it from there.
                glfTipoBorda = wBordaOriginal

                Call zzzImprimeCelula2(Mid(parTexto, wPosicaoFim, wPosicaoInicial - wPosicaoFim), _
                                            parMargenEsqueda - glfMargemCelula, wLimpaCelula, wComprimentoMaximo, _
                                            parDistanciaEntreLinhas, "")
                ' The next line starts where the previous one ended vertically.
                wLimpaCelula = glfYCorrente
                wAgir = True

                ' Skips two characters, on the assumption that a CR is always followed by LF. A
                ' bare CR therefore also drops the character that follows it.
                wPosicaoInicial = wPosicaoInicial + 2
                wPosicaoEspaco = -1
                wPosicaoFim = wPosicaoInicial
                wLarguraString = 0
                wBordaExtraCalculo = wBordaExtraCalculo + 1

                'Apos a primeira linha, apagar as bordas superiores
                If wBordaExtraCalculo = 2 Then
                    wBordaOriginal = wBordaAlterada
                End If

                Continue While
            End If

            'Achou um caracter de espaco em branco
            If wCaracter = " " Then
                wPosicaoEspaco = wPosicaoInicial
            End If

            'Acumula o comprimento ateh o caracter corrente
            wLarguraString = wLarguraString + LarguraString(wCaracter, glfNomeFonte, glfTamanhoFonte)

            'Se o comprimento da string acumulada ja ultrapassou o comprimento disponivel
            If wLarguraString > wLarguraDisponivel Then
                ' No space has been seen on this line, so the line is cut inside the word. If the
                ' very first character of the line already overflows, it is taken anyway.
                ' Otherwise the same character would be measured again on an empty line forever.
                If wPosicaoEspaco = -1 Then
                    If wPosicaoInicial = wPosicaoFim Then
                        wPosicaoInicial = wPosicaoInicial + 1
                    End If

                    'Nao achei um espaco entre as palavras :-(
                    glfTipoBorda = wBordaOriginal

                    ' The hard break ends just before the overflowing character. wPosicaoInicial
                    ' was not advanced, so that character is measured again as the first one of
                    ' the next line.
                    Call zzzImprimeCelula2(Mid(parTexto, wPosicaoFim, wPosicaoInicial - wPosicaoFim), _
                                           parMargenEsqueda - glfMargemCelula, wLimpaCelula, wComprimentoMaximo, _
                                           parDistanciaEntreLinhas, "")
                    wLimpaCelula = glfYCorrente

                    wAgir = True
                Else
                    'Achei um espaco entre as palavras :-)
                    glfTipoBorda = wBordaOriginal

                    ' The line ends at the last space and the space itself is not printed.
                    ' Characters already measured after the space are measured again on the next
                    ' line.
                    Call zzzImprimeCelula2(Mid(parTexto, wPosicaoFim, wPosicaoEspaco - wPosicaoFim), _
                                            parMargenEsqueda - glfMargemCelula, wLimpaCelula, wComprimentoMaximo, _
                                            parDistanciaEntreLinhas, "")
                    wLimpaCelula = glfYCorrente
                    wAgir = True
                    wPosicaoInicial = wPosicaoEspaco + 1
                End If

                wPosicaoEspaco = -1
                wPosicaoFim = wPosicaoInicial
                wLarguraString = 0
                wBordaExtraCalculo = wBordaExtraCalculo + 1

                'Apos a primeira linha, apagar as bordas superiores
                If wBordaExtraCalculo = 2 Then
                    wBordaOriginal = wBordaAlterada
                End If

            Else
                ' The position only advances when no break happened. The character that caused the
                ' overflow must stay unconsumed for the next line.
                wPosicaoInicial = wPosicaoInicial + 1
            End If
        End While

        'Desenha a borda final da celula
        If InStr(1, wTipoBordaRecebido, "B", CompareMethod.Text) <> 0 Or wTipoBordaRecebido = "1" Then
            wBordaOriginal = wBordaOriginal & "B"
            glfTipoBorda = wBordaOriginal
        End If
        ' If any line was already printed, the last line starts below it. Otherwise it starts at
        ' the cell top.
        wLimpaCelula = If(wAgir, glfYCorrente, wLimpaCelula)

        ' This runs even when nothing is left, so empty text still produces one bordered cell.
        Call zzzImprimeCelula2(Mid(parTexto, wPosicaoFim, wPosicaoInicial - wPosicaoFim), _
                               parMargenEsqueda - glfMargemCelula, wLimpaCelula, wComprimentoMaximo, _
                               parDistanciaEntreLinhas, "")

        ' Underline applies to a single Celula call. ConfiguraFonte sets it but never clears it,
        ' so it is cleared here.
        glfSublinhado = False
        ' Full justify changes word spacing. It is reset to zero so that text drawn afterwards is
        ' not stretched.
        If glfAlinhamento = "FJ" Then
            Call zzzImprimeStream(glfTemporarioStream, "0 Tw")
            glfLarguraString = 0
        End If

    End Sub

    'Objetivo: Definir a fonte que vamos utilizar.
    Public Sub ConfiguraFonte(ByVal parNomeFonte As enuFonte, _
                              ByVal parTamanhoFonte As Double, _
               Optional ByVal parEstiloFonte As enuEstiloFonte = enuEstiloFonte.suNormal)

        Dim wNomeFonte As String  'Nome da fonte que sera utilizada no comando Tf do PDF
        Dim wNomeFonteTemp As String   'Nome Temporario da fonte

        ' Bold and italic are recalculated on every call. Underline is not reset here.
        glfItalico = False
        glfNegrito = False

        ' An unknown font value falls back to "TimesRoman" with no style applied. The size is
        ' still set through the label below.
        If (parNomeFonte <> enuFonte.suArial And _
                      parNomeFonte <> enuFonte.suCourier And _
                      parNomeFonte <> enuFonte.suSymbol And _
                      parNomeFonte <> enuFonte.suTimes And _
                      parNomeFonte <> enuFonte.suZapfdingbats) Then
            wNomeFonte = "TimesRoman"
            glfNomeFonte = wNomeFonte
            GoTo ConfiguraFonte
        End If

        'Prepara o nome da fonte para pdf, pois em pdf, o Arial eh Helvetica
        Select Case parNomeFonte
            Case enuFonte.suArial
                wNomeFonteTemp = "Arial"
            Case enuFonte.suCourier
                wNomeFonteTemp = "Courier"
            Case enuFonte.suSymbol
                wNomeFonteTemp = "Symbol"
            Case enuFonte.suTimes
                wNomeFonteTemp = "Times"
            Case enuFonte.suZapfdingbats
                wNomeFonteTemp = "ZapfDingbats"
        End Select

        'Arial eh Helvetica em pdf
        If wNomeFonteTemp = "Arial" Then
            wNomeFonte = "Helvetica"
        Else
            wNomeFonte = wNomeFonteTemp
        End If

        If parEstiloFonte = enuEstiloFonte.suItalico Then
            glfItalico = True
        End If
        If parEstiloFonte = enuEstiloFonte.suNegrito Then
            glfNegrito = True
        End If
        If parEstiloFonte = enuEstiloFonte.suSublinhado Then
            glfSublinhado = True
        End If
        If parEstiloFonte = enuEstiloFonte.suNegritoItalico Then
            glfItalico = True
            glfNegrito = True
        End If


        ' Times names its slanted faces "Italic". The other faces handled here use "Oblique".
        If glfItalico = True And glfNegrito = False Then
            If wNomeFonte = "Times" Then
                wNomeFonte = wNomeFonte & "-Italic"
            Else
                wNomeFonte = wNomeFonte & "-Oblique"
            End If
        End If

        If glfItalico = True And glfNegrito = True Then
            If wNomeFonte = "Times" Then
                wNomeFonte = wNomeFonte & "-BoldItalic"
            Else
                wNomeFonte = wNomeFonte & "-BoldOblique"
            End If
        End If

        If glfItalico = False And glfNegrito = True Then
            wNomeFonte = wNomeFonte & "-Bold"
        End If

        If glfItalico = False And glfNegrito = False Then

            ' Plain Times must be named "Times-Roman", while the other faces keep their base name.
            ' For example, suTimes with suNormal becomes "Times-Roman".
            If wNomeFonte = "Times" Then
                wNomeFonte = wNomeFonte & "-Roman"
            Else
                wNomeFonte = wNomeFonte
            End If
        End If


        glfNomeFonte = wNomeFonte

' Reached by both paths, so the size is always updated, even for an unknown font.
ConfiguraFonte:
        glfTamanhoFonte = parTamanhoFonte
    End Sub


    'Objetivo: Configurar uma marcador/bookmark para o arquivo PDF. Este marcador agrupa os vários objetos
    '"OutLine" do arquivo PDF. Este marcador deve ser localizado rapidamente pelo usuário. É até possível
    'clicar sobre o marcador durante a leitura do arquivo e localizar rapidamente a localização do arquivo
    'PDF relativo ao marcador.

    'NOTA PARA PROGRAMADOR: Esta função tem que ser executada ANTES de ser processado o objeto na qual
    'será atrelado este marcador, caso contrário a posição "parPosicaoNaFolha" não será exata.
    Public Function ConfiguraMarcador(ByVal parNomeMarcador As String, Optional ByVal parLevel As Short = 0, _
                                      Optional ByVal parPosicaoNaFolha As Double = -1) _
                                      As Object


        'Indica que este PDF tem marcador(es)
        glfPossuiMarcador = True

        ' -1 means "use the current vertical position", so -1 itself cannot be given as a real
        ' position.
        If parPosicaoNaFolha = -1 Then
            parPosicaoNaFolha = glfYCorrente
        End If

        ' The array grows by one entry per call, starting at index 0. glfIndiceOutline is a Short,
        ' which limits the count to 32767 bookmarks.
        ReDim Preserve glfPropriedadeMarcadores(glfIndiceOutline)
        glfPropriedadeMarcadores(glfIndiceOutline).suTitulo = parNomeMarcador
        glfPropriedadeMarcadores(glfIndiceOutline).suLevel = parLevel
        glfPropriedadeMarcadores(glfIndiceOutline).suPos = parPosicaoNaFolha
        ' Records the page that is current when the bookmark is configured, not the page where the
        ' target is drawn later.
        glfPropriedadeMarcadores(glfIndiceOutline).suNumeroPagina = NumeroPagina
        glfIndiceOutline = glfIndiceOutline + 1
    End Function

    'Objetivo: Informar em qual posicao da paginas devem ser posicionadas o texto.
    'Usar esta rotina a cada nova pagina ou para mudar as margens
    Public Sub ConfiguraMargens(ByVal parMargemEsquerda As Short, ByVal parMargemSuperior As Short, _
                       Optional ByVal parMargemDireita As Short = -1, _
                       Optional ByVal parMargemInferior As Short = -1)

        glfMargemEsquerda = parMargemEsquerda
        glfMargemSuperior = parMargemSuperior
        ' -1 mirrors the opposite margin, so a margin of -1 cannot be set. For example,
        ' ConfiguraMargens(20, 30) gives right 20 and bottom 30.
        If parMargemDireita = -1 Then
            parMargemDireita = parMargemEsquerda
        End If
        If parMargemInferior = -1 Then
            parMargemInferior = parMargemSuperior
        End If
        glfMargemDireita = parMargemDireita
        glfMargemInferior = parMargemInferior

    End Sub

    Public Sub DesenhaCirculo(ByVal parMargemEsquerda As Double, _
                               ByVal parMargemSuperior As Double, _
                               ByVal parLargura As Double, _
                      Optional ByRef parAltura As Double = 0, _
                      Optional ByVal parURLLink As String = "")

        Dim wModo As String    'Corresponde ao comando PDF que sera efetuado no final para desenhar o circulo

        ' parAltura is ByRef, so when it is 0 it is replaced by the width and the caller's
        ' variable changes too.
        If parAltura = 0 Then
            parAltura = parLargura
        End If

        'Configurar o preenchimento e estilo da linha do circulo
        Select Case glfModoDesenho
            ' "h f" closes and fills, "B" fills and strokes, and "s" closes and strokes the path.
            Case "D"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                wModo = "h f"
            Case "DB"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "B"
            Case ""
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "s"

        End Select
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)
        'Posicao inicial (comando m)
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) _
                            & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                            - (parMargemSuperior + parAltura / 2) * glfUnidadeMedidaPadrao, 2) & " m")

        'Primeiro quarto (comando c)
        Call zzzImprimeStream(glfTemporarioStream, zzzCurva(parMargemEsquerda * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2 - parAltura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura / 2 - parLargura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura / 2) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior) * glfUnidadeMedidaPadrao) _
                            )

        'Segundo quarto (comando c)
        Call zzzImprimeStream(glfTemporarioStream, zzzCurva((parMargemEsquerda + parLargura / 2 + parLargura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2 - parAltura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2) * glfUnidadeMedidaPadrao) _
                            )

        'Terceiro quarto (comando c)
        Call zzzImprimeStream(glfTemporarioStream, zzzCurva((parMargemEsquerda + parLargura) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2 + parAltura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura / 2 + parLargura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda + parLargura / 2) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura) * glfUnidadeMedidaPadrao) _
                            )

        'Quarto quarto (comando c)
        Call zzzImprimeStream(glfTemporarioStream, zzzCurva((parMargemEsquerda + parLargura / 2 - parLargura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2 + parAltura / 2 * 11 / 20) * glfUnidadeMedidaPadrao, _
                                 (parMargemEsquerda) * glfUnidadeMedidaPadrao, _
                                 glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior + parAltura / 2) * glfUnidadeMedidaPadrao) _
                            )

        'Configurar a largura da linha (comando w) e aplicar o modo de desenho do circulo
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w " & wModo)

        'Configura o link sobre a area do circulo
        ConfiguraCorTexto = enuCor.suNenhumaCor
        ' The link type is set only around this call and cleared right after, so later /Rect
        ' commands do not pick it up. Link coordinates are truncated with Int.
        glfLink = "LINK"
        glfTipoLink = "ELLIPSE"
        Call zzzConfiguraLink(parURLLink, "ELLIPSE", _
                             Int(parMargemEsquerda - parLargura / 2), Int(parMargemSuperior + parAltura / 2 - parAltura / 2 * 11 / 20))
        glfTipoLink = ""

        'Posicao Corrente: margem esquerda e meio da altura do circulo
        glfXCorrente = parMargemEsquerda
        glfYCorrente = parMargemSuperior + parAltura / 2
    End Sub

    Public Sub DesenhaLinha(ByVal parMargemEsquerdaPonto1 As Double, ByVal parMargemSuperiorPonto1 As Double, _
    ByVal parMargemEsquerdaPonto2 As Double, ByVal parMargemSuperiorPonto2 As Double)

        'Configura estilo da linha
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)
        'Configura inicio e fim da linha
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerdaPonto1 * glfUnidadeMedidaPadrao, 2) _
                                              & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                              - parMargemSuperiorPonto1 * glfUnidadeMedidaPadrao, 2) & " m")
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerdaPonto2 * glfUnidadeMedidaPadrao, 2) _
                                              & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                              - parMargemSuperiorPonto2 * glfUnidadeMedidaPadrao, 2) & " l")
        'Configura preenchimento, espessura e aplica o modo de desenho da linha
        Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w S")

        'Posicao Corrente
        If parMargemEsquerdaPonto1 > parMargemEsquerdaPonto2 Then
            glfXCorrente = parMargemEsquerdaPonto1
        Else
            glfXCorrente = parMargemEsquerdaPonto2
        End If

        If parMargemSuperiorPonto1 > parMargemSuperiorPonto2 Then
            glfYCorrente = parMargemSuperiorPonto1
        Else
            glfYCorrente = parMargemSuperiorPonto2
        End If

    End Sub

    Public Sub DesenhaLinhaHorizontal(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, _
            ByVal parComprimento As Double)
        ' Builds a fill color from the stroke color. "1 0 0 RG" becomes "1 0 0 rg" and "0 G"
        ' becomes "0 g". Any other ending is treated as gray. glfCorLinha must not be empty,
        ' because Left does not accept a negative length. This overwrites glfCorDesenho, so shapes
        ' filled afterwards use the line color.
        If Right(glfCorLinha, 2) = "RG" Then
            glfCorDesenho = Left(glfCorLinha, VBLibrary.VB6Methods.Len6(glfCorLinha) - 2) & "rg"
        Else
            glfCorDesenho = Left(glfCorLinha, VBLibrary.VB6Methods.Len6(glfCorLinha) - 1) & "g"
        End If

        'Configura estilo da linha
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)
        'Configura inicio e fim da linha
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) _
                                       & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                      - parMargemSuperior * glfUnidadeMedidaPadrao, 2) & " m")
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble((parMargemEsquerda + parComprimento) * glfUnidadeMedidaPadrao, 2) _
                                       & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                          - parMargemSuperior * glfUnidadeMedidaPadrao, 2) & " l")
        'Configura preenchimento, espessura e aplica o modo de desenho da linha
        Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w S")

        'Posicao Corrente
        glfXCorrente = parMargemEsquerda + parComprimento
        glfYCorrente = parMargemSuperior
    End Sub

    Public Sub DesenhaLinhaVertical(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, _
            ByVal parComprimento As Double)
        If Right(glfCorLinha, 2) = "RG" Then
            glfCorDesenho = Left(glfCorLinha, VBLibrary.VB6Methods.Len6(glfCorLinha) - 2) & "rg"
        Else
            glfCorDesenho = Left(glfCorLinha, VBLibrary.VB6Methods.Len6(glfCorLinha) - 1) & "g"
        End If

        'Configura estilo da linha
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)
        'Configura inicio e fim da linha
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) _
                                       & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                        - parMargemSuperior * glfUnidadeMedidaPadrao, 2) & " m")
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) _
                                        & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) _
                                            - (parMargemSuperior + parComprimento) * glfUnidadeMedidaPadrao, 2) & " l")
        'Configura preenchimento, espessura e aplica o modo de desenho da linha
        Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w S")

        'Posicao Corrente
        glfXCorrente = parMargemEsquerda
        glfYCorrente = parMargemSuperior + parComprimento
    End Sub

    'Desenha um poligono a partir dos pontos informados por parametro. Os pontos sao informados em um unico
    'array, no formato (x1, y1, x2, y2, ...). O poligono e fechado ligando o ultimo ponto ao primeiro.
    Public Sub DesenhaPoligono(ByVal ParamArray parArray() As Object)

        Dim wModo As String    'Corresponde ao comando PDF que sera efetuado no final para desenhar o poligono
        Dim wNumeroPontos As Double
        Dim wPontoAtual As Short

        ' The caller passes one array of coordinates, which arrives as parArray(0). Six
        ' coordinates x1, y1 to x3, y3, indexed from 0, give 3 points.
        wNumeroPontos = (VBLibrary.VB6ArrayMethods.UBound6(parArray(0), 1) + 1) / 2

        'Configurar o preenchimento e estilo da linha do poligono
        Select Case glfModoDesenho
            Case "D"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                wModo = "h f"
            Case "DB"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "B"
            Case ""
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "s"

        End Select
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)

        'Posicao inicial (comando m)
        Call zzzPonto(parArray(0)(0), parArray(0)(1))

        ' Only even indices start a point. With 3 points the loop covers indices 2 to 5 and draws
        ' to (2,3) and (4,5).
        For wPontoAtual = 2 To wNumeroPontos * 2 - 1
            If wPontoAtual Mod 2 = 0 Then
                Call zzzLinha(parArray(0)(wPontoAtual), parArray(0)(wPontoAtual + 1))
            End If
        Next

        ' Closes the outline back to the first point. Unlike the other shapes, this method sets
        ' neither a link nor the current position.
        Call zzzLinha(parArray(0)(0), parArray(0)(1))

        'Configurar a largura da linha (comando w) e aplicar o modo de desenho do poligono
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w " & wModo)

    End Sub

    'Objetivo: Desenhar um retangulo, opcionalmente com um link (parURLLink).
    Public Sub DesenhaRetangulo(ByVal parMargemEsquerda As Double, _
                               ByVal parMargemSuperior As Double, _
                               ByVal parLargura As Double, _
                               ByVal parAltura As Double, _
                      Optional ByVal parURLLink As String = "")


        Dim wModo As String    'Corresponde ao comando PDF que sera efetuado no final para desenhar o retangulo

        'Configurar o preenchimento e estilo da linha do retangulo
        Select Case glfModoDesenho
            Case "D"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                wModo = "f"
            Case "DB"
                Call zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "B"
            Case ""
                Call zzzImprimeStream(glfTemporarioStream, glfCorLinha)
                wModo = "s"

        End Select
        Call zzzImprimeStream(glfTemporarioStream, glfEstiloLinha)

        'Configurar a largura da linha (comando w) do retangulo
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w")

        ' Sabendo o ponto esquerda-superior, a coordenada Y deve ser levada para a coordenada do PDF (esta
        ' variando de baixo para cima). Altura nao entra no calculo acima
        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " & _
                    zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - parMargemSuperior * glfUnidadeMedidaPadrao, 2) & " " & _
                    zzzFormataDouble(parLargura * glfUnidadeMedidaPadrao, 2) & " " & _
                    zzzFormataDouble(-1 * parAltura * glfUnidadeMedidaPadrao, 2) & " re " & wModo)

        'Configura o link sobre a area do retangulo
        ConfiguraCorTexto = enuCor.suNenhumaCor
        glfLink = "LINK"
        glfTipoLink = "RECTANGLE"
        ' glfValorRetangulo is an Integer, so the width is rounded here before the link uses it.
        glfValorRetangulo = parLargura
        ' The link anchor is placed 5 units in from the left edge at half the height, truncated
        ' with Int.
        Call zzzConfiguraLink(parURLLink, "RECTANGLE", _
                                        Int(parMargemEsquerda + 5), Int(parMargemSuperior + parAltura / 2))
        glfTipoLink = ""

        'Ponto Corrente - margem esquerda e base do retangulo desenhado
        glfXCorrente = parMargemEsquerda
        glfYCorrente = parMargemSuperior + parAltura
    End Sub

    Public Sub FinalizaDocumento()
        Dim wQtd As Integer
        Dim wPaginaAtual As Integer

        'Configura o cabecalho do arquivo PDF
        Call zzzConfiguraHeader()

        'Configura o fim do stream de conteudo
        Call zzzConfiguraEndStream()

        'Configura as fontes utilizadas no documento
        Call zzzConfiguraTipoFonte()

        'Configura o objeto que contem as paginas.
        Call zzzConfiguraPaginas()

        'Escrevendo o objeto que contem, em um array, todas as paginas.
        Call zzzConfiguraArray()

        'Insere as imagens no arquivo
        For wQtd = 1 To glfNumeroImagens
            Call zzzInsereImagem(wQtd)
        Next

        'Configura o objeto de cada pagina.
        For wPaginaAtual = 1 To glfNumeroPagina
            Call zzzConfiguraObjetoPagina(wPaginaAtual)
        Next

        'Configura os marcadores que foram inseridos ao longo do documento (comando outline).
        If glfPossuiMarcador Then
            Call zzzConfiguraBookmarks()
        End If

        'Sendo um arquivo PDF-A/1b, deve ser inserido o ICC
        If glfPDFA Then
            Call zzzConfiguraICC()
            Call zzzConfiguraXMP()
        End If

        'Configura o Catalogo do documento.
        Call zzzConfiguraCatalogo()

        'Configura a estrutura, tabela cross reference e trailer
        Call zzzConfiguraReferenciaObjeto()

        Call zzzConfiguraFinal()

        'O documento foi encerrado...
        glfDocumentoFinalizado = True

        'Se for necessario avisar quando o relatorio termina de ser gerado, mostrar o seguinte dialogo
        If glfDisparaMensagem Then
            Call modTALMERIA.supSMsgBox("O arquivo PDF foi gerado com sucesso.", 64)
        End If

        'Se for necessario abrir o documento...
        If glfAbrirDocumento And Not modSUPRINT.glbRelatorioCancelado Then
            Call modTALMERIA.supAbreArquivo(Nothing, EnderecoFisicoDocumento)
        End If
    End Sub

End Class
