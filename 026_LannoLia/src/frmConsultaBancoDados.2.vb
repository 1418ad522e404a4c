' Event handlers for a modal query window. MostraJanela puts the caller's query object in
' glfConsulta for as long as the modal Show lasts, and every handler here reads it. Choosing a
' query in cmbConsultas copies that query's stored conditions into glfCondicoes, which is 1-based
' with element 0 unused. It then either stops on the conditions tab or runs the query into
' trgConsulta and fills the timing, count and connection fields. The per-row combo handlers check
' the user's choice against the column type and write it into glfCondicoes at glfLinhaAtual; their
' GotFocus handlers first set vsbLinhas from glfLinhaTopo and the control index.
Option Strict Off
Option Explicit On

Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm
	
	'Guarda o bookmark corrente
	
	'Guarda os bookmarks (Registros Marcados)
	
	'Monitora se as condições correntes estão sendo carregadas
	
	'Guarda as condições da consulta atual
	
	'Guarda qual consulta está sendo manipulada
	
	'(Des)Marca as linhas para apresentar as propriedades
	
	'Monitora se a execução é interna
	
	'Guarda a consulta ao banco de dados

	'Guarda qual é a linha corrente
	
	'Guarda qual é a linha do topo
	
	'Guarda o estado de (des)marcação das linhas
	
	'Guarda as propriedades da consulta ao banco de dados
	
    Friend Sub MostraJanela(ByVal parConsulta As clsConsultaBancoDados)
        ' The query object is kept only while the window is open: it is set before the modal Show
        ' and cleared once Show returns, so handlers must not run outside that span.
        glfConsulta = parConsulta
        ' Style 1 shows the form modally, so this call returns only after the form has closed.
        MyBase.Show(1, Nothing)
        glfConsulta = Nothing
    End Sub

    ''' <summary>
    ''' Callers set this before showing the form; the value is only stored in glfExecucaoInterna.
    ''' </summary>
    Public WriteOnly Property ExecucaoInterna() As Boolean
        Set(ByVal Value As Boolean)
            glfExecucaoInterna = Value
        End Set
    End Property

    ''' <summary>
    ''' The first condition row must have no grouping (ListIndex 0), and every later row must have
    ''' one. For example, row 1 set to index 2 is put back to 0, and row 3 set to index 0 becomes 1.
    ''' The corrected index is what gets stored.
    ''' </summary>
    Private Sub cmbAgrupamento_Click(ByRef Index As Short)
        Try
            If glfLinhaAtual = 1 And cmbAgrupamento(Index).ListIndex > 0 Then
                VBLibrary.VB6Methods.MsgBox6("Não se pode ter nenhum agrupamento na primeira condição.", MsgBoxStyle.Exclamation, Nothing)
                cmbAgrupamento(Index).ListIndex = 0
            ElseIf glfLinhaAtual > 1 And cmbAgrupamento(Index).ListIndex = 0 Then
                VBLibrary.VB6Methods.MsgBox6("É obrigatória a existência de um agrupamento nesta condição.", MsgBoxStyle.Exclamation, Nothing)
                cmbAgrupamento(Index).ListIndex = 1
            End If
            glfCondicoes(glfLinhaAtual).Agrupamento = cmbAgrupamento(Index).ListIndex
        Catch ex As Exception
            ' Errors go to supTrataErro, and execution stops in the debugger only when it returns
            ' True.
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub cmbAgrupamento_GotFocus(ByRef Index As Short)
        ' Focusing a grouping combo brings the conditions tab forward.
        stbConsulta.Tab = 1
        ' Index counts visible rows from 1, so with glfLinhaTopo = 5 the control with Index 3 sets
        ' the scrollbar to 7.
        vsbLinhas.Value = glfLinhaTopo + Index - 1
        modGenericas.supMouseDefault()
    End Sub

    ''' <summary>
    ''' Condition list entries above index 5 are allowed only for text or memo columns, and memo
    ''' columns accept only those entries. A wrong choice is reset to 0 for non-text columns and to
    ''' 8 for memo columns.
    ''' </summary>
    Private Sub cmbCondicao_Click(ByRef Index As Short)
        Try
            Dim TipoColuna As suTipoColunaConsulta
            ' The column type is looked up in the current query's column collection, keyed by the
            ' row's NomeCampo.
            TipoColuna = glfConsulta.Colunas(glfConsultaAtual)(glfCondicoes(glfLinhaAtual).NomeCampo).TipoCampo
            If Not (TipoColuna = suTipoColunaConsulta.suText) And Not (TipoColuna = suTipoColunaConsulta.suMemo) And cmbCondicao(Index).ListIndex > 5 Then
                VBLibrary.VB6Methods.MsgBox6("Somente colunas alfanuméricas podem utilizar este tipo de condição.", MsgBoxStyle.Exclamation, Nothing)
                cmbCondicao(Index).ListIndex = 0
            ElseIf TipoColuna = suTipoColunaConsulta.suMemo And cmbCondicao(Index).ListIndex < 6 Then
                VBLibrary.VB6Methods.MsgBox6("O tipo da coluna no banco de dados não permite utilizar este tipo de condição.", MsgBoxStyle.Exclamation, Nothing)
                cmbCondicao(Index).ListIndex = 8
            End If
            ' The stored Condicao is 1-based, so list index 8 is saved as 9.
            glfCondicoes(glfLinhaAtual).Condicao = cmbCondicao(Index).ListIndex + 1
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub cmbCondicao_GotFocus(ByRef Index As Short)
        vsbLinhas.Value = glfLinhaTopo + Index - 1
        modGenericas.supMouseDefault()
    End Sub

    Private Sub cmbConsultas_Click() Handles cmbConsultas.Click
        Dim I As Short
        Dim dbsConsulta As VBLibrary.DAODatabase
        Dim blnMudouConsulta As Boolean
        Dim varTempo As Object
        Dim intInicioSenha As Integer
        Dim intFimSenha As Integer
        Try
            ' The global ODBC database is the default. It is replaced by the query's own
            ' connection when the query is connected and has one.
            dbsConsulta = modSUSQL.glbDataBaseODBC
            ' ListIndex -1 means nothing is selected, so nothing happens.
            If cmbConsultas.ListIndex < 0 Then
                Exit Sub
            End If
            If Not glfConsulta.EhConsultaDesconectada(glfConsultaAtual) AndAlso glfConsulta(glfConsultaAtual) IsNot Nothing Then
                dbsConsulta = glfConsulta(glfConsultaAtual)
            End If
            ' Start time, used later to show how long the query took.
            varTempo = Now
            ' The combo is 0-based and glfConsultaAtual is 1-based (ListIndex 2 means query 3).
            ' Conditions are reloaded only when the selected query actually changes.
            If glfConsultaAtual <> cmbConsultas.ListIndex + 1 Then
                blnMudouConsulta = True
                glfConsultaAtual = cmbConsultas.ListIndex + 1
                If Not glfConsulta.EhConsultaDesconectada(glfConsultaAtual) AndAlso glfConsulta(glfConsultaAtual) IsNot Nothing Then
                    dbsConsulta = glfConsulta(glfConsultaAtual)
                End If
                MyBase.Caption = glfConsulta.TituloConsulta(glfConsultaAtual)
                ' When properties are loaded and in use, the condition array and the scrollbar are
                ' emptied before they are rebuilt.
                If glfEstadoPropriedade.PropriedadeCarregada And glfEstadoPropriedade.UtilizaPropriedade Then
                    ReDim glfCondicoes(0)
                    vsbLinhas.Max = 0
                    vsbLinhas.Value = 0
                End If
                ' The array is sized to Total so that indices 1 to Total hold the conditions. When
                ' Total is 0 the copy loop does not run.
                ReDim glfCondicoes(glfConsulta.Condicoes(glfConsultaAtual).Total)
                For I = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1)
                    With glfCondicoes(I)
                        .Agrupamento = glfConsulta.Condicoes(glfConsultaAtual)(I).Agrupamento
                        .Condicao = glfConsulta.Condicoes(glfConsultaAtual)(I).Condicao
                        ' The description comes from the column definition, not from the stored
                        ' condition.
                        .Descricao = glfConsulta.Colunas(glfConsultaAtual)(glfConsulta.Condicoes(glfConsultaAtual)(I).NomeCampo).Descricao
                        .NomeCampo = glfConsulta.Condicoes(glfConsultaAtual)(I).NomeCampo
                        .ParentesesAntes = glfConsulta.Condicoes(glfConsultaAtual)(I).NumeroParentesesAntes
                        .ParentesesDepois = glfConsulta.Condicoes(glfConsultaAtual)(I).NumeroParentesesDepois
                        .Valor = glfConsulta.Condicoes(glfConsultaAtual)(I).Valor
                    End With
                Next
            End If
            ' A connected, extensive query is not run on a switch. Its columns are retyped, the
            ' fields are built and the conditions tab is shown. If zzzAlteraTipoColunas returns
            ' False, nothing further happens.
            If Not glfConsulta.EhConsultaDesconectada(glfConsultaAtual) And glfConsulta.ConsultaExtensa(glfConsultaAtual) And blnMudouConsulta Then
                If Not zzzAlteraTipoColunas(dbsConsulta) Then
                    Exit Sub
                End If
                zzzMontaCampos()
                stbConsulta.Tab = 1
                modGenericas.supMouseDefault()
                Exit Sub
            End If
            ' Otherwise the results tab is shown first.
            stbConsulta.Tab = 0
            ' A connected, non-extensive query that has stored conditions also stops at the
            ' conditions tab, with the grid cleared. Re-selecting the same query skips both
            ' branches and runs it.
            If Not glfConsulta.EhConsultaDesconectada(glfConsultaAtual) And Not glfConsulta.ConsultaExtensa(glfConsultaAtual) And glfConsulta.Condicoes(glfConsultaAtual).Total > 0 And blnMudouConsulta Then
                If Not zzzAlteraTipoColunas(dbsConsulta) Then
                    Exit Sub
                End If
                zzzMontaCampos()
                stbConsulta.Tab = 1
                trgConsulta.Clear()
                modGenericas.supMouseDefault()
                Exit Sub
            End If
            ' ExecutaConsulta fills trgConsulta. If it fails, the labels below keep their old
            ' values.
            If Not glfConsulta.ExecutaConsulta(glfConsultaAtual, trgConsulta) Then
                Exit Sub
            End If
            ' Elapsed time in whole seconds.
            varTempo = VBLibrary.VB6VariantMethods.DateDiff6("s", varTempo, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            If blnMudouConsulta Then
                zzzMontaCampos()
            End If
            ' For example, 3725 s gives 3725\3600 = 1 h, (3725-3600)\60 = 2 min and 3725 Mod 60 =
            ' 5 s, shown as "1 h 2 min 5 s".
            lblTempoGeracao.Caption = varTempo \ 3600 & " h " & (varTempo - (varTempo \ 3600) * 3600) \ 60 & " min " & varTempo Mod 60 & " s"
            ' Counts of 0 or 1 use the singular word.
            lblNrRegistros.Caption = CStr(glfConsulta.NumeroRegistros(glfConsultaAtual)) & If(glfConsulta.NumeroRegistros(glfConsultaAtual) > 1, " registros", " registro")
            lblPlataforma.Caption = "Microsoft SQL Server"
            ' The connection string is shown without its PWD= entry. Text comparison makes the
            ' search case-insensitive. The text before PWD= is kept and joined to whatever follows
            ' the next ";", so "DSN=x;PWD=y;UID=z" shows as "DSN=x;UID=z". With no ";" after it,
            ' everything from PWD= on is dropped.
            intInicioSenha = InStr(1, dbsConsulta.Connect, "PWD=", CompareMethod.Text)
            If intInicioSenha > 0 Then
                intFimSenha = InStr(intInicioSenha, dbsConsulta.Connect, ";", CompareMethod.Text)
                txtLocalizacaoBancoDados.Text = Strings.Left(dbsConsulta.Connect, intInicioSenha - 1) & If(intFimSenha > 0, Mid(dbsConsulta.Connect, intFimSenha + 1), "")
            Else
                txtLocalizacaoBancoDados.Text = dbsConsulta.Connect
            End If
            txtComandoSQL.Text = glfConsulta.SQL(glfConsultaAtual)
            modGenericas.supMouseDefault()
            ' Marked rows are restored only when properties are in use and the "Reapresenta"
            ' button is not running. Bookmarks are reset first.
            If glfEstadoPropriedade.UtilizaPropriedade And Not sbbButtonBar.Buttons("Reapresenta").IsExecuting Then
                ReDim glfBookmarks(0)
                glfBookMarkCorrente = 0
                sbbButtonBar.ButtonEnabled("Grava as propriedades da consulta") = glfPropriedades(glfConsultaAtual, 1).Alterado
                ' If no properties are loaded, the saved marks are cleared before the loop below
                ' reads them.
                If Not glfEstadoPropriedade.PropriedadeCarregada Then
                    zzzLimpaMarcacoes()
                End If
                ' glfMarcacao(query, I) holds marked row numbers, and the first zero ends the
                ' list. Rows beyond the grid's current row count are skipped. Each remaining row
                ' is selected and re-marked through panMenuLinha_Click(0).
                For I = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfMarcacao, 2)
                    If glfMarcacao(glfConsultaAtual, I) = 0 Then
                        Exit For
                    End If
                    If trgConsulta.Rows >= glfMarcacao(glfConsultaAtual, I) Then
                        trgConsulta.RowIndex = glfMarcacao(glfConsultaAtual, I)
                        panMenuLinha_Click(0)
                    End If
                Next
                zzzRemontaPropriedades()
                trgConsulta.Refresh(0)
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' ItemData of the selected entry is the key into the Colunas collection. Nothing changes
    ''' unless a different field is chosen.
    ''' </summary>
    Private Sub cmbNomeCampo_Click(ByRef Index As Short)
        Try
            If glfCondicoes(glfLinhaAtual).NomeCampo <> glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(Index).ItemData(cmbNomeCampo(Index).ListIndex)).NomeCampo Then
                ' The condition is reset to match the new column type: memo columns start at entry
                ' 8, and all others at entry 0.
                If glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(Index).ItemData(cmbNomeCampo(Index).ListIndex)).TipoCampo = suTipoColunaConsulta.suMemo Then
                    cmbCondicao(Index).ListIndex = 8
                Else
                    cmbCondicao(Index).ListIndex = 0
                End If
                glfCondicoes(glfLinhaAtual).NomeCampo = glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(Index).ItemData(cmbNomeCampo(Index).ListIndex)).NomeCampo
                glfCondicoes(glfLinhaAtual).Descricao = cmbNomeCampo(Index).List(cmbNomeCampo(Index).ListIndex)
                zzzPoeFiguraTipoCampo(Index)
                ' While glfCarregandoCondicoes is set, stored values are kept rather than replaced
                ' by the type's default.
                If Not glfCarregandoCondicoes Then
                    Select Case glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampo(Index).ItemData(cmbNomeCampo(Index).ListIndex)).TipoCampo
                        ' Numeric types start at 0, dates at today, and text types at an empty
                        ' string limited to 255 characters.
                        Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suCurrency, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suDouble, suTipoColunaConsulta.suGUID
                            glfCondicoes(glfLinhaAtual).Valor = 0
                            mskValor(Index).Text = "0"
                        Case suTipoColunaConsulta.suDate
                            glfCondicoes(glfLinhaAtual).Valor = Today
                            mskValor(Index).Text = CStr(Today)
                        Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
                            glfCondicoes(glfLinhaAtual).Valor = ""
                            mskValor(Index).Text = ""
                            mskValor(Index).MaxLength = 255
                    End Select
                End If
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub cmbNomeCampo_GotFocus(ByRef Index As Short)
        vsbLinhas.Value = glfLinhaTopo + Index - 1
        modGenericas.supMouseDefault()
    End Sub

    ''' <summary>
    ''' The icon, data type, alignment and mask all follow the chosen column's type. Image 1 is for
    ''' text, 2 for integer-like types, 3 for currency, 4 for date and 5 for double.
    ''' </summary>
    Private Sub cmbNomeCampoPesquisaRapida_Click() Handles cmbNomeCampoPesquisaRapida.Click
        Try
            Select Case glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.ListIndex)).TipoCampo
                Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suGUID
                    imgTipoCampoPesquisaRapida.Picture = imlTiposCamposDisponiveis.ListImages(2).ExtractIcon()
                    mskValorPesquisaRapida.DataType = PrilaLio.BravoVexDataType.Numeric
                    mskValorPesquisaRapida.Alignment = PrilaLio.BravoVexAlignment.Right
                    Select Case glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.ListIndex)).TipoCampo
                        Case suTipoColunaConsulta.suInteger
                            ' Integer columns take at most four digits. Long, single and GUID
                            ' columns take nine, and currency columns take two decimal places.
                            mskValorPesquisaRapida.Mask = "###0"
                        Case suTipoColunaConsulta.suLong, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suGUID
                            mskValorPesquisaRapida.Mask = "########0"
                    End Select
                Case suTipoColunaConsulta.suDate
                    imgTipoCampoPesquisaRapida.Picture = imlTiposCamposDisponiveis.ListImages(4).ExtractIcon()
                    mskValorPesquisaRapida.DataType = PrilaLio.BravoVexDataType.Date
                    mskValorPesquisaRapida.Alignment = PrilaLio.BravoVexAlignment.Right
                    mskValorPesquisaRapida.Mask = "DD/MM/YYYY"
                Case suTipoColunaConsulta.suCurrency
                    imgTipoCampoPesquisaRapida.Picture = imlTiposCamposDisponiveis.ListImages(3).ExtractIcon()
                    mskValorPesquisaRapida.DataType = PrilaLio.BravoVexDataType.Numeric
                    mskValorPesquisaRapida.Alignment = PrilaLio.BravoVexAlignment.Right
                    mskValorPesquisaRapida.Mask = "#############0.00"
                Case suTipoColunaConsulta.suDouble
                    imgTipoCampoPesquisaRapida.Picture = imlTiposCamposDisponiveis.ListImages(5).ExtractIcon()
                    ' Double values are entered as right-aligned text of up to 16 characters, and
                    ' no new mask is set for them.
                    mskValorPesquisaRapida.DataType = PrilaLio.BravoVexDataType.Text
                    mskValorPesquisaRapida.Alignment = PrilaLio.BravoVexAlignment.Right
                    mskValorPesquisaRapida.MaxLength = 16
                Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
                    imgTipoCampoPesquisaRapida.Picture = imlTiposCamposDisponiveis.ListImages(1).ExtractIcon()
                    mskValorPesquisaRapida.DataType = PrilaLio.BravoVexDataType.Text
                    mskValorPesquisaRapida.Alignment = PrilaLio.BravoVexAlignment.Left
                    mskValorPesquisaRapida.Mask = ""
                    mskValorPesquisaRapida.MaxLength = 255
            End Select
            ' A second pass sets the starting value. The "inside words" option is enabled only for
            ' text types.
            Select Case glfConsulta.Colunas(glfConsultaAtual)(cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.ListIndex)).TipoCampo
                Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suCurrency, suTipoColunaConsulta.suSingle, suTipoColunaConsulta.suDouble, suTipoColunaConsulta.suGUID
                    mskValorPesquisaRapida.Text = "0"
                    chkInteriorPalavras.Enabled = False
                Case suTipoColunaConsulta.suDate
                    mskValorPesquisaRapida.Text = CStr(Today)
                    chkInteriorPalavras.Enabled = False
                Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
                    mskValorPesquisaRapida.Text = ""
                    chkInteriorPalavras.Enabled = True
            End Select
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub cmbNomeCampoPesquisaRapida_GotFocus() Handles cmbNomeCampoPesquisaRapida.GotFocus
        ' Focusing the quick-search field brings the results tab forward.
        stbConsulta.Tab = 0
        modGenericas.supMouseDefault()
    End Sub

    ''' <summary>
    ''' Swaps the current condition with the next one, field by field, through udtCondicao; nothing
    ''' happens on the last row. Grouping is not swapped when row 1 moves, because row 1 must keep
    ''' none. Starting from rows 1 (none, A) and 2 (Ou, B), the result is row 1 (none, B) and row 2
    ''' (E, A).
    ''' </summary>
    Private Sub cmdAbaixo_Click() Handles cmdAbaixo.Click
        Try
            If glfLinhaAtual < VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) Then
                Dim udtCondicao As typCondicao
                udtCondicao.Agrupamento = If(glfLinhaAtual = 1, CObj(suAgrupamento.suE), glfCondicoes(glfLinhaAtual).Agrupamento)
                udtCondicao.Condicao = glfCondicoes(glfLinhaAtual).Condicao
                udtCondicao.NomeCampo = glfCondicoes(glfLinhaAtual).NomeCampo
                udtCondicao.ParentesesAntes = glfCondicoes(glfLinhaAtual).ParentesesAntes
                udtCondicao.ParentesesDepois = glfCondicoes(glfLinhaAtual).ParentesesDepois
                udtCondicao.Valor = glfCondicoes(glfLinhaAtual).Valor
                udtCondicao.Descricao = glfCondicoes(glfLinhaAtual).Descricao
                glfCondicoes(glfLinhaAtual).Agrupamento = If(glfLinhaAtual = 1, CObj(suAgrupamento.suNenhum), glfCondicoes(glfLinhaAtual + 1).Agrupamento)
                glfCondicoes(glfLinhaAtual).Condicao = glfCondicoes(glfLinhaAtual + 1).Condicao
                glfCondicoes(glfLinhaAtual).NomeCampo = glfCondicoes(glfLinhaAtual + 1).NomeCampo
                glfCondicoes(glfLinhaAtual).ParentesesAntes = glfCondicoes(glfLinhaAtual + 1).ParentesesAntes
                glfCondicoes(glfLinhaAtual).ParentesesDepois = glfCondicoes(glfLinhaAtual + 1).ParentesesDepois
                glfCondicoes(glfLinhaAtual).Valor = glfCondicoes(glfLinhaAtual + 1).Valor
                glfCondicoes(glfLinhaAtual).Descricao = glfCondicoes(glfLinhaAtual + 1).Descricao
                glfCondicoes(glfLinhaAtual + 1).Agrupamento = udtCondicao.Agrupamento
                glfCondicoes(glfLinhaAtual + 1).Condicao = udtCondicao.Condicao
                glfCondicoes(glfLinhaAtual + 1).NomeCampo = udtCondicao.NomeCampo
                glfCondicoes(glfLinhaAtual + 1).ParentesesAntes = udtCondicao.ParentesesAntes
                glfCondicoes(glfLinhaAtual + 1).ParentesesDepois = udtCondicao.ParentesesDepois
                glfCondicoes(glfLinhaAtual + 1).Valor = udtCondicao.Valor
                glfCondicoes(glfLinhaAtual + 1).Descricao = udtCondicao.Descricao
                ' Advances vsbLinhas by one, the same value the GotFocus handlers set for the row
                ' position. zzzAtualizaCondicoes then redraws the rows from glfCondicoes.
                vsbLinhas.Value += 1
                zzzAtualizaCondicoes()
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Sub
	
End Class
