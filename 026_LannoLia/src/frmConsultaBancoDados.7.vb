' Helpers for the database query form. They release a desktop automation session, save or delete
' the user's customized query properties in the ConsultaCustomizada table, and export the
' trgConsulta grid to a file picked in dlgPesquisa. They also fill the field-name combos, keep
' bookmark slots and highlight menu panels. The methods share the form state that glfConsultaAtual
' indexes (glfConsulta, glfPropriedades, glfMarcacao), along with glfCondicoes and glfBookmarks.
' Most of them pass errors to modTALMERIA.supTrataErro and run Stop when it returns True.
Imports PrilaLio

Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm


    ''' <summary>
    ''' Releases the desktop session held in the structure passed ByRef, so the caller's own
    ''' references are cleared. The desktop is terminated only when it has no open components;
    ''' otherwise it is left running and only the references are dropped.
    ''' </summary>
    Private Sub zzzDescarregaOpenOffice(ByRef parOpenOffice As tyfOpenOffice_Private)
        Try
            If Not parOpenOffice.Desktop.getComponents().CreateEnumeration().hasMoreElements() Then
                ' Lets pending messages be processed before Terminate is called.
                VBLibrary.VB6Methods.DoEvents6()
                parOpenOffice.Desktop.Terminate()
                System.Threading.Thread.Sleep(100)
            End If
            ' Runs whether or not Terminate was called, so the three references are always set to
            ' Nothing unless an earlier step raised.
            parOpenOffice.CoreReflection = Nothing
            parOpenOffice.Desktop = Nothing
            parOpenOffice.ServiceManager = Nothing
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved properties for the current user and query code. The WHERE clause has no
    ''' nrIdentificadorConsulta filter, so rows for every sub-query identifier are removed, not only
    ''' glfConsultaAtual's.
    ''' </summary>
    Private Sub zzzExcluiPropriedades()
        Try
            Dim db As VBLibrary.DAODatabase = glfConsulta(glfConsultaAtual)
            If modSUSQL.supExecutaSQL("DELETE FROM ConsultaCustomizada WHERE cdUsuario = " & modTALMERIA.glbCdUsuario & " AND nrConsulta = " & glfConsulta.CodigoConsulta, 512, db) Then
                ' Disables the delete button only after a successful DELETE. zzzGravaPropriedades
                ' enables it again after a save.
                sbbButtonBar.ButtonEnabled("Exclui as propriedades da consulta") = False
                modTALMERIA.glbGenericas.EmiteMensagem("As propriedades da consulta foram excluidas com sucesso.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms the save dialog. The chosen path is left in
    ''' dlgPesquisa.FileName, which the export methods then open. Example: ("csv", "Valores
    ''' separados por vírgula") with user code 7 gives the filter "Valores separados por vírgula
    ''' (*.csv)|*.csv" and the default name "consu007.csv".
    ''' </summary>
    Private Function zzzExibeDialogoSalvar(ByVal parExtensao As String, ByVal parFiltro As String) As Boolean
        On Error GoTo TrataErro
        dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
        dlgPesquisa.Filter = parFiltro & " (*." & parExtensao & ")|*." & parExtensao
        dlgPesquisa.DefaultExt = parExtensao
        ' The "000" format pads the user code to three digits, so 7 becomes "007".
        dlgPesquisa.FileName = "consu" & VBLibrary.VB6Methods.Format6(modTALMERIA.glbCdUsuario, "000", 0, 0) & "." & parExtensao
        dlgPesquisa.InitDir = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))
        dlgPesquisa.FilterIndex = 1
        ' With CancelError set, pressing Cancel raises an error instead of returning normally. The
        ' Resume Next below turns that into a False result.
        dlgPesquisa.CancelError = True
        dlgPesquisa.Flags = 34822
        On Error Resume Next
        dlgPesquisa.ShowSave()
        ' Any error from ShowSave, including a cancel, exits with the function still at its
        ' default False.
        If Err.Number <> 0 Then
            Exit Function
        End If
        On Error GoTo TrataErro
        zzzExibeDialogoSalvar = True
        Exit Function
