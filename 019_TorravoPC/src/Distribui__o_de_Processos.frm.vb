' Splits a filtered set of legal processes among lawyers flagged as procurators.
' funMontaSQLArgumentoConsulta turns the filter fields and combos into a query and leaves the
' matching processes in snpProcesso. funGuiaProcessosSelecionados then copies those processes into
' locProcessosSelecionados and clears any earlier simulation and distribution data.
' cmdSimulacao_Click checks the simulation rows, assigns lawyers in one of six rotating orders,
' and fills per-lawyer counts when no percentages were typed. It then hands off to the value or
' quantity builder chosen by optOrigem, while the area and subject fields offer lookups through
' glbItemSelect and treat zero as all.
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports LannoLia
Imports VisualBasic6_Support

Partial Friend Class frmDistribuicaoProcessos
	Inherits PrilaLio.SUForm
	
''' <summary>
''' Works on locSimulacao, whose entries run from index 1 to its upper bound, the same bound used
''' for the grid's row count. Each row must already carry a lawyer code. Any row with a non-zero
''' percentage switches off automatic distribution, and then the percentages must add up to exactly
''' 100: 60 and 40 pass, but 60 and 30 (total 90) stop with a message.
''' </summary>
Private Sub cmdSimulacao_Click() Handles cmdSimulacao.Click
    On Error GoTo trata_erro

    Dim inQuantidade As Integer
    locTotalValorCausa = 0
    locContQuantProcessos = 1
    locDistribuicaoAutomatica = True

    ' Quantities and cause values are zeroed on every click so each simulation starts a fresh
    ' count, which also leaves totquantidade and totvlCausa at 0.
    For locContador = 1 To VB6ArrayMethods.UBound6(locSimulacao, 1)
        If Val(locSimulacao(locContador).cdPessoaAdvogado) = 0 Then
            supSMsgBox("Informe o Advogado!", vbExclamation)
            supVoltaCampo(trgSimulacao)
            Exit Sub
        End If
        inQuantidade = inQuantidade + val(locSimulacao(locContador).percentual)
        locSimulacao(locContador).quantidade = 0
        locSimulacao(locContador).vlCausa = 0
        locSimulacao(locContador).totquantidade = Val(locSimulacao(locContador).quantidade)
        locSimulacao(locContador).totvlCausa = Val(locSimulacao(locContador).vlCausa)
        If Val(locSimulacao(locContador).percentual) <> 0 Then locDistribuicaoAutomatica = False
    Next locContador
    trgSimulacao.Rows = VB6ArrayMethods.UBound6(locSimulacao, 1)
    trgSimulacao.Refresh(0)

    If inQuantidade <> 100 And Not locDistribuicaoAutomatica Then
        supSMsgBox("Total do percentual informado: " & inQuantidade & "!" & vbCr & vbCr & _
        "O total do percentual deve ser 100!", vbExclamation)
        supVoltaCampo(trgSimulacao)
        Exit Sub
    End If

    ' The ordering index comes from ParametroSistema only while it is still 0 in this form, so the
    ' rotation continues from the last stored value. A NULL column starts it at 1, and a missing
    ' row leaves it at 0, which adds no ORDER BY below.
    If locORDERSimulacao = 0 Then
        glbSQL = "SELECT inUltimoOrder " & _
        "FROM ParametroSistema"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If
        If Not snpParametroSistema.EOF Then
            If IsNull(snpParametroSistema!inUltimoOrder) Then
                locORDERSimulacao = 1
            Else
                locORDERSimulacao = snpParametroSistema!inUltimoOrder.Value
            End If
        End If
        snpParametroSistema.Close()
    End If

    glbSQL = "SELECT * FROM Pessoa INNER JOIN Advogado "
    glbSQL = glbSQL & "ON Pessoa.cdPessoa = Advogado.cdPessoa "
    glbSQL = glbSQL & "WHERE inProcurador = ""S"""
    ' Indexes 1 to 6 select, in turn, OAB number ascending, person code descending, name
    ' ascending, OAB number descending, person code ascending and name descending.
    If locORDERSimulacao = 1 Then
        glbSQL = glbSQL & "ORDER BY nrOAB"
    ElseIf locORDERSimulacao = 2 Then
        glbSQL = glbSQL & "ORDER BY Pessoa.cdPessoa DESC"
    ElseIf locORDERSimulacao = 3 Then
        glbSQL = glbSQL & "ORDER BY naPessoa"
    ElseIf locORDERSimulacao = 4 Then
        glbSQL = glbSQL & "ORDER BY nrOAB DESC"
    ElseIf locORDERSimulacao = 5 Then
        glbSQL = glbSQL & "ORDER BY Pessoa.cdPessoa"
    ElseIf locORDERSimulacao = 6 Then
        glbSQL = glbSQL & "ORDER BY naPessoa DESC"
    End If
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
    End If
    If Not snpAdvogado.EOF Then
        ' Rows take lawyers one-to-one from consecutive records, one record per row, so the
        ' ordering chosen above decides which lawyer ends up on which row.
        For locContador = 1 To VB6ArrayMethods.UBound6(locSimulacao, 1)
            locSimulacao(locContador).cdPessoaAdvogado = snpAdvogado!cdPessoa.Value
            If Val(locSimulacao(locContador).quantidade) > 0 Then
                locSimulacao(locContador).percentual = 100 / snpAdvogado.RecordCount
            End If
            snpAdvogado.MoveNext()
        Next locContador
        trgSimulacao.Rows = VB6ArrayMethods.UBound6(locSimulacao, 1)
        trgSimulacao.Refresh(0)
    Else
        supSMsgBox("Não existem Advogados cadastrados como Procuradores!", vbExclamation)
        cmdSimulacao.Enabled = False
        snpAdvogado.Close()
        Exit Sub
    End If
    snpAdvogado.Close()

    ' The ordering just used is stored before the index advances. The in-memory value then steps
    ' to the next ordering and wraps from 6 back to 1, so if 3 is stored, the next click uses 4.
    glbSQL = "UPDATE ParametroSistema " & _
    "SET inUltimoOrder = " & locORDERSimulacao
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Sub
    If locORDERSimulacao = 6 Then
        locORDERSimulacao = 1
    Else
        locORDERSimulacao = locORDERSimulacao + 1
    End If

    locContador = 1
    ' Automatic mode deals processes round-robin over the rows and recalculates each row's share
    ' as its count divided by all processes, times 100. With 5 processes and 2 rows, row 1
    ' receives processes 1, 3 and 5 (3, or 60%) and row 2 receives 2 and 4 (2, or 40%).
    If locDistribuicaoAutomatica Then
        For locContQuantProcessos = 1 To VB6ArrayMethods.UBound6(locProcessosParaDistribuir, 1)
            locSimulacao(locContador).quantidade = Val(locSimulacao(locContador).quantidade) + 1
            locSimulacao(locContador).percentual = Val(locSimulacao(locContador).quantidade) / VB6ArrayMethods.UBound6(locProcessosParaDistribuir, 1) * 100
            locSimulacao(locContador).totquantidade = Val(locSimulacao(locContador).quantidade)
            locContador = locContador + 1
            ' Moving past the last row wraps back to row 1 for the next process.
            If locContador = VB6ArrayMethods.UBound6(locSimulacao, 1) + 1 Then
                locContador = 1
                locTotalValorCausa = 0
            End If
        Next locContQuantProcessos
    End If

    ' locDistribuicao is sized to the number of processes, the process and procurator counters go
    ' back to 1, and the running cause total goes back to 0 before the chosen builder runs.
    ReDim locDistribuicao(VB6ArrayMethods.UBound6(locProcessosParaDistribuir, 1))
    locContQuantProcessos = 1
    locContQuantProcuradores = 1
    locTotalValorCausa = 0
    ' optOrigem(0) selects funMontaPorValor and the other option selects funMontaPorQuantidade. A
    ' False result stops here without refreshing the grid.
    If optOrigem(0).Value = True Then
        If Not funMontaPorValor() Then
            Exit Sub
        End If
    Else
        If Not funMontaPorQuantidade() Then
            Exit Sub
        End If
    End If
    ' The flag returns to True after a completed simulation; the validation loop on the next click
    ' sets it again from the percentages.
    locDistribuicaoAutomatica = True
    trgSimulacao.Rows = VB6ArrayMethods.UBound6(locSimulacao, 1)
    trgSimulacao.Refresh(0)

    Exit Sub

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Sub

