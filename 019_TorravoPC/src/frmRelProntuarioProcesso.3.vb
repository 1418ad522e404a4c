' Builds parts of a process dossier spreadsheet report: it adds debt certificate amounts to
' running totals, and prints a costs section and an involved-persons section. Both print methods
' read the current process from snpProcesso, build their query in the shared glbSQL, and write
' through the supXLS helpers, which advance the shared row counter locLinha so each section starts
' below the last one. funImprimePessoa needs funFiltrosTipoPessoa to fill the shared locWHERE
' field before its query is completed. Errors in the print methods go to supVerificaErro: result 1
' re-runs the failing statement and result 2 clears the form.
Imports IXRORA.Dominio
Imports IXRORA.Controlador
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary
Imports VBLibrary.VBRUN


Partial Friend Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Adds one certificate's amounts to totals passed ByRef, so a caller can call it once per
    ''' certificate to accumulate them. Only the first Dados entry is read. Year, number, issue date
    ''' and name are overwritten each call, so they end up holding the last certificate's values.
    ''' </summary>
    Private Sub subImprimeCertidao_SomaDebitosCertidao(ByVal pCertidao As DTOCertidaoDividaAtiva, ByRef parDataAnoCertidao As Short, ByRef parNrCertidao As Integer, ByRef pardtEmissao As String, ByRef parnmPessoa As String, ByRef parSomaDevlTributoOriginal As Decimal, ByRef parSomaDevlJuro As Decimal, ByRef parSomaDevlMulta As Decimal, ByRef parSomaDevlCorrecao As Decimal, ByRef parSomaDevlTributo As Decimal)

        ' The grand total is rounded once from the unrounded sums, so it can differ by a cent from
        ' the sum of the rounded parts. For example, principal 1.004 and interest 1.004 round to
        ' 1.00 each, giving 2.00, but their total of 2.008 rounds to 2.01.
        Dim somaPrincipal = Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Principal.Valor)) + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Juros.Valor)) + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Multa.Valor)) + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Correcao.Valor)), 2, MidpointRounding.AwayFromZero)

        parDataAnoCertidao = pCertidao.Ano
        parNrCertidao = pCertidao.Numero
        ' The Decimal total is widened to Double for the addition and converted back to Decimal on
        ' assignment.
        parSomaDevlTributo = CDbl(parSomaDevlTributo) + somaPrincipal

        parSomaDevlTributoOriginal = CDbl(parSomaDevlTributoOriginal) + Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Principal.Valor)), 2, MidpointRounding.AwayFromZero)

        parSomaDevlJuro = CDbl(parSomaDevlJuro) + Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Juros.Valor)), 2, MidpointRounding.AwayFromZero)
        parSomaDevlCorrecao = CDbl(parSomaDevlCorrecao) + Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Correcao.Valor)), 2, MidpointRounding.AwayFromZero)
        parSomaDevlMulta = CDbl(parSomaDevlMulta) + Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Multa.Valor)), 2, MidpointRounding.AwayFromZero)

        ' ToShortDateString formats the date using the current culture's short date pattern.
        pardtEmissao = pCertidao.DataGeracao.ToShortDateString()
        parnmPessoa = pCertidao.Nome
    End Sub

    ''' <summary>
    ''' Prints the costs section for the current process starting at locLinha, with one row per cost
    ''' and a total row, or a notice when no costs exist.
    ''' </summary>
    Public Sub subImprimeCustas()
        On Error GoTo TrataErro

        Dim snpCustasProcesso As VBLibrary.DAORecordset
        Dim vlTotal As Double = 0


        ' Selects every cost row of the current process; the process code is concatenated straight
        ' into the SQL text.
        glbSQL = "SELECT * FROM Custas "
        glbSQL &= "WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

        ' If the recordset cannot be created, only the mouse cursor is reset and the section is
        ' left out completely, heading included.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustasProcesso) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The section heading skips two rows, is merged across columns 1 to 13, and shades only
        ' its first cell.
        Call supXLSPulaLinha(2, locLinha)
        Call supXLSImprimeCelula("Custas do Processo", locLinha, 1, "E", 10, 0)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.CINZA_25)
        Call supXLSPulaLinha(2, locLinha)

        If Not snpCustasProcesso.EOF Then
            Call supXLSImprimeCelula("Tipo de Custas", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
            Call supXLSImprimeCelula("Valor", locLinha, 5, "D", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
            Call supXLSPulaLinha(1, locLinha)

            ' Each cost writes its type description, looked up by code, in columns 1 to 3 and its
            ' formatted value in columns 5 to 7. The recordset is advanced before the row counter.
            Do While Not snpCustasProcesso.EOF
                Call supXLSImprimeCelula(ProcuraTipoCustas(snpCustasProcesso("cdTipoCustas").Value), locLinha, 1, "E", 10, 0)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
                Call supXLSImprimeCelula(FormatCurrency(snpCustasProcesso("vldasCustas").Value), locLinha, 5, "D", 10, 0)
                Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
                ' The running total is a Double, so the cost values are summed in floating point.
                vlTotal = vlTotal + (snpCustasProcesso("vldasCustas").Value)
                Call snpCustasProcesso.MoveNext()
                Call supXLSPulaLinha(1, locLinha)
            Loop

            Call supXLSImprimeCelula("Total das Custas: " & Space(1), locLinha, 1, "D", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)
            Call supXLSImprimeCelula(FormatCurrency(vlTotal), locLinha, 5, "D", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
            Call supXLSPulaLinha(1, locLinha)
        Else
            ' Reached when the query returns no rows; a single notice line replaces the header,
            ' the rows and the total.
            Call supXLSImprimeCelula("Não foram registradas custas para este processo!", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If

        snpCustasProcesso.Close()
        Exit Sub

' Resume re-executes the statement that failed. For any other result, execution falls through to
' close the recordset if it was created.
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        If snpCustasProcesso IsNot Nothing Then snpCustasProcesso.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the section was printed. It returns False when the type filter is
    ''' rejected, the recordset fails, or an error is handled.
    ''' </summary>
    Public Function funImprimePessoa() As Boolean
        On Error GoTo TrataErro

        funImprimePessoa = False

        Dim snpPessoasProcesso As VBLibrary.DAORecordset

        glbSQL = "SELECT PessoaProcesso.cdProcesso, Pessoa.naPessoa, PessoaProcesso.inTipoPessoa, "
        glbSQL = glbSQL & "PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, Pessoa.dtNascimento, "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa, PessoaProcesso.incliente, Pessoa.inNaturezaJuridica, "
        glbSQL = glbSQL & "TipoPessoa.dsTipoPessoa "
        glbSQL = glbSQL & "FROM PessoaProcesso INNER JOIN Pessoa ON "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
        glbSQL = glbSQL & "INNER JOIN TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
        glbSQL &= "WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
        ' Restricts the list to principal persons; the value "S" is wrapped in double quotes
        ' inside the SQL.
        glbSQL = glbSQL & " and PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)

        ' A False return from the filter means no type was selected or the filter failed; in that
        ' case nothing is printed, not even the heading.
        If Not funFiltrosTipoPessoa() Then
            Exit Function
        Else
            glbSQL = glbSQL & locWHERE
        End If

        ' The WHERE clause fixes inPrincipalPessoa to "S", so in practice only the person type
        ' decides the order.
        glbSQL = glbSQL & " ORDER BY PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa DESC"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoasProcesso) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Function
        End If

        Call supXLSPulaLinha(2, locLinha)
        Call supXLSImprimeCelula("Pessoas Envolvidas", locLinha, 1, "E", 10, 0)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.CINZA_25)
        Call supXLSPulaLinha(2, locLinha)

        If Not snpPessoasProcesso.EOF Then
            Call supXLSImprimeCelula("Nome", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)

            Call supXLSImprimeCelula("Tipo de Pessoa", locLinha, 5, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)

            Call supXLSImprimeCelula("CPF/CNPJ", locLinha, 9, "E", 10, 0)


            Call supXLSImprimeCelula("Nascimento/Abertura", locLinha, 11, "E", 10, 0)
            Call supXLSPulaLinha(1, locLinha)

            Do While Not snpPessoasProcesso.EOF
                ' Client persons get a "(C) " prefix in front of their name.
                If snpPessoasProcesso("inCliente").Value = "S" Then
                    ' The name is looked up through ProcuraPessoa by code instead of being taken
                    ' from the naPessoa column in the query.
                    Call supXLSImprimeCelula("(C) " & ProcuraPessoa(snpPessoasProcesso("cdPessoa").Value), locLinha, 1, "E", 10, 0)
                Else
                    Call supXLSImprimeCelula(ProcuraPessoa(snpPessoasProcesso("cdPessoa").Value), locLinha, 1, "E", 10, 0)
                End If

                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)
                Call supXLSImprimeCelula(Trim(snpPessoasProcesso("dsTipoPessoa").Value), locLinha, 5, "E", 10, 0)
                Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)

                ' "F" rows get the 11-digit CPF mask; every other nature gets the 14-digit CNPJ
                ' mask.
                If snpPessoasProcesso("inNaturezaJuridica").Value = "F" Then
                    Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoasProcesso("nrCnpjCpf").Value, "@@@.@@@.@@@\-@@"), locLinha, 9, "E", 10, 0)
                Else
                    Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoasProcesso("nrCnpjCpf").Value, "@@.@@@.@@@/@@@@-@@"), locLinha, 9, "E", 10, 0)
                End If

                Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoasProcesso("dtNascimento").Value, "dd/mm/yyyy"), locLinha, 11, "E", 10, 0, , , , , 17)
                Call snpPessoasProcesso.MoveNext()
                Call supXLSPulaLinha(1, locLinha)
            Loop
        Else
            Call supXLSImprimeCelula("Não existem pessoas envolvidas neste processo!", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If

        snpPessoasProcesso.Close()
        Return True

' Once here, the Return True is skipped, so the function keeps the False set at its start unless
' Resume succeeds.
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        If snpPessoasProcesso IsNot Nothing Then snpPessoasProcesso.Close()
    End Function

    ''' <summary>
    ''' Builds in locWHERE a fragment that starts with " and", so it can be appended after the
    ''' existing WHERE conditions. If neither option is chosen, the fragment stays empty and all
    ''' types are kept.
    ''' </summary>
    Public Function funFiltrosTipoPessoa() As Boolean

        Dim locList As String = ""

        Try

            'Forma o WHERE de filtro por TIPO DE PESSOA
            locWHERE = ""

            If optPessoasSelecionadas.Value Then
                For locContador = 0 To lstTipoPessoa.ListCount - 1
                    ' When "all" is checked, every item is selected in the list itself before
                    ' being read, so the selection stays visible on the form.
                    If chTodos.Value = CheckBoxConstants.vbChecked Then
                        lstTipoPessoa.Selected(locContador) = True
                    End If

                    If lstTipoPessoa.Selected(locContador) = True Then
                        ' Each selected code is prefixed with "#", so selecting codes 3 and 7
                        ' gives "#3#7".
                        locList = locList & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next

                If locList = "" Then
                    ' Rejects an empty selection and puts focus back on the list, so the caller
                    ' stops without printing.
                    Call supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", vbCritical + vbQuestion)
                    Call supVoltaCampo(lstTipoPessoa)
                    Return False
                End If

                Dim locResultTipoPessoa() As String
                ' Splitting "#3#7" gives "", "3" and "7". Index 0 is empty, so the first code is
                ' at index 1 and the OR loop starts at index 2, giving " and
                ' (PessoaProcesso.inTipoPessoa = 3 OR PessoaProcesso.inTipoPessoa = 7)".
                locResultTipoPessoa = VB6Methods.Split6(locList, "#")
                locWHERE += " and (PessoaProcesso.inTipoPessoa = " & locResultTipoPessoa(1)

                For locContador = 2 To VB6ArrayMethods.UBound6(locResultTipoPessoa)
                    locWHERE += " OR PessoaProcesso.inTipoPessoa = " & locResultTipoPessoa(locContador)
                Next

                locWHERE += ")"

            ElseIf optAutorReu.Value Then
                ' Uses a fixed set of four type codes instead of the list selection.
                locWHERE += " and (PessoaProcesso.inTipoPessoa = " & 1 & " or PessoaProcesso.inTipoPessoa = " & 2 & " or PessoaProcesso.inTipoPessoa = " & 14 & " or PessoaProcesso.inTipoPessoa = " & 15 & ")"

            End If

            Return True

        Catch ex As Exception
            ' Any exception shows the translated error message and returns False, which also stops
            ' the caller from printing.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
            Return False
        End Try

    End Function

End Class
