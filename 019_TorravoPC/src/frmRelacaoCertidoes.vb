' Builds a certificate listing as a spreadsheet report through modSUEXCEL. The print handler
' builds one grouped query over certificates, their debits and tribute amounts, and appends a
' HAVING clause made by subFiltrosRelatorio from the form's filter fields. It then walks the rows
' one certificate at a time. Running sums kept in form fields are written as one total line per
' certificate, and the analytical option also writes each debit row under it. The Leave and button
' handlers check and look up the person, global contributor, dates and certificate number range.
' The print helpers share locLinha, locsalvalinha and the sum fields, so they must run in the
' order the print loop calls them.
Imports LannoLia

Partial Friend Class frmRelacaoCertidoes
	Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Recordset of the report query. funConsultaCertidoes also assigns its certificate lookup to
    ''' this field, so each use replaces whatever the previous one left here.
    ''' </summary>
    Private snpCertidao As VBLibrary.DAORecordset
	''' <summary>
	''' Spreadsheet row the helpers write at. It is passed to supXLSPulaLinha together with a row
	''' count whenever the output moves down.
	''' </summary>
	Private locLinha As Integer
	Private locParametro As String
	''' <summary>
	''' HAVING clause text that subFiltrosRelatorio builds. That method only appends to it, so the
	''' print routine empties it before each build.
	''' </summary>
	Private locWHERE As String
	''' <summary>
	''' Row saved when a certificate starts. Its total line is written there after all its debits
	''' are read, so in the analytical report the total sits above the debit rows written below it.
	''' </summary>
	Private locsalvalinha As Integer
	''' <summary>
	''' Running sums for the current certificate. SomaDebitosCertidao adds to them row by row, and
	''' ImprimeLinhaTotal zeroes them after writing them.
	''' </summary>
	Private locSomaDevlTributo As Decimal
	Private locSomaDevlTributoOriginal As Decimal
	Private locSomaDevlJuro As Decimal
	Private locSomaDevlCorrecao As Decimal
	Private locSomaDevlMulta As Decimal
	''' <summary>
	''' The emission date, process and person of the last row read for the current certificate.
	''' These go on its total line.
	''' </summary>
	Private locdtEmissao As Date
	Private locCdProcesso As Integer
	Private loccdPessoa As Integer

    ''' <summary>
    ''' Connects the Imprime button to the report routine; the other button and field events are
    ''' bound by Handles clauses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler sbbButtonBar.Imprime, AddressOf sbbButtonBar_Imprime
    End Sub

    ''' <summary>
    ''' Writes the report title, merged across columns 1 to 13, then a shaded row of column headings
    ''' for the certificate totals. When option 0 of optTipoRelatorio (the analytical report) is
    ''' chosen, it adds a second shaded row for the debit columns. It finishes by moving locLinha
    ''' one row down.
    ''' </summary>
    Public Sub ImprimeCabecalho()
        locLinha = locLinha + 1
        modSUEXCEL.supXLSImprimeCelula("Relação de Certidões", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        modSUEXCEL.supXLSPulaLinha(3, locLinha)
        modSUEXCEL.supXLSImprimeCelula("Ano", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Número", locLinha, 2, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Dt.Emissão", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Processo", locLinha, 4, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Nome do Titular da Certidão", locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)
        modSUEXCEL.supXLSImprimeCelula("Vl.Orig.", locLinha, 9, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Vl.Juro", locLinha, 10, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Vl.Multa", locLinha, 11, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Vl.Corr.", locLinha, 12, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSImprimeCelula("Vl.Corrig.", locLinha, 13, "D", 10, XL_ESTILO.XL_NEGRITO)
        modSUEXCEL.supXLSPintaCelulas(locLinha, 1, locLinha, 13)
        ' This row's columns line up with what ImprimeRegistro writes: type in merged 1–2,
        ' registration number in merged 3–4, year 5, debt 6, sub-debt 7 and installment 8. Columns
        ' 9–13 stay shared with the amount headings above.
        If (Me.optTipoRelatorio(0).Value = True) Then
            modSUEXCEL.supXLSPulaLinha(1, locLinha)
            modSUEXCEL.supXLSImprimeCelula("Tipo Cadastro", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
            modSUEXCEL.supXLSImprimeCelula("Número Cadastro", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 4)
            modSUEXCEL.supXLSImprimeCelula("Ano", locLinha, 5, "D", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSImprimeCelula("Dívida", locLinha, 6, "E", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSImprimeCelula("SubDív.", locLinha, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSImprimeCelula("Parcela", locLinha, 8, "D", 10, XL_ESTILO.XL_NEGRITO)
            modSUEXCEL.supXLSPintaCelulas(locLinha, 1, locLinha, 13)
        End If
        locLinha = locLinha + 1
    End Sub
    ''' <summary>
    ''' Appends one condition per filled filter to locWHERE. Whether locWHERE is still empty decides
    ''' the prefix: the first condition opens with HAVING and each later one joins with AND. HAVING
    ''' is used because the value filter tests SUM(TributoDebito.vlTributo), which is an aggregate.
    ''' Example: year 2020 and person 15 give " HAVING Certidao.dtAnoCertidao = 2020 AND
    ''' Certidao.CdPessoa  = 15".
    ''' </summary>
    Public Sub subFiltrosRelatorio()
        ' The year test is the first one, so locWHERE is still the empty string the caller set.
        ' That is why it opens with HAVING without checking.
        If (Me.mskAnoCertidao.Text <> "") Then
            locWHERE = (locWHERE + " HAVING Certidao.dtAnoCertidao = " & Me.mskAnoCertidao.Text)
        End If
        ' Only the initial number decides whether the range is added; the final number is
        ' concatenated as typed. Leaving the final field blank after an initial one makes it
        ' 9999999, which keeps the BETWEEN closed.
        If (Me.mskNrCertidaoInicial.Text <> "") Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND (certidao.nrCertidao BETWEEN " & (Me.mskNrCertidaoInicial.Text & " And " & Me.mskNrCertidaoFinal.Text & ")"))
            Else
                locWHERE = (locWHERE & " HAVING (certidao.nrCertidao BETWEEN  " & (Me.mskNrCertidaoInicial.Text & " AND " & Me.mskNrCertidaoFinal.Text & ")"))
            End If
        End If
        ' Dates are formatted mm/dd/yyyy between # signs as date literals. The upper bound is
        ' added only when the final date is filled; otherwise only emission on or after the
        ' initial date is required.
        If (Me.mskdtCertidaoInicial.Text <> "") Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND (certidao.dtEmissao >= #" & VBLibrary.VB6Methods.Format6(Me.mskdtCertidaoInicial.FormattedText, "mm/dd/yyyy") & "#" & If(Me.mskdtCertidaoFinal.Text <> "", " AND certidao.dtEmissao <= #" & VBLibrary.VB6Methods.Format6(Me.mskdtCertidaoFinal.FormattedText, "mm/dd/yyyy") & "#", "") & ")")
            Else
                locWHERE = (locWHERE & " HAVING (certidao.dtEmissao >= #" & VBLibrary.VB6Methods.Format6(Me.mskdtCertidaoInicial.FormattedText, "mm/dd/yyyy") & "#" & If(Me.mskdtCertidaoFinal.Text <> "", " AND certidao.dtEmissao <= #" & VBLibrary.VB6Methods.Format6(Me.mskdtCertidaoFinal.FormattedText, "mm/dd/yyyy") & "#", "") & ")")
            End If
        End If
        If (Me.mskCdPessoa.Text <> "") Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND Certidao.CdPessoa  = " & Me.mskCdPessoa.Text)
            Else
                locWHERE = (locWHERE & " HAVING Certidao.CdPessoa  = " & Me.mskCdPessoa.Text)
            End If
        End If
        If (Me.mskContrGlobal.Text <> "") Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND nrContribuinteGlobal  = " & Me.mskContrGlobal.Text)
            Else
                locWHERE = (locWHERE & " HAVING nrContribuinteGlobal  = " & Me.mskContrGlobal.Text)
            End If
        End If
        If (Me.mskvlCertidaoInicial.Text <> "") Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND (SUM(TributoDebito.vlTributo) >= " & TORRAVO.Utils.DoubleExtensions.ToUSCulture(Convert.ToDouble(Me.mskvlCertidaoInicial.Text)) & If(Me.mskvlCertidaoFinal.Text <> "", " AND SUM(TributoDebito.vlTributo) <= " & TORRAVO.Utils.DoubleExtensions.ToUSCulture(Convert.ToDouble(Me.mskvlCertidaoFinal.Text)), "") & ")")
            Else
                locWHERE = (locWHERE & " HAVING (SUM(TributoDebito.vlTributo) >= " & TORRAVO.Utils.DoubleExtensions.ToUSCulture(Convert.ToDouble(Me.mskvlCertidaoInicial.Text)) & If(Me.mskvlCertidaoFinal.Text <> "", " AND SUM(TributoDebito.vlTributo) <= " & TORRAVO.Utils.DoubleExtensions.ToUSCulture(Convert.ToDouble(Me.mskvlCertidaoFinal.Text)), "") & ")")
            End If
        End If
        ' Origin option 0 keeps only "M" rows and option 1 only "I" rows. Any other choice, such
        ' as option 2 that subLimpa_Form selects, adds no origin condition.
        If (Me.optOrigem(0).Value = True) Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND (Certidao.inOrigemDados= ""M"")")
            Else
                locWHERE = (locWHERE & " HAVING (Certidao.inOrigemDados= ""M"")")
            End If
        Else
            If (Me.optOrigem(1).Value = True) Then
                If (locWHERE <> "") Then
                    locWHERE = (locWHERE & " AND (Certidao.inOrigemDados = ""I"")")
                Else
                    locWHERE = (locWHERE & " HAVING (Certidao.inOrigemDados = ""I"")")
                End If
            End If
        End If
        ' Combo index 0 adds nothing. Index 1 requires a distribution number, and index 2 also
        ' requires inRejeitadoTJ = "S". Index 3 requires no process, index 4 a process neither
        ' distributed nor sent, and index 5 one sent but not distributed and not rejected. The
        ' indexes follow the order Form_Load adds the items.
        If (Me.cmbCertidoes.ListIndex = 1) Then
            If (locWHERE <> "") Then
                locWHERE = (locWHERE & " AND ((Processo.nrDistribuicao) Is Not Null)")
            Else
                locWHERE = (locWHERE & " HAVING ((Processo.nrDistribuicao) Is Not Null) ")
            End If
        Else
            If (Me.cmbCertidoes.ListIndex = 2) Then
                If (locWHERE <> "") Then
                    locWHERE = (locWHERE & " AND ((Processo.nrDistribuicao) Is Not Null) AND Processo.inRejeitadoTJ = ""S""")
                Else
                    locWHERE = (locWHERE & " HAVING ((Processo.nrDistribuicao) Is Not Null) AND Processo.inRejeitadoTJ = ""S""")
                End If
            Else
                If (Me.cmbCertidoes.ListIndex = 3) Then
                    If (locWHERE <> "") Then
                        locWHERE = (locWHERE & " AND ((Certidao.cdProcesso) Is Null)")
                    Else
                        locWHERE = (locWHERE & " HAVING ((Certidao.cdProcesso) Is Null)")
                    End If
                Else
                    If (Me.cmbCertidoes.ListIndex = 4) Then
                        If (locWHERE <> "") Then
                            locWHERE = (locWHERE & " AND ((Certidao.cdProcesso) Is Not Null) AND ((Processo.nrDistribuicao) Is Null) AND ((Processo.cdEnvio) Is Null)")
                        Else
                            locWHERE = (locWHERE & " HAVING ((Certidao.cdProcesso) Is Not Null) AND ((Processo.nrDistribuicao) Is Null) AND ((Processo.cdEnvio) Is Null)")
                        End If
                    Else
                        If (Me.cmbCertidoes.ListIndex = 5) Then
                            If (locWHERE <> "") Then
                                locWHERE = (locWHERE & " AND ((Certidao.cdProcesso) Is Not Null) AND ((Processo.nrDistribuicao) Is Null) AND ((Processo.cdEnvio) Is Not Null) AND (Processo.inRejeitadoTJ Is Null )")
                            Else
                                locWHERE = (locWHERE & " HAVING ((Certidao.cdProcesso) Is Not Null) AND ((Processo.nrDistribuicao) Is Null) AND ((Processo.cdEnvio) Is Not Null) AND (Processo.inRejeitadoTJ Is Null )")
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Empties every filter and caption and puts combo index 0 back. It selects
    ''' optTipoRelatorio(1), so only total lines are printed, and optOrigem(2), so no origin
    ''' condition applies. It then disables Imprime until the year field is left again.
    ''' </summary>
    Public Sub subLimpa_Form()
        Me.lblNmPessoa.Caption = ""
        Me.mskAnoCertidao.Text = ""
        Me.mskNrCertidaoInicial.Text = ""
        Me.mskNrCertidaoFinal.Text = ""
        Me.mskdtCertidaoInicial.Text = ""
        Me.mskdtCertidaoFinal.Text = ""
        Me.mskCdPessoa.Text = ""
        Me.mskvlCertidaoInicial.Text = ""
        Me.mskvlCertidaoFinal.Text = ""
        Me.mskContrGlobal.Text = ""
        Me.cmbCertidoes.ListIndex = 0
        Me.lblNmContrGlobal.Caption = ""
        Me.optTipoRelatorio(1).Value = True
        Me.optOrigem(2).Value = True
        Me.sbbButtonBar.ButtonEnabled("Imprime") = False
    End Sub
    ''' <summary>
    ''' Writes the certificate's line at the saved row locsalvalinha. Year and number come from the
    ''' parameters; the other values come from what SomaDebitosCertidao stored for the last row. The
    ''' sums are then zeroed so the next certificate starts from nothing. supXLSPulaLinha is called
    ''' on locLinha, not locsalvalinha, because the next certificate saves its row from locLinha.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime_ImprimeLinhaTotal(ByRef parDataAnoCertidao As Short, ByRef parNrCertidao As Integer)
        modSUEXCEL.supXLSImprimeCelula(parDataAnoCertidao, locsalvalinha, 1, "D", 8)
        modSUEXCEL.supXLSImprimeCelula(parNrCertidao, locsalvalinha, 2, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        modSUEXCEL.supXLSImprimeCelula(locdtEmissao, locsalvalinha, 3, "C", 8, , , , , , XL_FORMATO.XL_DATA2)
        ' SomaDebitosCertidao stores 0 when cdProcesso is null, so a certificate without a process
        ' gets an empty process cell.
        If (Val(locCdProcesso) > 0) Then
            modSUEXCEL.supXLSImprimeCelula(locCdProcesso, locsalvalinha, 4, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        Else
            modSUEXCEL.supXLSImprimeCelula("", locsalvalinha, 4, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        End If
        ' The holder's name is looked up by the cdPessoa taken from the certificate's last row.
        modSUEXCEL.supXLSImprimeCelula(modPCPROJET.ProcuraPessoa(Me.loccdPessoa), locsalvalinha, 5, "E", 8, , , , , , 0)

        modSUEXCEL.supXLSAgrupaCelulas(locsalvalinha, 5, locsalvalinha, 8)
        modSUEXCEL.supXLSImprimeCelula(locSomaDevlTributoOriginal, locsalvalinha, 9, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(locSomaDevlJuro, locsalvalinha, 10, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(locSomaDevlMulta, locsalvalinha, 11, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(locSomaDevlCorrecao, locsalvalinha, 12, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(locSomaDevlTributo, locsalvalinha, 13, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        locSomaDevlTributo = 0
        locSomaDevlTributoOriginal = 0
        locSomaDevlJuro = 0
        locSomaDevlCorrecao = 0
        locSomaDevlMulta = 0

        modSUEXCEL.supXLSPulaLinha(1, locLinha)
    End Sub
    ''' <summary>
    ''' Adds the current row's five summed amounts to the running totals and copies the
    ''' certificate-level columns into the form fields. The year and number are returned through the
    ''' ByRef parameters. Example: two debit rows with SomaDevlTributo 100.50 and 20.00 leave
    ''' locSomaDevlTributo at 120.50 for the total line.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime_SomaDebitosCertidao(ByRef parDataAnoCertidao As Short, ByRef parNrCertidao As Integer)
        parDataAnoCertidao = snpCertidao.Item("dtAnoCertidao").Value
        parNrCertidao = snpCertidao.Item("nrCertidao").Value
        locSomaDevlTributo = (locSomaDevlTributo + snpCertidao.Item("SomaDevlTributo").Value)
        locSomaDevlTributoOriginal = (locSomaDevlTributoOriginal + snpCertidao.Item("SomaDeVLTRIBUTOORIGINAL").Value)
        locSomaDevlJuro = (locSomaDevlJuro + snpCertidao.Item("SomaDeVLJURO").Value)
        locSomaDevlCorrecao = (locSomaDevlCorrecao + snpCertidao.Item("SomaDeVLCORRECAO").Value)
        locSomaDevlMulta = (locSomaDevlMulta + snpCertidao.Item("SomaDeVLMULTA").Value)
        locdtEmissao = snpCertidao.Item("dtEmissao").Value
        ' A null process becomes 0 because the Integer field cannot hold null. ImprimeLinhaTotal
        ' reads 0 as "no process".
        If (Not modRotinas.IsNull(snpCertidao.Item("cdProcesso"))) Then
            locCdProcesso = snpCertidao.Item("cdProcesso").Value
        Else
            locCdProcesso = 0
        End If
        loccdPessoa = snpCertidao.Item("cdPessoa").Value
    End Sub
    ''' <summary>
    ''' Moves one row down and writes the current debit. It writes the registration type as text
    ''' from cdTipoCadastro 1, 2 or 3, with "Livre" for any other value. It then writes the
    ''' registration number and the year, and the debt description that ProcuraDivida finds by type
    ''' and debt code. After those come the sub-debt, the installment and the row's five amounts in
    ''' columns 9 to 13.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime_ImprimeRegistro()
        modSUEXCEL.supXLSPulaLinha(1, locLinha)
        If (snpCertidao.Item("cdTipoCadastro").Value = 1) Then
            modSUEXCEL.supXLSImprimeCelula("Imobiliário", locLinha, 1, "E", 8, , "", , , , 0)
        Else
            If (snpCertidao.Item("cdTipoCadastro").Value = 2) Then
                modSUEXCEL.supXLSImprimeCelula("Estabelecimento (ISS)", locLinha, 1, "E", 8, , "", , , , 0)
            Else
                If (snpCertidao.Item("cdTipoCadastro").Value = 3) Then
                    modSUEXCEL.supXLSImprimeCelula("Taxas Diversas", locLinha, 1, "E", 8, , "", , , , 0)
                Else
                    modSUEXCEL.supXLSImprimeCelula("Livre", locLinha, 1, "E", 8, , "", , , , 0)
                End If
            End If
        End If
        modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("nrCadastro"), locLinha, 3, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 4)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("dtAnoDebito"), locLinha, 5, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        modSUEXCEL.supXLSImprimeCelula(modPCPROJET.ProcuraDivida(snpCertidao.Item("cdTipoCadastro").Value, snpCertidao.Item("cdDivida").Value), locLinha, 6, "E", 8)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("cdSubDivida"), locLinha, 7, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("nrParcela"), locLinha, 8, "D", 8, , , , , , XL_FORMATO.XL_NUMERO_SIMPLES)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("SomaDeVLTRIBUTOORIGINAL"), locLinha, 9, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("SomaDeVLJURO"), locLinha, 10, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("SomaDeVLMULTA"), locLinha, 11, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("SomaDeVLCORRECAO"), locLinha, 12, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
        modSUEXCEL.supXLSImprimeCelula(snpCertidao.Item("SomaDevlTributo"), locLinha, 13, "D", 8, , , , , , XL_FORMATO.XL_PADRAO2)
    End Sub
    ''' <summary>
    ''' One row per debit of each certificate that passes the filters, in certificate order. The
    ''' certificate's summary line goes on the row saved before its debits; the analytical report
    ''' also lists the debits under it.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime()
        Dim locDataAnoCertidao As Short
        Dim locNrCertidao As Integer

        ' Errors raised here, or in subFiltrosRelatorio while it builds the clause, jump to L0.
        On Error GoTo L0

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Groups by each debit of each certificate and sums its tribute amounts, so every row is
        ' one debit with its totals. The inner joins leave out certificates without debits and
        ' debits without tribute rows. The left joins keep certificates that have no process or no
        ' person row.
        glbSQL = "SELECT Certidao.dtAnoCertidao, Certidao.nrCertidao, Certidao.dtEmissao, Certidao.cdProcesso, Certidao.cdPessoa,"
        glbSQL = glbSQL & " DebitoCertidao.cdTipoCadastro, DebitoCertidao.nrCadastro, DebitoCertidao.dtAnoDebito,"
        glbSQL = glbSQL & " DebitoCertidao.cdDivida, DebitoCertidao.cdSubDivida, DebitoCertidao.nrParcela,"
        glbSQL = glbSQL & " SUM(TributoDebito.vlTributo) AS SomaDevlTributo, SUM(TributoDebito.vlTributoOriginal) AS SomaDeVLTRIBUTOORIGINAL,"
        glbSQL = glbSQL & " SUM(TributoDebito.vlJuro) AS SomaDeVLJURO, SUM(TributoDebito.vlCorrecao) AS SomaDeVLCORRECAO,"
        glbSQL = glbSQL & " SUM(TributoDebito.vlMulta) AS SomaDeVLMULTA"
        glbSQL = glbSQL & " FROM (((Certidao INNER JOIN DebitoCertidao ON (Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao"
        glbSQL = glbSQL & " AND Certidao.nrCertidao = DebitoCertidao.nrCertidao))"
        glbSQL = glbSQL & " INNER JOIN TributoDebito ON (DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao"
        glbSQL = glbSQL & " AND DebitoCertidao.nrCertidao = TributoDebito.nrCertidao AND DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro"
        glbSQL = glbSQL & " AND DebitoCertidao.nrCadastro = TributoDebito.nrCadastro AND DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito"
        glbSQL = glbSQL & " AND DebitoCertidao.cdDivida = TributoDebito.cdDivida AND DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida"
        glbSQL = glbSQL & " AND DebitoCertidao.nrParcela = TributoDebito.nrParcela))"
        glbSQL = glbSQL & " LEFT JOIN Processo ON Certidao.cdProcesso = Processo.cdProcesso)"
        glbSQL = glbSQL & " LEFT JOIN Pessoa ON Certidao.cdPessoa = Pessoa.cdPessoa"
        ' Every column that the HAVING filters of subFiltrosRelatorio name is grouped on.
        glbSQL = glbSQL & " GROUP BY Certidao.dtAnoCertidao, Certidao.nrCertidao, Certidao.dtEmissao, Certidao.cdProcesso, Certidao.cdPessoa,"
        glbSQL = glbSQL & " Certidao.inOrigemDados, DebitoCertidao.cdTipoCadastro, DebitoCertidao.nrCadastro, DebitoCertidao.dtAnoDebito,"
        glbSQL = glbSQL & " DebitoCertidao.cdDivida, DebitoCertidao.cdSubDivida, DebitoCertidao.nrParcela, Pessoa.nrContribuinteGlobal,"
        glbSQL = glbSQL & " Processo.nrDistribuicao, Processo.inRejeitadoTJ, Processo.cdEnvio"

        ' subFiltrosRelatorio only appends. Without this reset, a second print would carry the
        ' previous run's conditions.
        locWHERE = ""
        Call subFiltrosRelatorio()
        glbSQL = glbSQL & locWHERE
        glbSQL = glbSQL & " ORDER BY Certidao.dtAnoCertidao, Certidao.nrCertidao, DebitoCertidao.cdTipoCadastro, DebitoCertidao.nrCadastro,"
        glbSQL = glbSQL & " DebitoCertidao.dtAnoDebito, DebitoCertidao.cdDivida, DebitoCertidao.cdSubDivida, DebitoCertidao.nrParcela"

        ' If the recordset cannot be created, the cursor is restored and nothing is printed.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpCertidao) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' An empty result shows a message and closes the recordset before the report is started.
        If snpCertidao.EOF Then
            supSMsgBox("Não há Certidões cadastradas com os filtros selecionados!", MsgBoxStyle.Exclamation)
            snpCertidao.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' ImprimeCabecalho starts one row below locLinha.
        locLinha = 1
        ' Header parameters for supXLSInicializaRelatorio, followed by fixed layout tags. They
        ' hold the version formatted "@@@.@@.@@", the upper-cased prefeitura name, and the user
        ' code as three digits ending in .XLS. The current time as hh:mm comes last. Example: user
        ' 7 gives "007.XLS". "<LOGO>" is appended when glbIdImprimeLogoRelatorios is set.
        locParametro = "<@" & VBLibrary.VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & "@><@" & UCase(glbNmPrefeitura.Value) & "@><@" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@><@" & VBLibrary.VB6Methods.Format6(Now, "hh:mm", 0, 0) & "@><ME:01,00><MD:01,00><MS:02,00><MI:01,00><CS:01,00><CI:00,00><ORIENT:2>"
        If glbIdImprimeLogoRelatorios Then locParametro = locParametro & "<LOGO>"

        ' When the report cannot be initialised, the else branch still closes the recordset and
        ' nothing is written.
        If modSUEXCEL.supXLSInicializaRelatorio(5, locParametro, False) Then
            ' Zeroes the shared header-region globals before the headings are written.
            modSUEXCEL.glbCabecLinIni = 0
            modSUEXCEL.glbCabecColIni = 0
            modSUEXCEL.glbCabecColFim = 0
            Call ImprimeCabecalho()

            ' The sums start at zero here; after that, ImprimeLinhaTotal zeroes them at the end of
            ' each certificate.
            locSomaDevlTributo = 0
            locSomaDevlTributoOriginal = 0
            locSomaDevlJuro = 0
            locSomaDevlCorrecao = 0
            locSomaDevlMulta = 0

            ' The outer loop handles one certificate per pass. The inner loop reads rows until the
            ' year or number changes, which leaves the recordset on the next certificate's first
            ' row for the next pass. Example: rows (2021,5), (2021,5), (2021,6) give two total
            ' lines, and the first sums two rows.
            Do While Not snpCertidao.EOF
                locDataAnoCertidao = snpCertidao.Item("dtAnoCertidao").Value
                locNrCertidao = snpCertidao.Item("nrCertidao").Value
                locsalvalinha = locLinha
                ' The debits of one certificate are consecutive rows, by the ORDER BY.
                Do While Not snpCertidao.EOF
                    If snpCertidao.Item("dtAnoCertidao").Value <> locDataAnoCertidao Or snpCertidao.Item("nrCertidao").Value <> locNrCertidao Then Exit Do
                    Call sbbButtonBar_Imprime_SomaDebitosCertidao(locDataAnoCertidao, locNrCertidao)
                    If Me.optTipoRelatorio(0).Value = True Then
                        Call sbbButtonBar_Imprime_ImprimeRegistro()
                    End If
                    snpCertidao.MoveNext()
                Loop
                Call sbbButtonBar_Imprime_ImprimeLinhaTotal(locDataAnoCertidao, locNrCertidao)
            Loop
            snpCertidao.Close()

            Call modSUEXCEL.supXLSFinalizaRelatorio(glbQuebraPagina, "Relação de Certidões", glbNmPrefeitura.Value, False, True)
        Else
            snpCertidao.Close()
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' supVerificaErro's answer decides what happens. 1 runs the failing statement again with Resume, 2
' clears the form through supLimpaForm, and any other answer simply ends the routine.
L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
    ''' <summary>
    ''' Clears the filters, puts focus back on the year field and enables the value range fields
    ''' again. Errors go to the same retry-or-clear handler as the other events.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo L0

        Call subLimpa_Form()
        Call supVoltaCampo(Me.mskAnoCertidao)
        Me.mskvlCertidaoInicial.Enabled = True
        Me.mskvlCertidaoFinal.Enabled = True
        Exit Sub

L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select


    End Sub
    ''' <summary>
    ''' Centres the form on the MDI main window from both scale sizes. It fills the combo in the
    ''' index order that subFiltrosRelatorio tests, 0 to 5. The items must exist before
    ''' subLimpa_Form sets ListIndex to 0.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo L0

        modPCPROJET.subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)
        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        'Define o "0 - Todas as Certidões" como default no carregamento do form.
        cmbCertidoes.AddItem("Todas as Certidões")
        cmbCertidoes.AddItem("Somente Certidões Ajuizadas")
        cmbCertidoes.AddItem("Somente Certidões Rejeitadas")
        cmbCertidoes.AddItem("Somente Certidões sem Processo")
        cmbCertidoes.AddItem("Somente Certidões com Processo (não ajuizados/não enviados)")
        cmbCertidoes.AddItem("Somente Certidões com Processo (enviados)")

        Call subLimpa_Form()

        Exit Sub

L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Leaving the year field is the only place here that enables Imprime; subLimpa_Form disables
    ''' it again.
    ''' </summary>
    Private Sub mskAnoCertidao_Leave() Handles mskAnoCertidao.Leave
        sbbButtonBar.ButtonEnabled("Imprime") = True
    End Sub
    ''' <summary>
    ''' Opens the person lookup. A chosen code is written into the field, and the Tab key moves
    ''' focus on so the field's Leave handler checks it.
    ''' </summary>
    Private Sub mskcdPessoa_ClickButton() Handles mskCdPessoa.ButtonClick
        On Error GoTo L0

        funConsultaTabela("Pessoa")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdPessoa.Text = glbItemSelect
            SendKeys("{Tab}")
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Accepts either a person code or a CPF/CNPJ. Text longer than 7 characters is searched as
    ''' nrCnpjCpf and replaced by the cdPessoa it finds. Example: "12345678" is searched as a
    ''' document, while "1234567" is taken as a code. No match shows a message and returns focus.
    ''' The person's name is then looked up, and an empty name means the person is not registered.
    ''' </summary>
    Private Sub mskcdPessoa_Leave() Handles mskCdPessoa.Leave


        Dim objRecord As VBLibrary.DAORecordset

        On Error GoTo L0

        If Not supValidaCampo(mskCdPessoa) Then
            Exit Sub
        End If
        Me.lblNmPessoa.Caption = ""
        If (Me.mskCdPessoa.Text <> "") Then
            If (VBLibrary.VB6Methods.Len6(Me.mskCdPessoa.Text) > 7) Then
                glbSQL = ("SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & Me.mskCdPessoa.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecord) Then
                    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
                If Not objRecord.EOF Then

                    ' With several people sharing the document, the recordset is closed and the
                    ' typed text goes through glbItemSelect to the Pessoa_CPFCNPJ chooser.
                    ' Whatever it returns replaces the field.
                    If objRecord.RecordCount > 1 Then
                        objRecord.Close()
                        glbItemSelect = Me.mskCdPessoa.Text
                        funConsultaTabela("Pessoa_CPFCNPJ")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            Me.mskCdPessoa.Text = glbItemSelect
                        End If
                    Else
                        Me.mskCdPessoa.Text = objRecord.Item("cdPessoa").Value
                        objRecord.Close()
                    End If

                Else
                    objRecord.Close()
                    supSMsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.Exclamation)
                    supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
            End If
            ' Runs for a typed code and for a code found by document, so both are checked against
            ' the person table.
            Me.lblNmPessoa.Caption = modPCPROJET.ProcuraPessoa(Me.mskCdPessoa.Text)
            If (((Me.lblNmPessoa.Caption = "") And (Me.mskCdPessoa.Text <> "") = True)) Then
                supSMsgBox("Pessoa não cadastrada!", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskCdPessoa)
            End If
        Else
            Me.lblNmPessoa.Caption = ""
        End If
        Exit Sub
L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
    ''' <summary>
    ''' Same flow as the person button, using the ContribuinteGlobal lookup. Tab triggers the
    ''' field's Leave check.
    ''' </summary>
    Private Sub mskContrGlobal_ClickButton() Handles mskContrGlobal.ButtonClick
        On Error GoTo L0
        funConsultaTabela("ContribuinteGlobal")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskContrGlobal.Text = glbItemSelect
            SendKeys("{Tab}")
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the global contributor's name for a filled field. An empty result is reported as
    ''' not registered, and focus goes back.
    ''' </summary>
    Private Sub mskContrGlobal_Leave() Handles mskContrGlobal.Leave
        On Error GoTo L0
        If Not supValidaCampo(mskContrGlobal) Then
            Exit Sub
        End If
        If (Me.mskContrGlobal.Text <> "") Then
            Me.lblNmContrGlobal.Caption = modPCPROJET.ProcuraContribuinteGlobal(Me.mskContrGlobal.Text)
            If (Me.lblNmContrGlobal.Caption = "") Then
                supSMsgBox("Contribuinte Global não cadastrado!", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskContrGlobal)
            End If
        End If
        Exit Sub
L0:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' The date is checked by supValidaData only when the field passes supValidaCampo and is not
    ''' empty.
    ''' </summary>
    Private Sub mskdtCertidaoFinal_Leave() Handles mskdtCertidaoFinal.Leave
        If (supValidaCampo(Me.mskdtCertidaoFinal) = True) Then
            If (Me.mskdtCertidaoFinal.Text <> "") Then
                Call supValidaData(Me.mskdtCertidaoFinal, Me.mskdtCertidaoFinal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the final date: an empty field is not checked.
    ''' </summary>
    Private Sub mskdtCertidaoInicial_Leave() Handles mskdtCertidaoInicial.Leave
        If (supValidaCampo(Me.mskdtCertidaoInicial) = True) Then
            If (Me.mskdtCertidaoInicial.Text <> "") Then
                Call supValidaData(Me.mskdtCertidaoInicial, Me.mskdtCertidaoInicial)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The search for the final number runs only after an initial number has been filled.
    ''' </summary>
    Private Sub mskNrCertidaoFinal_ClickButton() Handles mskNrCertidaoFinal.ButtonClick

        If supCampoPreenchido(mskNrCertidaoInicial) Then
            funConsultaCertidoes(mskNrCertidaoFinal)
        End If

    End Sub

    ''' <summary>
    ''' Handles three cases. A final number without an initial one is cleared and focus goes to the
    ''' initial field. An initial number without a final one makes the final 9999999, which gives
    ''' the range an open top. An initial number above the final by Val is refused. Example: initial
    ''' 50 and final 20 show the message and clear the final.
    ''' </summary>
    Private Sub mskNrCertidaoFinal_Leave() Handles mskNrCertidaoFinal.Leave
        If (String.IsNullOrWhiteSpace(Me.mskNrCertidaoFinal.Text) = False AndAlso String.IsNullOrWhiteSpace(Me.mskNrCertidaoInicial.Text) = True) Then
            supSMsgBox("Para informar a certidão final deve primeiro informar a certidão inicial.", MsgBoxStyle.Information)
            Me.mskNrCertidaoFinal.Clear()
            supVoltaCampo(Me.mskNrCertidaoInicial)
            Return
        ElseIf (String.IsNullOrWhiteSpace(Me.mskNrCertidaoInicial.Text) = False AndAlso String.IsNullOrWhiteSpace(Me.mskNrCertidaoFinal.Text) = True) Then
            Me.mskNrCertidaoFinal.Text = 9999999
            Return
        ElseIf (String.IsNullOrWhiteSpace(Me.mskNrCertidaoInicial.Text) = False AndAlso Val(Me.mskNrCertidaoInicial.Text) > Val(Me.mskNrCertidaoFinal.Text)) Then
            supSMsgBox("Certidão final não pode ser menor que a certidão inicial.", MsgBoxStyle.Exclamation)
            Me.mskNrCertidaoFinal.Clear()
            supVoltaCampo(Me.mskNrCertidaoFinal)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Finds the initial number through the person's certificates.
    ''' </summary>
    Private Sub mskNrCertidaoInicial_ClickButton() Handles mskNrCertidaoInicial.ButtonClick

        funConsultaCertidoes(mskNrCertidaoInicial)

    End Sub

    ''' <summary>
    ''' Finds a certificate through its holder. A person is picked with the lookup, and that
    ''' person's certificates are queried, limited to the typed year when there is one. A single
    ''' result fills the year and number fields directly; several open the Certidao chooser. The
    ''' early exits return False and the end returns True; the callers here ignore the result.
    ''' Finally always restores the cursor.
    ''' </summary>
    Private Function funConsultaCertidoes(ByVal parCampo As PrilaLio.BravoVex) As Boolean

        Try

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            funConsultaTabela("Pessoa")
            'Apresenta Listbox de Consulta de Pessoa.
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                ' The year condition is added only when Val of the year field is above zero.
                ' Example: person 42 and year 2022 give "... WHERE cdPessoa = 42 AND dtAnoCertidao
                ' = 2022".
                glbSQL = String.Format("SELECT dtAnoCertidao, nrCertidao FROM Certidao WHERE cdPessoa = {0}{1}",
                                       glbItemSelect, If(Val(mskAnoCertidao.Text) > 0D, String.Format(" AND dtAnoCertidao = {0}", Val(mskAnoCertidao.Text)), String.Empty))
                If Not supConsultaSQL(glbSQL, 512, glbDataBaseODBC, snpCertidao) Then
                    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                    Exit Function
                End If
                If snpCertidao.EOF Then
                    supSMsgBox(String.Format("Não existem Certidões cadastradas para esta Pessoa{0}!", If(Val(mskAnoCertidao.Text) > 0D, " no ano informado", String.Empty)), MsgBoxStyle.Exclamation)
                    supVoltaCampo(parCampo)
                    Exit Function
                End If
                ' Moving to the last row and back makes RecordCount cover all rows before the
                ' single-result test reads it.
                snpCertidao.MoveLast()
                snpCertidao.MoveFirst()
                If (snpCertidao.RecordCount = 1) Then
                    mskAnoCertidao.Text = snpCertidao.Item("dtAnoCertidao").Value
                    parCampo.Text = snpCertidao.Item("nrCertidao").Value
                    snpCertidao.Close()
                    SendKeys("{TAB}")
                    Exit Function
                Else
                    ' The chooser receives "person@year". With no year typed it is "42@0", since
                    ' Val of an empty text is 0.
                    glbItemSelect = String.Format("{0}@{1}", glbItemSelect, Val(mskAnoCertidao.Text))
                    funConsultaTabela("Certidao")
                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        ' The two supRetiraRetorno results are read in order, year first and then
                        ' number.
                        mskAnoCertidao.Text = supRetiraRetorno()
                        parCampo.Text = supRetiraRetorno()
                        supVoltaCampo(parCampo)
                        snpCertidao.Close()
                        SendKeys("{TAB}")
                    Else
                        supVoltaCampo(parCampo)
                    End If
                End If
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Else
                supVoltaCampo(parCampo)
            End If

        Catch ex As Exception
            ' An error here clears the form only when supVerificaErro answers 2. Unlike the On
            ' Error handlers, nothing is retried.
            If (supVerificaErro(Err) = 2) Then
                Call supLimpaForm(Me)
            End If
        Finally
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Clearing the initial number also clears the final. When both hold values and the initial is
    ''' larger by Val, the final is cleared and focus goes back to it.
    ''' </summary>
    Private Sub mskNrCertidaoInicial_Leave(sender As Object, e As EventArgs) Handles mskNrCertidaoInicial.Leave
        If (String.IsNullOrWhiteSpace(Me.mskNrCertidaoInicial.Text) = True) Then
            Me.mskNrCertidaoFinal.Clear()
        ElseIf (String.IsNullOrWhiteSpace(Me.mskNrCertidaoFinal) = False AndAlso Val(Me.mskNrCertidaoInicial.Text) > Val(Me.mskNrCertidaoFinal.Text)) Then
            supSMsgBox("Certidão final não pode ser menor que a certidão inicial.", MsgBoxStyle.Exclamation)
            Me.mskNrCertidaoFinal.Clear()
            supVoltaCampo(Me.mskNrCertidaoFinal)
            Return
        End If
    End Sub
End Class
