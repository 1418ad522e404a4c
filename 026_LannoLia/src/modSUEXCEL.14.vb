' Builds report spreadsheets through one of three back ends picked by glfPlanilha: 1 drives
' Microsoft Excel through interop, 2 drives OpenOffice/LibreOffice through UNO objects, and 3
' writes through EPPlus. The routines share module-level state: the page length
' glbnrLinhasPorPagina, the header block bounds glbCabecLinIni/ColIni/LinFim/ColFim, the
' "@"-separated list of break rows in glbQuebraPagina, and the glfUltimaLinha flag that
' supXLSPulaLinha sets on one call and reads on a later one. The current row is passed ByRef so
' callers keep the position the routines move. Interop errors go to zzzTrataExecucaoInterrompida,
' which sets glfExecucaoInterrompida so later calls exit at once.
Imports Excel = Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic

Partial Public Module modSUEXCEL
#Region "ATRIBUTOS DE NÍVEL DE MÓDULO"

#End Region

#Region "EXCEL"
#Region "PROCEDURES PARA GERAÇÃO DE ARQUIVOS EXCEL"

    ''' <summary>
    ''' Puts the logo image found at parFigura at the top of the sheet, in a way that depends on the
    ''' active back end.
    ''' </summary>
    Private Sub zzzInserirFigura(ByVal parFigura As String)
        Dim vetCelulas As Object
        Dim vetPictures As Object
        Dim vetPicture As Object

        On Error GoTo Trata_Erro
        If glfExecucaoInterrompida Then Exit Sub

        Select Case glfPlanilha
            Case 2 'OpenOffice.Org
                supXLSAjustaLinha(1, 1)
                vetCelulas = glfCalc.StyleFamilies
                vetPictures = vetCelulas.getByName("PageStyles")
                vetPicture = vetPictures.getByIndex(0)
                vetPicture.HeaderIsOn = True
                vetPicture.HeaderShared = True
                Dim stpicture As String = "file:///" & Replace(parFigura, "\", "/")
                vetPicture.HeaderBackGraphicURL = stpicture
                vetPicture.HeaderBackGraphicLocation = 4

                vetCelulas = Nothing
                vetPictures = Nothing
                vetPicture = Nothing
            Case 1 'Microsoft Office
                ' Row 1 is made 60 high so the picture fits above the data.
                supXLSAjustaLinha(1, 60)
                With glfWorkBook.ActiveSheet.Pictures.Insert(parFigura)
                    .Left = glfWorkBook.ActiveSheet.Range("A1").Left
                    .Top = glfWorkBook.ActiveSheet.Range("A1").Top
                End With
                ' When Err holds 1004, row 1 goes back to 12.75 and glfImprimeLogo is cleared,
                ' which changes how far supXLSPulaLinha skips on later page breaks.
                If Err.Number = 1004 Then
                    supXLSAjustaLinha(1, 12.75)
                    glfImprimeLogo = False
                    Exit Sub
                End If
                ' Shapes(1) is taken to be the picture just inserted. The aspect ratio is unlocked
                ' so it can be forced to 56 by 56 points.
                glfWorkSheet.Shapes(1).LockAspectRatio = False
                glfWorkSheet.Shapes(1).Width = 56
                glfWorkSheet.Shapes(1).Height = 56
                glfWorkSheet.Range("A1").Select()
            Case 3 'EPPlus
                Dim vetPictureEPPlus As OfficeOpenXml.Drawing.ExcelPicture
                Dim vetImagemEPPlus As Image

                ' The image is loaded only to build the drawing named "logo" and is disposed once
                ' AddPicture has used it.
                vetImagemEPPlus = Image.FromFile(parFigura)
                vetPictureEPPlus = glfEPPlusPlanilhaAtual.Drawings.AddPicture("logo", vetImagemEPPlus)
                vetPictureEPPlus.SetPosition(1, 1)
                vetImagemEPPlus.Dispose()

        End Select

        ' The header margin is set half a unit below the top margin, but only when no branch above
        ' has left early.
        glbnrMargemCabecSuperior = glbnrMargemSuperior + 0.5
        Exit Sub
Trata_Erro:
        ' Resume retries the failing statement only when the handler returns True, which needs
        ' development mode and a Yes answer.
        If zzzTrataExecucaoInterrompida(Err, "zzzInserirFigura") Then Resume
    End Sub

    ''' <summary>
    ''' Moves parLinha down by parIncremento rows. When that crosses a page boundary it records the
    ''' break and copies the header block onto the new page.
    ''' </summary>
    Public Sub supXLSPulaLinha(ByVal parIncremento As Double, ByRef parLinha As Integer)
        Dim I As Int16
        Dim nrpagina As Double
        Dim vetCopia As Object
        Dim vetRegiaoCorrente As Object

        On Error GoTo Trata_Erro
        If glfExecucaoInterrompida Then Exit Sub
        ' While glfNumeroRepeteFim is positive, rows are added without any page logic.
        If glfNumeroRepeteFim > 0 Then
            parLinha += parIncremento
            Exit Sub
        End If
        For I = 1 To parIncremento
            ' With 50 rows per page and parLinha 49, (49+1)/50 is whole, so row 50 is the last row
            ' of the page and glfUltimaLinha is set for the next step.
            nrpagina = (parLinha + 1) / glbnrLinhasPorPagina
            If Int(nrpagina) - nrpagina = 0 Then
                parLinha = parLinha + 1
                glfUltimaLinha = True
            Else
                ' With the flag set and parLinha 50, the next step records "51@" and starts the
                ' new page.
                If glfUltimaLinha = True Then
                    'se a última linha impressa foi uma quebra inserida por supXLSPulaLinha
                    'deve ser impresso o cabeçalho a seguir:
                    glbQuebraPagina = glbQuebraPagina & parLinha + 1 & "@"
                    ' The header start rows are skipped, one fewer when the logo is printed. With
                    ' glbCabecLinIni 3 and a logo, parLinha goes from 50 to 52.
                    parLinha = parLinha + If(glfImprimeLogo, glbCabecLinIni - 1, glbCabecLinIni)
                    ' The header is copied only when all four bounds are nonzero, but the skip
                    ' past it below happens either way.
                    If glbCabecLinIni <> 0 And glbCabecColIni <> 0 And glbCabecLinFim <> 0 And glbCabecColFim <> 0 Then
                        If glfPlanilha = 2 Then
                            vetRegiaoCorrente = zzzCriaObjeto("com.sun.star.table.CellRangeAddress")
                            ' UNO cell addresses start at 0, so each 1-based bound is reduced by
                            ' one.
                            vetRegiaoCorrente.StartColumn = glbCabecColIni - 1
                            vetRegiaoCorrente.StartRow = glbCabecLinIni - 1
                            vetRegiaoCorrente.EndColumn = glbCabecColFim - 1
                            vetRegiaoCorrente.EndRow = glbCabecLinFim - 1
                            vetCopia = zzzCriaObjeto("com.sun.star.table.CellAddress")
                            vetCopia.Column = 0
                            vetCopia.Row = parLinha - 1
                            glfPlanilhaAtual.copyRange(vetCopia, vetRegiaoCorrente)
                            vetRegiaoCorrente = Nothing
                            vetCopia = Nothing
                        ElseIf glfPlanilha = 1 Then
                            ' Excel copies through the clipboard and pastes the header at column 1
                            ' of the target row.
                            glfWorkSheet.Range(glfWorkSheet.Cells(glbCabecLinIni, glbCabecColIni), glfWorkSheet.Cells(glbCabecLinFim, glbCabecColFim)).Copy()
                            glfWorkSheet.Paste(glfWorkSheet.Cells(parLinha, 1))
                        ElseIf glfPlanilha = 3 Then
                            glfEPPlusPlanilhaAtual.Cells(glbCabecLinIni, glbCabecColIni, glbCabecLinFim, glbCabecColFim).Copy(glfEPPlusPlanilhaAtual.Cells(parLinha, 1))
                        End If
                    End If
                    ' Skips the pasted header rows. With LinIni 3 and LinFim 5 that is 3 rows, so
                    ' 52 becomes 55.
                    parLinha = parLinha + (glbCabecLinFim - glbCabecLinIni + 1)
                    glfUltimaLinha = False
                    ' Leaving here drops any increments still left in the loop, so the header ends
                    ' the move.
                    Exit Sub
                Else
                    parLinha = parLinha + 1
                End If
            End If
        Next I
        Exit Sub
Trata_Erro:
        If zzzTrataExecucaoInterrompida(Err, "supXLSPulaLinha") Then Resume
    End Sub

    ''' <summary>
    ''' Forces the next row to the start of a new page and records that row in glbQuebraPagina.
    ''' </summary>
    Public Sub supXLSNovaPagina(ByRef parLinha As Integer)
        Try
            ' While glfNumeroRepeteFim is positive, only the current row is recorded as a break.
            If glfNumeroRepeteFim > 0 Then
                glbQuebraPagina = glbQuebraPagina & parLinha & "@"
            ElseIf Int(parLinha / glbnrLinhasPorPagina) - (parLinha / glbnrLinhasPorPagina) = 0 Then
                glbQuebraPagina = glbQuebraPagina & parLinha + 1 & "@"
                parLinha = Int(parLinha / glbnrLinhasPorPagina) * glbnrLinhasPorPagina + 1
                glfUltimaLinha = False
            Else
                ' Otherwise it jumps to the first row of the next page: 73 with 50 per page gives
                ' (1+1)*50+1 = 101, then "101@" is recorded.
                parLinha = (Int(parLinha / glbnrLinhasPorPagina) + 1) * glbnrLinhasPorPagina + 1
                glbQuebraPagina = glbQuebraPagina & parLinha & "@"
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub


    ''' <summary>
    ''' Maps a colour index to an OpenOffice colour value. VB's RGB puts its first argument in the
    ''' low byte, so the arguments are given as blue, green, red to get a 0xRRGGBB number. For
    ''' example, AZUL gives RGB(255,0,0) = 255 = &amp;H0000FF, which is pure blue.
    ''' </summary>
    Private Function zzzConverteCorParaOpenOfficeorg(ByVal parCor As enuIndiceCores) As Integer

        Try
            Select Case parCor
                Case enuIndiceCores.AMARELO
                    Return RGB(0, 255, 255) 'amarelo
                Case enuIndiceCores.AMARELO_CLARO
                    Return RGB(153, 255, 255) 'amarelo claro
                Case enuIndiceCores.AMARELO_ESCURO
                    Return RGB(0, 128, 128) 'amarelo escuro
                Case enuIndiceCores.AMEIXA_ESCURO
                    Return RGB(102, 51, 153) 'ameixa escuro
                Case enuIndiceCores.AZUL
                    Return RGB(255, 0, 0) 'azul
                Case enuIndiceCores.AZUL_CEU
                    Return RGB(255, 204, 0) ' azul céu (azul muito claro)
                Case enuIndiceCores.AZUL_CLARO
                    Return RGB(255, 102, 51) 'azul claro
                Case enuIndiceCores.AZUL_ESCURO
                    Return RGB(128, 0, 0) 'azul escuro
                Case enuIndiceCores.AZUL_PALIDO
                    Return RGB(255, 204, 153) 'azul palido
                Case enuIndiceCores.AZUL_PETROLEO
                    Return RGB(128, 128, 0) 'azul petroleo
                Case enuIndiceCores.AZUL_PETROLEO_ESCURO
                    Return RGB(102, 51, 0) 'azul petroleo escuro
                Case enuIndiceCores.BRANCO
                    Return RGB(255, 255, 255) 'branco
                Case enuIndiceCores.CINZA_25
                    Return RGB(192, 192, 192) 'cinza-25%
                Case enuIndiceCores.CINZA_40
                    Return RGB(150, 150, 150) 'cinza-40%
                Case enuIndiceCores.CINZA_50
                    Return RGB(128, 128, 128) 'cinza-50%
                Case enuIndiceCores.CINZA_80
                    Return RGB(51, 51, 51) 'cinza-80%
                Case enuIndiceCores.CINZA_AZULADO
                    Return RGB(153, 102, 102) 'cinza azulado
                Case enuIndiceCores.INDIGO
                    Return RGB(153, 51, 51) 'indigo
                Case enuIndiceCores.LARANJA
                    Return RGB(0, 102, 255) 'laranja
                Case enuIndiceCores.LARANJA_CLARO
                    Return RGB(0, 153, 255) 'laranja claro
                Case enuIndiceCores.LAVANDA
                    Return RGB(255, 153, 204) 'lavanda
                Case enuIndiceCores.LIMA
                    Return RGB(0, 204, 153) 'verde lima
                Case enuIndiceCores.MARROM
                    Return RGB(0, 51, 153) 'marrom
                Case enuIndiceCores.MARROM_CLARO
                    Return RGB(153, 204, 255) 'marrom claro
                Case enuIndiceCores.ROSA
                    Return RGB(255, 0, 255) 'rosa
                Case enuIndiceCores.ROSA_CLARO
                    Return RGB(204, 153, 255) 'rosa claro
                Case enuIndiceCores.OURO
                    Return RGB(0, 204, 255) 'ouro
                Case enuIndiceCores.PRETO
                    Return RGB(0, 0, 0) 'preto
                Case enuIndiceCores.TURQUESA
                    Return RGB(255, 255, 0) 'turquesa
                Case enuIndiceCores.TURQUESA_CLARO
                    Return RGB(255, 255, 204) 'turquesa claro
                Case enuIndiceCores.VERDE
                    Return RGB(0, 128, 0) 'verde
                Case enuIndiceCores.VERDE_AGUA
                    Return RGB(204, 204, 51) 'verde agua natureza
                Case enuIndiceCores.VERDE_BRILHANTE
                    Return RGB(0, 255, 0) 'verde brilhante
                Case enuIndiceCores.VERDE_CLARO
                    Return RGB(204, 255, 204) 'verde claro
                Case enuIndiceCores.VERDE_ESCURO
                    Return RGB(0, 51, 0) 'verde escuro
                Case enuIndiceCores.VERDE_MAR
                    Return RGB(102, 153, 51) 'verde mar
                Case enuIndiceCores.VERDE_OLIVA
                    Return RGB(0, 51, 51) 'verde oliva
                Case enuIndiceCores.VERMELHO
                    Return RGB(0, 0, 255) 'vermelho
                Case enuIndiceCores.VERMELHO_ESCURO
                    Return RGB(0, 0, 128) 'vermelho escuro
                Case enuIndiceCores.VIOLETA
                    Return RGB(128, 0, 128) 'violeta

                ' Indexes without a case fall through with no Return, so the function yields 0,
                ' the same value as PRETO.
                Case Else

            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Handles a back-end failure during report generation. It returns True only when the caller
    ''' should Resume and retry the statement.
    ''' </summary>
    Private Function zzzTrataExecucaoInterrompida(ByVal parErr As ErrObject, Optional ByVal parRotina As String = "") As Boolean
        Dim mensagem As String = ""
        Dim retorno As Boolean

        ' Only the first failure shows a message. Every later call returns False without a prompt.
        If glfMensagemExecucaoInterrompida Then
            'Se alguma mensagem já tiver sido informada sobre a execução ter sido interrompida pelo usuário, não exibe mais nada
            Return False
        End If
        ' Setting glfExecucaoInterrompida makes each routine here that checks it exit at its first
        ' line for the rest of the run.
        glfExecucaoInterrompida = True
        glfMensagemExecucaoInterrompida = True
        If Not supAmbienteDesktop() Then
            supEscondeProgresso()
        End If
        mensagem = "Não foi possível prosseguir na geração do relatório para o"
        mensagem = mensagem & " " & If(glfPlanilha = 2, "LibreOffice.", "Microsoft Excel.") & vbNewLine
        mensagem = mensagem & "A operação foi cancelada ou ocorreu algum problema com o mecanismo de impressão." & vbNewLine
        mensagem = mensagem & "Mensagem original: " & parErr.Description
        If parRotina <> "" Then
            mensagem = mensagem & vbNewLine & "Rotina: " & parRotina
        End If
        ' A retry is offered only in development mode. Elsewhere retorno stays False and the
        ' caller ends its routine.
        If supModoDesenvolvimento() Then
            mensagem &= vbNewLine & "Deseja tentar novamente?"
            If supFMsgBox(mensagem, VB.vbYesNo + VB.vbExclamation + VB.vbDefaultButton2, 0) = VB.vbYes Then
                supMostraProgresso("", "Geração de relatório")
                retorno = True
                ' Stop breaks into the debugger before the retry goes back to the caller.
                Stop
            End If
        End If
        Return retorno
    End Function


    ''' <summary>
    ''' Inserts one empty row at the 1-based position parPosicao and shifts the rows below it down.
    ''' </summary>
    Public Sub supXLSInsereLinha(ByVal parPosicao As Int16)
        On Error GoTo Trata_Erro
        If glfExecucaoInterrompida Then Exit Sub

        If glfPlanilha = 2 Then
            ' UNO row indexes start at 0, hence parPosicao - 1.
            glfPlanilhaAtual.GetRows().InsertByIndex(parPosicao - 1, 1)
        ElseIf glfPlanilha = 1 Then
            ' A string such as "7:7" selects the whole row. The insert then copies formatting from
            ' the row above.
            glfWorkSheet.Rows(parPosicao & ":" & parPosicao).Select()
            glfExcel.Selection.Insert(Shift:=Excel.XlDirection.xlDown, CopyOrigin:=Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)
        ElseIf glfPlanilha = 3 Then
            glfEPPlusPlanilhaAtual.InsertRow(parPosicao, 1)
        End If
        Exit Sub
Trata_Erro:
        If zzzTrataExecucaoInterrompida(Err, "supXLSInsereLinha") Then Resume
    End Sub

#End Region
#End Region

End Module
