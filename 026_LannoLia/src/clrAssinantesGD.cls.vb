' Controller for a modal dialog that edits which users sign a given report. MostraJanela passes in
' the report code and a container with the current signers. Form_Load builds a clsGridData editor
' over trgAssinantes. A code typed or picked through the lookup button is checked by ValidateCell,
' which fills the read-only name, e-mail and hidden CPF columns. Grava replaces the report's
' SU_Assinante rows inside one transaction, writes every grid row back into the caller's
' container, and closes with OK. Limpa reloads the grid from that container.
Imports PrilaLio
Imports VBLibrary

Public Class clrAssinantesGD
    Inherits SUControlador
    ''' <summary>
    ''' Declared WithEvents so the ClickButton and ValidateCell handlers below receive its events;
    ''' it is created in Form_Load.
    ''' </summary>
    Private WithEvents glfGridData As clsGridData

    '#objeto Data_:suCONTFEDERAL:11.0
    Private glfDados As clsContainer 'T?Obrigatorio
    '#fimobjeto

    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' Report code, used as cdRelatorio when deleting and inserting SU_Assinante rows.
    ''' </summary>
    Private glfRelatorio As Integer
    ''' <summary>
    ''' Keeps its default value unless Grava finishes, so MostraJanela returns True only after a
    ''' successful save.
    ''' </summary>
    Private glfResultado As DialogResult

    ''' <summary>
    ''' glfDados and glfRelatorio are assigned before supAbreFormModal is called. The result is read
    ''' from glfResultado once that call returns.
    ''' </summary>
    Public Shared Function MostraJanela(parRelatorio As Integer, parDados As clsContainer) As Boolean
        Dim janela As clrAssinantesGD

        janela = supInicializaFormModal(Of frmAssinantesGD, clrAssinantesGD)()
        janela.glfDados = parDados
        janela.glfRelatorio = parRelatorio
        supAbreFormModal(janela, "", True)
        Return janela.glfResultado = DialogResult.OK
    End Function
    ''' <summary>
    ''' Used only outside the desktop environment. It turns the column at index 5 into an editable,
    ''' centred boolean checkbox list with the "Lembrar-me" header.
    ''' </summary>
    Private Sub subHabilitaCheckboxGridWeb(gridWeb As ISUGrid)
        gridWeb.Column(5).VListType = SUGridVListType.suCbxBool
        gridWeb.Column(5).VListTranslate = True
        gridWeb.Column(5).Editable = True
        gridWeb.Column(5).Field = CStr(5)
        gridWeb.Column(5).Alignment = SUGridAlignment.suAliCenter
        gridWeb.Column(5).HeaderAlign = SUGridAlignment.suAliCenter
        gridWeb.Column(5).Header = "Lembrar-me"
        ' Two list items map the stored text "True"/"False" to the checked and unchecked states.
        CType(gridWeb.Column(5).VList, List(Of SUGridVListItem)).Add(New SUGridVListItem With {
            .Data = "True",
            .Text = "checked"
        })
        CType(gridWeb.Column(5).VList, List(Of SUGridVListItem)).Add(New SUGridVListItem With {
        .Data = "False",
        .Text = "unchecked"
    })
    End Sub

    Public Sub Form_Load()
        Try
            Call supAtribuiPermissaoBotoes(Form)
            Call supTornaLabelTransparente(Form)
            Call supCentralizaForm(Form)
            ' Columns are added in this order: codigo, nome, email, cpf, lembrar.
            glfGridData = New clsGridData
            With glfGridData
                .Grid = trgAssinantes

                .Editavel = True
                .PermiteInserirRegistros = True
                .PermiteExcluirRegistros = True
                .ExcluirLinhaVaziaAoSair = True

                ' Only codigo and lembrar are editable. codigo gets a lookup button; nome, email
                ' and cpf are filled in by ValidateCell.
                Call .AdicionaColuna("codigo", enuGridColumnType.enuColLong, "Codigo")
                With .ColunaPorNome("codigo")
                    .Tamanho = 10
                    .Editavel = True
                    .ExibirBotaoConsulta = True
                End With

                Call .AdicionaColuna("nome", enuGridColumnType.enuColString, "Nome")
                With .ColunaPorNome("nome")
                    .Tamanho = 40
                    .Editavel = False
                End With

                Call .AdicionaColuna("email", enuGridColumnType.enuColString, "E-mail")
                With .ColunaPorNome("email")
                    .Tamanho = 25
                    .Editavel = False
                End With

                Call .AdicionaColuna("cpf", enuGridColumnType.enuColString, "CPF")
                With .ColunaPorNome("cpf")
                    .Tamanho = 20
                    .Editavel = False
                    ' cpf is hidden but stays in the data, so Grava copies it back to the caller's
                    ' container.
                    .Visivel = False
                End With

                Call .AdicionaColuna("lembrar", enuGridColumnType.enuColBoolean, "Lembrar-me")
                With .ColunaPorNome("lembrar")
                    .Tamanho = 12
                    .Editavel = True
                    .AlinhamentoConteudo = SUGridAlignment.suAliCenter
                    .AlinhamentoTitulo = SUGridAlignment.suAliCenter
                End With
            End With

            ' MontaGrid runs after all columns are defined.
            Call glfGridData.MontaGrid()

            If Not supAmbienteDesktop() Then Call subHabilitaCheckboxGridWeb(trgAssinantes)

            ' The first Form_Paint reads this flag.
            glfPrimeiraVez = True
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If glfPrimeiraVez Then
                ' The flag is cleared before supLimpaForm, so the form is cleared only on the
                ' first paint, even if that call fails.
                glfPrimeiraVez = False
                Call supLimpaForm(Form)
            End If
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub

    Public Sub glfGridData_ClickButton(ColumnName As String) Handles glfGridData.ClickButton
        Try
            If ColumnName = "codigo" Then
                ' These globals set up the lookup that supConsultaTabela2 shows. The chosen value
                ' comes back in glbItemSelect.
                glbConnect = glbDataBaseODBC.Connect
                glbCampo = "[cdUsuario] [nmCompletoUsuario] [dsEmail]"
                glbNomeColunas = "[Código] [Nome Completo] [E-mail]"
                glbTamanhoColunas = "10 @30 10"
                glbRetorno = "cdUsuario"
                glbSQL = "SELECT cdUsuario, nmCompletoUsuario, dsEmail FROM Usuario"
                glbSQL &= " WHERE inIntegradoGD <> 0"
                glbSQL &= " AND NOT ("
                ' Leaves out users whose expiry has passed. When nrDiasExpiracao is negative, for
                ' example -30, a user drops out once dtExpiracaoAnterior plus 30 days is on or
                ' before now. ValidateCell uses the same filter, so keep the two in step.
                glbSQL &= "   dtExpiracaoAnterior + ABS(nrDiasExpiracao) <= GETDATE()"
                glbSQL &= "   AND nrDiasExpiracao < 0"
                glbSQL &= " )"
                glbSQL &= " ORDER BY nmCompletoUsuario"
                Call supConsultaTabela2("", glbSQL, 0F, Nothing)
                ' An empty glbItemSelect means nothing was picked. After the value goes into the
                ' grid, a TAB is sent and the global is reset, so a later lookup doesn't reuse it.
                If glbItemSelect <> "" Then
                    Call supTGItemSelect(trgAssinantes)

                    Call supSendKeys("{TAB}", False)
                    glbItemSelect = VB6VariantMethods.Null6
                End If
            End If
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub

    Public Sub trgAssinantes_ButtonClick()
        Try
            ' Only the button in column 1 runs the codigo lookup; buttons in other columns do
            ' nothing.
            Select Case trgAssinantes.ColumnIndex
            Case 1
                Call glfGridData_ClickButton("codigo")
            End Select
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub
    Public Sub trgAssinantes_ClickOnPoint(row As Integer, col As Short, botao As Short, ByRef cancel As Boolean, selected As Short)
        Try
            ' The data index is set first, so Dados(col) refers to the clicked row. That field's
            ' boolean is flipped and the row redrawn.
            glfGridData.Dados.Index = row
            glfGridData.Dados(col).AsBoolean = Not glfGridData.Dados(col).AsBoolean
            glfGridData.Grid.Refresh(row)
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub
    ''' <summary>
    ''' The codigo value must be present, not already used on another row, numeric, and an enabled
    ''' user who hasn't expired. Any failure sets Cancel.
    ''' </summary>
    Public Sub glfGridData_ValidateCell(Row As Integer, Col As Short, ColumnName As String, Value As String, ByRef Cancel As Boolean) Handles glfGridData.ValidateCell
        Dim dados As clsContainer
        Dim reg As DAORecordset = Nothing

        Try
            If ColumnName = "codigo" Then
                If String.IsNullOrEmpty(Value) Then
                    Call supSMsgBox("Este campo tem conteúdo obrigatório.", 48)
                    Cancel = True

                    Exit Sub
                End If

                dados = glfGridData.Dados
                ' Locate moves the container index. A match on the same row, such as re-entering
                ' the same code, is accepted.
                If dados.Locate("codigo", Value) Then
                    If dados.Index <> Row Then
                        Call supSMsgBox("Usuário já selecionado como assinante.", 48)
                        Cancel = True

                        Exit Sub
                    End If
                End If

                ' The numeric check runs before Value is put into the SQL text.
                If Not IsNumeric(Value) Then
                    Call supSMsgBox("Usuário não encontrado ou habilitado para assinar documentos.", 48)
                    Cancel = True

                    Exit Sub
                End If

                ' If the query call returns False, the method exits without setting Cancel.
                If Not supConsultaSQL("SELECT nmCompletoUsuario, dsEmail, nrCPFCGC FROM Usuario WHERE cdUsuario = " & Value & " AND inIntegradoGD <> 0" &
                                      " AND NOT (dtExpiracaoAnterior + ABS(nrDiasExpiracao) <= GETDATE() AND nrDiasExpiracao < 0)", 512, Nothing, reg) Then Exit Sub
                If Not reg.EOF Then
                    ' Locate may have moved the index, so it goes back to Row before the fields
                    ' are written.
                    dados.Index = Row
                    dados.FieldByName("nome").AsString = reg.Fields.Item("nmCompletoUsuario").Value
                    dados.FieldByName("email").AsString = reg.Fields.Item("dsEmail").Value
                    dados.FieldByName("cpf").AsString = reg.Fields.Item("nrCPFCGC").Value
                    ' Atualiza dados da linha atual do grid:
                    glfGridData.AtualizaLinha(Row)
                Else
                    Call supSMsgBox("Usuário não encontrado ou habilitado para assinar documentos.", 48)
                    Cancel = True
                End If
            End If
        Catch ex As Exception
            Call supTrataErro(Err, "")
        Finally
            ' The Finally block closes the recordset on every path, including the Exit Sub inside
            ' the Try.
            If reg IsNot Nothing Then reg.Close()
        End Try
    End Sub

    Public Sub sbbButtonBar_Grava()
        Dim dados As clsContainer

        Try
            dados = glfGridData.Dados
            ' A single row with codigo 0 counts as an empty grid, because the blank insert row is
            ' all that is left.
            If dados.Count = 1 AndAlso dados.FieldByName("codigo").AsInteger = 0 Then
                Call supSMsgBox("Não existem assinantes selecionados.", 48)
                Call supVoltaCampo(trgAssinantes)

                Exit Sub
            End If

            ' The delete and the inserts share one transaction. Any failure rolls back, so the
            ' report keeps its previous signers.
            Call supBeginTrans()

            Try
                ' The delete uses the glfRelatorio field directly; the argument passed is that
                ' same value.
                If Not xxxApaga_SU_Assinante(glfRelatorio) Then
                    Call supRollback()

                    Exit Sub
                End If

                Call dados.MoveFirst()
                Do While Not dados.EOF
                    ' Only rows with lembrar checked are inserted into SU_Assinante.
                    If dados.FieldByName("lembrar").AsBoolean Then
                        If Not xxxInsere_SU_Assinante(glfRelatorio, dados.FieldByName("codigo").AsInteger) Then
                            Call supRollback()

                            Exit Sub
                        End If
                    End If
                    Call dados.MoveNext()
                Loop

                Call supCommitTrans()
            Catch ex As Exception
                Call supRollback()
                ' After the rollback the exception is rethrown, so the outer handler reports it.
                Throw
            End Try

            ' Every grid row goes back into the caller's container, including rows with lembrar
            ' unchecked.
            Call glfDados.LoadFromContainer(dados, "", False)

            ' Grava is disabled so the save can't run a second time before the form closes.
            sbbButtonBar.Buttons("Grava").Enabled = False

            glfResultado = DialogResult.OK

            Call supFechaForm(Form)
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            ' The grid is restored to the caller's original rows, or emptied when there were none.
            If glfDados.Count > 0 Then
                Call glfGridData.Dados.LoadFromContainer(glfDados, "", False)
            Else
                Call glfGridData.Dados.DeleteAll()
            End If

            Call glfGridData.Atualiza()

            Call supVoltaCampo(trgAssinantes)
        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try
    End Sub

    Private Function xxxApaga_SU_Assinante(parcdRelatorio As Integer) As Boolean
        ' Deletes every signer row for the report; the integer is concatenated into the SQL text.
        Return supExecutaSQL("DELETE FROM SU_Assinante WHERE cdRelatorio = " & glfRelatorio, 512, Nothing)
    End Function

    Private Function xxxInsere_SU_Assinante(parcdRelatorio As Integer, parcdUsuario As Integer) As Boolean
        ' Inserts one signer row for the report and user; both integers are concatenated into the
        ' SQL text.
        Return supExecutaSQL("INSERT INTO SU_Assinante (cdRelatorio, cdUsuario) VALUES (" & parcdRelatorio & ", " & parcdUsuario & ")", 512, Nothing)
    End Function

#Region "Generated by SU Wizard"
    Public Sub New(parform As ISUForm)
        MyBase.New(parform)
    End Sub
    Public WithEvents trgAssinantes As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar

#End Region
End Class
