' Writes the column header block of a process report into a spreadsheet through modSUEXCEL, resets
' the report's filter form to its defaults, and fills the blank filter descriptions.
' ImprimeCabecalho uses the shared row cursor locLinha, which each print step moves forward, and
' it sets the flag locImprimiCabecalho. It reads the current record from snpProcesso and the
' filter controls. When the general-report box is ticked, the header shows the captions that
' subDescricaoLabels writes, so that method should run before printing. Limpa_Form puts back the
' control values that both other methods read.
Imports VB = Microsoft.VisualBasic

Imports LannoLia
Imports VBLibrary

Partial Friend Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Tratamento
    ''' </summary>
    Public Sub ImprimeCabecalho()
        Try
            ' Compares the page index of the current row with the page index four rows further on,
            ' and VB.Int truncates both. With 50 rows per page and locLinha 47, the indexes are 0
            ' and Int(51/50)=1, so a new page starts. With locLinha 40, both indexes are 0 and no
            ' break happens.
            loctotPaginasAtual = VB.Int(Me.locLinha / modSUEXCEL.glbnrLinhasPorPagina)
            loctotPaginasFutur = VB.Int((Me.locLinha + 4) / modSUEXCEL.glbnrLinhasPorPagina)
            If Me.loctotPaginasFutur - Me.loctotPaginasAtual <> 0 Then
                modSUEXCEL.supXLSNovaPagina(Me.locLinha)
                ' Setting 1 asks for the report title at the top of the new page. The title is
                ' printed only while the flag is 1, so a caller that sets the flag to 1 beforehand
                ' also gets the title.
                Me.locImprimiCabecalho = 1
            End If
            If Me.locImprimiCabecalho = 1 Then
                modSUEXCEL.supXLSImprimeCelula("Relação de Processos", Me.locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                ' Setting 2 stops the title from printing again on later calls until the next page
                ' break sets the flag back to 1.
                Me.locImprimiCabecalho = 2
            End If
            'Incluido agrupamento de células, para ficar ok no pdf
            modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 7)
            ' Moves the cursor four rows down past the merged title row before the filter lines
            ' start.
            modSUEXCEL.supXLSPulaLinha(4, locLinha)
            ' In a normal report (box unticked), area, action type and subject come from the
            ' current record. In a general report, they come from the record only when the
            ' matching filter field was filled in.
            If chkRelacaoGeral.Value = 0 Then
                'Estes procedimentos vasculham o arquivo de cadastro para que o usuário
                'visualize a descrição guardada na sessão.
                locDsArea = modPCPROJET.ProcuraArea(snpProcesso("cdarea").Value)
                modSUEXCEL.supXLSImprimeCelula("Área.............: " & snpProcesso("cdarea").value & "  -  " & locDsArea, Me.locLinha, 1, "E", 9)
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                modSUEXCEL.supXLSPulaLinha(1, locLinha)
                locDsTipoAcao = modPCPROJET.ProcuraTipoAcao(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value)
                ' Val turns the action-type code into a number, so leading zeros are dropped. The
                ' area code on the line above is printed as stored.
                modSUEXCEL.supXLSImprimeCelula("Tipo de Ação: " & Val(snpProcesso("cdtipoacao").Value) & "  -  " & locDsTipoAcao, Me.locLinha, 1, "E", 9)
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                modSUEXCEL.supXLSPulaLinha(1, locLinha)
                locDsAssunto = modPCPROJET.ProcuraAssunto(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value, snpProcesso("cdassunto").Value)
                modSUEXCEL.supXLSImprimeCelula("Assunto........: " & Val(snpProcesso("cdassunto").Value) & "  -  " & locDsAssunto, Me.locLinha, 1, "E", 9)
                ' The subject line is merged across columns 1 to 6, one column wider than the area
                ' and action-type lines.
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                ' A two-row skip leaves a blank row between the filter lines and the column
                ' headings.
                modSUEXCEL.supXLSPulaLinha(2, locLinha)
            Else
                'Imprime a área,tipo de ação e assunto somente se foi informado algum valor equivalente.
                If (Me.mskCdArea.Text = "") Then
                    modSUEXCEL.supXLSImprimeCelula("Área.............: " & Me.lblArea.Caption, Me.locLinha, 1, "E", 9)
                Else
                    locDsArea = modPCPROJET.ProcuraArea(snpProcesso("cdarea").Value)
                    modSUEXCEL.supXLSImprimeCelula("Área.............: " & snpProcesso("cdarea").Value & "  -  " & locDsArea, Me.locLinha, 1, "E", 9)
                End If
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                modSUEXCEL.supXLSPulaLinha(1, locLinha)
                ' Same choice as for area: with no action-type code, only the label caption is
                ' printed.
                If (Me.mskCdTipoAcao.Text = "") Then
                    modSUEXCEL.supXLSImprimeCelula("Tipo de Ação: " & Me.lblTipoAcao.Caption, Me.locLinha, 1, "E", 9)
                Else
                    locDsTipoAcao = modPCPROJET.ProcuraTipoAcao(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value)
                    modSUEXCEL.supXLSImprimeCelula("Tipo de Ação: " & Val(snpProcesso("cdtipoacao").Value) & "  -  " & locDsTipoAcao, Me.locLinha, 1, "E", 9)
                End If
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                modSUEXCEL.supXLSPulaLinha(1, locLinha)
                ' Same choice for subject, keyed on mskcdAssunto.
                If (Me.mskcdAssunto.Text = "") Then
                    modSUEXCEL.supXLSImprimeCelula("Assunto........: " & Me.lblAssunto.Caption, Me.locLinha, 1, "E", 9)
                Else
                    locDsAssunto = modPCPROJET.ProcuraAssunto(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value, snpProcesso("cdassunto").Value)
                    modSUEXCEL.supXLSImprimeCelula("Assunto........: " & Val(snpProcesso("cdassunto").Value) & "  -  " & locDsAssunto, Me.locLinha, 1, "E", 9)
                End If
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                modSUEXCEL.supXLSPulaLinha(2, locLinha)
            End If
            ' Option 1 gives a single row of column headings. Any other option gives two rows,
            ' with Órgão/Vara merged across columns 4 and 5 and a separate author column.
            If Me.optTipoRelatorio(1).Value = True Then
                modSUEXCEL.supXLSImprimeCelula("Processo", Me.locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Número da Distribuição ", Me.locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Inclusão", Me.locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Distribuição", Me.locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Número da Pasta ", Me.locLinha, 5, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("", Me.locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO)
                ' Option 0 of optListar puts the defendant/appellee in column 7; any other option
                ' puts the author/appellant there.
                If (Me.optListar(0).Value = True) Then
                    modSUEXCEL.supXLSImprimeCelula(" Réu/Apelado Principal", Me.locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
                Else
                    modSUEXCEL.supXLSImprimeCelula(" Autor/Apelante Principal", Me.locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
                End If
                ' When observations are included, an extra "Observação" row is added, merged
                ' across columns 3 to 7.
                If chkObservacao.Value = 1 Then
                    modSUEXCEL.supXLSPulaLinha(1, locLinha)
                    modSUEXCEL.supXLSImprimeCelula(" Observação", Me.locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                    modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 7)
                    ' The shading starts one row up so that it covers both the heading row and the
                    ' observation row.
                    modSUEXCEL.supXLSPintaCelulas(locLinha - 1, 1, locLinha, 7, 15)
                Else
                    modSUEXCEL.supXLSPintaCelulas(locLinha, 1, locLinha, 7, 15)
                End If
            Else
                modSUEXCEL.supXLSImprimeCelula("Processo", Me.locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Número da Distribuição ", Me.locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Inclusão", Me.locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula(" Órgão", Me.locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 4, locLinha, 5)
                modSUEXCEL.supXLSImprimeCelula("", Me.locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula(" Autor Principal", Me.locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSPulaLinha(1, locLinha)
                modSUEXCEL.supXLSImprimeCelula("Número da Pasta", Me.locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula("Distribuição", Me.locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula(" Vara", Me.locLinha, 4, "E", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSAgrupaCelulas(locLinha, 4, locLinha, 5)
                modSUEXCEL.supXLSImprimeCelula("", Me.locLinha, 6, "D", 10, XL_ESTILO.XL_NEGRITO)
                modSUEXCEL.supXLSImprimeCelula(" Réu/Apelado Principal", Me.locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
                If chkObservacao.Value = 1 Then
                    modSUEXCEL.supXLSPulaLinha(1, locLinha)
                    modSUEXCEL.supXLSImprimeCelula(" Observação", Me.locLinha, 3, "E", 10, XL_ESTILO.XL_NEGRITO)
                    modSUEXCEL.supXLSAgrupaCelulas(locLinha, 3, locLinha, 7)
                    ' The two-row layout plus the observation row spans three rows, so the shading
                    ' starts two rows above the cursor.
                    modSUEXCEL.supXLSPintaCelulas(locLinha - 2, 1, locLinha, 7, 15)
                Else
                    ' Without observations, the shading covers only the two heading rows of this
                    ' layout.
                    modSUEXCEL.supXLSPintaCelulas(locLinha - 1, 1, locLinha, 7, 15)
                End If
            End If
            ' Leaves a gap of two rows so the data rows start below the shaded header.
            modSUEXCEL.supXLSPulaLinha(2, Me.locLinha)
        Catch ex As Exception
            ' Errors are reported in a message box and not passed on, so locLinha may already have
            ' moved part of the way through the header.
            modTALMERIA.supSMsgBox(modTALMERIA.supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Clears every code, range and date field, sets each combo box back to its first item, and
    ''' restores the default options. Printing stays disabled until it is turned back on.
    ''' </summary>
    Public Sub Limpa_Form()
        Me.mskCdArea.Text = ""
        Me.mskCdTipoAcao.Text = ""
        Me.mskcdAssunto.Text = ""
        Me.mskcdOrgao.Text = ""
        Me.mskcdVara.Text = ""
        Me.mskCdProcInicial.Text = ""
        Me.mskCdProcFinal.Text = ""
        Me.mskNrProcInicial.Text = ""
        Me.mskNrProcFinal.Text = ""
        Me.msknrPastaInicial.Text = ""
        Me.msknrPastaFinal.Text = ""
        Me.mskDtInclusaoInicial.Text = ""
        Me.mskDtInclusaoFinal.Text = ""
        Me.mskcdEnvio.Text = ""
        ' Setting ListIndex to 0 selects the first entry, so each combo box needs at least one
        ' item before this runs.
        Me.cmbInNatureza.ListIndex = 0
        Me.cmbTipoProcedimento.ListIndex = 0
        Me.cmbSituacaoProcesso.ListIndex = 0
        Me.cmbSituacaoEnvio.ListIndex = 0
        Me.lblArea.Caption = ""
        Me.lblTipoAcao.Caption = ""
        Me.lblAssunto.Caption = ""
        Me.lblOrgao.Caption = ""
        Me.lblVara.Caption = ""
        Me.sbbButtonBar.ButtonEnabled("Imprime") = False
        ' All four range frames share the same Top/Left position and overlap one another. Only
        ' fraProcesso is left visible, to match the process-range choice.
        Me.fraProcesso.Top = 5265
        Me.fraProcesso.Left = 1455
        Me.fraProcesso.Visible = True
        Me.fraData.Top = 5265
        Me.fraData.Left = 1455
        Me.fraData.Visible = False
        Me.fraDistribuicao.Top = 5265
        Me.fraDistribuicao.Left = 1455
        Me.fraDistribuicao.Visible = False
        Me.fraPasta.Top = 5265
        Me.fraPasta.Left = 1455
        Me.fraPasta.Visible = False
        ' These default choices set the single-row heading layout in ImprimeCabecalho and make
        ' column 7 show the defendant/appellee.
        Me.optTipoRelatorio(1).Value = True
        Me.optIntervaloDtProc(1).Value = True
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Unticking the general-report box makes ImprimeCabecalho take its fields from the record.
        Me.chkRelacaoGeral.Value = 0
        Me.chkObservacao.Value = 0
        Me.optIntervaloOrdem(0).Value = True
        Me.optIntervaloPor(0).Value = True
        Me.optListar(0).Value = True
        Me.optIntervalo(0).Value = True
        Me.mskCdPessoa.Text = ""
        Me.lblNmPessoa.Caption = ""
        Me.lstTipoPessoa.Clear()
        Me.chTodos.Value = System.Windows.Forms.CheckState.Unchecked
        ' Clearing the cached descriptions means that values from an earlier report cannot appear
        ' in the next header.
        Me.locDsArea = ""
        Me.locDsTipoAcao = ""
        Me.locDsAssunto = ""
        Me.chComCDAAtualizada.Checked = False
        Me.mskAnoProcesso.Text = ""

        ' The SAJ checkbox is shown only when modPCPROJET reports SAJ integration, and it is
        ' unticked whether or not it is shown.
        chkInformacoesSAJ.Visible = modPCPROJET.funPossuiIntegracaoSAJ()
        chkInformacoesSAJ.Value = System.Windows.Forms.CheckState.Unchecked

        ' optIntervaloPor(1) is moved to a fixed position inside its container each time the form
        ' is reset.
        optIntervaloPor(1).Top = 30
        optIntervaloPor(1).Left = 1680

    End Sub
    'Verifica se o label que descreve o tipo de ação,area etc. está preenchido,caso não esteja nessa
    'rotina ele vai ser preenchido.
    Public Sub subDescricaoLabels()
        Try
            If Me.mskCdArea.Text = "" Then Me.lblArea.Caption = "Todos"
            If Me.mskCdTipoAcao.Text = "" Then Me.lblTipoAcao.Caption = "Todos"
            If Me.mskcdAssunto.Text = "" Then Me.lblAssunto.Caption = "Todos"
            If Me.mskcdOrgao.Text = "" Then Me.lblOrgao.Caption = "Todos"
            If Me.mskcdVara.Text = "" Then Me.lblVara.Caption = "Todos"
            ' When only the start inclusion date is filled in, the end date becomes today's date
            ' as dd/mm/yyyy, so the range runs up to today. When both dates are blank, they stay
            ' blank.
            If Me.mskDtInclusaoInicial.Text <> "" And Me.mskDtInclusaoFinal.Text = "" Then Me.mskDtInclusaoFinal.Text = VB6Methods.Format6(Now, "dd/mm/yyyy", 0, 0)
        Catch ex As Exception
            ' As in ImprimeCabecalho, any failure is shown to the user and not passed on, so
            ' labels set before the failure keep their new captions.
            modTALMERIA.supSMsgBox(modTALMERIA.supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)
        End Try
    End Sub
End Class
