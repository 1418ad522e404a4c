' Handles input and popup-menu events for a query results grid (trgConsulta). Key filters limit
' condition and quick-search values to numeric text when the chosen column is a double. Leaving
' those boxes copies the value into the condition or quick search. The column menu (panMenu)
' sorts, aligns, hides, shows and moves columns, or opens the colour palette (picCores) that
' panCor_Click then applies. The row menu (panMenuLinha) adds row bookmarks to glfBookmarks and
' jumps between them. Most actions record the change in glfPropriedades for the current query, set
' the Alterado flag kept on column 1, and enable the save-properties button.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.DateAndTime
Imports VBLibrary
Imports VBLibrary.VB6Support
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods

Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

  ''' <summary>
  ''' Works per control-array Index, and only when the field picked in the matching cmbNomeCampo
  ''' (looked up through the selected ItemData) is a double. Enter and Backspace always pass; any
  ''' other key that is not a digit or comma is swallowed by setting KeyAscii to 0.
  ''' </summary>
  Private Sub mskValor_KeyPress(ByRef Index As Short, ByRef KeyAscii As Short)
    On Error GoTo ErrorHandler
    If glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(Index).ItemData(cmbNomeCampo(Index).ListIndex)).TipoCampo = suTipoColunaConsulta.suDouble Then
      If KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.Back Then
        If InStr("0123456789,", Chr6(KeyAscii)) = 0 Then
          KeyAscii = 0
        Else
          ' At exactly 15 characters with no comma yet, only a comma is accepted:
          ' "123456789012345" rejects "6" but accepts ",".
          If Len6(mskValor(Index).Text) = 15 And KeyAscii <> 44 And InStr(mskValor(Index).Text, ",") = 0 Then
            KeyAscii = 0
          End If
        End If
      End If
      ' Rejects a second comma, so the text holds at most one decimal separator.
      If InStr(mskValor(Index).Text, ",") <> 0 AndAlso KeyAscii = 44 Then
        KeyAscii = 0
      End If
    End If
    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' Copies the value here only when focus goes to stbConsulta; mskValor_Validate calls the same
  ''' routine with no such check.
  ''' </summary>
  Private Sub mskValor_LostFocus(ByRef Index As Short)
    If zzzActiveControlIs(stbConsulta) Then
      zzzPreencheCampoCondicao(Index)
    End If
  End Sub

  Private Sub mskValor_Validate(ByRef Index As Short, ByRef Cancel As Boolean)
    Call zzzPreencheCampoCondicao(Index)
  End Sub

  ''' <summary>
  ''' Enter fires the search by setting cmdLocaliza.Value before the key is filtered. The filter
  ''' below is the same as in mskValor_KeyPress, keyed on the quick-search field combo.
  ''' </summary>
  Private Sub mskvalorPesquisaRapida_KeyPress(ByRef KeyAscii As Short) Handles mskValorPesquisaRapida.KeyPress
    On Error GoTo ErrorHandler
    If KeyAscii = System.Windows.Forms.Keys.Enter Then
      cmdLocaliza.Value = True
    End If
    If glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.ListIndex)).TipoCampo = suTipoColunaConsulta.suDouble Then
      If KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.Back Then
        If InStr("0123456789,", Chr6(KeyAscii)) = 0 Then
          KeyAscii = 0
        Else
          If Len6(mskValorPesquisaRapida.Text) = 15 And KeyAscii <> 44 And InStr(mskValorPesquisaRapida.Text, ",") = 0 Then
            KeyAscii = 0
          End If
        End If
      End If
      If InStr(mskValorPesquisaRapida.Text, ",") <> 0 AndAlso KeyAscii = 44 Then
        KeyAscii = 0
      End If
    End If
    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' As with mskValor, copies the value on focus loss only when focus goes to stbConsulta; the
  ''' Validate handler calls the same routine unconditionally.
  ''' </summary>
  Private Sub mskValorPesquisaRapida_LostFocus() Handles mskValorPesquisaRapida.LostFocus
    If zzzActiveControlIs(stbConsulta) Then
      zzzPreencheCampoPesquisaRapida()
    End If
  End Sub

  Private Sub mskValorPesquisaRapida_Validate(ByRef Cancel As Boolean) Handles mskValorPesquisaRapida.Validate
    Call zzzPreencheCampoPesquisaRapida()
  End Sub

  ''' <summary>
  ''' picCores.Tag, set by panMenu_Click cases 9 and 10, chooses between fill and font colour. The
  ''' swatch's own BackColor is the colour applied to the current grid column. When properties are
  ''' in use, the colour is also stored in OLE form for that column.
  ''' </summary>
  Private Sub panCor_Click(ByRef Index As Short)
    On Error GoTo ErrorHandler
    If picCores.Tag = "PREENCHIMENTO" Then
      trgConsulta.ColumnBackColor(CShort(trgConsulta.ColumnIndex)) = panCor(Index).BackColor
      If glfEstadoPropriedade.UtilizaPropriedade Then
        glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).CorFundo = ToOleColor6((panCor(Index).BackColor))
        glfPropriedades(glfConsultaAtual, 1).Alterado = True
        sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
      End If
    Else
      trgConsulta.ColumnForeColor(CShort(trgConsulta.ColumnIndex)) = panCor(Index).BackColor
      If glfEstadoPropriedade.UtilizaPropriedade Then
        glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).CorFonte = ToOleColor6((panCor(Index).BackColor))
        glfPropriedades(glfConsultaAtual, 1).Alterado = True
        sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
      End If
    End If
    ' Repaints the grid so the new column colour shows at once.
    Call trgConsulta.Refresh(0)
    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' Runs the column menu item Index on the current column. Indices 0 to 8 close the menu when
  ''' done; 9 and 10 leave it open beside the palette.
  ''' </summary>
  Private Sub panMenu_Click(ByRef Index As Short)
    Dim intAux As Short
    Dim rsColuna As DAORecordset
    Dim i As Short
    Dim databaseClassificacao As DAODatabase
    Dim strSQL As String = ""
    Dim strSortApresentacao As String = ""
    On Error GoTo ErrorHandler

    ' Sorting queries the shared ODBC database unless the current query holds its own database
    ' object.
    databaseClassificacao = glbDataBaseODBC
    ' Ends keyboard navigation of the menu before the action runs; -1 means no item is
    ' keyboard-selected.
    If glfMenuCorrente <> -1 Then
      Call zzzNavegacaoMenu(False)
    End If
    glfMenuCorrente = -1
    If glfConsulta(glfConsultaAtual) IsNot Nothing Then
      databaseClassificacao = glfConsulta(glfConsultaAtual)
    End If
    Select Case Index
      Case 0, 1 'classificacao por aquela coluna asc/desc
        supMouseHourglass()
        ' A disconnected query is sorted in memory on the grid field name, with " DESC" appended
        ' for Index 1, and is not queried again.
        If glfConsulta.EhConsultaDesconectada(glfConsultaAtual) Then
          Call glfConsulta.RecordsetXml(glfConsultaAtual).Ordena(trgConsulta.ColumnField(glfColunaAtual) & If(Index = 0, "", " DESC"))
          trgConsulta.RowIndex = CShort(1)
          trgConsulta.ColumnIndex = CShort(glfColunaAtual)
          Call trgConsulta.Refresh(0)
        Else
          strSQL = glfConsulta.SQL(glfConsultaAtual)
          ' Picks the ORDER BY expression. A column with a synonym sorts by the grid field.
          ' Otherwise a dotted NomeCampo that differs from the grid field wins: NomeCampo "c.nome"
          ' shown as "nome" sorts by "c.nome".
          If glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).Sinonimo <> "" Then
            strSortApresentacao = trgConsulta.ColumnField(glfColunaAtual)
          Else
            If InStr(glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).NomeCampo, ".") <> 0 And (glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).NomeCampo <> trgConsulta.ColumnField(glfColunaAtual)) Then
              strSortApresentacao = glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).NomeCampo
            Else
              strSortApresentacao = trgConsulta.ColumnField(glfColunaAtual)
            End If
          End If
          ' Only the last ORDER BY is replaced, found on the uppercased copy so any case matches.
          ' "SELECT * FROM t ORDER BY a" sorted descending on b becomes "SELECT * FROM t  ORDER BY
          ' b DESC ".
          If InStr(UCase(strSQL), "ORDER BY") > 0 Then
            strSQL = Mid(strSQL, 1, InStrRev(UCase(strSQL), "ORDER BY") - 1) & " ORDER BY " & strSortApresentacao & If(Index = 1, " DESC ", "")
          Else
            strSQL = strSQL & " ORDER BY " & strSortApresentacao & If(Index = 1, " DESC ", "")
          End If

          ' The save button is enabled only when the stored direction ("DESC" or empty) actually
          ' changes; the new direction is stored either way.
          If glfEstadoPropriedade.UtilizaPropriedade Then
            If glfPropriedades(glfConsultaAtual, glfColunaAtual).Classificacao <> If(Index = 1, "DESC", "") Then
              sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
            End If
            glfPropriedades(glfConsultaAtual, glfColunaAtual).Classificacao = If(Index = 1, "DESC", "")
          End If
          ' When the query fails, the cursor is restored and the menu hidden before leaving.
          If Not supConsultaSQL(strSQL, 0, databaseClassificacao, rsColuna) Then
            supMouseDefault()
            picMenu.Visible = False
            Exit Sub
          End If
          ' The grid is rebound only when the sorted result has rows; an empty result leaves the
          ' previous rows on screen.
          glfBookMarkCorrente = 0
          If Not rsColuna.EOF Then

            trgConsulta.Recordset = rsColuna
            trgConsulta.RowIndex = CShort(1)
            trgConsulta.ColumnIndex = CShort(glfColunaAtual)
            ' Focus is not moved while saved properties are being applied.
            If Not glfEstadoPropriedade.CarregandoPropriedade Then
              trgConsulta.SetFocus()
            End If
          End If
        End If
        supMouseDefault()
      Case 2 'alinhamento a esquerda
        ' ColumnStyle 0, 2 and 1 give left, right and centre, stored as "E", "D" and "C".
        trgConsulta.ColumnStyle(CShort(trgConsulta.ColumnIndex)) = 0
        trgConsulta.RefreshColumn = CShort(trgConsulta.ColumnIndex)
        If glfEstadoPropriedade.UtilizaPropriedade Then
          glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).Alinhamento = "E"
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
      Case 3 'alinhamento a direita
        trgConsulta.ColumnStyle(CShort(trgConsulta.ColumnIndex)) = 2
        trgConsulta.RefreshColumn = CShort(trgConsulta.ColumnIndex)
        If glfEstadoPropriedade.UtilizaPropriedade Then
          glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).Alinhamento = "D"
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
      Case 4 'alinhamento ao centro
        trgConsulta.ColumnStyle(CShort(trgConsulta.ColumnIndex)) = 1
        trgConsulta.RefreshColumn = CShort(trgConsulta.ColumnIndex)
        If glfEstadoPropriedade.UtilizaPropriedade Then
          glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).Alinhamento = "C"
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
      Case 5 'esconde a coluna
        ' Counts the visible columns after the first glfQuantidadeRetorno columns, which this
        ' count ignores. Hiding is refused when only one counted column is visible.
        intAux = 0
        For i = glfQuantidadeRetorno + 1 To trgConsulta.Columns
          If trgConsulta.ColumnVisible(i) Then
            intAux = intAux + 1
          End If
        Next
        If intAux = 1 Then
          MsgBox6("Esta operação não pode ser realizada, pois existe apenas uma coluna visível.", MsgBoxStyle.Exclamation, "Menssagem de advertência")
        Else
          If glfEstadoPropriedade.UtilizaPropriedade Then
            glfPropriedades(glfConsultaAtual, trgConsulta.ColumnIndex).ColunaVisivel = "F"
            glfPropriedades(glfConsultaAtual, 1).Alterado = True
            sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
          End If
          trgConsulta.ColumnVisible(CShort(trgConsulta.ColumnIndex)) = False
        End If
      Case 6 ' visualiza todas colunas
        ' Shows every column after the first glfQuantidadeRetorno. The query is marked changed
        ' only when properties are already loaded, so clearing during a load does not enable
        ' saving.
        For i = glfQuantidadeRetorno + 1 To trgConsulta.Columns
          trgConsulta.ColumnVisible(i) = True
          If glfEstadoPropriedade.UtilizaPropriedade Then
            If glfPropriedades(glfConsultaAtual, i).ColunaVisivel <> "" Then
              glfPropriedades(glfConsultaAtual, i).ColunaVisivel = ""
              If glfEstadoPropriedade.PropriedadeCarregada Then
                glfPropriedades(glfConsultaAtual, 1).Alterado = True
                sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
              End If
            End If
          End If
        Next
      Case 7 'movimenta coluna para esquerda
        ' Any error raised by the reorder itself is ignored; On Error GoTo 0 then turns off error
        ' trapping for the rest of the case.
        On Error Resume Next
        trgConsulta.ColumnOrder(CShort(trgConsulta.ColumnIndex)) = trgConsulta.ColumnOrder(CShort(trgConsulta.ColumnIndex)) - 1
        On Error GoTo 0
        If glfEstadoPropriedade.UtilizaPropriedade Then
          ' Clears then rewrites OrdemColunas for columns 1 to Total from the grid's current
          ' order, because one move can shift the position of other columns.
          For i = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
            glfPropriedades(glfConsultaAtual, i).OrdemColunas = ""
          Next i
          For i = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
            glfPropriedades(glfConsultaAtual, i).OrdemColunas = CStr(trgConsulta.ColumnOrder(i))
          Next i
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
      Case 8 ' movimenta coluna para direita
        On Error Resume Next
        trgConsulta.ColumnOrder(CShort(trgConsulta.ColumnIndex)) = trgConsulta.ColumnOrder(CShort(trgConsulta.ColumnIndex)) + 1
        On Error GoTo 0
        If glfEstadoPropriedade.UtilizaPropriedade Then
          For i = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
            glfPropriedades(glfConsultaAtual, i).OrdemColunas = ""
          Next i
          For i = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
            glfPropriedades(glfConsultaAtual, i).OrdemColunas = CStr(trgConsulta.ColumnOrder(i))
          Next i
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
      Case 9 'preenchimento
        ' Puts the palette to the right of the menu with their bottom edges aligned. The Tag tells
        ' panCor_Click which colour to set.
        picCores.Left = picMenu.Width + picMenu.Left
        picCores.Top = picMenu.Top + picMenu.Height - picCores.Height
        picCores.Tag = "PREENCHIMENTO"
        lblTipoCor.Caption = "Preenchimento:"
        picCores.Visible = True
        picCores.SetFocus()
      Case 10 ' cor da fonte
        picCores.Left = picMenu.Width + picMenu.Left
        picCores.Top = picMenu.Top + picMenu.Height - picCores.Height
        picCores.Tag = "CORFONTE"
        lblTipoCor.Caption = "Cor do fonte:"
        picCores.Visible = True
        picCores.SetFocus()
    End Select
    ' Items 9 and 10 keep the menu shown because the palette opens beside it.
    If Index < 9 Then
      picMenu.Visible = False
    End If
    Exit Sub
