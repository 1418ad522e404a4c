' Charts legal processes per action type for one area over a date range. Leaving the area field
' validates the code and calls MontaListBox, which fills lstTipoAcao with descriptions and keeps
' each action-type code in ItemData. The toolbar "Gráfico" event runs cmdGeraGrafico_Click, which
' turns the selected items into a "#code#" token string, runs a grouped count or sum query, and
' feeds the rows to clsGrafico. State passes through the globals glbSQL and glbSnapShot and
' through the list's ItemData. Each handler's TrataErro block lets supVerificaErro choose: 1
' retries the failing statement, 2 clears the form, any other value just exits.
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Functions
Imports VBLibrary.VB6Methods
Imports TORRAVO.Utils.modRotinas
Imports TORRAVO.Utils.modPCPROJET
Imports VisualBasic6_Support

Friend Class frmGProcessosPorTipoAcao
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Loads the action types of the area typed in mskCdArea into the list. Val turns non-numeric
    ''' text into 0. A supCreateRecordset result above 0 is treated as failure and raised as error
    ''' 32000, so it reaches TrataErro. The rows arrive in the global glbSnapShot.
    ''' </summary>
    Public Sub MontaListBox()
        On Error GoTo TrataErro

        glbSQL = "SELECT TIPOACAO.CDAREA, TIPOACAO.DSTIPOACAO, TIPOACAO.CDTIPOACAO "
        glbSQL = glbSQL & " FROM TIPOACAO "
        glbSQL = glbSQL & " Where TIPOACAO.CDAREA = " & Val(mskCdArea.Text)
        If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, _
                              LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        ' Clearing first keeps a reload after an area change from appending to the old entries.
        Call lstTipoAcao.Clear()
        While Not glbSnapShot.EOF
            lstTipoAcao.AddItem(glbSnapShot.Item("dsTipoAcao").Value, -1)
            ' ItemData holds the code behind each description, so cmdGeraGrafico_Click can map a
            ' selection back to a cdTipoAcao.
            lstTipoAcao.ItemData(lstTipoAcao.NewIndex) = _
                                     glbSnapShot.Item("cdtipoacao").Value
            glbSnapShot.MoveNext()
        End While
        glbSnapShot.Close()
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        ' Resume re-runs the statement that raised the error, so result 1 means retry. Result 2
        ' resets every field.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sends focus back to the start date if the user reaches the "all" checkbox before entering
    ''' one.
    ''' </summary>
    Private Sub chTodos_Enter() Handles chTodos.Enter
        On Error GoTo TrataErro

        If mskDtInicio.Text = "" Then
            supSMsgBox("Data inicial não informada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    Private Sub cmdGeraGrafico_Click()
        On Error GoTo TrataErro

        Dim rsProcessos As VBLibrary.DAORecordset
        Dim sTipoAcao As String = ""
        Dim i As Short, Cont As Short
        Dim dTotal As Double
        Dim oGrafico As LannoLia.clsGrafico


        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        ' Cont stays -1 while every list item is selected. It becomes 0 as soon as one item is not
        ' selected, and that later adds the "OUTROS" bar.
        Cont = -1

        If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
            supSMsgBox("Data inicial não informada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        ElseIf mskDtInicio.Text = "" Or mskDtFim.Text = "" Then
            If mskDtInicio.Text = "" Then
                Call supVoltaCampo(mskDtInicio)
                supSMsgBox("Falta informar campo data inicial!", vbExclamation + vbOKOnly)
                Exit Sub
            Else
                supSMsgBox("Falta informar campo data final!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskDtFim)
                Exit Sub
            End If
        End If

        For i = 0 To lstTipoAcao.ListCount - 1
            ' With the checkbox ticked, each item is selected before it is tested, so every code
            ' goes into the string and Cont stays -1.
            If chTodos.Value = vbChecked Then
                lstTipoAcao.Selected(i) = True
            End If
            If lstTipoAcao.Selected(i) Then
                ' Codes 3 and 7 give "#3# #7# ". The surrounding "#" keeps the later InStr lookup
                ' for "#3#" from matching a code such as 13.
                sTipoAcao = sTipoAcao & "#" & lstTipoAcao.ItemData(i) & "# "
            Else
                Cont = 0
            End If
        Next i
        If sTipoAcao = "" Then
            supSMsgBox("Nenhum Tipo de Ação foi selecionado!", vbExclamation + vbOKOnly)
            Exit Sub
        End If
        Screen6.MousePointer = vbHourglass

        ' Option 0 counts processes per action type; the other option sums vlCausa. Dates are
        ' rewritten as MM/DD/YYYY inside "#" date literals. The area filter sits in HAVING on the
        ' grouped cdArea column.
        If optSelecao(0).Value Then
            glbSQL = "SELECT Count(Processo.cdProcesso) AS TOTAL, "
            glbSQL = glbSQL & " TipoAcao.cdArea, TipoAcao.dsTipoAcao, TipoAcao.cdTipoAcao "
            glbSQL = glbSQL & " FROM ((Processo "
            glbSQL = glbSQL & " INNER JOIN Assunto "
            glbSQL = glbSQL & " ON (Processo.cdAssunto = Assunto.cdAssunto) "
            glbSQL = glbSQL & " AND (Processo.cdTipoAcao = Assunto.cdTipoAcao) "
            glbSQL = glbSQL & " AND (Processo.cdArea = Assunto.cdArea)) "
            glbSQL = glbSQL & " INNER JOIN TipoAcao "
            glbSQL = glbSQL & " ON (Assunto.cdTipoAcao = TipoAcao.cdTipoAcao) "
            glbSQL = glbSQL & " AND (Assunto.cdArea = TipoAcao.cdArea)) "
            glbSQL = glbSQL & " INNER JOIN Area ON TipoAcao.cdArea = Area.cdArea "
            glbSQL = glbSQL & " WHERE (Processo.dtInclusao Between #" & _
                              Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & _
                              "# And #" & Format6(mskDtFim.Text, "MM/DD/YYYY", 0, 0) & "#)"
            glbSQL = glbSQL & " GROUP BY TipoAcao.cdArea, TipoAcao.dsTipoAcao, "
            glbSQL = glbSQL & " TipoAcao.cdTipoAcao "
            glbSQL = glbSQL & " HAVING TipoAcao.cdArea =" & Val(mskCdArea.Text)
        Else
            glbSQL = "SELECT Sum(Processo.vlCausa) AS TOTAL, TipoAcao.cdArea, "
            glbSQL = glbSQL & " TipoAcao.dsTipoAcao , TipoAcao.cdTipoAcao "
            glbSQL = glbSQL & " FROM ((Processo INNER JOIN Assunto "
            glbSQL = glbSQL & " ON (Processo.cdAssunto = Assunto.cdAssunto) "
            glbSQL = glbSQL & " AND (Processo.cdTipoAcao = Assunto.cdTipoAcao) "
            glbSQL = glbSQL & " AND (Processo.cdArea = Assunto.cdArea)) "
            glbSQL = glbSQL & " INNER JOIN TipoAcao "
            glbSQL = glbSQL & " ON (Assunto.cdTipoAcao = TipoAcao.cdTipoAcao) "
            glbSQL = glbSQL & " AND (Assunto.cdArea = TipoAcao.cdArea)) "
            glbSQL = glbSQL & " INNER JOIN Area ON TipoAcao.cdArea = Area.cdArea "
            glbSQL = glbSQL & " WHERE (Processo.dtInclusao Between #" & _
                              Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & _
                              "# And #" & Format6(mskDtFim.Text, "MM/DD/YYYY", 0, 0) & "#)"
            glbSQL = glbSQL & " GROUP BY TipoAcao.cdArea, TipoAcao.dsTipoAcao, "
            glbSQL = glbSQL & " TipoAcao.cdTipoAcao "
            glbSQL = glbSQL & " HAVING TipoAcao.cdArea = " & Val(mskCdArea.Text)
        End If
        If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, _
                              LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma, rsProcessos) > 0 Then
            Err.Raise(32000)
        End If

        ' An empty result stops here. Exactly one row also stops, because the chart needs at least
        ' two bars. Both exits close the recordset and restore the mouse pointer.
        If rsProcessos.EOF() Then
            supSMsgBox("Não há dados suficientes para a composição do gráfico neste período!", _
                        vbExclamation + vbOKOnly)
            rsProcessos.Close()
            Screen6.MousePointer = vbDefault
            Exit Sub
        ElseIf rsProcessos.RecordCount = 1 Or rsProcessos.RecordCount = 0 Then
            supSMsgBox("Existe apenas 1 registro na tabela ou não há informações para este Tipo de Ação. Para gerar o gráfico são necessários 2 ou mais registros!", vbExclamation + vbOKOnly)
            rsProcessos.Close()
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        oGrafico = New LannoLia.clsGrafico
        oGrafico.Titulo = "Processos por Tipo de Ação"

        If optSelecao(0).Value Then
            ' This first item is the chart's header. It says whether the bars show quantities or
            ' case values.
            oGrafico.AdicionaItemMetodoAntigo("23 @" & _
            "Processos por Tipo de Ação no Período de " & mskDtInicio.Text & _
            " a " & mskDtFim.Text & " (Quantidade) @ ")
        Else
            Call oGrafico.AdicionaItemMetodoAntigo("23 @" & _
            "Processos por Tipo de Ação no Período de " & mskDtInicio.Text & _
            " a " & mskDtFim.Text & " (Valor Causa) @ ")
        End If
        While Not rsProcessos.EOF()
            ' Rows whose code is not in the token string are added to dTotal, and Null totals are
            ' skipped. Selected rows become "@description@ value" bars, with Null written as
            ' "00000000". With only #3# selected and rows 3=5, 7=2, 9=4, the chart shows one bar
            ' of 5 for code 3 and OUTROS 6.
            If InStr(sTipoAcao, ("#" & rsProcessos.Item("cdtipoacao").Value & "#")) = 0 Then
                If Not IsNull(rsProcessos.Item("Total")) Then
                    dTotal = dTotal + rsProcessos.Item("Total").Value
                End If
            Else
                If IsNull(rsProcessos.Item("Total")) Then
                    oGrafico.AdicionaItemMetodoAntigo("@" & _
                    rsProcessos.Item("dsTipoAcao").Value & "@  00000000")
                Else
                    oGrafico.AdicionaItemMetodoAntigo("@" & rsProcessos.Item("dsTipoAcao").Value & _
                            "@ " & rsProcessos.Item("Total").Value)
                End If
            End If
            rsProcessos.MoveNext()
        End While
        ' The OUTROS bar appears only when at least one item was left unselected.
        If Cont = 0 Then
            oGrafico.AdicionaItemMetodoAntigo("@OUTROS @ " & dTotal)
        End If
        rsProcessos.Close()
        ' The form is cleared before the chart opens, so the next chart needs fresh criteria.
        supLimpaForm(Me)
        Screen6.MousePointer = vbDefault
        oGrafico.MostraGrafico()
        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Toolbar "clear" action: resets the checkbox, the dates, the area and its label, then puts
    ''' focus back on the start date.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro
        Dim i As Short
        chTodos.Value = vbUnchecked
        mskDtFim.Text = ""
        mskDtInicio.Text = ""
        mskCdArea.Text = ""
        lblArea.Caption = ""
        ' Each pass calls Clear, so the list ends up empty whatever its length.
        For i = 0 To lstTipoAcao.ListCount - 1
            lstTipoAcao.Clear()
        Next i
        Call supVoltaCampo(mskDtInicio)
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Only the "Gráfico" event is handled. An exception that escapes is shown as a critical
    ''' message built by supRetornaErroTraduzido.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            Select Case parEvento
                Case "Gráfico" : Call cmdGeraGrafico_Click()
            End Select
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Sets help IDs, button permissions and transparent labels, then centres the form in
    ''' mdiPrincipal.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo TrataErro

        subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)
        Call supTornaLabelTransparente(Me)

        ' Top is half the parent's height minus half the form's. A 6000-high parent and a
        ' 2000-high form give 2000.
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub
    ''' <summary>
    ''' Same start-date guard as the checkbox, applied when the list gets focus.
    ''' </summary>
    Private Sub lstTipoAcao_Enter() Handles lstTipoAcao.Enter
        On Error GoTo TrataErro

        If mskDtInicio.Text = "" Then
            supSMsgBox("Data inicial não informada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' The lookup button opens the Area table lookup, which leaves its choice in glbItemSelect.
    ''' When nothing is chosen, focus returns to the field and the list stays as it was.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
        On Error GoTo TrataErro

        Screen6.MousePointer = vbHourglass
        funConsultaTabela("Area")
        If glbItemSelect <> Nothing Then
            mskCdArea.Text = glbItemSelect
        Else
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If
        ' Focus comes back to the field and a TAB then moves it on. Leaving the field this way
        ' fires mskCdArea_Leave, which validates the code and loads the list.
        Call supVoltaCampo(mskCdArea)
        SendKeys("{TAB}", False)
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' The list is rebuilt only for an area ProcuraArea recognises. An empty field just blanks the
    ''' label. An unknown code shows a message and returns focus to the field.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(mskCdArea) Then Exit Sub
        If Not (supCampoPreenchido(mskCdArea)) Then
            lblArea.Caption = ""
            Exit Sub
        End If
        lblArea.Caption = ProcuraArea(mskCdArea.Text)
        If lblArea.Caption = "" Then
            supSMsgBox("Área não cadastrada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If
        Call MontaListBox()
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Blocks entry into the end date until a start date exists.
    ''' </summary>
    Private Sub mskDtFim_Enter() Handles mskDtFim.Enter
        On Error GoTo TrataErro

        If mskDtInicio.Text = "" Then
            supSMsgBox("Data inicial não informada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Checks the end date on leaving the field. An empty end date defaults to today before it is
    ''' validated.
    ''' </summary>
    Private Sub mskDtFim_Leave() Handles mskDtFim.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(mskDtFim) Then Exit Sub
        If mskDtFim.Text = "" Then
            mskDtFim.Text = Format6(Now, "dd/mm/yyyy", 0, 0)
        End If
        If mskDtFim.Text <> "" Then
            If Not supValidaData(mskDtFim, mskDtFim) Then Exit Sub
        End If
        ' Both sides are formatted as yyyy/mm/dd, so string comparison follows calendar order. In
        ' dd/mm form, day 15 of an earlier month would sort after day 01 of a later month.
        If Format6(mskDtFim.Text, "yyyy/mm/dd", 0, 0) > Format6(Now, "yyyy/mm/dd", 0, 0) Then
            supSMsgBox("Data maior que data corrente!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtFim)
            Exit Sub
        End If
        ' Rejects an end date earlier than the start date and returns focus to the end date.
        If Format6(mskDtFim.Text, "yyyy/mm/dd", 0, 0) < Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) Then
            supSMsgBox("Data final menor que data inicial " & mskDtInicio.Text & "!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtFim)
            Exit Sub
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' On every entry the start date is overwritten with the first day of the current month,
    ''' replacing anything typed before.
    ''' </summary>
    Private Sub mskDtInicio_Enter() Handles mskDtInicio.Enter
        On Error GoTo TrataErro

        mskDtInicio.Text = DateSerial(Year(Today), Month(Today), 1)
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rejects a start date that is empty or left as the all-zero mask, then runs supValidaData on
    ''' the field.
    ''' </summary>
    Private Sub mskDtInicio_Leave() Handles mskDtInicio.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(mskDtInicio) Then Exit Sub
        If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
            supSMsgBox("Data inicial não informada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskDtInicio)
            Exit Sub
        End If
        If mskDtInicio.Text <> "" Then
            If supValidaData(mskDtInicio, mskDtInicio) Then Exit Sub
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optSelecao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSelecao_001, optSelecao_000})
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
