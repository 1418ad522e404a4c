' Builds the plain-text objects of a PDF file: the page-tree node, each page with its link
' annotations, Type1 font objects, an XMP metadata stream, and finally the cross-reference table
' and trailer. Each builder clears glfObjetoStream, appends lines through zzzImprimeStream, and
' hands the result to zzzImprimeObjeto, except the xref builder, which uses zzzImprimeLinha. Every
' object claims the next number from the shared counter glfNumeroObjetoAtual. The order of calls
' therefore fixes the object numbers that other objects point to. The file also holds helpers for
' colour operators, XML escaping, substring counting, hex formatting and barcode-to-digit
' conversion.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports System.Text
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clsPDF

#Region "Propriedades de Configuracao"
    ''' <summary>
    ''' Writes one /Page object for the 1-based page parIndex. The MediaBox and /Contents come from
    ''' the separate counter glfObjetoCorrentePagina, which advances by one per call, so pages must
    ''' be written in order after zzzConfiguraPaginas has filled the size and content-reference
    ''' arrays.
    ''' </summary>
    Private Sub zzzConfiguraObjetoPagina(ByVal parIndex As Integer)
        Dim wrLinkTexto As String = ""
        Dim wrIndex As Int16
        Dim wrStringLink As String = ""
        Dim wrLinksPagina As String = ""

        'IDENTIFICADOR DO OBJETO CONTENT
        glfNumeroContent += 1

        glfNumeroObjetoAtual += 1

        glfObjetoStream = ""

        'REDIMENSIONAMENTO DO ARRAY COM A LISTA DE PAGINAS
        ReDim Preserve glfArrayPagina(0 To parIndex - 1)
        ' Records this page's object number at the zero-based slot so other objects can reference
        ' the page later.
        glfArrayPagina(parIndex - 1) = glfNumeroObjetoAtual

        'CABECALHO DO OBJETO INDICADO PELA REFERENCIA
        zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")

        'ESPECIFICA O TIPO DE OBJETO NESTE CASO PAGINA
        zzzImprimeStream(glfObjetoStream, "/Type /Page")

        'IDENTIFICA O PARENT USADO COMO ROOT DA ESTUTURA DE PAGINAS
        zzzImprimeStream(glfObjetoStream, "/Parent " & glfNumeroParent & " 0 R")

        'IDENTIFICA AS DIMENSOES DA PAGINA PARA IMPRESSAO
        zzzImprimeStream(glfObjetoStream, "/MediaBox [ 0 0 " & Round6(glfArrayLarguraPagina(glfObjetoCorrentePagina), 0) & " " & Round6(glfArrayAlturaPagina(glfObjetoCorrentePagina), 0) & "]")

        'IDENTIFICADOR DO OBJETO RESOURCE
        zzzImprimeStream(glfObjetoStream, "/Resources " & glfNumeroResource & " 0 R")

        ' Annotations are emitted only when this page was flagged as having links; glfArrayLinks
        ' holds how many link entries the page has.
        If glfListaLinksPagina(parIndex - 1) = True Then
            wrLinksPagina = "/Annots ["

            For wrIndex = 0 To glfArrayLinks(parIndex - 1) - 1
                wrLinkTexto = ""
                ' Each link entry's first two values are a corner and its third and fourth extend
                ' it right and down, so x=50, y=700, w=100, h=12 gives the rectangle "50 700 150
                ' 688".
                wrLinkTexto = glfArrayListaLinksPagina(parIndex - 1, wrIndex)(0) & " " & glfArrayListaLinksPagina(parIndex - 1, wrIndex)(1) & " " & glfArrayListaLinksPagina(parIndex - 1, wrIndex)(0) + glfArrayListaLinksPagina(parIndex - 1, wrIndex)(2) & " " & glfArrayListaLinksPagina(parIndex - 1, wrIndex)(1) - glfArrayListaLinksPagina(parIndex - 1, wrIndex)(3)
                ' A zero-width border keeps the clickable area invisible on the page.
                wrLinksPagina = wrLinksPagina & "<</Type /Annot /Subtype /Link /Rect [" & wrLinkTexto & "] /Border [0 0 0] "
                ' The URI action is added only when the fifth value is a non-empty String;
                ' otherwise the annotation has a rectangle but no action. The text is escaped
                ' because it is written inside a PDF literal string.
                If TypeName6(glfArrayListaLinksPagina(parIndex - 1, wrIndex)(4)) = "String" And glfArrayListaLinksPagina(parIndex - 1, wrIndex)(4) <> "" Then
                    wrStringLink = zzzEscapaTexto(glfArrayListaLinksPagina(parIndex - 1, wrIndex)(4))
                    wrLinksPagina = wrLinksPagina & "/A <</S /URI /URI (" & wrStringLink & ")>>"
                End If
                wrLinksPagina = wrLinksPagina & ">>" & vbLf
            Next

            zzzImprimeStream(glfObjetoStream, wrLinksPagina & "]")

        End If

        'ESPECIFICA AS PROPRIEDADES DO OBJETO PDF
        zzzImprimeStream(glfObjetoStream, "/Contents " & glfNumeroPaginaLista(glfObjetoCorrentePagina) & " 0 R")

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")

        zzzImprimeObjeto(glfObjetoStream)

        'INCREMENTA O CONTADOR DE OBJETO
        glfObjetoCorrentePagina += 1

    End Sub
    ''' <summary>
    ''' Writes the /Pages root and fills the per-page lookup tables used by
    ''' zzzConfiguraObjetoPagina. glfNumeroParent is set here, so this must run before any page
    ''' object is written.
    ''' </summary>
    Private Sub zzzConfiguraPaginas()
        Dim wrContador As Int32
        ' Content-stream object numbers are assumed to be 2, 4, 6 and so on, one per page in
        ' order.
        Dim wrNumeroReferenciaAtual As Integer = 2

        glfNumeroObjetoAtual += 1
        glfNumeroParent = glfNumeroObjetoAtual

        glfObjetoStream = ""

        'CABECALHO DO OBJETO INDICADO PELA REFERENCIA
        zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")

        'ESPECIFICA O TIPO DE OBJETO QUE NESTE CASO SAO AS PAGINAS
        zzzImprimeStream(glfObjetoStream, "/Type /Pages")

        'IDENTIFICA O ARRAY DE OBJETOS NO CASO AS FOLHAS
        zzzImprimeStream(glfObjetoStream, "/Kids [")

        For wrContador = 1 To glfNumeroPagina
            ' Predicts each page's future object number: it comes after this object, one more
            ' object, and the image objects. With this object at 10, two images and page 1, the
            ' result is 10+1+1+2 = 14.
            zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual + wrContador + 1 + glfNumeroImagens & " 0 R")

            ' glfContadorPagina is used as a 1-based counter, so slot glfContadorPagina-1 is the
            ' current page. It must start at 1 for the first page to land at index 0.
            RedimPreserve6(glfNumeroPaginaLista, New Integer() {0, glfContadorPagina - 1})
            RedimPreserve6(glfArrayAlturaPagina, New Integer() {0, glfContadorPagina - 1})
            RedimPreserve6(glfArrayLarguraPagina, New Integer() {0, glfContadorPagina - 1})
            ' The link tables are sized by the total page count; the bound is the same on every
            ' pass.
            RedimPreserve6(glfListaLinksPagina, New Integer() {0, glfNumeroPagina - 1})
            RedimPreserve6(glfArrayLinks, New Integer() {0, glfNumeroPagina - 1})

            glfArrayAlturaPagina(glfContadorPagina - 1) = glfAlturaPagina(glfContadorPagina - 1)
            glfArrayLarguraPagina(glfContadorPagina - 1) = glfLarguraPagina(glfContadorPagina - 1)

            glfNumeroPaginaLista(glfContadorPagina - 1) = wrNumeroReferenciaAtual

            glfContadorPagina += 1

            wrNumeroReferenciaAtual += 2
        Next wrContador
        zzzImprimeStream(glfObjetoStream, "]")

        'IDENTIFICA O NUMERO DE FOLHAS NO DOCUMENTO
        zzzImprimeStream(glfObjetoStream, "/Count " & glfNumeroPagina)

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")

        zzzImprimeObjeto(glfObjetoStream)

    End Sub
    ''' <summary>
    ''' Writes the xref table and trailer. The counter is raised once more so that it equals the
    ''' number of xref entries, including the free entry 0.
    ''' </summary>
    Private Sub zzzConfiguraReferenciaObjeto()
        Dim wrContador As Integer
        Dim wrGUID As String = modTALMERIA.supRetornaGUID(True)

        'INCREMENTA A REFERENCIA DE OBJETO PARA O DOCUMENTO
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""


        'CABECALHO

        zzzImprimeStream(glfObjetoStream, "xref")
        ' The subsection starts at object 0 and holds glfNumeroObjetoAtual entries: one free entry
        ' plus one in-use entry for each object 1 to N-1.
        zzzImprimeStream(glfObjetoStream, "0 " & glfNumeroObjetoAtual)
        zzzImprimeStream(glfObjetoStream, "0000000000 65535 f")

        'TABELA DE REFERENCIA POSICAO OBJETOS
        For wrContador = 1 To glfNumeroObjetoAtual - 1
            ' Offsets come from glfArrayObjetoOffSet by object number, so every object from 1
            ' upward must have had its offset stored before this runs.
            zzzImprimeStream(glfObjetoStream, zzzObtemNumeroOffSet(Trim(glfArrayObjetoOffSet(wrContador))) & " 00000 n")
        Next wrContador

        ' /Info is fixed to object 1, and both halves of /ID use the same GUID.
        zzzImprimeStream(glfObjetoStream, "trailer")
        zzzImprimeStream(glfObjetoStream, "<<")

        'TOTAL DE OBJETOS
        zzzImprimeStream(glfObjetoStream, "/Size " & glfNumeroObjetoAtual)

        'NUMERO DO OBJETO QUE ARMAZENA O CATALOGO DE PAGINAS
        zzzImprimeStream(glfObjetoStream, "/Root " & glfNumeroCatalogo & " 0 R")

        'NUMERO DO OBJETO COM INFORMACOES ADICIONAIS DO DOCUMENTO
        zzzImprimeStream(glfObjetoStream, "/Info 1 0 R")

        'NUMERO DE IDENTIFICACAO DO DOCUMENTO
        zzzImprimeStream(glfObjetoStream, "/ID [<" & wrGUID & "><" & wrGUID & ">]")

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "startxref")
        ' startxref reads the offset slot one past the last object, which must hold the position
        ' where this xref section begins.
        zzzImprimeStream(glfObjetoStream, Trim(glfArrayObjetoOffSet(glfNumeroObjetoAtual)))

        ' Written as a raw line rather than an object, so it takes no xref entry of its own.
        zzzImprimeLinha(glfObjetoStream)

    End Sub

    ''' <summary>
    ''' Appends a text matrix that rotates by parAngulo degrees around the given margins. An angle
    ''' of 0 writes nothing and leaves the current text position unchanged.
    ''' </summary>
    Private Sub zzzConfiguraRotacaoStream(ByVal parAngulo As Double, ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double)

        Dim wrCos As Double
        Dim wrSen As Double
        Dim wrX As Double
        Dim wrY As Double

        If parAngulo <> 0 Then

            'CONVERSAO DO ANGULO PARA RADIANOS
            parAngulo = parAngulo * 3.1416 / 180

            'CALCULO DO SENO E COSENO DO ANGULO
            wrCos = Cos(parAngulo)
            ' At 30 degrees this gives cosine about 0.866 and sine 0.5, so the matrix begins
            ' roughly "0.86602 -0.50000 0.50000 0.86602".
            wrSen = Sin(parAngulo)

            'COORDENADA X DA POSICAO DE ROTACAO
            wrX = parMargemEsquerda * glfUnidadeMedidaPadrao

            'COORDENADA Y DA POSICAO DE ROTACAO
            wrY = glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao)

            ' The Y margin is measured from the top, so it is subtracted from the page height. For
            ' example, height 842, margin 10 and unit 2 give Y = 822. The matrix goes into
            ' glfTemporarioStream, not the object stream.
            zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(wrCos, 5) & " " & zzzFormataDouble(-1 * wrSen, 5) & " " & zzzFormataDouble(wrSen, 5) & " " & zzzFormataDouble(wrCos, 5) & " " & zzzFormataDouble(wrX, 2) & " " & zzzFormataDouble(wrY, 2) & " Tm")
        End If

    End Sub
    ''' <summary>
    ''' Rotates a single line: the rotation property is set just for this ImprimeLinha call and
    ''' reset to 0, so later lines print unrotated.
    ''' </summary>
    Private Sub zzzConfiguraRotacaoTexto(ByVal parMargemEsquerda As Double, ByVal parDistanciaEntreLinhas As Double, ByVal parTexto As String, ByVal parAngulo As Int16)

        ConfiguraRotacao = parAngulo
        ImprimeLinha(parTexto, parMargemEsquerda, parDistanciaEntreLinhas)
        ConfiguraRotacao = 0

    End Sub
    ''' <summary>
    ''' Creates one Type1 font object per glfFonte entry in array order, so the /F names follow that
    ''' order.
    ''' </summary>
    Private Sub zzzConfiguraTipoFonte()
        Dim wrContador As Int32
        For wrContador = 0 To UBound6(glfFonte, 1)
            zzzCriaFonte("Type1", glfFonte(wrContador), "WinAnsiEncoding")
        Next wrContador
    End Sub
    Private Sub zzzConfiguraXMP()
        Dim wrCont As Int32
        ' The timestamp always gets a fixed UTC offset suffix, whatever the machine's time zone
        ' is.
        Dim wrDataFormatada As String = Format6(glfDataCriacao, "YYYY-MM-DD\THH:NN:SS", 0, 0) & "-03:00"
        Dim wrStream As String = ""

        ' The packet header bytes and id are fixed values that the xpacket wrapper expects.
        zzzImprimeStream(wrStream, "<?xpacket begin=""" & Chr(239) & Chr(187) & Chr(191) & """ id=""W5M0MpCehiHzreSzNTczkc9d""?>")
        zzzImprimeStream(wrStream, "<x:xmpmeta xmlns:x=""adobe:ns:meta/"" x:xmptk=""Adobe XMP Core 5.1.0-jc003"">")
        zzzImprimeStream(wrStream, "  <rdf:RDF xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#"">")
        zzzImprimeStream(wrStream, "    <rdf:Description rdf:about=""""")
        zzzImprimeStream(wrStream, "        xmlns:dc=""http://purl.org/dc/elements/1.1/""")
        zzzImprimeStream(wrStream, "        xmlns:pdf=""http://ns.adobe.com/pdf/1.3/""")
        zzzImprimeStream(wrStream, "        xmlns:xmp=""http://ns.adobe.com/xap/1.0/""")
        zzzImprimeStream(wrStream, "        xmlns:pdfaid=""http://www.aiim.org/pdfa/ns/id/""")
        zzzImprimeStream(wrStream, "      dc:format=""application/pdf""")
        zzzImprimeStream(wrStream, "      pdf:Producer=""TORRAVO""")
        zzzImprimeStream(wrStream, "      pdf:Keywords=""" & zzzEscapaXml(glfPalavrasChaves) & """")
        zzzImprimeStream(wrStream, "      xmp:CreateDate=""" & wrDataFormatada & """")
        zzzImprimeStream(wrStream, "      xmp:ModifyDate=""" & wrDataFormatada & """")
        zzzImprimeStream(wrStream, "      xmp:CreatorTool=""TORRAVO""")
        ' These two attributes declare the file as PDF/A part 1, conformance level B.
        zzzImprimeStream(wrStream, "      pdfaid:part=""1""")
        zzzImprimeStream(wrStream, "      pdfaid:conformance=""B"">")
        zzzImprimeStream(wrStream, "      <dc:creator>")
        zzzImprimeStream(wrStream, "        <rdf:Seq>")
        zzzImprimeStream(wrStream, "          <rdf:li>" & zzzEscapaXml(glfCriador) & "</rdf:li>")
        zzzImprimeStream(wrStream, "        </rdf:Seq>")
        zzzImprimeStream(wrStream, "      </dc:creator>")
        zzzImprimeStream(wrStream, "      <dc:subject>")
        zzzImprimeStream(wrStream, "        <rdf:Bag>")
        zzzImprimeStream(wrStream, "          <rdf:li>" & zzzEscapaXml(glfPalavrasChaves) & "</rdf:li>")
        zzzImprimeStream(wrStream, "        </rdf:Bag>")
        zzzImprimeStream(wrStream, "      </dc:subject>")
        zzzImprimeStream(wrStream, "      <dc:description>")
        zzzImprimeStream(wrStream, "        <rdf:Alt>")
        zzzImprimeStream(wrStream, "          <rdf:li xml:lang=""x-default"">" & zzzEscapaXml(glfAssunto) & "</rdf:li>")
        zzzImprimeStream(wrStream, "        </rdf:Alt>")
        zzzImprimeStream(wrStream, "      </dc:description>")
        zzzImprimeStream(wrStream, "      <dc:title>")
        zzzImprimeStream(wrStream, "        <rdf:Alt>")
        zzzImprimeStream(wrStream, "          <rdf:li xml:lang=""x-default"">" & zzzEscapaXml(glfTitulo) & "</rdf:li>")
        zzzImprimeStream(wrStream, "        </rdf:Alt>")
        zzzImprimeStream(wrStream, "      </dc:title>")
        zzzImprimeStream(wrStream, "    </rdf:Description>")
        zzzImprimeStream(wrStream, "  </rdf:RDF>")
        zzzImprimeStream(wrStream, "</x:xmpmeta>")
        ' Twenty lines of spaces pad the packet so the metadata can be edited in place without
        ' rewriting the file.
        For wrCont = 1 To 20
            zzzImprimeStream(wrStream, Space(100))
        Next wrCont
        zzzImprimeStream(wrStream, "<?xpacket end=""w""?>")

        'ARMAZENA A REFERENCIA DE OBJETO PARA OS METADADOS
        glfNumeroObjetoAtual += 1
        ' The metadata object number is kept in glfNumeroMetadata so another object can reference
        ' it.
        glfNumeroMetadata = glfNumeroObjetoAtual

        glfObjetoStream = ""

        'CABECALHO DO OBJETO INDICADO PELA REFERENCIA
        zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")

        'ESPECIFICA O TIPO DE OBJETO QUE NESTE CASO SAO OS METADADOS
        zzzImprimeStream(glfObjetoStream, "/Type /Metadata")
        zzzImprimeStream(glfObjetoStream, "/Subtype /XML")
        ' /Length is the packet's character length minus one.
        zzzImprimeStream(glfObjetoStream, "/Length " & Len6(wrStream) - 1)

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "stream")
        zzzImprimeStream(glfObjetoStream, wrStream & "endstream")
        zzzImprimeStream(glfObjetoStream, "endobj")

        zzzImprimeObjeto(glfObjetoStream)

    End Sub

    ''' <summary>
    ''' Ampersands are replaced first so the "&amp;" in the entities added afterwards is not escaped
    ''' again.
    ''' </summary>
    Private Function zzzEscapaXml(ByVal parTexto As String) As String
        parTexto = Replace(parTexto, "&", "&amp;")
        parTexto = Replace(parTexto, "<", "&lt;")
        parTexto = Replace(parTexto, """", "&quot;")
        Return Replace(parTexto, ">", "&gt;")
    End Function

    ''' <summary>
    ''' Counts occurrences by cutting the string one character past each match, so overlapping
    ''' matches count. For example, ";" in "a;b;c" gives 2, and "aa" in "aaa" also gives 2. The loop
    ''' bound caps the count at the string length.
    ''' </summary>
    Private Function zzzContaCaracteres(ByVal parString As String, ByVal parStringProcura As String) As Int16
        Dim wrCont As Integer
        For wrCont = 0 To Len6(parString)
            If InStr(parString, parStringProcura) = 0 Then Exit For
            parString = Mid(parString, InStr(parString, parStringProcura) + 1)
        Next
        Return wrCont
    End Function

