Imports VBLibrary
Imports LannoLia

Partial Friend Class frmRelCustasProcesso
    Inherits PrilaLio.SUForm
    Dim snpPessoa As DAORecordset
    Dim locLinha As Integer
    Dim snpCustas, snpTipoCustas, snpProcesso As DAORecordset
    Dim locImprimiCabecalho As Short
    Dim locParametro As String
    Dim locTotalCustas, locTotalCausa As Double

    Public Sub New()
        MyBase.New()
        AddHandler sbbButtonBar.Imprime, AddressOf sbbButtonBar_Imprime
    End Sub

    ''' <summary>
    ''' Writes the title and column headers at locLinha and advances locLinha past them. The layout
    ''' depends on optTipoRelatorio.
    ''' </summary>
    Sub ImprimeCabecalho()
        On Error GoTo TrataErro
        ' A value of 1 means the report title has not been written yet. Setting it to 2 makes
        ' later calls write only the column headers.
        If locImprimiCabecalho = 1 Then
            supXLSImprimeCelula("Custas por Processo", locLinha, 1, "C", 10, XL_ESTILO.xlCabecDireita9)
            locImprimiCabecalho = 2
        End If
        supXLSAgrupaCelulas(locLinha, 1, locLinha, 7)
        supXLSPulaLinha(4, locLinha)
        If optTipoRelatorio(1).Value = True Then
            supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Núm Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Dt.Inclusão", locLinha, 3, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Dt.Distrib.", locLinha, 4, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("", locLinha, 5, "C", 10, XL_ESTILO.xlCabecDireita9)
            If optListar(0).Value = True Then
                supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 6, "E", 10, XL_ESTILO.xlCabecDireita9)
            Else
                supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 6, "E", 10, XL_ESTILO.xlCabecDireita9)
            End If
            supXLSImprimeCelula("Valor da Causa ", locLinha, 7, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Total das Custas ", locLinha, 8, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSPintaCelulas(locLinha, 1, locLinha, 8, enuIndiceCores.corCinza)
        Else
            supXLSImprimeCelula("Processo", locLinha, 1, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Núm. Distribuição ", locLinha, 2, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("", locLinha, 3, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula(" Autor/Apelante Principal", locLinha, 4, "E", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Valor da Causa ", locLinha, 5, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Total das Custas ", locLinha, 6, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Dt.Inclusão", locLinha, 7, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Dt.Distrib.", locLinha, 8, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSPulaLinha(1, locLinha)
            supXLSImprimeCelula("", locLinha, 3, "C", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula(" Réu/Apelado Principal", locLinha, 4, "E", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Data", locLinha, 5, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Valor das Custa ", locLinha, 6, "D", 10, XL_ESTILO.xlCabecDireita9)
            supXLSImprimeCelula("Tipo de Custas", locLinha, 7, "E", 10, XL_ESTILO.xlCabecDireita9)
            ' Merges columns 7 and 8 so "Tipo de Custas" spans both columns of the first header
            ' row.
            supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
            ' Paints from locLinha - 1 so that both header rows written in this branch turn grey,
            ' not just the second.
            supXLSPintaCelulas(locLinha - 1, 1, locLinha, 8, enuIndiceCores.corCinza)
        End If
        supXLSPulaLinha(4, locLinha)
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
    End Sub
    Sub Limpa_Form()
        mskcdProcessoInicial.Text = ""
        mskcdProcessoFinal.Text = ""
        mskVlCustasIni.Text = ""
        mskvlCustasFin.Text = ""
        optIntervaloPor(0).Value = True
        optIntervaloOrdem(0).Value = True
        optListar(0).Value = True
        optTipoRelatorio(1).Value = True
        ' Imprime stays disabled until focus leaves mskcdProcessoInicial.
        sbbButtonBar.ButtonEnabled("Imprime") = False
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    End Sub
    ''' <summary>
    ''' Checks the filter fields in order and stops at the first problem, showing a message and
    ''' returning focus to that field. Returns True only after any case range has been added to
    ''' glbSQL.
    ''' </summary>
    Function funFiltrosRelatorio() As Boolean
        Try
            If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "" Then
                supSMsgBox("Informe o código do Processo Inicial!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskcdProcessoFinal.Text = "" And mskcdProcessoInicial.Text <> "" Then
                supSMsgBox("Informe o código do Processo Final!", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskcdProcessoInicial.Text <> "" AndAlso mskcdProcessoFinal.Text = "" Then
                mskcdProcessoFinal.Text = mskcdProcessoInicial.Text
            End If
            ' Val of an empty text is 0, so leaving both case fields empty passes this check and
            ' adds no case filter.
            If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
                supVoltaCampo(mskcdProcessoInicial)
                funFiltrosRelatorio = False
                Exit Function
            End If
            If mskVlCustasIni.Text = "" And mskvlCustasFin.Text <> "" Then
                supSMsgBox("Informe o Valor das Custas Inicial!", vbExclamation)
                supVoltaCampo(mskVlCustasIni)
                funFiltrosRelatorio = False
                Exit Function
            ElseIf mskvlCustasFin.Text = "" And mskVlCustasIni.Text <> "" Then
                supSMsgBox("Informe o Valor das Custas Final!", vbExclamation)
                supVoltaCampo(mskvlCustasFin)
                funFiltrosRelatorio = False
                Exit Function
            End If
            ' The same applies here: two empty value fields compare as 0 > 0 and pass.
            If Val(mskVlCustasIni.Text) > Val(mskvlCustasFin.Text) Then
                supSMsgBox("Custa do Processo inicial não pode ser maior que custa do processo final!", vbExclamation)
                supVoltaCampo(mskVlCustasIni)
                funFiltrosRelatorio = False
                Exit Function
            End If
            If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text <> "" Then
                ' Appends with a leading "and", so glbSQL must already hold a WHERE clause before
                ' this is called. CLng(Val(...)) turns the masked text into an integer before it
                ' is concatenated.
                glbSQL = glbSQL & " and Processo.cdProcesso BETWEEN " & CLng(Val(mskcdProcessoInicial.Text)) & " AND " & CLng(Val(mskcdProcessoFinal.Text))
            End If
            funFiltrosRelatorio = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funFiltrosRelatorio = False
        End Try
    End Function
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro
        Limpa_Form()
        supVoltaCampo(mskcdProcessoInicial)
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 uses Resume to re-run the statement that raised the error. A result of 2
        ' clears the form. Any other result ends the handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub Form_Load()
        On Error GoTo TrataErro
        subPoeHelpContexIdObjetos(Me)
        supTornaLabelTransparente(Me)
        supAtribuiPermissaoBotoes(Me)
        ' Centres the form inside the MDI parent's client area, because StartPosition is Manual.
        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
        Limpa_Form()
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick
        On Error GoTo TrataErro
        ' The final-case lookup opens only after the initial case has been filled in.
        If Not supCampoPreenchido(mskcdProcessoInicial) Then
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")
        ' An empty glbItemSelect means no row was chosen in the lookup, so focus stays on the
        ' field.
        If glbItemSelect <> vbNullString Then
            mskcdProcessoFinal.Text = glbItemSelect
            ' Tabbing out moves on to the next field, and leaving mskcdProcessoInicial this way
            ' enables Imprime.
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoFinal)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End If
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick
        On Error GoTo TrataErro
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")
        If glbItemSelect <> vbNullString Then
            mskcdProcessoInicial.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoInicial)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End If
        Exit Sub
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave
        sbbButtonBar.ButtonEnabled("Imprime") = True
    End Sub
    Private Sub optTipoRelatorio_Click(ByRef Index As Short)
        ' With optTipoRelatorio(0) the header prints both principal parties on two rows, so the
        ' Listar choice does not apply and is disabled.
        If optTipoRelatorio(0).Value = True Then
            optListar(0).Enabled = False
            optListar(1).Enabled = False
        Else
            optListar(0).Enabled = True
            optListar(1).Enabled = True
        End If
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optIntervaloOrdem = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloOrdem_001, optIntervaloOrdem_000})
        optIntervaloPor = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloPor_001, optIntervaloPor_000})
        optTipoRelatorio = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoRelatorio_001, optTipoRelatorio_000})
        optListar = New VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optListar_000, optListar_001})
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
