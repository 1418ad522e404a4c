' Backs the PCL sequence grid of the report-definition controller and holds the SQL routines that
' read and write report parameters, report columns and PCL sequences. The grid handlers share one
' container, glfMatrizSequenciaPCL, whose current Index picks the row that Fields reads and
' writes. For that reason each handler moves Index to its row before touching Fields. Fetch copies
' the container's fields into grid cells, and CellValidate writes typed values back, checking for
' duplicate sequences and filling defaults on the way. The data functions build SQL text by
' concatenation and return the Boolean from supExecutaSQL, supExisteSQL or LoadFromSQL.
Imports System.Windows.Forms
Imports VBLibrary

Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

#Region "TrueGrid"

    'X> Atribui o conteúdo para o controle
    Public Sub trgSequenciaPCL_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgSequenciaPCL.Fetch

        ' The handlers with a Try here share one pattern: any exception goes to supTrataErro, and
        ' only when that returns True does execution reach Stop, which breaks into an attached
        ' debugger.
        Try

            ' The grid requests cells one at a time by row number, so Index is moved to Row first
            ' to make the Fields reads return that row. Other handlers move Index too, so code
            ' that needs a given row must set it rather than assume where Fetch left it.
            glfMatrizSequenciaPCL.Index = Row

            ' Columns 1 to 5 map to nrSequencia, dsPCL, dsPCLVerso, inVersoFixo and dsArquivo, the
            ' same mapping CellValidate uses. Any other Col leaves Value as the grid passed it.
            Select Case Col
                Case 1
                    Value = glfMatrizSequenciaPCL.Fields("nrSequencia").TrimString
                Case 2
                    Value = glfMatrizSequenciaPCL.Fields("dsPCL").TrimString
                Case 3
                    Value = glfMatrizSequenciaPCL.Fields("dsPCLVerso").TrimString
                Case 4
                    Value = glfMatrizSequenciaPCL.Fields("inVersoFixo").TrimString
                Case 5
                    Value = glfMatrizSequenciaPCL.Fields("dsArquivo").TrimString
            End Select

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Unlike its neighbours this routine has no Handles clause and no Try, and its only action is
    ''' to call zzzAtivaTab with 3.
    ''' </summary>
    Public Sub trgSequenciaPCL_Enter()

        'X> Tab chamado

        zzzAtivaTab(3)

    End Sub

    Public Sub trgSequenciaPCL_RowChange() Handles trgSequenciaPCL.RowChange

        Try

            ' Outside the desktop environment the upload control is hidden on every row change.
            ' RowInfo shows it again for the new row, so the two must stay paired.
            If Not supAmbienteDesktop() Then
                mskWUploadPCL.Visible = False
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    'X> Muda linha, exibe o arquivo referente à linha
    Public Sub trgSequenciaPCL_RowInfo()

        Try

            ' On desktop this handler does nothing. Elsewhere it moves the container to the grid's
            ' current row before reading, because Index may have been left elsewhere by Fetch.
            If Not supAmbienteDesktop() Then

                'X> Linha
                glfMatrizSequenciaPCL.Index = trgSequenciaPCL.RowIndex

                ' After these three assignments the control describes the row at
                ' trgSequenciaPCL.RowIndex. Text holds that row's file name, and the caption holds
                ' its sequence number as stored.
                mskWUploadPCL.Visible = True
                mskWUploadPCL.Text = glfMatrizSequenciaPCL.Fields("dsArquivo").TrimString
                mskWUploadPCL.Caption = "Arquivo referente à sequência " & glfMatrizSequenciaPCL.Fields("nrSequencia").TrimString

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Public Sub trgSequenciaPCL_RowInsert(ByVal Row As Integer)

        Try

            ' The container gains the new empty row first. Rows is then resynced from Count so the
            ' grid knows about the row and can fetch it.
            glfMatrizSequenciaPCL.Insert()

            trgSequenciaPCL.Rows = glfMatrizSequenciaPCL.Count
            trgSequenciaPCL.Refresh(0)

            If Not supAmbienteDesktop() Then
                ' Clearing the upload control keeps it from still showing the previous row's file
                ' while the new, empty row is current.
                mskWUploadPCL.Clear()
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Public Sub trgSequenciaPCL_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            ' In SendKeys syntax angle brackets are not special, so this types the five characters
            ' "<ESC>" into the dsPCL cell (column 2). This is the same literal token that
            ' CellValidate writes into the default PCL text.
            If KeyCode = Keys.F3 And trgSequenciaPCL.ColumnIndex = 2 Then

                'X> ESC not work
                My.Computer.Keyboard.SendKeys("<ESC>")

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Public Sub trgSequenciaPCL_KeyPress(ByRef KeyAscii As Short)

        Try

            ' Column 1 (nrSequencia) accepts only digits and Backspace. InStr returns 0 when the
            ' key's character is not in "0123456789", and a KeyAscii of 0 (ByRef) discards the
            ' key. For example, '5' is found at position 6 and passes, while 'a' gives 0, is not
            ' Backspace (8), and is dropped.
            If trgSequenciaPCL.ColumnIndex = 1 Then

                'X> Somente numéricos
                If InStr("0123456789", CStr(VB6VariantMethods.Chr6(KeyAscii))) = 0 And KeyAscii <> Keys.Back Then
                    KeyAscii = 0
                End If

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    'X> Coloca o conteúdo digitado em cada textbox no container
    Public Sub trgSequenciaPCL_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgSequenciaPCL.CellValidate

        Try

            ' Writes below land on whatever row Index points at, so the edited row is selected
            ' first, as in Fetch.
            glfMatrizSequenciaPCL.Index = Row

            Select Case Col

                ' For column 1 a non-empty entry is scanned for duplicates and may set a default
                ' PCL. The value is then normalized with Val and stored. An empty entry skips
                ' straight to the caption and the store.
                Case 1

                    'X> Nova linha (sem sequencia nem PCL)
                    If Value <> "" Then

                        'X> Verifica se a sequencia já foi informada
                        glfMatrizSequenciaPCL.SaveIndex()

                        glfMatrizSequenciaPCL.MoveFirst()

                        Do While Not glfMatrizSequenciaPCL.EOF
                            ' Index <> Row skips the row being edited, so confirming an unchanged
                            ' number is not reported as a duplicate. The comparison uses the typed
                            ' text converted the same way it is stored.
                            If glfMatrizSequenciaPCL.Fields("nrSequencia").AsString = CStr(Val(Value)) And glfMatrizSequenciaPCL.Index <> Row Then
                                ' Example: if another row holds "7" and the user types "07", Val
                                ' gives 7 and CStr gives "7", so it matches. The message is shown,
                                ' Home moves the caret to the start of the cell, and Cancel
                                ' rejects the edit while the sub returns early.
                                supSMsgBox("Sequência já informada.", vbExclamation + vbOKOnly)
                                My.Computer.Keyboard.SendKeys("{HOME}")
                                Cancel = True
                                Exit Sub
                            End If
                            glfMatrizSequenciaPCL.MoveNext()
                        Loop

                        ' Index is back on the edited row from here on.
                        glfMatrizSequenciaPCL.LoadIndex()

                        ' A default PCL is filled in only when the row has none, so a code the
                        ' user already entered is kept. It is built from the raw text: typing "12"
                        ' gives "<ESC>&f12y2X", and typing "012" gives "<ESC>&f012y2X".
                        ' Refresh(Row) redraws the row so the dsPCL column shows the new text.
                        If glfMatrizSequenciaPCL.Fields("dsPCL").AsString = "" Then
                            glfMatrizSequenciaPCL.Fields("dsPCL").AsString = "<ESC>&f" & Value & "y2X"
                            trgSequenciaPCL.Refresh(Row)
                        End If

                    End If

                    ' The caption uses the Val form, so "012" shows as 12. An empty cell also
                    ' reaches this line and gives 0.
                    If Not supAmbienteDesktop() Then
                        'X> Linha
                        mskWUploadPCL.Caption = "Arquivo referente à sequência " & CStr(Val(Value))
                    End If

                    ' Val drops leading zeros and anything after the digits, and an empty cell
                    ' becomes 0, so "007" is stored as "7". The default code above ran on the
                    ' text before this step.
                    Value = Val(Value)

                    'X> Formata de acordo com alguma necessidade do campo
                    glfMatrizSequenciaPCL.Fields("nrSequencia").TrimString = Value

                Case 2

                    'X> Formata de acordo com alguma necessidade do campo
                    glfMatrizSequenciaPCL.Fields("dsPCL").TrimString = Value

                ' Column 3 stores the back-side PCL and then keeps inVersoFixo consistent with it.
                ' Clearing dsPCLVerso clears the flag. Entering one while the flag is empty sets
                ' it to "Sim", and an existing flag value is left alone.
                Case 3

                    'X> Formata de acordo com alguma necessidade do campo
                    glfMatrizSequenciaPCL.Fields("dsPCLVerso").TrimString = Value

                    If glfMatrizSequenciaPCL.Fields("dsPCLVerso").AsString = "" Then
                        glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = ""
                    Else
                        If glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = "" Then
                            glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = "Sim"
                        End If
                    End If

                    ' The row is redrawn because the branch above may have changed column 4 as
                    ' well as column 3.
                    trgSequenciaPCL.Refresh(Row)

                Case 4

                    ' A flag is kept only when the row has a back-side PCL. Without one, whatever
                    ' was typed in column 4 is not stored, and inVersoFixo is blanked.
                    If glfMatrizSequenciaPCL.Fields("dsPCLVerso").AsString = "" Then
                        glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = ""
                    Else
                        'X> Formata de acordo com alguma necessidade do campo
                        glfMatrizSequenciaPCL.Fields("inVersoFixo").TrimString = Value
                    End If

                ' The file name goes into the container with TrimString. RowInfo later reads the
                ' same field for the upload control's text.
                Case 5

                    'X> Formata de acordo com alguma necessidade do campo
                    glfMatrizSequenciaPCL.Fields("dsArquivo").TrimString = Value

            End Select

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

