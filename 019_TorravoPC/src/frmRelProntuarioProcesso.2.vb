' Writes the certificate sections of the process report into a spreadsheet, moving the shared row
' cursor locLinha forward as it goes. The address routine reads the registrations tied to the
' current process (snpProcesso) through a SQL join and prints each property's owner and address
' once. The certificate routine gets the process's linked certificates through Controlador, groups
' consecutive entries by year and number, and prints one totals row per certificate and then a
' grand total. A helper prints each certificate row at a row reserved earlier and then zeroes the
' caller's running sums, so it must be called once for each finished group.
Option Explicit On

Imports System.ServiceModel
Imports IXRORA.Dominio.Contratos
Imports IXRORA.Negocio
imports pc.controlador
Imports TORRAVO.Utils
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Friend Class frmRelProntuarioProcesso
Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Prints the property address block for the current process, with one block per distinct
    ''' registration even when that registration has several certificates.
    ''' </summary>
    Sub subImprimeEnderImovelCadastro()

        On Error GoTo subImprimeEnderImovelCadastroErr

        ' Certidao is joined only to filter by cdProcesso. A registration with N certificates in
        ' the process comes back N times, and the ORDER BY places those repeats next to each
        ' other.
        glbSQL = "SELECT Cadastro.cdMunicipio, Cadastro.cdLogradouro, Cadastro.cdBairro, "
        glbSQL = glbSQL & " Cadastro.nmProprietRazao, Cadastro.cdMunicipio, Cadastro.cdLogradouro, "
        glbSQL = glbSQL & " Cadastro.cdBairro, Cadastro.nrImovel, DebitoCertidao.nrCertidao, "
        glbSQL = glbSQL & " TipoCadastro.naTipoCadastro, DebitoCertidao.dtAnoCertidao, Cadastro.dsComplEndereco, "
        glbSQL = glbSQL & " Cadastro.cdTipoCadastro, Cadastro.nrCadastro "
        glbSQL = glbSQL & " FROM Cadastro "
        glbSQL = glbSQL & " INNER JOIN DebitoCertidao "
        glbSQL = glbSQL & " ON Cadastro.cdTipoCadastro = DebitoCertidao.cdTipoCadastro "
        glbSQL = glbSQL & " AND Cadastro.nrCadastro = DebitoCertidao.nrCadastro "
        glbSQL = glbSQL & " INNER JOIN Certidao "
        glbSQL = glbSQL & " ON DebitoCertidao.dtAnoCertidao = Certidao.dtAnoCertidao "
        glbSQL = glbSQL & " AND DebitoCertidao.nrCertidao = Certidao.nrCertidao "
        glbSQL = glbSQL & " Inner Join TipoCadastro "
        glbSQL = glbSQL & " ON Cadastro.cdTipoCadastro = TipoCadastro.cdTipoCadastro "
        ' CLng puts the process code into the SQL as a bare number.
        glbSQL = glbSQL & " Where Certidao.cdProcesso = " & CLng(snpProcesso("cdProcesso").Value)
        glbSQL = glbSQL & " ORDER BY Cadastro.nrCadastro, Cadastro.cdTipoCadastro"

        Dim snpCertidoes As DAORecordset
        ' If the recordset cannot be opened, the mouse pointer is restored and nothing is printed,
        ' not even the section header.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidoes) Then Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub
        Call supXLSPulaLinha(2, locLinha)
        Call supXLSImprimeCelula("Endereço do Imóvel ", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1)
        Call supXLSPulaLinha(2, locLinha)
        If Not snpCertidoes.EOF Then
            Dim parTipoCadastro As Short
            Dim parNrCadastro As Double
            ' The (0, 0) start values make the first row print, unless its own type and number are
            ' both 0.
            parTipoCadastro = 0
            parNrCadastro = 0
            While Not snpCertidoes.EOF
                ' Control break: a block is printed only when the (type, number) pair differs from
                ' the previous row. Rows (1, 10), (1, 10), (2, 10) give two blocks, because the
                ' sorted order keeps the duplicates next to each other.
                If parTipoCadastro <> snpCertidoes("cdTipoCadastro").Value Or parNrCadastro <> snpCertidoes("nrCadastro").Value Then
                    Call supXLSImprimeCelula("Cadastro:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                    Call supXLSImprimeCelula(snpCertidoes("nrCadastro").Value & " - " & snpCertidoes("naTipoCadastro").Value, locLinha, 3, "E", 10)
                    Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Proprietário:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                    Call supXLSImprimeCelula(snpCertidoes("nmProprietRazao"), locLinha, 3, "E", 10)
                    Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                    Call supXLSPulaLinha(1, locLinha)
                    Call supXLSImprimeCelula("Endereço:", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                    Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
                    ' The address line is built from lookups by municipality code: street name,
                    ' property number, neighbourhood and municipality.
                    Call supXLSImprimeCelula(ProcuraLogradouro(snpCertidoes("cdMunicipio").Value, snpCertidoes("CdLogradouro").Value) & "," & snpCertidoes("nrImovel").Value & " - " & procuraBairro(snpCertidoes("cdMunicipio").Value, snpCertidoes("cdBairro").Value) & " - " & ProcuraMunicipio(snpCertidoes("cdMunicipio").Value), locLinha, 3, "E", 10)
                    Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                    ' The complement gets its own line only when the column is not null. Otherwise
                    ' the block goes straight to the two-line gap.
                    If Not IsNull(snpCertidoes("dsComplEndereco")) Then
                        Call supXLSPulaLinha(1, locLinha)
                        Call supXLSImprimeCelula(snpCertidoes("dsComplEndereco"), locLinha, 3, "E", 10)
                        Call supXLSAgrupaCelulas(locLinha, 3, locLinha, 11)
                    End If
                    Call supXLSPulaLinha(2, locLinha)

                End If
                ' The key is stored after every row, printed or not, so later certificates of the
                ' same registration are skipped.
                parTipoCadastro = snpCertidoes("cdTipoCadastro").Value
                parNrCadastro = snpCertidoes("nrCadastro").Value
                snpCertidoes.MoveNext()
            End While
        Else
            ' With no matching rows, a single message line takes the place of all blocks.
            Call supXLSImprimeCelula("Não existe endereço do correspondente!", locLinha, 1, "E", 10)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If
        snpCertidoes.Close()

        Exit Sub
' supVerificaErro decides the outcome: 1 runs the failing statement again, 2 clears the form, and
' any other value just leaves the routine.
subImprimeEnderImovelCadastroErr:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Prints the certificates section: a header row, one totals row per certificate (year +
    ''' number), and a "Total Geral" row.
    ''' </summary>
    Sub subImprimeCertidao()

        Try
            Dim parNrCertidao As Integer
            Dim parDataAnoCertidao As Short
            Dim parSalvaLinha As Integer
            Dim pardtCertidao As String
            Dim parSomaDevlTributoOriginal As Decimal
            Dim parSomaDevlTributo As Decimal
            Dim parSomaDevlCorrecao As Decimal
            Dim parSomaDevlJuro As Decimal
            Dim parSomaDevlMulta As Decimal
            Dim parnmPessoa As String
            parDataAnoCertidao = 0
            parNrCertidao = 0
            parSalvaLinha = 0
            pardtCertidao = ""
            parnmPessoa = ""
            ' Grand totals are Double while the per-certificate sums are Decimal, so each group is
            ' widened when it is added in.
            Dim parSomaDevlTributoOriginalTotal As Double = 0
            Dim parSomaDevlJuroTotal As Double = 0
            Dim parSomaDevlCorrecaoTotal As Double = 0
            Dim parSomaDevlMultaTotal As Double = 0
            Dim parSomaDevlTributoTotal As Double = 0

            Dim lnqIdCertidao = Controlador.ConsultarCDAsVinculadasAoProcesso(snpProcesso("cdProcesso").Value)
            ' ObterPeloId is called only when at least one linked certificate id exists. Otherwise
            ' an empty list sends the code to the "no certificates" branch.
            Dim lnqDtoCertidao = If(lnqIdCertidao.Count > 0, Controlador.ObterPeloId(lnqIdCertidao.Keys), New List(Of IXRORA.Controlador.DTOCertidaoDividaAtiva))

            Call supXLSPulaLinha(2, locLinha)
            Call supXLSImprimeCelula("Certidões do Processo", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            Call supXLSPintaCelulas(locLinha, 1, locLinha, 1)
            Call supXLSPulaLinha(2, locLinha)

            If lnqDtoCertidao.Count > 0 Then
                Call supXLSImprimeCelula("Ano", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Número", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Dt.Emissão", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Processo", locLinha, 4, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Nome do Titular da Certidão", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)
                Call supXLSImprimeCelula("Vl.Orig.", locLinha, 9, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Vl.Juro", locLinha, 10, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Vl.Multa", locLinha, 11, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Vl.Corr.", locLinha, 12, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Vl.Corrig.", locLinha, 13, "D", 10, XL_ESTILO.XL_NEGRITO)
                For Each lnqCertidao In lnqDtoCertidao
                    ' A new certificate starts whenever year or number changes. Entries for one
                    ' certificate are assumed to arrive next to each other.
                    If parDataAnoCertidao <> lnqCertidao.Ano OrElse parNrCertidao <> lnqCertidao.Numero Then
                        ' parSalvaLinha stays 0 until the first group has reserved a row, so
                        ' nothing is flushed before the first certificate.
                        If parSalvaLinha > 0 Then
                            parSomaDevlTributoOriginalTotal += parSomaDevlTributoOriginal
                            parSomaDevlJuroTotal += parSomaDevlJuro
                            parSomaDevlCorrecaoTotal += parSomaDevlCorrecao
                            parSomaDevlMultaTotal += parSomaDevlMulta
                            ' The finished group is printed at its reserved row, and the helper
                            ' zeroes the five running sums for the next group.
                            Call subImprimeCertidao_ImprimeLinhaTotal(parDataAnoCertidao, parNrCertidao, parSalvaLinha, pardtCertidao, parnmPessoa, parSomaDevlTributoOriginal, parSomaDevlJuro, parSomaDevlMulta, parSomaDevlCorrecao, parSomaDevlTributo)
                        End If
                        Call supXLSPulaLinha(1, locLinha)
                        ' The current row is reserved for the new certificate's totals line, which
                        ' is written only once the group ends.
                        parSalvaLinha = locLinha
                    End If
                    ' The entry and the group's header fields and running sums are handed to the
                    ' summing helper.
                    Call subImprimeCertidao_SomaDebitosCertidao(lnqCertidao, parDataAnoCertidao, parNrCertidao, pardtCertidao, parnmPessoa, parSomaDevlTributoOriginal, parSomaDevlJuro, parSomaDevlMulta, parSomaDevlCorrecao, parSomaDevlTributo)
                    ' The corrected-value grand total adds each entry's Valor directly instead of
                    ' adding the per-group sum.
                    parSomaDevlTributoTotal += lnqCertidao.Valor
                Next
            Else
                Call supXLSImprimeCelula("Não existem certidões para este processo!", locLinha, 1, "E", 10)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                Call supXLSPulaLinha(1, locLinha)
                ' Leaving here skips the final flush and the grand-total row, which would
                ' otherwise print zeros.
                Exit Sub
            End If
            'imprime última linha de total.
            parSomaDevlTributoOriginalTotal += parSomaDevlTributoOriginal
            parSomaDevlJuroTotal += parSomaDevlJuro
            parSomaDevlCorrecaoTotal += parSomaDevlCorrecao
            parSomaDevlMultaTotal += parSomaDevlMulta
            ' The loop flushes a group only when the next key differs, so the last certificate is
            ' printed here. For entries (2020, 5), (2020, 5), (2021, 1), (2020, 5) was flushed
            ' inside the loop and (2021, 1) is flushed now.
            Call subImprimeCertidao_ImprimeLinhaTotal(parDataAnoCertidao, parNrCertidao, parSalvaLinha, pardtCertidao, parnmPessoa, parSomaDevlTributoOriginal, parSomaDevlJuro, parSomaDevlMulta, parSomaDevlCorrecao, parSomaDevlTributo)

            ' The grand-total row goes at locLinha, which the helper has just moved one row past
            ' the last certificate.
            Call supXLSImprimeCelula("Total Geral", locLinha, 8, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(parSomaDevlTributoOriginalTotal, locLinha, 9, "D", 8, 0, , , , , , "###,###,###,##0.00")
            Call supXLSImprimeCelula(parSomaDevlJuroTotal, locLinha, 10, "D", 8, 0, , , , , , "###,###,###,##0.00")
            Call supXLSImprimeCelula(parSomaDevlMultaTotal, locLinha, 11, "D", 8, 0, , , , , , "###,###,###,##0.00")
            Call supXLSImprimeCelula(parSomaDevlCorrecaoTotal, locLinha, 12, "D", 8, 0, , , , , , "###,###,###,##0.00")
            Call supXLSImprimeCelula(parSomaDevlTributoTotal, locLinha, 13, "D", 8, 0, , , , , , "###,###,###,##0.00")

        Catch ex As ValidationException
            ' Validation failures from the controller are shown to the user and the section is
            ' left incomplete.
            Call supSMsgBox(ex.Message, vbCritical)
        Catch ex As Exception
            Screen6.MousePointer = MousePointerConstants.vbDefault
            ' Every branch leaves the routine. Result 2 also clears the form.
            Select Case supVerificaErro(Err)
                Case 1
                    Exit Sub
                Case 2
                    Call supLimpaForm(Me)
                    Exit Sub
                Case Else           'trata outros erros ocorridos.
                    Exit Sub
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Prints one certificate's totals row at the reserved row parSalvaLinha. The sums are ByRef so
    ''' they can be zeroed for the caller's next group.
    ''' </summary>
    Private Sub subImprimeCertidao_ImprimeLinhaTotal(ByVal parDataAnoCertidao As Short, ByVal parNrCertidao As Integer, ByVal parSalvaLinha As Integer, ByVal pardtEmissao As String, ByVal parnmPessoa As String, _
                                                     ByRef parSomaDevlTributoOriginal As Decimal, ByRef parSomaDevlJuro As Decimal, ByRef parSomaDevlMulta As Decimal, ByRef parSomaDevlCorrecao As Decimal, ByRef parSomaDevlTributo As Decimal)
        Call supXLSImprimeCelula(parDataAnoCertidao, parSalvaLinha, 1, "D", 8)
        Call supXLSImprimeCelula(parNrCertidao, parSalvaLinha, 2, "D", 8, 0, , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        Call supXLSImprimeCelula(pardtEmissao, parSalvaLinha, 3, "C", 8, , , , , , XL_FORMATO.XL_DATA_EXTENSO)
        ' The process number column is filled only when the initial and final process fields
        ' match, meaning the report covers a single process.
        If mskcdProcessoInicial.Text = mskcdProcessoFinal.Text Then
            Call supXLSImprimeCelula(mskcdProcessoInicial.Text, parSalvaLinha, 4, "D", 8, 0, , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        End If
        Call supXLSImprimeCelula(parnmPessoa, parSalvaLinha, 5, "E", 8)
        Call supXLSAgrupaCelulas(parSalvaLinha, 5, parSalvaLinha, 8)
        Call supXLSImprimeCelula(parSomaDevlTributoOriginal, parSalvaLinha, 9, "D", 8, 0, , , , , , "###,###,###,##0.00")
        Call supXLSImprimeCelula(parSomaDevlJuro, parSalvaLinha, 10, "D", 8, 0, , , , , , "###,###,###,##0.00")
        Call supXLSImprimeCelula(parSomaDevlMulta, parSalvaLinha, 11, "D", 8, 0, , , , , , "###,###,###,##0.00")
        Call supXLSImprimeCelula(parSomaDevlCorrecao, parSalvaLinha, 12, "D", 8, 0, , , , , , "###,###,###,##0.00")
        Call supXLSImprimeCelula(parSomaDevlTributo, parSalvaLinha, 13, "D", 8, 0, , , , , , "###,###,###,##0.00")

        ' Zeroing here is what resets the caller's accumulators. Skipping it would carry one
        ' certificate's values into the next.
        parSomaDevlTributo = 0
        parSomaDevlTributoOriginal = 0
        parSomaDevlJuro = 0
        parSomaDevlCorrecao = 0
        parSomaDevlMulta = 0
        ' The cursor moves past the current position, not past parSalvaLinha, so the next reserved
        ' row comes after any rows the summing helper used.
        Call supXLSPulaLinha(1, locLinha)

    End Sub
End Class
