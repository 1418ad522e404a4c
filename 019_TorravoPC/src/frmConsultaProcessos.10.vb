' Writes the "Informações gerais" block for the current row of snpProcesso into the spreadsheet
' through the supXLS helpers, one label/value pair per row. It uses two row cursors. locLinha
' drives a left column of labels in columns 1-3 and values in column 4. loclinhaProc is derived
' from locLinha so that a second column of labels and values in columns 10-11 starts beside the
' left column. The Custas table is read to total the costs. A long observation is written last,
' split across up to five rows, and locLinha is left below the block.
Imports LannoLia.modSUSQL
Imports LannoLia.modSUEXCEL
Imports LannoLia.modTALMERIA
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm
#Region "Rotinas"

    ''' <summary>
    ''' Returns True only when every cell has been written. An early exit or the error handler
    ''' leaves the initial False in place.
    ''' </summary>
    Public Function funImprimeProcesso() As Boolean
        On Error GoTo TrataErro
        funImprimeProcesso = False

        Dim rsRecordsetExcel As DAORecordset
        Dim observacao As String = ""
        Dim linhaObs As String = ""
        Dim contador As Short
        Dim totalCustas As Double

        ' The section title spans columns 1-13 on the first row. All later rows are positioned
        ' relative to this row.
        supXLSImprimeCelula("Informações gerais", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        supXLSPintaCelulas(locLinha, 1, locLinha, 1, 15)

        supXLSPulaLinha(2, locLinha)
        supXLSImprimeCelula("Código: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' When the frame caption is no longer the literal "Processo", the caption is appended to
        ' the code, for example "123 - caption".
        If fraProcesso.Caption <> "Processo" Then
            supXLSImprimeCelula(snpProcesso("cdProcesso").Value & " - " & fraProcesso.Caption, locLinha, 4, "E", 10, 0, "", 0, 0, "")
        Else
            supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Processo Origem: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        supXLSImprimeCelula(snpProcesso("cdprocessoorigem"), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Área: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Lookups run only on non-null keys. A null key leaves the value cell empty instead of
        ' passing Null to ProcuraArea.
        If Not IsNull(snpProcesso("cdarea")) Then supXLSImprimeCelula(ProcuraArea(snpProcesso("cdarea").Value), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Tipo de Ação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' The action-type lookup is keyed by both area and action type, so both fields must be
        ' non-null.
        If Not IsNull(snpProcesso("cdarea")) And Not IsNull(snpProcesso("cdtipoacao")) Then supXLSImprimeCelula(ProcuraTipoAcao((snpProcesso("cdarea").Value), snpProcesso("cdtipoacao").Value), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Assunto: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' The subject is looked up by area, action type and subject, and it is cut to its first 30
        ' characters to keep the row short.
        If Not IsNull(snpProcesso("cdarea")) And Not IsNull(snpProcesso("cdtipoacao")) And Not IsNull(snpProcesso("cdassunto")) Then supXLSImprimeCelula(Mid(ProcuraAssunto(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value, snpProcesso("cdassunto").Value), 1, 30), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Órgão: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If Not IsNull(snpProcesso("cdOrgao")) Then supXLSImprimeCelula(ProcuraOrgao(snpProcesso("cdOrgao").Value), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Vara: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If Not IsNull(snpProcesso("cdOrgao")) And Not IsNull(snpProcesso("cdVara")) Then supXLSImprimeCelula(ProcuraVara((snpProcesso("cdOrgao").Value), snpProcesso("cdVara").Value), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Natureza: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Only the codes "A" and "J" are translated. Any other value, including Null, leaves the
        ' value cell blank. The same pattern holds for the procedure, judgment, situation and TJ
        ' rows below.
        If snpProcesso("inNatureza").Value = "A" Then
            supXLSImprimeCelula("Administrativo", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("inNatureza").Value = "J" Then
            supXLSImprimeCelula("Judicial", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Procedimento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If snpProcesso("intipoprocedimento").Value = 1 Then
            supXLSImprimeCelula("Cautelar", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("intipoprocedimento").Value = 2 Then
            supXLSImprimeCelula("Especial", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("intipoprocedimento").Value = 3 Then
            supXLSImprimeCelula("Ordinário", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("intipoprocedimento").Value = 4 Then
            supXLSImprimeCelula("Rito Sumário", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Julgamento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' The judgment codes run from 1 to 5. An unmatched code writes nothing.
        If Not IsNull(snpProcesso("cdjulgamento")) Then
            If snpProcesso("cdjulgamento").Value = 1 Then supXLSImprimeCelula("Acordo", locLinha, 4, "E", 10, 0, "", 0, 0, "")
            If snpProcesso("cdjulgamento").Value = 2 Then supXLSImprimeCelula("Procedente", locLinha, 4, "E", 10, 0, "", 0, 0, "")
            If snpProcesso("cdjulgamento").Value = 3 Then supXLSImprimeCelula("Parcialmente Procedente", locLinha, 4, "E", 10, 0, "", 0, 0, "")
            If snpProcesso("cdjulgamento").Value = 4 Then supXLSImprimeCelula("Improcedente", locLinha, 4, "E", 10, 0, "", 0, 0, "")
            If snpProcesso("cdjulgamento").Value = 5 Then supXLSImprimeCelula("Extinção sem Julgamento do Mérito", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Situação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If snpProcesso("inSituacaoProcesso").Value = "A" Then
            supXLSImprimeCelula("Ativo", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("inSituacaoProcesso").Value = "B" Then
            supXLSImprimeCelula("Baixado", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Situação no TJ: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If snpProcesso("inRejeitadoTJ").Value = "S" Then
            supXLSImprimeCelula("Rejeitado", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        ElseIf snpProcesso("inRejeitadoTJ").Value = "N" Then
            supXLSImprimeCelula("Aceito", locLinha, 4, "E", 10, 0, "", 0, 0, "")
        End If

        ' The three petition rows appear only when frmSAJ is visible and the nature is judicial.
        ' Their values are the tooltip texts of the image controls.
        If frmSAJ.Visible And snpProcesso("inNatureza").Value = "J" Then
            supXLSPulaLinha(1, locLinha)
            supXLSImprimeCelula("Petição Inicial: ", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
            supXLSImprimeCelula(imgPetInicial.ToolTipText, locLinha, 4, "E", 10, 0, "", 0, 0, "")
            supXLSPulaLinha(1, locLinha)
            supXLSImprimeCelula("Petição Intermediária: ", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
            supXLSImprimeCelula(imgPetIntermediaria.ToolTipText, locLinha, 4, "E", 10, 0, "", 0, 0, "")
            supXLSPulaLinha(1, locLinha)
            supXLSImprimeCelula("Intimação: ", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
            supXLSImprimeCelula(imgIntimacao.ToolTipText, locLinha, 4, "E", 10, 0, "", 0, 0, "")
            supXLSPulaLinha(1, locLinha)
            ' Counting the row steps from the header row L, the left column has reached L+17 in
            ' this branch and L+14 in the other. The subtraction of 14 or 11 therefore puts
            ' loclinhaProc on L+3 in both cases, the "Processo Origem" row, where the right-hand
            ' column begins.
            loclinhaProc = locLinha - 14
        Else
            supXLSPulaLinha(1, locLinha)
            loclinhaProc = locLinha - 11
        End If
        supXLSImprimeCelula("Número Distribuição: ", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("nrDistribuicao"), locLinha, 4, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, locLinha)
        ' From here on the right-hand labels go to column 10 and the values to column 11,
        ' advancing loclinhaProc rather than locLinha. Data de Distribuição lands on L+3, and each
        ' following item moves down one row.
        supXLSImprimeCelula("Data de Distribuição: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("dtDistribuicao"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA1)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Data de Inclusão: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("dtInclusao"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA1)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número de Folhas: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("nrfolhas"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número de Volumes: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("nrvolumes"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número da Pasta: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("nrPasta"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor da Causa: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        ' Monetary fields are passed through FormatCurrency only when non-null. A null field
        ' prints an empty string.
        supXLSImprimeCelula(If(Not IsNull(snpProcesso("vlCausa").Value), FormatCurrency(snpProcesso("vlCausa").Value), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor Pedido da Causa: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(If(Not IsNull(snpProcesso("vlPedidoCausa").Value), FormatCurrency(snpProcesso("vlPedidoCausa").Value), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Sucumb. Calculada: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(If(Not IsNull(snpProcesso("vlSucumbenciaCalculado").Value), FormatCurrency(snpProcesso("vlSucumbenciaCalculado").Value), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Sucumb. Recebida: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(If(Not IsNull(snpProcesso("vlSucumbenciaRecebido").Value), FormatCurrency(snpProcesso("vlSucumbenciaRecebido").Value), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor Estimado: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(If(Not IsNull(snpProcesso("vlEstimado").Value), FormatCurrency(snpProcesso("vlEstimado").Value), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor das Custas: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        ' The costs are not stored on the process row. They are totalled from every Custas row
        ' that shares the process code, which CLng converts to a whole number for the SQL text.
        glbSQL = "SELECT * FROM Custas WHERE cdProcesso = " & CLng(snpProcesso("cdProcesso").Value)
        ' If the query cannot be opened, the mouse pointer is reset and the function exits with
        ' False. Rows already written stay in the sheet.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,LannoLia.TipoRecordset.RECORDSET_SNAPSHOT , glbPlataforma, rsRecordsetExcel) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function
        End If
        If Not (rsRecordsetExcel.EOF) Then
            totalCustas = 0
            ' Null amounts are skipped. With no matching rows the total stays at 0, so the value
            ' prints as zero currency.
            While Not (rsRecordsetExcel.EOF)
                If Not IsNull(rsRecordsetExcel("vldasCustas").Value) Then totalCustas = totalCustas + rsRecordsetExcel("vldasCustas").Value
                rsRecordsetExcel.MoveNext()
            End While
        End If
        ' The snapshot is closed here, before anything further is written.
        rsRecordsetExcel.Close()
        supXLSImprimeCelula(If(Not IsNull(totalCustas), FormatCurrency(totalCustas), ""), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número Envio ao TJ: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "")
        supXLSImprimeCelula(snpProcesso("cdEnvio"), loclinhaProc, 11, "E", 10, 0, "", 0, 0, "")

        supXLSPulaLinha(1, loclinhaProc)
        ' The observation returns to the left cursor locLinha, below the last left-hand row, with
        ' its label merged over columns 1-2.
        supXLSImprimeCelula("Observação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "S")
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
        If Not IsNull(snpProcesso("dsobservacao")) Then
            observacao = snpProcesso("dsobservacao").Value
        End If
        Dim iniObs As Short
        iniObs = 1
        Dim fimObs As Short
        fimObs = 1000
        linhaObs = 0
        ' The observation is written in at most five chunks, one spreadsheet row each. Any text
        ' still left after the fifth chunk is not written.
        For contador = 1 To 5
            ' Text longer than 1000 characters is cut at the last space within its first 1000. For
            ' example, with a space at position 995, characters 1-995 form this chunk.
            If observacao.Length > 1000 Then
                observacao = Mid(observacao, 1, 1000)
                linhaObs = InStrRev(observacao, " ")
                fimObs = fimObs + 1000
            ElseIf observacao.Length > 0 Then
                linhaObs = InStrRev(observacao, "")
            End If
            If observacao.Length > 0 Then
                ' The leading apostrophe makes Excel keep the chunk as literal text. Carriage
                ' returns are removed before the chunk is placed in column 2.
                supXLSImprimeCelula("'" & Replace(Mid(observacao, 1, linhaObs), Chr(13), ""), locLinha, 2, "J", 10, 0, "", 0, 0, "S", 0, "", True)
                ' Column 2 is widened and the row height adjusted before the chunk is merged
                ' across columns 2-10, so the long text fits the row.
                supXLSAjustaColuna(2, 100)
                supXLSAjustaLinha(locLinha, 0)
                supXLSAgrupaCelulas(locLinha, 2, locLinha, 10)
                supXLSPulaLinha(1, locLinha)
                ' iniObs moves past the printed chunk. The remainder is then re-read from the
                ' original field, not from the truncated copy. In the example above, the next
                ' chunk starts at character 996.
                iniObs = iniObs + linhaObs
                observacao = Mid(snpProcesso("dsobservacao").Value, iniObs)
            End If
        Next
        ' The explicit return keeps the normal path from falling into the error handler below.
        Return True

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome. Result 1 retries the failing statement with Resume.
        ' Result 2 clears the form with supLimpaForm. Any other result leaves the function with
        ' False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function
#End Region

End Class