''' <summary>
''' Switches the tab strip to index 2 whenever the simulation button gains focus, so the simulation
''' grid it fills is on screen.
''' </summary>
Private Sub cmdSimulacao_Enter() Handles cmdSimulacao.Enter
    Me.sstDistProcessos.Tab = 2
End Sub

''' <summary>
''' Opens the area lookup, and the chosen code comes back in glbItemSelect. An empty result leaves
''' the field unchanged and returns focus to it.
''' </summary>
Private Sub mskCdArea_ClickButton() Handles mskcdArea.ButtonClick
    On Error GoTo trata_erro

    Screen6.MousePointer = MousePointerConstants.vbHourglass
    
    funConsultaTabela("Area")

    If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
        mskcdArea.Text = glbItemSelect
    Else
        supVoltaCampo(mskcdArea)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
    End If

    ' With a code filled in, focus goes back to the field and a TAB is sent, so leaving the field
    ' runs the Leave validation for the picked value.
    If mskcdArea.Text <> "" Then
        supVoltaCampo(mskcdArea)
        SendKeys("{TAB}", False)
    End If

    Screen6.MousePointer = MousePointerConstants.vbDefault
    Exit Sub

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Sub

Private Sub mskCdArea_Leave() Handles mskcdArea.Leave
    On Error GoTo trata_erro

    'Verificar se o campo Área está preenchido com 0
    If Val(mskcdArea.Text) = 0 Then
        lblArea.Caption = "Todos"
        Exit Sub
    End If
    If Not supValidaCampo(mskcdArea) Then Exit Sub

    'Exibir a area informada
    lblArea.Caption = ProcuraArea(mskcdArea.Text)
    If lblArea.Caption = "" Then
        supSMsgBox("Área não cadastrada!", vbExclamation)
        Me.sstDistProcessos.Tab = 0
        supVoltaCampo(mskcdArea)
        Exit Sub
    End If

    Exit Sub

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Sub

