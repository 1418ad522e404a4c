' Applies page setup, builds cell addresses and paints cell ranges on whichever spreadsheet
' backend the shared flag glfPlanilha selects. Value 2 drives a UNO (com.sun.star) calc document
' through glfCalc and glfPlanilhaAtual, 1 drives a COM automation workbook through glfExcel and
' glfWorkSheet, and 3 writes through EPPlus into glfEPPlusPlanilhaAtual. The current sheet object
' for the active backend must be set before these routines run, and any other flag value makes
' them do nothing. Each routine returns at once when glfExecucaoInterrompida is set and hands
' errors to zzzTrataExecucaoInterrompida, which decides whether the failing statement is retried.
Imports System.Drawing
Imports VBLibrary

Partial Public Module modSUEXCEL

  ' Declarações do EPPLUS

  Public Sub supXLSAjustaPagina( _
    Optional parMargemEsquerda As Double = 0, _
    Optional parMargemDireita As Double = 0, _
    Optional parMargemSuperior As Double = 0, _
    Optional parMargemInferior As Double = 0, _
    Optional parMargemCabecSuperior As Double = 0, _
    Optional parMargemCabecInferior As Double = 0, _
    Optional parOrientacao As Short = 0, _
    Optional parReduzTamanho As Short = 0 _
    )

    Dim lobjPageSettings As Object
    Dim lobjHelperSettings As Object
    Dim lobjStyle As Object
    Dim lobjStyle1 As Object
    Dim lintInt As Short

    On Error GoTo TrataErro
    If glfExecucaoInterrompida Then Exit Sub

    If glfPlanilha = 2 Then

      ' Only the page style at index 0 of the PageStyles family is edited. Margins arrive in
      ' centimetres and UNO page styles use hundredths of a millimetre, so each value is
      ' multiplied by 1000: 2.5 cm becomes 2500.
      lobjStyle = glfCalc.StyleFamilies
      lobjHelperSettings = lobjStyle.getByName("PageStyles")
      lobjStyle1 = lobjHelperSettings.getByIndex(0)

      ' The optional margins default to 0, which passes the >= 0 tests, so an omitted margin is
      ' set to zero; only a negative value leaves that margin unchanged.
      If parMargemEsquerda >= 0 Then
        lobjStyle1.LeftMargin = parMargemEsquerda * 1000
      End If

      If parMargemDireita >= 0 Then
        lobjStyle1.RightMargin = parMargemDireita * 1000
      End If

      If parMargemInferior >= 0 Then
        lobjStyle1.BottomMargin = parMargemInferior * 1000
      End If

      If parMargemCabecInferior >= 0 Then
        lobjStyle1.FooterBodyDistance = parMargemCabecInferior * 1000
      End If

      ' In this branch the top margin comes from the header-top argument rather than
      ' parMargemSuperior, and it has a floor of 0.5 cm (500).
      If parMargemCabecSuperior >= 0.5 Then
        lobjStyle1.TopMargin = parMargemCabecSuperior * 1000
      Else
        lobjStyle1.TopMargin = 500
      End If

      ' The gap between header and body is the top margin minus the header-top value. For example,
      ' top 3 and header 1 give TopMargin 1000 and a gap of 2000. With top 3 and header 0,
      ' TopMargin is 500 and the gap is 2500 - 500 = 2000.
      If (parMargemSuperior > 0) And (parMargemSuperior - parMargemCabecSuperior > 0) Then
        lobjStyle1.HeaderBodyDistance = If(parMargemCabecSuperior > 0, (parMargemSuperior - parMargemCabecSuperior) * 1000, ((parMargemSuperior - 0.5) * 1000 - lobjStyle1.TopMargin))
      Else
        lobjStyle1.HeaderBodyDistance = 1000
      End If

      ' TopMargin is computed from the header height before that height is overwritten. Swapping
      ' these two lines would subtract 3000 instead of the old height.
      If glfImprimeLogo Then
        lobjStyle1.TopMargin = 3000 - lobjStyle1.Headerheight
        lobjStyle1.Headerheight = 3000
      End If

      If parReduzTamanho > 0 Then
        lobjStyle1.PageScale = parReduzTamanho
      End If

      'Orientação
      If parOrientacao = 1 Then  'Retrato
        lobjStyle1.IsLandscape = False
      ElseIf parOrientacao = 2 Then  'Paisagem
        lobjStyle1.IsLandscape = True
        ' A landscape page swaps the stored width and height through lintInt. Portrait only clears
        ' the flag and does not swap them back.
        lintInt = lobjStyle1.Width
        lobjStyle1.Width = lobjStyle1.Height
        lobjStyle1.Height = lintInt
      End If

      lobjHelperSettings = Nothing
      lobjStyle = Nothing
      lobjStyle1 = Nothing

    ElseIf glfPlanilha = 1 Then
      ' The COM page setup takes points, so each centimetre value goes through the application's
      ' CentimetersToPoints.
      lobjPageSettings = glfWorkSheet.PageSetup

      If parMargemEsquerda >= 0 Then
        lobjPageSettings.LeftMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemEsquerda)
      End If

      If parMargemDireita >= 0 Then
        lobjPageSettings.RightMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemDireita)
      End If

      If parMargemSuperior >= 0 Then
        lobjPageSettings.TopMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemSuperior)
      End If

      If parMargemInferior >= 0 Then
        lobjPageSettings.BottomMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemInferior)
      End If

      If parMargemCabecSuperior >= 0 Then
        lobjPageSettings.HeaderMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemCabecSuperior)
      End If

      If parMargemCabecInferior >= 0 Then
        lobjPageSettings.FooterMargin = _
            glfExcel.Application.CentimetersToPoints(parMargemCabecInferior)
      End If

      If parOrientacao > 0 Then
        ' The orientation code is passed through unchanged, so callers must supply the values this
        ' object model accepts.
        lobjPageSettings.Orientation = parOrientacao
      End If

      If parReduzTamanho > 0 Then
        lobjPageSettings.Zoom = parReduzTamanho
      End If

      lobjPageSettings = Nothing

    ElseIf glfPlanilha = 3 Then

      If parMargemEsquerda >= 0 Then
        ' The EPPlus printer settings take inches, so each centimetre value is converted by
        ' zzzCentimetrosParaPolegadas.
        glfEPPlusPlanilhaAtual.PrinterSettings.LeftMargin = zzzCentimetrosParaPolegadas(parMargemEsquerda)
      End If

      If parMargemDireita >= 0 Then
        glfEPPlusPlanilhaAtual.PrinterSettings.RightMargin = zzzCentimetrosParaPolegadas(parMargemDireita)
      End If

      If parMargemSuperior >= 0 Then
        glfEPPlusPlanilhaAtual.PrinterSettings.TopMargin = zzzCentimetrosParaPolegadas(parMargemSuperior)
      End If

      If parMargemInferior >= 0 Then
        glfEPPlusPlanilhaAtual.PrinterSettings.BottomMargin = zzzCentimetrosParaPolegadas(parMargemInferior)
      End If

      If parMargemCabecSuperior >= 0 Then
        glfEPPlusPlanilhaAtual.PrinterSettings.HeaderMargin = zzzCentimetrosParaPolegadas(parMargemCabecSuperior)
      End If

      If parMargemCabecInferior >= 0 Then
        glfEPPlusPlanilhaAtual.PrinterSettings.FooterMargin = zzzCentimetrosParaPolegadas(parMargemCabecInferior)
      End If

      If parOrientacao > 0 Then
        ' Only codes 1 and 2 are mapped. Any other positive code leaves the orientation as it was.
        If parOrientacao = 1 Then
          glfEPPlusPlanilhaAtual.PrinterSettings.Orientation = OfficeOpenXml.eOrientation.Portrait
        ElseIf parOrientacao = 2 Then
          glfEPPlusPlanilhaAtual.PrinterSettings.Orientation = OfficeOpenXml.eOrientation.Landscape
        End If
      End If

      If parReduzTamanho > 0 Then
        ' In this branch the reduction value sets the sheet view's zoom scale.
        glfEPPlusPlanilhaAtual.View.ZoomScale = parReduzTamanho
      End If

    End If

    Exit Sub

