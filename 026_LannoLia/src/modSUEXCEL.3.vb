' Merges a rectangular block of cells on the current worksheet, using whichever of three
' spreadsheet back ends the global glfPlanilha selects. Before merging, modes 2 and 3 find the
' first non-blank cell, scanning each column top to bottom from the leftmost column, and move its
' content and font size into the top-left cell, where a merged block shows its content. Mode 1 can
' size the block's first row to fit its text by measuring the text in a scratch cell. Errors go to
' a shared handler that can resume the failing statement.
Imports Newtonsoft.Json
Imports OfficeOpenXml
Imports OfficeOpenXml.FormulaParsing.ExpressionGraph
Imports LannoLia.modGlobal
Imports VBLibrary

Partial Public Module modSUEXCEL
    ''' <summary>
    ''' Row and column arguments are one-based in every mode. parOrientacao is passed unchanged as
    ''' the rotation angle or orientation value.
    ''' </summary>
    Public Sub supXLSAgrupaCelulas(ByVal parLinhaInicial As Integer, ByVal parColunaInicial As Int16, ByVal parLinhaFinal As Integer, ByVal parColunaFinal As Int16,
                                   Optional ByVal parOrientacao As Int16 = 0, Optional parAutoAjustarAltura As Boolean = False)
        On Error GoTo TrataErro

        Dim Int16FormatoNumero As Int16
        Dim Int16TamanhoFonte As Int16
        Dim decLarguraBranco As Decimal
        Dim decAlturaLinha As Decimal
        Dim Int16Linha As Int16
        Dim Int16Coluna As Int16
        Dim Int16ColunaLargura As Int16
        Dim parConteudoCelulaNA As String = ""
        Dim objCelula As Object = Nothing
        Dim objLinha As Object = Nothing
        Dim objRange As Object = Nothing

        ' A run already flagged as interrupted leaves the sheet untouched.
        If glfExecucaoInterrompida Then Exit Sub

        ' This back end addresses cells by zero-based column then row, so the one-based arguments
        ' are shifted down by one. For example, merging rows 1–2 and columns 1–3 becomes positions
        ' (0,0) to (2,1).
        If glfPlanilha = 2 Then
            parColunaInicial -= 1
            parLinhaInicial -= 1
            parColunaFinal -= 1
            parLinhaFinal -= 1

            objRange = glfPlanilhaAtual.getCellByPosition(parColunaInicial, parLinhaInicial)

            ' If the whole block is blank, the loops end holding the blank text of the last cell
            ' read, so the check below copies nothing.
            For Int16Coluna = parColunaInicial To parColunaFinal Step 1
                For Int16Linha = parLinhaInicial To parLinhaFinal
                    parConteudoCelulaNA = glfPlanilhaAtual.getCellByPosition(Int16Coluna, Int16Linha).String
                    Int16FormatoNumero = glfPlanilhaAtual.getCellByPosition(Int16Coluna, Int16Linha).NumberFormat
                    Int16TamanhoFonte = glfPlanilhaAtual.getCellByPosition(Int16Coluna, Int16Linha).CharHeight

                    If Trim(parConteudoCelulaNA) <> "" Then Exit For
                Next

                If Trim(parConteudoCelulaNA) <> "" Then Exit For
            Next

            If Trim(parConteudoCelulaNA) <> "" Then
                ' Numeric text is written as a value so it stays a number under the copied number
                ' format. Other text is written as a string.
                If VB6Methods.IsNumeric6(parConteudoCelulaNA) Then
                    objRange.Value = parConteudoCelulaNA
                Else
                    objRange.String = parConteudoCelulaNA
                End If

                objRange.NumberFormat = Int16FormatoNumero
                objRange.CharHeight = Int16TamanhoFonte
            End If

            objCelula = glfPlanilhaAtual.getCellRangeByPosition(parColunaInicial, parLinhaInicial, parColunaFinal, parLinhaFinal)

            objCelula.Merge(True)

            objCelula.RotateAngle = parOrientacao

            If parAutoAjustarAltura Then

                ' Only the first row of the block is resized: optimal height is switched on, then
                ' 49 units are taken off the computed height.
                objLinha = glfPlanilhaAtual.GetRows.getByIndex(parLinhaInicial)

                objLinha.OptimalHeight = True
                objLinha.Height -= 49

                objLinha = Nothing
            End If

            objCelula = Nothing

            Exit Sub
        End If

        If glfPlanilha = 1 Then
            ' Alert dialogs are turned off around the merge and turned back on at the end of this
            ' branch.
            glfWorkBook.Application.DisplayAlerts = False

            glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), glfWorkSheet.Cells(parLinhaFinal, parColunaFinal)).Merge()

            glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), glfWorkSheet.Cells(parLinhaFinal, parColunaFinal)).Orientation = parOrientacao

            If parAutoAjustarAltura Then

                ' The text is laid out in scratch cell IV65536 (row 65536, column 256), made as
                ' wide as the whole block, so AutoFit on that row gives the height the merged
                ' block needs. For example, columns of width 10, 12 and 8 make the scratch column
                ' 30 wide.
                decLarguraBranco = 0

                ' Row 65536's own height is saved so it can be put back after the measurement.
                decAlturaLinha = glfWorkSheet.Rows(65536).RowHeight

                For Int16ColunaLargura = parColunaInicial To parColunaFinal Step 1
                    decLarguraBranco = decLarguraBranco + glfWorkSheet.Columns(Int16ColunaLargura).ColumnWidth
                Next

                glfWorkSheet.Range("IV65536").Font.Name = glfWorkSheet.Cells(parLinhaInicial, parColunaInicial).Font.Name
                glfWorkSheet.Range("IV65536").Font.Size = glfWorkSheet.Cells(parLinhaInicial, parColunaInicial).Font.Size
                glfWorkSheet.Range("IV65536").Value = glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), glfWorkSheet.Cells(parLinhaInicial, parColunaInicial)).Value

                glfWorkSheet.Range("IV65536").HorizontalAlignment = -4130
                glfWorkSheet.Range("IV65536").VerticalAlignment = -4130

                glfWorkSheet.Columns(256).ColumnWidth = decLarguraBranco
                glfWorkSheet.Range("IV65536").EntireRow.AutoFit()

                ' The measured height goes to the first row of the block. The scratch row then
                ' gets its old height back and the scratch cell is emptied.
                glfWorkSheet.Rows(parLinhaInicial).RowHeight = glfWorkSheet.Rows(65536).RowHeight
                glfWorkSheet.Rows(65536).RowHeight = decAlturaLinha

                glfWorkSheet.Range("IV65536") = ""
            End If

            glfWorkBook.Application.DisplayAlerts = True

            Exit Sub
        End If

        If glfPlanilha = 3 Then
            ' A block that is already merged is left as it is.
            If Not glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal).Merge Then
                Dim blnEncontrou As Boolean = False

                For Int16Coluna = parColunaInicial To parColunaFinal Step 1
                    For Int16Linha = parLinhaInicial To parLinhaFinal
                        parConteudoCelulaNA = CStr(glfEPPlusPlanilhaAtual.Cells(Int16Linha, Int16Coluna).Value)

                        If Not String.IsNullOrWhiteSpace(parConteudoCelulaNA) Then

                            ' Content is copied only when the top-left cell is not already inside
                            ' a merged block.
                            If Not glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial).Merge Then
                                glfEPPlusPlanilhaAtual.Cells(Int16Linha, Int16Coluna).Copy(glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial))
                                glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial).Style.Font.Size = glfEPPlusPlanilhaAtual.Cells(Int16Linha, Int16Coluna).Style.Font.Size
                            End If

                            blnEncontrou = True
                            Exit For
                        End If
                    Next

                    If blnEncontrou Then Exit For
                Next

                ' Excel merges over part of an earlier merged block; EPPlus refuses, so such blocks are unmerged first.
                For Each lcfBloco As String In glfEPPlusPlanilhaAtual.MergedCells.Where(Function(m) m IsNot Nothing).ToList()
                    Dim lcfEndereco As New OfficeOpenXml.ExcelAddress(lcfBloco)
                    ' Two rectangles overlap when each one starts at or before the other's end in
                    ' both rows and columns. For example, an existing B2:C3 overlaps a target of
                    ' rows 3–5, columns 1–2, so it is unmerged.
                    If lcfEndereco.Start.Row <= parLinhaFinal AndAlso lcfEndereco.End.Row >= parLinhaInicial AndAlso
                       lcfEndereco.Start.Column <= parColunaFinal AndAlso lcfEndereco.End.Column >= parColunaInicial Then
                        glfEPPlusPlanilhaAtual.Cells(lcfBloco).Merge = False
                    End If
                Next
                glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal).Merge = True
            End If
        End If

        Exit Sub

TrataErro:
        ' When the handler returns True, Resume runs the failing statement again. Otherwise the
        ' routine ends.
        If zzzTrataExecucaoInterrompida(Err, "supXLSAgrupaCelulas") Then Resume
    End Sub


End Module
