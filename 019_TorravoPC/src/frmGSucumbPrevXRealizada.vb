' Collects a date range and optional area, action type and subject codes, then sums the calculated
' and received sucumbência values of the Processo rows whose inclusion date falls in that range
' and charts the two totals. Leave handlers validate and describe each field as focus moves. The
' code fields form a chain: a subject needs an area and an action type, and an action type needs
' an area. Lookup buttons pass the parent codes through the shared glbItemSelect before calling
' funConsultaTabela, then read the chosen code back from it. Each handler routes errors to
' supVerificaErro, where a result of 1 re-runs the failing statement and 2 clears the form.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Support
Imports VisualBasic6_Support
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Partial Friend Class frmGSucumbPrevXRealizada

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Only the "Gráfico" event does anything here; any other event name falls through with no
    ''' effect. Exceptions are shown as a critical message after translation by
    ''' supRetornaErroTraduzido.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try

            Select Case parEvento

                Case "Gráfico"

                    cmdGeraGrafico_Click()

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: start date, end date, then the code chain. Each failed
    ''' check shows a message, sends focus back and exits before any SQL is built. This means the
    ''' query never runs with a missing date or a subject that lacks its parent codes.
    ''' </summary>
    Private Sub cmdGeraGrafico_Click()

        ' *********************************************************************************
        '   Descrição: Função usada para gerar o grafico vindo do botão
        ' *********************************************************************************

        Dim rdoGrafico As DAORecordset

        On Error GoTo TrataErro

        ' A mask that shows "00/00/0000" counts as blank, just as an empty text does.
        If String.IsNullOrEmpty(mskdtInicio.Text) OrElse mskdtInicio.FormattedText = "00/00/0000" Then
            supSMsgBox("Data inicial não informada!", vbExclamation)
            supVoltaCampo(mskdtInicio)
            Exit Sub
        End If

        ' Only emptiness is checked for the end date here. mskdtFim_Leave fills a blank end date
        ' with today, so this catches the case where that handler has not filled it.
        If String.IsNullOrEmpty(mskdtFim.Text) Then
            supSMsgBox("Falta informar campo data final!", vbExclamation)
            supVoltaCampo(mskdtFim)
            Exit Sub
        End If

        ' Rejects a subject without an action type, or a lower field without an area. See
        ' funVerificaCamposPreenchidos for the exact cases.
        If Not funVerificaCamposPreenchidos() Then
            Exit Sub
        End If

        ' From here on, each exit path puts the default pointer back: the no-data branch, the
        ' success path and TrataErro.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Both columns are aggregates with no GROUP BY, so the query returns one row holding two
        ' sums.
        glbSQL = "SELECT SUM(PROCESSO.vlSucumbenciaCalculado) AS SomaDeVLSUCUMBENCIACALCULADO, "
        glbSQL = glbSQL & " SUM(PROCESSO.vlSucumbenciaRecebido) AS SomaDeVLSUCUMBENCIARECEBIDO "
        glbSQL = glbSQL & " FROM Processo "

        ' The typed dates are in dd/MM/yyyy form, the same form mskdtFim_Leave writes. Format6
        ' swaps day and month into MM/dd/yyyy inside # delimiters for the date literal. BETWEEN
        ' includes both the start and the end day.
        glbSQL = glbSQL & String.Format(" WHERE (dtInclusao BETWEEN #{0}#", Format6(mskdtInicio.Text, "MM/dd/yyyy", 0, 0))
        glbSQL = glbSQL & String.Format(" AND #{0}#)", Format6(mskdtFim.Text, "MM/dd/yyyy", 0, 0))

        ' Se a área foi informada, adiciona à cláusula WHERE
        If mskcdArea.Text <> "" Then
            ' Val turns the code text into a number, so the filter compares numerically. For
            ' example "12" gives 12, and any text after the leading digits is dropped.
            glbSQL = glbSQL & String.Format(" AND Processo.cdArea = {0}", Val(mskcdArea.Text))
        End If

        ' Se o Tipo Ação foi informada, adiciona à cláusula WHERE
        If mskcdTipoAcao.Text <> "" Then
            glbSQL = glbSQL & String.Format(" AND Processo.cdTipoAcao = {0}", Val(mskcdTipoAcao.Text))
        End If

        ' Se o Assunto foi informada, adiciona à cláusula WHERE
        If mskcdAssunto.Text <> "" Then
            glbSQL = glbSQL & String.Format(" AND Processo.cdAssunto = {0}", Val(mskcdAssunto.Text))
        End If

        ' A failed query raises error 32000, which sends control to TrataErro like any other
        ' runtime error.
        If Not supConsultaSQL(glbSQL, 0, glbDataBaseODBC, rdoGrafico) Then
            Err.Raise(32000)
        End If

        ' A SUM over zero matching rows still returns one row, with Null in both columns. The
        ' chart is therefore skipped only when both sums are Null or no row exists at all.
        If rdoGrafico.EOF OrElse (VB6VariantMethods.IsNull6(rdoGrafico("SomaDeVLSUCUMBENCIACALCULADO").Value) AndAlso VB6VariantMethods.IsNull6(rdoGrafico("SomaDeVLSUCUMBENCIARECEBIDO").Value)) Then
            supSMsgBox("Não há dados suficientes para a composição do gráfico neste período!", vbExclamation)
            rdoGrafico.Close()
            rdoGrafico = Nothing
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supVoltaCampo(mskdtInicio)
            Exit Sub
        End If

        ' Cria objeto gráfico
        Dim xxxGrafico As clsGrafico
        xxxGrafico = New clsGrafico()

        ' Adiciona as propriedades
        xxxGrafico.Titulo = "Sucumbência Prevista X Realizada"
        ' The items are added in order: first the heading with the period as typed, then the
        ' calculated sum, then the received sum. Each label sits between @ signs and is followed
        ' by its value.
        xxxGrafico.AdicionaItemMetodoAntigo(String.Format("23 @Sucumbência Prevista X Realizada no Período de {0} a {1}@ ", mskdtInicio.Text, mskdtFim.Text))
        xxxGrafico.AdicionaItemMetodoAntigo(String.Format("@SUCUMBÊMCIA CALCULADA@ {0}", Val(rdoGrafico("SomaDeVLSUCUMBENCIACALCULADO").Value)))
        xxxGrafico.AdicionaItemMetodoAntigo(String.Format("@SUCUMBÊMCIA RECEBIDA@ {0}", Val(rdoGrafico("SomaDeVLSUCUMBENCIARECEBIDO").Value)))
        ' The recordset is closed and the form cleared before the chart is shown. The pointer is
        ' reset too, so the chart does not appear under the hourglass.
        rdoGrafico.Close()
        rdoGrafico = Nothing

        supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Mostra o gráfico
        xxxGrafico.MostraGrafico()

        Exit Sub

' A result of 1 resumes at the failing statement, so the recordset close below runs only for the
' other results. A result of 2 also clears every field.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        If rdoGrafico IsNot Nothing Then rdoGrafico.Close()

    End Sub


    ''' <summary>
    ''' Returns True unless a lower field is filled while a field above it is blank. Whitespace-only
    ''' text counts as blank. Example: Area "", TipoAcao "", Assunto "7" enters the first block,
    ''' where only the area check decides. Area "3", TipoAcao "", Assunto "7" skips that block and
    ''' checks mskcdTipoAcao instead.
    ''' </summary>
    Private Function funVerificaCamposPreenchidos() As Boolean

        Dim blnArea As Boolean
        Dim blnTipoAcao As Boolean
        Dim blnAssunto As Boolean

        blnArea = Not String.IsNullOrWhiteSpace(mskcdArea.Text)
        blnTipoAcao = Not String.IsNullOrWhiteSpace(mskcdTipoAcao.Text)
        blnAssunto = Not String.IsNullOrWhiteSpace(mskcdAssunto.Text)

        If Not blnArea Then

            ' When the area is blank, this block settles the result, and the action-type check
            ' further down is never reached.
            If blnTipoAcao OrElse blnAssunto Then

                If Not supCampoPreenchido(mskcdArea) Then
                    funVerificaCamposPreenchidos = False
                    Exit Function
                End If

                funVerificaCamposPreenchidos = True
                Exit Function

            End If

        End If

        ' Reached when the area is filled, or when all three code fields are blank.
        If Not blnTipoAcao Then

            If blnAssunto Then

                If Not supCampoPreenchido(mskcdTipoAcao) Then
                    funVerificaCamposPreenchidos = False
                    Exit Function
                End If

            End If

        End If

        funVerificaCamposPreenchidos = True

    End Function


    ''' <summary>
    ''' Each mask is cleared individually, and focus goes back to the start date, the first field
    ''' the chart checks.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        ' *****************************************************************************
        '   Descrição: Limpa os controles do form incluindo os Masks
        ' *****************************************************************************
        On Error GoTo TrataErro

        ' Limpar os controles da tela
        mskdtInicio.Clear()
        mskdtFim.Clear()
        mskcdArea.Clear()
        mskcdTipoAcao.Clear()
        mskcdAssunto.Clear()
        supVoltaCampo(mskdtInicio)

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)

        ' Deixa as Labels transparente
        supTornaLabelTransparente(Me)
        ' Centres the form inside mdiPrincipal's client area. For example, ScaleHeight 6000 and
        ' Height 2000 give Top 2000.
        Top = mdiPrincipal.ScaleHeight / 2 - Height / 2
        Left = mdiPrincipal.ScaleWidth / 2 - Width / 2

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' funConsultaTabela writes the chosen code into glbItemSelect. A blank value means nothing was
    ''' chosen, and the field is left unchanged.
    ''' </summary>
    Private Sub mskcdArea_ClickButton() Handles mskcdArea.ButtonClick

        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("Area")
        If String.IsNullOrWhiteSpace(CStr(glbItemSelect)) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supVoltaCampo(mskcdArea)
            Exit Sub
        End If

        mskcdArea.Text = CStr(glbItemSelect)

        If Not String.IsNullOrWhiteSpace(mskcdArea.Text) Then
            supVoltaCampo(mskcdArea)
            ' The TAB key press moves focus off the field, so mskcdArea_Leave validates the chosen
            ' code and fills in its description.
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' A blank area means every area and is described as "Todas". Otherwise ProcuraArea supplies
    ''' the description. If it is empty, the code is unknown: focus returns, but the typed code is
    ''' kept.
    ''' </summary>
    Private Sub mskcdArea_Leave() Handles mskcdArea.Leave

        ' *********************************************************************************
        '   Descrição: Após sair do Mask, pesquisar a Área
        '   Parâmetros:     nenhum.
        '
        '   Retorno:        nenhum.
        ' *********************************************************************************

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdArea) Then
            Exit Sub
        End If

        mskcdArea.Description = If(String.IsNullOrWhiteSpace(mskcdArea.Text), "Todas", ProcuraArea(mskcdArea.Text))

        If String.IsNullOrEmpty(mskcdArea.Description) Then
            supSMsgBox("Área não cadastrada!", vbExclamation)
            supVoltaCampo(mskcdArea)
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' The subject lookup depends on both parent codes. A missing area also clears the action type,
    ''' because an action type without an area breaks the chain.
    ''' </summary>
    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick

        On Error GoTo TrataErro

        If Not supCampoPreenchido(mskcdArea) Then
            mskcdArea.Clear()
            mskcdTipoAcao.Clear()
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdTipoAcao) Then
            mskcdTipoAcao.Clear()
            Exit Sub
        End If

        DoEvents6()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Both parent codes are packed as "area@type" into the shared glbItemSelect. For example,
        ' area 3 and type 12 become "3@12". funConsultaTabela then replaces this value with the
        ' chosen subject.
        glbItemSelect = String.Format("{0}@{1}", mskcdArea.Text, mskcdTipoAcao.Text)

        funConsultaTabela("Assunto")

        If glbItemSelect <> VB6VariantMethods.Null6 OrElse glbItemSelect <> "" Then
            mskcdAssunto.Text = CStr(glbItemSelect)
        Else
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If

        supVoltaCampo(mskcdAssunto)

        If mskcdAssunto.Text <> "" Then
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo TrataErro


        If Not supValidaCampo(mskcdAssunto) Then
            Exit Sub
        End If

        If mskcdAssunto.Text <> "" Then

            If Not supCampoPreenchido(mskcdArea) Then
                mskcdArea.Clear()
                mskcdTipoAcao.Clear()
                mskcdAssunto.Clear()
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdTipoAcao) Then
                mskcdTipoAcao.Clear()
                mskcdAssunto.Clear()
                Exit Sub
            End If

            mskcdAssunto.Description = ProcuraAssunto(mskcdArea.Text, mskcdTipoAcao.Text, mskcdAssunto.Text)

        Else
            mskcdAssunto.Description = "Todos"
        End If

        ' When a parent code is blank, a subject that is still filled is cleared with a message,
        ' so a subject never stands without its parents.
        If mskcdArea.Text = "" OrElse mskcdTipoAcao.Text = "" Then
            If mskcdAssunto.Text <> "" Then
                supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", vbExclamation)
                mskcdAssunto.Clear()
                supVoltaCampo(mskcdAssunto)
                Exit Sub
            End If
        End If

        If mskcdAssunto.Text = "" Then
            Exit Sub
        End If

        ' An empty description means the subject is not registered. Unlike the area and
        ' action-type handlers, this one clears the text as well as returning focus.
        If mskcdAssunto.Description = "" Then
            supSMsgBox("Assunto não cadastrado!", vbExclamation)
            mskcdAssunto.Clear()
            supVoltaCampo(mskcdAssunto)
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' Only the area code goes into glbItemSelect as the lookup filter. The chosen type comes back
    ''' through the same variable.
    ''' </summary>
    Private Sub mskcdTipoAcao_ClickButton() Handles mskcdTipoAcao.ButtonClick

        On Error GoTo TrataErro

        If Not supCampoPreenchido(mskcdArea) Then
            mskcdArea.Clear()
            Exit Sub
        End If

        glbItemSelect = mskcdArea.Text

        funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then
            mskcdTipoAcao.Text = CStr(glbItemSelect)
            ' The TAB key press moves focus on, so mskcdTipoAcao_Leave looks up the description.
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdTipoAcao_Leave() Handles mskcdTipoAcao.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdTipoAcao) Then
            Exit Sub
        End If

        If mskcdTipoAcao.Text <> "" Then

            If Not supCampoPreenchido(mskcdArea) Then
                mskcdArea.Clear()
                mskcdTipoAcao.Clear()
                Exit Sub
            End If

            mskcdTipoAcao.Description = ProcuraTipoAcao(mskcdArea.Text, mskcdTipoAcao.Text)

            If mskcdTipoAcao.Description = "" Then
                supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdTipoAcao)
            End If

        Else
            mskcdTipoAcao.Description = "Todos"
        End If

        Exit Sub
TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The checks run in order: the start date must exist, a blank end date becomes today, then
    ''' supValidaData, IsDate6, not later than today, and not before the start date.
    ''' </summary>
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskdtFim) Then
            Exit Sub
        End If

        ' The end date cannot be checked against the range without a start date, so focus moves
        ' there instead.
        If mskdtInicio.Text = "" Or mskdtInicio.FormattedText = "00/00/0000" Then
            supVoltaCampo(mskdtInicio)
            Exit Sub
        End If

        If mskdtFim.Text = "" Then
            mskdtFim.Text = Format6(Now, "dd/MM/yyyy", 0, 0)
        End If

        If mskdtFim.Text <> "" Then
            If Not supValidaData(mskdtFim, mskdtFim) Then
                Exit Sub
            End If
        End If

        If Not IsDate6(mskdtFim.Text) Then
            supSMsgBox("Data final inválida " & mskdtFim.Text & "!", vbExclamation)
            supVoltaCampo(mskdtFim)
            Exit Sub
        End If

        ' Both dates are formatted as yyyy/MM/dd so that ordinary string comparison follows
        ' calendar order. With dd/MM strings the comparison would go by day first.
        If Format6(mskdtFim.Text, "yyyy/MM/dd", 0, 0) > Format6(Now, "yyyy/MM/dd", 0, 0) Then
            supSMsgBox("Data maior que data corrente!", vbExclamation)
            supVoltaCampo(mskdtFim)
            Exit Sub
        End If

        If Format6(mskdtFim.Text, "yyyy/MM/dd", 0, 0) < Format6(mskdtInicio.Text, "yyyy/MM/dd", 0, 0) Then
            supSMsgBox("Data final menor que data inicial " & mskdtInicio.Text & "!", vbExclamation)
            supVoltaCampo(mskdtFim)
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Each time the field gains focus, its content is replaced by the first day of the current
    ''' month, whatever it held before.
    ''' </summary>
    Private Sub mskdtInicio_Enter() Handles mskdtInicio.Enter
        On Error GoTo TrataErro
        mskdtInicio.Text = DateSerial(Year(Today), Month(Today), 1)
        Exit Sub
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The start date must be filled and not later than today. When the end date is filled, the
    ''' start must not be after it; on that conflict, focus goes to the end field rather than this
    ''' one. supValidaData runs last.
    ''' </summary>
    Private Sub mskdtInicio_Leave() Handles mskdtInicio.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskdtInicio) Then
            Exit Sub
        End If

        ' Testa se data inicial foi informada
        If mskdtInicio.Text = "" Or mskdtInicio.FormattedText = "00/00/0000" Then
            supSMsgBox("Data inicial não informada!", vbExclamation)
            supVoltaCampo(mskdtInicio)
            Exit Sub
        End If

        ' This uses the same yyyy/MM/dd string form as mskdtFim_Leave, so the string comparison
        ' follows calendar order.
        If Format6(mskdtInicio.Text, "yyyy/MM/dd", 0, 0) > Format6(Now, "yyyy/MM/dd", 0, 0) Then
            supSMsgBox("Data maior que data corrente!", vbExclamation)
            supVoltaCampo(mskdtInicio)
            Exit Sub
        End If

        If mskdtFim.Text <> "" Then
            If Format6(mskdtInicio.Text, "yyyy/MM/dd", 0, 0) > Format6(mskdtFim.Text, "yyyy/MM/dd", 0, 0) Then
                supSMsgBox("Data inicial maior que data final " & mskdtFim.Text & "!", vbExclamation)
                supVoltaCampo(mskdtFim)
                Exit Sub
            End If
        End If

        If Not supValidaData(mskdtInicio, mskdtInicio) Then
            Exit Sub
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub
End Class