TrataErro:

    ' For errors 438 and 1004 a warning is shown and Resume Next skips the failing setting, so the
    ' remaining settings are still applied.
    If Err.Number = 438 Or _
       Err.Number = 1004 Then
      supSMsgBox( _
        "Erro na definição das margens, em decorrência de problemas com a impressora!", _
        vbExclamation + vbOKOnly _
        )
      Resume Next
    End If

    ' Any other error goes to zzzTrataExecucaoInterrompida. When it returns True, Resume
    ' re-executes the failing statement; otherwise the sub ends.
    If zzzTrataExecucaoInterrompida(Err, "supXLSAjustaPagina") Then Resume
  End Sub

  Public Sub supXLSConfiguraAssinantesRelatorio(
    parAssinantes As clsContainer
  )
    ' Replaces the report signers held in the shared glfAssinantes with the contents of the given
    ' container.
    glfAssinantes.LoadFromContainer(parAssinantes, "", False)
  End Sub

  Public Function supXLSConverteColStr( _
    parLinha As Integer, _
    parColuna As Short _
    ) As String

    Dim strConvertido As String
    Dim lintConta As Integer
    Dim strAux As String

    strConvertido = ""
    strAux = ""

    On Error GoTo TrataErro
    If glfExecucaoInterrompida Then Exit Function

    If glfPlanilha = 2 Then

      'Converte Letra
      lintConta = parColuna - 1
      ' Builds the column letters in bijective base 26, from right to left. For column 28:
      ' lintConta is 27, 27 Mod 26 = 1 gives "B", and Int(27/26)-1 = 0; then 0 Mod 26 = 0 gives
      ' "A", and Int(0/26)-1 = -1 ends the loop. Row 5 then yields "AB5".
      Do While lintConta >= 0
        strAux = VB6VariantMethods.Chr6(65 + (lintConta Mod 26)) & strAux
        lintConta = Int(lintConta / 26) - 1
      Loop
      supXLSConverteColStr = strAux & parLinha

    ElseIf glfPlanilha = 1 Then
      ' Builds an R1C1 reference such as "R5C28" and asks the application's ConvertFormula to
      ' rewrite it in the target reference style.
      strConvertido = "R" & parLinha & "C" & parColuna
      supXLSConverteColStr = glfExcel.Application.ConvertFormula(Formula:=strConvertido, fromReferenceStyle:=-4150, toReferenceStyle:=1, ToAbsolute:=4)
    ElseIf glfPlanilha = 3 Then
      ' EPPlus returns the A1-style address of the single cell.
      supXLSConverteColStr = glfEPPlusPlanilhaAtual.Cells(parLinha, parColuna).Address
    End If

    Exit Function