TrataErro:
        If modTALMERIA.supTrataErro(Err, "") Then
            Stop
        End If
    End Function

    ''' <summary>
    ''' Writes the grid to a semicolon-separated file. The first line holds the column names,
    ''' followed by one line per grid row, and every field is followed by ";", including the last
    ''' one. Returns True only when the whole file was written.
    ''' </summary>
    Private Function zzzExportaParaCSV() As Boolean
        Dim intArquivo, intColuna As Short
        Dim lngLinha As Integer
        Dim strLinha As String = ""
        Dim strTexto As String = ""
        On Error GoTo TrataErro
        If Not zzzExibeDialogoSalvar("csv", "Valores separados por vírgula") Then
            Exit Function
        End If
        ' intArquivo stays 0 until this point, which lets the handler below tell whether there is
        ' a file number to close.
        intArquivo = CShort(VBLibrary.VB6FileMethods.FreeFile6(0))
        ' Resume Next stays active through FileOpen6 so that the error number from opening reaches
        ' zzzTestaAberturaArquivo; the function exits False when that check fails.
        On Error Resume Next
        VBLibrary.VB6FileMethods.FileOpen6(intArquivo, dlgPesquisa.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        If Not zzzTestaAberturaArquivo(Err.Number) Then
            Exit Function
        End If
        On Error GoTo TrataErro
        modGenericas.supMouseHourglass()
        strLinha = ""
        ' Header line: a column name that contains ";" is wrapped in double quotes.
        For intColuna = 1 To trgConsulta.Columns
            strTexto = trgConsulta.ColumnName(intColuna)
            If InStr(strTexto, ";", CompareMethod.Binary) > 0 Then
                strTexto = """" & strTexto & """"
            End If
            strLinha = strLinha & strTexto & ";"
        Next
        VBLibrary.VB6FileMethods.FilePrintLine6(intArquivo, strLinha)
        For lngLinha = 1 To trgConsulta.Rows
            ' Setting ReferenceRow selects which row ColumnText reads from.
            trgConsulta.ReferenceRow = lngLinha
            strLinha = ""
            For intColuna = 1 To trgConsulta.Columns
                strTexto = trgConsulta.ColumnText(intColuna)
                If InStr(strTexto, ";", CompareMethod.Binary) > 0 Then
                    ' Cells that contain ";" are quoted, with embedded quotes doubled. For
                    ' example, a;"b" is written as "a;""b""". Cells without ";" are written
                    ' unchanged, even if they contain quotes.
                    strTexto = """" & Replace(strTexto, """", """""") & """"
                End If
                strLinha = strLinha & strTexto & ";"
            Next
            VBLibrary.VB6FileMethods.FilePrintLine6(intArquivo, strLinha)
        Next
        VBLibrary.VB6FileMethods.FileClose6(intArquivo)
        zzzExportaParaCSV = True
        Exit Function
' Closes the file if it was opened, then reports the error. The function returns False.
TrataErro:
        If intArquivo <> 0 Then
            VBLibrary.VB6FileMethods.FileClose6(intArquivo)
        End If
        If modTALMERIA.supTrataErro(Err, "") Then
            Stop
        End If
    End Function

    ''' <summary>
    ''' Asks for a .xml path with a default of "SUCon" plus the three-digit user code, then writes
    ''' one line per grid row. Each line is the row's column texts, each followed by a single space,
    ''' with no header line. A message is shown and True returned on success.
    ''' </summary>
    Private Function zzzExportaParaXML() As Boolean
        Dim intArquivo, intColuna As Short
        Dim lngLinha As Integer
        Dim strLinha As String = ""
        On Error GoTo TrataErro
        dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
        dlgPesquisa.Filter = "Arquivo XML (*.xml)|*.xml"
        dlgPesquisa.DefaultExt = "xml"
        dlgPesquisa.FileName = "SUCon" & VBLibrary.VB6Methods.Format6(modTALMERIA.glbCdUsuario, "000", 0, 0) & ".xml"
        dlgPesquisa.InitDir = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))
        dlgPesquisa.FilterIndex = 1
        dlgPesquisa.CancelError = True
        dlgPesquisa.Flags = 34822
        ' From here Resume Next covers ShowSave, FreeFile6 and FileOpen6. A cancel exits with
        ' False, and an open failure is judged by zzzTestaAberturaArquivo.
        On Error Resume Next
        dlgPesquisa.ShowSave()
        If Err.Number <> 0 Then
            Exit Function
        End If
        intArquivo = CShort(VBLibrary.VB6FileMethods.FreeFile6(0))
        VBLibrary.VB6FileMethods.FileOpen6(intArquivo, dlgPesquisa.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        If Not zzzTestaAberturaArquivo(Err.Number) Then
            Exit Function
        End If
        On Error GoTo TrataErro
        modGenericas.supMouseHourglass()
        ' Repaints the form before the row loop starts.
        Me.Refresh()
        For lngLinha = 1 To trgConsulta.Rows
            trgConsulta.ReferenceRow = lngLinha
            strLinha = ""
            For intColuna = 1 To trgConsulta.Columns
                strLinha = strLinha & trgConsulta.ColumnText(intColuna) & " "
            Next
            VBLibrary.VB6FileMethods.FilePrintLine6(intArquivo, strLinha)
        Next
        VBLibrary.VB6FileMethods.FileClose6(intArquivo)
        modTALMERIA.glbGenericas.EmiteMensagem("Exportação concluída com sucesso.", MsgBoxStyle.Information)
        zzzExportaParaXML = True
        Exit Function
TrataErro:
        If modTALMERIA.supTrataErro(Err, "") Then
            Stop
        End If
    End Function

    ''' <summary>
    ''' Replaces the stored properties of the current user, query code and sub-query identifier: it
    ''' deletes the old rows, then inserts one row per value. cdPropriedade 1 to 6 are column
    ''' properties keyed by column number, 7 marks bookmarks and 8 to 14 are condition fields keyed
    ''' by condition number.
    ''' </summary>
    Private Sub zzzGravaPropriedades()
        Dim intColuna, intPropriedade, intInicio As Short
        Dim db As VBLibrary.DAODatabase
        Dim strSQL As String = ""
        Dim strValores As String = ""
        Try
            db = glfConsulta(glfConsultaAtual)
            ' Deleting first means saving twice does not leave duplicate rows for this identifier.
            strSQL = "DELETE FROM ConsultaCustomizada WHERE cdUsuario = " & modTALMERIA.glbCdUsuario
            strSQL = strSQL & " AND nrConsulta = " & glfConsulta.CodigoConsulta
            strSQL = strSQL & " AND nrIdentificadorConsulta = " & glfConsultaAtual
            ' If any statement fails, the method exits without a message and leaves the delete
            ' button unchanged. Rows already inserted stay in the table.
            If Not modSUSQL.supExecutaSQL(strSQL, 512, db) Then
                Exit Sub
            End If
            strSQL = "INSERT INTO ConsultaCustomizada (cdUsuario, nrConsulta, nrIdentificadorConsulta, cdPropriedade, vlPropriedade, nrColuna)"
            For intColuna = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
                For intPropriedade = 1 To 6
                    ' Empty property values are skipped, so only non-empty ones get a row.
                    If zzzRetornaValorPropriedade(glfConsultaAtual, intColuna, intPropriedade) <> "" Then
                        strValores = " VALUES (" & modTALMERIA.glbCdUsuario
                        strValores = strValores & "," & glfConsulta.CodigoConsulta
                        strValores = strValores & "," & glfConsultaAtual
                        strValores = strValores & "," & intPropriedade
                        ' The value passes through supDuplicaApostrofo before being placed inside
                        ' the quoted literal.
                        strValores = strValores & ",'" & modTALMERIA.supDuplicaApostrofo(zzzRetornaValorPropriedade(glfConsultaAtual, intColuna, intPropriedade)) & "'"
                        strValores = strValores & "," & intColuna & ")"
                        If Not modSUSQL.supExecutaSQL(strSQL & strValores, 0, db) Then
                            Exit Sub
                        End If
                    End If
                Next
            Next
            If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) > 0 Then
                strSQL = "INSERT INTO ConsultaCustomizada (cdUsuario, nrConsulta, nrIdentificadorConsulta, cdPropriedade, vlPropriedade, nrColuna)"
                strSQL = strSQL & " VALUES (" & modTALMERIA.glbCdUsuario
                strSQL = strSQL & "," & glfConsulta.CodigoConsulta
                strSQL = strSQL & "," & glfConsultaAtual
                intInicio = 0
                ' Conditions up to CondicoesPadrao are not saved. For example, with
                ' CondicoesPadrao = 2 and five conditions, conditions 3, 4 and 5 are written, each
                ' as seven rows (codes 8 to 14), for 21 inserts.
                If glfPropriedades(glfConsultaAtual, 1).CondicoesPadrao > 0 Then
                    intInicio = glfPropriedades(glfConsultaAtual, 1).CondicoesPadrao
                End If
                For intColuna = 1 + intInicio To VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1)
                    For intPropriedade = 8 To 14
                        ' strSQL already holds the first three values, so each statement only adds
                        ' the property code, the value and the condition number.
                        strValores = "," & intPropriedade
                        Select Case intPropriedade
                            Case 8
                                strValores = strValores & ",'" & modTALMERIA.supDuplicaApostrofo(glfCondicoes(intColuna).Descricao) & "'"
                            Case 9
                                strValores = strValores & ",'" & modTALMERIA.supDuplicaApostrofo(glfCondicoes(intColuna).NomeCampo) & "'"
                            Case 10
                                ' Codes 10, 11, 13 and 14 are written as unquoted numbers; codes
                                ' 8, 9 and 12 are written as quoted text.
                                strValores = strValores & "," & glfCondicoes(intColuna).ParentesesAntes
                            Case 11
                                strValores = strValores & "," & glfCondicoes(intColuna).ParentesesDepois
                            Case 12
                                strValores = strValores & ",'" & modTALMERIA.supDuplicaApostrofo(CStr(glfCondicoes(intColuna).Valor)) & "'"
                            Case 13
                                strValores = strValores & "," & glfCondicoes(intColuna).Condicao
                            Case 14
                                strValores = strValores & "," & glfCondicoes(intColuna).Agrupamento
                        End Select
                        strValores = strValores & "," & intColuna & ")"
                        If Not modSUSQL.supExecutaSQL(strSQL & strValores, 512, db) Then
                            Exit Sub
                        End If
                    Next
                Next
            End If
            ' Each bookmark is stored under code 7 with an empty vlPropriedade, and the bookmark
            ' itself goes in nrColuna. The loop starts at index 1, so element 0 is never saved.
            If VBLibrary.VB6ArrayMethods.UBound6(glfBookmarks, 1) > 0 Then
                strSQL = "INSERT INTO ConsultaCustomizada (cdUsuario, nrConsulta, nrIdentificadorConsulta, cdPropriedade, vlPropriedade, nrColuna)"
                strSQL = strSQL & " VALUES (" & modTALMERIA.glbCdUsuario
                strSQL = strSQL & " ," & glfConsulta.CodigoConsulta
                strSQL = strSQL & " ," & glfConsultaAtual
                strSQL = strSQL & " ," & 7
                For intColuna = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfBookmarks, 1)
                    strValores = " , ''"
                    strValores = strValores & " ," & glfBookmarks(intColuna) & ")"
                    If Not modSUSQL.supExecutaSQL(strSQL & strValores, 512, db) Then
                        Exit Sub
                    End If
                Next
            End If
            modTALMERIA.glbGenericas.EmiteMensagem("As propriedades foram gravadas com sucesso.", MsgBoxStyle.Information)
            sbbButtonBar.ButtonEnabled("Exclui as propriedades da consulta") = True
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ten condition field combos and the quick-search combo from the current sub-query's
    ''' columns. Each entry's ItemData holds its 1-based column index, so a choice maps back to
    ''' glfConsulta.Colunas.
    ''' </summary>
    Private Sub zzzIncluiCamposDisponiveis()
        Dim objColuna As ConsultaBDColuna = New ConsultaBDColuna
        Dim intIndice, intColuna, intOcultas As Short
        Try
            For intIndice = 1 To 10
                cmbNomeCampo(intIndice).Clear()
                For intColuna = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
                    objColuna = glfConsulta.Colunas(glfConsultaAtual)(intColuna)
                    ' Condition combos list only columns of the listed types that have no
                    ' Sinonimo, are not calculated and are visible.
                    If (objColuna.TipoCampo = suTipoColunaConsulta.suInteger Or objColuna.TipoCampo = suTipoColunaConsulta.suLong Or objColuna.TipoCampo = suTipoColunaConsulta.suCurrency Or objColuna.TipoCampo = suTipoColunaConsulta.suSingle Or objColuna.TipoCampo = suTipoColunaConsulta.suDouble Or objColuna.TipoCampo = suTipoColunaConsulta.suDate Or objColuna.TipoCampo = suTipoColunaConsulta.suMemo Or objColuna.TipoCampo = suTipoColunaConsulta.suText) And objColuna.Sinonimo = "" And Not objColuna.Calculada And objColuna.Visivel Then
                        ' The label is the column's Descricao, or NomeCampo when Descricao is
                        ' empty.
                        cmbNomeCampo(intIndice).AddItem(If(objColuna.Descricao = "", objColuna.NomeCampo, objColuna.Descricao), -1)
                        cmbNomeCampo(intIndice).ItemData(cmbNomeCampo(intIndice).NewIndex) = intColuna
                    End If
                Next
            Next
            ' The quick-search combo takes every visible, non-calculated column, whatever its
            ' type.
            cmbNomeCampoPesquisaRapida.Clear()
            For intIndice = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
                If Not glfConsulta.Colunas(glfConsultaAtual)(intIndice).Calculada And glfConsulta.Colunas(glfConsultaAtual)(intIndice).Visivel Then
                    cmbNomeCampoPesquisaRapida.AddItem(If(glfConsulta.Colunas(glfConsultaAtual)(intIndice).Descricao = "", glfConsulta.Colunas(glfConsultaAtual)(intIndice).NomeCampo, glfConsulta.Colunas(glfConsultaAtual)(intIndice).Descricao), -1)
                    cmbNomeCampoPesquisaRapida.ItemData(cmbNomeCampoPesquisaRapida.NewIndex) = intIndice
                End If
            Next
            ' ListIndex is the column's position minus the hidden or calculated columns before it.
            ' For example, if column 1 is hidden and column 3 is the initial column, intOcultas is
            ' 1 and ListIndex is 3 - 1 - 1 = 1, the second entry.
            If glfConsulta.ColunaInicialPesquisaRapida(glfConsultaAtual) IsNot Nothing Then
                For intIndice = 1 To glfConsulta.Colunas(glfConsultaAtual).Total
                    If glfConsulta.Colunas(glfConsultaAtual)(intIndice).Calculada Or Not glfConsulta.Colunas(glfConsultaAtual)(intIndice).Visivel Then
                        intOcultas = intOcultas + 1
                    ElseIf glfConsulta.Colunas(glfConsultaAtual)(intIndice) Is glfConsulta.ColunaInicialPesquisaRapida(glfConsultaAtual) Then
                        cmbNomeCampoPesquisaRapida.ListIndex = intIndice - intOcultas - 1
                        Exit For
                    End If
                Next
            Else
                ' With no initial column, the last entry is selected. An empty list gives
                ' ListCount - 1 = -1.
                cmbNomeCampoPesquisaRapida.ListIndex = cmbNomeCampoPesquisaRapida.ListCount - 1
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records glfBookMarkCorrente in the first free (zero) slot of the current sub-query's row in
    ''' glfMarcacao. This does nothing when there is only one sub-query.
    ''' </summary>
    Private Sub zzzIncluiMarcacao()
        Try
            If glfConsulta.NumeroConsultas = 1 Then
                Exit Sub
            End If
            Dim intIndice As Integer
            ' Slots grow by one when the bookmark count passes the current width of the second
            ' dimension. Preserve keeps the slots already filled.
            If VBLibrary.VB6ArrayMethods.UBound6(glfBookmarks, 1) > VBLibrary.VB6ArrayMethods.UBound6(glfMarcacao, 2) Then
                ReDim Preserve glfMarcacao(glfConsulta.NumeroConsultas, VBLibrary.VB6ArrayMethods.UBound6(glfMarcacao, 2) + 1)
            End If
            For intIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfMarcacao, 2)
                If glfMarcacao(glfConsultaAtual, intIndice) = 0 Then
                    glfMarcacao(glfConsultaAtual, intIndice) = CShort(glfBookMarkCorrente)
                    Exit For
                End If
            Next
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the bookmark list to a single element and the current bookmark to 0. The current
    ''' sub-query's slots in glfMarcacao are zeroed, and the grid repainted, only when properties
    ''' are in use and there is more than one sub-query.
    ''' </summary>
    Private Sub zzzLimpaMarcacoes()
        Try
            ReDim glfBookmarks(0)
            glfBookMarkCorrente = 0
            If glfEstadoPropriedade.UtilizaPropriedade And glfConsulta.NumeroConsultas > 1 Then
                Dim intIndice As Short
                For intIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfMarcacao, 2)
                    glfMarcacao(glfConsultaAtual, intIndice) = 0
                Next
                trgConsulta.Refresh(0)
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the condition editor. glfCarregandoCondicoes is True from the start until the last
    ''' line.
    ''' </summary>
    Private Sub zzzMontaCampos()
        glfCarregandoCondicoes = True
        zzzIncluiCamposDisponiveis()
        ' Raises the scrollbar's Max and Value one step at a time, from 2 up to the first
        ' sub-query's condition count, instead of jumping straight to the end.
        If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) > 1 And glfConsulta.Condicoes(1).Total > 1 Then
            Dim intIndice As Short
            For intIndice = 2 To glfConsulta.Condicoes(1).Total
                vsbLinhas.Max = intIndice
                vsbLinhas.Value = intIndice
            Next
        End If
        ' Max and Value then settle on the upper bound of glfCondicoes.
        vsbLinhas.Max = CShort(VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1))
        vsbLinhas.Value = CShort(VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1))
        zzzAtualizaCondicoes()
        ' The editing buttons are only enabled here; when there are no conditions they keep
        ' whatever state they already had.
        If VBLibrary.VB6ArrayMethods.UBound6(glfCondicoes, 1) > 0 Then
            vsbLinhas.Enabled = True
            cmdRemove.Enabled = True
            cmdAcima.Enabled = True
            cmdAbaixo.Enabled = True
        End If
        glfCarregandoCondicoes = False
    End Sub

    ''' <summary>
    ''' Highlights the current menu panel with the grid's header colors when it gains focus and
    ''' restores the system colors when it loses focus. Only panels with an index below 9, or index
    ''' 99, are touched.
    ''' </summary>
    Private Sub zzzNavegacaoMenu(ByVal parinGotFocus As Boolean)
        Try
            If glfMenuCorrente < 9 Or glfMenuCorrente = 99 Then
                If parinGotFocus Then
                    panMenu(glfMenuCorrente).BackColor = trgConsulta.HeaderBackColor
                    panMenu(glfMenuCorrente).ForeColor = trgConsulta.HeaderForeColor
                Else
                    panMenu(glfMenuCorrente).BackColor = SystemColors.Control
                    panMenu(glfMenuCorrente).ForeColor = SystemColors.ControlText
                End If
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same highlighting as zzzNavegacaoMenu, but for panMenuLinha and with no index check.
    ''' </summary>
    Private Sub zzzNavegacaoMenuLinha(ByVal parinGotFocus As Boolean)
        Try
            If parinGotFocus Then
                panMenuLinha(glfMenuCorrente).BackColor = trgConsulta.HeaderBackColor
                panMenuLinha(glfMenuCorrente).ForeColor = trgConsulta.HeaderForeColor
            Else
                panMenuLinha(glfMenuCorrente).BackColor = SystemColors.Control
                panMenuLinha(glfMenuCorrente).ForeColor = SystemColors.ControlText
            End If
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
End Class
