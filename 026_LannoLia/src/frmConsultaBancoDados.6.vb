' Loads the current user's saved customization of the active query from the ConsultaCustomizada
' table and reapplies it to the form. Column settings go into glfPropriedades and onto the parent
' grid trgConsulta. Saved filter conditions go into glfCondicoes, glfCondicoesSalva and each
' query's Condicoes. Marked rows go into glfMarcacao and are reselected in the grid.
' zzzCarregaPropriedades depends on glfConsulta already holding the queries, their column totals
' and their default conditions, and it signals its progress to other code through
' glfEstadoPropriedade. The remaining routines build structures through the CoreReflection object
' held in a tyfOpenOffice_Private, fill fixed report parameters, and restore the background colour
' of the current condition row's controls.
Partial Friend Class frmConsultaBancoDados
	Inherits PrilaLio.SUForm
	
	'****************************************************************************
	' Carrega as propriedades
	'****************************************************************************
    Private Function zzzCarregaPropriedades() As Boolean
        Dim ilCont As Integer
        Dim ilPriColuna As Short
        Dim ilSegColuna As Short
        Dim ilSegPropriedade As Short
        Dim rsRecordSet As VBLibrary.DAORecordset
        Dim rsSegRecordSet As VBLibrary.DAORecordset
        Dim dbDataBase As VBLibrary.DAODatabase
        Dim slSQL As String
        Dim slWHERE As String
        Dim slFiltro As String
        Dim slValor As String

        Try
            ' Every SQL statement in this method runs against this database object, which is taken
            ' from glfConsulta at index glfConsultaAtual.
            dbDataBase = glfConsulta(glfConsultaAtual)

            ' These arrays are reset with a second dimension of 0, so nothing from an earlier load
            ' survives. They are widened further down only when saved rows exist. The loops in
            ' this method start at 1, so index 0 of each dimension is not filled here.
            ReDim glfMarcacao(glfConsulta.NumeroConsultas, 0)
            ReDim glfCondicoesSalva(glfConsulta.NumeroConsultas, 0)

            ReDim glfPropriedades(glfConsulta.NumeroConsultas, 0)

            'Verifica se existe alguma propriedade já gravada
            slSQL = "SELECT nrConsulta FROM ConsultaCustomizada"
            ' This statement only checks that ConsultaCustomizada can be read, and its rows are
            ' discarded. On failure the method returns False, and the Finally block still clears
            ' the loading flag.
            If Not supConsultaSQL(slSQL, 640, dbDataBase, rsRecordSet) Then
                zzzCarregaPropriedades = False
                Exit Function
            End If
            rsRecordSet.Close()
            rsRecordSet = Nothing

            'Pega as propriedades para o pai
            slSQL = "SELECT * FROM ConsultaCustomizada"
            slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
            slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)
            ' The rows returned here are never read. Whether this recordset is empty decides
            ' whether any saved customization is applied (see the EOF test further down).
            If Not supConsultaSQL(slSQL, 512, dbDataBase, rsRecordSet) Then
                zzzCarregaPropriedades = False
                Exit Function
            End If

            ' Leaves ilCont holding the largest column total of any query, because each column
            ' index is compared in ascending order. For example, totals of 3 and 5 give ilCont =
            ' 5, which becomes the second dimension of glfPropriedades.
            For ilPriColuna = 1 To glfConsulta.NumeroConsultas
                For ilSegColuna = 1 To glfConsulta.Colunas(ilPriColuna).Total
                    If ilSegColuna > ilCont Then
                        ilCont = ilCont + 1

                    End If
                Next ilSegColuna
            Next ilPriColuna


            ' ReDim Preserve may only change the last dimension, and that is the only one resized
            ' here.
            ReDim Preserve glfPropriedades(glfConsulta.NumeroConsultas, ilCont)

            For ilPriColuna = 1 To glfConsulta.NumeroConsultas
                ' Slot 1 of each query records how many default conditions the query had before
                ' any saved conditions are appended.
                glfPropriedades(ilPriColuna, 1).CondicoesPadrao = glfConsulta.Condicoes(ilPriColuna).Total
            Next ilPriColuna

            ' The flag stays True while saved values are pushed into the grid and the menu
            ' handlers. The Finally block resets it on every exit path.
            glfEstadoPropriedade.CarregandoPropriedade = True

            ' When the user has no saved row for this query, only the arrays above are reset and
            ' the method returns True.
            If rsRecordSet.EOF = False Then
                For ilPriColuna = 1 To glfConsulta.NumeroConsultas

                    'Pega as propriedades para o filho
                    slSQL = "SELECT vlPropriedade"
                    slSQL = slSQL & " FROM ConsultaCustomizada"
                    slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                    slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)

                    ' Each query, column and property code 1 to 6 gets its own round trip. For
                    ' example, two queries with 4 and 3 columns issue 42 separate SELECTs.
                    For ilSegColuna = 1 To glfConsulta.Colunas(ilPriColuna).Total
                        slWHERE = " AND nrIdentificadorConsulta = " & CStr(ilPriColuna)
                        slWHERE = slWHERE & " AND nrColuna = " & CStr(ilSegColuna)

                        For ilSegPropriedade = 1 To 6
                            slFiltro = " AND cdPropriedade = " & CStr(ilSegPropriedade)
                            If Not supConsultaSQL(slSQL & slWHERE & slFiltro, 0, dbDataBase, rsSegRecordSet) Then
                                zzzCarregaPropriedades = False
                                Exit Function
                            End If
                            ' A missing row leaves slValor empty, so that property is skipped and
                            ' the grid keeps its current setting.
                            slValor = ""
                            If rsSegRecordSet.EOF = False Then
                                slValor = CStr(rsSegRecordSet("vlPropriedade").Value)
                            End If
                            rsSegRecordSet.Close()
                            rsSegRecordSet = Nothing
                            If slValor <> "" Then
                                ' Every query's values are stored in glfPropriedades, but only
                                ' query 1 (the parent grid trgConsulta) is changed on screen.
                                ' Alignment codes other than C, D and E are stored but not
                                ' applied.
                                If ilSegPropriedade = 1 Then 'Alinhamento da coluna
                                    glfPropriedades(ilPriColuna, ilSegColuna).Alinhamento = slValor
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        If slValor = "C" Then 'Centro
                                            trgConsulta.ColumnAlign(ilSegColuna) = PrilaLio.SUGridAlignment.AlignCenter
                                        ElseIf slValor = "D" Then 'Direita
                                            trgConsulta.ColumnAlign(ilSegColuna) = PrilaLio.SUGridAlignment.AlignRight
                                        ElseIf slValor = "E" Then 'Esquerda
                                            trgConsulta.ColumnAlign(ilSegColuna) = PrilaLio.SUGridAlignment.AlignLeft
                                        End If
                                    End If
                                ElseIf ilSegPropriedade = 2 Then 'Coluna visível
                                    glfPropriedades(ilPriColuna, ilSegColuna).ColunaVisivel = slValor
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        ' Only "T" makes the column visible. Any other non-empty
                                        ' value hides it.
                                        trgConsulta.ColumnVisible(ilSegColuna) = CBool(slValor = "T")
                                    End If
                                ElseIf ilSegPropriedade = 3 Then 'Cor da fonte
                                    ' Colours are kept as numeric text normalised through CDec. A
                                    ' value that is not numeric throws, and the load ends in the
                                    ' Catch block with False.
                                    glfPropriedades(ilPriColuna, ilSegColuna).CorFonte = CStr(CDec(slValor))
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        trgConsulta.ColumnForeColor(ilSegColuna) = VBLibrary.VB6Support.FromOleColor6(CDec(slValor))
                                    End If
                                ElseIf ilSegPropriedade = 4 Then 'Cor de fundo
                                    glfPropriedades(ilPriColuna, ilSegColuna).CorFundo = CStr(CDec(slValor))
                                    ' The saved back colour is applied to the parent grid only
                                    ' when query 1 has no default conditions.
                                    If ilPriColuna = 1 And glfConsulta.Condicoes(1).Total = 0 Then 'Grid Pai
                                        trgConsulta.ColumnBackColor(ilSegColuna) = VBLibrary.VB6Support.FromOleColor6(CDec(slValor))
                                    End If
                                ElseIf ilSegPropriedade = 5 Then 'Ordem da coluna
                                    glfPropriedades(ilPriColuna, ilSegColuna).OrdemColunas = slValor
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        trgConsulta.ColumnOrder(ilSegColuna) = CShort(CDec(slValor))
                                    End If
                                ElseIf ilSegPropriedade = 6 Then 'Classificação da coluna
                                    glfPropriedades(ilPriColuna, ilSegColuna).Classificacao = slValor
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        ' The saved text itself is not used here. Its presence
                                        ' selects the column, runs panMenu_Click(1), and then sets
                                        ' ColumnIndex back to 0.
                                        trgConsulta.ColumnIndex = ilSegColuna
                                        panMenu_Click(1)
                                        trgConsulta.ColumnIndex = 0
                                    End If
                                End If
                            End If
                        Next ilSegPropriedade
                    Next ilSegColuna

                Next ilPriColuna

                ' Counts the saved condition descriptions (property 8) across all queries and uses
                ' that count to widen glfCondicoesSalva for every query. For example, 2 saved rows
                ' in query 1 and 1 in query 2 give TOTAL = 3, so each query gets slots 1 to 3.
                slSQL = "SELECT COUNT(nrConsulta) AS TOTAL"
                slSQL = slSQL & " FROM ConsultaCustomizada"
                slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)
                slSQL = slSQL & " AND cdPropriedade = " & CStr(8)
                If Not supConsultaSQL(slSQL, 640, dbDataBase, rsSegRecordSet) Then
                    zzzCarregaPropriedades = False
                    Exit Function
                End If

                ' When the count is 0, the second dimension stays 0 and the block that rebuilds
                ' conditions is skipped.
                If rsSegRecordSet("TOTAL").Value > 0 Then
                    ReDim Preserve glfCondicoesSalva(glfConsulta.NumeroConsultas, CInt(rsSegRecordSet("TOTAL").Value))
                End If
                rsSegRecordSet.Close()
                rsSegRecordSet = Nothing
                ' ilCont is reused here. It now holds the number of saved condition rows of query
                ' 1, taken from the first property code that returns rows.
                ilCont = 0
                For ilPriColuna = 1 To glfConsulta.NumeroConsultas
                    'Pega as propriedades das condições para o filho
                    slSQL = "SELECT vlPropriedade"
                    slSQL = slSQL & " FROM ConsultaCustomizada"
                    slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                    slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)
                    slSQL = slSQL & " AND nrIdentificadorConsulta = " & CStr(ilPriColuna)

                    ' Each property code 8 to 14 comes back as its own recordset. Row n of every
                    ' recordset fills slot n, so the seven properties are matched by position.
                    For ilSegPropriedade = 8 To 14
                        slFiltro = " AND cdPropriedade = " & CStr(ilSegPropriedade)
                        If Not supConsultaSQL(slSQL & slFiltro, 0, dbDataBase, rsSegRecordSet) Then
                            zzzCarregaPropriedades = False
                            Exit Function
                        End If
                        If rsSegRecordSet.EOF = False Then
                            ' glfCondicoes grows for query 1. When its upper bound is 0, it is
                            ' sized to the record count. When default conditions exist, it is
                            ' extended once, on property 8. For example, an upper bound of 3 plus
                            ' 2 saved rows gives 5, and the saved rows land in slots 4 and 5.
                            If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 And ilPriColuna = 1 Then
                                ReDim Preserve glfCondicoes(rsSegRecordSet.RecordCount)
                            ElseIf ilPriColuna = 1 And ilSegPropriedade = 8 And glfConsulta.Condicoes(ilPriColuna).Total > 0 Then
                                ReDim Preserve glfCondicoes(VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) + rsSegRecordSet.RecordCount)
                            End If
                            If ilPriColuna = 1 And ilCont = 0 Then
                                ilCont = rsSegRecordSet.RecordCount
                            End If
                            ' For query 1, saved row n is written after the defaults at
                            ' glfCondicoes(Total + n). For every query it is also written to
                            ' glfCondicoesSalva(query, n).
                            For ilSegColuna = 1 To rsSegRecordSet.RecordCount
                                If ilSegPropriedade = 8 Then 'Descrição
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).Descricao = rsSegRecordSet("vlPropriedade").Value
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).Descricao = rsSegRecordSet("vlPropriedade").Value
                                ElseIf ilSegPropriedade = 9 Then 'Nome do campo
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).NomeCampo = rsSegRecordSet("vlPropriedade").Value
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).NomeCampo = rsSegRecordSet("vlPropriedade").Value
                                ElseIf ilSegPropriedade = 10 Then 'Parênteses antes
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).ParentesesAntes = rsSegRecordSet("vlPropriedade").Value
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesAntes = rsSegRecordSet("vlPropriedade").Value
                                ElseIf ilSegPropriedade = 11 Then 'Parênteses depois
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).ParentesesDepois = rsSegRecordSet("vlPropriedade").Value
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesDepois = rsSegRecordSet("vlPropriedade").Value
                                ElseIf ilSegPropriedade = 12 Then 'Valor
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).Valor = rsSegRecordSet("vlPropriedade").Value
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).Valor = rsSegRecordSet("vlPropriedade").Value
                                ElseIf ilSegPropriedade = 13 Then 'Condição
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).Condicao = CStr(CDec(rsSegRecordSet("vlPropriedade").Value))
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).Condicao = CStr(CDec(rsSegRecordSet("vlPropriedade").Value))
                                ElseIf ilSegPropriedade = 14 Then 'Agrupamento
                                    If ilPriColuna = 1 Then 'Grid Pai
                                        ' A saved grouping of 0 becomes 2 when the query has
                                        ' default conditions. For example, with Total = 3, a saved
                                        ' 0 becomes "2" and a saved 1 stays "1".
                                        glfCondicoes(glfConsulta.Condicoes(ilPriColuna).Total + ilSegColuna).Agrupamento = CStr(If(glfConsulta.Condicoes(ilPriColuna).Total > 0 And CDec(rsSegRecordSet("vlPropriedade").Value) = 0, 2D, CDec(rsSegRecordSet("vlPropriedade").Value)))
                                    End If
                                    glfCondicoesSalva(ilPriColuna, ilSegColuna).Agrupamento = CStr(If(glfConsulta.Condicoes(ilPriColuna).Total > 0 And CDec(rsSegRecordSet("vlPropriedade").Value) = 0, 2D, CDec(rsSegRecordSet("vlPropriedade").Value)))
                                End If
                                rsSegRecordSet.MoveNext()
                            Next ilSegColuna
                        End If
                        rsSegRecordSet.Close()
                        rsSegRecordSet = Nothing
                    Next ilSegPropriedade
                Next ilPriColuna

                ' Max is raised before Value at each step, so Value never exceeds Max. With Total
                ' = 3 and ilCont = 2, the scrollbar passes through 3, 4 and 5.
                For ilPriColuna = glfConsulta.Condicoes(1).Total To glfConsulta.Condicoes(1).Total + ilCont
                    vsbLinhas.Max = ilPriColuna
                    vsbLinhas.Value = ilPriColuna
                Next ilPriColuna

                ' The saved rows are turned into real conditions of each query. Because every
                ' query's slots were sized to the overall total, the scan for a query stops at its
                ' first slot with an empty NomeCampo.
                If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoesSalva, 2) > 0 Then
                    For ilPriColuna = 1 To glfConsulta.NumeroConsultas
                        For ilSegColuna = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfCondicoesSalva, 2)
                            If glfCondicoesSalva(ilPriColuna, ilSegColuna).NomeCampo = "" Then
                                Exit For
                            End If
                            ' A null value becomes an empty string. With no default conditions the
                            ' saved grouping is kept; otherwise the condition is added with suOu
                            ' grouping, whatever was saved.
                            If glfConsulta.Condicoes(ilPriColuna).Total = 0 Then
                                ' Agrupamento and Condicao are held as text, so they go through
                                ' CInt before being cast to their enums.
                                glfConsulta.Condicoes(ilPriColuna).Adiciona(glfCondicoesSalva(ilPriColuna, ilSegColuna).NomeCampo, CStr(If(supIsNull(glfCondicoesSalva(ilPriColuna, ilSegColuna).Valor), "", glfCondicoesSalva(ilPriColuna, ilSegColuna).Valor)), CType(CInt(glfCondicoesSalva(ilPriColuna, ilSegColuna).Agrupamento), suAgrupamento), CType(CInt(glfCondicoesSalva(ilPriColuna, ilSegColuna).Condicao), suCondicao), glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesAntes, glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesDepois)
                            Else
                                glfConsulta.Condicoes(ilPriColuna).Adiciona(glfCondicoesSalva(ilPriColuna, ilSegColuna).NomeCampo, CStr(If(supIsNull(glfCondicoesSalva(ilPriColuna, ilSegColuna).Valor), "", glfCondicoesSalva(ilPriColuna, ilSegColuna).Valor)), suAgrupamento.suOu, CType(CInt(glfCondicoesSalva(ilPriColuna, ilSegColuna).Condicao), suCondicao), glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesAntes, glfCondicoesSalva(ilPriColuna, ilSegColuna).ParentesesDepois)
                            End If
                        Next ilSegColuna
                    Next ilPriColuna

                End If

                ' When any condition row exists, the scrollbar and the remove and move buttons are
                ' enabled, the view jumps to the last row, and tab 1 is shown.
                If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) > 0 Then
                    vsbLinhas.Enabled = True
                    vsbLinhas.Max = VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1)
                    vsbLinhas.Value = VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1)

                    cmdRemove.Enabled = True
                    cmdAcima.Enabled = True
                    cmdAbaixo.Enabled = True
                    stbConsulta.Tab = 1
                End If

                If glfConsulta.NumeroConsultas > 1 Then
                    ' Property 7 rows are marked rows. Grouping by query and taking the top count
                    ' gives the largest number of marks in any single query. For example, 4 marks
                    ' in query 1 and 2 in query 2 widen glfMarcacao to 4.
                    slSQL = "SELECT TOP 1 nrIdentificadorConsulta, COUNT(nrIdentificadorConsulta) AS Total"
                    slSQL = slSQL & " FROM ConsultaCustomizada"
                    slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                    slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)
                    slSQL = slSQL & " AND cdPropriedade = " & CStr(7)
                    slSQL = slSQL & " GROUP BY nrIdentificadorConsulta"
                    slSQL = slSQL & " ORDER BY COUNT(nrIdentificadorConsulta) DESC"
                    If Not supConsultaSQL(slSQL, 512, dbDataBase, rsSegRecordSet) Then
                        zzzCarregaPropriedades = False
                        Exit Function
                    End If
                    If rsSegRecordSet.EOF = False Then
                        ReDim Preserve glfMarcacao(glfConsulta.NumeroConsultas, CInt(rsSegRecordSet("Total").Value))
                    End If
                    rsSegRecordSet.Close()
                    rsSegRecordSet = Nothing
                End If

                For ilPriColuna = 1 To glfConsulta.NumeroConsultas

                    'Pega as propriedades dos sucessores para o filho
                    slSQL = "SELECT nrColuna, nrIdentificadorConsulta"
                    slSQL = slSQL & " FROM ConsultaCustomizada"
                    slSQL = slSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                    slSQL = slSQL & " AND nrConsulta = " & CStr(glfConsulta.CodigoConsulta)
                    slSQL = slSQL & " AND nrIdentificadorConsulta = " & CStr(ilPriColuna)
                    slSQL = slSQL & " AND cdPropriedade = " & CStr(7)
                    slSQL = slSQL & " ORDER BY nrIdentificadorConsulta"

                    If Not supConsultaSQL(slSQL, 512, dbDataBase, rsSegRecordSet) Then
                        zzzCarregaPropriedades = False
                        Exit Function
                    End If
                    ' ilSegColuna is reused as a 1-based counter of this query's marks.
                    ilSegColuna = 0
                    Do While rsSegRecordSet.EOF = False

                        ilSegColuna = ilSegColuna + 1
                        ' glfMarcacao is filled only when there is more than one query, since only
                        ' then was it widened above.
                        If glfConsulta.NumeroConsultas > 1 Then
                            glfMarcacao(CInt(rsSegRecordSet("nrIdentificadorConsulta").Value), ilSegColuna) = CShort(rsSegRecordSet("nrColuna").Value)

                        End If
                        If rsSegRecordSet("nrIdentificadorConsulta").Value = 1 Then
                            ' A saved mark is reapplied to the parent grid only if the row number
                            ' is still within trgConsulta.Rows. The row is selected first, and
                            ' then panMenuLinha_Click(0) is run.
                            If trgConsulta.Rows >= rsSegRecordSet("nrColuna").Value Then
                                trgConsulta.RowIndex = CInt(rsSegRecordSet("nrColuna").Value)
                                panMenuLinha_Click(0)
                            End If
                        End If

                        rsSegRecordSet.MoveNext()
                    Loop
                    rsSegRecordSet.Close()
                    rsSegRecordSet = Nothing
                Next ilPriColuna

                ' PropriedadeCarregada and the delete button are set only when saved properties were found.
                glfEstadoPropriedade.CarregandoPropriedade = False
                glfEstadoPropriedade.PropriedadeCarregada = True
                ' The button is addressed by its caption text, so changing that caption also
                ' requires changing this key.
                sbbButtonBar.ButtonEnabled("Exclui as propriedades da consulta") = True

                trgConsulta.Refresh(0)

            End If
            ' Setting the reference to Nothing after Close keeps the Finally block from closing it
            ' a second time. The same pattern is used for every rsSegRecordSet.
            rsRecordSet.Close()
            rsRecordSet = Nothing
            zzzCarregaPropriedades = True

        Catch ex As Exception
            ' supTrataErro receives Err. If it returns True, execution stops in the debugger.
            ' Either way the method returns False.
            If supTrataErro(Err, "") Then
                Stop
            End If
            Return False

        Finally
            ' This block runs on every exit, including the early Exit Function paths. It closes
            ' only recordsets that are still referenced.
            glfEstadoPropriedade.CarregandoPropriedade = False
            If rsSegRecordSet IsNot Nothing Then rsSegRecordSet.Close()
            If rsRecordSet IsNot Nothing Then rsRecordSet.Close()
        End Try

    End Function

    ''' <summary>
    ''' Looks up the type named by parNomeEstrutura through parOpenOffice.CoreReflection, and
    ''' CreateObject fills loService as its output argument. After an error is handled, no Return
    ''' runs, so the function yields Nothing.
    ''' </summary>
    Private Function zzzCriaEstruturaOpenOffice(ByRef parOpenOffice As tyfOpenOffice_Private, ByVal parNomeEstrutura As String) As Object
        Dim loService As Object = Nothing

        Try
            parOpenOffice.CoreReflection.forName(parNomeEstrutura).CreateObject(loService)

            Return loService

        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Function

    ''' <summary>
    ''' The default of parValor is a marker value that the VB6 support helpers handle. When
    ''' IsMissing6 reports parValor as missing, Value is left unset on the structure.
    ''' </summary>
    Private Function zzzCriaPropriedadeOpenOffice(ByRef parOpenOffice As tyfOpenOffice_Private, Optional ByVal parNome As String = "", Optional ByVal parValor As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed) As Object
        VBLibrary.VB6VariantMethods.FixOptionalParameter6(parValor)
        Dim loProperty As Object

        Try

            ' The structure is created through zzzCriaEstruturaOpenOffice, so a failure there
            ' leaves loProperty as Nothing. In that case the property assignments below throw, are
            ' handled, and the function returns Nothing.
            loProperty = zzzCriaEstruturaOpenOffice(parOpenOffice, "com.sun.star.beans.PropertyValue")

            If Not VBLibrary.VB6VariantMethods.IsMissing6(parNome) Then
                loProperty.Name = parNome
            End If

            If Not VBLibrary.VB6VariantMethods.IsMissing6(parValor) Then
                loProperty.Value = parValor
            End If

            zzzCriaPropriedadeOpenOffice = loProperty

        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Function

    '****************************************************************************
    ' Define o relatório
    '****************************************************************************
    Private Sub zzzDefineRelatorio()
        'Definir sempre
        ReDim glbColunas(0)

        ' Every field is a constant. The routine writes only to glbNovoParametrosRelatorio and
        ' glbColunas, which was just emptied to a single element.
        With glbNovoParametrosRelatorio
            .cdRelatorio = 0
            .dsCabecalhoLinha1 = "<@Consulta                                @>"
            .dsCabecalhoLinha2 = ""
            .dsFonteCabecalhoLinha1 = "Roman 20cpi"
            .dsFonteCabecalhoLinha2 = "Roman 20cpi"
            .dsFonteDados = "Roman 20cpi"
            .dsFonteDoTitulo = "Roman 20cpi"
            .dsNomeArquivo = "consu@@@.rel"
            .dsTextoFinal = ""
            .dsTitulo = "<@NmCliente                                               @>                                                           Página: " & Chr(14) & "PPPP"
            .inAlinhaCabecalhoLinha1 = 0
            .inAlinhaCabecalhoLinha2 = 0
            .inAlinhaTitulo = 0
            .inGrade = "N"
            .inImprimeRodape = -1
            .inSaidaCriptografada = -1
            .inSaidaRelatorio = 2
            .inTrueGrid = "N"
            .nmRelatorio = "Consulta"
            .nrColunasLinha = 0
            .nrLinasPorPagina = 0
            .nrLinhaAposTitulo = 0
            .nrLinhasAposCabecalhoLinha1 = 1
            .nrLinhasAposCabecalhoLinha2 = 0
            .nrTamanhoFonteCabecalhoLinha1 = 10
            .nrTamanhoFonteCabecalhoLinha2 = 10
            .nrTamanhoFonteDados = 10
            .nrTamanhoFonteTitulo = 10
            .nrTamanhoLinha = 0
            .nrCopias = 1
            .tmPapel = 0
        End With
    End Sub

    '****************************************************************************
    ' Oculta botões do subtítulo anterior se necessário
    '****************************************************************************
    Private Sub zzzDesativaLinhaBotao()
        Try
            ' Converts the absolute row glfLinhaAtual into an index in the visible control arrays.
            ' With glfLinhaTopo = 5 and glfLinhaAtual = 7, control 3 is reset. A row outside the
            ' visible range raises an index error, which goes to supTrataErro.
            lblFundo(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            cmbAgrupamento(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            lblParentesesAntes(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            cmbNomeCampo(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            cmbCondicao(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            mskValor(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control
            lblParentesesDepois(glfLinhaAtual - glfLinhaTopo + 1).BackColor = System.Drawing.SystemColors.Control

        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try
    End Sub
End Class
