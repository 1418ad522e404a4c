' Lists registered people into a spreadsheet report through the supXLS helpers. The print button
' handler builds a SELECT on Pessoa, optionally joined to the address tables and to Advogado. It
' then calls funFiltrosRelatorio, which validates the range fields and appends its conditions to
' the shared locWHERE string before the ORDER BY is added. Each row of the snpPessoa recordset is
' written as one block, with locLinha as the running row cursor. ImprimeCabecalho repeats the
' header whenever the next nine rows would cross a page boundary. Limpa_Form and optSelecao_Click
' keep the option groups, the code and name range fields and their frames in a matching starting
' state.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.Consts
Imports LannoLia
Imports LannoLia.modTALMERIA

Partial Friend Class frmRelPessoas
	Inherits PrilaLio.SUForm
	''' <summary>
	''' Recordset of people returned by the report query; opened in sbbButtonBar_Imprime and closed
	''' on its empty, finished, failed-initialization and error paths.
	''' </summary>
	Private snpPessoa As VBLibrary.DAORecordset


    ''' <summary>
    ''' Current spreadsheet row where the next cell is written; it starts at 2 for each report and
    ''' is handed to supXLSPulaLinha and supXLSNovaPagina, which move it down.
    ''' </summary>
    Private locLinha As Integer
    ''' <summary>
    ''' Title flag: 1 means the report title is still due on the current page, 2 means it has been
    ''' written.
    ''' </summary>
    Private locImprimiCabecalho As Short
    ''' <summary>
    ''' Parameter string handed to supXLSInicializaRelatorio, rebuilt for each report.
    ''' </summary>
    Private locParametro As String
    ''' <summary>
    ''' WHERE clause assembled across sbbButtonBar_Imprime and funFiltrosRelatorio; each condition
    ''' starts with WHERE when the string is empty and with AND otherwise, so it must be reset
    ''' before each report.
    ''' </summary>
    Private locWHERE As String
    ''' <summary>
    ''' Page number of the current row and of the row nine lines further down, compared to decide
    ''' when a page break is needed.
    ''' </summary>
    Private loctotPaginasAtual As Short
    Private loctotPaginasFutur As Short


