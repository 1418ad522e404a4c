' Manages the condition list and quick search of a database query form, along with its load and
' resize behaviour. The conditions are kept in the glfCondicoes array from index 1 upward. Up to
' 10 of them appear at once in indexed rows, and the window starts at glfLinhaTopo, so row Index
' shows entry glfLinhaTopo + Index - 1. The buttons reorder, add and remove entries, keep the
' first entry's grouping at suNenhum, and call zzzAtualizaCondicoes after changing the array.
' Form_Load records base sizes in control Tags, and Form_Resize reads them back to stretch
' controls.
Imports System.Math
Imports System.Data.OleDb
Imports System.IO.StringReader
Imports VBLibrary
Imports Pdf.pdfWriter
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Xml.Serialization
Imports System.Windows.Forms.DataVisualization.Charting
Imports OfficeOpenXml


Partial Class frmConsultaBancoDados
  Inherits PrilaLio.SUForm

  '--- Controles
  '--- =========
#Region "Designer do Windows Form" 'Não retire ou modifique ==============================================================================
#End Region

#Region "Controles (eventos)"

  ''' <summary>
  ''' Swaps the current condition with the one above it, field by field, through a temporary record.
  ''' Index 1 is the top, so the handler does nothing there.
  ''' </summary>
  Private Sub cmdAcima_Click() Handles cmdAcima.Click
   Dim uRegistro As typCondicao
   Try
    If glfLinhaAtual > 1 Then
     ' The first condition must carry no grouping. When entry 2 moves up to become entry 1, it
     ' takes suNenhum instead of its own grouping.
     uRegistro.Agrupamento = If(glfLinhaAtual = 2, suAgrupamento.suNenhum, glfCondicoes(glfLinhaAtual).Agrupamento)
     uRegistro.Condicao = glfCondicoes(glfLinhaAtual).Condicao
     uRegistro.NomeCampo = glfCondicoes(glfLinhaAtual).NomeCampo
     uRegistro.ParentesesAntes = glfCondicoes(glfLinhaAtual).ParentesesAntes
     uRegistro.ParentesesDepois = glfCondicoes(glfLinhaAtual).ParentesesDepois
     uRegistro.Valor = glfCondicoes(glfLinhaAtual).Valor
     uRegistro.Descricao = glfCondicoes(glfLinhaAtual).Descricao
     '------------------
     glfCondicoes(glfLinhaAtual).Agrupamento = If(glfLinhaAtual = 2, suAgrupamento.suE, glfCondicoes(glfLinhaAtual - 1).Agrupamento)
     glfCondicoes(glfLinhaAtual).Condicao = glfCondicoes(glfLinhaAtual - 1).Condicao
     glfCondicoes(glfLinhaAtual).NomeCampo = glfCondicoes(glfLinhaAtual - 1).NomeCampo
     glfCondicoes(glfLinhaAtual).ParentesesAntes = glfCondicoes(glfLinhaAtual - 1).ParentesesAntes
     glfCondicoes(glfLinhaAtual).ParentesesDepois = glfCondicoes(glfLinhaAtual - 1).ParentesesDepois
     glfCondicoes(glfLinhaAtual).Valor = glfCondicoes(glfLinhaAtual - 1).Valor
     glfCondicoes(glfLinhaAtual).Descricao = glfCondicoes(glfLinhaAtual - 1).Descricao
     '------------------
     glfCondicoes(glfLinhaAtual - 1).Agrupamento = uRegistro.Agrupamento
     glfCondicoes(glfLinhaAtual - 1).Condicao = uRegistro.Condicao
     glfCondicoes(glfLinhaAtual - 1).NomeCampo = uRegistro.NomeCampo
     glfCondicoes(glfLinhaAtual - 1).ParentesesAntes = uRegistro.ParentesesAntes
     glfCondicoes(glfLinhaAtual - 1).ParentesesDepois = uRegistro.ParentesesDepois
     glfCondicoes(glfLinhaAtual - 1).Valor = uRegistro.Valor
     glfCondicoes(glfLinhaAtual - 1).Descricao = uRegistro.Descricao
     '------------------
     vsbLinhas.Value -= 1
     zzzAtualizaCondicoes()
    End If
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub

  ''' <summary>
  ''' Appends a default condition, grows the array by one, and moves the scrollbar onto the new last
  ''' entry.
  ''' </summary>
  Private Sub cmdInclui_Click() Handles cmdInclui.Click
   Try
    ReDim Preserve glfCondicoes(0 To VB6ArrayMethods.UBound6(glfCondicoes, 1) + 1)
    ' A new upper bound of 1 means this is the first condition, so it gets no grouping. Every
    ' later one defaults to E (suE).
    If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 1 Then
     glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Agrupamento = suAgrupamento.suNenhum
    Else
     glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Agrupamento = suAgrupamento.suE
    End If
    glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Condicao = suCondicao.suIgual
    ' The default field is the first item of the row 1 field combo. Its ItemData(0) is the column
    ' index into the current query's columns.
    glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).NomeCampo = glfConsulta.Colunas(glfConsultaAtual).Item(cmbNomeCampo(1).ItemData(0)).NomeCampo
    glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Descricao = cmbNomeCampo(1).List(0)
    glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).ParentesesAntes = 0
    glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).ParentesesDepois = 0
    ' The starting value follows the column type: 0 for numeric and GUID columns, today's date for
    ' dates, and an empty string for text. Any other type assigns no value.
    Select Case glfConsulta.Colunas(glfConsultaAtual).Item(cmbNomeCampo(1).ItemData(0)).TipoCampo
     Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suCurrency, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suDouble, suTipoColunaConsulta.suGUID
      glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Valor = 0
     Case suTipoColunaConsulta.suDate
      glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Valor = Today
     Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
      glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)).Valor = ""
    End Select
    vsbLinhas.Enabled = True
    vsbLinhas.Max = VB6ArrayMethods.UBound6(glfCondicoes, 1)
    vsbLinhas.Value = VB6ArrayMethods.UBound6(glfCondicoes, 1)
    zzzAtualizaCondicoes()
    ' The edit buttons are enabled only on the step from zero to one condition. Later additions
    ' find them already enabled.
    If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 1 Then
     cmdRemove.Enabled = True
     cmdAcima.Enabled = True
     cmdAbaixo.Enabled = True
    End If
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub

