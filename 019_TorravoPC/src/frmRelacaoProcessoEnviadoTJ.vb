' Builds a spreadsheet report listing the lawsuits of one shipment (Envio) sent to the court,
' limited to one court division (Vara) of one organ. The user types or looks up a shipment code.
' Leaving that field loads the shipment's summary and fills the division combo, and only then is
' the print button enabled. Printing reads the shipment's non-rejected lawsuits in order and
' fetches the certidões linked to each. It buffers one row's values in the form fields and writes
' a row whenever the distribution number changes, then writes the last pending row after the loop.
Imports VBLibrary
Imports VB = VBLibrary.VB6Methods
Imports VI = VBLibrary.VisualBasic6_Support

Imports PrilaLio
Imports LannoLia
Imports TALMERIA = LannoLia.modTALMERIA
Imports SUEXCEL = LannoLia.modSUEXCEL
Imports SUSQL = LannoLia.modSUSQL
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports IXRORA.Controlador
Imports TORRAVO.Utils

''' <summary>
''' Form for the shipped-lawsuits report; the loc* fields below carry the pending report row between
''' the print handler and the row writer.
''' </summary>
Friend Class frmRelacaoProcessoEnviadoTJ
    Inherits PrilaLio.SUForm


    ''' <summary>
    ''' Lawsuits being printed; shared with ImprimeCabecalho, which reads organ and division from
    ''' its current record, so it must be open and positioned before the header is drawn.
    ''' </summary>
    Dim snpProcessoEnviados As DAORecordset
    Dim snpEnvio As DAORecordset
    Dim snpVara As DAORecordset
    Public optEscolha As VB6ControlArray(Of SUOptionButton)
    Public Label1 As VB6ControlArray(Of SULabel)
    ''' <summary>
    ''' Current sheet row, set to 2 when a report starts and passed to every cell, merge, border and
    ''' line-skip call.
    ''' </summary>
    Dim locLinha As Integer
    Dim locParametro As String
    ''' <summary>
    ''' Number of extra certidões folded into the pending row; printed as "(+ n)" and reset to 0
    ''' after each row is written.
    ''' </summary>
    Dim locContaNrCertidao As Integer
    Dim locNrCadastro As String
    Dim locnrDistribuicao As String
    Dim locnmProprietRazao As String
    ''' <summary>
    ''' Zero here and in LocDtAnoCertidao marks "no certidão buffered yet"; the print loop fills
    ''' both from the first certidão it sees.
    ''' </summary>
    Dim locNrCertidao As Double
    Dim locVlCausa As Decimal
    Dim locnmMunicipio As String
    Dim locnmBairro As String
    Dim loccdLogradouro As Integer
    Dim locdsComplEndereco As String
    Dim locnrImovel As String
    Dim locSgUf As String
    Dim locnaLogradouro As String
    Dim LocDtAnoCertidao As Short
    Dim loccdOrgao As Integer
    Dim locCdVara As Integer
    Dim locCdProcesso As Integer

    Private _controlador As IProcessoControlador

    Private _certidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador
    ''' <summary>
    ''' Creates the controller on first read; a controller assigned through the setter is used
    ''' instead, and assigning Nothing makes the next read build a new one.
    ''' </summary>
    Private Property CertidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador
        Get
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New CertidaoDividaAtivaControlador
            End If
            Return _certidaoDividaAtivaControlador
        End Get
        Set(value As ICertidaoDividaAtivaControlador)
            _certidaoDividaAtivaControlador = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the report title and the column headings, whose merged ranges (1-2, 3-4, 5-7, 8-9,
    ''' 10-11, 12) match the ones the row writer uses. The title is skipped when the current lawsuit
    ''' has no organ or division.
    ''' </summary>
    Public Sub ImprimeCabecalho()


        Call LannoLia.modSUEXCEL.supXLSPulaLinha(3, locLinha)
        If IsNull(snpProcessoEnviados("cdOrgao")) = False And IsNull(snpProcessoEnviados("cdVara")) = False Then
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula("RELAÇÃO DE PROCESSOS DE EXECUÇÃO FISCAL ENVIADOS A(O) " & modPCPROJET.ProcuraVara(snpProcessoEnviados("cdOrgao").Value, snpProcessoEnviados("cdVara").Value) & " DA(O) " & modPCPROJET.ProcuraOrgao(snpProcessoEnviados("cdOrgao").Value), locLinha, 1, "E", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
            Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 12)
            Call LannoLia.modSUEXCEL.supXLSPulaLinha(1, locLinha)
        End If
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Número de Ordem", locLinha, 1, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Número do CPF/CNPJ", locLinha, 3, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 4)
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Nome e Endereço do Proprietário", locLinha, 5, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Número da Certidão", locLinha, 8, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 8, locLinha, 9)
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Valor Consolidado em R$", locLinha, 10, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 10, locLinha, 11)
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Observações", locLinha, 12, "C", 9, XL_ESTILO.XL_NEGRITO, "", 0, 0, "", 0, "", False)
        ' Borders and the grey fill span all twelve columns, so the heading reads as one band.
        Call LannoLia.modSUEXCEL.supXLSPoeBordas(locLinha, 1, locLinha, 12, XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR, 0, 0, XL_BORDAINTERNA.XL_BORDAINT_AMBAS, 0, 0, 0, 0)
        Call LannoLia.modSUEXCEL.supXLSPintaCelulas(locLinha, 1, locLinha, 12, enuIndiceCores.CINZA_25, 0)

    End Sub

    ''' <summary>
    ''' Returns every field to its initial state; Imprime stays disabled until a shipment with at
    ''' least one division is loaded again.
    ''' </summary>
    Public Sub Limpa_Form()


        lblProcInicial.Caption = ""
        lblProcFinal.Caption = ""
        lblDtEnvio.Caption = ""
        lblQuantProcessos.Caption = ""
        mskcdEnvio.Text = ""
        chkObservacao.Value = vbUnchecked
        optEscolha.Item(0).Value = True
        cmbVara.Clear()
        sbbButtonBar.ButtonEnabled("Imprime") = False


    End Sub


    ''' <summary>
    ''' Prints the report for the shipment in mskcdEnvio and the division chosen in cmbVara, ending
    ''' with a cleared form whether or not printing succeeded.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Dim locCdOrgaoProcesso As String
        Dim locCdVaraProcesso As String
        Dim locTotalCertidoes As IDictionary(Of Integer, String)
        Try

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            Dim locItemSelecionado As String
            locCdOrgaoProcesso = ""

            ' ItemData holds the organ code followed by six division digits, e.g. 3000012 gives
            ' division "000012" from the right and organ "3" from the rest, which Val turns into
            ' 12 and 3.
            locItemSelecionado = cmbVara.ItemData(cmbVara.ListIndex)
            locCdVaraProcesso = Strings.Right(locItemSelecionado, 6)
            locCdOrgaoProcesso = Strings.Left(locItemSelecionado, VB.Len6(locItemSelecionado) - 6)

            ' The order by organ, division and distribution number keeps lawsuits with the same
            ' distribution number adjacent, which the row grouping below depends on; only lawsuits
            ' not rejected by the court are read.
            If SUSQL.supCreateRecordset(String.Format("SELECT Processo.cdProcesso,
			                     nrDistribuicao,
			                     vlCausa,
			                     inRejeitadoTJ,
			                     cdEnvio,                           
			                     cdOrgao,
			                     CdVARA
	                        FROM  Processo
	                        WHERE Processo.inRejeitadoTJ = 'N'
                              AND Processo.cdEnvio = {0}
                              AND cdorgao = {1}
                              AND cdVara = {2}
	                       ORDER  BY Processo.cdOrgao,
				                    Processo.cdVara,
				                    Processo.nrDistribuicao", Val(mskcdEnvio.Text), Val(locCdOrgaoProcesso), Val(locCdVaraProcesso)), 0, TALMERIA.glbDatabase, SUSQL.glbDataBaseODBC, 2, SUSQL.glbPlataforma, snpProcessoEnviados) = True Then
                ' An empty result shows a message and clears the form; the Finally block still
                ' runs after Exit Sub.
                If snpProcessoEnviados.EOF Then
                    Call TALMERIA.supSMsgBox("Não há dados a serem impressos!", 48)
                    Call TALMERIA.supLimpaForm(Me)
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    snpProcessoEnviados.Close()
                    Exit Sub
                Else
                    locLinha = 2

                    ' Report settings string: version, upper-cased municipality name, the user
                    ' code padded to three digits with ".XLS", the current time, then fixed layout
                    ' tags; a logo tag is appended when the global flag is set.
                    locParametro = "<@" & VB.Format6(VERSAO_ATUAL, "@@@.@@.@@") & "@><@" & UCase(modPCPROJET.glbNmPrefeitura.Value) & "@><@" & VB.Format6(TALMERIA.glbCdUsuario, "000") & ".XLS@><@" & VB.Format6(Now, "hh:mm") & "@><ME:01,00><MD:01,00><MS:02,00><MI:01,00><CS:01,00><CI:00,00><ORIENT:2><REPETE:04>"
                    If modPCPROJET.glbIdImprimeLogoRelatorios Then locParametro &= "<LOGO>"
                    If LannoLia.modSUEXCEL.supXLSInicializaRelatorio(3, locParametro, False) Then
                        LannoLia.modSUEXCEL.glbCabecColIni = 1
                        LannoLia.modSUEXCEL.glbCabecColFim = 16
                        Call ImprimeCabecalho()
                        Call LannoLia.modSUEXCEL.supXLSPulaLinha(1, locLinha)
                        ' Empties the row buffer; assigning Nothing to the Double and Short fields
                        ' sets them to 0, the "not set" marker tested in the loop.
                        locNrCadastro = String.Empty
                        locnrDistribuicao = 0
                        locnmProprietRazao = String.Empty
                        locNrCertidao = Nothing
                        locVlCausa = 0
                        locCdProcesso = 0
                        locnmBairro = String.Empty
                        locnmMunicipio = String.Empty
                        locdsComplEndereco = String.Empty
                        locnrImovel = 0
                        locSgUf = String.Empty
                        locnaLogradouro = String.Empty
                        LocDtAnoCertidao = Nothing
                        locContaNrCertidao = 0
                        ' Seeds the buffer with the first lawsuit so the first certidão does not
                        ' look like a change of distribution number and write an empty row.
                        locnrDistribuicao = If(IsNull(snpProcessoEnviados("nrDistribuicao")), "", snpProcessoEnviados("nrDistribuicao").Value)
                        locCdOrgaoProcesso = snpProcessoEnviados("cdOrgao").Value
                        locCdVaraProcesso = snpProcessoEnviados("cdVara").Value
                        locCdProcesso = snpProcessoEnviados("cdProcesso").Value

                        Do While Not snpProcessoEnviados.EOF

                            ' Gets the ids of the certidões linked to the lawsuit (the dictionary
                            ' keys), then loads those certidões; a lawsuit with none adds nothing
                            ' to the buffer and writes no row.
                            locTotalCertidoes = CertidaoDividaAtivaControlador.ConsultarCDAsVinculadasAoProcesso(snpProcessoEnviados("cdProcesso").Value)
                            Dim CertidoesDivida = CertidaoDividaAtivaControlador.ObterPeloId(locTotalCertidoes.Keys)
                            For Each item In CertidoesDivida
                                If locNrCertidao = 0 Then locNrCertidao = item.Numero
                                If LocDtAnoCertidao = 0 Then LocDtAnoCertidao = item.Ano
                                ' A new distribution number flushes the buffered row of the
                                ' previous one first. With the same number, a certidão differing
                                ' in year or number only raises the counter. For example,
                                ' certidões 10/2020 then 11/2020 on one distribution give count 1
                                ' and a row "11/2020 (+ 1)".
                                If locnrDistribuicao <> snpProcessoEnviados("nrDistribuicao").Value Then
                                    sbbButtonBar_Imprime_ImprimeCertidao()
                                ElseIf LocDtAnoCertidao <> item.Ano OrElse Val(locNrCertidao) <> Val(item.Numero) Then
                                    locContaNrCertidao += 1
                                End If
                                ' After the comparison, the buffer is overwritten with this
                                ' certidão, so a row shows the last certidão seen for its
                                ' distribution number.
                                locnrDistribuicao = If(IsNull(snpProcessoEnviados("nrDistribuicao")), "", snpProcessoEnviados("nrDistribuicao").Value)
                                ' Party data come from the first passive party of the certidão
                                ' XML's first data entry. CPF and CNPJ digits go through UInt64,
                                ' so leading zeros are restored by the pattern: "00012345678"
                                ' becomes "000.123.456-78".
                                If item.XML.Dados(0).PartePassiva(0).CpfCnpj.TipoDocumento = TipoDocumentoCpfCnpj.CPF Then
                                    locNrCadastro = Convert.ToUInt64(item.XML.Dados(0).PartePassiva(0).CpfCnpj.CpfCnpj).ToString("000\.000\.000\-00")
                                Else
                                    locNrCadastro = Convert.ToUInt64(item.XML.Dados(0).PartePassiva(0).CpfCnpj.CpfCnpj).ToString("00\.000\.000\/0000\-00")
                                End If
                                locnmProprietRazao = Trim(item.Nome)
                                locNrCertidao = item.Numero
                                locVlCausa = snpProcessoEnviados("vlCausa").Value
                                locnmBairro = If(IsNull(item.XML.Dados(0).PartePassiva(0).Endereco.Bairro), "", item.XML.Dados(0).PartePassiva(0).Endereco.Bairro)
                                locnmMunicipio = item.XML.Dados(0).PartePassiva(0).Endereco.Municipio
                                locdsComplEndereco = If(IsNull(item.XML.Dados(0).PartePassiva(0).Endereco.Complemento), "", item.XML.Dados(0).PartePassiva(0).Endereco.Complemento)
                                locnrImovel = If(IsNull(item.XML.Dados(0).PartePassiva(0).Endereco.Numero), 0, item.XML.Dados(0).PartePassiva(0).Endereco.Numero)
                                locSgUf = item.XML.Dados(0).PartePassiva(0).Endereco.Uf
                                locnaLogradouro = If(IsNull(item.XML.Dados(0).PartePassiva(0).Endereco.Logradouro), "", item.XML.Dados(0).PartePassiva(0).Endereco.Logradouro)
                                LocDtAnoCertidao = item.Ano
                                locCdOrgaoProcesso = snpProcessoEnviados("cdOrgao").Value
                                locCdVaraProcesso = snpProcessoEnviados("cdVara").Value
                                locCdProcesso = snpProcessoEnviados("cdProcesso").Value
                            Next
                            snpProcessoEnviados.MoveNext()
                        Loop
                        ' Writes the row still held in the buffer after the last lawsuit.
                        Call sbbButtonBar_Imprime_ImprimeCertidao()
                        snpProcessoEnviados.Close()
                        'Finaliza Relatório
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(1, 15)
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(3, 9)
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(5, 30)
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(9, 9)
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(10, 12)
                        LannoLia.modSUEXCEL.supXLSAjustaColuna(12, 32)
                        LannoLia.modSUEXCEL.supXLSAjustaPagina(LannoLia.modSUEXCEL.glbnrMargemEsquerda, LannoLia.modSUEXCEL.glbnrMargemDireita, LannoLia.modSUEXCEL.glbnrMargemSuperior, LannoLia.modSUEXCEL.glbnrMargemInferior, LannoLia.modSUEXCEL.glbnrMargemCabecSuperior, LannoLia.modSUEXCEL.glbnrMargemCabecInferior, LannoLia.modSUEXCEL.glbnrOrientacao, 75)
                        LannoLia.modSUEXCEL.supXLSFinalizaRelatorio(LannoLia.modSUEXCEL.glbQuebraPagina, "Relação de Processos Enviados ao TJ", modPCPROJET.glbNmPrefeitura.Value, False, True)
                    End If
                End If
            End If

        Catch ex As ValidationException

            TALMERIA.supSMsgBox(ex.Message, 48)

        Catch ex As Exception

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' A result of 2 clears the form. Unlike the other handlers, a result of 1 does not
            ' retry here, since Resume is not used inside Try.
            Select Case TALMERIA.supVerificaErro(Err)


                Case 1


                Case 2
                    Call TALMERIA.supLimpaForm(Me)


            End Select
        Finally
            ' Runs after success, empty results and errors alike, so the form is always cleared
            ' once printing ends.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Call TALMERIA.supLimpaForm(Me)
        End Try


    End Sub


    ''' <summary>
    ''' Writes one report row from the buffered fields at locLinha. It then moves to the next line
    ''' and resets the extra-certidão counter for the next group.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime_ImprimeCertidao()

        'Coluna 1   
        If Val(locnrDistribuicao) > 1 Then
            ' Numbers above 1 are shown through the distribution mask; anything else goes in as
            ' text, using the leading apostrophe that makes the spreadsheet keep the raw value.
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula(VB.Format6(locnrDistribuicao, "@@@@.@@@.@@@@@@-@"), locLinha, 1, "D", 9, 0, "", 0, 0, "C", 0, "", False)

        Else
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula("'" & locnrDistribuicao, locLinha, 1, "D", 9, 0, "", 0, 0, "C", 0, "", False)

        End If
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 2)
        'Coluna 3
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula(locNrCadastro, locLinha, 3, "D", 9, 0, "", 0, 0, "C", 0, "", False)

        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 4)
        ' The owner cell has three lines (name, street and number, then complement, district, town
        ' and state); the complement part is left out when empty.
        If locdsComplEndereco <> "" Then
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula(locnmProprietRazao & vbLf & locnaLogradouro & " - " & locnrImovel & vbLf & Trim(locdsComplEndereco) & " - " & locnmBairro & " - " & locnmMunicipio & " - " & locSgUf, locLinha, 5, "E", 9, 0, "", 0, 0, "C", 0, "", False)
        Else
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula(Trim(locnmProprietRazao) & vbLf & locnaLogradouro & " - " & locnrImovel & vbLf & locnmBairro & " - " & locnmMunicipio & " - " & locSgUf, locLinha, 5, "E", 9, 0, "", 0, 0, "C", 0, "", False)
        End If
        ' Row height is set so the three-line owner cell fits.
        Call LannoLia.modSUEXCEL.supXLSAjustaLinha(locLinha, 38.25)
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 5, locLinha, 7)
        'Coluna 8
        If locContaNrCertidao = 0 Then
            ' A single certidão is written as text "number/year"; with extras the cell reads e.g.
            ' "11/2020 (+ 1)".
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula(locNrCertidao & "/" & LocDtAnoCertidao, locLinha, 8, "D", 9, 0, "", 0, 0, "C", XL_FORMATO.XL_PERSONALIZADO, "@", False)
        Else
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula(locNrCertidao & "/" & LocDtAnoCertidao & " (+ " & locContaNrCertidao & ")", locLinha, 8, "D", 9, 0, "", 0, 0, "C", 0, "", False)
        End If
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 8, locLinha, 9)
        'Coluna 10
        Call LannoLia.modSUEXCEL.supXLSImprimeCelula(locVlCausa, locLinha, 10, "D", 9, 0, "", 0, 0, "C", XL_FORMATO.XL_PADRAO2, "", False)
        ' The claim value column uses a two-decimal number format.
        Call LannoLia.modSUEXCEL.supXLSAgrupaCelulas(locLinha, 10, locLinha, 11)
        'Coluna 12
        If chkObservacao.Value = vbChecked Then
            ' The observations column holds the lawsuit code only when the checkbox is ticked;
            ' borders are drawn either way.
            Call LannoLia.modSUEXCEL.supXLSImprimeCelula("Processo: " & locCdProcesso, locLinha, 12, "E", 9, 0, "", 0, 0, "S", 0, "", False)
        End If
        Call LannoLia.modSUEXCEL.supXLSPoeBordas(locLinha, 1, locLinha, 12, XL_BORDAEXTERNA.XL_BORDASUPERIORESQUERDADIREITAINFERIOR, 0, 0, XL_BORDAINTERNA.XL_BORDAINT_AMBAS, 0, 0, 0, 0)
        Call LannoLia.modSUEXCEL.supXLSPulaLinha(1, locLinha)
        locContaNrCertidao = 0

    End Sub


    ''' <summary>
    ''' Clears the form and puts the focus back on the shipment code. On error, a result of 1 from
    ''' the error check retries the failing statement; a result of 2 clears the form.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Cancelar


        Call Limpa_Form()
        Call TALMERIA.supVoltaCampo(mskcdEnvio)

        Exit Sub

Cancelar:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case TALMERIA.supVerificaErro(Err)


            Case 1
                Resume

            Case 2
                Call TALMERIA.supLimpaForm(Me)


        End Select

    End Sub

    ''' <summary>
    ''' Centres the form on the main window and requires a system parameter row with a default
    ''' municipality; without one it shows a message and unloads the form.
    ''' </summary>
    Private Sub Form_Load()
        Dim SNP As DAORecordset
        On Error GoTo Cancelar
        Dim strUF As String
        strUF = ""
        Call modPCPROJET.subPoeHelpContexIdObjetos(Me)

        Call TALMERIA.supTornaLabelTransparente(Me)
        Call TALMERIA.supAtribuiPermissaoBotoes(Me)

        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        glbSQL = "SELECT * from ParametroSistema"
        If SUSQL.supCreateRecordset(glbSQL, 0, TALMERIA.glbDatabase, SUSQL.glbDataBaseODBC, 2, SUSQL.glbPlataforma, SNP) = True Then
            If SNP.EOF Then
                Call TALMERIA.supSMsgBox("O Sistema não está Customizado!", 48)
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                SNP.Close()


                VB.Unload6(Me)

            Else

                If IsNull(SNP("cdMunicipioPadrao")) Then
                    Call TALMERIA.supSMsgBox("Código do Município Padrão não informado na Customização!", 48)
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    SNP.Close()


                    VB.Unload6(Me)

                Else
                    strUF = modPCARCETIL.ProcuraUFMunicipioPadrao()
                    If strUF <> "" Then
                        ' SP and RJ have their own output layout; any other state gets the message
                        ' about the default layout. An empty state code leaves the label
                        ' unchanged.
                        If strUF = "SP" Or strUF = "RJ" Then
                            lblMsgEstado.Caption = "O arquivo será gerado de acordo com o layout deste Estado: " & modPCPROJET.ProcuraSgUF(strUF)
                        Else
                            lblMsgEstado.Caption = "O arquivo será gerado em um layout padrão, visto que este Estado (" & modPCPROJET.ProcuraSgUF(strUF) & "), não dispõe de layout próprio."
                        End If

                    End If

                    Call Limpa_Form()

                End If

            End If

        End If
        Exit Sub

Cancelar:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case TALMERIA.supVerificaErro(Err)


            Case 1
                Resume

            Case 2
                Call TALMERIA.supLimpaForm(Me)


        End Select

    End Sub


    ''' <summary>
    ''' Opens a lookup of shipments whose documents are not yet issued. The query is left in glbSQL
    ''' just before the lookup call, which receives only the table name.
    ''' </summary>
    Private Sub mskcdEnvio_ClickButton() Handles mskcdEnvio.ButtonClick
        On Error GoTo Cancelar
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass


        glbSQL = "SELECT Envio.cdEnvio, Envio.cdInicialProcesso, Envio.cdFinalProcesso,"
        glbSQL = glbSQL & " Envio.dtEnvio From Envio"
        glbSQL = glbSQL & " WHERE (Envio.inDocumentosEmitidos Is Null) OR (Envio.inDocumentosEmitidos = ""N"")"
        Call modPCPROJET.funConsultaTabela("Envio")

        Call TALMERIA.supVoltaCampo(mskcdEnvio)
        ' A chosen code is copied into the field and TAB moves the focus on, so the Leave handler
        ' loads the shipment.
        If Not String.IsNullOrEmpty(CStr(TALMERIA.glbItemSelect)) Then
            mskcdEnvio.Text = CStr(TALMERIA.glbItemSelect)
            modRotinas.SendKeys("{TAB}", False)
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


        Exit Sub

Cancelar:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case TALMERIA.supVerificaErro(Err)


            Case 1
                Resume

            Case 2
                Call LannoLia.modTALMERIA.supLimpaForm(Me)


        End Select

    End Sub

    ''' <summary>
    ''' Reloads everything that depends on the shipment code. The labels, division list and print
    ''' button are cleared before any check, so an invalid or unknown code leaves nothing printable.
    ''' </summary>
    Private Sub mskcdEnvio_Leave() Handles mskcdEnvio.Leave
        On Error GoTo Cancelar

        If Not TALMERIA.supValidaCampo(mskcdEnvio) Then Exit Sub

        lblProcInicial.Caption = ""
        lblProcFinal.Caption = ""
        lblDtEnvio.Caption = ""
        lblQuantProcessos.Caption = ""
        cmbVara.Clear()
        sbbButtonBar.ButtonEnabled("Imprime") = False

        If Not TALMERIA.supCampoPreenchido(mskcdEnvio) Then Exit Sub

        glbSQL = "SELECT cdInicialProcesso, cdFinalProcesso, dtEnvio, qtProcessos FROM Envio WHERE cdEnvio = " & CLng(Val(mskcdEnvio.Text))
        If Not SUSQL.supCreateRecordset(glbSQL, 0, TALMERIA.glbDatabase, SUSQL.glbDataBaseODBC, 2, SUSQL.glbPlataforma, snpEnvio) Then Exit Sub
        If snpEnvio.EOF Then
            snpEnvio.Close()
            Call TALMERIA.supSMsgBox("Envio não cadastrado!", 48)
            Call TALMERIA.supVoltaCampo(mskcdEnvio)
            Exit Sub
        End If
        lblProcInicial.Caption = snpEnvio("cdInicialProcesso").Value & ""
        lblProcFinal.Caption = snpEnvio("cdFinalProcesso").Value & ""
        lblDtEnvio.Caption = VB.Format6(snpEnvio("dtEnvio").Value, "dd/mm/yyyy", 0, 0)
        lblQuantProcessos.Caption = snpEnvio("qtProcessos").Value & ""
        snpEnvio.Close()

        ' One entry for each court division of the shipment's lawsuits. ItemData holds the organ
        ' code followed by the six-digit division code, as Imprime reads it back.
        glbSQL = "SELECT DISTINCT cdOrgao, cdVara FROM Processo WHERE cdEnvio = " & CLng(Val(mskcdEnvio.Text))
        glbSQL = glbSQL & " AND cdOrgao IS NOT NULL AND cdVara IS NOT NULL ORDER BY cdOrgao, cdVara"
        If Not SUSQL.supCreateRecordset(glbSQL, 0, TALMERIA.glbDatabase, SUSQL.glbDataBaseODBC, 2, SUSQL.glbPlataforma, snpVara) Then Exit Sub
        Do While Not snpVara.EOF
            cmbVara.AddItem(modPCPROJET.ProcuraVara(snpVara("cdOrgao").Value, snpVara("cdVara").Value) & " - " & modPCPROJET.ProcuraOrgao(snpVara("cdOrgao").Value))
            ' Example: organ 3 with division 12 gives "3" & "000012", stored as 3000012. The value
            ' must fit CInt, so organ codes above 2147 overflow and go to the error handler.
            cmbVara.ItemData(cmbVara.NewIndex) = CInt(snpVara("cdOrgao").Value & VB.Format6(snpVara("cdVara").Value, "000000", 0, 0))
            snpVara.MoveNext()
        Loop
        snpVara.Close()

        ' A shipment whose lawsuits all lack organ or division gets a message and leaves printing
        ' disabled.
        If cmbVara.ListCount = 0 Then
            Call TALMERIA.supSMsgBox("Não há processos com vara informada neste envio!", 48)
            Call TALMERIA.supVoltaCampo(mskcdEnvio)
            Exit Sub
        End If
        ' Selects the first division so Imprime always has a ListIndex to read.
        cmbVara.ListIndex = 0
        sbbButtonBar.ButtonEnabled("Imprime") = True

        Exit Sub

Cancelar:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case TALMERIA.supVerificaErro(Err)


            Case 1
                Resume

            Case 2
                Call TALMERIA.supLimpaForm(Me)


        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optEscolha = New VB6ControlArray(Of SUOptionButton)(New SUOptionButton() {optEscolha_001, optEscolha_000})
        Label1 = New VB6ControlArray(Of SULabel)(New SULabel() {Label1_004, Label1_005, Label1_006, Label1_007})
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