Public Sub ImprimeCabecalho()
 '-----------------------------------------------------------------------------
 Try
 '-----------------------------------------------------------------------------

    loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
    ' Looks nine rows ahead: with 50 lines per page and locLinha 45, the current page is Int(0.9)
    ' = 0 and the future one Int(54/50) = 1, so a new page starts; at locLinha 30 both are 0 and
    ' printing continues.
    loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
    ' The difference is used directly as a condition, so any nonzero value counts as True under
    ' the loose typing this file turns on.
    If (loctotPaginasFutur - loctotPaginasAtual) Then
      supXLSNovaPagina(locLinha)
      ' Setting the flag to 1 makes the title below be repeated at the top of the new page.
      locImprimiCabecalho = 1
    End If

    If locImprimiCabecalho = 1 Then
        '---------------------------------------------------------------------------
        Call supXLSImprimeCelula("Relação de Pessoas", locLinha, 1, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        '---------------------------------------------------------------------------
        locImprimiCabecalho = 2
    End If

    ' The title row is merged across columns 1 to 6 even on calls where no title was written.
    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6, 0, False)

    '-------------------------------------------------------------
    Call supXLSPulaLinha(4, locLinha)
    '-------------------------------------------------------------

    Call supXLSImprimeCelula("Código", locLinha, 1, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
    Call supXLSImprimeCelula("Nome", locLinha, 2, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
    Call supXLSImprimeCelula("Identidade", locLinha, 3, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
    Call supXLSImprimeCelula("CNPJ/CPF", locLinha, 4, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
    Call supXLSImprimeCelula("Nascto./Abertura", locLinha, 5, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
    ' Only the five data columns of the header line are shaded.
    Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, HP1_BEGE, 0)

    ' Detailed layout: two more header lines name the address fields, matching the extra rows each
    ' person gets in the loop of sbbButtonBar_Imprime.
    If optTipoRelatorio(0).Value Then

        Call supXLSPulaLinha(1, locLinha)
        '---------------------------------------------------------------------
        Call supXLSImprimeCelula("Endereço", locLinha, 2, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        Call supXLSImprimeCelula("Bairro", locLinha, 3, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        Call supXLSImprimeCelula("Município", locLinha, 4, "E", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        Call supXLSImprimeCelula("CEP", locLinha, 5, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        Call supXLSPulaLinha(1, locLinha)
        Call supXLSImprimeCelula("UF", locLinha, 5, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
        ' locLinha - 1 reaches back to the address line, so both extra header lines are shaded
        ' together.
        Call supXLSPintaCelulas(locLinha - 1, 1, locLinha, 5, HP1_BEGE, 0)
        '---------------------------------------------------------------------

    End If

    ' Moving two rows down leaves one blank row between the header and the first person.
    Call supXLSPulaLinha(2, locLinha)

 Catch ex As Exception

    ' The error is shown and swallowed, so the caller goes on writing rows after a failed header.
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

 End Try

End Sub

''' <summary>
''' Restores the default filters: all people, selection by code, ordering by name and the summary
''' layout, with all four range fields empty.
''' </summary>
Public Sub Limpa_Form()
 '-------------------------------------------------------------------------------------------------------

  optPessoas(0).Value = True
  optSelecao(0).Value = True
  optClassificacao(0).Value = True
  optTipoRelatorio(1).Value = True

  mskcdPessoaInicial.Text = ""
  mskCdPessoaFinal.Text = ""
  msknmInicial.Text = ""
  msknmFinal.Text = ""

  ' Only the name frame is hidden here; the code frame is left as it is.
  fraPorNome.Visible = False

  VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

End Sub

''' <summary>
''' Checks the range fields and, when they pass, appends the judge and range filters to locWHERE. It
''' returns False after moving focus to the offending field, or when an error occurs. It must run
''' after locWHERE has been reset and after any conditions the caller adds first, because the
''' AND/WHERE choice depends on what is already there.
''' </summary>
Public Function funFiltrosRelatorio() As Boolean

    Try

        '-------------------------------------------------------------
        If mskcdPessoaInicial.Text = retNull And _
            mskCdPessoaFinal.Text <> retNull Then
            Call supSMsgBox("Informe o código da Pessoa Inicial!", VBExclamation)
            Call supVoltaCampo(mskcdPessoaInicial)
            Return False
        End If
        '-------------------------------------------------------------
        If mskCdPessoaFinal.Text = retNull And _
            mskcdPessoaInicial.Text <> retNull Then
            Call supSMsgBox("Informe o código do pessoa Final!", VBExclamation)
            Call supVoltaCampo(mskCdPessoaFinal)
            Return False
        End If
        '-------------------------------------------------------------
        If msknmInicial.Text = retNull And msknmFinal.Text <> retNull Then
            Call supSMsgBox("Informe o Nome Inicial!", VBExclamation)
            Call supVoltaCampo(msknmInicial)
            Return False
        End If
        '-------------------------------------------------------------
        If msknmFinal.Text = retNull And msknmInicial.Text <> retNull Then
            Call supSMsgBox("Informe o Nome Final!", VBExclamation)
            Call supVoltaCampo(msknmFinal)
            Return False
        End If
        '-------------------------------------------------------------
        If Val(mskcdPessoaInicial.Text) > Val(mskCdPessoaFinal.Text) Then
            Call supSMsgBox("Pessoa inicial não pode ser maior que Pessoa final!", VBExclamation)
            Call supVoltaCampo(mskcdPessoaInicial)
            Return False
        End If
        '-------------------------------------------------------------
        If optPessoas(2).Value Then

            ' Restricts the list to people with inJuiz = "S" when the third people option is
            ' chosen.
            If locWHERE <> retNull Then
                locWHERE = locWHERE & " AND Pessoa.inJuiz = " & Chr(34) & "S" & Chr(34)
            Else
                locWHERE = locWHERE & " WHERE Pessoa.inJuiz = " & Chr(34) & "S" & Chr(34)
            End If

        End If
        '-------------------------------------------------------------
        If optSelecao(0).Value Then

            ' The pair checks above ensure that a filled initial code comes with a filled final
            ' code, so the BETWEEN has both bounds.
            If mskcdPessoaInicial.Text <> retNull Then
                If locWHERE <> retNull Then
                    locWHERE = locWHERE & " AND Pessoa.cdPessoa BETWEEN " & mskcdPessoaInicial.Text & " AND " & mskCdPessoaFinal.Text
                Else
                    locWHERE = locWHERE & " WHERE Pessoa.cdPessoa BETWEEN " & mskcdPessoaInicial.Text & " AND " & mskCdPessoaFinal.Text
                End If
            End If

        Else

            If msknmInicial.Text <> retNull Then

                ' A final name shorter than 15 characters is padded with z up to 15, and UCase
                ' then turns the padding into Z. The upper bound thus covers every name that
                ' starts with the typed text: SILVA becomes SILVA followed by ten Z. The padded
                ' value is written back into the field the user sees.
                If VB6Methods.Len6(Trim(msknmFinal.Text)) < 15 Then
                    msknmFinal.Text = Mid(msknmFinal.Text, 1, VB6Methods.Len6(Trim(msknmFinal.Text))) & VB6Methods.String6(15 - VB6Methods.Len6(Trim(msknmFinal.Text)), "z")
                End If

                If locWHERE <> retNull Then
                    ' Both names are trimmed and upper-cased, and any double quote is doubled so
                    ' it stays inside the double-quoted literal.
                    locWHERE = locWHERE & " AND Pessoa.naPessoa BETWEEN " & Chr(34) & Replace(Trim(UCase(msknmInicial.Text)), Chr(34), Chr(34) & Chr(34)) & Chr(34) & " AND  " & Chr(34) & Replace(Trim(UCase(msknmFinal.Text)), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                Else
                    locWHERE = locWHERE & " WHERE Pessoa.naPessoa BETWEEN " & Chr(34) & Replace(Trim(UCase(msknmInicial.Text)), Chr(34), Chr(34) & Chr(34)) & Chr(34) & " AND  " & Chr(34) & Replace(Trim(UCase(msknmFinal.Text)), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                End If

            End If


        End If


        Return True

    Catch ex As Exception

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        ' Returning False makes the print handler stop without running the query.
        Return False

    End Try


End Function

''' <summary>
''' Builds and runs the report query from the option groups, writes one block per person to the
''' spreadsheet and finishes the report; the form is reset afterwards.
''' </summary>
Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
 
 '-------------------------------------------------------------------------------------------------------------------------

  On Error GoTo L0

  ' Cleared first because both this handler and funFiltrosRelatorio append to it.
  locWHERE = retNull

    ' The summary layout reads only Pessoa columns; the other layout also pulls the address
    ' through left joins.
    If optTipoRelatorio(1).Value Then

        glbSQL = "SELECT Pessoa.cdPessoa, Pessoa.naPessoa, Pessoa.nrIdentidade, "
        glbSQL = glbSQL & " Pessoa.nrCnpjCpf, Pessoa.dtNascimento, Pessoa.inNaturezaJuridica "
        glbSQL = glbSQL & " FROM Pessoa "

    Else

        glbSQL = "SELECT Pessoa.cdPessoa, Pessoa.naPessoa, Pessoa.nrIdentidade, Pessoa.nrCnpjCpf,"
        glbSQL = glbSQL & " Pessoa.dtNascimento, Pessoa.inNaturezaJuridica, "
        ' When inLocalExtra is "N", the street type, street, neighbourhood and CEP come from the
        ' joined catalog tables. Otherwise the free-text copies stored in Endereco are used, and
        ' the street type is an empty string.
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = " & Chr(34) & "N" & Chr(34)
        glbSQL = glbSQL & ", TipoLogradouro.naTpLogradouro, '') AS naTpLogradouro,"

        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = " & Chr(34) & "N" & Chr(34)
        glbSQL = glbSQL & ", Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro,"
        glbSQL = glbSQL & " Endereco.nrImovel, "

        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = " & Chr(34) & "N" & Chr(34)
        glbSQL = glbSQL & ", Bairro.nmBairro, Endereco.dsBairro) AS nmBairro,"
        glbSQL = glbSQL & " Municipio.nmMunicipio, Municipio.sgUf,"
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = " & Chr(34) & "N" & Chr(34)
        glbSQL = glbSQL & ", PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCep "

        ' The two FROM variants join the same tables but nest and order them differently depending
        ' on glbPlataforma; in both, the outermost join is left open so the Advogado join below
        ' can be appended.
        If glbPlataforma = 2 Then
            glbSQL = glbSQL & " FROM (((((Pessoa LEFT JOIN Endereco "
            glbSQL = glbSQL & " ON Pessoa.cdPessoa = Endereco.cdPessoa) "
            glbSQL = glbSQL & " LEFT JOIN Municipio "
            glbSQL = glbSQL & " ON Endereco.cdMunicipio = Municipio.cdMunicipio) "
            glbSQL = glbSQL & " LEFT JOIN PosicaoLogradouro "
            glbSQL = glbSQL & " ON (PosicaoLogradouro.nrSegmento = Endereco.nrSegmento) "
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdLogradouro = Endereco.cdLogradouro) "
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Endereco.cdMunicipio)) "
            glbSQL = glbSQL & " LEFT JOIN TipoLogradouro "
            glbSQL = glbSQL & " ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro) "
            glbSQL = glbSQL & " LEFT JOIN Logradouro "
            glbSQL = glbSQL & " ON (PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro) "
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio) "
            glbSQL = glbSQL & " AND (Municipio.cdMunicipio = Logradouro.cdMunicipio)) "
            glbSQL = glbSQL & " LEFT JOIN Bairro "
            glbSQL = glbSQL & " ON (PosicaoLogradouro.cdBairro = Bairro.cdBairro) "
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio) "
            glbSQL = glbSQL & " AND (Municipio.cdMunicipio = Bairro.cdMunicipio) "
        ElseIf glbPlataforma = 3 Then

            glbSQL = glbSQL & " FROM (((((Pessoa "
            glbSQL = glbSQL & " LEFT JOIN Endereco ON Pessoa.cdPessoa = Endereco.cdPessoa)"
            glbSQL = glbSQL & " LEFT JOIN Municipio ON Endereco.cdMunicipio = Municipio.cdMunicipio)"
            glbSQL = glbSQL & " LEFT JOIN PosicaoLogradouro"
            glbSQL = glbSQL & " ON (Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio)"
            glbSQL = glbSQL & " AND (Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro)"
            glbSQL = glbSQL & " AND (Endereco.nrSegmento = PosicaoLogradouro.nrSegmento))"
            glbSQL = glbSQL & " LEFT JOIN Logradouro"
            glbSQL = glbSQL & " ON (PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio)"
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro))"
            glbSQL = glbSQL & " LEFT JOIN Bairro ON (PosicaoLogradouro.cdBairro = Bairro.cdBairro)"
            glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio))"
            glbSQL = glbSQL & " LEFT JOIN TipoLogradouro"
            glbSQL = glbSQL & " ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro "
        End If

    End If
    '--------------------------------------------------------------------------------------------------
    If optPessoas(1).Value Then
        ' The second people option keeps only people with a matching Advogado row, since this is
        ' an inner join.
        glbSQL = glbSQL & " INNER JOIN Advogado "
        glbSQL = glbSQL & " ON Pessoa.cdPessoa = Advogado.cdPessoa"
    End If
    '--------------------------------------------------------------------------------------------------
    If optTipoRelatorio(0).Value Then
        If locWHERE <> retNull Then
            ' Only addresses with inTipoEndereco "1" are listed; because the test is in WHERE,
            ' people without such an Endereco row are left out of the detailed report.
            locWHERE = locWHERE & " AND Endereco.inTipoEndereco = " & Chr(34) & "1" & Chr(34)
        Else
            locWHERE = locWHERE & " WHERE Endereco.inTipoEndereco = " & Chr(34) & "1" & Chr(34)
        End If
    End If
    '--------------------------------------------------------------------------------------------------
    If funFiltrosRelatorio() = False Then Exit Sub

    ' Filters go after every join and before ORDER BY, so this order of appends must be kept.
    glbSQL = glbSQL & locWHERE


    ' The first classification option sorts by name, any other by code.
    If optClassificacao(0).Value Then
        glbSQL = glbSQL & " ORDER BY Pessoa.naPessoa "
    Else
        glbSQL = glbSQL & " ORDER BY Pessoa.cdPessoa "
    End If
    '--------------------------------------------------------------------------------------------------
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpPessoa) Then Exit Sub

    ' Empty result: the user is told, the form is reset and the recordset closed before any
    ' spreadsheet work starts.
    If snpPessoa.EOF Then
        Call supSMsgBox("Não há Pessoas cadastradas com os filtros selecionados!", VBExclamation)
        Call supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        snpPessoa.Close()
        Exit Sub
    End If
    '--------------------------------------------------------------------------------------------------

    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

    ' Every report starts its header at row 2.
    locLinha = 2

    ' Tagged parameter string for the spreadsheet setup. It carries the formatted program version,
    ' the upper-cased glbNmPrefeitura value, a file name built from the user code padded to three
    ' digits (user 7 gives 007.XLS), the current time and fixed page settings.
    locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@>" & _
                   "<@" & UCase(glbNmPrefeitura.Value) & "@>" & _
                   "<@" & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@>" & _
                   "<@" & VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@>" & _
                   "<ME:01,00>" & _
                   "<MD:01,00>" & _
                   "<MS:02,00>" & _
                   "<MI:05,00>" & _
                   "<CS:01,00>" & _
                   "<CI:00,00>" & _
                   "<ORIENT:1>"

    ' The logo tag is added only when glbIdImprimeLogoRelatorios is set.
    If glbIdImprimeLogoRelatorios Then
        locParametro = locParametro & "<LOGO>"
    End If


    ' Nothing is printed, and the recordset is closed, when the spreadsheet cannot be
    ' initialized.
    If supXLSInicializaRelatorio(6, locParametro, False) = True Then

        ' These header globals are zeroed before the first header, and glbCabecLinFim right after
        ' it.
        glbCabecLinIni = 0
        glbCabecColIni = 0
        glbCabecColFim = 0

        ' Flag 1 makes ImprimeCabecalho write the title on the first page.
        locImprimiCabecalho = 1
        Call ImprimeCabecalho()

        glbCabecLinFim = 0

        While snpPessoa.EOF = False
            '-----------------------------------------------------------------------------------------------

            Call supXLSImprimeCelula(snpPessoa("cdPessoa"), locLinha, 1, "C", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
            Call supXLSImprimeCelula(snpPessoa("naPessoa"), locLinha, 2, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
            Call supXLSImprimeCelula(snpPessoa("nrIdentidade"), locLinha, 3, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)

            ' Rows with inNaturezaJuridica "F" get the 11-digit mask, so 12345678901 becomes
            ' 123.456.789-01. Any other value gets the 14-digit mask with slash and hyphen. The
            ' backslash makes the hyphen literal.
            If snpPessoa("inNaturezaJuridica").Value = "F" Then
                Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@@.@@@.@@@\-@@", 0, 0), locLinha, 4, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
            Else
                Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@.@@@.@@@/@@@@-@@", 0, 0), locLinha, 4, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
            End If

            Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoa("dtNascimento").Value, "dd/mm/yyyy", 0, 0), locLinha, 5, "C", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)

            ' In the detailed layout each person takes four rows: data, then the address with
            ' bairro, municipality and CEP, then the UF below the CEP, then a blank row. The
            ' summary layout takes one row.
            If optTipoRelatorio(0).Value Then

                Call supXLSPulaLinha(1, locLinha)
                '--------------------------------------------------------------------------------------------------------------------------------------
                Call supXLSImprimeCelula(snpPessoa("naTpLogradouro").Value & " " & snpPessoa("nmLogradouro").Value, locLinha, 2, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
                Call supXLSImprimeCelula(snpPessoa("nmBairro"), locLinha, 3, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
                Call supXLSImprimeCelula(snpPessoa("nmMunicipio"), locLinha, 4, "E", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
                ' The CEP cell is handed the 00000-000 mask together with its value.
                Call supXLSImprimeCelula(snpPessoa("cdCep"), locLinha, 5, "C", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 99, "00000-000", False, 0)
                '--------------------------------------------------------------------------------------------------------------------------------------
                Call supXLSPulaLinha(1, locLinha)
                '--------------------------------------------------------------------------------------------------------------------------------------
                Call supXLSImprimeCelula(snpPessoa("sgUF"), locLinha, 5, "C", 8, 0, retNull, HP1_PRETO, HP1_PRETO, retNull, 1, retNull, False, 0)
                '--------------------------------------------------------------------------------------------------------------------------------------

                Call supXLSPulaLinha(1, locLinha)

            End If

            Call supXLSPulaLinha(1, locLinha)

            ' Same nine-row look-ahead as in ImprimeCabecalho, checked after each person block.
            loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
            loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
            If (loctotPaginasFutur - loctotPaginasAtual) Then
                supXLSNovaPagina(locLinha)
                locImprimiCabecalho = 1
                Call ImprimeCabecalho()
            End If

            ' ImprimeCabecalho normally leaves the flag at 2, so this writes the title only when
            ' that call ended before setting it.
            If locImprimiCabecalho = 1 Then
                '---------------------------------------------------------------------------
                Call supXLSImprimeCelula("Relação de Pessoas", locLinha, 1, "C", 10, 1, retNull, HP1_PRETO, HP1_PRETO, retNull, 0, retNull, False, 0)
                '---------------------------------------------------------------------------
                locImprimiCabecalho = 2
            End If
            ' Moving to the next record here is what lets the loop reach EOF; without it the same
            ' person would be written forever.
            snpPessoa.MoveNext()

            '-----------------------------------------------------------------------------------------------
        End While
        snpPessoa.Close()

        ' Fixed widths for the five report columns, from the code column through the date column.
        Call supXLSAjustaColuna(1, 9)
        Call supXLSAjustaColuna(2, 31)
        Call supXLSAjustaColuna(3, 18)
        Call supXLSAjustaColuna(4, 25)
        Call supXLSAjustaColuna(5, 16)

        ' Page setup takes its margins and orientation from the glbnr globals.
        Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)

        ' Finishes the spreadsheet with the page break setting, the report title and the
        ' glbNmPrefeitura name.
        Call supXLSFinalizaRelatorio(glbQuebraPagina, "Relação de Pessoas", glbNmPrefeitura.Value, False, True)

    Else
        snpPessoa.Close()
    End If

    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    ' The form is reset after a successful report as well, so the next report starts from the
    ' defaults.
    Call supLimpaForm(Me)

    Exit Sub

    '--------------------------------------------------------------------------------------------------
L0:

    ' Error path: the pointer is restored first because it may still show the hourglass.
    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    '-------------------------------------------------------------------
    Select Case supVerificaErro(Err)
        Case 1
            ' A result of 1 retries the statement that failed, 2 resets the form, and any other
            ' value falls through to closing the recordset.
            Resume
        Case 2
            Call supLimpaForm(Me)
    End Select

    ' Checked for Nothing because the error can happen before any query has assigned the
    ' recordset.
    If snpPessoa IsNot Nothing Then snpPessoa.Close()

    '------------------------------------------------------------------------------------------------------

End Sub

''' <summary>
''' Clear button: resets the filters and puts focus on the first people option.
''' </summary>
Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

  '------------------------------------------------------------------------------------------------
  On Error GoTo L0
  '------------------------------------------------------------------------------------------------

  Call Limpa_Form()
  Call supVoltaCampo(optPessoas(0))
  Exit Sub

  '-------------------------------------------------------------------
L0:

  VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

  '-------------------------------------------------------------------
  Select Case supVerificaErro(Err)
    Case 1
      Resume
    Case 2
      Call supLimpaForm(Me)
  End Select

  '-------------------------------------------------------------------

End Sub

''' <summary>
''' Sets help ids, transparent labels and button permissions, centres the form in mdiPrincipal and
''' loads the default filters.
''' </summary>
Private Sub Form_Load()
 '-------------------------------------------------------------------------------------------------------
  On Error GoTo L0
  '------------------------------------------------------------------------------------------------

  Call subPoeHelpContexIdObjetos(Me)
  Call supTornaLabelTransparente(Me)
  Call supAtribuiPermissaoBotoes(Me)

  ' Centring example: with ScaleHeight 9000 and Height 4000, Top is 4500 - 2000 = 2500.
  Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
  Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

  '-------------------------------------------------------------------------------
  Call Limpa_Form()
  Exit Sub
  '-------------------------------------------------------------------------------
L0:

  VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

  '-------------------------------------------------------------------
  Select Case supVerificaErro(Err)
    Case 1
      Resume
    Case 2
      Call supLimpaForm(Me)
  End Select

  '-------------------------------------------------------------------------------

End Sub

''' <summary>
''' Lookup button: funConsultaTabela("Pessoa") leaves the chosen code in glbItemSelect. When one was
''' chosen, it fills the final code and a Tab keystroke moves focus on. An empty selection leaves
''' the field unchanged.
''' </summary>
Private Sub mskCdPessoaFinal_ClickButton() Handles mskCdPessoaFinal.ButtonClick

  On Error GoTo L0

  Call funConsultaTabela("Pessoa")
  If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
    mskCdPessoaFinal.Text = CStr(glbItemSelect)
    Call SendKeys("{Tab}", False)
  End If

  VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
  Exit Sub

L0:

  VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

  '-------------------------------------------------------------------
  Select Case supVerificaErro(Err)
    Case 1
      Resume
    Case 2
      Call supLimpaForm(Me)
  End Select
  '-------------------------------------------------------------------

End Sub


''' <summary>
''' Same lookup as for the final code, filling the initial code instead.
''' </summary>
Private Sub mskcdPessoaInicial_ClickButton() Handles mskcdPessoaInicial.ButtonClick

    On Error GoTo L0

    Call funConsultaTabela("Pessoa")
    If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
        mskcdPessoaInicial.Text = CStr(glbItemSelect)
        Call SendKeys("{Tab}", False)
    End If

    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    Exit Sub

L0:

    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    '-------------------------------------------------------------------
    Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
    End Select
    '-------------------------------------------------------------------

End Sub

''' <summary>
''' Switches between code and name selection. The chosen frame is shown at the same position, 240
''' and 480, that the other frame uses. The hidden pair's fields are cleared so that the pair checks
''' and the code comparison in funFiltrosRelatorio don't act on values the user cannot see.
''' </summary>
Private Sub optSelecao_Click(ByRef Index As Short)
 '-------------------------------------------------------------------------------------------------------

    If optSelecao(0).Value Then
        fraPorCodigo.Enabled = True
        fraPorCodigo.Visible = True
        fraPorNome.Enabled = False
        fraPorNome.Visible = False
        fraPorCodigo.Left = 240 : fraPorCodigo.Top = 480
        msknmInicial.Text = retNull
        msknmFinal.Text = retNull

        Call supVoltaCampo(mskcdPessoaInicial)

    ElseIf optSelecao(1).Value Then

        fraPorNome.Enabled = True
        fraPorNome.Visible = True
        fraPorCodigo.Enabled = False
        fraPorCodigo.Visible = False
        fraPorNome.Left = 240 : fraPorNome.Top = 480
        mskcdPessoaInicial.Text = retNull
        mskCdPessoaFinal.Text = retNull

        Call supVoltaCampo(msknmInicial)

    End If

End Sub

<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
    MyBase.ObjectIsInitializing = True
    InitializeComponent()
    optTipoRelatorio = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoRelatorio_001, optTipoRelatorio_000})
    optSelecao = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSelecao_001, optSelecao_000})
    optPessoas = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optPessoas_002, optPessoas_001, optPessoas_000})
    optClassificacao = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optClassificacao_001, optClassificacao_000})
    MyBase.ObjectIsInitializing = False
End Sub


End Class
