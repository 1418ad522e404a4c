' Sizes columns and rows and switches the active sheet through one of three spreadsheet backends
' chosen by glfPlanilha: 2 uses LibreOffice Calc UNO objects, 1 a late-bound workbook object
' model, and 3 an EPPlus worksheet. Each routine returns at once when glfExecucaoInterrompida is
' set. On error it passes Err to zzzTrataExecucaoInterrompida and retries the failing statement
' with Resume when that returns True. The routines share the current-sheet globals, so
' supXLSSelecionaPlanilha must run first for the sizing routines to reach the intended sheet.
Imports OfficeOpenXml

Partial Public Module modSUEXCEL

    ''' <summary>
    ''' Late-bound workbook used only by backend 1 to look up worksheets by name.
    ''' </summary>
    Private glfWorkBook As Object

    Public Sub supXLSAjustaColuna(parColuna As Short, Optional parLargura As Double = 0)

        Dim objColuna As Object

        On Error GoTo TrataErro

        If glfExecucaoInterrompida Then
            Exit Sub
        End If

        If glfPlanilha = 2 Then
            ' Callers pass one-based columns, but the UNO getByIndex is zero-based. The parameter
            ' is ByVal, so the caller's value is unchanged.
            parColuna = parColuna - 1
            objColuna = glfPlanilhaAtual.GetColumns.getByIndex(parColuna)
            If parLargura > 0 Then
                ' Converts the requested width; for example, 10 gives (52.5 + 3.75) / 27.5 * 1000
                ' ≈ 2045.
                objColuna.Width = (((parLargura * 5.25) + 3.75) / 27.5) * 1000
            Else
                objColuna.OptimalWidth = True
                ' Narrows the optimal width by 100 units after the automatic fit.
                objColuna.Width = objColuna.Width - 100
            End If
            objColuna = Nothing
        ElseIf glfPlanilha = 1 Then
            If parLargura > 0 Then
                glfWorkSheet.Columns(parColuna).ColumnWidth = parLargura
            Else
                glfWorkSheet.Columns(parColuna).EntireColumn.AutoFit()
            End If
        ElseIf glfPlanilha = 3 Then
            'EPPlus
            If parLargura > 0 Then
                ' BestFit is cleared so the explicit width set next is kept.
                glfEPPlusPlanilhaAtual.Column(parColuna).BestFit = False
                glfEPPlusPlanilhaAtual.Column(parColuna).Width = zzzAjustaLarguraColunaEPPLus(parLargura)
            Else
                glfEPPlusPlanilhaAtual.Column(parColuna).BestFit = True
                glfEPPlusPlanilhaAtual.Column(parColuna).AutoFit()
            End If
        End If

        Exit Sub

TrataErro:

        If (zzzTrataExecucaoInterrompida(Err(), "supXLSAjustaColuna")) Then
            Resume
        End If

    End Sub

    Public Sub supXLSSelecionaPlanilha(parPlanilha As String)

        Dim objPlanilha As Object
        Dim objEnumeradorPlanilhas As Object
        Dim vlgVisivel As Boolean

        On Error GoTo TrataErro

        If glfExecucaoInterrompida Then
            Exit Sub
        End If

        If glfPlanilha = 2 Then 'LibreOffice
            ' Sheets are matched by name. If none matches, the current-sheet globals stay as they
            ' were.
            objEnumeradorPlanilhas = glfCalc.Sheets.CreateEnumeration
            Do While objEnumeradorPlanilhas.hasMoreElements
                objPlanilha = objEnumeradorPlanilhas.nextElement
                If objPlanilha.Name = parPlanilha Then
                    glfPlanilhaAtual = objPlanilha
                    glfCalc.CurrentController.setActiveSheet(objPlanilha)
                    ' Moves the cursor to A1 of the newly active sheet.
                    Call zzzExecuteDispatch(glfCalc.CurrentController.Frame, ".uno:GoToCell", VBLibrary.VB6Methods.Array6(zzzCriaPropriedade("ToPoint", "$A$1")))
                    Exit Do
                End If
            Loop
            objEnumeradorPlanilhas = Nothing
            objPlanilha = Nothing
        ElseIf glfPlanilha = 1 Then
            ' A hidden sheet is shown just long enough to be selected, then hidden again below, so
            ' its visibility ends as it began.
            vlgVisivel = glfWorkBook.Worksheets(parPlanilha).Visible
            If Not vlgVisivel Then
                glfWorkBook.Worksheets(parPlanilha).Visible = True
            End If
            glfWorkBook.Worksheets(parPlanilha).Select()
            glfWorkSheet = glfWorkBook.ActiveSheet
            glfWorkSheet.Cells(1, 1).Select()
            If Not vlgVisivel Then
                glfWorkBook.Worksheets(parPlanilha).Visible = False
            End If
        ElseIf glfPlanilha = 3 Then 'EPPlus
            ' Selects the named sheet in the same workbook and then makes it the target of later
            ' EPPlus calls.
            glfEPPlusPlanilhaAtual.Workbook.Worksheets(parPlanilha).Select()
            glfEPPlusPlanilhaAtual = glfEPPlusPlanilhaAtual.Workbook.Worksheets(parPlanilha)
        End If

        Exit Sub

TrataErro:

        If (zzzTrataExecucaoInterrompida(Err(), "supXLSSelecionaPlanilha")) Then
            Resume
        End If

    End Sub

    Public Sub supXLSTratadorEventos(parTratador As IChamavel)

        ' Stores the handler in a shared global. Nothing in this module reads it.
        glfTratadorEventos = parTratador

    End Sub

    Public Sub supXLSAjustaLinha(parLinha As Integer, Optional parAltura As Double = 0)

        Dim objLinha As Object

        On Error GoTo TrataErro

        If glfExecucaoInterrompida Then
            Exit Sub
        End If

        If glfPlanilha = 2 Then
            parLinha = parLinha - 1
            objLinha = glfPlanilhaAtual.GetRows.getByIndex(parLinha)
            If parAltura > 0 Then
                ' For example, 15 becomes Int(19.9999995) = 19, then Int(19 / 37.79 * 1000) = 502.
                objLinha.Height = Int(Int(parAltura * 1.3333333) / 37.79 * 1000)
            Else
                objLinha.OptimalHeight = True
                ' Reduces the optimal height by 49 units after the automatic fit.
                objLinha.Height = objLinha.Height - 49
            End If
            objLinha = Nothing
        ElseIf glfPlanilha = 1 Then
            If parAltura > 0 Then
                glfWorkSheet.Rows(parLinha).RowHeight = parAltura
            Else
                glfWorkSheet.Rows(parLinha).EntireRow.AutoFit()
            End If
        ElseIf glfPlanilha = 3 Then 'EPPlus
            If parAltura > 0 Then
                glfEPPlusPlanilhaAtual.Row(parLinha).CustomHeight = True
                glfEPPlusPlanilhaAtual.Row(parLinha).Height = parAltura
            Else
                ' Clearing CustomHeight lets the row fall back to its automatic height instead of
                ' a fixed value.
                glfEPPlusPlanilhaAtual.Row(parLinha).CustomHeight = False
            End If
        End If

        Exit Sub

TrataErro:

        If (zzzTrataExecucaoInterrompida(Err(), "supXLSAjustaLinha")) Then
            Resume
        End If

    End Sub

End Module