''' <summary>
''' The subject lookup depends on both area and action type. They are passed to funConsultaTabela in
''' glbItemSelect joined by "@", so area 3 and type 12 give "3@12". The same variable carries the
''' selected subject back.
''' </summary>
Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick
    On Error GoTo trata_erro

    'Se a area não foi informada ou é igual a zero não pode passar adiante
    If Not supCampoPreenchido(mskcdArea) Then
        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        Exit Sub
    End If

    'Se o Tipo de Ação não foi informado ou é igual a zero não pode passar adiante
    If Not supCampoPreenchido(mskCdTipoAcao) Then Exit Sub

    VB6Methods.DoEvents6()
    Screen6.MousePointer = MousePointerConstants.vbHourglass

    glbItemSelect = mskcdArea.Text & "@" & mskCdTipoAcao.Text
    funConsultaTabela("Assunto")

    If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then
        mskcdAssunto.Text = glbItemSelect
    Else
        supVoltaCampo(mskcdAssunto)
        Exit Sub
    End If
    supVoltaCampo(mskcdAssunto)
    If mskcdAssunto.Text <> "" Then SendKeys("{TAB}", False)
    Screen6.MousePointer = MousePointerConstants.vbDefault

    Exit Sub

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Sub

''' <summary>
''' A zero or blank subject means all subjects. Otherwise the name is looked up with area, action
''' type and subject together. A subject typed without both parent fields is cleared and focus goes
''' to the area field, and a subject that is not found sends the user back to it on tab 0.
''' </summary>
Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave
    On Error GoTo trata_erro

    'Verificar se o campo Assunto está preenchido com 0
    If Val(mskcdAssunto.Text) = 0 Then
        lblAssunto.Caption = "Todos"
        Exit Sub
    End If

    If Not supValidaCampo(mskcdAssunto) Then Exit Sub

    'Exibir o assunto informado
    lblAssunto.Caption = ProcuraAssunto(mskcdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)
    If mskcdArea.Text = "" Or mskCdTipoAcao.Text = "" Then
        If mskcdAssunto.Text <> "" Then
            supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", vbExclamation)
            mskcdAssunto.Text = ""
            lblAssunto.Caption = ""
            Me.sstDistProcessos.Tab = 0
            supVoltaCampo(mskcdArea)
            Exit Sub
        End If
    End If
    If mskcdAssunto.Text <> "" And lblAssunto.Caption = "" Then
        supSMsgBox("Assunto não cadastrado!", vbExclamation)
        lblAssunto.Caption = ""
        Me.sstDistProcessos.Tab = 0

        supVoltaCampo(mskcdAssunto)
        Exit Sub
    End If

    Exit Sub

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Sub