TrataErro:
    If zzzTrataExecucaoInterrompida(Err, "supXLSConverteColStr") Then Resume

    Exit Function
  End Function

  Public Sub supXLSPintaCelulas( _
    parLinhaInicial As Integer, _
    parColunaInicial As Short, _
    parLinhaFinal As Integer, _
    parColunaFinal As Short, _
    Optional parCorFundo As enuIndiceCores = 0, _
    Optional parSombreamento As Short = 0 _
    )

    Dim lobjCellRange As Object
    Dim lobjCellProp As Object

    Dim lIntInteriorCor As Object
    Dim lIntAux As Integer
    Dim cellStyle As OfficeOpenXml.Style.ExcelFill
    Dim id As Integer

    On Error GoTo TrataErro
    If glfExecucaoInterrompida Then Exit Sub

    If glfPlanilha = 2 Then
      ' UNO cell positions are zero-based, while callers pass one-based rows and columns, so every
      ' coordinate is reduced by 1.
      parColunaInicial = parColunaInicial - 1
      parColunaFinal = parColunaFinal - 1
      parLinhaInicial = parLinhaInicial - 1
      parLinhaFinal = parLinhaFinal - 1

      ' The corners are swapped so the start is never after the end. The range is requested in
      ' column, row order.
      If parColunaInicial > parColunaFinal Then
        lIntAux = parColunaFinal
        parColunaFinal = parColunaInicial
        parColunaInicial = lIntAux
      End If

      If parLinhaInicial > parLinhaFinal Then
        lIntAux = parLinhaFinal
        parLinhaFinal = parLinhaInicial
        parLinhaInicial = lIntAux
      End If

      lobjCellRange = glfPlanilhaAtual.getCellRangeByPosition(parColunaInicial, _
                                                          parLinhaInicial, _
                                                          parColunaFinal, _
                                                          parLinhaFinal)
      lobjCellProp = lobjCellRange
      ' The background colour is written even when parCorFundo is 0, using whatever
      ' zzzConverteCorParaOpenOfficeorg returns for it.
      lobjCellProp.CellBackColor = zzzConverteCorParaOpenOfficeorg(parCorFundo)

      ' A shadow format object is created and assigned only when a positive shading value is
      ' given; the value itself is not otherwise used here.
      If parSombreamento > 0 Then
        lIntInteriorCor = zzzCriaObjeto("com.sun.star.table.ShadowFormat")
        lIntInteriorCor.location = 4
        lIntInteriorCor.ShadowWidth = 100
        lobjCellProp.ShadowFormat = lIntInteriorCor

        lIntInteriorCor = Nothing

      End If
      lobjCellRange = Nothing
      lobjCellProp = Nothing
    ElseIf glfPlanilha = 1 Then
      lIntInteriorCor = glfWorkSheet _
        .Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), glfWorkSheet.Cells(parLinhaFinal, parColunaFinal)).Interior
      ' Colour index and pattern are set only for positive values, so the defaults leave the
      ' existing interior untouched.
      If parCorFundo > 0 Then lIntInteriorCor.ColorIndex = parCorFundo
      If parSombreamento > 0 Then lIntInteriorCor.Pattern = parSombreamento

      lIntInteriorCor = Nothing
    ElseIf glfPlanilha = 3 Then

      ' The same colour converter as the UNO branch supplies an integer, which Color.FromArgb
      ' turns into the colour EPPlus applies.
      id = zzzConverteCorParaOpenOfficeorg(parCorFundo)
      Dim cor As Color = Color.FromArgb(id)
      cellStyle = glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal).Style.Fill
      ' Maps the numeric pattern codes accepted by this sub onto EPPlus fill styles. 0 and 1 both
      ' give a solid fill, so the default shading paints solid, and unlisted codes give no fill.
      Select Case parSombreamento
        Case -4162
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.DarkUp
        Case 0, 1
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
        Case 9
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.DarkTrellis
        Case 11
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightHorizontal
        Case 12
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightVertical
        Case 13
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightDown
        Case 14
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightUp
        Case 15
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightGrid
        Case 16
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightTrellis
        Case 17
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Gray0625
        Case 18
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.LightGray
        Case -4121
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.DarkDown
        Case -4124
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Gray125
        Case -4125
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.MediumGray
        Case -4126
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.DarkGray
        Case -4166
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.DarkVertical
        Case -4142
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.None
        Case Else
          cellStyle.PatternType = OfficeOpenXml.Style.ExcelFillStyle.None
      End Select
      ' The background colour is applied only when a pattern was chosen, so codes that map to None
      ' leave the range uncoloured.
      If cellStyle.PatternType <> OfficeOpenXml.Style.ExcelFillStyle.None Then cellStyle.BackgroundColor.SetColor(cor)
      cellStyle = Nothing
    End If

    Exit Sub

TrataErro:
    If zzzTrataExecucaoInterrompida(Err, "supXLSPintaCelulas") Then Resume
  End Sub


End Module