#End Region

#Region "Acesso a Dados"

    Friend Function xxxAltera_ParametrosRelatorio(ByVal parDados As clsContainer) As Boolean

        xxxAltera_ParametrosRelatorio = supExecutaSQL("UPDATE ParametrosRelatorio SET" &
         " nmRelatorio = " & parDados.Fields("nmRelatorio").SQLString2 &
         ", dsTituloPrincipal = " & parDados.Fields("dsTituloPrincipal").SQLString2 &
         ", dsCabecalho1 = " & parDados.Fields("dsCabecalho1").SQLString2 &
         ", dsCabecalho2 = " & parDados.Fields("dsCabecalho2").SQLString2 &
         ", nmFonteTitulo = " & parDados.Fields("nmFonteTitulo").SQLString2 &
         ", nmFonteCabecalho1 = " & parDados.Fields("nmFonteCabecalho1").SQLString2 &
         ", nmFonteCabecalho2 = " & parDados.Fields("nmFonteCabecalho2").SQLString2 &
         ", tmFonteTitulo = " & parDados.Fields("tmFonteTitulo").AsInteger &
         ", tmFonteCabecalho1 = " & parDados.Fields("tmFonteCabecalho1").AsInteger &
         ", tmFonteCabecalho2 = " & parDados.Fields("tmFonteCabecalho2").AsInteger &
         ", inAlinhamentoTitulo = " & parDados.Fields("inAlinhamentoTitulo").AsInteger &
         ", inAlinhamentoCabecalho1 = " & parDados.Fields("inAlinhamentoCabecalho1").AsInteger &
         ", inAlinhamentoCabecalho2 = " & parDados.Fields("inAlinhamentoCabecalho2").AsInteger &
         ", nrLinhasAposTitulo = " & parDados.Fields("nrLinhasAposTitulo").AsInteger &
         ", nrLinhasAposCabecalho1 = " & parDados.Fields("nrLinhasAposCabecalho1").AsInteger &
         ", nrLinhasAposCabecalho2 = " & parDados.Fields("nrLinhasAposCabecalho2").AsInteger &
         ", nmFonteDados = " & parDados.Fields("nmFonteDados").SQLString2 &
         ", tmFonteDados = " & parDados.Fields("tmFonteDados").AsInteger &
         ", tmLinha = " & parDados.Fields("tmLinha").AsInteger &
         ", nrLinhasPagina = " & parDados.Fields("nrLinhasPagina").AsInteger &
         ", inImpressaoGrade = " & parDados.Fields("inImpressaoGrade").SQLString2 &
         ", nrColunas = " & parDados.Fields("nrColunas").AsInteger &
         ", inUsaTrueGrid = " & parDados.Fields("inUsaTrueGrid").SQLString2 &
         ", inSaidaPadrao = " & parDados.Fields("inSaidaPadrao").AsInteger &
         ", dsNomeArquivo = " & parDados.Fields("dsNomeArquivo").SQLString2 &
         ", inSaidaCriptografada = " & parDados.Fields("inSaidaCriptografada").AsInteger &
         ", inImprimeRodape = " & parDados.Fields("inImprimeRodape").AsInteger &
         ", dsTextoFinal = " & parDados.Fields("dsTextoFinal").SQLStringNull &
         ", dsCaminhoFigura = " & parDados.Fields("dsCaminhoFigura").SQLStringNull &
         ", nrCopias = " & parDados.Fields("nrCopias").AsInteger &
         ", vlMargemEsquerda = " & parDados.Fields("vlMargemEsquerda").AsInteger &
         ", vlMargemSuperior = " & parDados.Fields("vlMargemSuperior").AsInteger &
         ", inImprimePanoFundo = " & parDados.Fields("inImprimePanoFundo").AsInteger &
         ", vlCoordenadaXFigura = " & parDados.Fields("vlCoordenadaXFigura").SQLCurrency &
         ", vlCoordenadaYFigura = " & parDados.Fields("vlCoordenadaYFigura").SQLCurrency &
         ", vlComprimentoFigura = " & parDados.Fields("vlComprimentoFigura").SQLCurrency &
         ", vlAlturaFigura = " & parDados.Fields("vlAlturaFigura").SQLCurrency &
         ", inAcentuacao = " & parDados.Fields("inAcentuacao").AsInteger &
         ", inOrientacao = " & parDados.Fields("inOrientacao").AsInteger &
         ", tmPapel = " & parDados.Fields("tmPapel").AsInteger &
         ", inUtilizaAssinatura = " & parDados.Fields("inUtilizaAssinatura").AsInteger &
         ", inIntegradoGD = " & parDados.Fields("inIntegradoGD").AsInteger &
         ", tpDocumentoGD = " & parDados.Fields("tpDocumentoGD").AsInteger &
         " WHERE cdRelatorio = " & parDados.Fields("cdRelatorio").AsInteger, 512, Nothing)

    End Function

    ''' <summary>
    ''' Updates only the figure path and its four measures for one report. Each Decimal is converted
    ''' to Double because supSQLNumber takes that type, and the path goes through supSQLStringNull
    ''' as in the full update.
    ''' </summary>
    Friend Function xxxAltera_ParametrosRelatorio_Figura(ByVal parcdRelatorio As Integer, ByVal pardsCaminhoFigura As String, ByVal parvlCoordenadaXFigura As Decimal, ByVal parvlCoordenadaYFigura As Decimal, ByVal parvlComprimentoFigura As Decimal, ByVal parvlAlturaFigura As Decimal) As Boolean

        xxxAltera_ParametrosRelatorio_Figura = supExecutaSQL("UPDATE ParametrosRelatorio SET" &
         " dsCaminhoFigura = " & supSQLStringNull(pardsCaminhoFigura) &
         ", vlCoordenadaXFigura = " & supSQLNumber(CDbl(parvlCoordenadaXFigura)) &
         ", vlCoordenadaYFigura = " & supSQLNumber(CDbl(parvlCoordenadaYFigura)) &
         ", vlComprimentoFigura = " & supSQLNumber(CDbl(parvlComprimentoFigura)) &
         ", vlAlturaFigura = " & supSQLNumber(CDbl(parvlAlturaFigura)) &
         " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

    End Function

    ''' <summary>
    ''' Deletes every PCL sequence row for the report. xxxInsere_ParametrosRelatorioPCL adds them
    ''' back one row per call.
    ''' </summary>
    Friend Function xxxApaga_ParametrosRelatorioPCL(ByVal parcdRelatorio As Integer) As Boolean

        xxxApaga_ParametrosRelatorioPCL = supExecutaSQL("DELETE FROM" &
         " ParametrosRelatorioPCL" &
         " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

    End Function

    Friend Function xxxConsulta_ColunasRelatorio(ByVal parcdRelatorio As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String

        ' nrColuna orders the rows but is not selected, so a column's number is known only by its
        ' position in parRetorno.
        strSQL = "SELECT dsTituloColuna, inAlinhamentoTitulo, tmColuna, inAlinhamentoDados"
        strSQL = strSQL & ", inFormato, inTraduzValores, inColunaVisivel"
        strSQL = strSQL & " FROM ColunasRelatorio"
        strSQL = strSQL & " WHERE cdRelatorio = " & parcdRelatorio
        strSQL = strSQL & " ORDER BY nrColuna"

        xxxConsulta_ColunasRelatorio = parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Friend Function xxxConsulta_ParametrosRelatorio(ByVal parcdRelatorio As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String

        ' Loads every column of the report's parameter row into parRetorno. The Boolean comes
        ' straight from LoadFromSQL.
        strSQL = "SELECT * FROM ParametrosRelatorio" & _
         " WHERE cdRelatorio = " & parcdRelatorio

        xxxConsulta_ParametrosRelatorio = parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Friend Function xxxConsulta_ParametrosRelatorio_Diferente(ByVal parcdRelatorio As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String

        ' Lists the code and name of every report except the given one.
        strSQL = "SELECT cdRelatorio, nmRelatorio"
        strSQL = strSQL & " FROM ParametrosRelatorio"
        strSQL = strSQL & " WHERE cdRelatorio <> " & parcdRelatorio

        xxxConsulta_ParametrosRelatorio_Diferente = parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Friend Function xxxConsulta_ParametrosRelatorioPCL(ByVal parcdRelatorio As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String

        ' Selects the five fields the grid handlers read, under the same names, ordered by
        ' sequence number.
        strSQL = "SELECT nrSequencia, dsPCL, dsPCLVerso, inVersoFixo, dsArquivo"
        strSQL = strSQL & " FROM ParametrosRelatorioPCL"
        strSQL = strSQL & " WHERE cdRelatorio = " & parcdRelatorio
        strSQL = strSQL & " ORDER BY nrSequencia"

        xxxConsulta_ParametrosRelatorioPCL = parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Friend Function xxxExclui_ColunasRelatorio(ByVal parcdRelatorio As Integer) As Boolean

        ' Removes all column definitions of the report, by cdRelatorio alone.
        xxxExclui_ColunasRelatorio = supExecutaSQL("DELETE FROM" & _
         " ColunasRelatorio" & _
         " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

    End Function

    Friend Function xxxExclui_ParametrosRelatorio(ByVal parcdRelatorio As Integer) As Boolean

        ' Removes the report's parameter row. The column and PCL rows are deleted by their own
        ' functions.
        xxxExclui_ParametrosRelatorio = supExecutaSQL("DELETE FROM ParametrosRelatorio" & _
         " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

    End Function

    Friend Function xxxExiste_ParametrosRelatorio(ByVal parcdRelatorio As Integer) As Boolean

        ' Builds a select on cdRelatorio and returns supExisteSQL's Boolean for it.
        xxxExiste_ParametrosRelatorio = supExisteSQL("SELECT cdRelatorio FROM ParametrosRelatorio" &
         " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

    End Function

    Friend Function xxxInsere_ColunasRelatorio(ByVal parcdRelatorio As Integer, ByVal parnrColuna As Short, ByVal pardsTituloColuna As String, ByVal partmColuna As Short, ByVal parinFormato As String, ByVal parinTraduzValores As String, ByVal parinColunaVisivel As String, ByVal parinAlinhamentoTitulo As Short, ByVal parinAlinhamentoDados As Short) As Boolean

        ' Quoted columns go through supSQLString, and the Short arguments are concatenated as
        ' plain numbers. The column list and the value list must stay in the same order; for
        ' instance, the two alignment values come last in both.
        xxxInsere_ColunasRelatorio = supExecutaSQL("INSERT INTO ColunasRelatorio (cdRelatorio, nrColuna, dsTituloColuna" & _
         ", tmColuna, inFormato, inTraduzValores, inColunaVisivel" & _
         ", inAlinhamentoTitulo, inAlinhamentoDados" & _
         ") VALUES (" & parcdRelatorio & _
         ", " & parnrColuna & _
         ", " & supSQLString(pardsTituloColuna) & _
         ", " & partmColuna & _
         ", " & supSQLString(parinFormato) & _
         ", " & supSQLString(parinTraduzValores) & _
         ", " & supSQLString(parinColunaVisivel) & _
         ", " & parinAlinhamentoTitulo & _
         ", " & parinAlinhamentoDados & _
         ")", 512, Nothing)

    End Function

    Friend Function xxxInsere_ParametrosRelatorio(ByVal parDados As clsContainer) As Boolean

        ' The column list names vlMargemSuperior before vlMargemEsquerda, and the values follow
        ' that same order, so the pairs line up. When adding a column, extend both lists at the
        ' same position. Each field uses the same formatter as in the update.
        xxxInsere_ParametrosRelatorio = supExecutaSQL("INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, dsTituloPrincipal, dsCabecalho1" & _
         ", dsCabecalho2, nmFonteTitulo, nmFonteCabecalho1, nmFonteCabecalho2, tmFonteTitulo" & _
         ", tmFonteCabecalho1, tmFonteCabecalho2, inAlinhamentoTitulo, inAlinhamentoCabecalho1" & _
         ", inAlinhamentoCabecalho2, nrLinhasAposTitulo, nrLinhasAposCabecalho1" & _
         ", nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, tmLinha, nrLinhasPagina" & _
         ", inImpressaoGrade, nrColunas, inUsaTrueGrid, inSaidaPadrao, dsNomeArquivo" & _
         ", inSaidaCriptografada, inImprimeRodape, dsTextoFinal, dsCaminhoFigura, nrCopias" & _
         ", vlMargemSuperior, vlMargemEsquerda, inImprimePanoFundo, vlCoordenadaXFigura" & _
         ", vlCoordenadaYFigura, vlComprimentoFigura, vlAlturaFigura, inAcentuacao" & _
         ", inOrientacao, tmPapel, inUtilizaAssinatura" & _
         ", inIntegradoGD, tpDocumentoGD" & _
         ") VALUES (" & parDados.Fields("cdRelatorio").AsInteger & _
         ", " & parDados.Fields("nmRelatorio").SQLString2 & _
         ", " & parDados.Fields("dsTituloPrincipal").SQLString2 & _
         ", " & parDados.Fields("dsCabecalho1").SQLString2 & _
         ", " & parDados.Fields("dsCabecalho2").SQLString2 & _
         ", " & parDados.Fields("nmFonteTitulo").SQLString2 & _
         ", " & parDados.Fields("nmFonteCabecalho1").SQLString2 & _
         ", " & parDados.Fields("nmFonteCabecalho2").SQLString2 & _
         ", " & parDados.Fields("tmFonteTitulo").AsInteger & _
         ", " & parDados.Fields("tmFonteCabecalho1").AsInteger & _
         ", " & parDados.Fields("tmFonteCabecalho2").AsInteger & _
         ", " & parDados.Fields("inAlinhamentoTitulo").AsInteger & _
         ", " & parDados.Fields("inAlinhamentoCabecalho1").AsInteger & _
         ", " & parDados.Fields("inAlinhamentoCabecalho2").AsInteger & _
         ", " & parDados.Fields("nrLinhasAposTitulo").AsInteger & _
         ", " & parDados.Fields("nrLinhasAposCabecalho1").AsInteger & _
         ", " & parDados.Fields("nrLinhasAposCabecalho2").AsInteger & _
         ", " & parDados.Fields("nmFonteDados").SQLString2 & _
         ", " & parDados.Fields("tmFonteDados").AsInteger & _
         ", " & parDados.Fields("tmLinha").AsInteger & _
         ", " & parDados.Fields("nrLinhasPagina").AsInteger & _
         ", " & parDados.Fields("inImpressaoGrade").SQLString2 & _
         ", " & parDados.Fields("nrColunas").AsInteger & _
         ", " & parDados.Fields("inUsaTrueGrid").SQLString2 & _
         ", " & parDados.Fields("inSaidaPadrao").AsInteger & _
         ", " & parDados.Fields("dsNomeArquivo").SQLString2 & _
         ", " & parDados.Fields("inSaidaCriptografada").AsInteger & _
         ", " & parDados.Fields("inImprimeRodape").AsInteger & _
         ", " & parDados.Fields("dsTextoFinal").SQLStringNull & _
         ", " & parDados.Fields("dsCaminhoFigura").SQLStringNull & _
         ", " & parDados.Fields("nrCopias").AsInteger & _
         ", " & parDados.Fields("vlMargemSuperior").AsInteger & _
         ", " & parDados.Fields("vlMargemEsquerda").AsInteger & _
         ", " & parDados.Fields("inImprimePanoFundo").AsInteger & _
         ", " & parDados.Fields("vlCoordenadaXFigura").SQLCurrency & _
         ", " & parDados.Fields("vlCoordenadaYFigura").SQLCurrency & _
         ", " & parDados.Fields("vlComprimentoFigura").SQLCurrency & _
         ", " & parDados.Fields("vlAlturaFigura").SQLCurrency & _
         ", " & parDados.Fields("inAcentuacao").AsInteger & _
         ", " & parDados.Fields("inOrientacao").AsInteger & _
         ", " & parDados.Fields("tmPapel").AsInteger & _
         ", " & parDados.Fields("inUtilizaAssinatura").AsInteger & _
         ", " & parDados.Fields("inIntegradoGD").AsInteger & _
         ", " & parDados.Fields("tpDocumentoGD").AsInteger & _
         ")", 512, Nothing)

    End Function

    Friend Function xxxInsere_ParametrosRelatorioPCL(ByVal parcdRelatorio As Integer, ByVal parnrSequencia As Short, ByVal pardsPCL As String, ByVal pardsPCLVerso As String, ByVal parinVersoFixo As Short, ByVal pardsArquivo As String) As Boolean

        ' Inserts one PCL sequence row. The text fields are quoted with supSQLString, and
        ' nrSequencia and inVersoFixo are written as plain numbers, in the same order as the
        ' column list.
        xxxInsere_ParametrosRelatorioPCL = supExecutaSQL("INSERT INTO ParametrosRelatorioPCL" & _
         " (cdRelatorio, nrSequencia, dsPCL, dsPCLVerso, inVersoFixo, dsArquivo)" & _
         " VALUES (" & parcdRelatorio & _
         ", " & parnrSequencia & _
         ", " & supSQLString(pardsPCL) & _
         ", " & supSQLString(pardsPCLVerso) & _
         ", " & parinVersoFixo & _
         ", " & supSQLString(pardsArquivo) & _
         ")", 512, Nothing)

    End Function
#End Region

End Class
