' A form for charting lawsuits ("processos") grouped by area over a date period. On load it fills
' lstArea from the AREA table, keeping each area's code in ItemData. The date fields check each
' other on enter and leave, and the start field is filled in on entry. The chart is built by
' cmdGeraGrafico_Click, reached through the button bar's "Gráfico" event. It plots either a count
' of cases or the sum of their claim values, gives one bar to each chosen area and lumps all
' others into one OUTROS bar.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Partial Friend Class frmGProcessosPorArea

    Public Sub New()
        MyBase.New()
        ' sbbButtonBar_Limpa has no Handles clause, so it is wired here to the bar's Limpa event.
        ' cmdGeraGrafico_Click also calls it directly after building a chart.
        AddHandler sbbButtonBar.Limpa, AddressOf sbbButtonBar_Limpa
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optSelecao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSelecao_000, optSelecao_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Fills lstArea with each area's description as the text and its cdarea code in ItemData.
    ''' cmdGeraGrafico_Click later reads that code to match query rows to selections.
    ''' </summary>
    Public Sub MontaListBox()

        On Error GoTo Trata_Erro

        ' A result above zero raises error 32000, which jumps to Trata_Erro; otherwise the loop
        ' reads the shared glbSnapShot left after the call.
        If supCreateRecordset("AREA", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then

            Err.Raise(32000)

        End If

        Do While Not glbSnapShot.EOF

            lstArea.AddItem(glbSnapShot("dsArea").Value, -1)
            lstArea.ItemData(lstArea.NewIndex) = glbSnapShot("cdarea").Value
            glbSnapShot.MoveNext()

        Loop

        glbSnapShot.Close()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Shared handler pattern: a result of 1 from supVerificaErro retries the failing statement
        ' with Resume, 2 clears the whole form, and any other value just leaves the sub.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Entering the "all areas" box before a start date exists sends the user back to the start
    ''' date.
    ''' </summary>
    Private Sub chTodos_Enter() Handles chTodos.Enter

        On Error GoTo Trata_Erro

        If mskDtInicio.Text = "" Then

            Call supSMsgBox("Data inicial não informada!", vbExclamation)
            Call supVoltaCampo(mskDtInicio)

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' The areas chosen get a bar each; the other areas, when some are left out, share an OUTROS
    ''' bar.
    ''' </summary>
    Private Sub cmdGeraGrafico_Click()

        On Error GoTo Trata_Erro

        Dim rsProcessos As VBLibrary.DAORecordset
        Dim sArea As String = ""
        Dim i As Short, Cont As Short
        Dim dTotal As Double
        Dim oGrafico As LannoLia.clsGrafico

        ' Cont turns 0 when an area is left out, and only then is the OUTROS bar added.
        Cont = -1

        If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
            Call supSMsgBox("Data inicial não informada!", vbExclamation)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        ElseIf mskdtFim.Text = "" Then
            Call supSMsgBox("Falta informar campo data final!", vbExclamation)
            Call supVoltaCampo(mskdtFim)
            Exit Sub
        End If

        ' Builds sArea as "#code# " per chosen area. Choosing codes 3 and 12 gives "#3# #12# ", so
        ' the later InStr search for "#1#" cannot match inside "#12#".
        For i = 0 To lstArea.ListCount - 1
            If chTodos.Value = VBRUN.CheckBoxConstants.vbChecked Then
                lstArea.Selected(i) = True
            End If
            If lstArea.Selected(i) Then
                sArea = sArea & "#" & lstArea.ItemData(i) & "# "
            Else
                Cont = 0
            End If
        Next i

        If sArea = "" Then
            Call supSMsgBox("Nenhuma Área foi selecionada!", vbExclamation)
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Count mode counts cases per area; otherwise vlCausa is summed. Either way the column is
        ' aliased TOTAL, so the loop below reads the same field.
        If optSelecao(0).Value Then
            glbSQL = "SELECT Count(Processo.cdProcesso) AS TOTAL, Area.cdArea, Area.dsArea "
        Else
            glbSQL = "SELECT Sum(Processo.vlCausa) AS TOTAL, Area.cdArea, Area.dsArea "
        End If
        glbSQL = glbSQL & " FROM Processo INNER JOIN Area ON Processo.cdArea = Area.cdArea "
        ' The period is written as #MM/DD/YYYY# literals. The query groups every area, not just
        ' the chosen ones; the chosen and unchosen are separated later, in the row loop.
        glbSQL = glbSQL & " WHERE (Processo.dtInclusao Between #" & _
                          VB6Methods.Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & _
                          "# And #" & VB6Methods.Format6(mskdtFim.Text, "MM/DD/YYYY", 0, 0) & "#)"
        glbSQL = glbSQL & " GROUP BY Area.cdArea, Area.dsArea "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsProcessos) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The chart needs two or more rows.
        If rsProcessos.EOF Then
            Call supSMsgBox("Não há dados suficientes para a composição do gráfico neste período!", vbExclamation)
            rsProcessos.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' A DAO RecordCount only reflects rows already visited, so the set is walked to the end
        ' and back before RecordCount is tested. The count includes unchosen areas: one chosen
        ' area plus one other still passes and yields that bar plus OUTROS.
        rsProcessos.MoveLast(0)
        rsProcessos.MoveFirst()
        If rsProcessos.RecordCount = 1 Then
            Call supSMsgBox("Existe apenas 1 registro na tabela ou não há informações para esta Área. Para gerar o gráfico são necessários 2 ou mais registros!", vbExclamation)
            rsProcessos.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        oGrafico = New LannoLia.clsGrafico
        oGrafico.Titulo = "Processos por Área"

        If optSelecao(0).Value Then
            ' The header text differs only in its unit label, Quantidade or Valor Causa, matching
            ' the query mode chosen above.
            oGrafico.AdicionaItemMetodoAntigo("23 @Processos por Área no Período de " & mskDtInicio.Text & _
                                              " a " & mskdtFim.Text & " (Quantidade) @ ")
        Else
            oGrafico.AdicionaItemMetodoAntigo("23 @Processos por Área no Período de " & mskDtInicio.Text & _
                                              " a " & mskdtFim.Text & " (Valor Causa) @ ")
        End If

        Do While Not rsProcessos.EOF
            ' Rows whose code is not in sArea add their non-null total to dTotal for OUTROS. A
            ' chosen area with a null total is still plotted, sent as a zero value.
            If InStr(sArea, "#" & rsProcessos("cdArea").Value & "#") = 0 Then
                If Not IsNull(rsProcessos("Total")) Then
                    dTotal = dTotal + rsProcessos("Total").Value
                End If
            ElseIf IsNull(rsProcessos("Total")) Then
                oGrafico.AdicionaItemMetodoAntigo("@" & rsProcessos("dsArea").Value & "@  00000000")
            Else
                oGrafico.AdicionaItemMetodoAntigo("@" & rsProcessos("dsArea").Value & "@ " & rsProcessos("Total").Value)
            End If
            rsProcessos.MoveNext()
        Loop

        ' Each unchosen area in the list set Cont to 0; with totals of 5 and 7 across two unchosen
        ' areas, the OUTROS bar shows 12.
        If Cont = 0 Then
            oGrafico.AdicionaItemMetodoAntigo("@OUTROS @ " & dTotal)
        End If
        rsProcessos.Close()

        ' The form is reset before the chart appears, so the next chart starts from empty dates
        ' and no selection.
        Call sbbButtonBar_Limpa()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        oGrafico.MostraGrafico()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Clears the period and the choices; the list of areas stays, with nothing selected.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa()

        Dim i As Short

        On Error GoTo Trata_Erro

        chTodos.Value = VBRUN.CheckBoxConstants.vbUnchecked
        mskdtFim.Text = ""
        mskDtInicio.Text = ""
        ' Count mode is restored as the default along with the emptied fields.
        optSelecao(0).Value = True

        For i = 0 To lstArea.ListCount - 1
            lstArea.Selected(i) = False
        Next i

        Call supVoltaCampo(mskDtInicio)

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try

            ' Only the "Gráfico" event is acted on; other button-bar events fall through with no
            ' effect. Exceptions escaping the chart code are shown as a translated critical
            ' message.
            Select Case parEvento

                Case "Gráfico"

                    cmdGeraGrafico_Click()

            End Select

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Private Sub Form_Load()

        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        ' Centres the form in the main MDI window: with a ScaleHeight of 6000 and a form Height of
        ' 2000, Top becomes 2000.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        Call MontaListBox()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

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
    ''' Same guard as chTodos_Enter: the area list cannot be used before a start date is given.
    ''' </summary>
    Private Sub lstArea_Enter() Handles lstArea.Enter

        On Error GoTo Trata_Erro

        If mskDtInicio.Text = "" Then

            Call supSMsgBox("Data inicial não informada!", vbExclamation)
            Call supVoltaCampo(mskDtInicio)

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' The end date likewise requires a start date first.
    ''' </summary>
    Private Sub mskDtFim_Enter() Handles mskdtFim.Enter

        On Error GoTo Trata_Erro

        If mskDtInicio.Text = "" Then

            Call supSMsgBox("Data inicial não informada!", vbExclamation)
            Call supVoltaCampo(mskDtInicio)

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Checks run in order: generic field validation, a start date must exist, a blank end defaults
    ''' to today, a date-format check, then range checks. Each failure stops at the first problem.
    ''' </summary>
    Private Sub mskDtFim_Leave() Handles mskdtFim.Leave

        On Error GoTo Trata_Erro

        'Se for possível validar o campo (obrigatoriedade e conteúdo)
        If supValidaCampo(mskdtFim) = False Then Exit Sub


        If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then

            Call supVoltaCampo(mskDtInicio)
            Exit Sub

        End If

        If mskdtFim.Text = "" Then
            mskdtFim.Text = VB6Methods.Format6(Now, "dd/mm/yyyy", 0, 0)
        End If

        If mskdtFim.Text <> "" Then

            If supValidaData(mskdtFim, mskdtFim) = False Then

                Exit Sub

            End If

        End If

        ' Dates are compared as yyyy/mm/dd text; zero-padded year-month-day order makes string
        ' order match date order. This line rejects end dates later than today.
        If VB6Methods.Format6(mskdtFim.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(Now, "yyyy/mm/dd", 0, 0) Then

            Call supSMsgBox("Data maior que data corrente!", vbExclamation)
            Call supVoltaCampo(mskdtFim)
            Exit Sub

        End If

        ' An end earlier than the start is refused, and focus returns to the end field.
        If VB6Methods.Format6(mskdtFim.Text, "yyyy/mm/dd", 0, 0) < VB6Methods.Format6(mskdtInicio.Text, "yyyy/mm/dd", 0, 0) Then

            Call supSMsgBox("Data final menor que data inicial " & mskdtInicio.Text & "!", vbExclamation)
            Call supVoltaCampo(mskdtFim)
            Exit Sub

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    Private Sub mskDtInicio_Enter() Handles mskDtInicio.Enter

        On Error GoTo Trata_Erro

        ' Each entry into the field overwrites it with the first day of the current month,
        ' replacing whatever was typed before.
        mskDtInicio.Text = DateSerial(Year(VB.Today), Month(VB.Today), 1)

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    Private Sub mskDtInicio_Leave() Handles mskDtInicio.Leave

        On Error GoTo Trata_Erro

        'Se for possível validar o campo (obrigatoriedade e conteúdo)
        If supValidaCampo(mskDtInicio) = False Then

            Exit Sub

        End If

        If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then

            Call supSMsgBox("Data inicial não informada!", vbExclamation)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub

        End If

        ' The field is validated again here, so the range checks below only run when it passes.
        If supValidaCampo(mskdtInicio) = True Then

            If mskDtInicio.Text <> "" Then

                If VB6Methods.Format6(mskdtInicio.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(Now, "yyyy/mm/dd", 0, 0) Then

                    Call supSMsgBox("Data maior que data corrente!", vbExclamation)
                    Call supVoltaCampo(mskdtInicio)
                    Exit Sub

                End If

                ' A start later than a filled end date warns and moves focus to the end field. It
                ' does not exit, so the format check below still runs on the start date.
                If mskdtFim.Text <> "" AndAlso VB6Methods.Format6(mskdtInicio.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskdtFim.Text, "yyyy/mm/dd", 0, 0) Then

                    Call supSMsgBox("Data inicial maior que data final " & mskdtFim.Text & "!", vbExclamation)
                    Call supVoltaCampo(mskdtFim)

                End If

            End If

            If mskDtInicio.Text <> "" Then

                If supValidaData(mskDtInicio, mskDtInicio) = False Then

                    Exit Sub

                End If

            End If

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub
End Class
