' Three report routines of the process lookup form each write one section of a spreadsheet report
' for the process in the current snpProcesso record. The sections are process progress, costs, and
' property address. Each routine queries by cdProcesso and writes rows through the supXLS helpers,
' moving the shared row cursor locLinha with supXLSPulaLinha. Sections therefore append one after
' another wherever the previous call stopped. Each section has a gap, a bold title merged over
' columns 1 to 13, and then either a header with data rows or a single message row. Errors jump to
' TrataErro, where the result of supVerificaErro decides whether to retry, clear the form or
' leave.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports LannoLia.Biblioteca
Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm


    Public Sub subImprimeAndamento()

        On Error GoTo TrataErro

        Dim snpLocal As DAORecordset

        ' The process code is appended unquoted. Ordering by nrSequencia descending puts the
        ' highest sequence on the first printed row.
        glbSQL = "SELECT * FROM Andamento WHERE cdProcesso = " & snpProcesso("cdProcesso").Value & " ORDER BY nrSequencia DESC"

        ' A result above zero from supCreateRecordset raises error 32000, which sends control to
        ' TrataErro before anything is written.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLocal) > 0 Then Err.Raise(32000)

        Call supXLSPulaLinha(2, locLinha)

        ' The title is merged across columns 1 to 13, but the paint range is column 1 to column 1.
        Call supXLSImprimeCelula("Andamento do Processo", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO, "")
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.AMARELO)

        Call supXLSPulaLinha(2, locLinha)

        ' The column header is written only when at least one record exists. Otherwise a single
        ' message row replaces the whole table.
        If snpLocal.EOF = False Then

            ' The five spaces between "Seqüência" and "Fase" echo the data rows. Those rows prefix
            ' the sequence with 5 spaces and put 16 spaces before the phase code, so the two parts
            ' share one merged cell spanning columns 1 to 6.
            Call supXLSImprimeCelula("Seqüência" & "     " & "Fase", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSImprimeCelula("Dt. Início", locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
            Call supXLSImprimeCelula("Dt. Término", locLinha, 9, "C", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 9, locLinha, 10)
            Call supXLSImprimeCelula("Prazo", locLinha, 11, "E", 10, XL_ESTILO.XL_NEGRITO)

            Call supXLSPulaLinha(1, locLinha)

            Do While snpLocal.EOF = False
                ' Each record gives one cell: 5 spaces, the sequence, 16 spaces, the phase code
                ' formatted with mask "00", " - ", and the text from ProcuraFase for that code.
                ' For sequence 3, the cell starts with five spaces then "3".
                Call supXLSImprimeCelula(Space(5) & snpLocal("nrSequencia").Value & _
                                         Space(16) & _
                                         Format6(snpLocal("cdfase").Value, "00") & " - " & _
                                         ProcuraFase(snpLocal("cdfase").Value), locLinha, 1, "E", 10)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                ' The date fields are passed as field objects with the XL_DATA2 format. The end
                ' date is centred ("C"), matching its header alignment.
                Call supXLSImprimeCelula(snpLocal("dtinicioFase"), locLinha, 7, "E", 10, , , , , , XL_FORMATO.XL_DATA2)
                Call supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
                Call supXLSImprimeCelula(snpLocal("dtTerminofase"), locLinha, 9, "C", 10, , , , , , XL_FORMATO.XL_DATA2)
                Call supXLSAgrupaCelulas(locLinha, 9, locLinha, 10)
                Call supXLSImprimeCelula(snpLocal("qtPrazoFase"), locLinha, 11, "E", 10)

                ' The cursor advances before the row skip, so each record takes exactly one
                ' spreadsheet row.
                snpLocal.MoveNext()
                Call supXLSPulaLinha(1, locLinha)
            Loop

        Else
            Call supXLSImprimeCelula("Não foram registrados andamentos para este processo!", locLinha, 1, "E", 10)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If

        snpLocal.Close()

        Exit Sub

TrataErro:

        ' The mouse pointer is reset first, so it is back to default whichever branch follows.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case -1
                Exit Sub
            Case 1
                ' Resume re-runs the statement that raised the error, so a failing statement is
                ' retried for as long as supVerificaErro returns 1.
                Resume
            Case 2
                ' After the form is cleared, execution leaves the Select and reaches End Sub.
                Call supLimpaForm(Me)
            Case Else
                Exit Sub
        End Select

    End Sub
    'Impressão custas
    Public Sub subImprimeCustas()

        On Error GoTo TrataErro

        Dim snpLocal As DAORecordset
        ' The running total is held in a Double and reset to zero on each call, so totals from
        ' earlier calls do not carry over.
        Dim sglTotal As Double

        sglTotal = 0

        glbSQL = "SELECT * FROM Custas WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLocal) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Else
            ' The whole section, including closing the recordset, sits in the Else branch of the
            ' creation test.
            Call supXLSPulaLinha(2, locLinha)

            Call supXLSImprimeCelula("Custas do Processo", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO, "")
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.AMARELO)

            Call supXLSPulaLinha(2, locLinha)

            If snpLocal.EOF = False Then

                Call supXLSImprimeCelula("Tipo de Custas", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
                ' The value header is right-aligned ("D") starting at column 5. Column 4 stays
                ' empty between the type block (1 to 3) and the value block (5 to 7).
                Call supXLSImprimeCelula("Valor", locLinha, 5, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)

                Call supXLSPulaLinha(1, locLinha)

                Do While snpLocal.EOF = False
                    ' The cost type text comes from ProcuraTipoCustas for the row's cdTipoCustas.
                    Call supXLSImprimeCelula(ProcuraTipoCustas(snpLocal("cdTipoCustas").Value), locLinha, 1, "E", 10)
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 3)
                    ' A null value prints as an empty cell rather than a formatted zero.
                    Call supXLSImprimeCelula(If(IsNull(snpLocal("vldasCustas").Value) = False, FormatCurrency(snpLocal("vldasCustas").Value), ""), locLinha, 5, "D", 10)
                    Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
                    ' The total adds up the same vldasCustas field that is printed in the row, when it has a value.
                    If IsNull(snpLocal("vldasCustas").Value) = False Then sglTotal = sglTotal + snpLocal("vldasCustas").Value

                    snpLocal.MoveNext()

                    Call supXLSPulaLinha(1, locLinha)
                Loop

                ' The label is right-aligned over columns 1 to 4, so it ends beside the value in
                ' column 5. The trailing space keeps a gap before the border.
                Call supXLSImprimeCelula("Total das Custas:  " & Space(1), locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)
                ' Example: values 10.50, null and 4.50 leave sglTotal at 15, which prints via
                ' FormatCurrency. The null row is shown blank and adds nothing.
                Call supXLSImprimeCelula(If(IsNull(sglTotal) = False, FormatCurrency(sglTotal), ""), locLinha, 5, "D", 10)
                Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
                Call supXLSPulaLinha(1, locLinha)
            Else
                Call supXLSImprimeCelula("Não foram registradas custas para este processo!", locLinha, 1, "E", 10)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                Call supXLSPulaLinha(1, locLinha)
            End If

            snpLocal.Close()
        End If

        Exit Sub

TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case -1
                Exit Sub
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
            Case Else
                Exit Sub
        End Select
    End Sub ' fim do subImprimeCustas()
    Public Sub subImprimeEnderImovelCadastro()

        On Error GoTo TrataErro

        Dim snpLocal As DAORecordset
        ' These hold the key of the previously read record and drive the grouping test in the
        ' loop.
        Dim cdCliente As Short
        Dim nrCliente As Double

        '    ** Foi feita alteração em 05/09/2012
        '    ** do SELECT abaixo

        locSentenca.Clear()
        ' The builder is shared, so it is cleared before use. The query yields one row per
        ' certificate linked to the process, so a registry entry with several certificates appears
        ' several times. Ordering by nrCadastro and then cdTipoCadastro keeps those repeats next
        ' to each other.
        locSentenca.Append(String.Format("SELECT Cadastro.cdMunicipio, Cadastro.cdLogradouro, Cadastro.cdBairro, 
                                    Cadastro.nmProprietRazao, Cadastro.cdMunicipio, Cadastro.cdLogradouro, 
                                    Cadastro.cdBairro, Cadastro.nrImovel, DebitoCertidao.nrCertidao, 
                                    TipoCadastro.naTipoCadastro, DebitoCertidao.dtAnoCertidao, Cadastro.dsComplEndereco, 
                                    Cadastro.cdTipoCadastro, Cadastro.nrCadastro 
                               FROM Cadastro 
                              INNER Join DebitoCertidao On Cadastro.cdTipoCadastro = DebitoCertidao.cdTipoCadastro 
                                                       And Cadastro.nrCadastro = DebitoCertidao.nrCadastro 
                              INNER JOIN Certidao On DebitoCertidao.dtAnoCertidao = Certidao.dtAnoCertidao 
                                                 And DebitoCertidao.nrCertidao = Certidao.nrCertidao 
                              Inner Join TipoCadastro On Cadastro.cdTipoCadastro = TipoCadastro.cdTipoCadastro 
                              Where Certidao.cdProcesso = {0}
                              ORDER BY Cadastro.nrCadastro, Cadastro.cdTipoCadastro",
                                           snpProcesso("cdProcesso").Value))

        ' The builder's text goes into glbSQL, which is the statement passed to
        ' supCreateRecordset.
        glbSQL = locSentenca.ToString

        '    ** Fim da correção em 05/09/2012

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLocal) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Else
            Call supXLSPulaLinha(2, locLinha)
            Call supXLSImprimeCelula("Endereço do Imóvel ", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO, "")
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, enuIndiceCores.AMARELO)
            Call supXLSPulaLinha(2, locLinha)

            If snpLocal.EOF = False Then
                ' Starting both keys at 0 means the first record always opens a block unless its
                ' type and number are both 0.
                cdCliente = 0
                nrCliente = 0
                Do While snpLocal.EOF = False
                    ' A block is printed only when the type or number differs from the previous
                    ' record. Rows (1,100), (1,100), (2,100) give two blocks, and the second
                    ' (1,100) is skipped.
                    If cdCliente <> snpLocal("cdTipoCadastro").Value Or nrCliente <> snpLocal("nrCadastro").Value Then
                        Call supXLSImprimeCelula("Cadastro:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                        Call supXLSImprimeCelula(snpLocal("nrCadastro").Value & " - " & snpLocal("naTipoCadastro").Value, locLinha, 3, "E", 10)
                        Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                        Call supXLSPulaLinha(1, locLinha)

                        Call supXLSImprimeCelula("Proprietário:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                        Call supXLSImprimeCelula(snpLocal("nmProprietRazao"), locLinha, 3, "E", 10)
                        Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                        Call supXLSPulaLinha(1, locLinha)

                        Call supXLSImprimeCelula("Endereço:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                        ' The address reads street, then house number, then neighbourhood, then
                        ' municipality. All three lookups are keyed by the record's cdMunicipio.
                        Call supXLSImprimeCelula(ProcuraLogradouro(snpLocal("cdMunicipio").Value, snpLocal("CdLogradouro").Value) & ", " & snpLocal("nrImovel").Value & " - " & procuraBairro(snpLocal("cdMunicipio").Value, snpLocal("cdBairro").Value) & " - " & ProcuraMunicipio(snpLocal("cdMunicipio").Value), locLinha, 3, "E", 10)
                        Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                        ' The complement goes on its own extra row in columns 3 to 11, under the
                        ' address text.
                        If IsNull(snpLocal("dsComplEndereco")) = False Then
                            Call supXLSPulaLinha(1, locLinha)
                            Call supXLSImprimeCelula(snpLocal("dsComplEndereco"), locLinha, 3, "E", 10)
                            Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                        End If
                        ' Two rows separate consecutive registry blocks.
                        Call supXLSPulaLinha(2, locLinha)

                    End If
                    ' The remembered key is updated on every record, including skipped repeats, so
                    ' only adjacent duplicates are merged.
                    cdCliente = snpLocal("cdTipoCadastro").Value
                    nrCliente = snpLocal("nrCadastro").Value
                    snpLocal.MoveNext()
                Loop
            Else
                ' This row is written when the query returns no records.
                Call supXLSImprimeCelula("Não existe endereço do correspondente!", locLinha, 1, "E", 10)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                Call supXLSPulaLinha(1, locLinha)
            End If

            snpLocal.Close()
        End If

        Exit Sub

TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case -1
                Exit Sub
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
            Case Else
                Exit Sub
        End Select

    End Sub ' Fim do subImprimeEnderImovelCadastro()


End Class
