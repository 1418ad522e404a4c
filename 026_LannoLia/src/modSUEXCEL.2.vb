' Writes one value into one cell of the current report sheet and sets its alignment, font,
' background, number format, wrapping and indent. Every step branches on glfPlanilha: 1 drives an
' Excel COM worksheet (glfWorkSheet), 2 drives an OpenOffice Calc sheet through UNO calls
' (glfPlanilhaAtual, glfCalc), and 3 drives an EPPlus worksheet (glfEPPlusPlanilhaAtual). Row and
' column arrive 1-based, and only the UNO branch shifts them to zero-based. Globals carry state
' between calls: glfExecucaoInterrompida stops all later writes once set, glfTamanhoFontePadrao
' remembers the last explicit font size, and glfNumeroUltimaLinha tracks the highest row written.
' Errors go to a single handler that may retry the failing statement.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports VB = Microsoft.VisualBasic
Imports OfficeOpenXml

Partial Public Module modSUEXCEL
    '' -----------------------------------------------------------------------
    ''
    '' Rotina para impressao em celulas
    ''
    '' -----------------------------------------------------------------------
    Public Sub supXLSImprimeCelula(ByVal parConteudo As Object, _
                                   ByVal parLinha As Integer, _
                                   ByVal parColuna As Short, _
                                   Optional ByVal parAlinhamento As String = "", _
                                   Optional ByVal parTamFonte As Short = 0, _
                                   Optional ByVal parEstiloFonte As XL_ESTILO = 0, _
                                   Optional ByVal parNomeFonte As String = "", _
                                   Optional ByVal parCorFonte As enuIndiceCores = 0, _
                                   Optional ByVal parCorFundo As enuIndiceCores = 0, _
                                   Optional ByVal parAlinhaVertical As String = "", _
                                   Optional ByVal parFormato As XL_FORMATO = 0, _
                                   Optional ByVal parFormatoPersonalizado As String = "", _
                                   Optional ByVal parRetornoAutomatico As Boolean = False, _
                                   Optional ByVal parRecuo As Short = 0)
        Dim vlIntCont As Short
        Dim vlBooIsDate As Boolean
        Dim vlStrFormato As String = ""
        Dim vlObjLocale As Object = Nothing
        Dim vlObjNumberFormats As Object = Nothing
        Dim vlCodFormatoOpenOffice As Short
        Dim vlStrCaracter As String = ""
        Dim vlStrOSOpenOffice As String = ""

        ' Every runtime error jumps to the handler at the end of the sub, which can resume the
        ' same statement.
        On Error GoTo ERROR_supXLSImprimeCelula
        ' Once any call sets this flag (row-limit abort, logo warning or the error handler), every
        ' later call returns at once, so the rest of the report is skipped without writing more
        ' cells.
        If glfExecucaoInterrompida = True Then
            Exit Sub
        End If
        ' This check runs only when the command line contains "#DESENVOLVIMENTO#". A report that
        ' prints a logo must not write to row 1, so the first such write warns and stops the whole
        ' run through the interruption flag.
        If glfImprimeLogo = True And parLinha = 1 And InStr(glbVbCommand, "#DESENVOLVIMENTO#") > 0 Then
            supSMsgBox("ATENÇÃO DESENVOLVEDOR!" & VB.vbLf & VB.vbLf & "O Relatório possui logotipo e por isso não deve iniciar na linha 1!", vbExclamation)
            glfExecucaoInterrompida = True
            Exit Sub
        End If
        ' Only the Excel branch reads an application version. For the other branches the string
        ' stays empty, and the row check below does not use it.
        If glfPlanilha = 1 Then
            vlStrOSOpenOffice = CStr(glfExcel.Version)
        End If
        ' The row check covers two cases. The UNO branch is always limited to 65536 rows, and
        ' Excel is limited when its major version, read with Val, is below 12. For example, row
        ' 70000 with version "11.0" gives Val = 11, so the report is cancelled. With "16.0" it
        ' proceeds. The EPPlus branch (3) is never checked here.
        If parLinha > 65536 And (glfPlanilha = 2 _
                                 Or (glfPlanilha = 1 And Val(vlStrOSOpenOffice) < 12)) Then
            supSMsgBox("O número de linhas que podem ser utilizadas foi excedido (65536 linhas)" _
                       & If(glfPlanilha = 1, _
                             " para essa versão do Microsoft Excel. " _
                             & "Certifique-se que a versão 2007 ou superior esteja instalada para que seja possível utilizar um número maior de linhas", "") _
                       & ". A geração do relatório foi cancelada.", vbExclamation)
            glfExecucaoInterrompida = True
            Exit Sub
        End If
        ' Object arguments such as fields or controls are reduced to their default member value,
        ' so the rest of the sub works on a plain value.
        parConteudo = VBLibrary.VB6SpecialMethods.GetDefaultMember6(parConteudo, New Object() {})
        ' A Null value is written as an empty string, so the type tests and string functions below
        ' never see Null.
        If VBLibrary.VB6VariantMethods.IsNull6(parConteudo) Then
            parConteudo = ""
        End If
        ' This runs before the UNO branch shifts the coordinates, so the recorded last row stays
        ' 1-based in every mode.
        If parLinha > glfNumeroUltimaLinha Then
            glfNumeroUltimaLinha = parLinha
        End If


        '' Formatacao padrao ''
        If glfPlanilha = 2 Then
            Select Case parFormato
                Case XL_FORMATO.XL_PADRAO
                    vlStrFormato = "_( #.##0_);_( -#.##0_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO1
                    vlStrFormato = "_( #.##0,0_);_( -#.##0,0_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO2
                    vlStrFormato = "_( #.##0,00_);_( -#.##0,00_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO3
                    vlStrFormato = "_( #.##0,000_);_( -#.##0,000_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_MOEDA
                    vlStrFormato = "_([$R$] #.##0_);_([$R$] (#.##0);_([$R$] - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA1
                    vlStrFormato = "_([$R$] #.##0,0_);_([$R$] (#.##0,0);_([$R$] - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA2
                    vlStrFormato = "_([$R$] #.##0,00_);_([$R$] (#.##0,00);_([$R$] - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA3
                    vlStrFormato = "_([$R$] #.##0,000_);_([$R$] (#.##0,000);_([$R$] - _);_(@_)"
                Case XL_FORMATO.XL_CONTABIL
                    vlStrFormato = "_( #.##0_);_( (#.##0);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL1
                    vlStrFormato = "_( #.##0,0_);_( (#.##0,0);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL2
                    vlStrFormato = "_( #.##0,00_);_( (#.##0,00);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL3
                    vlStrFormato = "_( #.##0,000_);_( (#.##0,000);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_HORA1
                    vlStrFormato = "HH:MM"
                Case XL_FORMATO.XL_HORA2
                    vlStrFormato = "HH:MM:SS"
                Case XL_FORMATO.XL_DATA_HORA
                    vlStrFormato = "DD/MM/AAAA HH:MM"
                Case XL_FORMATO.XL_DATA1
                    vlStrFormato = "DD/MM/AA"
                Case XL_FORMATO.XL_DATA2
                    vlStrFormato = "DD/MM/AAAA"
                Case XL_FORMATO.XL_DATA3
                    vlStrFormato = "DD/MMM/AAAA"
                Case XL_FORMATO.XL_DATA4
                    vlStrFormato = "DD/MMMM/AAAA"
                Case XL_FORMATO.XL_DATA_EXTENSO
                    vlStrFormato = "DD"" de ""MMMM"" de ""AAAA"
                Case XL_FORMATO.XL_NUMERO_SIMPLES
                    vlStrFormato = "0_)"
                ' A custom pattern is supplied in Excel notation, so "." and "," are swapped for
                ' the pt-BR locale. Chr(0) holds the dots temporarily so they don't collide with
                ' the commas. For example, "#,##0.00" becomes "#.##0,00".
                Case XL_FORMATO.XL_PERSONALIZADO
                    vlStrFormato = parFormatoPersonalizado
                    vlStrFormato = Replace(vlStrFormato, ".", Chr(0))
                    vlStrFormato = Replace(vlStrFormato, ",", ".")
                    vlStrFormato = Replace(vlStrFormato, Chr(0), ",")
                ' Any other value leaves the format empty, and in that case the UNO branch later
                ' skips number formatting entirely.
                Case Else
                    vlStrFormato = ""
            End Select
            ' getCellByPosition takes zero-based column and row, so a caller's row 5, column 3
            ' becomes getCellByPosition(2, 4). From here on, every UNO call in this sub uses the
            ' shifted values.
            parLinha = parLinha - 1
            parColuna = parColuna - 1
        ElseIf glfPlanilha = 1 Or glfPlanilha = 3 Then
            Select Case parFormato
                Case XL_FORMATO.XL_PADRAO
                    vlStrFormato = "_( #,##0_);_( -#,##0_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO1
                    vlStrFormato = "_( #,##0.0_);_( -#,##0.0_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO2
                    vlStrFormato = "_( #,##0.00_);_( -#,##0.00_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_PADRAO3
                    vlStrFormato = "_( #,##0.000_);_( -#,##0.000_);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_MOEDA
                    vlStrFormato = "_($ #,##0_);_($ (#,##0);_($ - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA1
                    vlStrFormato = "_($ #,##0.0_);_($ (#,##0.0);_($ - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA2
                    vlStrFormato = "_($ #,##0.00_);_($ (#,##0.00);_($ - _);_(@_)"
                Case XL_FORMATO.XL_MOEDA3
                    vlStrFormato = "_($ #,##0.000_);_($ (#,##0.000);_($ - _);_(@_)"
                Case XL_FORMATO.XL_CONTABIL
                    vlStrFormato = "_( #,##0_);_( (#,##0);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL1
                    vlStrFormato = "_( #,##0.0_);_( (#,##0.0);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL2
                    vlStrFormato = "_( #,##0.00_);_( (#,##0.00);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_CONTABIL3
                    vlStrFormato = "_( #,##0.000_);_( (#,##0.000);_( - ??_);_(@_)"
                Case XL_FORMATO.XL_HORA1
                    vlStrFormato = "HH:MM"
                Case XL_FORMATO.XL_HORA2
                    vlStrFormato = "HH:MM:SS"
                Case XL_FORMATO.XL_DATA_HORA
                    vlStrFormato = "DD/MM/YYYY HH:MM"
                Case XL_FORMATO.XL_DATA1
                    vlStrFormato = "DD/MM/YY"
                Case XL_FORMATO.XL_DATA2
                    vlStrFormato = "DD/MM/YYYY"
                Case XL_FORMATO.XL_DATA3
                    vlStrFormato = "DD/MMM/YYYY"
                Case XL_FORMATO.XL_DATA4
                    vlStrFormato = "DD/MMMM/YYYY"
                Case XL_FORMATO.XL_DATA_EXTENSO
                    vlStrFormato = "DD"" de ""MMMM"" de ""YYYY"
                Case XL_FORMATO.XL_NUMERO_SIMPLES
                    vlStrFormato = "0_)"
                Case XL_FORMATO.XL_PERSONALIZADO
                    vlStrFormato = parFormatoPersonalizado
                Case Else
                    vlStrFormato = ""
            End Select
        End If

        '' Definicao de alinhamento ''
        If glfPlanilha = 2 Then
            Select Case parAlinhamento
                Case "E"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).HoriJustify = 1
                Case "C"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).HoriJustify = 2
                Case "D"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).HoriJustify = 3
                Case "J"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).HoriJustify = 4
            End Select
            Select Case parAlinhaVertical
                Case "S"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).VertJustify = 1
                Case "C"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).VertJustify = 2
                Case "I"
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).VertJustify = 3
            End Select
        ElseIf glfPlanilha = 1 Then
            Select Case parAlinhamento
                Case "E"
                    glfWorkSheet.Cells(parLinha, parColuna).HorizontalAlignment = -4131
                Case "D"
                    glfWorkSheet.Cells(parLinha, parColuna).HorizontalAlignment = -4152
                Case "C"
                    glfWorkSheet.Cells(parLinha, parColuna).HorizontalAlignment = -4108
                Case "J"
                    glfWorkSheet.Cells(parLinha, parColuna).HorizontalAlignment = -4130
            End Select
            Select Case parAlinhaVertical
                Case "S"
                    glfWorkSheet.Cells(parLinha, parColuna).VerticalAlignment = -4160
                Case "C"
                    glfWorkSheet.Cells(parLinha, parColuna).VerticalAlignment = -4108
                Case "I"
                    glfWorkSheet.Cells(parLinha, parColuna).VerticalAlignment = -4107
                Case "J"
                    glfWorkSheet.Cells(parLinha, parColuna).VerticalAlignment = -4130
            End Select
        ElseIf glfPlanilha = 3 Then
            Select Case parAlinhamento
                Case "E"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Left
                Case "D"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Right
                Case "C"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                Case "J"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Justify
            End Select
            Select Case parAlinhaVertical
                Case "S"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Top
                Case "C"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Center
                Case "I"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Bottom
                Case "J"
                    glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Justify
            End Select
        End If


        '' Definicao do tamanho/estilo/nome/cor da fonte ''
        If glfPlanilha = 2 Then
            ' An explicit size is applied and also stored as the new default, so later calls that
            ' pass 0 reuse it. Without an explicit or stored size, 10 is used.
            If parTamFonte > 0 Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharHeight = parTamFonte
                glfTamanhoFontePadrao = parTamFonte
            ElseIf glfTamanhoFontePadrao > 0 Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharHeight = glfTamanhoFontePadrao
            Else
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharHeight = 10
            End If
            ' The single styles and the numeric cases 3, 5, 6 and 7 apply the combinations their
            ' bodies show. For example, 3 sets both bold and italic, and 7 sets bold, italic and
            ' underline. CharWeight 150 is the UNO bold weight.
            If parEstiloFonte > 0 Then
                Select Case parEstiloFonte
                    Case XL_ESTILO.XL_NEGRITO
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharWeight = 150
                    Case XL_ESTILO.XL_ITALICO
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharPosture = 1
                    Case 3
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharWeight = 150
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharPosture = 1
                    Case XL_ESTILO.XL_SUBLINHADO
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharUnderline = 1
                    Case 5
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharWeight = 150
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharUnderline = 1
                    Case 6
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharPosture = 1
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharUnderline = 1
                    Case 7
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharWeight = 150
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharPosture = 1
                        glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharUnderline = 1
                End Select
            End If
            If parNomeFonte <> "" Then glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharFontName = parNomeFonte
            ' UNO needs an RGB colour value, so the palette index is converted first. An index of
            ' 0 keeps the cell's current font colour.
            If parCorFonte > 0 Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CharColor = zzzConverteCorParaOpenOfficeorg(parCorFonte)
            End If
        ElseIf glfPlanilha = 1 Then
            ' The Excel branch follows the same size rule as the UNO branch, but it reads the
            ' current size and writes 10 only when it differs.
            With glfWorkSheet.Cells(parLinha, parColuna).Font
                If parTamFonte > 0 Then
                    .Size = parTamFonte
                    glfTamanhoFontePadrao = parTamFonte
                ElseIf glfTamanhoFontePadrao > 0 Then
                    .Size = glfTamanhoFontePadrao
                Else
                    If .Size <> 10 Then
                        ' A failure while forcing the default size is ignored, and the normal
                        ' handler is restored right after so later errors still reach it.
                        On Error Resume Next
                        .Size = 10
                        On Error GoTo ERROR_supXLSImprimeCelula
                    End If
                End If
                If parEstiloFonte > 0 Then
                    Select Case parEstiloFonte
                        Case XL_ESTILO.XL_NEGRITO
                            .Bold = True
                        Case XL_ESTILO.XL_ITALICO
                            .Italic = True
                        Case 3
                            .Bold = True
                            .Italic = True
                        Case XL_ESTILO.XL_SUBLINHADO
                            .Underline = 2
                        Case 5
                            .Bold = True
                            .Underline = 2
                        Case 6
                            .Italic = True
                            .Underline = 2
                        Case 7
                            .Bold = True
                            .Italic = True
                            .Underline = 2
                    End Select
                End If
                If parNomeFonte <> "" Then .Name = parNomeFonte
                ' Excel takes the palette index directly as ColorIndex, with no conversion.
                If parCorFonte > 0 Then .ColorIndex = parCorFonte
            End With
        ElseIf glfPlanilha = 3 Then
            ' When no size is passed, the remembered default is used and set to 10 on first use,
            ' so the EPPlus cell always receives an explicit font size. An explicit size updates
            ' the remembered default.
            If parTamFonte = 0 Then
                If glfTamanhoFontePadrao = 0 Then glfTamanhoFontePadrao = 10
                parTamFonte = glfTamanhoFontePadrao
            Else
                glfTamanhoFontePadrao = parTamFonte
            End If
            glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Size = parTamFonte
            If parEstiloFonte > 0 Then
                Select Case parEstiloFonte
                    Case XL_ESTILO.XL_NEGRITO
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Bold = True
                    Case XL_ESTILO.XL_ITALICO
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Italic = True
                    Case 3
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Bold = True
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Italic = True
                    Case XL_ESTILO.XL_SUBLINHADO
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.UnderLine = True
                    Case 5
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Bold = True
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.UnderLine = True
                    Case 6
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Italic = True
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.UnderLine = True
                    Case 7
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Bold = True
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Italic = True
                        glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.UnderLine = True
                End Select
            End If
            If parNomeFonte <> "" Then
                glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Name = parNomeFonte
            End If
            ' Unlike the other branches, the font colour is applied on every call, even when
            ' parCorFonte is 0. The index is converted to an integer RGB value and then to a
            ' System.Drawing.Color for EPPlus.
            Dim vlRGB As Integer = zzzConverteCorParaOpenOfficeorg(parCorFonte)
            Dim vlColor As System.Drawing.Color = System.Drawing.Color.FromArgb(vlRGB)
            glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Font.Color.SetColor(vlColor)
        End If


        '' Definicao do background ''
        If parCorFundo > 0 Then
            If glfPlanilha = 2 Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).CellBackColor = zzzConverteCorParaOpenOfficeorg(parCorFundo)
            ElseIf glfPlanilha = 1 Then
                glfWorkSheet.Cells(parLinha, parColuna).Interior.ColorIndex = parCorFundo
            ElseIf glfPlanilha = 3 Then
                supXLSPintaCelulas(parLinha, parColuna, parLinha, parColuna, parCorFundo, 0)
            End If
        End If

        '' definicao do formato ''
        ' formatos diferentes para planilhas de texto e sem formato
        If glfPlanilha = 2 Then
            ' UNO number formats are keys into the document's format table. The pattern is looked
            ' up under the pt-BR locale and added when queryKey returns -1. If adding also returns
            ' -1, key 0 is used, so the cell still receives a valid key.
            If vlStrFormato <> "" Then
                vlObjLocale = zzzCriaObjeto("com.sun.star.lang.Locale")
                vlObjLocale.Language = "pt"
                vlObjLocale.Country = "br"

                'obtem o NumberFormats  usado atualmente
                vlObjNumberFormats = glfCalc.getNumberFormats
                vlCodFormatoOpenOffice = vlObjNumberFormats.queryKey(vlStrFormato, vlObjLocale, True)

                If vlCodFormatoOpenOffice = -1 Then    ' formato ainda nao existe na lista de formatos, incluir na lista
                    vlCodFormatoOpenOffice = vlObjNumberFormats.AddNew(vlStrFormato, vlObjLocale)
                    If vlCodFormatoOpenOffice = -1 Then vlCodFormatoOpenOffice = 0
                End If

                '' Define formato para uma celula de planilha específica.
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).NumberFormat = vlCodFormatoOpenOffice

                ''libera variaveis
                vlObjLocale = Nothing
                vlObjNumberFormats = Nothing
            End If
        ElseIf glfPlanilha = 1 Then
            ' With no pattern chosen, a numeric value gets the text format "@", so Excel keeps it
            ' exactly as passed (for example "00123" keeps its leading zeros). A non-numeric value
            ' gets an empty NumberFormat.
            If vlStrFormato = "" Then
                ' Para formato texto
                If VBLibrary.VB6Methods.IsNumeric6(parConteudo) Then vlStrFormato = "@"
                glfWorkSheet.Cells(parLinha, parColuna).NumberFormat = vlStrFormato
            Else
                glfWorkSheet.Cells(parLinha, parColuna).NumberFormat = vlStrFormato
            End If
        ElseIf glfPlanilha = 3 Then
            ' EPPlus always receives the pattern, including an empty one when no format was
            ' chosen.
            glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Numberformat.Format = vlStrFormato
        End If

        ''Definicao se a celula tera ajuste de texto automatico
        If parRetornoAutomatico Then
            If glfPlanilha = 2 Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).IsTextWrapped = True
            ElseIf glfPlanilha = 1 Then
                glfWorkSheet.Cells(parLinha, parColuna).WrapText = True
            ElseIf glfPlanilha = 3 Then
                glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.WrapText = True
            End If
        End If


        ''  Conteúdo
        If glfPlanilha = 2 Then
            ' IsDate6 alone accepts many strings, so a value counts as a date only if every
            ' character is a digit, "/" or ":". Anything with letters or spaces fails the scan and
            ' is written as text.
            If VBLibrary.VB6Methods.IsDate6(parConteudo) Then
                vlBooIsDate = True
                For vlIntCont = 1 To VBLibrary.VB6Methods.Len6(parConteudo)
                    vlStrCaracter = Mid(parConteudo, vlIntCont, 1)
                    If vlStrCaracter <> "/" And vlStrCaracter <> ":" Then
                        If Not VBLibrary.VB6Methods.IsNumeric6(vlStrCaracter) Then
                            vlBooIsDate = False
                            Exit For
                        End If
                    End If
                Next
            Else
                vlBooIsDate = False
            End If
            ' A value is written as a number when it has a numeric type or passes IsNumeric6, and
            ' it must also pass zzzVerificaSeESomenteNumerico. Otherwise an accepted date string
            ' is stored as its serial double, and everything else is stored as a string.
            If (VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Short Or VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Integer _
                Or VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Single Or VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Double _
                Or VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Currency Or VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Decimal _
                Or VBLibrary.VB6Methods.IsNumeric6(parConteudo)) _
                And zzzVerificaSeESomenteNumerico(parConteudo) Then
                ''É numerico
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).SetValue(parConteudo)
            ElseIf vlBooIsDate Then
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).SetValue(CDbl(VBLibrary.VB6Support.DateToDouble6(VBLibrary.VB6Methods.CDate6(parConteudo))))
            Else
                ' A leading apostrophe is the spreadsheet convention for forcing text. UNO
                ' setString stores it literally, so it is stripped first.
                If Left(parConteudo, 1) = "'" Then
                    parConteudo = Mid(parConteudo, 2)
                End If
                ''texto
                glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).setString(parConteudo)
            End If

            ' parLinha was shifted to zero-based above, so adding 1 hands supXLSAjustaLinha the
            ' caller's original 1-based row.
            supXLSAjustaLinha(parLinha + 1, 0)
        ElseIf glfPlanilha = 1 Then
            ' Windows line breaks (CR+LF) are reduced to LF before the value is assigned, so a
            ' multi-line cell receives only LF separators.
            If InStr(parConteudo, vbNewLine) > 0 Then parConteudo = Replace(parConteudo, vbNewLine, vbLf)
            glfWorkSheet.Cells(parLinha, parColuna) = parConteudo
        ElseIf glfPlanilha = 3 Then
            ' A Date value with no chosen format is written to EPPlus as a "dd/MM/yyyy" string, so
            ' the cell shows the date instead of an unformatted number. A Date with a pattern
            ' stays a Date so the pattern applies.
            If VBLibrary.VB6Methods.VarType6(parConteudo) = VariantType.Date AndAlso vlStrFormato = String.Empty Then
                parConteudo = Format(parConteudo, "dd/MM/yyyy")
            End If
            glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Value = parConteudo
        End If

        ''Recuo da Celula
        If parRecuo > 0 Then
            If glfPlanilha = 2 Then
                For vlIntCont = 1 To parRecuo
                    glfPlanilhaAtual.getCellByPosition(parColuna, parLinha).IncrementIndent()
                Next
            ElseIf glfPlanilha = 1 Then
                glfWorkSheet.Cells(parLinha, parColuna).InsertIndent(parRecuo)
            ElseIf glfPlanilha = 3 Then
                glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Style.Indent = parRecuo
            End If
        End If
        ' Exit Sub is required here so a normal run doesn't fall into the error label below.
        Exit Sub
ERROR_supXLSImprimeCelula:
        ' The handler decides from Err how to proceed. When it returns True, Resume re-executes
        ' the statement that failed. Otherwise the sub ends, leaving the cell as far as it got.
        If zzzTrataExecucaoInterrompida(Err, "supXLSImprimeCelula") = True Then Resume
    End Sub
End Module