Private Sub Form_Load()
	
	On Error GoTo ERRO_CARREGA_FORMULARIO
	
	Call subPoeHelpContexIdObjetos(Me)
	Call supTornaLabelTransparente(Me)
	Call supAtribuiPermissaoBotoes(Me)
	
	' Centers the form inside the MDI parent: a parent 9000 high and a form 5000 high give Top =
	' 4500 − 2500 = 2000.
	Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
	Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
	
    'Carrega o combo Natureza, mais o ítem em
    'branco no início
    cmbInNatureza.AddItem("", -1)
    ' The blank entry sits at index 0, so the query builder treats index 0 as no filter and maps
    ' indexes 1 and 2 to the nature codes "A" and "J".
    cmbInNatureza.AddItem("Administrativo", -1)
    cmbInNatureza.AddItem("Judicial", -1)

    'Carrega o combo Tipo de Procedimento,
    'mais o item em branco no início
    cmbTipoProcedimento.AddItem("", -1)
    ' Index order matters here: Cautelar through Rito Sumário become procedure codes 1 to 4 in the
    ' query.
    cmbTipoProcedimento.AddItem("Cautelar", -1)
    cmbTipoProcedimento.AddItem("Especial", -1)
    cmbTipoProcedimento.AddItem("Ordinário", -1)
    cmbTipoProcedimento.AddItem("Rito Sumário", -1)

    'Carrega o combo Situação, mais o item
    'em branco no início
    cmbSituacaoProcesso.AddItem("", -1)
    ' Ativo and Baixado sit at indexes 1 and 2, which the query turns into situation codes "A" and
    ' "B".
    cmbSituacaoProcesso.AddItem("Ativo", -1)
    cmbSituacaoProcesso.AddItem("Baixado", -1)

    'Apenas as colunas qtd. processos, qtd. por advogado,
    'percet. de processos e valor causa devem ser liberadas
    'para digitação
    trgDistribuicao.ColumnCellAttrs(1) = True
    trgDistribuicao.ColumnCellAttrs(2) = True
    trgDistribuicao.ColumnCellAttrs(3) = True
    trgDistribuicao.ColumnCellAttrs(4) = True

	Call Limpa_Form

	SendKeys("{TAB}", False)

	Exit Sub

ERRO_CARREGA_FORMULARIO: 
	
	Screen6.MousePointer = MousePointerConstants.vbDefault
	
	Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
		
		Case 1
			Resume

		
		Case 2
			Call supLimpaForm(Me) 'Libera o form da memória
	End Select
End Sub
    
