Option Compare Text

#Region "Imports"

Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports VBLibrary
Imports PrilaLio.ControlsUtil
Imports PrilaLio.SUGridControlCollection
Imports PrilaLio.SUGridColumnCollection
Imports Microsoft.Win32

#End Region

Partial Public Class SUGrid
    Inherits SUUserControl

#Region "Draw Methods"

    '       0               01/07/2013  Novo método

    Private Sub zzzDrawElementText(
            ByVal parCC As IVB6ControlContainer,
            ByVal parFont As Font, ByVal parGR As Graphics,
            ByVal X1 As Single, ByVal Y1 As Single,
            ByVal parWidth As Single, ByVal parHeight As Single,
            ByVal parText As String,
            ByVal parAlign As SUGridAlignment,
            ByVal parForeColor As Color,
            ByVal parFontStyle As SUGridFontStyle,
            ByVal parButton As Boolean)

        ' Only the first line is drawn. A text whose line break sits at position 1 is not cut.
        If (InStr(parText, vbCrLf, CompareMethod.Binary) > 1) Then
            parText = Strings.Left(parText, (InStr(parText, vbCrLf, CompareMethod.Binary) - 1))
        End If

        Dim l_ownFont As Font = Nothing
        If parFontStyle <> SUGridFontStyle.None Then
            l_ownFont = zzzDrawElementTextNewFont(parFont, parFontStyle)
            parFont = l_ownFont
        End If

        ' NoPrefix draws "&" as a plain character instead of a mnemonic underline.
        Dim l_flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding

        If parAlign = SUGridAlignment.Center Then
            l_flags = l_flags Or TextFormatFlags.HorizontalCenter

        ElseIf parAlign = SUGridAlignment.Right Then
            l_flags = l_flags Or TextFormatFlags.Right
            ' Only right-aligned text in a button cell is narrowed, so it ends before the
            ' button image.
            If parButton Then parWidth -= imgButton.Width
        End If

        ' Coordinates are in twips. There is a 45-twip inset on each side, so the width loses
        ' 90, and the height loses 15, which is one pixel at 96 DPI. A 1500-twip cell gives a
        ' 1410-twip text box, 94 pixels at 96 DPI.
        Dim l_rc As New Rectangle(parCC.ToPixelsX(X1 + 45, False), parCC.ToPixelsY(Y1, False, False), parCC.ToPixelsX(parWidth - 90, False), parCC.ToPixelsY(parHeight - 15, False, False))

        TextRenderer.DrawText(parGR, parText, parFont, l_rc, parForeColor, l_flags)
        If l_ownFont IsNot Nothing Then l_ownFont.Dispose()

    End Sub

    '       0               01/07/2013          Novo método

    Private Function zzzDrawElementTextNewFont(parPrototype As Font, parFontStyle As SUGridFontStyle) As Font

        ' An unlisted style leaves l_style at 0, which is FontStyle.Regular.
        Dim l_style As FontStyle

        Select Case parFontStyle
            Case SUGridFontStyle.Bold
                l_style = FontStyle.Bold
            Case SUGridFontStyle.Italic
                l_style = FontStyle.Italic
            Case SUGridFontStyle.BoldItalic
                l_style = FontStyle.Bold Or FontStyle.Italic
            Case SUGridFontStyle.Underline
                l_style = FontStyle.Underline
            Case SUGridFontStyle.UnderlineBold
                l_style = FontStyle.Bold Or FontStyle.Underline
            Case SUGridFontStyle.UnderlineItalic
                l_style = FontStyle.Italic Or FontStyle.Underline
            Case SUGridFontStyle.UnderlineBoldItalic
                l_style = FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline
        End Select

        Return New Font(parPrototype, l_style)

    End Function

    '       0               29/04/2013  Novo método

    Private Sub zzzDrawHeaders()

        Dim l_backColor, l_foreColor As Color

        If Draw AndAlso HeaderVisible Then

            ' The column headers use the active colors only when there is no title and the
            ' grid has focus. When a title is shown, the title carries the active colors
            ' instead.
            If String.IsNullOrEmpty(Header) AndAlso m_focused Then
                l_backColor = HeaderBackColor
                l_foreColor = HeaderForeColor
            Else
                l_backColor = InactiveBackColor
                l_foreColor = InactiveForeColor
            End If

            If LineSelector Then
                Using l_target As New DrawTarget(Me)
                    ' The selector corner is drawn on the control itself, below the title when
                    ' there is one. Its height is m_titleHeight, the same as the header row.
                    zzzDrawElement(0, 0, l_target, 0, If(Not String.IsNullOrEmpty(Header), m_titleHeight, 0), m_selectorWidth, m_titleHeight, 0, String.Empty, SUGridAlignment.Center, l_backColor, l_backColor, SUGridFontStyle.None, Nothing, False, False)
                End Using
            End If

            Using l_target As New DrawTarget(picGrid)
                ' m_visibleColumns is 1-based and maps each visible position to a column
                ' number.
                For l_colIndex As Integer = 1 To m_visibleColumns.Count
                    Dim l_cp As Short = m_visibleColumns(l_colIndex)

                    With Column(l_cp)
                        zzzDrawElement(0, l_cp, l_target, .Left, 0, .VirtualWidth, m_titleHeight, 0, .Header, .HeaderAlign, l_backColor, l_foreColor, .HeaderFontStyle, Nothing, False, False)
                    End With

                Next

            End Using
        End If

    End Sub

    '
    ' zzzDrawRow
    ' ==========
    '       0               09/07/2013  Redefinição de método

    Private Sub zzzDrawRow(ByVal parRow As Integer)

        ' Confirma o desenho
        ' ------------------
        Using l_target As New DrawTarget(picGrid)
            ' The DrawTarget is disposed when the row has been drawn.
            zzzDrawRow(parRow, l_target)
        End Using

    End Sub

    '
    ' zzzDrawRow
    ' ==========
    '       0               09/07/2013  Redefinição de método
    '       2               28/04/2017  Uso de DrawTarget
    Private Sub zzzDrawRow(ByVal parRow As Integer, parTarget As DrawTarget)

        Dim l_leftRow As Single
        Dim l_columns As Integer

        ' Só desenha se permitido ...
        ' ===========================
        If m_draw AndAlso (parRow <> 0) AndAlso m_executingEvent <> SUGrid.EventType.eOther Then

            If LineSelector Then
                ' This is the screen slot of parRow counted from TopRow, with a TopRow of 0
                ' taken as 1. Example: with TopRow 10, row 12 is slot 3. m_rowTop is indexed
                ' by this slot.
                Dim l_row As Integer = parRow - If(TopRow = 0, 1, TopRow) + 1

                ' m_rowTop is measured inside the grid area. The selector is drawn on the
                ' control itself, so fraContainer.Top is added.
                l_leftRow = m_rowTop(l_row) + fraContainer.Top
                Using l_target As New DrawTarget(Me)
                    zzzDrawElement(parRow, 0, l_target, 0, l_leftRow, m_selectorWidth, m_lineHeight, 0, String.Empty, SUGridAlignment.Center, InactiveBackColor, InactiveForeColor, SUGridFontStyle.None, Nothing, False, False)
                    '       0               22/03/2013          Novo meio de desenhar o Line Selector ao invés do método DrawPicture()
                    ' Testes revelaram que modificar o site após o desenho é muito mais rápido do que usar SrcMerge
                End Using
                ' The current-row marker is painted after the selector cell, so the cell
                ' background does not cover it.
                If parRow = RowIndex Then
                    MyBase.PaintPicture(My.Resources.SUGridLineSelector, m_pictureX, m_rowTop(l_row) + m_pictureY + fraContainer.Top, Single.MinValue, Single.MinValue, 0, 0, -1, -1, VBRUN.DrawModeConstants.vbNop)


                End If

            End If

            ' -----------------------
            l_columns = m_visibleColumns.Count

            For l_colIndex As Integer = 1 To l_columns
                zzzDrawCell(parRow, m_visibleColumns(l_colIndex), parTarget)
            Next l_colIndex

        End If

    End Sub

    '
    ' zzzDrawScrollCorner
    ' ===================
    '       29/04/2013  Redefinição de método

    Private Sub zzzDrawScrollCorner()

        Using l_target As New DrawTarget(Me)
            ' This fills the square where the two scroll bars meet with the system control
            ' colors.
            zzzDrawElement(-1, 1, l_target, ControlsUtil.ToTwips(scrVertical.Left), scrHorizontal.Top, ControlsUtil.ToTwips(scrVertical.Width), scrHorizontal.Height, 0, String.Empty, SUGridAlignment.Left, SystemColors.Control, SystemColors.ControlText, SUGridFontStyle.None, Nothing, False, False)
        End Using

    End Sub

    '
    ' zzzDrawTitle
    ' ============
    '       09/07/2013  Redefinição de método
    '                   Otimização de código
    '                   Mudança da ordem parâmetros
    '                   Renomeamento de parâmeros começados com _
    '                   Desenho agora é confirmado aqui

    Private Sub zzzDrawTitle()

        Dim l_backColor, l_foreColor As Color

        ' Exibe texto ?
        ' =============
        If Draw AndAlso Not String.IsNullOrEmpty(Header) Then
            ' Exibe título com cor normal ou inativo ?

            If m_focused Then
                ' The title uses the header colors only while the grid has focus.
                l_backColor = HeaderBackColor
                l_foreColor = HeaderForeColor
            Else
                l_backColor = InactiveBackColor
                l_foreColor = InactiveForeColor
            End If

            ' Confirma o desenho
            ' ------------------
            Using l_target As New DrawTarget(Me)
                ' The title spans the full control width from x = 0, so it covers the selector
                ' column too.
                zzzDrawElement(-1, 0, l_target, 0, 0, MyBase.WidthTwips, m_titleHeight, 0, Header, HeaderAlign, l_backColor, l_foreColor, HeaderFontStyle, Nothing, False, False)

            End Using
        End If

    End Sub

    Private Sub zzzEdit()

        '   0001149       21/06/2011          MarqueeStyle = 10 precisa passar por zzzEditMask para que mskEdit.BackColor seja definido
        '   0001182       04/07/2011          Objeto Validation passado como propriedade da coluna
        '   0001259       09/06/2011          Não posiciona na coluna ou linha zero
        '   0001259       09/06/2011          Não posiciona colunas com .visible=false

        If RowIndex <> 0 AndAlso ColumnIndex <> 0 AndAlso Editable Then
            ' Row 0 and column 0 are never edited, nor is any cell of a non-editable grid or
            ' column.
            Dim l_column As SUGridColumn = Me.Column(ColumnIndex)

            With l_column
                If .Editable Then
                    ' The cell is made visible first, because the editor is placed from the
                    ' visible slot's m_rowTop.
                    If Not CurCellVisible Then CurCellVisible = True

                    ' A combo column whose list is empty is typed in, as a text column.
                    If .VListType = SUGridVListType.Combo AndAlso .VListCount > 0 Then

                        zzzEditCombo(l_column)
                        mskEdit.Visible = False
                    Else
                        ' VListCycle columns get no editor: focus is parked on txtFocusNull
                        ' and both editors are hidden.
                        If .VListCycle Then
                            m_editedColumn = 0
                            zzzVoltaCampo(txtFocusNull)
                            cmbEdit.Visible = False
                            mskEdit.Visible = False
                        Else
                            zzzEditMask(l_column)
                            cmbEdit.Visible = False
                        End If
                    End If

                    ' The edited cell is recorded in every branch, including the cycle case.
                    m_editedColumn = ColumnIndex
                    m_editedRow = RowIndex



                End If
            End With

        End If
    End Sub

    '
    ' zzzEditCombo
    ' ============
    '0             02/02/2012            Correção de bug no posicionamento do objeto cmbEdit
    '       0002163 13/08/2012          Inclusão de Validation
    '       0002171         11/12/2012            Adição de Lingua Portuguesa ao controle
    '       0002171         14/12/2012            Correção de Bug
    Private Sub zzzEditCombo(ByVal parColumn As SUGridColumn)

        ' With an empty value list no combo is shown and no control receives focus.
        If parColumn.VListCount <> 0 Then
            Dim l_curValue As String
            Dim l_index As Integer

            ' Monta lista 
            ' ============
            cmbEdit.Clear()
            ' m_buffer is indexed by the visible-row slot, not by the absolute row number.
            l_curValue = m_buffer(zzzVisibleRowIndex(RowIndex), ColumnIndex)

            For l_index = 1 To parColumn.VListCount
                ' In translated lists the combo shows VListText while the buffer holds the
                ' stored value parColumn(i). On an exact match the current value is swapped
                ' for its display text, so the prefix test below compares display text to
                ' display text.
                If parColumn.VListTranslate Then
                    cmbEdit.AddItem(parColumn.VListText(l_index))
                    If l_curValue = parColumn(l_index) Then
                        l_curValue = parColumn.VListText(l_index)
                        If Not String.IsNullOrEmpty(l_curValue) Then
                            cmbEdit.ListIndex = cmbEdit.NewIndex

                        End If
                    End If
                Else
                    cmbEdit.AddItem(parColumn(l_index))
                End If

                ' The first item whose text starts with the current value is selected,
                ' compared without regard to case, and only while nothing is selected yet. An
                ' exact match of the stored value in a translated list sets ListIndex on its
                ' own, so it overrides an earlier prefix match.
                If Not String.IsNullOrEmpty(l_curValue) AndAlso InStr(cmbEdit.List(cmbEdit.NewIndex), l_curValue, vbTextCompare) = 1 AndAlso cmbEdit.ListIndex < 0 Then
                    cmbEdit.ListIndex = cmbEdit.NewIndex

                End If
            Next l_index

            ' VListDefault is 1-based and ListIndex is 0-based, so a default of 3 selects
            ' index 2. It applies only when no item matched the current value.
            If parColumn.VListDefault > 0 AndAlso cmbEdit.ListIndex < 0 Then
                cmbEdit.ListIndex = parColumn.VListDefault - 1
            End If

            ' -------------------------------------------------------------------
            cmbEdit.Locked = parColumn.Locked  '   19/06/2017  Propriedade Locked da coluna configura o combo também
            ' Lifting the top by 15 twips and trimming 15 from the width fits the combo over
            ' the cell lines, one pixel at 96 DPI.
            cmbEdit.Move(parColumn.Left, m_rowTop(zzzVisibleRowIndex(RowIndex)) - 15, parColumn.VirtualWidth - 15)    ' 02/02/2012
            cmbEdit.HelpContextID = zzzHelpContextID(parColumn)
            cmbEdit.Visible = True
            cmbEdit.BringToFront()
            zzzVoltaCampo(cmbEdit)

        End If

    End Sub

    '
    ' zzzEditMask
    ' ===========
    ' Passagem de parâmetros de coluna para o controle mskEdit
    ' 0200            14/04/2010            Se coluna é Any, mudamos DataType e RemoveMaskOnSave para Alphanumeric e False. Isso porq mskEdit deve armazenar a dataTable e não a grid; e será a dataTable quem dirá se posta a coluna ou não
    ' 0817            23/03/2011            Adição de HelpButton
    ' 0884            27/05/2011            Adição da propriedade AcceptsTab
    ' 0981            19/04/2011            Adição da propriedade Sign
    '        0001149       21/06/2011          MarqueeStyle = 10 precisa passar por zzzEditMask para que mskEdit.BackColor seja definido
    '        0001196       16/07/2011          Adicao do suporte a MaskFromUS
    '       0002148 09/07/2012          Passagem de parâmetro ConsiderNullAsZero
    '       0002148 17/07/2012          Adição de proteção contra erro com máscara vazia
    Private Sub zzzEditMask(ByVal parColumn As SUGridColumn)

        Dim l_mask As String
        Dim l_text As String

        l_mask = String.Empty
        l_text = String.Empty

        ' Se é o mesmo campo nao perde o valor digitado 
        If m_keepValue = True Then
            ' m_keepValue is cleared after its single use below, so typed text survives only
            ' one call.
            l_text = mskEdit.Text
        Else
            l_text = String.Empty
        End If

        mskEdit.Move(parColumn.Left, m_rowTop(zzzVisibleRowIndex(RowIndex)) - 15, parColumn.VirtualWidth - 15, m_lineHeight - 15)
        mskEdit.HelpContextID = zzzHelpContextID(parColumn)

        ' Text and mask are cleared before DataType changes, so the previous column's mask and
        ' content do not carry over.
        mskEdit.Text = String.Empty
        mskEdit.Mask = String.Empty
        mskEdit.DataType = BravoVexDataType.Alphanumeric

        mskEdit.MultiLine = parColumn.Scrollbar = SUGridScrollBar.Aways

        ' Não tira o valor digitado
        mskEdit.Mask = String.Empty
        mskEdit.Text = String.Empty
        mskEdit.DataType = parColumn.DataType

        ' 0001196 - começo
        If (mskEdit.DataType = BravoVexDataType.Numeric) AndAlso InStr(parColumn.Mask, "\") = 0 Then
            If String.IsNullOrWhiteSpace(parColumn.Mask) Then
                ' Se coluna é número e máscara está vazia (0002168)
                l_mask = VB6Methods.String6(parColumn.Length, "#")
            Else
                If NumberFormat = SUGridNumberFormat.enUS Then
                    ' Only enUS masks are converted; ptBR masks pass unchanged.
                    l_mask = zzzConvertMaskUStoBR(parColumn.Mask)
                Else
                    l_mask = parColumn.Mask
                End If
            End If
        Else
            ' Numeric masks containing "\" (copy-character) skip the number-format conversion
            ' and are used as they stand.
            l_mask = parColumn.Mask
        End If

        mskEdit.Mask = zzzConvertMaskToBravoVex(l_mask)
        mskEdit.MaxLength = parColumn.Length
        mskEdit.HelpButton = parColumn.HelpButton
        mskEdit.ThousandDelimiter = parColumn.ThousandDelimiter
        mskEdit.Sign = parColumn.Sign
        ' ConsiderNullAsZero is the inverse of ZeroIsValid.
        mskEdit.ConsiderNullAsZero = Not parColumn.ZeroIsValid

        If m_keepValue = True Then
            'Ao redimensionar a tela, com o TrueGrid aberto o valor estava desaparecendo
            mskEdit.Text = l_text
            m_keepValue = False
        Else
            mskEdit.Text = m_buffer(zzzVisibleRowIndex(RowIndex), ColumnIndex)
        End If


        ' These record the cell being edited and its starting text.
        m_modifiedCol = ColumnIndex
        m_modifiedRow = RowIndex
        m_modifiedVal = mskEdit.Text

        ' Under a selection marquee the editor gets a darker shade of the selection color, so
        ' it stands out from the highlighted row.
        If MarqueeStyle = SUGridMarqueeStyle.Cell OrElse MarqueeStyle = SUGridMarqueeStyle.Row OrElse MarqueeStyle = SUGridMarqueeStyle.RowAndCell Then
            mskEdit.BackColor = ControlPaint.Dark(SelectedBackColor)
            mskEdit.ForeColor = SelectedForeColor
        Else
            mskEdit.BackColor = SystemColors.Window
            mskEdit.ForeColor = SystemColors.WindowText
        End If

        If Not mskEdit.Visible Then mskEdit.Visible = True

        mskEdit.Locked = parColumn.Locked
        mskEdit.BringToFront()
        ' Focus goes to the editor last, after it is moved, shown and brought to front.
        zzzVoltaCampo(mskEdit)

    End Sub

    '
    ' zzzEnableDraw
    ' =============
    ' 0127            02/06/2008              Adição de DisableDraw() e EnableDraw()

    Private Sub zzzEnableDraw()
        m_draw = True
    End Sub

    '
    ' zzzFetchData
    ' ============
    '       0               04/09/2012          Data deixa de ser passado por referência à rotina zzzFormatColumn()
    '       0               20/05/2013          Chamadas às rotinas de evento com Reference Row restaurado após o evento
    '
    Private Sub zzzFetchData(ByVal parRow As Integer, ByVal parColumn As Short)

        ' A row past Rows is not fetched, and its buffer slot keeps its old contents.
        If parRow <= Rows Then

            Dim l_refRow As Integer
            Dim l_Column As SUGridColumn
            ' ReferenceRow is set to parRow while the fetch events run and is restored
            ' afterwards, so the caller's reference row does not change.
            l_refRow = ReferenceRow

            ' Para o ReferenceRow faça ...
            ' ============================
            ReferenceRow = parRow

            ' Leio apenas as colunas que não são tipo Image
            ' =============================================
            l_Column = Column(parColumn)

            ' Image columns are kept in m_picbuf, and every other type in m_buffer.
            If l_Column.DataType <> SUGridColumnDataType.Image Then

                ' Inicializa coluna com valor da célula
                ' -------------------------------------
                Dim l_data As String = m_buffer(zzzVisibleRowIndex(parRow), parColumn)

                ' recupera do buffer (cursor) ou coluna aso casos de coluna expression

                If DataMode = SUGridDataMode.None Then
                    ' 0261            03/04/2008              Só executa RaiseFetchCell() e RaiseFetchUnbound() quando RowCount <> 0
                    ' 0           29/08/2012                 Referência ao registro zerada antes de executar os eventos nos modos DATABOUND E UNBOUND

                    ' se a coluna é do tipo calculated então thomar conta da expression



                    If Not l_Column.ColumnType = SUGridColumnType.Calculated Then

                        ' l_data starts as the buffered value. Whatever it holds after the
                        ' event is written back to the buffer.
                        OnFetch(parRow, parColumn, l_data)
                    Else

                        Dim l_expressao As String = zzzGetExpression(parRow, l_Column.Expression)
                        ' Calculated columns never raise the fetch events; their value comes
                        ' only from the expression.
                        l_data = zzzAvaliaExpressao(l_expressao)
                    End If

                    ' tratamento de atribuicao para coluna calculated
                Else
                    ' BindData...
                    If l_Column.ColumnType = SUGridColumnType.Calculated Then
                        ' parametros da avaliacao: row, column, recordset
                        Dim l_expressao As String = zzzGetExpression(parRow, l_Column.Expression)
                        ' In bound mode the expression is evaluated against m_recordset at the
                        ' row's bookmark.
                        l_data = zzzAvaliaExpressaoEx(l_expressao, m_recordset, m_bookmarks(parRow))
                    Else
                        OnFetchUnBound(parRow, parColumn, m_bookmarks(parRow), l_data)

                    End If

                End If
                ' Joga o que foi obtido a tabela buffer
                ' -------------------------------------
                m_buffer(zzzVisibleRowIndex(parRow), parColumn) = l_data

            Else

                ' Leio apenas as colunas que são tipo Image
                ' =========================================
                Dim l_dataPicture As Image = Nothing   ' 0002222 29/09/2012          Correção para que não passe Nothing e sim a variável com o conteúdo atualizado
                ' 0260            03/04/2008              Descontinuidade no grid tipo ProeCad
                OnFetchPicture(parRow, parColumn, l_dataPicture)

                m_picbuf(zzzVisibleRowIndex(parRow), parColumn) = l_dataPicture


            End If

            ' ReferenceRow restaurado depois do evento
            ' ========================================
            ReferenceRow = l_refRow

        End If
    End Sub

    Private Function zzzFormatColumn(ByVal parValue As String, ByVal parColumn As Int16) As String

        ' zzzFormatColumn
        ' ===============
        '       0               25/11/2011          Nova funcionalidade de máscara com símbolo \ para copiar caracter
        '       0               04/09/2012          Data deixa de ser passado por referência
        '       UNKNOWN         2013                Tratamento se parValue for vazio ou espaço a mais
        '       0               13/06/2013          Troca do DATETIMEINFO pela VB6.FORMAT pois o INFO não respeita alguns formatos

        If String.IsNullOrWhiteSpace(parValue) Then
            ' A null or blank value always returns empty, without formatting.
            Return String.Empty
        Else
            Dim l_column As SUGridColumn = Column(parColumn)

            ' ====================================================================================================================
            If l_column.DoNotFormat = True Then
                ' With DoNotFormat the value is returned as given, untrimmed.
                Return parValue
            Else


                ' With a blank mask the value is returned unchanged.
                If Not String.IsNullOrWhiteSpace(l_column.Mask) Then

                    Select Case l_column.DataType

                        Case SUGridColumnDataType.Numeric

                            ' Per the comment above, values are stored internally in US form,
                            ' so a ptBR mask is converted to US form before it is applied.
                            If NumberFormat = SUGridNumberFormat.ptBR Then
                                ' Como o Grid guarda no armazenamento interno o método americano terei de trocar a máscara

                                parValue = VB6Methods.Format6(parValue, zzzConvertMaskBRtoUS(l_column.Mask))
                            Else
                                parValue = VB6Methods.Format6(parValue, l_column.Mask)

                            End If

                            ' Thousand separators are added by hand only for integer masks on
                            ' unsigned columns. zzzFormatThousand groups every character, so a
                            ' sign or decimal part would be split as well.
                            If l_column.ThousandDelimiter AndAlso Not l_column.Sign AndAlso zzzIntegerMask(l_column.Mask) Then
                                parValue = zzzFormatThousand(parValue)
                            End If

                        ' For partial-date masks such as "MM/YYYY", zzzFormatDate pads the
                        ' value to a full date before CDate6. Full "DD/MM/YYYY" and "DD/MM/YY"
                        ' masks are skipped.
                        Case SUGridColumnDataType.Date

                            ' Se a data não for válida e o formato não for DATA COMPLETA então faça uma adaptação para calcular a data de acordo com o tipo
                            If Not VB6Methods.IsDate6(parValue) AndAlso l_column.Mask <> "DD/MM/YYYY" AndAlso l_column.Mask <> "DD/MM/YY" Then
                                parValue = zzzFormatDate(parValue, l_column.Mask)

                            End If

                            ' Para o ToDate passe SEMPRE o Short Date Format
                            ' Espero que isso não cause problemas futuros
                            parValue = VB6Methods.Format6(VB6Methods.CDate6(parValue), l_column.Mask)

                        Case SUGridColumnDataType.Time
                            parValue = VB6Methods.Format6(VB6Methods.CDate6(parValue), l_column.Mask)

                        ' Any existing formatting is removed before the mask is applied, so an
                        ' already formatted value is not formatted twice.
                        Case Else

                            ' 0002547 17/03/2014          Funcionalidade de string format. Utilizamos dois sinais < ...quando < então lower, if > ...more, < ...less
                            parValue = VB6Methods.Format6(zzzRemoveFormat(parValue, l_column.Mask), l_column.Mask)

                    End Select

                End If


                Return parValue
            End If

        End If

    End Function


    '
    ' zzzFormatDate
    ' =============
    '       0               13/06/2013          Nova rotina que assegura que a data irá ao grid no formato DD/MM/YYYY
    Private Function zzzFormatDate(ByVal parDate As String, parFormat As String) As String
        Select Case parFormat
            Case "DD"
                ' Missing parts are filled with day 01, month 01 and year 2000. Because 2000
                ' is a leap year, "29" under "DD" becomes the valid "29/01/2000", and "29/02"
                ' under "DD/MM" becomes "29/02/2000".
                Return parDate & "/01/2000"

            Case "MM"
                Return "01/" & parDate & "/2000"

            Case "YY", "YYYY"
                ' Example: "2024" under "YYYY" gives "01/01/2024".
                Return "01/01/" & parDate

            Case "DD/MM"
                If InStr(parDate, "/") = 0 Then parDate = VB6Methods.Format6(parDate, "00/00")
                Return parDate & "/2000"

            Case "MM/YY"
                If InStr(parDate, "/") = 0 Then parDate = VB6Methods.Format6(parDate, "00/00")
                Return "01/" & parDate

            Case "MM/YYYY"
                If InStr(parDate, "/") = 0 Then parDate = VB6Methods.Format6(parDate, "00/0000")
                Return "01/" & parDate

            Case Else

                ' Any other mask, including full dates, returns the value unchanged.
                Return parDate
        End Select


    End Function


    '
    ' zzzFormatThousand
    ' =================
    Private Function zzzFormatThousand(ByVal parText As String) As String

        ' Formata text com o delimitador de milhar
        ' ========================================
        Dim l_text As String
        Dim l_length As Integer

        l_length = Len(parText) - 3
        l_text = parText

        If l_length > 0 Then
            l_text = Mid(parText, (l_length + 1), 3)

            ' This inserts "." every three characters counting from the right. "1234567" gives
            ' "567", then "234.567", then "1.234.567", and "1234" gives "1.234". Texts of
            ' three characters or fewer are returned as they are.
            For l_count As Integer = l_length To 1 Step -3
                If l_count > 3 Then
                    l_text = Mid(parText, l_count - 2, 3) & "." & l_text
                Else
                    l_text = Mid(parText, 1, l_count) & "." & l_text
                End If
            Next l_count

        End If

        Return l_text
    End Function

    '
    ' zzzGetExpression
    ' ================
    ' Retorna expressão na linha informada 
    ' -------------------------------------
    ' Exemplo     @C1 - @C2 * 5
    ' -------------------------------
    '2             22/03/2011            Adequação para o tipo Any
    '       0001177       27/06/2011          NumberFormat virou propriedade, não precisamos mais passar parNumberFormat para zzzFormatColumn
    '       0001196       16/07/2011          Chamada a zzzCNBRtoUS antes de obter ColumnValue de coluna Numeric
    '       0002208 01/10/2012          Remoção de parâmetro NoCurfmt
    '       0002208 01/10/2012          Leitura da célula saltando vlstext e coloca no NewText para teste com conversões numéricas
    Private Function zzzGetExpression(ByVal parRow As Integer, ByVal parExpression As String) As String

        Dim l_newExpression As String
        Dim l_itens() As String
        Dim l_itens_UBound As Integer
        Dim l_itens_curr As Integer
        Dim l_column As Int16

        l_newExpression = String.Empty

        ' Não existem @C então a nova expressão é a mesma da coluna (.Expression)
        ' =======================================================================
        If InStr(parExpression, "@C") = 0 Then
            zzzGetExpression = parExpression

        Else   ' Existem suportes de colunas e então ...
            ' Se existe texto antes da primeira @C, então a coloco em newExpression e excluo ele da expressão
            ' ===============================================================================================
            If InStr(parExpression, "@C") > 1 Then
                ' Text before the first @C is kept as the start of the new expression.
                l_newExpression = Mid$(parExpression, 1, InStr(parExpression, "@C") - 1)
                parExpression = Mid$(parExpression, InStr(parExpression, "@C"))
            End If

            ' Cada @C representará uma coluna e seu delimitador na expressão será o espaço, ficando:
            ' @C1 4 - @C2 2 * 5
            ' ---------------------
            l_itens = VB6Methods.Split6(parExpression, "@C", -1, CompareMethod.Binary)

            ' Restaura a referência e preserva a linha original
            ' -------------------------------------------------
            Dim l_refRow As Integer

            ' ReferenceRow is set to parRow before each ColumnText and ColumnDataType read,
            ' then restored at the end.
            l_refRow = ReferenceRow

            ' Splitting "@C1 - @C2 * 5" on "@C" gives {"", "1 - ", "2 * 5"}. Element 0 is
            ' always empty because any leading text was moved out above, so the loop starts at
            ' 1. Each item's column number runs up to its first space or to the end of the
            ' item. Whatever follows the space is copied back after the value, giving " v1 -
            ' v2 * 5". A reference whose digits are not numeric fails the conversion to Int16.
            l_itens_UBound = VB6ArrayMethods.UBound6(l_itens, 1)

            ' Para cada sufixo de coluna a leitura do texto origina
            ' -----------------------------------------------------
            For l_itens_curr = 1 To l_itens_UBound
                ' Se a coluna acabar numa certa posição (por ex. depois do quinto caracter aparece um espaço) faça ...
                ' =====================================================================================================
                If InStr(l_itens(l_itens_curr), " ") > 0 Then

                    ' o número da coluna deve vir antes do espaço
                    l_column = Mid(l_itens(l_itens_curr), 1, InStr(l_itens(l_itens_curr), " ") - 1)
                Else

                    ' caso Contrário a coluna acaba no final do item, e ...
                    ' ======================================================
                    l_column = Mid$(l_itens(l_itens_curr), 1, VB6Methods.Len6(l_itens(l_itens_curr)))

                End If           ' Acabamos de obter o número da coluna

                ' Certifica que referencerow será o valor passado por zzzSetLeftCol
                ReferenceRow = parRow

                ' Obtém o conteúdo da coluna sem conversões, SEM TRANSLATE... 
                Dim l_value As String = ColumnText(l_column)

                ' Para colunas numéricas...precisamos torna-las US para o cálculo
                If ColumnDataType(l_column) = SUGridColumnDataType.Numeric Then
                    ' Se não tiver sido preenchido a calculadora coloca zero
                    ' no lugar da expressão para não dar erro e travar o programa.
                    If VB6Methods.Len6(Trim(l_value)) = 0 Then
                        ' A blank numeric cell becomes "0", which keeps the expression well
                        ' formed. With C2 empty, "@C1 + @C2" gives " v1 +  0".
                        l_value = "0"
                    End If
                    ' Numeric values are converted to US number form for the evaluator. Values
                    ' of other types are inserted as they are.
                    l_value = zzzConvertNumberBRtoUS(l_value)
                End If

                l_newExpression = l_newExpression & " " & l_value

                If InStr(l_itens(l_itens_curr), " ") > 0 Then
                    ' Neste caso deve-se pegar do espaco com a coluna até o final
                    ' -------------------------------------------------------------
                    l_newExpression = l_newExpression & Mid(l_itens(l_itens_curr), InStr(l_itens(l_itens_curr), " "))
                End If

            Next l_itens_curr

            ReferenceRow = l_refRow     ' Restauramos a referência

            zzzGetExpression = l_newExpression

        End If

    End Function

    ''' <summary>
    ''' The return value is -1 when the move would go before row 1, 1 when it would pass the
    ''' last row, and 0 otherwise. On -1 and 1, parRow and parColumn are left as they were
    ''' passed.
    ''' </summary>
    Private Function zzzGetNextCell(parDirection As Short, ByRef parRow As Integer, ByRef parColumn As Short) As Short

        ' zzzGetNextCell
        ' ==============
        '       0               17/08/2009          Mudança da forma de colocar referência em hash tables de colunas ( column(idx) ) para hash table de propriedades ( column.idx )
        '       0               08/12/2011          adaptação para funcionamento do F4
        '        0001193       05/08/2011          Adição de parâmetro parDirection para que o F4 possa chamar zzzGetNextCell()
        '0255            08/02/2008              Nova opção EditAllowAddRows que habilita procura de linha/coluna para próxima célula editável ao se pressionar TAB
        '0485            23/10/2009              Tab sai da coluna ao invés de para na última do grid?

        Dim l_col As Int16
        Dim l_row As Integer

        ' Vetorizaçao tornou variável silenciosa (parameterized property) em simples (function)
        ' Portanto em vez de r utilize index
        l_row = parRow
        ' Row 0 is treated as row 1.
        If l_row = 0 Then
            l_row = 1
        End If

        ' 0                       VisibleColumn devolve o número da coluna visível
        l_col = zzzVisibleColumnIndex(parColumn)
        ' A negative visible index is clamped to 0, so a forward move starts at the first
        ' visible column.
        If l_col < 0 Then l_col = 0


        ' 0255            08/02/2008          Parte anterior da rotina trata execução nos modos DataBound e UnBound
        If Me.Editable Then


            ' Non-editable visible columns are skipped, wrapping across rows. If no visible
            ' column is editable, the search runs off the first or last row and returns -1 or
            ' 1, so it always ends.
            Do
                ' Começa no que o usuário sugeriu
                ' ===============================
                l_col = l_col + parDirection
                ' Moving left past column 1 wraps to the last visible column of the previous
                ' row, and -1 is returned above row 1.
                If (l_col = 0) Then
                    ' 0571         11/12/2009            Shift-Tab
                    l_col = m_visibleColumns.Count
                    l_row = l_row - 1
                    If (l_row = 0) Then Return -1
                ElseIf (l_col > m_visibleColumns.Count) Then
                    ' Figuras que excedem a última coluna vão para a primeira na linha seguinte
                    ' =========================================================================
                    l_col = 1
                    l_row = l_row + 1
                    ' Moving right past the last visible column wraps to column 1 of the next
                    ' row, and 1 is returned past the last row.
                    If l_row > Rows Then Return 1
                ElseIf (l_col < 0) Then
                    Return 0
                End If
            Loop While Not zzzVisibleColumn(l_col).Editable


            parRow = l_row
            ' In this branch parColumn is given the absolute column number taken from the
            ' visible position.
            parColumn = m_visibleColumns(l_col)
        Else
            ' 0           05/08/2011              adaptação para trabalhar nos dois sentidos ..tab, shift-tab
            If parDirection = 1 Then

                ' A coluna vai para direita
                ' =========================
                l_col = l_col + 1
                If l_col > m_visibleColumns.Count Then


                    '   O grid tem mais uma linha ?
                    ' ----------------------------
                    If parRow < Rows Then
                        parRow = parRow + 1
                        parColumn = m_visibleColumns(1)
                    Else

                        ' Não tem mais linhas
                        ' -------------------
                        Return 1

                    End If

                Else
                    parRow = l_row

                    parColumn = m_visibleColumns(l_col)
                End If
            Else
                l_col = l_col - 1

                If l_col > 0 Then

                    ' Se a coluna não é 1 basta pegar a seguinte
                    '--------------------------------
                    parRow = RowIndex
                    parColumn = m_visibleColumns(l_col)

                Else

                    ' Se a coluna é 1 então vamos pra primeira da linha anterior
                    ' --------------------------------------------------------
                    If RowIndex = 1 Then
                        ' se a linha é 1 e coluna é 1 não tem mais pra onde ir fica na linha dos titulos
                        ' ------------------------------------------------------------------------------
                        Return -1
                    Else
                        parRow = parRow - 1
                        parColumn = m_visibleColumns(m_visibleColumns.Count)   ' coloquei a coluna visivel mais a direita
                    End If

                End If

            End If
        End If

        Return 0

    End Function

    '
    ' zzzGetVisibleRows
    ' ===========
    '       0               26/06/2009              Ajuste para considerar titulo
    '       0               10/08/2011              Adicao da parte da continuação do if para Scrollbar=Aways
    Private Function zzzGetVisibleRows() As Short

        ' Calcula quantas linhas (descontando-se outros elementos) cabem no controle do grid
        Dim l_height As Single


        If Not String.IsNullOrEmpty(Header) Then
            l_height = m_titleHeight
        Else
            l_height = 0
        End If

        ' The title and the header row each take m_titleHeight.
        If HeaderVisible Then l_height = l_height + m_titleHeight


        l_height = (MyBase.HeightTwips - l_height)

        ' The conversion to Short rounds to the nearest whole number, with halves going to
        ' even, rather than truncating, so a partly shown row can be counted. With 2580 twips
        ' free and a line height of 300, 8.6 gives 9 rows, while 2550 (8.5) gives 8.
        Return CType(l_height / m_lineHeight, Int16)
    End Function

    '
    ' zzzHandleKey
    ' ============
    '0             07/06/2010            sempre que emitisse um doubleclick eu deslocava para a próxima célula, editable ou não
    '0525            16/02/2010            0452 - mudança do enabled para editable
    Private Sub zzzHandleKey(ByRef KeyCode As Short, Shift As Short)
        ' 0289         12/12/2008            No m_insertMode = True ignorava tab, backtab, enter e dowarming
        ' 0326            13/05/2008              Deslocamento para linhas que não cabem na tela
        ' 0473            26/10/2009              Adição de setas delimitadoras
        ' 0485            23/10/2009              Otimização do código para indentação
        ' 0525            16/02/2010              0452 - adição do método zzzeditKeydown
        ' 0555            04/03/2010              read-only não trata navegação todas as rotinas (incluíndo o parâmetro Editable agora)
        ' 0           29/08/2011              row e column passam para zzzHandleKey

        If (Rows = 0) AndAlso KeyCode <> KeyCodeConstants.vbKeyInsert Then Exit Sub
        ' With no rows, only Insert (key code 45) gets past the check above. The paging keys
        ' act only when there are more rows than fit. They move TopRow, move RowIndex only in
        ' a read-only grid, and leave KeyCode unconsumed.
        If Me.Rows > m_visibleRows Then
            'page up/down, home/end desconsideram o editable e o twolines
            Select Case KeyCode
                Case KeyCodeConstants.vbKeyPageUp
                    ' PageUp stops at 1. For example, TopRow 5 with 10 visible rows goes to 1.
                    If (TopRow - m_visibleRows > 1) Then
                        TopRow = TopRow - m_visibleRows
                    Else
                        TopRow = 1
                    End If
                    If Not Editable Then
                        RowIndex = TopRow
                    End If
                Case KeyCodeConstants.vbKeyPageDown
                    If (BottomRow + m_visibleRows <= Rows) Then
                        TopRow = TopRow + m_visibleRows
                    Else
                        ' PageDown keeps the last page full. With 25 rows and 10 visible,
                        ' TopRow never exceeds 16.
                        TopRow = Rows - m_visibleRows + 1
                    End If
                    If Not Editable Then
                        RowIndex = BottomRow
                    End If
                Case KeyCodeConstants.vbKeyHome
                    TopRow = 1
                    If Not Editable Then
                        RowIndex = 1
                    End If
                Case KeyCodeConstants.vbKeyEnd
                    TopRow = Rows - m_visibleRows + 1
                    If Not Editable Then
                        RowIndex = Rows
                    End If
            End Select

        End If

        ' Arrow, Insert and Delete navigation runs with Shift or in a read-only grid. In an
        ' editable grid it runs otherwise only when the mouse is on the selector.
        If Shift = ShiftConstants.vbShiftMask OrElse Not Editable Then


            Select Case KeyCode

                Case KeyCodeConstants.vbKeyUp
                    zzzHandleKeyUp(KeyCode)
                Case KeyCodeConstants.vbKeyDown
                    zzzHandleKeyDown(KeyCode)
                Case KeyCodeConstants.vbKeyInsert
                    zzzHandleKeyInsert(KeyCode)
                Case KeyCodeConstants.vbKeyDelete
                    ' 0           29/08/2011              Veja zzzRaiseExcluiLinha()
                    If zzzRaiseExcluiLinha() Then KeyCode = 0
                Case KeyCodeConstants.vbKeyRight
                    zzzSetNextColumn(1)
                    KeyCode = 0
                Case KeyCodeConstants.vbKeyLeft
                    zzzSetNextColumn(-1)
                    KeyCode = 0
            End Select
        Else
            ' Setting KeyCode to 0 marks the key as consumed.
            If m_mouseOnSelector Then
                ' 0473            26/10/2009              Novo
                Select Case KeyCode

                    Case KeyCodeConstants.vbKeyUp
                        zzzHandleKeyUp(KeyCode)
                    Case KeyCodeConstants.vbKeyDown
                        zzzHandleKeyDown(KeyCode)
                    Case KeyCodeConstants.vbKeyInsert
                        zzzHandleKeyInsert(KeyCode)
                    Case KeyCodeConstants.vbKeyDelete
                        ' 0           29/08/2011              Veja zzzRaiseExcluiLinha()
                        If zzzRaiseExcluiLinha() Then KeyCode = 0
                    Case KeyCodeConstants.vbKeyRight

                        ' Semântica das setas com o mouse sobre o seletor de linha:
                        ' clique na primeira coluna seta direita: seleciona a célula
                        ' seta para esquerda: zera o foco
                        ' seta para direita: seleciona a primeira célula
                        '-------------------------------------------------------------------------
                        m_mouseOnSelector = False
                        If zzzSetCurrentCell(RowIndex, m_visibleColumns(1)) Then
                            KeyCode = 0
                        End If

                End Select
            End If
        End If
    End Sub

    '
    ' zzzHandleKeyInsert
    ' ==================
    Private Sub zzzHandleKeyInsert(ByRef KeyCode As Short)
        If Me.LineInsertType = SUGridLineInsertType.[Default] Then
            ' Insert adds a row only after the current cell passes validation. If validation
            ' fails, the key is left unconsumed.
            m_validated = zzzValidateCurrentCell(False, False, False)
            If Not m_validated Then Exit Sub
            m_refreshData = True
            OnRowInsert(RowIndex)
        End If
        ' The key is consumed even when LineInsertType is not Default.
        KeyCode = 0
    End Sub

    '
    ' zzzHandleKeyDown
    ' ================
    Private Sub zzzHandleKeyDown(ByRef KeyCode As Short)

        ' On the last row Down is consumed and does nothing.
        If RowIndex < Rows Then
            ' Desce para a linha seguinte, na mesma coluna
            ' ========================================================================
            zzzVoltaCampo(txtFocusNull)
            If zzzSetCurrentCell(RowIndex + 1, ColumnIndex) Then
                KeyCode = 0
            End If
        Else
            ' Se estou na última linha
            ' ------------------------
            KeyCode = 0
        End If

    End Sub

    '
    ' zzzHandleKeyUp
    ' ==============
    Private Sub zzzHandleKeyUp(ByRef KeyCode As Short)
        ' vou para cima
        ' =============
        If RowIndex > 1 Then
            ' Focus is moved to txtFocusNull before the cell changes, so the open editor gives
            ' up focus first.
            zzzVoltaCampo(txtFocusNull)
            If zzzSetCurrentCell(RowIndex - 1, ColumnIndex) Then
                KeyCode = 0
            End If
        Else
            ' se estou na primeira linha
            ' ------------------------
            KeyCode = 0
        End If

    End Sub


    '
    ' zzzHandleVScroll
    ' ================
    '       0               26/06/2009              Cálculo TotalLines e maximumVScroll
    '0448            17/07/2009              Tratamento para quando o valor retornado pelo GetvalueLong é maior que o valor máximo do INTEGER
    Private Sub zzzHandleVScroll()

        ' With the Never setting the bar is never shown.
        If VertScrollBar = SUGridScrollBar.Never Then

            m_vertScrollBarVisible = False
            Exit Sub

        End If

        ' While the bar is already visible, only Maximum is refreshed. The bar is hidden when
        ' every row fits, unless the setting is Always.
        If m_vertScrollBarVisible Then
            ' Veja item 0448
            '---------------

            ' barra de rolagem sera usada
            ' ===========================
            If Rows > m_visibleRows Then

                ' mudou a altura do grid
                ' ===========================================
                scrVertical.Maximum = zzzMaximumVScroll()

            Else

                ' nao vai ter mais linhas invisiveis
                ' ==================================
                If Not VertScrollBar = SUGridScrollBar.Aways Then
                    m_vertScrollBarVisible = False
                End If

            End If


        Else

            ' Se não cabem todas as linhas ou a barra é sempre exibida ...
            ' ======================================
            If (Rows > m_visibleRows) OrElse (VertScrollBar = SUGridScrollBar.Aways) Then

                With scrVertical
                    ' Nem tudo cabe mais..inserir barra de rolagem
                    ' =============================================
                    If Rows > m_visibleRows Then
                        ' A LargeChange of one screen of rows makes a click in the track page
                        ' by a screen. A Minimum of 1 lines the value up with the 1-based
                        ' TopRow.
                        .LargeChange = m_visibleRows
                        .Minimum = 1
                        .Maximum = zzzMaximumVScroll()
                    Else
                        ' Esta segunda parte é para quando o scroll é ALWAYS
                        ' ===================================================
                        .LargeChange = 1
                        .Minimum = 1
                        ' Under Always, when every row fits, the range is 1 to Rows with
                        ' single steps.
                        .Maximum = Rows
                    End If
                    ' nova atribuição de valor global ...outra forma de interpretar top row
                    zzzSetVScroll()
                    ' The range is set before zzzSetVScroll assigns the value.
                    m_vertScrollBarVisible = True
                    ' BringToFront keeps the bar above the grid area.
                    .BringToFront()
                End With

            End If
        End If

    End Sub

#End Region

End Class
