' Validates and reacts to the filter fields of a process report form. The vara lookup button and
' the vara field's Leave handler share the orgao code. The button hands it to the lookup through
' the global glbItemSelect and reads the chosen code back from the same global. The Leave handler
' then resolves the description with ProcuraVara. The two date Leave handlers keep the inclusion
' range ordered and no later than today, while the option-button handlers show one filter frame at
' a time and adjust related options through control arrays that InitializeComponents builds.
Imports PrilaLio.SUOptionButton
Imports VB = Microsoft.VisualBasic
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports VBLibrary.VB6Methods
Imports Torravo.PC.modPCPROJET
Imports VBLibrary.VBRUN.MousePointerConstants

Partial Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick
        On Error GoTo Erro_Clickcdvara
        ' Without an orgao there is nothing to look up, so the handler clears the area and orgao
        ' labels and leaves without opening the lookup.
        If Not supCampoPreenchido(mskcdOrgao) Then
            lblArea.Caption = ""
            lblOrgao.Caption = ""
            Exit Sub
        End If

        ' glbItemSelect carries the orgao code into funConsultaTabela and carries the selected
        ' vara code back out. An empty value after the call means nothing was chosen, so the field
        ' is left unchanged.
        glbItemSelect = mskcdOrgao.Text
        Call funConsultaTabela("Vara")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdVara.Text = glbItemSelect
            ' Tabbing away from the field fires mskcdVara_Leave, which checks the picked code and
            ' fills lblVara.
            Call SendKeys("{TAB}", False)
        End If

        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Exit Sub
Erro_Clickcdvara:
        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        ' A result of 1 retries the failing statement through Resume, 2 clears the whole form, and
        ' any other value simply ends the handler.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave
        On Error GoTo Erro_leavecdvara
        ' Verifica se a chave está completa
        If Not supValidaCampo(mskcdVara) Then
            Exit Sub
        End If
        ' Verifica se a chave foi preenchida
        If mskcdVara.Text <> "" Then
            If mskcdOrgao.Text = "" Then
                Call supSMsgBox("É necessário informar o Órgão!", VB.vbExclamation + VB.vbOKOnly)
                ' The vara is cleared before focus returns to the orgao, so a vara is not kept
                ' without the orgao it is looked up under.
                mskcdVara.Text = ""
                lblVara.Caption = ""
                Call supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If
            lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)
            ' ProcuraVara returning an empty description is taken as "not registered", and focus
            ' goes back to the vara field.
            If lblVara.Caption = "" Then
                Call supSMsgBox("Vara não cadastrada!", VB.vbExclamation + VB.vbOKOnly)
                Call supVoltaCampo(mskcdVara)
                Exit Sub
            End If
        Else
            lblVara.Caption = "Todos"
        End If

        Exit Sub
