' Partial code for the process form, covering the grids of other linked persons and of TJE parts
' and representatives, plus the TJE priority combo. CellValidate handlers check the typed value,
' look up the person and copy its data into the row arrays (locProcesso_PessoaOutras,
' glfTJETabParteProcesso, glfTJETabRepresentanteProcesso). Fetch handlers read those same arrays
' back to paint each cell, so a validated change shows up after the grid refreshes. The Add
' routines append one entry to the TJE arrays and load it through the business objects. The
' priority helpers rebuild the combo list and try to keep the user's current choice.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports LannoLia.modSUSQL
Imports PrilaLio
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Validates a cell of the other-persons grid before it is accepted. Value and Cancel are
    ''' ByRef, so rewriting Value changes what the cell keeps, and setting Cancel keeps the user in
    ''' the cell.
    ''' </summary>
    Private Sub trgPessoaOutras_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPessoaOutras.CellValidate

        Try
            ' When the generic field check fails, the handler leaves without touching Cancel, so
            ' the edit is not blocked here.
            If Not supValidaCampo(Me.trgPessoaOutras) Then Exit Sub


            Select Case col
                Case 1 'cödigo da pessoa vinculada
                    ' Execution-fiscal rule: rows flagged BloqueiaEdicao cannot get a different
                    ' person code. It applies only when the process is new (code not positive) or
                    ' uses the new concept.
                    If Controlador.VerificaSeProcessoEExecucaoFiscal(mskCdTipoAcao.Text, mskCdArea.Text, mskcdAssunto.Text) Then
                        If Val(mskcdProcesso.Text) <= 0 OrElse Controlador.VerificaSeProcessoUsaNovoConceito(CInt(mskcdProcesso.Text)) Then
                            ' The lock flag is read at the grid's current RowIndex, not at Row.
                            If locProcesso_PessoaOutras(trgPessoaOutras.RowIndex).BloqueiaEdicao Then
                                If locProcesso_PessoaOutras(trgPessoaOutras.RowIndex).cdPessoa <> Value Then
                                    supMsgBox("Não é possível alterar os dados dos réus de um processo de Execução Fiscal.", MsgBoxStyle.Exclamation, "")
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ''''''''''''''''''''''''''''''''''''''''''''''''
                    'Projeto Sistema Processual - CNPJ/CPF
                    ''''''''''''''''''''''''''''''''''''''''''''''''
                    If Val(Len6(Value)) > 7 Then
                        ' Longer entries go through this lookup before being accepted. The query
                        ' filters on nrCnpjCpf using the numeric value of the entry.
                        glbSQL = "Select cdPessoa, naPessoa, nrCnpjCpf from Pessoa WHERE nrCnpjCpf = " & Val(Value)
                        ' If the recordset cannot be created, the handler exits without setting
                        ' Cancel.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaCpfCpnj) Then
                            Exit Sub
                        End If
                        If Not snpPessoaCpfCpnj.EOF Then
                            ' Several persons share the same CPF/CNPJ. The lookup screen is opened
                            ' with glbItemSelect preloaded with the typed number, and the chosen
                            ' code comes back in the same global.
                            If snpPessoaCpfCpnj.RecordCount > 1 Then
                                glbItemSelect = Value
                                funConsultaTabela("Pessoa_CPFCNPJ")
                                If Not String.IsNullOrEmpty(glbItemSelect) Then
                                    locProcesso_PessoaOutras(Row).cdPessoa = CInt(glbItemSelect)
                                    ' Value is swapped from the CPF/CNPJ to the person code, so
                                    ' the duplicate checks below compare codes and the cell keeps
                                    ' the code.
                                    Value = locProcesso_PessoaOutras(Row).cdPessoa
                                    trgPessoaOutras.ColumnText(2) = funProcuranmPessoa(CStr(locProcesso_PessoaOutras(Row).cdPessoa))
                                    ' The global is cleared so that a stale selection cannot leak
                                    ' into the next lookup.
                                    glbItemSelect = Null6
                                Else
                                    ' If the lookup is abandoned, the caret goes back to the start
                                    ' of the cell and the edit is cancelled. The recordset is
                                    ' closed on this early exit as well.
                                    modRotinas.SendKeys("{HOME}", False)
                                    Cancel = True
                                    snpPessoaCpfCpnj.Close()
                                    Exit Sub
                                End If
                            Else
                                ' With exactly one match, the row, column 1 and Value all take
                                ' that person's code, and column 2 takes the name straight from
                                ' the same record.
                                locProcesso_PessoaOutras(Row).cdPessoa = CInt(snpPessoaCpfCpnj("cdPessoa").Value)
                                trgPessoaOutras.ColumnText(1) = CStr(snpPessoaCpfCpnj("cdPessoa").Value)
                                Value = CStr(snpPessoaCpfCpnj("cdPessoa").Value)
                                trgPessoaOutras.ColumnText(2) = snpPessoaCpfCpnj("naPessoa").Value
                            End If
                        Else
                            ' An unknown CPF/CNPJ is refused. Example: "12345678901" has 11
                            ' characters, so it goes through this lookup; with no row found it
                            ' lands here.
                            supSMsgBox("CPF/CNPJ não cadastrado!", 48)
                            modRotinas.SendKeys("{HOME}", False)
                            Cancel = True
                            snpPessoaCpfCpnj.Close()
                            Exit Sub
                        End If
                        snpPessoaCpfCpnj.Close()
                        '*****************************************************
                        'fim
                        '*****************************************************
                    Else
                        ' Entries of 7 characters or fewer are taken as a person code and must
                        ' resolve to a name.
                        If funProcuranmPessoa(Value) = "" Then
                            supSMsgBox("Código da pessoa não Cadastrado!", 48)
                            Cancel = True
                            Exit Sub
                        End If
                    End If
                    ' Rows are numbered from 1, as the grid rows are. A person may appear only
                    ' once among the other persons, not counting the row being edited.
                    For locContador = 1 To UBound6(locProcesso_PessoaOutras, 1)
                        If locContador <> Row Then
                            If VB.Trim(locProcesso_PessoaOutras(locContador).cdPessoa) = VB.Trim(Value) And Not locContador = Row Then
                                supSMsgBox("Código da pessoa já informado!", 48)
                                Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next
                    ' A person already listed among the clients cannot also be added here.
                    For locContador = 1 To UBound6(locProcesso_PessoaClientes, 1)
                        If VB.Trim(locProcesso_PessoaClientes(locContador).cdPessoa) = VB.Trim(Value) Then
                            supSMsgBox("Código da pessoa já informado como Cliente!", 48)
                            Cancel = True
                            Exit Sub
                        End If
                    Next

                    'CARREGA DADOS
                    locProcesso_PessoaOutras(Row).cdPessoa = CInt(Value)
                    ' The name is reloaded from the stored code, so column 2 matches whichever
                    ' path set the code.
                    trgPessoaOutras.ColumnText(2) = funProcuranmPessoa(VB.Trim(locProcesso_PessoaOutras(Row).cdPessoa))


                    ' Loads the full person record to copy birth date and CPF/CNPJ into the row.
                    glbSQL = "Select * from Pessoa where cdPessoa = " & locProcesso_PessoaOutras(Row).cdPessoa
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                        ' The mouse pointer is reset because the handler exits without going
                        ' through the Catch.
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                    'PEGA CPF/CNPJ DA PARTE
                    If Not snpPessoa.EOF Then
                        ' A database null becomes an empty birth date and a zero CPF/CNPJ, so the
                        ' row fields never hold a null.
                        If IsNull(snpPessoa("dtNascimento")) Then
                            locProcesso_PessoaOutras(Row).dtNascimento = ""
                        Else
                            locProcesso_PessoaOutras(Row).dtNascimento = snpPessoa("dtNascimento").Value
                        End If
                        If IsNull(snpPessoa("nrCnpjCpf")) Then
                            locProcesso_PessoaOutras(Row).nrCpfCnpj = 0
                        Else
                            locProcesso_PessoaOutras(Row).nrCpfCnpj = snpPessoa("nrCnpjCpf").Value
                        End If
                    End If

                    'PESSOAS DE CONTATO
                    'PEGA E-MAIL DA PARTE
                    locProcesso_PessoaOutras(Row).dsEmail = modPCPROJET.ProcuraEmailPessoa(CInt(snpPessoa("cdPessoa").Value))
                    ' The snapshot is closed only after the e-mail lookup has read cdPessoa from
                    ' it.
                    snpPessoa.Close()

                ' Column 3 holds the person-type code. A blank type is refused without any
                ' message.
                Case Is = 3
                    'Tratamento para o Tipo de Pessoa
                    'Verificando se o Tipo de Pessoa é vazio:
                    If String.IsNullOrWhiteSpace(Value) Then
                        Cancel = True
                        Exit Sub
                    End If

                    ' The execution-fiscal limits apply only to new processes or those using the
                    ' new concept.
                    If Val(mskcdProcesso.Text) <= 0 OrElse Controlador.VerificaSeProcessoUsaNovoConceito(CInt(mskcdProcesso.Text)) Then
                        'Essa verificação será feita no cadastro apenas para os processos
                        'criados a partir da tela de distribuição, pois se o processo
                        'já está cadastrado e for de Execução Fiscal, sua manutenção
                        'deve ser feita na tela de Distribuir Cobrança Judicial
                        If Controlador.VerificaSeProcessoEExecucaoFiscal(mskCdTipoAcao.Text, mskCdArea.Text, mskcdAssunto.Text) Then
                            ' Value is a string compared with a number under Option Strict Off, so
                            ' "2" matches. Type 2 cannot be given to an unlocked row, and a locked
                            ' row cannot change to any other type.
                            If Value = 2 Then
                                If locProcesso_PessoaOutras(trgPessoaOutras.RowIndex).BloqueiaEdicao = False Then
                                    supMsgBox("Não é possível incluir novos réus em um processo de Execução Fiscal.", MsgBoxStyle.Exclamation, "")
                                    Cancel = True
                                End If
                            ElseIf locProcesso_PessoaOutras(trgPessoaOutras.RowIndex).BloqueiaEdicao Then
                                supMsgBox("Não é possível alterar os dados dos réus de um processo de Execução Fiscal.", MsgBoxStyle.Exclamation, "")
                                Cancel = True
                            End If
                            ' Exits as soon as either rule has set Cancel, before the lawyer
                            ' check.
                            If Cancel Then Exit Sub
                        End If
                    End If

                    'PROJETO SISTEMA PROCESSUAL
                    If Value = "3" OrElse Value = "4" Then
                        Dim rsConsulta As DAORecordset = Nothing
                        If supConsultaSQL(String.Format("SELECT inProcurador FROM Advogado WHERE cdPessoa = {0}", locProcesso_PessoaOutras(Row).cdPessoa), 512, glbDataBaseODBC, rsConsulta) Then
                            If rsConsulta.EOF Then
                                supSMsgBox("Pessoa não pode ser vinculada como Advogado, pois não possui número de OAB!", 48)
                                Cancel = True
                            ElseIf Value = "3" AndAlso rsConsulta("inProcurador").Value = "N" Then
                                supSMsgBox("A pessoa não pode ser vinculada como Procurador, pois a mesma não está definida como Procurador na funcionalidade Pessoa.", 48)
                                Cancel = True
                            End If
                            rsConsulta.Close()
                        Else
                            ' If the query itself fails, the edit is cancelled too.
                            Cancel = True
                        End If
                    End If
                    ' Cancel may have been set by the lawyer check, so the type is stored only
                    ' when it passed.
                    If Cancel Then Exit Sub

                    ' Stores both the numeric type and its description, which the grid shows.
                    locProcesso_PessoaOutras(Row).inTipoPessoa = CShort(Value)
                    locProcesso_PessoaOutras(Row).dsTipoPessoa = modPCPROJET.ProcuraNmTipoPessoa(CShort(Value))
                ' Column 4 stores the value as typed, with no check.
                Case Is = 4
                    locProcesso_PessoaOutras(Row).inPrincipal = Value

            End Select

            ' Repaints the grid so the Fetch handlers show the updated array values.
            trgPessoaOutras.Refresh(0)

        Catch ex As Exception
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' supVerificaErro decides the outcome. When it returns 2, the whole form is cleared.
            If supVerificaErro(Err) = 2 Then supLimpaForm(Me)
        End Try
    End Sub

    ' Grade de partes - TJE
    Private Sub trgTJEParteProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgTJEParteProcesso.Fetch

        ' Errors jump to L0, where supVerificaErro chooses between retrying and clearing the form.
        On Error GoTo L0

        ' Row 0 is skipped, so Value stays untouched for it. Data rows start at index 1 of
        ' glfTJETabParteProcesso.
        If Row > 0 Then

            Select Case col

                Case 1 'Nome
                    Value = glfTJETabParteProcesso(Row).PessoaProcesso.Pessoa.naPessoa
                Case 2 'Tipo de Pessoa
                    Value = glfTJETabParteProcesso(Row).PessoaProcesso.TipoPessoa.dsTipoPessoa
                Case 3 'Assistência Judiciária
                    ' Boolean flags are shown as "Sim"/"Não", the same text that CellValidate
                    ' turns back into booleans.
                    Value = If(glfTJETabParteProcesso(Row).inAssJud, "Sim", "Não")
                Case 4 'Pensão Intima
                    Value = If(glfTJETabParteProcesso(Row).inIntPen, "Sim", "Não")
                Case 5 'Relação com a parte
                    Value = funTJENomeRelacaoParte(glfTJETabParteProcesso(Row).inRelPar)

            End Select

        End If

        Exit Sub
L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                ' Resume runs the failing statement again when supVerificaErro returns 1.
                Resume
            Case 2
                supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Turns a relationship code into its label. glfTJEAutorReu picks the Autor/Réu wording or the
    ''' Apelante/Apelado wording. Any code other than 0 to 2 leaves the result Nothing.
    ''' </summary>
    Private Function funTJENomeRelacaoParte(ByVal parinRelPar As Short) As String

        Select Case parinRelPar

            ' Code 0 maps to a single space, which ValidateCell treats as "not informed".
            Case 0 : funTJENomeRelacaoParte = " "
            Case 1 : funTJENomeRelacaoParte = If(glfTJEAutorReu, "Autor", "Apelante")
            Case 2 : funTJENomeRelacaoParte = If(glfTJEAutorReu, "Réu", "Apelado")

        End Select

    End Function

    ''' <summary>
    ''' Reverse of funTJENomeRelacaoParte: both wordings map to the same code, and any other text
    ''' gives 0. Example: "Apelado" gives 2, and 2 shows as "Réu" when glfTJEAutorReu is True.
    ''' </summary>
    Private Function funTJEVerificaRelacaoParte(ByVal parinRelPar As String) As Short

        Select Case parinRelPar
            Case "Autor", "Apelante"
                funTJEVerificaRelacaoParte = 1
            Case "Réu", "Apelado"
                funTJEVerificaRelacaoParte = 2
            Case Else
                funTJEVerificaRelacaoParte = 0
        End Select

    End Function

    ''' <summary>
    ''' The tooltip for the name column is the cell text without surrounding spaces. Other columns
    ''' get no tooltip.
    ''' </summary>
    Private Sub trgTJEParteProcesso_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgTJEParteProcesso.FetchToolTip

        Select Case col

            Case Is = 1
                Value = VB.Trim(ColumnText)

        End Select

    End Sub

    Private Sub trgTJEParteProcesso_Enter() Handles trgTJEParteProcesso.Enter
        ' Entering the parts grid brings tab 4 of tabProcesso to the front.
        DirectCast(tabProcesso, VB6SSTab).Tab = 4
    End Sub

    Private Sub trgTJEParteProcesso_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgTJEParteProcesso.CellValidate

        On Error GoTo L0

        If Row > 0 Then

            Select Case col

                Case 3 'Assistência Judiciária
                    ' Assigns the result of a comparison, so any text other than "Sim" stores
                    ' False.
                    glfTJETabParteProcesso(Row).inAssJud = Value = "Sim"
                Case 4 'Pensão Intima
                    glfTJETabParteProcesso(Row).inIntPen = Value = "Sim"
                Case 5 'Relação com a parte

                    ' A blank relationship is refused. Focus is sent back to column 5 of the same
                    ' row so the user must choose.
                    If Value = " " Then
                        supSMsgBox("A relação com a parte deve ser informada obrigatoriamente.", 48)
                        supVoltaCampo(trgTJEParteProcesso)
                        trgTJEParteProcesso.RowIndex = Row
                        trgTJEParteProcesso.ColumnIndex = 5
                        Cancel = True
                        Exit Sub
                    End If

                    ' An unchanged relationship exits early, which also skips the person-type rule
                    ' below.
                    If glfTJETabParteProcesso(Row).inRelPar = funTJEVerificaRelacaoParte(Value) Then Exit Sub

                    ' Only parts whose person type is 10 may change their relationship. Other
                    ' types are refused.
                    If glfTJETabParteProcesso(Row).PessoaProcesso.inTipoPessoa = 10 Then
                        glfTJETabParteProcesso(Row).inRelPar = funTJEVerificaRelacaoParte(Value)
                    Else
                        supSMsgBox("Esta pessoa não pode ter relação com outra parte.", 48)
                        Cancel = True
                    End If

                    ' Value is rewritten with the label of the stored code. After a refusal the
                    ' cell therefore shows the previous relationship again.
                    Value = funTJENomeRelacaoParte(glfTJETabParteProcesso(Row).inRelPar)

            End Select

        End If

        Exit Sub
L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                Resume
            Case 2
                supLimpaForm(Me)

        End Select

    End Sub

    ' Grade de representantes do processo - TJE
    Private Sub trgTJERepresProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgTJERepresProcesso.Fetch

        ' Same error handling as the parts grid.
        On Error GoTo L0

        ' Paints the representatives grid from glfTJETabRepresentanteProcesso, whose rows start at
        ' 1.
        If Row > 0 Then

            Select Case col

                Case 1 'Nome
                    Value = glfTJETabRepresentanteProcesso(Row).PessoaProcesso.Pessoa.naPessoa
                Case 2 'Tipo de Pessoa
                    Value = glfTJETabRepresentanteProcesso(Row).PessoaProcesso.TipoPessoa.dsTipoPessoa
                Case 3 'Intimação
                    Value = If(glfTJETabRepresentanteProcesso(Row).inIntimacao, "Sim", "Não")

            End Select

        End If

        Exit Sub
L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                Resume
            Case 2
                supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Same as the parts grid: trimmed name text in column 1 only.
    ''' </summary>
    Private Sub trgTJERepresProcesso_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgTJERepresProcesso.FetchToolTip

        Select Case col

            Case Is = 1
                Value = VB.Trim(ColumnText)

        End Select

    End Sub

    ''' <summary>
    ''' Appends a new part at the end of glfTJETabParteProcesso and fills it step by step. Every
    ''' later line addresses that last index, so nothing may resize the array in between.
    ''' </summary>
    Private Sub subTJEAdicionaParteProcesso(ByVal parcdProcesso As Integer, ByVal parcdPessoa As Integer, ByVal parinTipoPessoa As Short, ByVal parnaPessoa As String)

        ReDim Preserve glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1) + 1)
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)) = New ParteProcessoBLL
        ' The part is first loaded with id 0 and the three flags False.
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).subCarregaParteProcesso(0, parcdProcesso, parcdPessoa, False, False, False)

        Dim llngExistePessoa As Boolean
        ' The existence check against stored data runs only for a saved process, one with a
        ' positive code. Otherwise the flag stays False.
        If parcdProcesso > 0 Then glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).funExisteParteProcesso(llngExistePessoa)

        ' If the part was not confirmed but has a positive id, the routine stops here. The
        ' appended entry is then left without person or type data and without a relationship.
        If llngExistePessoa = False And glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).idParteProcesso > 0 Then Exit Sub

        ' The relationship is derived from the person type before the nested person data is
        ' loaded.
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).inRelPar = funTJERelacaoParte(parinTipoPessoa)

        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).PessoaProcesso.subCarregaPessoaProcesso(parcdProcesso, parcdPessoa, parinTipoPessoa, False, False)
        ' Only the person code is meaningful here; the other arguments are empty values.
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).PessoaProcesso.Pessoa.subCarregaPessoa(parcdPessoa, "", "", 0, #12/30/1899#, False)

        ' The same flag is reused by each existence call. Only the value left by
        ' funExisteTipoPessoa reaches the test below.
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).PessoaProcesso.Pessoa.funExistePessoa(llngExistePessoa)

        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).PessoaProcesso.TipoPessoa.subCarregaTipoPessoa(parinTipoPessoa, "")
        glfTJETabParteProcesso(UBound6(glfTJETabParteProcesso, 1)).PessoaProcesso.TipoPessoa.funExisteTipoPessoa(llngExistePessoa)

        If llngExistePessoa = True Then
            supSMsgBox("Ocorreu um problema ao carregar dados do TJE.", 16)
            ' When that flag is True, an error message is shown and Ctrl+F4 is sent to the active
            ' window.
            modRotinas.SendKeys("^{F4}", False)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as subTJEAdicionaParteProcesso, applied to the representatives array, with no
    ''' relationship to set.
    ''' </summary>
    Private Sub subTJEAdicionaRepresentanteProcesso(ByVal parcdProcesso As Integer, ByVal parcdPessoa As Integer, ByVal parinTipoPessoa As Short, ByVal parnaPessoa As String)

        Dim llngExistePessoa As Boolean

        ReDim Preserve glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1) + 1)

        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)) = New RepresentanteProcessoBLL
        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).subCarregaRepresentanteProcesso(0, parcdProcesso, parcdPessoa, False)

        If parcdProcesso > 0 Then glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).funExisteRepresentanteProcesso(llngExistePessoa)

        ' Stops when the representative was not confirmed but has a positive id. The appended
        ' entry stays in the array.
        If llngExistePessoa = False And glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).idRepresentanteProcesso > 0 Then Exit Sub

        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).PessoaProcesso.subCarregaPessoaProcesso(parcdProcesso, parcdPessoa, parinTipoPessoa, False, False)
        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).PessoaProcesso.Pessoa.subCarregaPessoa(parcdPessoa, "", "", 0, #12/30/1899#, False)
        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).PessoaProcesso.Pessoa.funExistePessoa(llngExistePessoa)

        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).PessoaProcesso.TipoPessoa.subCarregaTipoPessoa(parinTipoPessoa, "")
        ' As with parts, the last existence call decides whether the error below is shown.
        glfTJETabRepresentanteProcesso(UBound6(glfTJETabRepresentanteProcesso, 1)).PessoaProcesso.TipoPessoa.funExisteTipoPessoa(llngExistePessoa)

        If llngExistePessoa = True Then
            supSMsgBox("Ocorreu um problema ao carregar dados do TJE.", 16)
            modRotinas.SendKeys("^{F4}", False)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the priority list with a blank first item and selects it. Index positions 1 to 4
    ''' are relied on by subTJEAtualizaComboPrioridade.
    ''' </summary>
    Private Sub subTJEInicializaPrioridade()
        DirectCast(cmbTJEPrioridade, VB6ComboBox).Clear()

        DirectCast(cmbTJEPrioridade, VB6ComboBox).AddItem("", -1)
        DirectCast(cmbTJEPrioridade, VB6ComboBox).AddItem("Idoso", -1)
        DirectCast(cmbTJEPrioridade, VB6ComboBox).AddItem("Réu Preso", -1)
        DirectCast(cmbTJEPrioridade, VB6ComboBox).AddItem("Deficiente Físico", -1)
        DirectCast(cmbTJEPrioridade, VB6ComboBox).AddItem("Antecipação de Tutela", -1)

        DirectCast(cmbTJEPrioridade, VB6ComboBox).ListIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the priority list, drops the options that do not apply and tries to keep the
    ''' previous selection.
    ''' </summary>
    Private Sub subTJEAtualizaComboPrioridade(ByVal parinIdoso As Boolean, ByVal parinDeficiente As Boolean)

        Dim lstrPrioridadeSelecionada As String
        Dim lintQuant As Short

        ' The current text is captured before the list is rebuilt, because the rebuild resets the
        ' selection.
        lstrPrioridadeSelecionada = DirectCast(cmbTJEPrioridade, VB6ComboBox).Text

        subTJEInicializaPrioridade()

        If Not parinIdoso Then DirectCast(cmbTJEPrioridade, VB6ComboBox).RemoveItem(1)

        ' The index shifts when Idoso has already been removed. Example: removing Idoso moves
        ' Deficiente Físico from position 3 to position 2.
        If Not parinDeficiente Then DirectCast(cmbTJEPrioridade, VB6ComboBox).RemoveItem(If(parinIdoso, 3, 2))

        ' If the previous choice was just removed, the blank item at index 0 is selected instead.
        If (Not parinIdoso And lstrPrioridadeSelecionada = "Idoso") Or (Not parinDeficiente And lstrPrioridadeSelecionada = "Deficiente Físico") Then
            lintQuant = 0
        Else
            ' Otherwise the previous text is searched for, and the loop stops at the first
            ' matching position.
            For lintQuant = 0 To DirectCast(cmbTJEPrioridade, VB6ComboBox).ListCount - 1
                If DirectCast(cmbTJEPrioridade, VB6ComboBox).List(lintQuant) = lstrPrioridadeSelecionada Then Exit For
            Next

        End If

        DirectCast(cmbTJEPrioridade, VB6ComboBox).ListIndex = lintQuant

    End Sub

End Class
