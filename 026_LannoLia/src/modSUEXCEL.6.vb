' Draws outer and inner borders around a rectangular block of cells on whichever spreadsheet
' engine is active, as chosen by glfPlanilha. Value 2 drives a UNO cell range through a
' TableBorder struct, 1 drives the Range.Borders collection of glfWorkSheet, and 3 writes per-cell
' border styles on glfEPPlusPlanilhaAtual. Optional arguments left at zero are first replaced by
' defaults. The outer-edge choice is then decoded into four side flags, which the UNO and EPPlus
' paths share. The first two paths exit on their own and the third falls through to the end, so
' one call touches only the engine glfPlanilha names. Any runtime error jumps to a shared handler
' that may retry the failing statement.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports OfficeOpenXml
Imports OfficeOpenXml.ExcelWorksheet
Imports OfficeOpenXml.ExcelRangeBase
Imports OfficeOpenXml.Style



Partial Public Module modSUEXCEL


    ''' <summary>
    ''' Callers pass 1-based row and column numbers to every path; the UNO path shifts them to
    ''' 0-based itself. parBeirada picks which outer sides get a line, and parInterna picks which
    ''' lines between cells get one; a value matched by none of the cases draws nothing for that
    ''' part. Thickness, style and color codes arrive in the numeric form that the glfWorkSheet path
    ''' passes through unchanged, while the other paths translate them.
    ''' </summary>
    Public Sub supXLSPoeBordas( _
    ByVal parLinhaInicial As Integer, _
    ByVal parColunaInicial As Short, _
    ByVal parLinhaFinal As Integer, _
    ByVal parColunaFinal As Short, _
    Optional ByVal parBeirada As XL_BORDAEXTERNA = 0, _
    Optional ByVal parEspessura As Short = 0, _
    Optional ByVal parEstiloBorda As Short = 0, _
    Optional ByVal parInterna As XL_BORDAINTERNA = 0, _
    Optional ByVal parEspessuraInterna As Short = 0, _
    Optional ByVal parEstiloBordaInterna As Short = 0, _
    Optional ByVal parCorBorda As enuIndiceCores = 0, _
    Optional ByVal parCorBordaInterna As enuIndiceCores = 0)


        ' Holds the TableBorder struct that gathers every line before it is assigned to the range
        ' in a single step on the UNO path.
        Dim objBorderUtils As Object = Nothing
        ' Reflection type handle for BorderLine, used only to create the six line structs below.
        Dim objBorderTemp As Object = Nothing
        Dim objBorderTop As Object = Nothing
        Dim objBorderBottom As Object = Nothing
        Dim objBorderLeft As Object = Nothing
        Dim objBorderRight As Object = Nothing
        Dim objBorderHoriz As Object = Nothing
        Dim objBorderVertical As Object = Nothing
        Dim objCelulas As Object = Nothing

        ' Range used only for the inner lines on the glfWorkSheet path; objCelulaR2 is a second
        ' range over the same cells, used for the outer edges.
        Dim objCelulaR1 As Object
        Dim objCelulaR2 As Object

        ' Column and row counters on the EPPlus path; iCont also serves as the swap temporary on
        ' the UNO path.
        Dim iCont As Integer, iContB As Integer

        ' Inner-line choices decoded from parInterna, used only on the EPPlus path.
        Dim bHoriz As Boolean
        Dim bVert As Boolean
        Dim bAmbas As Boolean
        Dim bBottom As Boolean
        Dim bTop As Boolean

        Dim bRight As Boolean
        Dim bLeft As Boolean

        ' Converted color value, used only on the EPPlus path.
        Dim sCor As Integer

        ' Errors from any engine go to L8, where the handler decides whether to retry.
        On Error GoTo L8
        ' While the interruption flag is set, the call does nothing.
        If glfExecucaoInterrompida Then Exit Sub

        ' Zero means "not given" for each optional setting, so a caller passing 0 explicitly gets
        ' the same default as one who omits it: thickness code 2 and style code 1.
        If parEspessura = 0 Then parEspessura = 2
        If parEstiloBorda = 0 Then parEstiloBorda = 1

        ' The same default color code is used for the outer color and, below, for the inner color
        ' whenever either is left at 0.
        If parCorBorda = 0 Then parCorBorda = CType(-4105, enuIndiceCores)

        If parEspessuraInterna = 0 Then parEspessuraInterna = 2
        If parEstiloBordaInterna = 0 Then parEstiloBordaInterna = 1

        If parCorBordaInterna = 0 Then parCorBordaInterna = CType(-4105, enuIndiceCores)


        ' Each side flag is true when parBeirada is one of the listed combined values that include
        ' that side. For example, XL_BORDASUPERIORESQUERDA sets only bTop and bLeft. The
        ' glfWorkSheet path ignores these flags and branches on parBeirada directly.
        bTop = parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITA Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDAINFERIOR Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITAINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR

        bBottom = parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORDIREITA Or parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDAINFERIOR Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITAINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR

        bLeft = parBeirada = XL_BORDAEXTERNA.XL_BORDAESQUERDA Or parBeirada = XL_BORDAEXTERNA.XL_BORDAESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDA Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDA Or parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDAINFERIOR Or parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR

        bRight = parBeirada = XL_BORDAEXTERNA.XL_BORDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDAESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORDIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDADIREITA Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITAINFERIOR Or _
                            parBeirada = XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR


        ' glfPlanilha 2 path: builds UNO BorderLine structs and applies them all through one
        ' TableBorder assignment.
        If glfPlanilha = 2 Then
            ' A zero coordinate would become -1 after the shift below, so the call returns without
            ' drawing.
            If parLinhaInicial = 0 Or parLinhaFinal = 0 Or parColunaInicial = 0 Or parColunaFinal = 0 Then
                Exit Sub
            End If

            ' UNO numbers cells from 0, so row 1, column 1 becomes position (0, 0).
            parColunaInicial = parColunaInicial - 1
            parColunaFinal = parColunaFinal - 1

            parLinhaInicial = parLinhaInicial - 1
            parLinhaFinal = parLinhaFinal - 1

            ' Translates the thickness code into the width given to OuterLineWidth. Codes 1 and 2
            ' both give 1, 4 gives 80, -4138 gives 50, and any other value is used as given. The
            ' default code 2 therefore yields width 1. The style code is not read on this path.
            Select Case parEspessura
                Case -4138
                    parEspessura = 50
                Case 1
                    parEspessura = 1
                Case 2
                    parEspessura = 1
                Case 4
                    parEspessura = 80
            End Select

            Select Case parEspessuraInterna
                Case -4138
                    parEspessuraInterna = 50
                Case 1
                    parEspessuraInterna = 1
                Case 2
                    parEspessuraInterna = 1
                Case 4
                    parEspessuraInterna = 80
            End Select

            ' The TableBorder is created by service name through zzzCriaObjeto. The BorderLine
            ' structs come from core reflection instead: forName returns the type, and each
            ' CreateObject call fills its ByRef variable with a new struct.
            objBorderUtils = zzzCriaObjeto("com.sun.star.table.TableBorder")

            objBorderTemp = glfCoreReflection.forName("com.sun.star.table.BorderLine")

            objBorderTemp.CreateObject(objBorderTop)
            objBorderTemp.CreateObject(objBorderBottom)

            objBorderTemp.CreateObject(objBorderLeft)
            objBorderTemp.CreateObject(objBorderRight)
            objBorderTemp.CreateObject(objBorderHoriz)
            objBorderTemp.CreateObject(objBorderVertical)

            ' Inner lines take the inner width and color. Horizontal-only marks the vertical line
            ' invalid and vertical-only does the reverse, so the range keeps only the requested
            ' set.
            If parInterna > 0 Then
                Select Case parInterna
                    Case XL_BORDAINTERNA.XL_BORDAINT_HORIZONTAL
                        objBorderHoriz.OuterLineWidth = parEspessuraInterna
                        objBorderHoriz.Color = zzzConverteCorParaOpenOfficeorg(parCorBordaInterna)
                        objBorderUtils.IsHorizontalLineValid = True
                        objBorderUtils.IsVerticalLineValid = False
                        objBorderUtils.HorizontalLine = objBorderHoriz
                    Case XL_BORDAINTERNA.XL_BORDAINT_VERTICAL
                        objBorderVertical.OuterLineWidth = parEspessuraInterna
                        objBorderVertical.Color = zzzConverteCorParaOpenOfficeorg(parCorBordaInterna)
                        objBorderUtils.IsHorizontalLineValid = False
                        objBorderUtils.IsVerticalLineValid = True
                        objBorderUtils.VerticalLine = objBorderVertical
                    Case XL_BORDAINTERNA.XL_BORDAINT_AMBAS
                        objBorderHoriz.OuterLineWidth = parEspessuraInterna
                        objBorderVertical.OuterLineWidth = parEspessuraInterna

                        objBorderHoriz.Color = zzzConverteCorParaOpenOfficeorg(parCorBordaInterna)
                        objBorderVertical.Color = zzzConverteCorParaOpenOfficeorg(parCorBordaInterna)

                        objBorderUtils.IsHorizontalLineValid = True
                        objBorderUtils.IsVerticalLineValid = True
                        objBorderUtils.HorizontalLine = objBorderHoriz
                        objBorderUtils.VerticalLine = objBorderVertical
                End Select
            End If


            ' Each requested outer side gets the outer color and width and is marked valid; sides
            ' not requested keep the struct's initial validity.
            If bLeft Then
                objBorderLeft.Color = zzzConverteCorParaOpenOfficeorg(parCorBorda)
                objBorderLeft.OuterLineWidth = parEspessura
                objBorderUtils.IsLeftLineValid = True
                objBorderUtils.LeftLine = objBorderLeft
            End If

            If bRight Then
                objBorderRight.Color = zzzConverteCorParaOpenOfficeorg(parCorBorda)
                objBorderRight.OuterLineWidth = parEspessura
                objBorderUtils.IsRightLineValid = True
                objBorderUtils.RightLine = objBorderRight

            End If

            If bTop Then
                objBorderTop.Color = zzzConverteCorParaOpenOfficeorg(parCorBorda)
                objBorderTop.OuterLineWidth = parEspessura
                objBorderUtils.IsTopLineValid = True
                objBorderUtils.TopLine = objBorderTop
            End If

            If bBottom Then
                objBorderBottom.Color = zzzConverteCorParaOpenOfficeorg(parCorBorda)
                objBorderBottom.OuterLineWidth = parEspessura
                objBorderUtils.IsBottomLineValid = True
                objBorderUtils.BottomLine = objBorderBottom

            End If

            ' Reversed bounds are swapped so the range always runs from the smaller to the larger
            ' index. For example, columns 5 to 2, already shifted to 4 to 1, become 1 to 4.
            If parColunaInicial > parColunaFinal Then
                iCont = parColunaFinal
                parColunaFinal = parColunaInicial
                parColunaInicial = iCont
            End If

            If parLinhaInicial > parLinhaFinal Then
                iCont = parLinhaFinal
                parLinhaFinal = parLinhaInicial
                parLinhaInicial = iCont
            End If

            ' getCellRangeByPosition takes the column before the row, the reverse of the
            ' Cells(row, column) order used on the other paths.
            objCelulas = glfPlanilhaAtual.getCellRangeByPosition(parColunaInicial, parLinhaInicial, _
                parColunaFinal, parLinhaFinal)


            ' Assigning TableBorder to the range applies every line marked valid in one step.
            objCelulas.TableBorder = objBorderUtils

            objBorderTemp = Nothing
            objCelulas = Nothing
            objBorderVertical = Nothing
            objBorderHoriz = Nothing
            objBorderLeft = Nothing
            objBorderRight = Nothing
            objBorderTop = Nothing
            objBorderBottom = Nothing
            objBorderUtils = Nothing

            ' Returning here keeps the glfWorkSheet and EPPlus blocks from running for engine 2.
            Exit Sub
        End If

        ' glfPlanilha 1 path: hands the caller's color index, weight and line style to
        ' Range.Borders unchanged, with no coordinate shift and no bounds swap.
        If glfPlanilha = 1 Then

            ' This path uses index 12 for the inner horizontal lines and 11 for the inner vertical
            ' lines, setting color index, weight and line style on each.
            If parInterna > 0 Then
                objCelulaR1 = glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), _
                                    glfWorkSheet.Cells(parLinhaFinal, parColunaFinal))

                Select Case parInterna
                    Case XL_BORDAINTERNA.XL_BORDAINT_HORIZONTAL
                        ' A one-row range has no line between rows, so the inner horizontal
                        ' setting is skipped; likewise, a one-column range skips the inner
                        ' vertical setting.
                        If parLinhaInicial <> parLinhaFinal Then
                            objCelulaR1.Borders(12).ColorIndex = parCorBordaInterna
                            objCelulaR1.Borders(12).Weight = parEspessuraInterna
                            objCelulaR1.Borders(12).LineStyle = parEstiloBordaInterna
                        End If

                    Case XL_BORDAINTERNA.XL_BORDAINT_VERTICAL
                        If parColunaInicial <> parColunaFinal Then
                            objCelulaR1.Borders(11).ColorIndex = parCorBordaInterna
                            objCelulaR1.Borders(11).Weight = parEspessuraInterna
                            objCelulaR1.Borders(11).LineStyle = parEstiloBordaInterna
                        End If

                    Case XL_BORDAINTERNA.XL_BORDAINT_AMBAS
                        If parLinhaInicial <> parLinhaFinal Then
                            objCelulaR1.Borders(12).ColorIndex = parCorBordaInterna
                            objCelulaR1.Borders(12).Weight = parEspessuraInterna
                            objCelulaR1.Borders(12).LineStyle = parEstiloBordaInterna
                        End If

                        If parColunaInicial <> parColunaFinal Then
                            objCelulaR1.Borders(11).ColorIndex = parCorBordaInterna
                            objCelulaR1.Borders(11).Weight = parEspessuraInterna
                            objCelulaR1.Borders(11).LineStyle = parEstiloBordaInterna
                        End If
                End Select

                ' The inner-line range is released before a fresh range over the same cells is
                ' taken for the outer edges.
                objCelulaR1 = Nothing
            End If

            objCelulaR2 = glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), _
                                glfWorkSheet.Cells(parLinhaFinal, parColunaFinal))

            ' Going by the cases below, index 7 is set for the left edge, 10 for the right, 8 for
            ' the top and 9 for the bottom. Each combined value sets its sides in turn, and any
            ' parBeirada value not listed sets no outer edge.
            Select Case parBeirada

                Case XL_BORDAEXTERNA.XL_BORDAESQUERDA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDADIREITA
                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDAESQUERDADIREITA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda
                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIOR
                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITA
                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda


                Case XL_BORDAEXTERNA.XL_BORDAINFERIOR
                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDAINFERIORDIREITA
                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDAINFERIORESQUERDADIREITA
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                ' Top and bottom together, without the side edges.
                Case XL_BORDAEXTERNA.XL_BORDASUPERIORINFERIOR
                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDAINFERIOR
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                Case XL_BORDAEXTERNA.XL_BORDASUPERIORDIREITAINFERIOR
                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda

                ' All four outer edges.
                Case XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR
                    objCelulaR2.Borders(7).ColorIndex = parCorBorda
                    objCelulaR2.Borders(7).Weight = parEspessura
                    objCelulaR2.Borders(7).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(10).ColorIndex = parCorBorda
                    objCelulaR2.Borders(10).Weight = parEspessura
                    objCelulaR2.Borders(10).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(8).ColorIndex = parCorBorda
                    objCelulaR2.Borders(8).Weight = parEspessura
                    objCelulaR2.Borders(8).LineStyle = parEstiloBorda

                    objCelulaR2.Borders(9).ColorIndex = parCorBorda
                    objCelulaR2.Borders(9).Weight = parEspessura
                    objCelulaR2.Borders(9).LineStyle = parEstiloBorda


            End Select

            ' Returning here keeps the EPPlus block from running for engine 1.
            objCelulaR2 = Nothing
            Exit Sub

        End If

        ' glfPlanilha 3 path: writes border style and color cell by cell on
        ' glfEPPlusPlanilhaAtual, using the 1-based coordinates as given.
        If glfPlanilha = 3 Then
            ' When the outer color is CINZA_40, the whole EPPlus path is skipped and nothing is
            ' drawn.
            If parCorBorda <> enuIndiceCores.CINZA_40 Then

                ' The thickness code picks the EPPlus style and overwrites the caller's style:
                ' -4138 gives Medium, 1 Hair, 2 Thin and 4 Thick. With defaults, thickness 0 has
                ' become 2, so the style is Thin whatever style was passed.
                Select Case parEspessura
                    Case -4138
                        parEstiloBorda = ExcelBorderStyle.Medium
                    Case 1
                        parEstiloBorda = ExcelBorderStyle.Hair
                    Case 2
                        parEstiloBorda = ExcelBorderStyle.Thin
                    Case 4
                        parEstiloBorda = ExcelBorderStyle.Thick
                End Select

                ' Runs on whatever value the previous select left and translates the remaining
                ' style codes. Codes -4117 and -4116, and any value not listed, pass through
                ' unchanged. For example, thickness 3 matches nothing above, so a caller's style
                ' -4115 survives and becomes Dashed here.
                Select Case parEstiloBorda
                    Case -4142
                        parEstiloBorda = ExcelBorderStyle.None
                    Case -4117, -4116
                    Case 5
                        parEstiloBorda = ExcelBorderStyle.DashDotDot
                    Case -4115
                        parEstiloBorda = ExcelBorderStyle.Dashed
                    Case -4118
                        parEstiloBorda = ExcelBorderStyle.Dotted
                    Case -4119
                        parEstiloBorda = ExcelBorderStyle.Double
                End Select

                bHoriz = parInterna = XL_BORDAINTERNA.XL_BORDAINT_HORIZONTAL
                bVert = parInterna = XL_BORDAINTERNA.XL_BORDAINT_VERTICAL
                bAmbas = parInterna = XL_BORDAINTERNA.XL_BORDAINT_AMBAS

                ' Only the outer color is converted. Inner lines on this path reuse the outer
                ' style and color, and the inner thickness and color arguments are not read.
                sCor = zzzConverteCorParaOpenOfficeorg(parCorBorda)

                Dim scolor As System.Drawing.Color

                ' FromArgb with a single Integer reads alpha from the top byte and red, green and
                ' blue from the lower three, so the converted value is taken whole as a 32-bit
                ' ARGB value.
                scolor = System.Drawing.Color.FromArgb(sCor)

                ' This path does not swap bounds, so if a start exceeds its end the For loop does
                ' not run and nothing is drawn.
                For iCont = parColunaInicial To parColunaFinal
                    ' Top and bottom edges are written once per column, on the first and last
                    ' rows.
                    If bTop Then
                        glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, iCont).Style.Border.Top.Style = parEstiloBorda
                        glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, iCont).Style.Border.Top.Color.SetColor(scolor)
                    End If

                    If bBottom Then
                        glfEPPlusPlanilhaAtual.Cells(parLinhaFinal, iCont).Style.Border.Bottom.Style = parEstiloBorda
                        glfEPPlusPlanilhaAtual.Cells(parLinhaFinal, iCont).Style.Border.Bottom.Color.SetColor(scolor)
                    End If

                    ' Each inner line is drawn on the cell before the boundary. A line between
                    ' rows r-1 and r becomes the bottom border of row r-1, and a line between
                    ' columns c-1 and c becomes the right border of column c-1. For rows 2 to 4
                    ' and columns 1 to 3 with both inner lines, bottoms go on rows 2 and 3 and
                    ' rights on columns 1 and 2 of every row.
                    For iContB = parLinhaInicial To parLinhaFinal

                        ' bAmbas draws both inner directions here, so the separate horizontal and
                        ' vertical checks below run only when it is false.
                        If bAmbas Then
                            ' The first row and first column are skipped because their upper and
                            ' left boundaries are outer edges, which the side flags handle.
                            If iContB > parLinhaInicial Then
                                glfEPPlusPlanilhaAtual.Cells(iContB - 1, iCont).Style.Border.Bottom.Style = parEstiloBorda
                                glfEPPlusPlanilhaAtual.Cells(iContB - 1, iCont).Style.Border.Bottom.Color.SetColor(scolor)
                            End If

                            If iCont > parColunaInicial Then
                                glfEPPlusPlanilhaAtual.Cells(iContB, iCont - 1).Style.Border.Right.Style = parEstiloBorda
                                glfEPPlusPlanilhaAtual.Cells(iContB, iCont - 1).Style.Border.Right.Color.SetColor(scolor)
                            End If

                        Else
                            If bHoriz Then
                                If iContB > parLinhaInicial Then
                                    glfEPPlusPlanilhaAtual.Cells(iContB - 1, iCont).Style.Border.Bottom.Style = parEstiloBorda
                                    glfEPPlusPlanilhaAtual.Cells(iContB - 1, iCont).Style.Border.Bottom.Color.SetColor(scolor)
                                End If
                            End If

                            If bVert Then
                                If iCont > parColunaInicial Then
                                    glfEPPlusPlanilhaAtual.Cells(iContB, iCont - 1).Style.Border.Right.Style = parEstiloBorda
                                    glfEPPlusPlanilhaAtual.Cells(iContB, iCont - 1).Style.Border.Right.Color.SetColor(scolor)
                                End If
                            End If
                        End If

                        ' Left and right edges are rewritten for every row on each column pass.
                        ' With three columns, each edge cell is set three times to the same value.
                        If bLeft Then
                            glfEPPlusPlanilhaAtual.Cells(iContB, parColunaInicial).Style.Border.Left.Style = parEstiloBorda
                            glfEPPlusPlanilhaAtual.Cells(iContB, parColunaInicial).Style.Border.Left.Color.SetColor(scolor)
                        End If

                        If bRight Then
                            glfEPPlusPlanilhaAtual.Cells(iContB, parColunaFinal).Style.Border.Right.Style = parEstiloBorda
                            glfEPPlusPlanilhaAtual.Cells(iContB, parColunaFinal).Style.Border.Right.Color.SetColor(scolor)
                        End If

                    Next

                Next
            End If

        End If

        ' Normal exit, keeping control out of the error handler.
        Exit Sub

L8:
        ' When the handler returns True, Resume re-runs the statement that raised the error;
        ' otherwise the sub ends with the borders only partly drawn.
        If zzzTrataExecucaoInterrompida(Err, "supXLSPoeBordas") Then Resume
    End Sub

End Module
