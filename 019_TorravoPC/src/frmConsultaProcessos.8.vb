' Writes two sections of a spreadsheet report for the form's current process. The first is a table
' of the active-debt certificates linked to the process, and the second is the correspondence
' address of the people tied to it. Both methods print through the supXLS helpers at the shared
' row cursor locLinha, so each section starts where the previous output left off.
' subImprimeCertidao drives the certificate table: subImprimeCertidao_SomaDebitosCertidao adds
' each certificate's amounts to running sums, and subImprimeCertidao_ImprimeLinhaTotal writes and
' resets those sums whenever the year/number pair changes. Errors go to supVerificaErro, whose
' result decides whether to retry, clear the form or stop.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports IXRORA.Controlador
Imports IXRORA.Negocio
Imports System.Text
Imports LannoLia

Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    Private _controlador As Global.IXRORA.Controlador.IProcessoControlador

    ''' <summary>
    ''' Lists the certificates for snpProcesso's cdProcesso in the order the DTOs arrive, followed
    ''' by a Total Geral row. Consecutive DTOs with the same Ano/Numero pair are merged into one row
    ''' by summing their amounts.
    ''' </summary>
    Public Sub subImprimeCertidao()

        ' On error the mouse pointer is reset and supVerificaErro decides: 1 resumes at the
        ' failing statement, 2 clears the form through supLimpaForm, and any other value ends the
        ' method.
        On Error GoTo trataErro

        ' Key of the group being summed and the row reserved for it. lintSalvaLinha stays 0 until
        ' the first group opens, so the loop prints no total before any data.
        Dim lintAnoAntes As Short = 0
        Dim lintNrCertidaoAntes As Integer = 0
        Dim lintSalvaLinha As Integer = 0
        Dim strNomePessoaAntes As String = ""
        ' Grand totals, which by name do not match their columns: dSomaJuros holds principal (col
        ' 9), dSomaMulta interest (col 10), dSomaCorrigido fine (col 11), dSomaCorrecao correction
        ' (col 12) and dSomaValor the certificates' Valor (col 13).
        Dim dSomaValor As Double = 0
        Dim dSomaJuros As Double = 0
        Dim dSomaMulta As Double = 0
        Dim dSomaCorrecao As Double = 0
        Dim dSomaCorrigido As Double = 0

        Dim strValorPessoa As String
        Dim dtsEmissao As String

        ' Running sums for the current certificate group. SomaDebitosCertidao fills them and
        ' ImprimeLinhaTotal zeroes them, both through ByRef.
        Dim somaDevlTributoOriginal As Decimal
        Dim somaDevlTributo As Decimal
        Dim somaDevlJuro As Decimal
        Dim somaDevlCorrecao As Decimal
        Dim somaDevlMulta As Decimal

        ' Only the keys of the returned collection are used, as the IDs to load.
        Dim certidoes = ControladorCDA.ConsultarCDAsVinculadasAoProcesso(snpProcesso("cdProcesso").Value)
        Dim idsCertidao = certidoes.Keys
        ' ObterPeloId is called only when there are IDs. Otherwise an empty sequence sends the
        ' report into the no-certificate branch.
        Dim certidoesDTO = If(idsCertidao.Count > 0, ControladorCDA.ObterPeloId(idsCertidao), Enumerable.Empty(Of DTOCertidaoDividaAtiva)())


        ' Section title, merged across columns 1 to 13 to span the full table width.
        supXLSPulaLinha(2, locLinha)
        supXLSImprimeCelula("Certidões do Processo", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        supXLSPintaCelulas(locLinha, 1, locLinha, 1)
        supXLSPulaLinha(2, locLinha)

        If certidoesDTO.Count > 0 Then


            supXLSImprimeCelula("Ano", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Número", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Dt.Emissão", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Processo", locLinha, 4, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Nome do Titular da Certidão", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO)
            supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)
            supXLSImprimeCelula("Vl.Orig.", locLinha, 9, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Vl.Juro", locLinha, 10, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Vl.Multa", locLinha, 11, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Vl.Corr.", locLinha, 12, "D", 10, XL_ESTILO.XL_NEGRITO)
            supXLSImprimeCelula("Vl.Corrig.", locLinha, 13, "D", 10, XL_ESTILO.XL_NEGRITO)


            For Each oCertidao As DTOCertidaoDividaAtiva In certidoesDTO
                ' A change of year or number closes the previous group: its totals are written on
                ' the row reserved for it, then a new row is reserved for this group.
                If (oCertidao.Ano <> lintAnoAntes) Or (oCertidao.Numero <> lintNrCertidaoAntes) Then
                    If lintSalvaLinha > 0 Then
                        subImprimeCertidao_ImprimeLinhaTotal(lintAnoAntes,
                                                             lintNrCertidaoAntes,
                                                             lintSalvaLinha,
                                                             dtsEmissao,
                                                             strValorPessoa,
                                                             somaDevlTributoOriginal,
                                                             somaDevlJuro,
                                                             somaDevlMulta,
                                                             somaDevlCorrecao,
                                                             somaDevlTributo)
                    End If
                    supXLSPulaLinha(1, locLinha)
                    ' The row is only reserved here. ImprimeLinhaTotal fills its cells later, once
                    ' every DTO of the group has been summed.
                    lintSalvaLinha = locLinha
                End If

                ' The group's running sums are subtracted before they grow and added back
                ' afterwards, so each grand total rises only by this DTO's share. Example: in one
                ' group with principals 100 then 50, dSomaJuros goes 0 to 100, then 100-100=0 and
                ' +150 = 150. After a reset the subtraction removes 0.
                dSomaJuros -= somaDevlTributoOriginal
                dSomaMulta -= somaDevlJuro
                dSomaCorrecao -= somaDevlCorrecao
                dSomaCorrigido -= somaDevlMulta

                subImprimeCertidao_SomaDebitosCertidao(oCertidao,
                                                       lintAnoAntes,
                                                       lintNrCertidaoAntes,
                                                       dtsEmissao,
                                                       strValorPessoa,
                                                       somaDevlTributoOriginal,
                                                       somaDevlJuro,
                                                       somaDevlMulta,
                                                       somaDevlCorrecao,
                                                       somaDevlTributo)

                ' The column-13 grand total adds Valor directly, not the per-row rounded totals.
                dSomaValor += oCertidao.Valor
                dSomaJuros += somaDevlTributoOriginal
                dSomaMulta += somaDevlJuro
                dSomaCorrecao += somaDevlCorrecao

                dSomaCorrigido += somaDevlMulta
            Next
        Else
            ' With no certificates, this prints a message and returns, so no group or Total Geral
            ' rows are written.
            supXLSImprimeCelula("Não existem certidões para este processo!", locLinha, 1, "E", 10)
            supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            supXLSPulaLinha(1, locLinha)
            Exit Sub
        End If

        ' Flushes the last group, which the loop never closes because no later key change follows
        ' it.
        subImprimeCertidao_ImprimeLinhaTotal(lintAnoAntes,
                                             lintNrCertidaoAntes,
                                             lintSalvaLinha,
                                             dtsEmissao,
                                             strValorPessoa,
                                             somaDevlTributoOriginal,
                                             somaDevlJuro,
                                             somaDevlMulta,
                                             somaDevlCorrecao,
                                             somaDevlTributo)
        ' Lands on the row below the last certificate row, because ImprimeLinhaTotal moved
        ' locLinha down.
        supXLSImprimeCelula("Total Geral", locLinha, 8, "D", 10, XL_ESTILO.XL_NEGRITO)
        supXLSImprimeCelula(dSomaJuros, locLinha, 9, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(dSomaMulta, locLinha, 10, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(dSomaCorrigido, locLinha, 11, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(dSomaCorrecao, locLinha, 12, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(dSomaValor, locLinha, 13, "D", 8, 0, , , , , XL_FORMATO.XL_PADRAO2)

        Exit Sub
trataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Writes one certificate row at parSalvaLinha, the row reserved when the group began, rather
    ''' than at locLinha. It then zeroes the five ByRef sums so the next group starts from nothing,
    ''' and moves locLinha down one row.
    ''' </summary>
    Private Sub subImprimeCertidao_ImprimeLinhaTotal(ByVal parDataAnoCertidao As Short,
                                                    ByVal parNrCertidao As Integer,
                                                    ByVal parSalvaLinha As Integer,
                                                    ByVal pardtEmissao As String,
                                                    ByVal parnmPessoa As String,
                                                     ByRef parSomaDevlTributoOriginal As Decimal,
                                                     ByRef parSomaDevlJuro As Decimal,
                                                     ByRef parSomaDevlMulta As Decimal,
                                                     ByRef parSomaDevlCorrecao As Decimal,
                                                     ByRef parSomaDevlTributo As Decimal)

        supXLSImprimeCelula(parDataAnoCertidao, parSalvaLinha, 1, "D", 8)
        supXLSImprimeCelula(parNrCertidao, parSalvaLinha, 2, "D", 8, , , , , , 0)
        supXLSImprimeCelula(pardtEmissao, parSalvaLinha, 3, "C", 8, , , , , , XL_FORMATO.XL_DATA3)
        ' The process column is filled only when the initial and final process fields hold the
        ' same text. Otherwise it stays blank.
        If mskcdProcessoInicial.Text = mskcdProcessoFinal.Text Then
            supXLSImprimeCelula((mskcdProcessoInicial.Text), parSalvaLinha, 4, "D", 8, , , , , , 0)
        End If
        supXLSImprimeCelula(parnmPessoa, parSalvaLinha, 5, "E", 8, , , , , , 0)
        supXLSAgrupaCelulas(parSalvaLinha, 5, parSalvaLinha, 8)
        supXLSImprimeCelula(parSomaDevlTributoOriginal, parSalvaLinha, 9, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(parSomaDevlJuro, parSalvaLinha, 10, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(parSomaDevlMulta, parSalvaLinha, 11, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(parSomaDevlCorrecao, parSalvaLinha, 12, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        supXLSImprimeCelula(parSomaDevlTributo, parSalvaLinha, 13, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        ' Resetting must come after printing. The caller's subtract-then-add grand-total
        ' arithmetic depends on these being zero at the start of each new group.
        parSomaDevlTributo = 0
        parSomaDevlTributoOriginal = 0
        parSomaDevlJuro = 0
        parSomaDevlCorrecao = 0
        parSomaDevlMulta = 0

        supXLSPulaLinha(1, locLinha)
    End Sub

    ''' <summary>
    ''' Adds one certificate's amounts, taken from the first Dados entry of its XML, into the
    ''' running group sums. It also records the certificate's year, number, issue date and holder
    ''' name as the group's key and labels.
    ''' </summary>
    Private Sub subImprimeCertidao_SomaDebitosCertidao(ByVal pCertidao As DTOCertidaoDividaAtiva,
                                                       ByRef parDataAnoCertidao As Short,
                                                      ByRef parNrCertidao As Integer,
                                                       ByRef pardtEmissao As String,
                                                       ByRef parnmPessoa As String,
                                                      ByRef parSomaDevlTributoOriginal As Decimal,
                                                      ByRef parSomaDevlJuro As Decimal,
                                                      ByRef parSomaDevlMulta As Decimal,
                                                      ByRef parSomaDevlCorrecao As Decimal,
                                                      ByRef parSomaDevlTributo As Decimal)

        ' Cumulative totals: principal, then plus interest, then plus fine. Only the final sum
        ' including correction (vlDevlTributo) is stored.
        Dim vlDevlTributoOriginal As Double = pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Principal.Valor))
        Dim vlDevlJuro As Double = vlDevlTributoOriginal + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Juros.Valor))
        Dim vlDevlMulta As Double = vlDevlJuro + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Multa.Valor))

        ' The total is rounded once after summing, while the parts below are each rounded
        ' separately, so a row's column 13 can differ by cents from its columns 9-12 added up.
        ' Example: principal 0.004 and interest 0.004 give parts of 0.00 and 0.00 but a total of
        ' 0.01.
        Dim vlDevlTributo As Double = Math.Round(vlDevlMulta + pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Correcao.Valor)), 2, MidpointRounding.AwayFromZero)

        ' Written back ByRef into the caller's lintAnoAntes and lintNrCertidaoAntes, which is how
        ' the loop detects the next key change.
        parDataAnoCertidao = pCertidao.Ano
        parNrCertidao = pCertidao.Numero
        parSomaDevlTributo += vlDevlTributo
        parSomaDevlTributoOriginal += Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Principal.Valor)), 2, MidpointRounding.AwayFromZero)
        parSomaDevlJuro += Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Juros.Valor)), 2, MidpointRounding.AwayFromZero)
        parSomaDevlCorrecao += Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Correcao.Valor)), 2, MidpointRounding.AwayFromZero)
        parSomaDevlMulta += Math.Round(pCertidao.XML.Dados(0).Lancamentos.Sum(Function(x) CDbl(x.Valores.Multa.Valor)), 2, MidpointRounding.AwayFromZero)
        ' The date is kept as day/month/year text and printed with the XL_DATA3 format.
        pardtEmissao = pCertidao.DataGeracao.ToString("dd/MM/yyyy")
        parnmPessoa = pCertidao.Nome
    End Sub

    ''' <summary>
    ''' Prints the correspondence address section for the process shown in lblCdProcesso, using only
    ''' the first row the query returns.
    ''' </summary>
    Public Sub subImprimeEnderCorrespondencia()
        Dim rsAux As VBLibrary.DAORecordset

        Try

            supXLSPulaLinha(2, locLinha)
            supXLSImprimeCelula("Endereço de Correspondência - (Réu/Titular da CDA)", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            supXLSPintaCelulas(locLinha, 1, locLinha, 1)
            supXLSPulaLinha(2, locLinha)

            Dim slcEndCorresp As StringBuilder = New StringBuilder()

            slcEndCorresp.Append("Select E.nrImovel, E.dsComplemento, M.nmMunicipio, M.sgUF, TL.naTpLogradouro, ")
            ' When inLocalExtra is 'N', street, district and CEP come from the catalogue tables
            ' via PosicaoLogradouro. Otherwise they come from the free-text fields stored on
            ' Endereco.
            slcEndCorresp.Append(" Case When E.inLocalExtra = 'N' THEN L.nmLogradouro ELSE E.dsLogradouro END AS nmLogradouro, ")
            slcEndCorresp.Append(" CASE WHEN E.inLocalExtra = 'N' THEN B.nmBairro ELSE E.dsBairro END AS nmBairro, ")
            slcEndCorresp.Append(" CASE WHEN E.inLocalExtra = 'N' THEN PL.cdCep ELSE E.cdCep END AS cdCep ")
            slcEndCorresp.Append(" FROM Endereco E ")
            slcEndCorresp.Append(" INNER JOIN PosicaoLogradouro PL ON E.cdLogradouro = PL.cdLogradouro AND E.nrSegmento = PL.nrSegmento AND E.cdMunicipio = PL.cdMunicipio ")
            slcEndCorresp.Append(" INNER JOIN TipoLogradouro TL ON PL.cdTpLogradouro = TL.cdTpLogradouro ")
            slcEndCorresp.Append(" INNER JOIN Bairro B ON PL.cdMunicipio = B.cdMunicipio AND PL.cdBairro = B.cdBairro ")
            slcEndCorresp.Append(" INNER JOIN Municipio M ON E.cdMunicipio = M.cdMunicipio AND B.cdMunicipio = m.cdMunicipio")
            slcEndCorresp.Append(" INNER JOIN Logradouro L ON PL.cdLogradouro = L.cdLogradouro and PL.cdMunicipio = L.cdMunicipio and M.cdMunicipio = L.cdMunicipio")
            ' Reaches the address through Pessoa and PessoaProcesso, so any person linked to the
            ' process can supply it.
            slcEndCorresp.Append(" INNER JOIN Pessoa P ON P.cdPessoa = E.cdPessoa ")
            slcEndCorresp.Append(" INNER JOIN PessoaProcesso PP ON PP.cdPessoa = P.cdPessoa ")
            ' Val turns the caption into a number, so only a numeric value is interpolated. A
            ' caption without leading digits gives 0.
            slcEndCorresp.Append($" WHERE PP.cdProcesso = {Val(lblCdProcesso.Caption)}")
            ' Because rows are ordered by cdPessoa, the single printed row belongs to the lowest
            ' person code.
            slcEndCorresp.Append(" ORDER  BY PP.cdPessoa ")

            ' If the query fails, the mouse pointer is restored and the section ends with only its
            ' title printed.
            If Not supConsultaSQL(slcEndCorresp.ToString(), 512, glbDataBaseODBC, rsAux) Then

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub

            End If


            If rsAux.EOF = False Then


                ' The type prefix and its trailing space appear only when naTpLogradouro is not
                ' null. A numeric nrImovel goes through Val, which drops leading zeros ("0012"
                ' prints as 12), while a non-numeric one is printed as stored.
                supXLSImprimeCelula($"{If(IsNull(rsAux("naTpLogradouro")), String.Empty, $"{rsAux("naTpLogradouro").Value} ")}{rsAux("nmLogradouro").Value}, {If(IsNumeric(rsAux("nrImovel").Value), Val(rsAux("nrImovel").Value), rsAux("nrImovel").Value)} - {rsAux("nmBairro").Value} - {rsAux("nmMunicipio").Value} - {rsAux("sgUF").Value}",
                                    locLinha, 1, "E", 10, 0)
                supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
                supXLSPulaLinha(1, locLinha)

                ' The CEP line is merged over columns 1 to 7, and the complement is printed on the
                ' line below it.
                supXLSImprimeCelula("CEP " & rsAux("cdCep").Value, locLinha, 1, "E", 10, 0)
                supXLSAgrupaCelulas(locLinha, 1, locLinha, 7)
                supXLSPulaLinha(1, locLinha)

                supXLSImprimeCelula(rsAux("dsComplemento"), locLinha, 1, "E", 10, 0)
                supXLSPulaLinha(1, locLinha)
            Else
                ' With no matching address, a message is printed in place of the address lines.
                supXLSImprimeCelula("Não existe endereço do correspondente!", locLinha, 1, "E", 10, 0)
                supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                supXLSPulaLinha(1, locLinha)
            End If
            rsAux.Close()

        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' Unlike subImprimeCertidao, a result of 1 does nothing here and the method simply
            ' ends, while 2 clears the form.
            Select Case supVerificaErro(Err)
                Case 1
                Case 2
                    supLimpaForm(Me)
            End Select
        End Try
    End Sub
End Class
