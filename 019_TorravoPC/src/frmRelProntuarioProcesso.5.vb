' Writes one legal process record from the form's snpProcesso recordset into an Excel sheet
' through the supXLS helper routines, with the form-level row counter locLinha as the write
' position. The left block has labels merged across columns 1–3 and values in column 4, with coded
' fields turned into readable text. A right-hand block is then written back up beside it (labels
' in column 10, values in column 11) using a second counter, loclinhaProc. That block includes a
' court-costs total summed from the Custas table. When the observation checkbox is ticked, the
' free-text observation is split into word-aligned rows of at most 1000 characters below the left
' block.
Imports PrilaLio
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm


#Region "Funções"
    ''' <summary>
    ''' Returns True only after every section is written; any early exit or trapped error leaves the
    ''' False set at the start.
    ''' </summary>
    Function funImprimeProcesso() As Boolean
        On Error GoTo funErro

        ' Snapshot over the Custas rows of this process; it is closed in the normal path and again
        ' in the error handler if still set.
        Dim rec As DAORecordset
        ' Despite its name, inside the observation loop this holds the length of the current
        ' chunk, stored as text and read back with CInt.
        Dim locMsgErro As String
        Dim locValor As Double
        ' Holds the observation text still to be printed, trimmed to at most 1000 characters per
        ' pass.
        Dim locTamanhoMaximo As String
        ' 1-based position in the full observation where the next chunk starts.
        Dim locInicio As Short
        Dim locConta As Short
        Dim locSoma1 As Short

        funImprimeProcesso = False
        locMsgErro = ""
        locTamanhoMaximo = ""

        '******************************************
        'Processos
        '******************************************
        supXLSPulaLinha(1, locLinha)
        ' Section title row, merged across columns 1–13, with its first cell painted.
        supXLSImprimeCelula("Informações Gerais", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.AZUL_CEU)

        ' Two rows down leaves a blank line between the title and the first field.
        supXLSPulaLinha(2, locLinha)
        supXLSImprimeCelula("Código: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' The process code is printed with the suffix returned by funRetornaTipoJuntada appended.
        supXLSImprimeCelula(Me.snpProcesso.Item("cdProcesso").Value & funRetornaTipoJuntada(), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Processo Origem: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        supXLSImprimeCelula(Me.snpProcesso.Item("cdprocessoorigem"), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Área: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Lookups run only for non-null keys; a null key leaves the value cell empty while the
        ' label row is still written.
        If IsNull(Me.snpProcesso.Item("cdarea")) = False Then supXLSImprimeCelula(ProcuraArea(Me.snpProcesso.Item("cdarea").Value), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Tipo de Ação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Action type is looked up under its area, so both keys must be present; otherwise the
        ' cell stays blank.
        If IsNull(Me.snpProcesso.Item("cdarea")) = False And IsNull(Me.snpProcesso.Item("cdtipoacao")) = False Then supXLSImprimeCelula(ProcuraTipoAcao(Me.snpProcesso.Item("cdarea").Value, Me.snpProcesso.Item("cdtipoacao").Value), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Assunto: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Subject needs the full area, action type and subject key chain.
        If IsNull(Me.snpProcesso.Item("cdarea")) = False And IsNull(Me.snpProcesso.Item("cdtipoacao")) = False And IsNull(Me.snpProcesso.Item("cdassunto")) = False Then supXLSImprimeCelula(ProcuraAssunto(Me.snpProcesso.Item("cdarea").Value, Me.snpProcesso.Item("cdtipoacao").Value, Me.snpProcesso.Item("cdassunto").Value), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Órgão: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If IsNull(Me.snpProcesso.Item("cdOrgao")) = False Then supXLSImprimeCelula(ProcuraOrgao(Me.snpProcesso.Item("cdOrgao").Value), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Vara: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Court division is keyed under its agency, so it is looked up only when both codes are
        ' present.
        If IsNull(Me.snpProcesso.Item("cdOrgao")) = False And IsNull(Me.snpProcesso.Item("cdVara")) = False Then supXLSImprimeCelula(ProcuraVara(Me.snpProcesso.Item("cdOrgao").Value, Me.snpProcesso.Item("cdVara").Value), locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Natureza: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Single-letter codes become text; any other value leaves the cell blank.
        If Me.snpProcesso.Item("inNatureza").Value = "A" Then
            supXLSImprimeCelula("Administrativo", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("inNatureza").Value = "J" Then
            supXLSImprimeCelula("Judicial", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Procedimento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' Procedure codes 1–4 map to labels; other numbers print nothing.
        If Me.snpProcesso.Item("intipoprocedimento").Value = 1 Then
            supXLSImprimeCelula("Cautelar", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("intipoprocedimento").Value = 2 Then
            supXLSImprimeCelula("Especial", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("intipoprocedimento").Value = 3 Then
            supXLSImprimeCelula("Ordinário", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("intipoprocedimento").Value = 4 Then
            supXLSImprimeCelula("Rito Sumário", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Julgamento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' A null judgment, or a code outside 1–5, leaves the value cell empty.
        If IsNull(Me.snpProcesso.Item("cdjulgamento")) = False Then
            If Me.snpProcesso.Item("cdjulgamento").Value = 1 Then
                supXLSImprimeCelula("Acordo", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
            End If
            If Me.snpProcesso.Item("cdjulgamento").Value = 2 Then
                supXLSImprimeCelula("Procedente", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
            End If
            If Me.snpProcesso.Item("cdjulgamento").Value = 3 Then
                supXLSImprimeCelula("Parcialmente Procedente", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
            End If
            If Me.snpProcesso.Item("cdjulgamento").Value = 4 Then
                supXLSImprimeCelula("Improcedente", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
            End If
            If Me.snpProcesso.Item("cdjulgamento").Value = 5 Then
                supXLSImprimeCelula("Extinção sem Julgamento do Mérito", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
            End If
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Situação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        If Me.snpProcesso.Item("inSituacaoProcesso").Value = "A" Then
            supXLSImprimeCelula("Ativo", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("inSituacaoProcesso").Value = "B" Then
            supXLSImprimeCelula("Baixado", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        End If

        supXLSPulaLinha(1, locLinha)
        supXLSImprimeCelula("Situação no TJ: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
        ' S prints Rejeitado and N prints Aceito; other values leave the cell blank.
        If Me.snpProcesso.Item("inRejeitadoTJ").Value = "S" Then
            supXLSImprimeCelula("Rejeitado", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        ElseIf Me.snpProcesso.Item("inRejeitadoTJ").Value = "N" Then
            supXLSImprimeCelula("Aceito", locLinha, 4, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)
        End If

        '------------------------------
        supXLSPulaLinha(1, locLinha)

        ' Reaches back 11 rows so the right-hand block lines up with the left. If each
        ' supXLSPulaLinha(1, x) moves x down one row, then with the code row at R the current row
        ' is R+12 here, and loclinhaProc becomes R+1, the Processo Origem row. The 11 right-hand
        ' fields then fill rows R+1 to R+11, matching the left fields.
        loclinhaProc = locLinha - 11

        supXLSImprimeCelula("Número da Distribuição: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("nrDistribuicao"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Data de Distribuição: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("dtDistribuicao"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  , XL_FORMATO.XL_DATA2,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Data de Inclusão: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("dtInclusao"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  , XL_FORMATO.XL_DATA2,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número de Folhas: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("nrfolhas"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número de Volumes: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("nrvolumes"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número da Pasta: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("nrPasta"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor da Causa: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        ' FormatCurrency renders the amount as text in the system locale's currency format.
        supXLSImprimeCelula(FormatCurrency(Me.snpProcesso.Item("vlCausa").Value), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Sucumb. Calculada: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(FormatCurrency(Me.snpProcesso.Item("vlSucumbenciaCalculado").Value), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Sucumb. Recebida: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(FormatCurrency(Me.snpProcesso.Item("vlSucumbenciaRecebido").Value), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Valor das Custas: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        'CALCULA CUSTAS
        glbSQL = "SELECT * FROM Custas "
        ' The process code is appended without quotes, so it is used as a numeric literal in the
        ' query.
        glbSQL = glbSQL & "WHERE cdProcesso = " & Me.snpProcesso.Item("cdProcesso").Value
        ' If the recordset can't be opened, the mouse pointer is restored and the function exits,
        ' returning False.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rec) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Function
        End If
        ' Adds up vldasCustas over all cost rows of the process; with no rows, locValor keeps its
        ' default of 0 and 0 is printed.
        If rec.EOF = False Then
            locValor = 0
            While rec.EOF = False
                locValor = locValor + rec.Item("vldasCustas").Value
                rec.MoveNext()
            End While
        End If
        rec.Close()
        rec = Nothing
        'apresenta custa
        supXLSImprimeCelula(FormatCurrency(locValor), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)
        supXLSImprimeCelula("Número Envio ao TJ: ", loclinhaProc, 10, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0,  ,  ,  ,  , False)
        supXLSImprimeCelula(Me.snpProcesso.Item("cdEnvio"), loclinhaProc, 11, "E", 10, 0,  ,  , 0,  ,  ,  ,  , False)

        supXLSPulaLinha(1, loclinhaProc)


        '######################################
        'Observação
        If Me.chImprimeObservacao.Value = 1 Then
            ' The label goes on the current left-block row, the row after the last left field, in
            ' column 2; the first chunk of text shares that row.
            supXLSImprimeCelula("Observação: ", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO,  ,  , 0, "S",  ,  ,  , False)

            ' A null observation leaves the text empty, so the loop below prints nothing and only
            ' the label appears.
            If IsNull(Me.snpProcesso.Item("dsobservacao")) = False Then locTamanhoMaximo = Me.snpProcesso.Item("dsobservacao").Value

            locInicio = 1
            locConta = 1000
            locMsgErro = 0

            ' At most five chunks are printed, so text beyond the fifth chunk does not appear.
            For locSoma1 = 1 To 5
                ' A chunk is cut to 1000 characters and then ends at its last space, if it has one,
                ' so words are not split across rows.
                If Len(locTamanhoMaximo) > 1000 Then
                    locTamanhoMaximo = Mid(locTamanhoMaximo, 1, 1000)
                    ' Example: a 1200-character text whose last space in the first 1000 is at 980
                    ' gives a first chunk of 980 characters, trailing space included.
                    locMsgErro = InStrRev(locTamanhoMaximo, " ")
                    If CInt(locMsgErro) = 0 Then locMsgErro = 1000
                    locConta = locConta + 1000
                ElseIf Len(locTamanhoMaximo) > 0 Then
                    ' InStrRev with an empty search string returns the default start, which is the
                    ' text length, so a short remainder is printed whole.
                    locMsgErro = InStrRev(locTamanhoMaximo, "")
                End If
                If Len(locTamanhoMaximo) > 0 Then
                    ' Column 3 is widened before writing so the row-height adjustment that follows
                    ' measures the wrapped text at this width.
                    supXLSAjustaColuna(3, 70)
                    ' The leading apostrophe makes Excel keep the chunk as text, and carriage
                    ' returns are stripped before writing.
                    supXLSImprimeCelula("'" & Replace(Mid(locTamanhoMaximo, 1, CInt(locMsgErro)), vbCr, ""), locLinha, 3, "J", 10, 0,  ,  , 0, "S",  ,  , True)
                    supXLSAjustaColuna(2, 100)
                    supXLSAjustaLinha(locLinha)
                    ' The chunk is then merged across columns 3–10 on its row.
                    supXLSAgrupaCelulas(locLinha, 3, locLinha, 10)
                    supXLSPulaLinha(1, locLinha)

                    ' Continuing the example, locInicio moves from 1 to 981, so the next pass
                    ' takes the remaining 220 characters.
                    locInicio = locInicio + locMsgErro
                    ' Re-reads from the full field rather than the trimmed copy; once locInicio
                    ' passes the end, Mid returns an empty string and later passes print nothing.
                    locTamanhoMaximo = Mid(Me.snpProcesso.Item("dsobservacao").Value, locInicio)
                End If
            Next
            ' Column 3 goes back to 8.43, Excel's default width, after the observation rows are
            ' done.
            supXLSAjustaColuna(3, 8.43)
        End If

        funImprimeProcesso = True

        Exit Function
funErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' A result of 1 retries the failing statement with Resume, and 2 clears the form; either
        ' way, without a Resume the function returns False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

        ' Closes the costs recordset only while it is still assigned, that is, when the error came
        ' before it was released.
        If Not rec Is Nothing Then rec.Close()

    End Function
#End Region

End Class