#End Region

#Region "Menu"
  ''' <summary>
  ''' Quick search that selects and focuses the first grid row, from row 1 down, whose cell in the
  ''' chosen column matches the typed value.
  ''' </summary>
  Private Sub cmdLocaliza_Click() Handles cmdLocaliza.Click
   Dim intLinha As Integer
   Dim intNumeroTabela As Short
   Try
    ' An empty entry or "0" counts as no search term, so focus goes back to the input box.
    If mskValorPesquisaRapida.Text = "" Or mskValorPesquisaRapida.Text = "0" Then
     mskValorPesquisaRapida.SetFocus()
     Exit Sub
    End If
    'Descobre qual tabela buscar a informação
    For intLinha = 1 To trgConsulta.Columns
     If trgConsulta.ColumnName(intLinha) = cmbNomeCampoPesquisaRapida.List(cmbNomeCampoPesquisaRapida.ListIndex) Then
      intNumeroTabela = intLinha
      Exit For
     End If
    Next
    Select Case glfConsulta.Colunas(glfConsultaAtual).Item(cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.ListIndex)).TipoCampo
     ' Numeric, date and GUID columns need the cell text to equal the typed text exactly.
     Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suCurrency, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suDouble, suTipoColunaConsulta.suDate, suTipoColunaConsulta.suGUID
      For intLinha = 1 To trgConsulta.Rows
       trgConsulta.ReferenceRow = intLinha
       If trgConsulta.ColumnText(intNumeroTabela) = mskValorPesquisaRapida.Text Then
        trgConsulta.RowIndex = intLinha
        trgConsulta.SetFocus()
        Exit Sub
       End If
      Next
     Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
      If chkInteriorPalavras.Value Then 'Localiza qualquer trecho do termo pesquisado
       For intLinha = 1 To trgConsulta.Rows
        trgConsulta.ReferenceRow = intLinha
        ' Substring search. CompareMethod.Text makes it case-insensitive, so "CAX" matches
        ' "abacaxi".
        If InStr(1, trgConsulta.ColumnText(intNumeroTabela), mskValorPesquisaRapida.Text, Microsoft.VisualBasic.CompareMethod.Text) > 0 Then
         trgConsulta.RowIndex = intLinha
         trgConsulta.SetFocus()
         Exit Sub
        End If
       Next
      Else 'Localiza somente o que começa com o termo pesquisado
       For intLinha = 1 To trgConsulta.Rows
        trgConsulta.ReferenceRow = intLinha
        ' Prefix search. It takes as many leading characters of the cell as the search term has,
        ' then compares them ignoring case. For example, "ab" against "Abacaxi" compares "Ab" with
        ' "ab", StrComp returns 0, and the row is selected.
        If StrComp(Strings.Left(trgConsulta.ColumnText(intNumeroTabela), VB6Methods.Len6(mskValorPesquisaRapida.Text)), mskValorPesquisaRapida.Text, Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
         trgConsulta.RowIndex = intLinha
         trgConsulta.SetFocus()
         Exit Sub
        End If
       Next
      End If
    End Select
    ' Reached only when no row matched, because each match exits the sub. The grid's reference row
    ' then returns to 1.
    VB6Methods.MsgBox6("Não foi encontrada nenhuma ocorrência para o valor especificado.", vbInformation + vbOKOnly, "Mensagem informativa")
    mskValorPesquisaRapida.SetFocus()
    trgConsulta.ReferenceRow = 1
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub

#End Region

#Region "Outros"
  ''' <summary>
  ''' Deletes the current condition by shifting every later entry down one slot, then shrinking the
  ''' array by one.
  ''' </summary>
  Private Sub cmdRemove_Click() Handles cmdRemove.Click
   Dim intLinha As Short
   '--------------
   Try
    For intLinha = glfLinhaAtual + 1 To VB6ArrayMethods.UBound6(glfCondicoes, 1)
     ' Whatever lands at index 1 loses its grouping, so the new first condition keeps suNenhum.
     glfCondicoes(intLinha - 1).Agrupamento = If(intLinha - 1 = 1, suAgrupamento.suNenhum, glfCondicoes(intLinha).Agrupamento)
     glfCondicoes(intLinha - 1).Condicao = glfCondicoes(intLinha).Condicao
     glfCondicoes(intLinha - 1).NomeCampo = glfCondicoes(intLinha).NomeCampo
     glfCondicoes(intLinha - 1).ParentesesAntes = glfCondicoes(intLinha).ParentesesAntes
     glfCondicoes(intLinha - 1).ParentesesDepois = glfCondicoes(intLinha).ParentesesDepois
     glfCondicoes(intLinha - 1).Valor = glfCondicoes(intLinha).Valor
     glfCondicoes(intLinha - 1).Descricao = glfCondicoes(intLinha).Descricao
    Next
    ReDim Preserve glfCondicoes(0 To VB6ArrayMethods.UBound6(glfCondicoes, 1) - 1)
    ' With no conditions left, the move and remove buttons are disabled, and the scrollbar is
    ' reset to 0 and disabled.
    If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 Then
     cmdRemove.Enabled = False
     cmdAcima.Enabled = False
     cmdAbaixo.Enabled = False
    End If
    vsbLinhas.Max = VB6ArrayMethods.UBound6(glfCondicoes, 1)
    If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 Then
     vsbLinhas.Value = 0
     vsbLinhas.Enabled = False
    End If
    ' Keeps the 10-row window full near the end of a long list. For example, with 15 entries left
    ' and the top at 6, fewer than 10 lie below the top, so both the top and the current position
    ' move up by one.
    If VB6ArrayMethods.UBound6(glfCondicoes, 1) - glfLinhaTopo < 10 And VB6ArrayMethods.UBound6(glfCondicoes, 1) > 10 Then
     glfLinhaAtual -= 1
     glfLinhaTopo -= 1
    End If
    zzzAtualizaCondicoes()
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub
#End Region


#Region "Controles (eventos)"

  ''' <summary>
  ''' Clicking the form, or any of the label-like controls below, hides both pop-up menu panels.
  ''' </summary>
  Private Sub Form_Click() Handles Me.Click
   picMenu.Visible = False
   picMenuLinha.Visible = False
  End Sub
  Private Sub Form_Load() Handles MyBase.Load
   Try
    supAtribuiIcone(Me)
    ' The designed height and width become the fixed height and minimum width that Form_Resize
    ' enforces.
    glfFormHeight = Me.Height
    glfFormWidth = Me.Width
    ReDim glfBookmarks(0)
    '--- Configura tags dos controles redimensionáveis - atenção para a ordem das configurações
    '--- ------------------------------------------------------------------------------------
    cmbConsultas.Tag = cmbConsultas.Width
    stbConsulta.Tag = stbConsulta.Width
    trgConsulta.Tag = trgConsulta.Width
    panButtons.Tag = panButtons.Width
    vsbLinhas.Tag = vsbLinhas.Left
    lblParentesesDepoisCabecalho.Tag = lblParentesesDepoisCabecalho.Left
    lblParentesesDepois(1).Tag = lblParentesesDepois(1).Left
    mskValor(1).Tag = mskValor(1).Width
    lblFundo(1).Tag = lblFundo(1).Width
    Dim Y As Short
    '--- Redimensiona a largura do form
    '--- ------------------------------
    If glfConsulta.LarguraJanelaConsulta > 0 Then Me.Width = glfConsulta.LarguraJanelaConsulta
    sbbButtonBar.ButtonVisible("Imprime") = True
    sbbButtonBar.ButtonVisible("Exporta para XML") = False
    sbbButtonBar.ButtonVisible("Exporta para PDF") = False
    ' Fills the grouping and operator combos of all 10 visible condition rows. The order of items
    ' fixes each option's list index.
    For Y = 1 To 10
     cmbAgrupamento.Item(Y).AddItem(" ", -1)
     cmbAgrupamento.Item(Y).AddItem("E", -1)
     cmbAgrupamento.Item(Y).AddItem("Ou", -1)
    Next
    For Y = 1 To 10
     'Incluí itens na combobox de condições
     cmbCondicao.Item(Y).AddItem("=", -1)
     cmbCondicao.Item(Y).AddItem("<>", -1)
     cmbCondicao.Item(Y).AddItem("<", -1)
     cmbCondicao.Item(Y).AddItem(">", -1)
     cmbCondicao.Item(Y).AddItem("<=", -1)
     cmbCondicao.Item(Y).AddItem(">=", -1)
     cmbCondicao.Item(Y).AddItem("*abc", -1)
     cmbCondicao.Item(Y).AddItem("abc*", -1)
     cmbCondicao.Item(Y).AddItem("*abc*", -1)
    Next
    ' With more than one query, a selector is shown above the tab control. The tab control moves
    ' down 405 and the form grows by 405, and glfFormHeight is raised too so Form_Resize keeps the
    ' taller height.
    If glfConsulta.NumeroConsultas > 1 Then
     'Monta uma lista das consultas programadas para este form e joga na combobox
     For Y = 1 To glfConsulta.NumeroConsultas
      cmbConsultas.AddItem(glfConsulta.TituloConsulta(Y), -1)
     Next
     lblSelecioneConsulta.Top = sbbButtonBar.Height + 60
     lblSelecioneConsulta.Visible = True
     cmbConsultas.Top = sbbButtonBar.Height + 30
     cmbConsultas.Visible = True
     stbConsulta.Top += 405
     glfFormHeight = Me.Height + 405
     Me.Height = glfFormHeight
    Else
     cmbConsultas.AddItem(glfConsulta.TituloConsulta(1), -1)
    End If
    cmbConsultas.ListIndex = 0
    'Centraliza o Form
    sbbButtonBar.CenterForm()
    ' When the query returned no records and is not marked extensive, the message is shown. The
    ' form is then moved off screen and an Escape keystroke is sent.
    If lblNrRegistros.Caption = "0 registro" And Not glfConsulta.ConsultaExtensa(1) And stbConsulta.Tab = 0 Then
     If Trim(glfConsulta.MensagemSemRegistros(1)) = "" Then glfConsulta.MensagemSemRegistros(1) = "Não há dados a serem consultados."
     supSMsgBox(glfConsulta.MensagemSemRegistros(1), vbExclamation + vbOKOnly)
     Me.Top = 70000
     My.Computer.Keyboard.SendKeys("{ESC}")
    End If
    ' Disconnected queries hide tabs 1 and 2.
    If glfConsulta.EhConsultaDesconectada(glfConsultaAtual) Then
     stbConsulta.TabVisible(1) = False
     stbConsulta.TabVisible(2) = False
    End If
    If glfConsulta.CodigoConsulta > 0 Then
     glfEstadoPropriedade.UtilizaPropriedade = zzzCarregaPropriedades()
    End If
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub
  'Setup do form qdo ele é redimensionado ============================================================================================
  Private Sub Form_Resize() Handles Me.Resize
   Dim intTab As Short
   Try
    ' Height is locked to glfFormHeight. Restoring it raises Resize again, so this pass stops and
    ' the next pass handles width.
    If Me.Height <> glfFormHeight Then
     Me.Height = glfFormHeight
     Exit Sub
    End If
    ' The width cannot drop below either the designed width or the query's configured window
    ' width.
    If Me.Width < glfFormWidth Then
     Me.Width = glfFormWidth
    End If
    If glfConsulta.LarguraJanelaConsulta > 0 Then
     If Me.Width < glfConsulta.LarguraJanelaConsulta Then
      Me.Width = glfConsulta.LarguraJanelaConsulta
     End If
    End If
    ' Each stretchable control gets its base size plus the extra form width. For example, a form
    ' designed at 9000 and now 10500 gives a grid Tag of 8000 a width of 9500.
    cmbConsultas.Width = cmbConsultas.Tag + (Me.Width - glfFormWidth)
    stbConsulta.Width = stbConsulta.Tag + (Me.Width - glfFormWidth)
    trgConsulta.Width = trgConsulta.Tag + (Me.Width - glfFormWidth)
    panButtons.Width = panButtons.Tag + (Me.Width - glfFormWidth)
    vsbLinhas.Left = vsbLinhas.Tag + (Me.Width - glfFormWidth)
    ' All 10 condition rows use row 1's stored base, because only row 1's Tag was set in
    ' Form_Load.
    For intTab = 1 To 10
     lblParentesesDepois.Item(intTab).Left = lblParentesesDepois(1).Tag + (Me.Width - glfFormWidth)
     mskValor.Item(intTab).Width = mskValor(1).Tag + (Me.Width - glfFormWidth)
     lblFundo.Item(intTab).Width = lblFundo(1).Tag + (Me.Width - glfFormWidth)
    Next intTab
   Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
   End Try
  End Sub

#End Region
  Private Sub imgTipoCampo_Click(ByRef Index As Short)
   ' Maps the clicked visible row to its condition entry by moving the scrollbar. With the top at
   ' 5, row 3 gives entry 7.
   vsbLinhas.Value = glfLinhaTopo + Index - 1
   cmbAgrupamento(Index).SetFocus()
  End Sub

  Private Sub imgTipoCampoPesquisaRapida_Click() Handles imgTipoCampoPesquisaRapida.Click
   picMenu.Visible = False
   picMenuLinha.Visible = False
  End Sub

  Private Sub lblColuna_Click() Handles lblColuna.Click
   picMenu.Visible = False
   picMenuLinha.Visible = False
  End Sub

  Private Sub lblFundo_Click(ByRef Index As Short)
   vsbLinhas.Value = glfLinhaTopo + Index - 1
   cmbAgrupamento(Index).SetFocus()
  End Sub

  Private Sub lblParentesesAntes_Click(ByRef Index As Short)
   vsbLinhas.Value = glfLinhaTopo + Index - 1
   ' Toggles the opening parenthesis. The entry at glfLinhaAtual stores 1 while the label shows
   ' "(" and 0 otherwise.
   lblParentesesAntes.Item(Index).Caption = If(lblParentesesAntes.Item(Index).Caption = "(", "", "(")
   glfCondicoes(glfLinhaAtual).ParentesesAntes = If(lblParentesesAntes.Item(Index).Caption <> "(", 0, 1)
   cmbAgrupamento(Index).SetFocus()
  End Sub

  Private Sub lblParentesesDepois_Click(ByRef Index As Short)
   vsbLinhas.Value = glfLinhaTopo + Index - 1
   ' Same toggle for the closing parenthesis: 1 while ")" is shown and 0 when it is blank.
   lblParentesesDepois.Item(Index).Caption = If(lblParentesesDepois.Item(Index).Caption = ")", "", ")")
   glfCondicoes(glfLinhaAtual).ParentesesDepois = If(lblParentesesDepois.Item(Index).Caption <> ")", 0, 1)
   cmbAgrupamento(Index).SetFocus()
  End Sub

  Private Sub lblSelecioneConsulta_Click() Handles lblSelecioneConsulta.Click
   picMenu.Visible = False
   picMenuLinha.Visible = False
  End Sub

  Private Sub lblValor_Click() Handles lblValor.Click
   picMenu.Visible = False
   picMenuLinha.Visible = False
  End Sub

  Private Sub mskValor_GotFocus(ByRef Index As Short)
   ' Focusing a value box switches to tab 1 and moves the scrollbar to that row's condition.
   stbConsulta.Tab = 1
   vsbLinhas.Value = glfLinhaTopo + Index - 1
  End Sub

End Class
