' Builds the six print header and footer sections of a worksheet and writes them either to a
' late-bound Excel sheet held in glfWorkSheet or to an EPPlus sheet held in
' glfEPPlusPlanilhaAtual. Both routines take the same path. They either compose a fixed layout
' from the system name, formatted version, upper-cased client name and title, or expand
' placeholder tokens in the six template strings glfCabecalhoEsquerdo through glfRodapeDireito.
' They then copy the results to the sheet's page setup. Results pass through the shared fields
' glfCabecEsquerdo through glfRodapeDireito, and the target sheet field must be set before either
' routine runs.
Option Compare Text

Imports VBLibrary.VB6Methods

Public Module modSUEXCEL

    ''' <summary>
    ''' First page number the printed header should show; both routines turn it into a "+n" offset
    ''' on Excel's page codes, and the Excel routine may also set it as the sheet's first page
    ''' number.
    ''' </summary>
    Public glbnrPaginaInicial As Int32

    ''' <summary>
    ''' Excel header and footer codes for date, time, file name, current page and total pages; Excel
    ''' fills them in at print time, so they are inserted as literal text.
    ''' </summary>
    Const XL_DATA As String = "&D"
    Const XL_HORA As String = "&T"
    Const XL_NOMEARQUIVO As String = "&F"
    Const XL_PAGINA As String = "&P"
    Const XL_PAGINAS As String = "&N"

    'planilha atual para ajustar em seu conteudo o cabeçalho e rodapé
    Dim glfWorkSheet As Object
    'planilha atual EPPlus para ajustar em seu conteudo o cabeçalho e rodapé
    Dim glfEPPlusPlanilhaAtual As OfficeOpenXml.ExcelWorksheet
    ''' <summary>
    ''' When set, left-hand sections and the default centre header get a 20-space indent on every
    ''' line, keeping their text clear of the left edge.
    ''' </summary>
    Dim glfImprimeLogo As Boolean

    ''' <summary>
    ''' Sets the header and footer of the Excel sheet in glfWorkSheet, which is accessed late-bound,
    ''' so its members are resolved only at run time; parCentralizarPagina only controls horizontal
    ''' centring of the printed page.
    ''' </summary>
    Private Sub zzzConfiguraCabecalhoRodapeExcel(ByVal parTitulo As String, ByVal parNomeCliente As String, ByVal parCentralizarPagina As Boolean, ByVal locUsarCabecalhoPadrao As Boolean)

        Dim locCabecalhoRodape As String
        locCabecalhoRodape = ""

        If locUsarCabecalhoPadrao Then
            If glfImprimeLogo Then
                ' With a non-empty title the left header gets a second line holding the trimmed
                ' title; with an empty one it stays a single line. The 20 spaces also follow the
                ' vbCr so both lines stay aligned.
                glfCabecEsquerdo = Space(20) & modTALMERIA.glbGenericas.NomeSistema & " (" & Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0) & ") - " & UCase(parNomeCliente) & If(Len6(parTitulo) = 0, "", vbCr & Space(20) & Trim(parTitulo))
                glfCabecCentro = vbCr & Space(20) & XL_NOMEARQUIVO
            Else
                glfCabecEsquerdo = modTALMERIA.glbGenericas.NomeSistema & " (" & Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0) & ") - " & UCase(parNomeCliente) & If(Len6(parTitulo) = 0, "", vbCr & Trim(parTitulo))
                glfCabecCentro = vbCr & XL_NOMEARQUIVO
            End If
            ' The "+n" after &P and &N shifts Excel's page numbers: with glbnrPaginaInicial = 5
            ' the text becomes "&P+4 de &N+4", so a three-page printout reads "Página: 5 de 7" on
            ' its first page.
            glfCabecDireito = "Página: " & XL_PAGINA & "+" & CStr(glbnrPaginaInicial - 1) & " de " & XL_PAGINAS & "+" & CStr(glbnrPaginaInicial - 1) & " " & vbCr & "Data: " & XL_DATA & " - " & XL_HORA
        Else
            Dim x As Short
            ' The loop is staggered by one step: case x saves the text finished in the previous
            ' pass into its section field and loads the next template, and the placeholder
            ' expansion below then runs on that loaded text. Pass 1 loads the left header; pass 6
            ' stores the centre footer and loads the right footer, which is saved after the loop.
            For x = 1 To 6
                Select Case x
                    Case 1
                        locCabecalhoRodape = glfCabecalhoEsquerdo
                        If glfImprimeLogo Then
                            ' Indent the first line here and each following line after its vbCr,
                            ' so every line of a multi-line left section moves right by 20 spaces.
                            locCabecalhoRodape = Space(20) & locCabecalhoRodape
                            locCabecalhoRodape = Replace(locCabecalhoRodape, vbCr, vbCr & Space(20), 1, -1, CompareMethod.Binary)
                        End If
                    Case 2
                        glfCabecEsquerdo = locCabecalhoRodape
                        locCabecalhoRodape = glfCabecalhoCentral
                    Case 3
                        glfCabecCentro = locCabecalhoRodape
                        locCabecalhoRodape = glfCabecalhoDireito
                    Case 4
                        glfCabecDireito = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeEsquerdo
                        ' The left footer gets the same 20-space indent per line as the left
                        ' header.
                        If glfImprimeLogo Then
                            locCabecalhoRodape = Space(20) & locCabecalhoRodape
                            locCabecalhoRodape = Replace(locCabecalhoRodape, vbCr, vbCr & Space(20), 1, -1, CompareMethod.Binary)
                        End If
                    Case 5
                        glfRodapeEsquerdo = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeCentral
                    Case 6
                        glfRodapeCentral = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeDireito
                End Select
                'ajusta cabeçalho ou rodapé
                If InStr(1, locCabecalhoRodape, "<@NOMESISTEMA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMESISTEMA@>", modTALMERIA.glbGenericas.NomeSistema)
                ' Each token is replaced wherever it occurs in the current section; tokens the
                ' text lacks are skipped, and any other text passes through unchanged.
                If InStr(1, locCabecalhoRodape, "<@VERSAOATUAL@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@VERSAOATUAL@>", Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0))
                If InStr(1, locCabecalhoRodape, "<@NOMECLIENTE@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMECLIENTE@>", UCase(parNomeCliente))
                If InStr(1, locCabecalhoRodape, "<@TITULO@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@TITULO@>", parTitulo)
                If InStr(1, locCabecalhoRodape, "<@NOMEARQUIVO@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMEARQUIVO@>", XL_NOMEARQUIVO)
                If InStr(1, locCabecalhoRodape, "<@PAGINAATUAL@>") > 0 Then
                    ' Here the page offset is applied through the sheet's FirstPageNumber instead
                    ' of a "+n" suffix, so the token becomes plain &P; this happens only when some
                    ' section contains the token.
                    glfWorkSheet.PageSetup.FirstPageNumber = glbnrPaginaInicial
                    locCabecalhoRodape = Replace(locCabecalhoRodape, "<@PAGINAATUAL@>", XL_PAGINA)
                End If
                If InStr(1, locCabecalhoRodape, "<@PAGINAFINAL@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@PAGINAFINAL@>", XL_PAGINAS)
                If InStr(1, locCabecalhoRodape, "<@DATA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@DATA@>", XL_DATA)
                If InStr(1, locCabecalhoRodape, "<@HORA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@HORA@>", XL_HORA)
            Next x
            ' The right footer, loaded and expanded in pass 6, has no later pass to store it, so
            ' it is saved here.
            glfRodapeDireito = locCabecalhoRodape
        End If

        ' Both layouts end with all six section fields filled, and they are copied to the sheet's
        ' page setup here.
        With glfWorkSheet.PageSetup()
            .LeftHeader = glfCabecEsquerdo
            .CenterHeader = glfCabecCentro
            .RightHeader = glfCabecDireito
            .LeftFooter = glfRodapeEsquerdo
            .CenterFooter = glfRodapeCentral
            .RightFooter = glfRodapeDireito
            If parCentralizarPagina Then
                .CenterHorizontally = True
            Else
                .CenterHorizontally = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Same composition as the Excel routine, written to the EPPlus sheet in
    ''' glfEPPlusPlanilhaAtual; it differs only in how the first page number is applied.
    ''' </summary>
    Private Sub zzzConfiguraCabecalhoRodapeEPPlus(ByVal parTitulo As String, ByVal parNomeCliente As String, ByVal parCentralizarPagina As Boolean, ByVal locUsarCabecalhoPadrao As Boolean)

        Dim locCabecalhoRodape As String
        locCabecalhoRodape = ""

        If locUsarCabecalhoPadrao Then
            If glfImprimeLogo Then
                glfCabecEsquerdo = Space(20) & modTALMERIA.glbGenericas.NomeSistema & " (" & Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0) & ") - " & UCase(parNomeCliente) & If(Len6(parTitulo) = 0, "", vbCr & Space(20) & Trim(parTitulo))
                glfCabecCentro = vbCr & Space(20) & XL_NOMEARQUIVO
            Else
                glfCabecEsquerdo = modTALMERIA.glbGenericas.NomeSistema & " (" & Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0) & ") - " & UCase(parNomeCliente) & If(Len6(parTitulo) = 0, "", vbCr & Trim(parTitulo))
                glfCabecCentro = vbCr & XL_NOMEARQUIVO
            End If
            glfCabecDireito = "Página: " & XL_PAGINA & "+" & CStr(glbnrPaginaInicial - 1) & " de " & XL_PAGINAS & "+" & CStr(glbnrPaginaInicial - 1) & " " & vbCr & "Data: " & XL_DATA & " - " & XL_HORA
        Else
            Dim x As Short
            For x = 1 To 6
                Select Case x
                    Case 1
                        locCabecalhoRodape = glfCabecalhoEsquerdo
                        If glfImprimeLogo Then
                            locCabecalhoRodape = Space(20) & locCabecalhoRodape
                            locCabecalhoRodape = Replace(locCabecalhoRodape, vbCr, vbCr & Space(20), 1, -1, CompareMethod.Binary)
                        End If
                    Case 2
                        glfCabecEsquerdo = locCabecalhoRodape
                        locCabecalhoRodape = glfCabecalhoCentral
                    Case 3
                        glfCabecCentro = locCabecalhoRodape
                        locCabecalhoRodape = glfCabecalhoDireito
                    Case 4
                        glfCabecDireito = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeEsquerdo
                        If glfImprimeLogo Then
                            locCabecalhoRodape = Space(20) & locCabecalhoRodape
                            locCabecalhoRodape = Replace(locCabecalhoRodape, vbCr, vbCr & Space(20), 1, -1, CompareMethod.Binary)
                        End If
                    Case 5
                        glfRodapeEsquerdo = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeCentral
                    Case 6
                        glfRodapeCentral = locCabecalhoRodape
                        locCabecalhoRodape = glfRodapeDireito
                End Select
                'ajusta cabeçalho ou rodapé
                If InStr(1, locCabecalhoRodape, "<@NOMESISTEMA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMESISTEMA@>", modTALMERIA.glbGenericas.NomeSistema)
                If InStr(1, locCabecalhoRodape, "<@VERSAOATUAL@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@VERSAOATUAL@>", Format6(modTALMERIA.glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0))
                If InStr(1, locCabecalhoRodape, "<@NOMECLIENTE@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMECLIENTE@>", UCase(parNomeCliente))
                If InStr(1, locCabecalhoRodape, "<@TITULO@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@TITULO@>", parTitulo)
                If InStr(1, locCabecalhoRodape, "<@NOMEARQUIVO@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@NOMEARQUIVO@>", XL_NOMEARQUIVO)
                ' EPPlus has no first page number: the "+n" offset of the fixed layout starts the pages there.
                If InStr(1, locCabecalhoRodape, "<@PAGINAATUAL@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@PAGINAATUAL@>", XL_PAGINA & If(glbnrPaginaInicial > 1, "+" & CStr(glbnrPaginaInicial - 1), ""))
                If InStr(1, locCabecalhoRodape, "<@PAGINAFINAL@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@PAGINAFINAL@>", XL_PAGINAS)
                If InStr(1, locCabecalhoRodape, "<@DATA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@DATA@>", XL_DATA)
                If InStr(1, locCabecalhoRodape, "<@HORA@>") > 0 Then locCabecalhoRodape = Replace(locCabecalhoRodape, "<@HORA@>", XL_HORA)
            Next x
            glfRodapeDireito = locCabecalhoRodape
        End If

        ' With no separate first-page or even-page headers, the odd-page header and footer set
        ' below apply to every page.
        glfEPPlusPlanilhaAtual.HeaderFooter.differentFirst = False
        glfEPPlusPlanilhaAtual.HeaderFooter.differentOddEven = False
        ' Header and footer text scales along with the sheet's print scaling.
        glfEPPlusPlanilhaAtual.HeaderFooter.ScaleWithDocument = True
        glfEPPlusPlanilhaAtual.HeaderFooter.OddHeader.LeftAlignedText = glfCabecEsquerdo
        glfEPPlusPlanilhaAtual.HeaderFooter.OddHeader.CenteredText = glfCabecCentro
        glfEPPlusPlanilhaAtual.HeaderFooter.OddHeader.RightAlignedText = glfCabecDireito
        glfEPPlusPlanilhaAtual.HeaderFooter.OddFooter.LeftAlignedText = glfRodapeEsquerdo
        glfEPPlusPlanilhaAtual.HeaderFooter.OddFooter.CenteredText = glfRodapeCentral
        glfEPPlusPlanilhaAtual.HeaderFooter.OddFooter.RightAlignedText = glfRodapeDireito
        If parCentralizarPagina Then
            glfEPPlusPlanilhaAtual.PrinterSettings.HorizontalCentered = True
        Else
            glfEPPlusPlanilhaAtual.PrinterSettings.HorizontalCentered = False
        End If

    End Sub


End Module
