Option Compare Text

Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid
    ' Indica que o programador ja pode ter fechado o recordset que deu origem a tabela
    ' Indica que tem coluna calculada
    ' Para indicar que já está ajustando o size do control, ignorando o resize
    ' Ultima coluna visível
    ' Altura da Linha em twips
    ' Tabela auxiliar que guarda as figuras que serão renderizadas nas células
    ' Indica que vai abrir tabela, e recriar quando activate
    ' Indica que deve refrescar o parametro Order das colunas
    ' Coordenada do topo das linhas
    ' Largura do Indicador de Linha
    ' Altura do título em twips
    ' Número de linhas visíveis
    ''' <summary>
    ''' Loads parRecordset into the grid, building a data-bound layout from its fields unless
    ''' UserLayout is set. m_buildingRecordset stays set for the whole load and is cleared in
    ''' Finally, even on an early Exit Sub or an error.
    ''' </summary>
    Private Sub zzzBuildRecordset(parRecordset As DAORecordset)
        Dim curBookmark As Object = Nothing
        Dim layout As SUGridLayout
        Dim bookmarksOK As Boolean

        Try
            m_buildingRecordset = True

            ' Guarda na variável m_recordset a tabela
            m_recordset = parRecordset

            ' Verifica se a tabela esta nula
            If m_recordset Is Nothing Then
                ' A Nothing recordset leaves one empty bookmark slot and a cleared grid.
                ReDim m_bookmarks(0)
                Clear()
                Exit Sub
            End If

            ' Salva o bookmark sob o qual a tabela esta posicionada
            If Not m_recordset.EOF AndAlso Not m_recordset.BOF Then
                ' Salva o bookmark sob o qual a tabela esta posicionada
                curBookmark = CloneArray6(Of Byte)(m_recordset.Bookmark)

                ' necessário para carregar m_bookmarks
                m_recordset.MoveLast()
            End If

            ' Nesse ponto o layout esta desalocado

            ' Se não for layout do usuário; constrói um automático
            If Not UserLayout Then
                Dim i As Integer
                ' Remove o layout anterior se existir
                For i = 1 To m_layouts.Count
                    If m_layouts(i).DataBound Then
                        m_layouts.RemoveAt(i)
                        Exit For
                    End If
                Next i

                ' Cria layout para tabela desconhecida
                layout = New SUGridLayout()
                ' Drawing stays off while the columns are defined one by one. zzzEnableDraw
                ' further down turns it back on for both layout kinds.
                zzzDisableDraw()
                layout.ColumnCount = m_recordset.Fields.Count
                layout.DataBound = True
                m_layouts.Add(layout)
                ' The new layout becomes current before the columns are filled; field i goes to
                ' column i + 1.
                LayoutIndex = m_layouts.Count
                Editable = False
                For i = 0 To m_recordset.Fields.Count - 1
                    With Column(CShort(i + 1))
                        .ColumnType = SUGridColumnType.Bound
                        .FetchAttributes = True
                        .Header = m_recordset.Fields(i).Name
                        .Field = m_recordset.Fields(i).Name
                        Select Case m_recordset.Fields(i).Type
                            Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo
                                .HeaderAlign = SUGridAlignment.Left
                                .Alignment = SUGridAlignment.Left
                                ' Width is in characters and capped at 50. A 255-character text
                                ' field shows 50 wide and a 10-character one 10 wide, while Length
                                ' keeps the full field size.
                                .Width = If(m_recordset.Fields(i).Size <= 50, m_recordset.Fields(i).Size, 50)
                                .DataType = SUGridColumnDataType.Alphanumeric
                                .Mask = String.Empty
                                .Length = m_recordset.Fields(i).Size
                            Case DAOEnums.DataTypeEnum.dbByte, DAOEnums.DataTypeEnum.dbInteger
                                .HeaderAlign = SUGridAlignment.Center
                                .Alignment = SUGridAlignment.Right
                                .Width = 6
                                .DataType = SUGridColumnDataType.Numeric
                                .Mask = "##,##0"
                            Case DAOEnums.DataTypeEnum.dbDate
                                .HeaderAlign = SUGridAlignment.Left
                                .Alignment = SUGridAlignment.Left
                                .Width = 15
                                .DataType = SUGridColumnDataType.Date
                                .Mask = "DD/MM/YYYY"
                            Case DAOEnums.DataTypeEnum.dbLong
                                .HeaderAlign = SUGridAlignment.Center
                                .Alignment = SUGridAlignment.Right
                                .Width = 14
                                .DataType = SUGridColumnDataType.Numeric
                                .Mask = "#,###,###,##0"
                            Case DAOEnums.DataTypeEnum.dbCurrency, DAOEnums.DataTypeEnum.dbSingle, DAOEnums.DataTypeEnum.dbDouble
                                .HeaderAlign = SUGridAlignment.Center
                                .Alignment = SUGridAlignment.Right
                                .DataType = SUGridColumnDataType.Numeric
                                .Width = 24
                                .Mask = "###,###,###,###,##0.0000"
                            Case Else
                                .HeaderAlign = SUGridAlignment.Center
                                .Alignment = SUGridAlignment.Right
                                .DataType = SUGridColumnDataType.Alphanumeric
                        End Select
                        ' A column is never narrower than its header, so a 10-character header
                        ' widens a 6-wide numeric column to 10.
                        If .Width < Len6(.Header) Then
                            .Width = Len6(.Header)
                        End If
                    End With
                Next i
                OnLayoutFinished()
            End If
            zzzEnableDraw()
            zzzDraw()
            ' An empty recordset still gets its columns and headers drawn before the rows are
            ' cleared.
            If m_recordset.EOF AndAlso m_recordset.BOF Then
                ' O recordset passado não tem dados; então; sai sem gerar erro
                Clear()
                Exit Sub
            End If
            bookmarksOK = zzzBuildBookmarkArray()

            ' Volta tabela até o bookmark onde estava
            If Not curBookmark Is Nothing Then
                ' Returns to the position held before MoveLast. A failure is ignored so the load
                ' still completes.
                Try
                    m_recordset.Bookmark = DirectCast((CloneArray6(curBookmark)), Byte())
                Catch
                End Try

            End If
            ' When the bookmark array could not be built, the grid is cleared and m_refreshData
            ' marks it for reloading, with the row count taken from RecordCount.
            If Not bookmarksOK Then
                Clear()
                m_refreshData = True
                Rows = m_recordset.RecordCount
            End If
        Finally
            ' Setando isto para "False" elimina o flickering enquanto os dados são carregados se o grid tiver sido resized
            m_buildingRecordset = False
        End Try
    End Sub
    ''' <summary>
    ''' Closes the recordset only when m_closeRecordset is set. Errors from Close are ignored, and
    ''' the flag is cleared so a second call does nothing.
    ''' </summary>
    Private Sub zzzCloseRecordset()
        If m_closeRecordset Then
            If Not m_recordset Is Nothing Then
                Try
                    m_recordset.Close()
                Catch
                End Try
                m_recordset = Nothing
            End If
            m_closeRecordset = False
        End If
    End Sub
    ''' <summary>
    ''' Returns a position in m_visibleColumns, not a column number, for an x in twips. With column
    ''' lefts 0, 900 and 2100: x 0 gives 1, x 1000 gives 2 and x 2500 gives 3. A point left of the
    ''' first column gives 0.
    ''' </summary>
    Private Function zzzColumnAtPoint(parX As Single) As Short
        Dim i As Short
        For i = 1 To m_visibleColumns.Count
            Dim x As Single = zzzVisibleColumn(i).Left
            ' Coincidiu com o inicio da coluna i
            If parX = x Then
                zzzColumnAtPoint = i
                Exit For
            ElseIf parX < x Then
                zzzColumnAtPoint = CShort(i - 1)
                Exit For
            End If
        Next i

        ' Faz possível clicar no espaço entre coluna e barra de rolagem vertical
        If zzzColumnAtPoint = 0 AndAlso parX > zzzVisibleColumn(m_visibleColumns.Count).Left Then
            zzzColumnAtPoint = CShort(m_visibleColumns.Count)
        End If
    End Function
    ''' <summary>
    ''' Swaps "." and "," in a mask, so "#.##0,00" becomes "#,##0.00". A character right after a
    ''' backslash is copied unchanged and the backslash is kept, so "\." stays "\.". Nothing or
    ''' empty is returned as given.
    ''' </summary>
    Private Function zzzConvertMaskBRtoUS(parMask As String) As String
        Dim i As Integer
        Dim c As String
        ' Quando entrar "\" ativa ou desativa tratamento especial
        Dim bEstadoEspecial As Boolean

        If String.IsNullOrEmpty(parMask) Then
            Return parMask
        End If
        zzzConvertMaskBRtoUS = String.Empty
        For i = 1 To Len6(parMask)
            c = Mid(parMask, i, 1)
            Select Case c
                Case "."
                    If bEstadoEspecial Then
                        zzzConvertMaskBRtoUS = zzzConvertMaskBRtoUS & c
                    Else
                        zzzConvertMaskBRtoUS = zzzConvertMaskBRtoUS & ","
                    End If
                Case ","
                    If bEstadoEspecial Then
                        zzzConvertMaskBRtoUS = zzzConvertMaskBRtoUS & c
                    Else
                        zzzConvertMaskBRtoUS = zzzConvertMaskBRtoUS & "."
                    End If
                Case Else
                    zzzConvertMaskBRtoUS = zzzConvertMaskBRtoUS & c
            End Select
            ' Only the single next character is protected. Every backslash, even an escaped one,
            ' protects the character after it.
            bEstadoEspecial = c = "\"
        Next i
    End Function
    ''' <summary>
    ''' Drops escape backslashes and keeps the characters they protect. "\(##\)" becomes "(##)", a
    ''' doubled backslash becomes one, and a trailing lone backslash is dropped. Separators are not
    ''' swapped.
    ''' </summary>
    Private Function zzzConvertMaskToBravoVex(parMask As String) As String
        Dim i As Integer
        Dim c As String
        ' Quando entrar "\" ativa ou desativa tratamento especial
        Dim bEstadoEspecial As Boolean

        If String.IsNullOrEmpty(parMask) Then
            Return parMask
        End If
        zzzConvertMaskToBravoVex = String.Empty
        For i = 1 To Len6(parMask)
            c = Mid(parMask, i, 1)
            If c = "\" Then
                If bEstadoEspecial Then
                    zzzConvertMaskToBravoVex = zzzConvertMaskToBravoVex & c
                    bEstadoEspecial = False
                Else
                    bEstadoEspecial = True
                End If
            Else
                If bEstadoEspecial Then
                    bEstadoEspecial = False
                End If
                zzzConvertMaskToBravoVex = zzzConvertMaskToBravoVex & c
            End If
        Next i
    End Function
    ''' <summary>
    ''' Performs the same swap as zzzConvertMaskBRtoUS, so each undoes the other: "#,##0.00" becomes
    ''' "#.##0,00".
    ''' </summary>
    Private Function zzzConvertMaskUStoBR(parMask As String) As String
        Dim i As Integer
        Dim c As String
        ' Quando entrar "\" ativa ou desativa tratamento especial
        Dim bEstadoEspecial As Boolean

        If String.IsNullOrEmpty(parMask) Then
            Return parMask
        End If
        zzzConvertMaskUStoBR = String.Empty
        For i = 1 To Len6(parMask)
            c = Mid(parMask, i, 1)
            Select Case c
                Case ","
                    If bEstadoEspecial Then
                        zzzConvertMaskUStoBR = zzzConvertMaskUStoBR & c
                    Else
                        zzzConvertMaskUStoBR = zzzConvertMaskUStoBR & "."
                    End If
                Case "."
                    If bEstadoEspecial Then
                        zzzConvertMaskUStoBR = zzzConvertMaskUStoBR & c
                    Else
                        zzzConvertMaskUStoBR = zzzConvertMaskUStoBR & ","
                    End If
                Case Else
                    zzzConvertMaskUStoBR = zzzConvertMaskUStoBR & c
            End Select
            bEstadoEspecial = c = "\"
        Next i
    End Function
    ''' <summary>
    ''' CDbl reads parValor under the current culture, and text that is not a number makes it throw.
    ''' Under a Brazilian culture "1234,5" gives "1234.50". The pattern has no group separator and
    ''' asks for at least two decimals, so the only comma left is the decimal mark.
    ''' </summary>
    Private Function zzzConvertNumberBRtoUS(parValor As String) As String
        parValor = Format6(CDbl(parValor), "#0.00##############")
        If InStr(parValor, ",", CompareMethod.Text) > 0 Then
            parValor = parValor.Replace(","c, "."c)
        End If
        Return parValor
    End Function

    Private Sub zzzDisableDraw()
        m_draw = False
    End Sub
    ''' <summary>
    ''' Recomputes the layout from the current columns, sizes the control to a whole number of rows,
    ''' sets up the scroll bars and repaints title, headers and body. Does nothing while Draw is
    ''' off.
    ''' </summary>
    Private Sub zzzDraw()
        ' Esperar o objeto se carregar (Embora possa criar algum flicker)
        If Not Draw Then
            Exit Sub
        End If

        ' Calcula a altura da Linha
        m_lineHeight = (LinesPerRow * TextHeight("M") + 90)

        ' Calcula a largura da coluna guia
        If LineSelector Then
            ' m_lineHeight is LinesPerRow text heights plus 90 twips; one line of 195 twips gives
            ' 285. The row selector is 10% wider than a line, 313.5 twips in that case.
            m_selectorWidth = m_lineHeight * 1.1F
            m_pictureX = (m_selectorWidth - 75) / 2
            m_pictureY = (m_lineHeight - 135) / 2
        Else
            m_selectorWidth = 0
        End If

        fraContainer.Width = WidthTwips - m_selectorWidth

        ' Calcula a largura do titulo/container
        If m_vertScrollBarVisible OrElse VertScrollBar = SUGridScrollBar.Aways Then
            With fraContainer
                .Width -= ControlsUtil.ToTwips(scrVertical.Width)
            End With
        End If

        ' Calcula larguras das colunas
        m_haveCalculatedColumn = False
        Dim curVirtualOrder As Integer = 1
        Dim cMap As New Dictionary(Of Integer, Integer)
        'Editable é verdadeiro se alguma columa for editável
        Dim saveEditable As Boolean = Editable
        Editable = False

        For i As Integer = 1 To Columns
            With Column(CShort(i))
                If .Visible Then
                    'Detector de células editáveis se alguma coluna for editavel
                    If .Editable Then
                        Editable = True
                    End If
                    ' When m_refreshOrder is set, visible columns are renumbered 1, 2, 3... in
                    ' column index order, so any custom order is discarded. The flag is cleared
                    ' once the loop ends.
                    If m_refreshOrder Then
                        .Order = curVirtualOrder
                        curVirtualOrder += 1
                    End If
                    ' Order must be unique among visible columns, because a repeated value makes
                    ' Dictionary.Add throw and aborts the draw. A visible column whose Order falls
                    ' outside 1 to Columns is never picked up below and is not shown.
                    cMap.Add(.Order, i)
                End If
                If .ColumnType = SUGridColumnType.Calculated Then
                    m_haveCalculatedColumn = True
                End If
            End With
        Next
        Editable = saveEditable
        m_refreshOrder = False

        m_visibleColumns.Clear()
        Dim j As Integer
        For i As Integer = 1 To Columns
            If cMap.TryGetValue(i, j) Then
                m_visibleColumns.Add(CShort(j))
            End If
        Next
        If Editable Then
            m_lastStopColumn = 0
        Else
            ' From here on zzzDraw assumes at least one visible column. The lookups of the first
            ' and last visible column have no entry when none is visible.
            m_lastStopColumn = m_visibleColumns(m_visibleColumns.Count)
        End If
        Dim ncx As Single = 0
        Dim charWidth = TextWidth("a")
        For i As Integer = 1 To m_visibleColumns.Count
            With zzzVisibleColumn(i)
                .Left = ncx
                ' Width counts characters of "a" width. For example, width 6 with a 90-twip
                ' character gives 6 * 90 + 60 = 600 twips.
                .VirtualWidth = charWidth * .Width + 60
                ncx = ncx + .VirtualWidth
                If Editable AndAlso .Editable Then
                    ' With editable columns, m_lastStopColumn ends as the last editable column in
                    ' display order; otherwise it is the last visible column. It holds a column
                    ' number, not a display position.
                    m_lastStopColumn = m_visibleColumns(i)
                End If
            End With
        Next i
        picGrid.Width = ncx
        ' Estica a última coluna visível, para que fique com a largura igual ao frame
        If ExtendLastColumn AndAlso picGrid.Width < fraContainer.Width Then
            ' For example, a 6000-twip frame and 5400 twips of columns give the last column 600
            ' more twips.
            With zzzVisibleColumn(m_visibleColumns.Count)
                .VirtualWidth += (fraContainer.Width - picGrid.Width)
                picGrid.Width = fraContainer.Width
            End With
        End If

        ' Acamoda o titulo
        fraContainer.Top = If(Not String.IsNullOrEmpty(Header), m_titleHeight, 0)

        ' tamanho do frame menos altura do titulo e menos uma linha para a scroll bar horizontal
        m_visibleRows = CShort(zzzGetVisibleRows())
        ' A horizontal bar appears when the columns are wider than the frame under Automatic, or
        ' always under Aways.
        Dim toHorzScroll As Boolean = (picGrid.Width > fraContainer.Width AndAlso HorzScrollBar = SUGridScrollBar.Automatic) OrElse (HorzScrollBar = SUGridScrollBar.Aways)
        If toHorzScroll Then
            ' The horizontal bar takes the space of one row. The height computed below adds one
            ' line back, so the control keeps the height of the row count before this reduction.
            m_visibleRows -= 1
        End If
        ' A control too short for one row still gets one, and the height set below grows the
        ' control to fit it.
        If m_visibleRows < 1 Then
            m_visibleRows = 1
        End If
        ' Acamoda e calcula a altura do Grid e do container

        ' Calcula a altura do Grid p/ m_visibleRows linhas inteiras
        Dim t As Single = m_visibleRows * m_lineHeight + 15
        If HeaderVisible Then
            t += m_titleHeight
        End If
        If toHorzScroll Then
            t += m_lineHeight
        End If

        ' Ajusta o size
        m_ignoreResize = True
        fraContainer.Height = t
        picGrid.Height = fraContainer.Height
        If HeightTwips <> fraContainer.Top + t Then
            HeightTwips = fraContainer.Top + t
        End If
        zzzSetVScroll()

        ' Desabilita o EVENT m_horzScrollBarVisible scroll para possibilitar o ajuste das propriedades
        ' Ajusta Horizontal Scroll
        If toHorzScroll Then
            If m_vertScrollBarVisible Then
                ' m_dontScroll is raised again before each scroll bar write and lowered only after
                ' the last one, so the scroll handling ignores these writes.
                m_dontScroll = True
                If Rows > m_visibleRows Then
                    scrVertical.LargeChange = m_visibleRows
                    scrVertical.Maximum = zzzMaximumVScroll()
                Else
                    scrVertical.Maximum = Rows
                End If
            End If

            With scrHorizontal
                .Height = (m_lineHeight - 15)
                .Width = WidthTwips - 15
                .Left = 0
                .Top = ScaleHeight - scrHorizontal.Height
                m_dontScroll = True
                .Min = 1
                m_dontScroll = True
                .Max = CShort(m_visibleColumns.Count)
                m_dontScroll = True
                ' The page step is half the visible column count, kept between 1 and 3: 1 column
                ' gives 1, 5 give 2, 10 give 3.
                .LargeChange = If(CShort(.Max \ 2) = 0, 1S, CShort(.Max \ 2))
                If .LargeChange > 3 Then
                    .LargeChange = 3
                End If
                ' Subtrai um ScrollBarWidth da scroll bar horizontal
                If m_vertScrollBarVisible Then
                    ' The vertical bar width is taken off only when the horizontal bar reaches
                    ' under it. The vertical bar is then shortened so the two do not overlap, and
                    ' the corner between them is painted.
                    If .Width > ControlsUtil.ToTwips(scrVertical.Left) Then
                        .Width -= ControlsUtil.ToTwips(scrVertical.Width)
                        scrVertical.Height = ControlsUtil.ToPixel(HeightTwips - ControlsUtil.ToTwips(scrVertical.Top) - 30 - .Height)
                        zzzDrawScrollCorner()
                    End If
                End If
                m_horzScrollBarVisible = True
                .ZOrder(0)
                m_dontScroll = False
            End With
        Else
            m_horzScrollBarVisible = False
        End If

        t = 0
        If HeaderVisible Then
            t = m_titleHeight
        End If

        ' Calcula as coordenadas das m_visibleRows
        If m_buffer.Rows <> m_visibleRows OrElse m_buffer.Columns <> Columns Then
            m_buffer.Resize(m_visibleRows, Columns)
            m_picbuf.Resize(m_visibleRows, Columns)
            m_rowTop.Clear()
            For i As Integer = 1 To m_visibleRows
                m_rowTop.Add(t)
                t = t + m_lineHeight
            Next
        End If

        ' Display order, not column index, decides the first visible column.
        FirstVisibleColumn = m_visibleColumns(1)

        m_ignoreResize = False

        ' Torna visíveis as scroll bar
        scrVertical.Visible = m_vertScrollBarVisible
        scrHorizontal.Visible = m_horzScrollBarVisible

        ' Limpa área de rodapé
        OnCellDraw(-1, -1, 0, 0, 0, 0, Me)
        zzzDrawTitle()
        zzzDrawHeaders()
        zzzDrawBody()
        fraContainer.Left = m_selectorWidth
    End Sub
    ' Desenha o corpo de todo o grid
    Private Sub zzzDrawBody()
        ' Esperar o objeto se carregar (Embora possa criar algum flicker)
        If Not Draw Then
            Exit Sub
        End If

        ' TopRow 0 is drawn as if the first row were on top.
        Dim i As Integer = If(TopRow = 0, 1, TopRow)

        ' Retira o picture do grid da tela se ele estiver visível
        If mskEdit.Visible Then
            ' The edit box follows the edited row as the grid scrolls. Once its row is outside the
            ' picture, it is parked at -5000 twips.
            Dim y As Single = m_lineHeight * (m_editedRow - TopRow)
            If HeaderVisible Then
                If m_editedRow < TopRow Then
                    y -= m_titleHeight
                Else
                    y += m_titleHeight
                End If
            End If
            If y < 0 OrElse y > picGrid.Height Then
                y = -5000
            End If
            mskEdit.Top = y
            If mskEdit.MultiLine Then
                If y >= 0 Then
                    ' A multi-line edit box is resized only while its row is in view.
                    zzzResizeEditBox()
                End If
            End If
        End If
        If cmbEdit.Visible Then
            Dim y As Single = m_lineHeight * (m_editedRow - TopRow)
            If HeaderVisible Then
                If m_editedRow < TopRow Then
                    y -= m_titleHeight
                Else
                    y += m_titleHeight
                End If
            End If
            cmbEdit.Top = y
        End If

        ' Desenha as m_visibleRows linhas visíveis
        Using gr As New DrawTarget(picGrid)
            ' Always draws m_visibleRows rows, and all of them share one DrawTarget. Rows past
            ' Rows are painted by zzzDrawCell as empty phantom rows.
            For j As Integer = 1 To m_visibleRows
                zzzDrawRow(i + j - 1, gr)
            Next j
        End Using

    End Sub

    Private Sub zzzDrawCell(parRow As Integer, parColumn As Short)
        Using gr As New DrawTarget(picGrid)
            zzzDrawCell(parRow, parColumn, gr)
        End Using
    End Sub

    Private Sub zzzDrawCell(parRow As Integer, parColumn As Short, parTarget As DrawTarget)
        If Not Draw Then
            Exit Sub
        End If
        If parRow < 1 OrElse parColumn < 1 Then
            Exit Sub
        End If
        ' Cells outside the visible window are skipped, except when TopRow is 0.
        If parRow < TopRow OrElse parRow > TopRow + m_visibleRows - 1 Then
            If TopRow > 0 Then
                Exit Sub
            End If
        End If

        If Not Column(parColumn).Visible Then
            Exit Sub
        End If

        Dim i As Integer
        If TopRow = 0 Then
            i = 1
        Else
            i = TopRow
        End If
        ' r is the row in the screen buffers; with TopRow 20, row 23 is buffer row 4.
        Dim r As Integer = parRow - i + 1

        Dim lForeColor As Color
        Dim lBackColor As Color
        Dim lFontStyle As SUGridFontStyle
        Dim lStyle As Integer
        Dim lPicture As Image = Nothing
        Dim button As Boolean = False
        Dim flags As SUGridCellStatusFlags
        Dim t As Short
        Dim cellText As String = String.Empty
        With zzzRaiseGetCellAttributes(parRow, parColumn)

            lBackColor = .BackColor
            lForeColor = .ForeColor
            flags = SUGridCellStatusFlags.Normal
            lFontStyle = .FontStyle

            ' Verifica se é linha fantasma
            If parRow > Rows Then
                ' Se for uma linha fantasma, ou uma linha com um buffer virgem
                'Sai com cores normais e vazia
                flags += SUGridCellStatusFlags.[Empty]
            Else
                ' Seleciona a cor do background da célula
                lStyle = 0
                If parRow = RowIndex Then
                    ' Verifica se é a primeira coluna visível
                    flags += SUGridCellStatusFlags.SelectedRow
                    If parColumn = ColumnIndex Then
                        flags += SUGridCellStatusFlags.Current
                        ' The help button is shown only on the current cell, and only when the
                        ' column is not editable.
                        button = .HelpButton AndAlso Not .Editable
                    End If
                End If

                ' The selection look applies to the current cell, or to the whole current row
                ' under the Row and RowAndCell styles. It applies only while focused, unless
                ' ExitMode is Show.
                If (parRow = RowIndex AndAlso parColumn = ColumnIndex) OrElse (parRow = RowIndex AndAlso (MarqueeStyle = SUGridMarqueeStyle.RowAndCell OrElse MarqueeStyle = SUGridMarqueeStyle.Row)) Then
                    ' Foca na linha ou coluna correta, ou a linha toda esta focada;
                    ' Verifica as propriedades do marquee da coluna
                    'Se o grid está com o foco ou exit mode é para mostrar mesmo desfocado
                    If m_focused OrElse ExitMode = SUGridSelectionExitMode.Show Then
                        'Se ajustar a cor das células
                        Select Case MarqueeStyle
                            Case SUGridMarqueeStyle.Row
                                flags += SUGridCellStatusFlags.HighlightedRow
                                lBackColor = SelectedBackColor
                                lForeColor = SelectedForeColor
                            Case SUGridMarqueeStyle.Dashed
                                If ColumnIndex <> parColumn Then
                                    Exit Select
                                Else
                                    ' 10 and 20 are added to Style below and select a dashed or
                                    ' solid frame in zzzDrawElementBackground.
                                    lStyle = 10
                                End If
                            Case SUGridMarqueeStyle.Border
                                If ColumnIndex <> parColumn Then
                                    Exit Select
                                Else
                                    lStyle = 20
                                End If
                            Case SUGridMarqueeStyle.Cell
                                If ColumnIndex <> parColumn Then
                                    Exit Select
                                Else
                                    lBackColor = SelectedBackColor
                                    lForeColor = SelectedForeColor
                                End If
                            Case SUGridMarqueeStyle.RowAndCell
                                If ColumnIndex <> parColumn Then
                                    lBackColor = SelectedBackColor
                                    lForeColor = SelectedForeColor
                                Else
                                    ' Quando coincidir, troca as cores
                                    lForeColor = SelectedBackColor
                                    lBackColor = SelectedForeColor
                                End If
                        End Select
                    End If
                End If

                ' Verifica o tipo do dado a ser exibido
                If .DataType <> SUGridColumnDataType.Image Then
                    t = 0
                    cellText = zzzFormatColumn(m_buffer(r, parColumn), parColumn)
                Else
                    t = 1
                    cellText = m_buffer(r, parColumn)
                    lPicture = m_picbuf(r, parColumn)
                End If
                ' Translation searches from the end, so the last matching entry wins. With no
                ' match VListDefault is used, and 0 leaves the text as is. An entry with a picture
                ' turns the cell into a picture cell.
                If t = 0 AndAlso .VListCount > 0 AndAlso .VListTranslate Then
                    ' Procura de traz para frente a ultima ocorrencia de valor que
                    Dim i0 As Integer
                    i0 = 0
                    For j As Integer = .VListCount To 1 Step -1
                        ' Seja igual ao valor procurado
                        If .VListData(j) = cellText Then
                            i0 = j
                            Exit For
                        End If
                    Next
                    If i0 = 0 Then
                        i0 = .VListDefault
                    End If
                    If i0 > 0 Then
                        If .VListPicture(i0) Is Nothing Then
                            ' Se não for figura apenas altera o texto
                            cellText = .VListText(i0)
                        Else
                            t = 1
                            lPicture = .VListPicture(i0)
                        End If
                    End If
                End If
            End If

            ' Verifica se tem que buscar atributos
            If .FetchAttributes AndAlso parRow <= Rows Then
                OnFetchAttributes(flags, 0, parRow, parColumn, lForeColor, lBackColor, lFontStyle)
            End If

            If t <> 1 Then
                ' Verifica se tem que buscar atributos
                If .FetchAttributes AndAlso parRow <= Rows Then
                    OnFetchAttributesExt(flags, cellText, parRow, parColumn, lForeColor, lBackColor, lFontStyle)
                End If
                zzzDrawElement(parRow, parColumn, parTarget, .Left, m_rowTop(r), .VirtualWidth, m_lineHeight, Style + lStyle, cellText, .Alignment, lBackColor, lForeColor, lFontStyle, Nothing, button, zzzMustDrawFocus(parRow, parColumn))
            Else
                zzzDrawElement(parRow, parColumn, parTarget, .Left, m_rowTop(r), .VirtualWidth, m_lineHeight, Style + lStyle, String.Empty, .Alignment, lBackColor, lForeColor, SUGridFontStyle.None, lPicture, button, zzzMustDrawFocus(parRow, parColumn))
            End If
        End With
    End Sub
    Private Sub zzzDrawColumn(parColumn As Short)
        ' Skipped while drawing is off, while an eOther event is running, or for a hidden column.
        If Not m_draw OrElse m_executingEvent = EventType.eOther OrElse Not Column(parColumn).Visible Then
            Exit Sub
        End If
        Using gr As New DrawTarget(picGrid)
            For i As Integer = TopRow To BottomRow
                zzzDrawCell(i, parColumn, gr)
            Next i
        End Using
    End Sub
    ' parY1 em Twips
    Private Sub zzzDrawElement(Row As Integer, Col As Short, parTarget As DrawTarget, X1 As Single, Y1 As Single, parWidth As Single, parHeight As Single, parStyle As Integer, parText As String, parAlign As SUGridAlignment, parBackColor As Color, parForeColor As Color, Optional parFontStyle As SUGridFontStyle = SUGridFontStyle.None, Optional parPicture As Image = Nothing, Optional parButton As Boolean = False, Optional parFocus As Boolean = False)

        ' Paint order is background, text, then picture. OnCellDraw runs last, so a handler can
        ' draw over the finished cell.
        With parTarget
            ' Tenta remover o botão help
            If imgButton.Visible AndAlso Not CurCellVisible Then
                imgButton.Visible = False
            End If
            zzzDrawElementBackground(.ControlContainer, .GraphicsSupport, .Graphics, X1, Y1, parWidth, parHeight, parStyle, parBackColor)
            If Not String.IsNullOrEmpty(parText) Then
                zzzDrawElementText(.ControlContainer, .GraphicsSupport.Font, .Graphics, X1, Y1, parWidth, parHeight, parText, parAlign, parForeColor, parFontStyle, parButton)
            End If
            If Not parPicture Is Nothing Then
                zzzPaintPicture(parPicture, X1, Y1, parWidth, parHeight, parAlign)
            End If
            If parFocus Then
                imgButton.Visible = parButton
                If parButton Then
                    imgButton.Move(X1 + parWidth - imgButton.Width, Y1, imgButton.Width, parHeight)
                End If
            End If
            OnCellDraw(Row, Col, X1, Y1, parWidth, parHeight, Me)
        End With
    End Sub
    ' Desenha o fundo de cada elemento. parStyle vai de 0 .. 30
    ' parStyle entre 00 e 09 estatico, verfica se é 0 .. 2,10 .. 12,20 .. 22
    ' parStyle entre 10 e 19 selected, verfica se é 10 .. 12,20 .. 22
    ' parStyle entre 20 e 29 border, verfica se é 20 .. 22
    Private Sub zzzDrawElementBackground(parCC As IVB6ControlContainer, parGS As IVB6GraphicsSupport, parGR As Graphics, X1 As Single, Y1 As Single, parWidth As Single, parHeight As Single, parStyle As Integer, parBackColor As Color)
        ' Style 11 is a dashed frame over base 1, and 22 a solid frame over base 2. A base outside
        ' 0 to 2 fills nothing.
        Dim selected As Short
        If parStyle < 10 Then
            selected = 0
        ElseIf parStyle < 20 Then
            selected = 1
            parStyle -= 10
        Else
            selected = 2
            parStyle -= 20
        End If
        Dim pixX As Integer = parCC.ToPixelsX(X1)
        Dim pixY As Integer = parCC.ToPixelsY(Y1)
        Dim pixXW As Integer = pixX + parCC.ToPixelsX(parWidth)
        Dim pixYH As Integer = pixY + parCC.ToPixelsY(parHeight)
        Using br = New SolidBrush(parBackColor)
            If parStyle = 1 Then
                Using pn = New Pen(parGS.BackColor), shade = New Pen(System.Drawing.SystemColors.ButtonShadow)
                    parGR.DrawLine(pn, pixX, pixY, pixX, pixYH)
                    parGR.DrawLine(pn, pixX, pixY, pixXW, pixY)
                    zzzDrawElementBackgroundRect(parGR, br, pixX, pixY, pixXW - 1, pixYH - 1)
                    parGR.DrawLine(shade, pixXW - 1, pixY, pixXW - 1, pixYH)
                    parGR.DrawLine(shade, pixX, pixYH - 1, pixXW - 1, pixYH - 1)
                End Using
            ElseIf parStyle = 0 Then
                ' Base 0 draws white top and left lines and a fill inset by one pixel. Base 1 uses
                ' the container back colour for those lines and fills from the corner.
                Using pn = New Pen(Color.White), shade = New Pen(System.Drawing.SystemColors.ButtonShadow)
                    parGR.DrawLine(pn, pixX, pixY, pixX, pixYH)
                    parGR.DrawLine(pn, pixX, pixY, pixXW, pixY)
                    zzzDrawElementBackgroundRect(parGR, br, pixX + 1, pixY + 1, pixXW - 1, pixYH - 1)
                    parGR.DrawLine(shade, pixXW - 1, pixY, pixXW - 1, pixYH)
                    parGR.DrawLine(shade, pixX, pixYH - 1, pixXW - 1, pixYH - 1)
                End Using
            ElseIf parStyle = 2 Then
                'Sem linhas t=1 para os de fora e b=1 para os de dentro
                zzzDrawElementBackgroundRect(parGR, br, pixX, pixY, pixXW, pixYH)
            End If
        End Using

        'Se selected=1 desenha linha tracejada; selected=2 desenha linha contínua
        If selected > 0 Then
            ' The frame is drawn after the fill, so it sits on top. Selected 1 uses dashes of 3 on
            ' and 3 off.
            Using pn As New Pen(System.Drawing.SystemColors.ButtonShadow)
                If selected = 1 Then
                    pn.DashPattern = {3, 3}
                End If
                'Desenha a linha
                parGR.DrawLine(pn, pixX, pixY, pixX, pixYH - 1)
                parGR.DrawLine(pn, pixX, pixY, pixXW - 1, pixY)
                'Inferior
                parGR.DrawLine(pn, pixX + 1, pixYH - 2, pixXW - 1, pixYH - 2)
                'Direita
                parGR.DrawLine(pn, pixXW - 2, pixYH - 2, pixXW - 2, pixY)
            End Using
        End If


    End Sub
    ''' <summary>
    ''' Accepts corners in either order. Width and height are the corner distances, so equal corners
    ''' fill nothing.
    ''' </summary>
    Private Sub zzzDrawElementBackgroundRect(gr As Graphics, br As Brush, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Dim xx1 As Integer = Math.Min(x1, x2)
        Dim yy1 As Integer = Math.Min(y1, y2)
        Dim ww As Integer = Math.Abs(x2 - x1)
        Dim hh As Integer = Math.Abs(y2 - y1)
        gr.FillRectangle(br, xx1, yy1, ww, hh)
    End Sub
End Class