ErrorHandler:
    supMouseDefault()
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' Hover highlight for the column menu. An item that is already highlighted (white text) or
  ''' disabled is skipped. Otherwise every item is reset to grey RGB(212,208,200) and the hovered
  ''' one turns navy with white text.
  ''' </summary>
  Private Sub panMenu_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
    Dim i As Short
    On Error GoTo ErrorHandler

    If panMenu(Index).ForeColor.Equals(System.Drawing.Color.White) Then
      Exit Sub
    End If

    If Not panMenu(Index).Enabled Then
      Exit Sub
    End If
    For i = 0 To panMenu.Count - 1
      panMenu(i).BackColor = FromOleColor6((RGB(212, 208, 200)))
      panMenu(i).ForeColor = System.Drawing.Color.Black
    Next

    panMenu(Index).BackColor = FromOleColor6((RGB(0, 0, 128)))
    panMenu(Index).ForeColor = System.Drawing.Color.White
    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' glfBookmarks slot 0 is scratch; slots 1 to UBound hold marked row indices in the order they
  ''' were added. Zero in slot 0 means no match, so row 0 cannot serve as a bookmark.
  ''' </summary>
  Private Sub panMenuLinha_Click(ByRef Index As Short)
    Dim i As Short
    On Error GoTo ErrorHandler
    If glfMenuCorrente <> -1 Then
      Call zzzNavegacaoMenuLinha(False)
    End If
    glfMenuCorrente = -1
    Select Case Index
      Case 0 ' marca/ desmarca linha
        ' A row that is already marked just closes the menu, so duplicates are never appended.
        glfBookMarkCorrente = trgConsulta.RowIndex
        For i = 1 To UBound6(glfBookmarks, 1)
          If glfBookmarks(i) = glfBookMarkCorrente Then
            picMenuLinha.Visible = False
            Exit Sub
          End If
        Next

        ' Grows the array by one and puts the row in the new last slot.
        ReDim Preserve glfBookmarks(UBound6(glfBookmarks, 1) + 1)
        glfBookmarks(UBound6(glfBookmarks, 1)) = glfBookMarkCorrente
        If glfEstadoPropriedade.UtilizaPropriedade Then
          glfPropriedades(glfConsultaAtual, 1).Alterado = True
          sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = True
        End If
        ' With more than one query and properties in use, zzzIncluiMarcacao is also called.
        If glfEstadoPropriedade.UtilizaPropriedade And glfConsulta.NumeroConsultas > 1 Then
          Call zzzIncluiMarcacao()
        End If
      Case 1 'marca anter
        ' Finds the smallest bookmark greater than the current row, or falls back to the first one
        ' added. With bookmarks {5,12,3}, row 6 goes to 12 and row 13 goes to 5.
        glfBookmarks(0) = 0
        For i = 1 To UBound6(glfBookmarks, 1)
          If glfBookmarks(i) > trgConsulta.RowIndex Then
            If glfBookmarks(0) = 0 Then
              glfBookmarks(0) = glfBookmarks(i)
            ElseIf glfBookmarks(0) > glfBookmarks(i) Then
              glfBookmarks(0) = glfBookmarks(i)
            End If
          End If
        Next
        If glfBookmarks(0) > 0 Then
          trgConsulta.RowIndex = glfBookmarks(0)
        Else
          trgConsulta.RowIndex = glfBookmarks(1)
        End If
      Case 2 'marca apos
        ' Finds the largest bookmark below the current row, or falls back to the last one added.
        ' With bookmarks {5,12,3}, row 6 goes to 5 and row 2 goes to 3.
        glfBookmarks(0) = 0
        For i = 1 To UBound6(glfBookmarks, 1)
          If glfBookmarks(i) < trgConsulta.RowIndex Then
            If glfBookmarks(0) = 0 Then
              glfBookmarks(0) = glfBookmarks(i)
            ElseIf glfBookmarks(0) < glfBookmarks(i) Then
              glfBookmarks(0) = glfBookmarks(i)
            End If
          End If
        Next
        If glfBookmarks(0) > 0 Then
          trgConsulta.RowIndex = glfBookmarks(0)
        Else
          trgConsulta.RowIndex = glfBookmarks(UBound6(glfBookmarks, 1))
        End If
      Case 3 'desParc
        Call zzzLimpaMarcacoes()
    End Select
    ' Repaints the grid so the marks and the new position show, then closes the row menu.
    trgConsulta.Refresh(0)
    picMenuLinha.Visible = False

    Exit Sub
ErrorHandler:
    supMouseDefault()
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' Same hover highlight as panMenu_MouseMove, without the Enabled check.
  ''' </summary>
  Private Sub panMenuLinha_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
    Dim i As Short
    On Error GoTo ErrorHandler

    If panMenuLinha(Index).ForeColor.Equals(System.Drawing.Color.White) Then
      Exit Sub
    End If
    For i = 0 To panMenuLinha.Count - 1
      panMenuLinha(i).BackColor = FromOleColor6((RGB(212, 208, 200)))
      panMenuLinha(i).ForeColor = System.Drawing.Color.Black
    Next

    panMenuLinha(Index).BackColor = FromOleColor6((RGB(0, 0, 128)))
    panMenuLinha(Index).ForeColor = System.Drawing.Color.White

    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' Hides the palette, and the column menu too unless focus went back to a panMenu item.
  ''' </summary>
  Private Sub picCores_LostFocus() Handles picCores.LostFocus
    picCores.Visible = False
    If ActiveControl6.Name <> "panMenu" Then
      picMenu.Visible = False
    End If
  End Sub


  ''' <summary>
  ''' Keeps the menu open when focus lands on item 9 or 10, found by comparing the active control's
  ''' default value with their captions, so the palette can open beside it.
  ''' </summary>
  Private Sub picMenu_LostFocus() Handles picMenu.LostFocus
    On Error GoTo ErrorHandler
    If ActiveControl6.Name = "panMenu" Then
      If ActiveControl6 = panMenu(9).Caption Or ActiveControl6 = panMenu(10).Caption Then
        Exit Sub
      End If
    End If

    picMenu.Visible = False
    Exit Sub
ErrorHandler:
    If supTrataErro(Err, "") Then
      System.Diagnostics.Debugger.Break()
    End If
  End Sub

  ''' <summary>
  ''' The row menu closes whenever it loses focus.
  ''' </summary>
  Private Sub picMenuLinha_LostFocus() Handles picMenuLinha.LostFocus
    picMenuLinha.Visible = False
  End Sub

End Class