Erro_leavecdvara:
        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    Private Sub mskdtInclusaoFinal_Leave() Handles mskDtInclusaoFinal.Leave
        If supValidaCampo(mskDtInclusaoFinal) Then
            If mskDtInclusaoFinal.Text <> "" Then
                If supValidaData(mskDtInclusaoFinal, mskDtInclusaoFinal) Then
                    ' Both sides are formatted as fixed-width year/month/day strings, so plain
                    ' string comparison follows date order. Only a later date is refused, and
                    ' today itself passes.
                    If (Format6(mskDtInclusaoFinal.Text, "yyyy/mm/dd", 0, 0)) > (Format6(Now, "yyyy/mm/dd", 0, 0)) Then
                        Call supSMsgBox("Data maior que data corrente!", VB.vbExclamation + VB.vbOKOnly)
                        Call supVoltaCampo(mskDtInclusaoFinal)
                    Else
                        ' The order check runs only when the other end of the range is filled.
                        ' Equal start and end dates pass because the comparison is strict.
                        If mskDtInclusaoInicial.Text <> "" Then
                            If Format6(mskDtInclusaoFinal.Text, "yyyy/mm/dd", 0, 0) < Format6(mskDtInclusaoInicial.Text, "yyyy/mm/dd", 0, 0) Then
                                Call supSMsgBox("Data final menor que a data inicial!", VB.vbExclamation + VB.vbOKOnly)
                                Call supVoltaCampo(mskDtInclusaoFinal)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub mskdtInclusaoInicial_Leave() Handles mskDtInclusaoInicial.Leave
        If supValidaCampo(mskDtInclusaoInicial) Then
            If mskDtInclusaoInicial.Text <> "" Then
                If supValidaData(mskDtInclusaoInicial, mskDtInclusaoInicial) Then
                    If (Format6(mskDtInclusaoInicial.Text, "yyyy/mm/dd", 0, 0)) > (Format6(Now, "yyyy/mm/dd", 0, 0)) Then
                        Call supSMsgBox("Data maior que data corrente!", VB.vbExclamation + VB.vbOKOnly)
                        Call supVoltaCampo(mskDtInclusaoInicial)
                    Else
                        If mskDtInclusaoFinal.Text <> "" Then
                            ' This mirrors the final-date check from the other side, so the order
                            ' is enforced whichever field is left last.
                            If Format6(mskDtInclusaoInicial.Text, "yyyy/mm/dd", 0, 0) > Format6(mskDtInclusaoFinal.Text, "yyyy/mm/dd", 0, 0) Then
                                Call supSMsgBox("Data inicial maior que a data final!", VB.vbExclamation + VB.vbOKOnly)
                                Call supVoltaCampo(mskDtInclusaoInicial)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub optIntervaloDtProc_Click(ByRef Index As Short)
        ' Each branch enables and shows one of the four frames and hides the other three: 0 shows
        ' fraData, 1 fraProcesso, 2 fraDistribuicao and 3 fraPasta. If no option is set, the
        ' frames keep their current state.
        If optIntervaloDtProc(0).Value = True Then
            fraData.Enabled = True
            fraData.Visible = True
            fraProcesso.Enabled = False
            fraProcesso.Visible = False
            fraDistribuicao.Enabled = False
            fraDistribuicao.Visible = False
            fraPasta.Enabled = False
            fraPasta.Visible = False
        ElseIf optIntervaloDtProc(1).Value = True Then
            fraProcesso.Enabled = True
            fraProcesso.Visible = True
            fraData.Enabled = False
            fraData.Visible = False
            fraDistribuicao.Enabled = False
            fraDistribuicao.Visible = False
            fraPasta.Enabled = False
            fraPasta.Visible = False
        ElseIf optIntervaloDtProc(2).Value = True Then
            fraDistribuicao.Enabled = True
            fraDistribuicao.Visible = True
            fraData.Enabled = False
            fraData.Visible = False
            fraProcesso.Enabled = False
            fraProcesso.Visible = False
            fraPasta.Enabled = False
            fraPasta.Visible = False
        ElseIf optIntervaloDtProc(3).Value = True Then
            fraPasta.Enabled = True
            fraPasta.Visible = True
            fraDistribuicao.Enabled = False
            fraDistribuicao.Visible = False
            fraData.Enabled = False
            fraData.Visible = False
            fraProcesso.Enabled = False
            fraProcesso.Visible = False
        End If

    End Sub

    Private Sub optListar_Click(ByRef Index As Short)
        ' Only the caption of optIntervaloPor(1) changes here. Its value and enabled state are
        ' left as they are.
        If optListar(0).Value = True Then
            optIntervaloPor(1).Caption = "Réu/Apelado Principal"
        Else
            optIntervaloPor(1).Caption = "Autor/Apelante Principal"
        End If
    End Sub

    Private Sub optTipoRelatorio_Click(ByRef Index As Short)
        ' Report type 0 disables both listing options and optIntervaloPor(1), and any other type
        ' enables them again. Their checked state is not touched, so they keep whatever was
        ' selected before.
        If optTipoRelatorio(0).Value = True Then
            optListar(0).Enabled = False
            optListar(1).Enabled = False
            optIntervaloPor(1).Enabled = False
        Else
            optListar(0).Enabled = True
            optListar(1).Enabled = True
            optIntervaloPor(1).Enabled = True
        End If
    End Sub

    'Exigido pelo PrilaLio
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        optTipoRelatorio = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoRelatorio_001, optTipoRelatorio_000})
        optIntervalo = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervalo_002, optIntervalo_001, optIntervalo_000})
        optIntervaloOrdem = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloOrdem_001, optIntervaloOrdem_000})
        optIntervaloPor = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloPor_001, optIntervaloPor_000})
        Label2 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label2_000, Label2_001})
        optIntervaloDtProc = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optIntervaloDtProc_003, optIntervaloDtProc_002, optIntervaloDtProc_001, optIntervaloDtProc_000})
        optListar = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optListar_001, optListar_000})
        ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base form's Dispose even if releasing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
