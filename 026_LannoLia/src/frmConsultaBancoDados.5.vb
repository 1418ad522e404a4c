Option Explicit On


Imports PrilaLio.SUTypes

Imports VBLibrary
Imports VBLibrary.DAOWorkspace_Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Support
Imports VBLibrary.VB6Constants
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Types

Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

    ' DECLARAÇĂO DE VARIÁVEIS PRIVADAS


    ' DECLARAÇĂO DOS CONTROLES


    ' procedimentos EVENTO da barra de botőes padrăo
    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' DESCRIÇĂO:
        ' Esta rotina trata, de modo customizado, os botőes incluídos
        ' pelo programador na barra de botőes padrăo.
        ' EXTERNAL ACCESS: Public Contexto Form

        Dim blnExportado As Boolean

        ' Tratamento da exceçăo de erros
        Try

            ' Arma a rotina para receber cliques do botăo direito e reapresentaçăo
            Enabled = False
            ' Grid drawing and form input stay off while the button's work runs. Both the normal
            ' path and the Catch turn them back on, so any new exit from this Try must do the
            ' same.
            trgConsulta.Draw = False

            ' Any event text not listed below falls to Case Else and redisplays the query. The
            ' column menu's sort items rely on this when they pass "Reapresenta".
            Select Case parEvento

                ' Processamento dos botőes de exportaçăo de dados
                Case "Exporta para Microsoft Excel" : blnExportado = zzzExportaParaXLS()
                Case "Exporta para CSV" : blnExportado = zzzExportaParaCSV()
                Case "Exporta para XML" : blnExportado = zzzExportaParaXML()
                Case "Exporta para Texto" : blnExportado = zzzExportaParaTXT()
                Case "Exporta para PDF" : blnExportado = zzzExportaParaPDF()
                Case "Exporta para HTML" : blnExportado = zzzExportaParaHTML()

                ' Processamento dos botőes que exigem OpenOffice.org
                Case "Exporta para Microsoft Word" : blnExportado = zzzExportaParaDOC()
                Case "Exporta para LibreOffice Writer" : blnExportado = zzzExportaParaSXW()
                Case "Exporta para LibreOffice Calc" : blnExportado = zzzExportaParaSXC()

                ' Processamento dos botőes de propriedades das consultas
                Case "Grava as propriedades da consulta" : zzzGravaPropriedades()
                Case "Exclui as propriedades da consulta" : zzzExcluiPropriedades()

                ' Processamento do botăo de reapresentaçăo
                Case Else : zzzReapresenta()

            End Select

            ' Emite uma mensagem se a funçăo de exportaçăo foi executada com sucesso
            If blnExportado = True Then
                ' Only the export branches set blnExportado, so the property buttons and redisplay
                ' never show this message.
                glbGenericas.EmiteMensagem("Exportação concluída com sucesso.", MsgBoxStyle.Information)
            End If

            ' Desarma a rotina que recebe cliques do botăo direito
            trgConsulta.Draw = True
            Enabled = True
            supMouseDefault()

            ' Tratamento da exceçăo de erros
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop

            ' Desarma a rotina que recebe cliques do botăo direita
            trgConsulta.Draw = True
            ' This repeats the normal path's restore so the form is not left disabled and undrawn
            ' after an error.
            Enabled = True
            supMouseDefault()
        End Try
    End Sub


    ' PROCEDIMENTO EVENTO da consulta
    Private Sub trgConsulta_ClickOnPoint(Row As Integer, Col As Short, Botao As Short, ByRef Cancel As Boolean) Handles trgConsulta.ClickOnPoint
        ' DESCRIÇĂO:
        ' Esta rotina trata os cliques do botăo direito em um determinado ponto da tabela.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        Dim blnPermiteAgrupar As Boolean
        Dim i As Short
        Dim objBancoDados As DAODatabase
        Dim objRecordset As DAORecordset
        ' GetCursorPos fills this in screen pixels. Every use below converts it to twips and
        ' subtracts the form's Top or Left before placing a menu.
        Dim udtCursor As POINTAPI

        ' Tratamento da exceçăo de erros
        Try

            ' Inicializaçăo de variáveis locais
            objBancoDados = glbDataBaseODBC

            ' Muda de coluna conforme a coluna do ponto clicado
            glfColunaAtual = Col

            ' The cursor is read before the button test, but only the right-click branch uses it.
            ' The clicked column is already stored in glfColunaAtual for every click.
            GetCursorPos(udtCursor)

            ' Processamento dos cliques do botăo direito
            If Botao = 2 Then

                ' Se năo existir linhas, sai sem processar.
                If trgConsulta.Rows = 0 Then Exit Sub

                ' Posiciona a linha para ficar mais agradável.
                If trgConsulta.RowIndex = 0 Then trgConsulta.RowIndex = 1

                ' Decide se comanda o aparecimento do Menu para columnas ou linhas.
                ' Testa se o Click foi do mouse em cima de uma columna.
                If Row = 0 And Col > 0 Then

                    ' Inicialmente desmarca todas as opçőes
                    For i = 0 To 8

                        ' Pela miudeza destas duas instruçőes recomendo deixar como está pois é mais veloz, por enquanto.
                        panMenu(i).BackColor = FromOleColor6(RGB(212, 208, 200))
                        panMenu(i).ForeColor = Color.Black

                    Next

                    ' Coloque esta coluna com foco.
                    trgConsulta.ColumnIndex = Col

                    ' Reconfigura a posiçăo vertical do Menu das Colunas.
                    picMenu.Top = ScaleY(udtCursor.y, vbPixels, vbTwips) - Me.Top - trgConsulta.CellRectHeight - 60

                    ' Verifique se o Menu cabe na horizontal da tela.
                    If (ScaleX(udtCursor.x, vbPixels, vbTwips) - Me.Left - 60 + picMenu.Width > trgConsulta.Width) Then
                        ' Năo cabe.
                        picMenu.Left = trgConsulta.Left + trgConsulta.Width - picMenu.Width - 60

                    Else
                        ' Cabe, apresente no valor original.
                        picMenu.Left = ScaleX(udtCursor.x, vbPixels, vbTwips) - Me.Left - 60

                    End If

                    ' Libere o Menu para aparecer.
                    picMenu.Visible = True

                    ' Verifica o tipo da columna.
                    If trgConsulta.ColumnType(Col) = SUGridColumnType.suLogico Then
                        ' Logical columns never allow grouping, and numeric columns are excluded
                        ' on the next line. Only other types can enable the first two column-menu
                        ' items.
                        blnPermiteAgrupar = False
                    Else
                        blnPermiteAgrupar = trgConsulta.ColumnType(Col) <> SUGridColumnType.suNumerico
                        ' A disconnected query skips the database lookup, so its text or memo
                        ' columns keep the permission given by their grid type.
                        If Not glfConsulta.EhConsultaDesconectada(glfConsultaAtual) Then
                            If glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).TipoCampo = suTipoColunaConsulta.suText Or glfConsulta.Colunas(glfConsultaAtual)(glfColunaAtual).TipoCampo = suTipoColunaConsulta.suMemo Then
                                ' Precauçăo caso a consulta esteja desconectada OU tenha parâmetro
                                If Not glfConsulta(glfConsultaAtual) Is Nothing Then
                                    ' The query's own database is used when it has one; otherwise
                                    ' the global ODBC database set at the start is used.
                                    objBancoDados = glfConsulta(glfConsultaAtual)
                                End If
                                ' The full query SQL is opened only to read one field's database
                                ' type. If it cannot be opened, the handler leaves before the menu
                                ' items' Enabled state is set below.
                                If Not supConsultaSQL(glfConsulta.SQL(glfConsultaAtual), 0, objBancoDados, objRecordset) Then Exit Sub
                                ' The field's database type can exclude a column from grouping
                                ' even when its query metadata says text.
                                If objRecordset(trgConsulta.ColumnField(Col)).Type = dbMemo Then blnPermiteAgrupar = False
                                ' This recordset is opened and closed only on this text or memo
                                ' path.
                                objRecordset.Close()
                            End If
                        End If
                    End If

                    ' Ative o controle do Agrupamento SOMENTE para Colunas SEM AGRUPAMENTO (Undo Total) ou MAXIMO/MINIMO/CONTADO
                    ' para Colunas de tipo NUMERICO.
                    panMenu(0).Enabled = blnPermiteAgrupar
                    ' Items 0 and 1 share one flag and are always enabled or disabled together.
                    panMenu(1).Enabled = blnPermiteAgrupar

                    ' Verifique se a ordenaçăo esta na coluna exata
                    panMenu(7).Enabled = Not (trgConsulta.ColumnOrder(glfQuantidadeRetorno) + 1 = trgConsulta.ColumnOrder(Col))

                    ' Verifique se a ordenaçăo esta na coluna exata
                    panMenu(8).Enabled = Not (trgConsulta.Columns - glfQuantidadeRetorno = trgConsulta.ColumnOrder(Col))

                    ' Coloque o Menu no primeiro item
                    picMenu.SetFocus()

                Else
                    ' Decide se comanda o aparecimento do Menu para linhas.

                    ' Inicialmente desmarca todas as opçőes
                    For i = 0 To CShort(panMenuLinha.Count - 1)

                        ' The row menu is reset to the same neutral colours as the column menu.
                        ' This loop covers every item present, while the column menu loop is fixed
                        ' at items 0 to 8.
                        panMenuLinha(i).BackColor = FromOleColor6(RGB(212, 208, 200))
                        panMenuLinha(i).ForeColor = Color.Black

                    Next

                    ' Acerte as columnas e linhas correntes.
                    trgConsulta.RowIndex = Row
                    ' The clicked cell becomes the grid's current row and column before the menu
                    ' shows, so row-menu actions apply to it.
                    trgConsulta.ColumnIndex = CInt(Col)

                    ' Reconfigura a posiçăo vertical do Menu das Linhas.
                    If (ScaleY(udtCursor.y, vbPixels, vbTwips) - Me.Top - trgConsulta.CellRectHeight - 60 > trgConsulta.Top + sbbButtonBar.Height + trgConsulta.Height - picMenuLinha.Height) Then
                        ' This clamp keeps the menu's bottom edge from passing the grid's bottom,
                        ' counting the button bar height. Example: grid Top 500, bar 400, grid
                        ' Height 5000, menu Height 1200 gives Top 4700.
                        picMenuLinha.Top = trgConsulta.Top + sbbButtonBar.Height + trgConsulta.Height - picMenuLinha.Height
                    Else
                        ' The menu opens about one cell height plus 60 twips above the pointer, in
                        ' form coordinates.
                        picMenuLinha.Top = ScaleY(udtCursor.y, vbPixels, vbTwips) - Me.Top - trgConsulta.CellRectHeight - 60
                    End If


                    ' Verifique se o Menu de Linhas cabe na horizontal da tela.
                    If (ScaleX(udtCursor.x, vbPixels, vbTwips) - Me.Left + picMenuLinha.Width - 60 > trgConsulta.Width) Then
                        ' Năo cabe.
                        picMenuLinha.Left = trgConsulta.Left + trgConsulta.Width - picMenuLinha.Width

                    Else
                        ' Cabe, apresente no valor original.
                        picMenuLinha.Left = ScaleX(udtCursor.x, vbPixels, vbTwips) - Me.Left - 60

                    End If

                    ' Atualizar apropriadamente o acesso aos itens de menu
                    ' Verifica se exite alguma linha selecionada para desmarcar e inverter a seleçăo.
                    panMenuLinha(1).Enabled = UBound6(glfBookmarks, 1) > 0

                    ' Verifica se exite alguma linha selecionada para inverter a seleçăo.
                    panMenuLinha(2).Enabled = UBound6(glfBookmarks, 1) > 0

                    ' Verifica se exite alguma linha selecionada para remover a seleçăo.
                    panMenuLinha(3).Enabled = UBound6(glfBookmarks, 1) > 0

                    ' Libere o Menu para aparecer.
                    picMenuLinha.Visible = True

                    ' Coloque o Menu no primeiro item
                    picMenuLinha.SetFocus()

                End If  ' FINALIZA o processamento para posicionar o menu e suas opçőes.

            End If  ' Se năo foi click do botăo direito năo faça nada.

            ' Tratamento da exceçăo de erros
        Catch objException As Exception

            ' Activate the global error handler
            If supTrataErro(Err(), "") Then Stop

        End Try

    End Sub

    ' PROCEDIMENTO EVENTO da consulta
    Private Sub trgConsulta_DblClick() Handles trgConsulta.DblClick
        ' DESCRIÇĂO:
        ' Esta rotina trata um duplo click do mouse em uma determinada linha da tabela da consulta.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        ' Declaraçăo de variáveis
        Dim i As Short
        Dim parJ As Short
        Dim strComparacao As String

        ' Tratamento da exceçăo de erros
        Try

            ' Inicializaçăo de variaveis locais
            strComparacao = ""

            ' Adiciona os contents de cada coluna retornavel na coleçăo
            For i = 1 To CShort(glfConsulta.Colunas(glfConsultaAtual).Total)

                ' Testa se o campo deve retornar valor
                If CBool(glfConsulta.Colunas(glfConsultaAtual)(i).Retorno) Then

                    ' Every grid column is compared for each returnable query column. Values are
                    ' added in query-column order, and one query column adds a value for each grid
                    ' column that matches.
                    For parJ = 1 To CShort(trgConsulta.Columns)

                        ' Coloque o nome do campo na comparaçăo.
                        strComparacao = glfConsulta.Colunas(glfConsultaAtual)(i).NomeCampo
                        ' Eliminando o nome da tabela.
                        If InStr(strComparacao, ".") <> 0 Then
                            ' Only the text up to the first dot is removed. Example:
                            ' "clientes.nome" becomes "nome", and "a.b.c" becomes "b.c".
                            strComparacao = Mid(strComparacao, InStr(strComparacao, ".") + 1)
                        End If

                        ' Existe vantagem em adicionar na coleçăo neste momento somente as colunas com retorno?
                        ' Atualmente ele adiciona todas as columnas retornáveis e, se for o caso, deixar todas as colunas
                        ' com retorno.
                        If trgConsulta.ColumnField(parJ) = "" Then
                            ' Neste caso năo existe a clausula AS.
                            ' Neste caso o campo do banco é trazido da query.
                            If StrComp(trgConsulta.ColumnField(parJ), strComparacao, vbTextCompare) = 0 Then
                                glfConsulta.ValoresRetorno.Add(trgConsulta.ColumnText(parJ))
                            End If

                        Else
                            ' Neste caso existe a clausula AS

                            ' Trata-se da clausula AS sinônimo?
                            If StrComp(trgConsulta.ColumnField(parJ), glfConsulta.Colunas(glfConsultaAtual)(i).Sinonimo, vbTextCompare) = 0 Then
                                ' The column alias is tried first. Only when it differs is the
                                ' bare field name compared below.
                                glfConsulta.ValoresRetorno.Add(trgConsulta.ColumnText(parJ))


                            Else
                                ' A condiçăo foi SELECT tabela.campo AS campo nome, todos da mesma tabela.
                                ' Neste caso o nome do campo está no sinônimo.
                                If StrComp(trgConsulta.ColumnField(parJ), strComparacao, vbTextCompare) = 0 Then
                                    glfConsulta.ValoresRetorno.Add(trgConsulta.ColumnText(parJ))

                                End If

                            End If

                        End If

                    Next

                End If

            Next

            ' Descarrega a janela de consultas
            Unload6(Me)

            ' Tratamento da exceçăo de erros
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    ' procedimentos EVENTO da consulta
    Private Sub trgConsulta_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgConsulta.Fetch
        ' DESCRIÇĂO:
        ' Esta rotina busca o conteúdo de um determinado campo especificado por sua
        ' linha ou coluna de apresentaçăo.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        Dim objRecordset As Object

        ' Cell text always comes from RecordsetXml(1). When that is Nothing or the column has no
        ' field name, Value is left as the grid passed it in.
        objRecordset = glfConsulta.RecordsetXml(1)

        If Not objRecordset Is Nothing Then
            ' The recordset is positioned on each fetch, so Row must be a row number the XML
            ' recordset accepts.
            If trgConsulta.ColumnField(Col) <> "" Then
                ' Posiciona o recordset xml conforme a linha requisitada.
                objRecordset.Posiciona(Row)

                ' Traz o conteúdo de célula.
                Value = objRecordset(trgConsulta.ColumnField(Col))
            End If
        End If
    End Sub

    ' procedimentos EVENTO da consulta
    Private Sub trgConsulta_FetchAttributes(Status As SUGridCellStatusFlags, Split As Short, Row As Integer, Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle) Handles trgConsulta.FetchAttributes
        ' DESCRIÇĂO:
        ' Carrega a matriz com cor para cada linha selecionada.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        Dim i As Short

        Try

            ' Inicializaçăo de colours para a matriz.
            For i = 1 To CShort(UBound6(glfBookmarks, 1))
                ' Selected rows are matched from index 1 upward, and index 0 is never read. This
                ' scan runs for every cell drawn, so its cost grows with the number of selected
                ' rows.
                If glfBookmarks(i) = Row Then
                    ' Selected rows get this background. Other rows keep the colour the grid
                    ' passed in.
                    BgColor = &H80000010
                End If
            Next i

            ' Error handler
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    ' procedimento EVENTO do controle da consulta
    Private Sub trgConsulta_GotFocus() Handles trgConsulta.GotFocus
        ' DESCRIÇĂO:
        ' Seleciona a aba de apresentaçăo da consulta.
        ' EXTERNAL ACCESS: Public Contexto Form UserControls

        ' Selecione a aba da consulta.
        stbConsulta.Tab = 0

    End Sub

    ' PROCEDIMENTO EVENTO do Menu da consulta
    Private Sub trgConsulta_ItemMenuClick(ItemMenu As Short) Handles trgConsulta.ItemMenuClick
        ' DESCRIÇĂO:
        ' Trata a seleçăo de uma opçăo do Menu.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        Dim intColuna As Short

        Try

            Select Case ItemMenu

                ' Cases 0 to 2 always align the header and the cell contents together, then
                ' redraw.
                Case 0
                    ' Alinha a esquerda o conteúdo da célula atual
                    ' Alinha o título da coluna atual
                    trgConsulta.ColumnHeaderAlign(glfColunaAtual) = suLeftAlignment

                    ' Alinha o conteúdo da coluna atual
                    trgConsulta.ColumnAlign(glfColunaAtual) = suLeftAlignment

                    ' Reapresenta o trGrid
                    trgConsulta.Refresh(0)

                Case 1
                    ' Alinha o conteúdo da célula atual

                    ' Alinha o título da coluna atual
                    trgConsulta.ColumnHeaderAlign(glfColunaAtual) = suCenterAlignment

                    ' Alinha o conteúdo da coluna atual
                    trgConsulta.ColumnAlign(glfColunaAtual) = suCenterAlignment

                    ' Reapresenta o trGrid
                    trgConsulta.Refresh(0)

                Case 2
                    ' Alinha o conteúdo da célula atual

                    ' Alinha o título da coluna atual
                    trgConsulta.ColumnHeaderAlign(glfColunaAtual) = suRightAlignment

                    ' Alinha o conteúdo da coluna atual
                    trgConsulta.ColumnAlign(glfColunaAtual) = suRightAlignment

                    ' Reapresenta o trGrid
                    trgConsulta.Refresh(0)

                ' A hidden column stays hidden until case 4 shows all columns again.
                Case 3
                    ' Encontra a coluna corrente e esconde-a
                    trgConsulta.ColumnVisible(glfColunaAtual) = False

                Case 4
                    ' Mostra todas as colunas
                    For intColuna = 1 To CShort(trgConsulta.Columns)
                        trgConsulta.ColumnVisible(intColuna) = True
                    Next

                ' ColumnOrder is a 1-based display position. Moving left stops at 1, and moving
                ' right stops at Columns in case 6.
                Case 5
                    ' Move a coluna atual para a esquerda.
                    If trgConsulta.ColumnOrder(glfColunaAtual) > 1 Then

                        ' Posiciona a coluna dentro das demais.
                        trgConsulta.ColumnOrder(glfColunaAtual) = trgConsulta.ColumnOrder(glfColunaAtual) - 1

                        ' Reapresenta o trGrid
                        trgConsulta.Refresh(0)
                    End If

                Case 6
                    ' Move a coluna para a direita.
                    If trgConsulta.ColumnOrder(glfColunaAtual) < trgConsulta.Columns Then

                        ' Posiciona a columna conforme o movimento.
                        trgConsulta.ColumnOrder(glfColunaAtual) = trgConsulta.ColumnOrder(glfColunaAtual) + 1

                        ' Reapresenta o trGrid
                        trgConsulta.Refresh(0)

                    End If

                ' Assigning OrderBySQL replaces any earlier sort, so only one sort column is
                ' active at a time. The field name from the grid is placed in the clause as it is.
                Case 7
                    ' Ordena a partir de uma coluna ascendete.
                    glfConsulta.OrderBySQL(glfConsultaAtual) = "ORDER BY " & trgConsulta.ColumnField(glfColunaAtual) & " ASC"

                    ' Reapresenta o trGrid
                    sbbButtonBar_OutrosEventos("Reapresenta")

                Case 8
                    ' Ordena a partir de uma coluna descendente.
                    glfConsulta.OrderBySQL(glfConsultaAtual) = "ORDER BY " & trgConsulta.ColumnField(glfColunaAtual) & " DESC"

                    ' Reapresenta o trGrid
                    sbbButtonBar_OutrosEventos("Reapresenta")

            End Select

            ' Tratamento da exceçăo de erros
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    ' PROCEDIMENTO EVENTO da consulta
    Private Sub trgConsulta_keyPress(ByRef KeyAscii As Short) Handles trgConsulta.KeyPress
        ' DESCRIÇĂO:
        ' Esta rotina trata um ENTER do teclado em um determinado campo da tabela da consulta.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        ' Testa se é ENTER e SIMULA o duplo click do mouse
        If KeyAscii = vbKeyReturn Then
            ' Enter does exactly what a double-click does. It collects return values and unloads
            ' the form.
            trgConsulta_DblClick()
        End If

    End Sub

    ' procedimentos EVENTO da consulta
    Private Sub txtComandoSQL_GotFocus() Handles txtComandoSQL.GotFocus
        ' DESCRIÇĂO:
        ' Seleciona a aba onde estă o comando SQL.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        stbConsulta.Tab = CShort(2)
    End Sub

    ' procedimentos EVENTO da consulta
    Private Sub txtLocalizacaoBancoDados_GotFocus() Handles txtLocalizacaoBancoDados.GotFocus
        ' DESCRIÇĂO:
        ' Seleciona a aba onde estă a localizaçăo do banco de dados.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        stbConsulta.Tab = CShort(2)
    End Sub

    ' PROCEDIMENTOS EVENTO da rolagem vertical
    Private Sub vsbLinhas_Change() Handles vsbLinhas.Change
        ' DESCRIÇĂO:
        ' Trata a alteraçăo do valor da barra de rolagem vertical.
        ' EXTERNAL ACCESS: Public Contexto Form UserControl

        zzzAtualizaCondicoes()
    End Sub


    ' FUNÇĂO INTERNA para testar o foco corrente
    Private Function zzzActiveControlIs(parControl As Object) As Boolean
        ' DESCRIÇĂO:
        ' Esta funçăo verifica se o controle possui o foco.

        Return ActiveControl6 Is parControl
    End Function

    ' FUNÇĂO INTERNA para recuperar o tipo SQL de todas as colunas do grid
    Private Function zzzAlteraTipoColunas(parBancoDados As DAODatabase) As Boolean
        ' DESCRIÇĂO:
        ' Corrige o TIPO DE DADO SQL de todas as colunas do grid.

        Dim objRecordset As DAORecordset
        Dim objCampo As ConsultaBDColuna

        ' Executa uma consulta SQL
        If Not supConsultaSQL(Replace(glfConsulta.SQL(glfConsultaAtual), "SELECT", "SELECT TOP 1", , 1), 0, parBancoDados, objRecordset) Then
            ' The query ran with only its first "SELECT" turned into "SELECT TOP 1", using the
            ' default binary comparison. Example: "SELECT a FROM t" becomes "SELECT TOP 1 a FROM
            ' t". If it fails, no column type is changed.
            zzzAlteraTipoColunas = False
        Else

            ' Leitura dos campos das tabelas e dos join's
            For Each objCampo In glfConsulta.Colunas(glfConsultaAtual)

                ' Corrige o tipo de dado.
                glfConsulta.AtualizaTipoColuna(objCampo, objRecordset)

            Next

            ' Libera o recordset
            objRecordset.Close()

            ' Informe que o opbjeto foi bem sucedido.
            zzzAlteraTipoColunas = True

        End If

    End Function


    ' FUNÇĂO INTERNA para atualizar as condições
    Private Sub zzzApresentaCondicoes()
        ' DESCRIÇĂO:
        ' Esta funçăo atualiza as condiçőes para a apresentaçăo.

        Dim i As Short
        ' glfLinhaAtual is reused as the loop cursor below. It is restored at the end, so callers
        ' see it unchanged.
        Dim intLinhaOriginal As Short

        ' Tratamento da exceçăo de erros
        Try

            ' Guarda a origem do campo para retotno da funçăo
            intLinhaOriginal = glfLinhaAtual

            ' Varre as linhas de definiçőes das Condicoes
            For i = 1 To CShort(If(UBound6(glfCondicoes, 1) < 10, UBound6(glfCondicoes, 1), 10))

                ' Avançando nas condiçőes da seleçăo
                glfLinhaAtual = CShort((glfLinhaTopo + i) - 1)
                ' At most 10 conditions are shown, in control rows 1 to 10 starting at
                ' glfLinhaTopo. An index past the last condition repeats the last one. Example: 12
                ' conditions, top 5, row 10 gives 14, clamped to 12.
                If glfLinhaAtual > UBound6(glfCondicoes, 1) Then glfLinhaAtual = CShort(UBound6(glfCondicoes, 1))

                ' Mostre os dados do critério de seleçăo.

                ' Agrupamento
                cmbAgrupamento(i).ListIndex = CInt(glfCondicoes(glfLinhaAtual).Agrupamento)

                ' Início do parenteses
                lblParentesesAntes(i).Caption = If(glfCondicoes(glfLinhaAtual).ParentesesAntes = 0, "", "(")

                ' Envia Nome do Campo
                cmbNomeCampo(i).Text = If(glfCondicoes(glfLinhaAtual).Descricao = "", glfCondicoes(glfLinhaAtual).NomeCampo, glfCondicoes(glfLinhaAtual).Descricao)

                ' Condicao para pesquisa
                cmbCondicao(i).ListIndex = CInt(glfCondicoes(glfLinhaAtual).Condicao - 1)

                ' Carrega corretamente o tipo da figura.
                Call zzzPoeFiguraTipoCampo(i)

                ' valor a pesquisar
                mskValor(i).Text = CStr(glfCondicoes(glfLinhaAtual).Valor)

                ' Final do parenteses
                lblParentesesDepois(i).Caption = If(glfCondicoes(glfLinhaAtual).ParentesesDepois = 0, "", ")")

                ' Garanta a visibilidade de cada uma das linhas.
                cmbAgrupamento(i).Visible = True
                ' Every used row always shows all eight of its controls, even if an earlier call
                ' hid them.
                lblParentesesAntes(i).Visible = True
                cmbNomeCampo(i).Visible = True
                cmbCondicao(i).Visible = True
                imgTipoCampo(i).Visible = True
                mskValor(i).Visible = True
                lblParentesesDepois(i).Visible = True
                lblFundo(i).Visible = True

            Next

            ' Coloca como invisíveis as linhas adicionais.
            If UBound6(glfCondicoes, 1) < 10 Then

                ' Rows past the condition count are hidden. Example: 3 conditions hide rows 4 to
                ' 10, and 0 conditions hide all ten.
                For i = CShort(UBound6(glfCondicoes, 1) + 1) To 10

                    ' Controles de apresentaçăo dos elementos da consulta
                    cmbAgrupamento(i).Visible = False
                    lblParentesesAntes(i).Visible = False
                    cmbNomeCampo(i).Visible = False
                    cmbCondicao(i).Visible = False
                    imgTipoCampo(i).Visible = False
                    mskValor(i).Visible = False
                    lblParentesesDepois(i).Visible = False
                    lblFundo(i).Visible = False

                Next

            End If

            ' Retorna a linha corrente
            glfLinhaAtual = intLinhaOriginal

            ' Reapresente o botăo corrente
            If UBound6(glfCondicoes, 1) > 0 Then

                ' Reposiciona o botăo selecionado
                zzzPosicionaLinhaBotao()

            End If

            ' Error handler
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    ' FUNÇĂO INTERNA para atualizar as condições
    Private Sub zzzAtualizaCondicoes()
        ' DESCRIÇĂO:
        ' Esta funçăo atualiza as condiçőes para a apresentaçăo a partir do VScrollBar.

        ' Tratamento da exceçăo de erros
        Try

            ' Desarme o botăo selecionado
            zzzDesativaLinhaBotao()

            ' With no conditions the current line is 1 whatever the scroll bar holds.
            glfLinhaAtual = CShort(If(UBound6(glfCondicoes, 1) <> 0, vsbLinhas.Value, 1))

            ' Testa se necessita uma rolagem da tela de condiçőes
            If UBound6(glfCondicoes, 1) <= 10 Then
                ' Năo, todas as condiçőes cabem na tela.
                glfLinhaTopo = 1
            Else
                ' Sim, precisa rolar o resultado.
                If glfLinhaTopo > glfLinhaAtual Then
                    ' When scrolling up above the window, the current condition becomes the first
                    ' visible row.
                    glfLinhaTopo = glfLinhaAtual

                ElseIf glfLinhaAtual < glfLinhaTopo Or glfLinhaAtual > (glfLinhaTopo + 9) Then
                    ' When scrolling down past the window, the current condition becomes the tenth
                    ' visible row. Example: top 1 and current 12 give top 3, showing conditions 3
                    ' to 12.
                    glfLinhaTopo = glfLinhaAtual - 9
                End If

            End If

            ' Apresente a nova tela de condiçőes
            zzzApresentaCondicoes()

            ' The scroll bar is shown only when its Max is not 0.
            vsbLinhas.Visible = vsbLinhas.Max <> 0

            ' Reposicione na linha corrente
            If Visible And vsbLinhas.Visible Then
                ' Focus moves to the value box only when it is not already in this row's combo
                ' boxes or the query list. This way a selection being made there is not taken
                ' away.
                If Not zzzActiveControlIs(cmbAgrupamento(glfLinhaAtual - glfLinhaTopo + 1)) And _
                    Not zzzActiveControlIs(cmbNomeCampo(glfLinhaAtual - glfLinhaTopo + 1)) And _
                    Not zzzActiveControlIs(cmbCondicao(glfLinhaAtual - glfLinhaTopo + 1)) And _
                    Not zzzActiveControlIs(cmbConsultas) Then

                    ' The current condition's visible row is glfLinhaAtual - glfLinhaTopo + 1,
                    ' which runs from 1 to 10.
                    If glfLinhaAtual <> vsbLinhas.Max Or vsbLinhas.Max < 10 Then
                        mskValor(glfLinhaAtual - glfLinhaTopo + 1).SetFocus()
                    Else
                        ' When the current condition is the last one and Max is 10 or more, it
                        ' sits in the tenth visible row.
                        mskValor(10).SetFocus()
                    End If
                End If
            End If

            ' Tratamento da exceçăo de erros
        Catch objException As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    ' FUNÇĂO INTERNA para carregar o OpenOffice
    Private Function zzzCarregaOpenOffice(ByRef parOpenOffice As tyfOpenOffice_Private) As Boolean
        ' DESCRIÇĂO:
        ' Carrega o OpenOffice.org

        On Error Resume Next

        ' Inicializa o Service Manager do OpenOffice.org
        parOpenOffice.ServiceManager = VB6Methods.CreateObject6("com.sun.star.ServiceManager", "")

        ' Cria Core_Reflection à partir do Service Manager
        parOpenOffice.CoreReflection = parOpenOffice.ServiceManager.CreateInstance("com.sun.star.reflection.CoreReflection")

        ' Cria o Desktop à partir do Service Manager
        parOpenOffice.Desktop = parOpenOffice.ServiceManager.CreateInstance("com.sun.star.frame.Desktop")

        ' Teste se o OpenOffice.org foi inicializado com sucesso
        If Err().Number Then
            ' With Resume Next, a failed step lets the later creation calls still run. Err is
            ' checked once after all three, and any error among them shows this message and
            ' returns False.
            glbGenericas.EmiteMensagem("O OpenOffice não está instalado no computador ou a sua instalação está corrompida.", MsgBoxStyle.Exclamation)
            Return False
        End If

        ' Retorno de sucesso na inicializaçăo do OpenOffice.org
        zzzCarregaOpenOffice = True

    End Function


End Class
