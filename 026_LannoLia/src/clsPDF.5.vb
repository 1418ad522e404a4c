Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports LannoLia.suInterop
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods


Partial Public Class clsPDF

    Private glfAlturaPagina As Object()
    Private glfArrayPagina As Object()
    Private glfFonte As Object()

    '*******************************************************************************************************
    'Routine/Function.....: NovaPagina
    'Descrição............: Cria uma página nova e inicia a formação do stream do novo objeto.
    '*******************************************************************************************************
    Public Sub NovaPagina()

        'Salva as coordenadas correntes
        glfXCorrente = glfMargemEsquerda
        ' Each new page starts its text cursor at the left and top margins.
        glfYCorrente = glfMargemSuperior

        'Incrementa os flags de página e link
        glfNumeroPagina += 1
        ' Links are counted per page, so the counter restarts here.
        glfLinkPagina = 0

        'Adiciona o stream temporário para dentro do stream principal
        glfObjetoStream += glfTemporarioStream
        If glfEndTemporarioStream <> "" Then
            glfObjetoStream += glfEndTemporarioStream
        End If
        ' Both temporary buffers are cleared so that text from the closed page cannot leak into
        ' the next one.
        glfTemporarioStream = ""
        glfEndTemporarioStream = ""

        'Termina o Stream principal da página anterior
        zzzImprimeStream(glfObjetoStream, "endstream")
        zzzImprimeStream(glfObjetoStream, "endobj")

        'Calcula o tamanho do Stream da página anterior
        glfTamanhoStream2 = 6
        ' The length is measured after the object is written but before glfObjetoStream is
        ' cleared, so the text still holds the whole previous page object.
        zzzImprimeObjeto(glfObjetoStream)

        Dim lxTamanho As Integer
        ' Leaves only the page content between "stream" and "endstream". It removes the header
        ' measured into glfTamanhoStream1, the 6 characters of "endobj" held in glfTamanhoStream2,
        ' the two keywords and 4 more. For example, 200 characters with a 40 character header give
        ' 200 - 40 - 6 - 6 - 9 - 4 = 135.
        lxTamanho = Len6(glfObjetoStream) - glfTamanhoStream1 - glfTamanhoStream2 - Len6("Stream") - Len6("endstream") - 4

        'Cria um objeto contendo o tamanho do stream da página anterior
        glfNumeroContent = glfNumeroObjetoAtual
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        ' The length object must take the number right after its stream object, because the
        ' stream's /Length already points to that number. No other object may be numbered while a
        ' page stream is open.
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, CStr(lxTamanho))
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

        'Cria um objeto Stream principal
        glfNumeroContent = glfNumeroObjetoAtual
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")
        ' An indirect length is used because the content size is only known when the page is
        ' closed, either by the next NovaPagina or by zzzConfiguraEndStream.
        zzzImprimeStream(glfObjetoStream, "/Length " + CStr(glfNumeroObjetoAtual + 1) + " 0 R")
        zzzImprimeStream(glfObjetoStream, ">>")
        ' Records the header size up to ">>" so that it can be subtracted when the stream's length
        ' is computed.
        glfTamanhoStream1 = Len6(glfObjetoStream)
        zzzImprimeStream(glfObjetoStream, "stream")

        'Configura o header
        zzzConfiguraHeader()

    End Sub
    '*******************************************************************************************************
    'Routine/Function.....: zzzAdiciona
    'Descrição............: Rotina que adiciona a numeração do stream criado
    '*******************************************************************************************************
    Private Sub zzzAdicionaOffSet(parOffSet As Integer)

        'Adiciona o OffSet
        RedimPreserve6(glfArrayObjetoOffSet, New Integer() {0, glfContadorOffSet})
        ' Each entry is the running total including parOffSet, so it marks the position just past
        ' that chunk. For example, calls with 15, 120 and 80 store 15, 135 and 215.
        glfObjetoOffset += parOffSet
        glfArrayObjetoOffSet(glfContadorOffSet) = glfObjetoOffset
        'Incrementa o contador
        glfContadorOffSet += 1

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzCarregaFontes
    'Descrição............: Carrega as fontes que possuem obrigatoriedade
    'Observações..........: A rotina é executada quando da inicialização do objeto, a ordem das font não pode ser mudada.
    '                       pois ela é utilizada para descobrir o código interno da mesma.
    '*******************************************************************************************************
    Private Sub zzzCarregaFontes()

        ' This gives 14 slots, indices 0 to 13, one for each standard PDF base font. The index is
        ' the font's internal code.
        ReDim glfFonte(13)
        glfFonte(0) = "Courier-Bold"
        glfFonte(1) = "Courier-BoldOblique"
        glfFonte(2) = "Courier-Oblique"
        glfFonte(3) = "Courier"
        glfFonte(4) = "Helvetica-Bold"
        glfFonte(5) = "Helvetica-BoldOblique"
        glfFonte(6) = "Helvetica-Oblique"
        glfFonte(7) = "Helvetica"
        glfFonte(8) = "Symbol"
        glfFonte(9) = "Times-Bold"
        glfFonte(10) = "Times-BoldItalic"
        glfFonte(11) = "Times-Italic"
        glfFonte(12) = "Times-Roman"
        glfFonte(13) = "ZapfDingbats"

    End Sub
    '*******************************************************************************************************
    'Routine/Function.....: zzzChecaCodigoChar
    'Descrição............: Insere um "char" no arquivo de barras
    '********************************************************************************************************
    Private Function zzzChecaCodigoChar(parPosicao As Double, parMargemSuperior As Double, parTamanho As Double, parResolucao As Double, parCodigoBarras As String) As Double

        'Obtêm o valor referente ao char
        Dim parValor As String = zzzObtemValorChar(parCodigoBarras)

        'Insere a primeira barra
        zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid$(parValor, 1, 1)), parTamanho)
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 1, 1))
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 2, 1))

        'Insere a segunda barra
        zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid$(parValor, 3, 1)), parTamanho)
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 3, 1))
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 4, 1))

        'Insere a terceira barra
        zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid$(parValor, 5, 1)), parTamanho)
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 5, 1))
        parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, Mid$(parValor, 6, 1))

        'Retorna ao programa principal
        zzzChecaCodigoChar = parPosicao

    End Function
    '*******************************************************************************************************
    'Routine/Function.....: zzzConfiguraArray
    'Descrição............: Seta a array de fontes.
    '*******************************************************************************************************
    Private Sub zzzConfiguraArray()

        'Cria o objeto que apontará para os recursos
        glfNumeroObjetoAtual += 1
        glfNumeroResource = glfNumeroObjetoAtual
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")
        zzzImprimeStream(glfObjetoStream, "/ProcSet [/PDF /Text /ImageC]")
        zzzImprimeStream(glfObjetoStream, "/XObject <<")
        Dim xlContador As Short
        For xlContador = 1 To glfNumeroImagens
            ' Image n is referenced as object number resource + n. The image objects must
            ' therefore be written right after this resource object, in the order 1 to n.
            zzzImprimeStream(glfObjetoStream, "/ImgJPEG" + CStr(xlContador) + " " + CStr(glfNumeroObjetoAtual + xlContador) + " 0 R")
        Next xlContador

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "/Font <<")
        For xlContador = 1 To glfNumeroFontes
            ' Font /Fn uses entry n - 1 of glfArrayNumeroFonte, so that array must list the font
            ' object numbers in the same order. With no fonts or images, the dictionaries are
            ' written empty.
            zzzImprimeStream(glfObjetoStream, CStr("/F" + CStr(xlContador) + " " & glfArrayNumeroFonte(xlContador - 1) & " 0 R "))
        Next xlContador
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    '*******************************************************************************************************
    'Routine/Function.....: zzzConfiguraBookmarks
    'Descrição............: Configura as bookmarks dentro do arquivo PDF.
    '*******************************************************************************************************
    Private Function zzzConfiguraBookmarks() As Object

        Dim xlNumeroMarcadores As Short
        xlNumeroMarcadores = UBound6(glfPropriedadeMarcadores, 1)
        Dim xlVetorCriaPais() As Object

        'Caso existam bookmarks...
        If xlNumeroMarcadores >= 0 Then

            'Configura os valores associados
            Dim xlLevelAnterior, xlConta, xlPai, xlNumeroOutline, xlIndicePrevLevel As Short

            For xlConta = 0 To xlNumeroMarcadores

                'Se há oou não um pai...
                If glfPropriedadeMarcadores(xlConta).suLevel > 0 Then

                    'Identifica o pai
                    xlPai = xlVetorCriaPais(glfPropriedadeMarcadores(xlConta).suLevel - 1)

                    'Configura o pai
                    glfPropriedadeMarcadores(xlConta).suParent = xlPai

                    'Configura o "Last"
                    glfPropriedadeMarcadores(xlPai).suLast = xlConta
                    glfPropriedadeMarcadores(xlPai).suTipoLast = True

                    'Se o Level atual for maior do que o anterior, configura esta como a primeira
                    If glfPropriedadeMarcadores(xlConta).suLevel > xlLevelAnterior Then
                        ' Only a marker that goes one level deeper than the one before becomes the
                        ' parent's first child. suLast is overwritten for every child, so it ends
                        ' on the last one.
                        glfPropriedadeMarcadores(xlPai).suFirst = xlConta
                        glfPropriedadeMarcadores(xlPai).suTipoFirst = True
                    End If
                Else
                    ' A top level marker gets parent index xlNumeroMarcadores + 1, which maps to
                    ' the root Outlines object written right after the last marker. With
                    ' xlNumeroOutline 50 and three as the upper bound, that is object 54.
                    glfPropriedadeMarcadores(xlConta).suParent = xlNumeroMarcadores + 1
                End If

                'Se há uma mudança do nível...
                If glfPropriedadeMarcadores(xlConta).suLevel <= xlLevelAnterior And xlConta > 0 Then
                    xlIndicePrevLevel = xlVetorCriaPais(glfPropriedadeMarcadores(xlConta).suLevel)
                    glfPropriedadeMarcadores(xlIndicePrevLevel).suNext = xlConta
                    glfPropriedadeMarcadores(xlIndicePrevLevel).suTipoNext = True
                    glfPropriedadeMarcadores(xlConta).suPrev = xlIndicePrevLevel
                    glfPropriedadeMarcadores(xlConta).suTipoPrev = True
                End If

                'Se achou um item de menor nivel...
                ReDim Preserve xlVetorCriaPais(0 To glfPropriedadeMarcadores(xlConta).suLevel)
                xlVetorCriaPais(glfPropriedadeMarcadores(xlConta).suLevel) = xlConta
                xlLevelAnterior = glfPropriedadeMarcadores(xlConta).suLevel

            Next xlConta

            'Cria os objetos de outline
            xlNumeroOutline = glfNumeroObjetoAtual + 1
            For xlConta = 0 To xlNumeroMarcadores

                glfNumeroObjetoAtual += 1
                glfObjetoStream = ""
                zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
                zzzImprimeStream(glfObjetoStream, "<<")
                zzzImprimeStream(glfObjetoStream, "/Title (" + zzzEscapaTexto(glfPropriedadeMarcadores(xlConta).suTitulo) + ")")
                ' Outline objects are numbered xlNumeroOutline plus the marker index, so every
                ' index stored in suParent, suPrev, suNext, suFirst and suLast becomes an object
                ' number by that addition. For example, with xlNumeroOutline 50 and markers 0 to
                ' 3, the markers are objects 50 to 53.
                zzzImprimeStream(glfObjetoStream, "/Parent " + CStr(CShort(xlNumeroOutline) + glfPropriedadeMarcadores(xlConta).suParent) + " 0 R")
                If glfPropriedadeMarcadores(xlConta).suTipoPrev Then
                    zzzImprimeStream(glfObjetoStream, "/Prev " + CStr(CShort(xlNumeroOutline) + glfPropriedadeMarcadores(xlConta).suPrev) + " 0 R")
                End If
                If glfPropriedadeMarcadores(xlConta).suTipoNext Then
                    zzzImprimeStream(glfObjetoStream, "/Next " + CStr(CShort(xlNumeroOutline) + glfPropriedadeMarcadores(xlConta).suNext) + " 0 R")
                End If
                If glfPropriedadeMarcadores(xlConta).suTipoFirst Then
                    zzzImprimeStream(glfObjetoStream, "/First " + CStr(CShort(xlNumeroOutline) + glfPropriedadeMarcadores(xlConta).suFirst) + " 0 R")
                End If
                If glfPropriedadeMarcadores(xlConta).suTipoLast Then
                    zzzImprimeStream(glfObjetoStream, "/Last " + CStr(CShort(xlNumeroOutline) + glfPropriedadeMarcadores(xlConta).suLast) + " 0 R")
                End If

                Dim xlNumeroPagina As Short

                ' Page numbers in the markers start at 1, while glfArrayPagina and glfAlturaPagina
                ' start at 0. Each page must already have been recorded there before the bookmarks
                ' are written.
                xlNumeroPagina = CShort(glfArrayPagina(glfPropriedadeMarcadores(xlConta).suNumeroPagina - 1))
                ' PDF measures Y from the bottom of the page, so the marker position is multiplied
                ' by the unit and subtracted from the page height. For example, height 842,
                ' position 10 and unit 2 give 822.00.
                zzzImprimeStream(glfObjetoStream, "/Dest [" + CStr(xlNumeroPagina) + " 0 R /XYZ 0 " + zzzFormataDouble(glfAlturaPagina(glfPropriedadeMarcadores(xlConta).suNumeroPagina - 1) - (glfPropriedadeMarcadores(xlConta).suPos * glfUnidadeMedidaPadrao), 2) + " null]")

                zzzImprimeStream(glfObjetoStream, "/Count 0")
                zzzImprimeStream(glfObjetoStream, ">>")
                zzzImprimeStream(glfObjetoStream, "endobj")
                zzzImprimeObjeto(glfObjetoStream)

            Next xlConta

            'Configura o Root
            glfNumeroObjetoAtual += 1
            glfObjetoStream = ""
            glfIndiceOutline = glfNumeroObjetoAtual
            zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
            zzzImprimeStream(glfObjetoStream, "<<")
            zzzImprimeStream(glfObjetoStream, "/Type /Outlines /First " + CStr(xlNumeroOutline) + " 0 R")
            zzzImprimeStream(glfObjetoStream, CStr("/Last " & xlNumeroOutline + xlVetorCriaPais(0) & " 0 R"))
            zzzImprimeStream(glfObjetoStream, ">>")
            zzzImprimeStream(glfObjetoStream, "endobj")
            zzzImprimeObjeto(glfObjetoStream)

        End If

    End Function
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraCabecalho
    'Descrição............: Configura o cabecalho do arquivo PDF
    '*******************************************************************************************************
    Private Sub zzzConfiguraCabecalho()

        Dim lxAuxiliar As String = ""
        ' Numbering restarts at zero so that the first object created after the header is number
        ' 1.
        glfNumeroObjetoAtual = 0
        zzzImprimeStream(lxAuxiliar, "%PDF-1.4")
        ' A comment line with characters above code 127 makes file tools treat the PDF as binary.
        zzzImprimeStream(lxAuxiliar, "%âãÏÓ")
        zzzImprimeObjeto(lxAuxiliar)

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraCatalogo
    'Descrição............: Configura o catalogo
    '*******************************************************************************************************
    Private Sub zzzConfiguraCatalogo()

        'Cria o objeto que indica o catálogo
        glfNumeroObjetoAtual += 1
        glfNumeroCatalogo = glfNumeroObjetoAtual
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")
        zzzImprimeStream(glfObjetoStream, "/Type /Catalog")
        zzzImprimeStream(glfObjetoStream, "/Pages " + CStr(glfNumeroParent) + " 0 R")
        If glfPDFA Then
            ' The metadata and ICC object numbers must already be assigned by the time the catalog
            ' is written. zzzConfiguraICC therefore has to run before this routine.
            zzzImprimeStream(glfObjetoStream, "/Metadata " + CStr(glfNumeroMetadata) + " 0 R")
            zzzImprimeStream(glfObjetoStream, "/OutputIntents [")
            zzzImprimeStream(glfObjetoStream, "<<")
            zzzImprimeStream(glfObjetoStream, "/Type /OutputIntent")
            zzzImprimeStream(glfObjetoStream, "/OutputCondition()")
            zzzImprimeStream(glfObjetoStream, "/OutputConditionIdentifier(Custom)")
            zzzImprimeStream(glfObjetoStream, "/RegistryName(http://www.color.org)")
            zzzImprimeStream(glfObjetoStream, "/Info(sRGB IEC61966-2.1)")
            zzzImprimeStream(glfObjetoStream, "/DestOutputProfile " + CStr(glfNumeroICC) + " 0 R")
            zzzImprimeStream(glfObjetoStream, "/S /GTS_PDFA1")
            zzzImprimeStream(glfObjetoStream, ">>]")
        End If
        If glfVisualizaZoom = 0 Then
            ' The open action points at object 1 directly, so the first page object must carry
            ' number 1.
            zzzImprimeStream(glfObjetoStream, "/OpenAction [1 0 R /Fit]")
        ElseIf glfVisualizaZoom = 1 Then
            zzzImprimeStream(glfObjetoStream, "/OpenAction [1 0 R /FitH null]")
        ElseIf glfVisualizaZoom = 2 Then
            zzzImprimeStream(glfObjetoStream, "/OpenAction [1 0 R /XYZ null null 1]")
        ElseIf IsNumeric6(glfVisualizaZoom) Then
            ' Any other value is read as a percentage. For example, 150 becomes a zoom of 1.50.
            zzzImprimeStream(glfObjetoStream, "/OpenAction [1 0 R /XYZ null null " + zzzFormataDouble(glfVisualizaZoom / 100, 2) + "]")
        End If
        ' For layout values other than 0 to 2, no /PageLayout is written and the viewer's default
        ' applies.
        If glfLayout = 0 Then
            zzzImprimeStream(glfObjetoStream, "/PageLayout /SinglePage")
        ElseIf glfLayout = 1 Then
            zzzImprimeStream(glfObjetoStream, "/PageLayout /OneColumn")
        ElseIf glfLayout = 2 Then
            zzzImprimeStream(glfObjetoStream, "/PageLayout /TwoColumnLeft")
        End If
        If glfUtilizaThumbs Then
            zzzImprimeStream(glfObjetoStream, "/PageMode /UseThumbs")
        End If
        If glfUtilizaOutlines Then
            ' glfIndiceOutline is set by zzzConfiguraBookmarks, which must run before the catalog
            ' when outlines are used.
            zzzImprimeStream(glfObjetoStream, "/Outlines " + CStr(glfIndiceOutline) + " 0 R")
            zzzImprimeStream(glfObjetoStream, "/PageMode /UseOutlines")
        End If
        zzzImprimeStream(glfObjetoStream, "/ViewerPreferences<<")
        zzzImprimeStream(glfObjetoStream, "/PickTrayByPDFSize true")
        If glfPossuiPreferenciaVisao Then
            ' glfVisao holds a single value, so at most one of these preferences is written.
            Select Case glfVisao
                Case enuVisaoPDF.suEscondeMenu
                    zzzImprimeStream(glfObjetoStream, "/HideMenubar true")
                Case enuVisaoPDF.suEscondeToolBar
                    zzzImprimeStream(glfObjetoStream, "/HideToolbar true")
                Case enuVisaoPDF.suEscondeJanelaUI
                    zzzImprimeStream(glfObjetoStream, "/HideWindowUI true")
                Case enuVisaoPDF.suTituloDocumentoMenu
                    zzzImprimeStream(glfObjetoStream, "/DisplayDocTitle true")
                Case enuVisaoPDF.suCentralizaJanela
                    zzzImprimeStream(glfObjetoStream, "/CenterWindow true")
                Case enuVisaoPDF.suJanelaFIT
                    zzzImprimeStream(glfObjetoStream, "/FitWindow true")
            End Select
        End If
        ' The first ">>" closes ViewerPreferences and the second closes the catalog.
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraEndStream
    'Descrição............: Grava o ednstream do arquivo.
    '*******************************************************************************************************
    Private Sub zzzConfiguraEndStream()

        'Caso este não seja o primeiro stream, termina o Stream principal da página anterior
        glfObjetoStream += glfTemporarioStream
        If glfEndTemporarioStream <> "" Then
            glfObjetoStream += glfEndTemporarioStream
        End If
        glfTemporarioStream = ""
        glfEndTemporarioStream = ""
        zzzImprimeStream(glfObjetoStream, "endstream")
        zzzImprimeStream(glfObjetoStream, "endobj")

        'Calcula o tamanho do stream da página anterior
        glfTamanhoStream2 = 6
        zzzImprimeObjeto(glfObjetoStream)

        Dim lxTamanho As Integer
        ' The same length calculation as in NovaPagina, but the keywords are counted with their
        ' line feed plus 2 more. For example, 300 characters with a 40 character header give 300 -
        ' 40 - 6 - 7 - 10 - 2 = 235.
        lxTamanho = Len6(glfObjetoStream) - glfTamanhoStream1 - glfTamanhoStream2 - Len6("stream" + vbLf) - Len6("endstream" + vbLf) - 2

        'Cria um objeto contendo o tamanho do Stream final
        glfNumeroContent = glfNumeroObjetoAtual
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, CStr(lxTamanho))
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraFinal
    'Descrição............: Configura o EOF para o arquivo
    '*******************************************************************************************************
    Private Sub zzzConfiguraFinal()

        Dim xlPdf As New suInterop.Rotinas
        ' The end marker has to be written and the file closed before signing, because the signer
        ' works on the finished file on disk.
        zzzImprimeLinha("%%EOF" + vbLf)
        glfArquivoPDF.Close()
        If glfAssinaDocumento Then
            ' A signing failure only shows a warning. The file stays on disk unsigned and no
            ' exception reaches the caller.
            If Not xlPdf.AssinaPdf(glfArquivoCriado, "TORRAVO") Then
                supSMsgBox("Não foi possível assinar o arquivo PDF digitalmente." + vbCrLf + "Motivo: " + xlPdf.Erro, vbExclamation)
            End If
        End If

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraHeader
    'Descrição............: Configura o header de uma página
    'Observações..........: Para que não haja ecessidade de perder tempo no header, este é configurado quando é
    '                       criada a página e não quando o objeto é criado
    '*******************************************************************************************************
    Private Sub zzzConfiguraHeader()

        'Marca D'água
        If glfPossuiMarcaDAgua Then

            'Configura a fonte 
            ConfiguraFonte(enuFonte.suArial, 50, enuEstiloFonte.suNegrito)

            'Configura a cor da font
            ConfiguraCorTexto = Array6(255, 192, 203)

            'Insere a marca d'água
            Dim lxY, lxX As Double
            lxY = (AlturaPagina + LarguraString(glfMarcaDAgua, "", 50) * Math.Sin(45)) / 2.15
            lxX = (LarguraPagina - LarguraString(glfMarcaDAgua, "", 50) * Math.Cos(45)) / 2.75
            zzzConfiguraRotacaoTexto(lxX, lxY, glfMarcaDAgua, 45)

        End If

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraICC
    'Descrição............: Configura os perfis ICC
    '*******************************************************************************************************
    Private Sub zzzConfiguraICC()

        'Converte e obtêm o ICC
        Dim lxIcc As String
        ' The vbUnicode conversion turns each byte of the resource into one character, so the
        ' compressed profile can be appended as text.
        lxIcc = StrConv6(VisualBasic6_Support.LoadResData6("ICC", "PDFA"), VBLibrary.VBA.VbStrConv.vbUnicode)

        'Cria o objeto contendo as informações sobre o ICC
        glfNumeroObjetoAtual += 1
        glfNumeroICC = glfNumeroObjetoAtual
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")
        zzzImprimeStream(glfObjetoStream, "/Alternate /DeviceRGB")
        zzzImprimeStream(glfObjetoStream, "/N 3")
        ' The declared length is fixed and must equal the byte size of the "ICC" resource.
        ' Changing that resource requires changing this number.
        zzzImprimeStream(glfObjetoStream, "/Length 2596")
        zzzImprimeStream(glfObjetoStream, "/Filter /FlateDecode")
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "stream")
        zzzImprimeStream(glfObjetoStream, lxIcc)
        zzzImprimeStream(glfObjetoStream, "endstream")
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    '*******************************************************************************************************
    'Routine/Procedure....: zzzConfiguraInformacoes
    'Descrição............: CRia o objeto contendo as informações do PDF
    '*******************************************************************************************************
    Private Sub zzzConfiguraInformacoes()

        'Cria um objeto contendo as informações do PDF
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        zzzImprimeStream(glfObjetoStream, CStr(glfNumeroObjetoAtual) + " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")
        zzzImprimeStream(glfObjetoStream, "/Producer (" + zzzEscapaTexto(glfProdutor) + ")")
        zzzImprimeStream(glfObjetoStream, "/Author (" + zzzEscapaTexto(glfAutor) + ")")
        ' The time zone offset is fixed at -03'00' whatever the machine's zone. The modification
        ' date repeats the creation date.
        zzzImprimeStream(glfObjetoStream, "/CreationDate (D:" + Format6(glfDataCriacao, "YYYYMMDDHHNNSS") + "-03'00')")
        zzzImprimeStream(glfObjetoStream, "/Creator (" + zzzEscapaTexto(glfCriador) + ")")
        zzzImprimeStream(glfObjetoStream, "/Keywords (" + zzzEscapaTexto(glfPalavrasChaves) + ")")
        zzzImprimeStream(glfObjetoStream, "/Subject (" + zzzEscapaTexto(glfAssunto) + ")")
        zzzImprimeStream(glfObjetoStream, "/Title (" + zzzEscapaTexto(glfTitulo) + ")")
        zzzImprimeStream(glfObjetoStream, "/ModDate (D:" + Format6(glfDataCriacao, "YYYYMMDDHHNNSS") + "-03'00')")
        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")
        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    '*******************************************************************************************************
    'Routine/Function.....: zzzEscapaTexto
    'Descrição............: Prepara um texto para uma string literal do PDF
    '*******************************************************************************************************
    Private Function zzzEscapaTexto(parTexto As String) As String

        ' Backslashes are doubled before parentheses are escaped; in the other order the backslash
        ' added in front of each parenthesis would itself be doubled. An unescaped parenthesis
        ' would end the literal string early.
        If parTexto Is Nothing Then Return ""
        Return parTexto.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")

    End Function
    '*******************************************************************************************************
    'Routine/Function.....: zzzConfiguraLink
    'Descrição............: Configura o link de uma página.
    '*******************************************************************************************************
    Private Sub zzzConfiguraLink(parURLLink As String, parTipo As String, parMargemEsquerda As Double,
                                 parMargemSuperior As Double)

        ' glfPossuiImagem is true only during the InsereLink call and is always False when this
        ' routine returns.
        glfPossuiImagem = (parTipo = "IMAGE")

        ' With an empty URL no link is inserted, but glfLink and the image flag are still cleared.
        If parURLLink <> "" Then
            InsereLink(parMargemEsquerda, parMargemSuperior, parURLLink, "")
        End If

        'Reinicializa as variváveis
        glfLink = ""
        glfPossuiImagem = False

    End Sub

End Class