''' <summary>
''' Builds and runs the process search and leaves the result open in snpProcesso for
''' funGuiaProcessosSelecionados. It returns True only when the recordset was created. The base rows
''' are processes whose principal party has inTipoPessoa 2, minus any process that has a party of
''' type 3.
''' </summary>
Public Function funMontaSQLArgumentoConsulta() As Boolean
    On Error GoTo trata_erro
    funMontaSQLArgumentoConsulta = False
    Screen6.MousePointer = MousePointerConstants.vbHourglass
    glbSQL = "SELECT Processo.cdProcesso, PessoaProcesso.cdPessoa, Processo.vlCausa "
    glbSQL = glbSQL & " FROM Processo "
    glbSQL = glbSQL & " LEFT JOIN PessoaProcesso "
    glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
    glbSQL = glbSQL & " WHERE PessoaProcesso.inTipoPessoa = 2"
    glbSQL = glbSQL & "   AND PessoaProcesso.inPrincipalPessoa = " & "'" & "S" & "'" & " "
    glbSQL = glbSQL & "   AND PessoaProcesso.cdProcesso NOT IN (Select cdProcesso from PessoaProcesso where inTipoPessoa = 3)"

    ' A range is applied only when both ends are filled, so one end alone adds nothing.
    ' Str(Val(...)) turns each entry into a number, and text that does not start with a number
    ' becomes 0.
    If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdprocesso " & " BETWEEN " & Str(Val(mskcdProcessoInicial.Text)) & " AND " & Str(Val(mskcdProcessoFinal.Text))
    End If

    If mskvlCausaInicial.Text <> "" And mskvlCausaFinal.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.vlCausa" & " BETWEEN " & Str(Val(mskvlCausaInicial.Text)) & " AND " & Str(Val(mskvlCausaFinal.Text))
    End If

    If mskcdArea.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdArea = " & Str(Val(mskcdArea.Text))
    End If

    If mskCdTipoAcao.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdTipoAcao = " & Str(Val(mskCdTipoAcao.Text))
    End If

    If mskcdAssunto.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdAssunto = " & Str(Val(mskcdAssunto.Text))
    End If

    If mskcdOrgao.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdOrgao = " & Str(Val(mskcdOrgao.Text))
    End If

    If mskcdVara.Text <> "" Then
        glbSQL = glbSQL & " AND Processo.cdVara = " & Str(Val(mskcdVara.Text))
    End If
    ' For these three combos, ListIndex 0 (the blank item) or -1 (nothing selected) adds no
    ' condition.
    If cmbInNatureza.ListIndex = 1 Then
        glbSQL = glbSQL & " and Processo.inNatureza = " & Chr(34) & "A" & Chr(34)
    ElseIf cmbInNatureza.ListIndex = 2 Then
        glbSQL = glbSQL & " and Processo.inNatureza = " & Chr(34) & "J" & Chr(34)
    End If
    If cmbTipoProcedimento.ListIndex = 1 Then
        glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 1
    ElseIf cmbTipoProcedimento.ListIndex = 2 Then
        glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 2
    ElseIf cmbTipoProcedimento.ListIndex = 3 Then
        glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 3
    ElseIf cmbTipoProcedimento.ListIndex = 4 Then
        glbSQL = glbSQL & " and Processo.inTipoProcedimento = " & 4
    End If
    If cmbSituacaoProcesso.ListIndex = 1 Then
        glbSQL = glbSQL & " and Processo.inSituacaoProcesso = " & Chr(34) & "A" & Chr(34)
    ElseIf cmbSituacaoProcesso.ListIndex = 2 Then
        glbSQL = glbSQL & " and Processo.inSituacaoProcesso = " & Chr(34) & "B" & Chr(34)
    End If

    ' Largest cause values come first, and the selected-process array keeps this order.
    glbSQL = glbSQL & " ORDER BY Processo.vlcausa DESC"

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
        Exit Function
    End If

    Screen6.MousePointer = MousePointerConstants.vbDefault

    funMontaSQLArgumentoConsulta = True
    Exit Function

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Function
    
''' <summary>
''' Clears any earlier simulation and distribution arrays and their grids before loading a new
''' selection. It then copies every row of snpProcesso into locProcessosSelecionados from index 1,
''' so the array's upper bound equals the record count. It returns False, with a message and a
''' cleared button bar, when the search found nothing.
''' </summary>
Private Function funGuiaProcessosSelecionados() As Boolean
    On Error GoTo trata_erro
    funGuiaProcessosSelecionados = False
    ReDim locSimulacao(0)
    trgSimulacao.Rows = 0
    trgSimulacao.Refresh(0)

    ReDim locDistribuicao(0)
    trgDistribuicao.Rows = 0
    trgDistribuicao.Refresh(0)

    cmdMarcador.Caption = "&Marcar todos os processos"

    If Not snpProcesso.EOF Then
        ' The array is sized from RecordCount, and the loop reads exactly that many records,
        ' moving to the next one after each copy.
        ReDim locProcessosSelecionados(snpProcesso.RecordCount)
        locTotaisProcessos = snpProcesso.RecordCount
        For locContador = 1 To VB6ArrayMethods.UBound6(locProcessosSelecionados, 1)
            locProcessosSelecionados(locContador).cdProcesso = snpProcesso!cdProcesso.Value
            locProcessosSelecionados(locContador).cdPessoaReu = snpProcesso!cdPessoa.Value
            locProcessosSelecionados(locContador).vlCausa = snpProcesso!vlCausa.Value
            snpProcesso.MoveNext()
        Next locContador
        trgProcessosSelecionados.Rows = VB6ArrayMethods.UBound6(locProcessosSelecionados, 1)
        trgProcessosSelecionados.Refresh(0)
    Else
        trgProcessosSelecionados.Refresh(0)
        supSMsgBox("Não existem processos a serem gerados!", vbExclamation)
        sbbButtonBar_Limpa()
        Exit Function
    End If

    snpProcesso.Close()

    funGuiaProcessosSelecionados = True

    Exit Function

trata_erro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err) 'Aqui trata o erro de acordo com o valor retornado
        Case 1
            Resume
        Case 2
            supLimpaForm(Me) 'Libera o form da memória
    End Select
End Function
End Class