#End Region

    ''' <summary>
    ''' Turns a wrapped barcode string into decimal digits. The wrapper picks the lookup table: a
    ''' "&gt;l" prefix with a "#" suffix, or parentheses. Without either wrapper the table is empty
    ''' and the result is "".
    ''' </summary>
    Private Function zzzConverteCodigoParaNumero(ByVal parCodigoBarras As String) As String

        Dim wrDezenaBarra As Int16
        Dim wrIndexBarras As Int16
        Dim wrBarras As String = ""
        Dim wrListaBarras As String = ""
        Dim wrNumeroBarra As String = ""
        Dim wrNumeroConvertido As String = ""

        'CONFORME TABELA 128 SE HOUVER OS CARACTERES # OU ( INTERPRETA PARA CODIGO O TEXTO
        'ABAIXO ATENDE O INTERVALO EXTENDIDO DE 255 CARACTERES
        If Mid(parCodigoBarras, 1, 2) = ">l" And Right(parCodigoBarras, 1) = "#" Then
            wrBarras = "?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`"
            ' Strips two characters from the front and three from the end before the pairs are
            ' decoded.
            parCodigoBarras = Right(parCodigoBarras, Len6(parCodigoBarras) - 2)
            parCodigoBarras = Left(parCodigoBarras, Len6(parCodigoBarras) - 3)
        Else
            If Left(parCodigoBarras, 1) = "(" And Right(parCodigoBarras, 1) = ")" Then
                wrBarras = "B{JjDjLiBxJwDwBnJmDmQvWdSdYcQtWsSsQhWgSgEvMdGdOcEtMsGsEhMgGgUu[bVb\aUr[qVqUf[eVeBvJdDdLcBtJsDsBhJgDgRuXbTbZaRrXqTqRfXeTeFuNbHbPaFrNqHqFfNeHeA|IlClKkAzIyCyApIoCoQ{WjSjYiQxWwSwQnWmSmE{MjGjOiExMwGwEnMmGm"""
                parCodigoBarras = Right(parCodigoBarras, Len6(parCodigoBarras) - 1)
                parCodigoBarras = Left(parCodigoBarras, Len6(parCodigoBarras) - 1)
            End If
        End If

        'LOOP PARA AGRUPAR OS DIGITOS DO CODIGO DE BARRAS
        For wrIndexBarras = 1 To Len6(parCodigoBarras) Step 2
            wrListaBarras = ""
            wrNumeroBarra = Mid(parCodigoBarras, wrIndexBarras, 2)
            'LOOP PARA CONVERTER OS DIGITOS AGRUPADOS EM NUMEROS BASEADOS NA FONTE CODE-128
            For wrDezenaBarra = 1 To Len6(wrBarras) Step 2
                If Mid(wrBarras, wrDezenaBarra, 2) = wrNumeroBarra Then
                    wrListaBarras = Mid("00010203040506070809101112131415161718192021222324252627282930313233343536373839404142434445464748495051525354555657585960616263646566676869707172737475767778798081828384858687888990919293949596979899", wrDezenaBarra, 2)
                    Exit For
                End If
            Next wrDezenaBarra
            wrNumeroConvertido = wrNumeroConvertido & wrListaBarras
        Next wrIndexBarras

        Return wrNumeroConvertido

    End Function
    ''' <summary>
    ''' Formats two adjacent values from row 0 as two hex digits each, so 10 and 255 give "0AFF".
    ''' Values above 255 keep only their last two hex digits.
    ''' </summary>
    Private Function zzzConverteInteiroParaHexadecimal(ByVal parArray As Object, ByVal parIndex As Integer) As String
        Return Right("00" & Hex(parArray(0, parIndex)), 2) & Right("00" & Hex(parArray(0, parIndex + 1)), 2)
    End Function
    ''' <summary>
    ''' Accepts a colour as an RGB array, a packed number, or a "#"-prefixed HTML string; anything
    ''' else becomes colour 0. It returns a PDF colour operator, or "" for an unrecognised
    ''' parTipoString.
    ''' </summary>
    Private Function zzzCorStream(ByVal parCor As Object, ByVal parTipoString As String) As String

        Dim wrCorBase As tyfRGB
        Dim wrCorConvertida As String = ""
        Dim wrCorB As Int16
        Dim wrCorG As Int16
        Dim wrCorReal As Int16

        'TIPO DA VARIAVEL GUARDA NA VARIAVEL DECLARADA COMO OBJETO E DECLARADA CONFORME ESTRUTURA COMPLEXA tyfRGB
        If IsArray6(parCor) Then
            wrCorBase.suCorR = parCor(0)
            wrCorBase.suCorG = parCor(1)
            wrCorBase.suCorB = parCor(2)
        ElseIf IsNumeric6(parCor) Then
            wrCorBase = zzzObtemRGB(Int(parCor))
        ElseIf Left(parCor, 1) = "#" Then
            wrCorBase = zzzHtml2RGB(parCor)
        Else
            wrCorBase = zzzObtemRGB(0)
        End If

        wrCorReal = wrCorBase.suCorR
        wrCorG = wrCorBase.suCorG
        wrCorB = wrCorBase.suCorB

        Select Case parTipoString
            Case "TEXT", "BORDER"
                ' Each channel is scaled to 0–1 with three decimals, and commas become dots to
                ' handle locale decimal separators. For example, 255,128,0 gives "1.000 0.502
                ' 0.000 rg"; lowercase rg sets the fill colour.
                wrCorConvertida = Replace(Format6(wrCorReal / 255, "0.000", 0, 0), ",", ".") & " " & Replace(Format6(wrCorG / 255, "0.000", 0, 0), ",", ".") & " " & Replace(Format6(wrCorB / 255, "0.000", 0, 0), ",", ".") & " rg"
            Case "LINE"
                ' Uppercase RG sets the stroke colour for lines.
                wrCorConvertida = Replace(Format6(wrCorReal / 255, "0.000", 0, 0), ",", ".") & " " & Replace(Format6(wrCorG / 255, "0.000", 0, 0), ",", ".") & " " & Replace(Format6(wrCorB / 255, "0.000", 0, 0), ",", ".") & " RG"

        End Select

        Return wrCorConvertida

    End Function
    ''' <summary>
    ''' Writes a font object and records its object number in glfArrayNumeroFonte at slot
    ''' glfContadorFonte-1. That counter must start at 1 for the first font to land at index 0.
    ''' /Name uses the running font count.
    ''' </summary>
    Private Sub zzzCriaFonte(ByVal parSubTipo As String, ByVal parFonteBase As String, ByVal parEnconding As String)

        'INCREMENTA O CONTADOR DE FONTES
        glfNumeroFontes += 1

        'INCREMENTA A REFERENCIA DE OBJETO PARA IDENTIFICAR AS FONTES UTILIZADAS
        glfNumeroObjetoAtual += 1

        'GRAVA O NUMERO DO OBJETO UTILIZADO COMO FONTE
        RedimPreserve6(glfArrayNumeroFonte, New Integer() {0, glfContadorFonte - 1})
        glfArrayNumeroFonte(glfContadorFonte - 1) = glfNumeroObjetoAtual
        glfContadorFonte += 1

        glfObjetoStream = ""

        'CABECALHO DO OBJETO INDICADO PELA REFERENCIA
        zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        zzzImprimeStream(glfObjetoStream, "<<")

        'ESPECIFICA O TIPO DE OBJETO QUE NESTE CASO E A FONTE
        zzzImprimeStream(glfObjetoStream, "/Type /Font")
        zzzImprimeStream(glfObjetoStream, "/Subtype /" & parSubTipo)
        zzzImprimeStream(glfObjetoStream, "/Name /F" & glfNumeroFontes)
        zzzImprimeStream(glfObjetoStream, "/BaseFont /" & parFonteBase)
        zzzImprimeStream(glfObjetoStream, "/Encoding /" & parEnconding)

        zzzImprimeStream(glfObjetoStream, ">>")
        zzzImprimeStream(glfObjetoStream, "endobj")

        zzzImprimeObjeto(glfObjetoStream)

    End Sub

End Class
