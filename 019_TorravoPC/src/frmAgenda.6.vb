' Agenda grid event handlers for the form. Selecting a row shows its linked process, owner and
' description. A column 1 edit is checked for write permission in trgAgenda_ValidateCell, stored
' in locAgenda, and then written to the Agenda table by trgAgenda_ClickExt. The form-level fields
' locPermissaoNegada, locLinhaPOPUP and glbLinhaSelecionada carry state between these handlers.
Imports IXRORA.Negocio
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmAgenda
    Inherits PrilaLio.SUForm

    '****************
    'TRATAMENTO GRADE
    '****************
    Private Sub trgAgenda_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgAgenda.ClickExt
        Select Case col
            Case 1
                ' locPermissaoNegada is set by trgAgenda_ValidateCell when saving is refused, so
                ' the database update is skipped for that click.
                If Not locPermissaoNegada Then
                    'UPDATE DA TABELA AGENDA
                    If locAgenda(Row).inbaixado = 0 Then
                        glbSQL = String.Format("UPDATE Agenda SET inbaixado = 'N' WHERE cdAgenda = {0}", locAgenda(Row).cdAgenda)
                    Else
                        glbSQL = String.Format("UPDATE Agenda SET inbaixado = 'S' WHERE cdAgenda = {0}", locAgenda(Row).cdAgenda)
                    End If
                    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) Then
                        Exit Sub
                    End If
                End If
                ' The flag is cleared after the check, so a refusal blocks only the current click
                ' and not later ones.
                locPermissaoNegada = False
        End Select

        fraNovoCompromisso.Visible = False
        fraProcesso.Visible = True

        ' A cdProcesso of 0 means the entry has no process, so the process labels are blanked
        ' instead of queried.
        If locAgenda(Row).cdProcesso <> 0 Then 'PROCESSO

            glbSQL = "SELECT cdprocesso, nrDistribuicao, dtdistribuicao, cdarea, cdTipoAcao, cdAssunto, cdOrgao, cdVara"
            glbSQL &= String.Format(" FROM Processo WHERE cdProcesso = {0}", locAgenda(Row).cdProcesso)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                Exit Sub
            End If
            'MOSTRA OS DADOS DO PROCESSO 
            MostraDados() 'chama a rotina de preencher os lbl´s

            ' snpProcesso is only needed while MostraDados fills the labels, so it is closed
            ' straight afterwards.
            snpProcesso.Close()
        Else
            lbldsArea.Caption = ""
            lbldsTipo.Caption = ""
            lbldsAssunto.Caption = ""
            lblnmAutor.Caption = ""
            lblnmReu.Caption = ""
            lblDistribuicao.Caption = ""
            lblVara.Caption = ""
            lblOrgao.Caption = ""
            fraProcesso.Caption = ""
        End If

        'MOSTRA O RESPONSAVEL 
        fraResponsavel.Caption = "Responsável: " & ProcuraPessoa(locCdPessoaAgenda)

        'MOSTRA O COMPROMISSO
        lblDsCompromisso.Caption = locAgenda(Row).dsCompromisso

        ' Records the selected row for use by the rest of the form.
        glbLinhaSelecionada = Row
    End Sub

    ''' <summary>
    ''' This row is kept so the pop-up menu handler can act on the row that was clicked.
    ''' </summary>
    Private Sub trgAgenda_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgAgenda.ClickOnPoint

        'criação da variavel que armazana o Row da linha que foi clickado (point)
        locLinhaPOPUP = Row

    End Sub

    Private Sub trgAgenda_dblClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgAgenda.DblClickExt

        ' The new-appointment fields are cleared before subAlteraCompromisso loads the chosen row,
        ' and focus then moves to the date field.
        subLimpaNovoCompromisso()
        subAlteraCompromisso(Row)
        supVoltaCampo(mskdtAgenda)
    End Sub
    Private Sub trgAgenda_ExcluirLinha(ByVal Row As Integer) Handles trgAgenda.RowDelete

        ExcluiLinha()

    End Sub
    ''' <summary>
    ''' Supplies the display text for each grid cell from locAgenda(Row), one column per case.
    ''' </summary>
    Private Sub trgAgenda_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAgenda.Fetch

        On Error GoTo Trata_Erro
        Dim sNmEvento As String

        Select Case col
            Case 1
                sNmEvento = VB6Methods.Str6(locAgenda(Row).inbaixado)
                Value = Trim(sNmEvento)
            Case 2
                sNmEvento = locAgenda(Row).dtAgenda
                Value = Trim(sNmEvento)
            Case 3
                sNmEvento = locAgenda(Row).hrAgenda
                Value = Trim(sNmEvento)
            Case 4
                sNmEvento = CStr(locAgenda(Row).cdPessoa)
                Value = Trim(sNmEvento)
            Case 5
                sNmEvento = locAgenda(Row).inTipoCompromisso
                Value = Trim(sNmEvento)
            Case 6
                sNmEvento = CStr(locAgenda(Row).cdProcesso)
                Value = Trim(sNmEvento)
            Case 7
                'Se a descrição for maior que 30 caracteres, corta o texto exibido
                If VB6Methods.Len6(locAgenda(Row).dsCompromisso) > 30 Then
                    ' Line breaks are turned into spaces before cutting. For example, a
                    ' 45-character description is shown as its first 30 characters plus "...",
                    ' which is 33 characters. Descriptions of 30 characters or fewer are shown
                    ' whole, with any line breaks kept.
                    Value = Mid(Replace(locAgenda(Row).dsCompromisso, vbCrLf, " "), 1, 30) & "..."
                Else
                    Value = locAgenda(Row).dsCompromisso
                End If
        End Select
        Exit Sub
' The mouse pointer is reset first. A supVerificaErro result of 1 retries the failing statement,
' and 2 clears the form.
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Tooltips show the names for columns that hold only codes: column 4 shows the person, and
    ''' column 5 shows the appointment type.
    ''' </summary>
    Private Sub trgAgenda_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgAgenda.FetchToolTip
        Select Case col
            Case 4
                'RESPONSAVEL
                Value = ProcuraPessoa(locAgenda(Row).cdPessoa)
            Case 5
                'TIPO DO COMPROMISSO
                Value = ProcuraTipoCompromisso(locAgenda(Row).cdTipoCompromisso, locAgenda(Row).cdCompromisso)
        End Select
    End Sub

    '************
    'MENU POP-UP
    '************

    Private Sub trgAgenda_ItemMenuClick(ByVal ItemMenu As Short) Handles trgAgenda.ItemMenuClick

        Select Case ItemMenu
            Case 0  'alterar
                ' locLinhaPOPUP comes from trgAgenda_ClickOnPoint, so this edits the row under the
                ' pointer rather than the selected row.
                subAlteraCompromisso(locLinhaPOPUP)

            Case 1  'excluir

                'EXCLUI A LINHA
                ExcluiLinha()

        End Select

    End Sub

    Private Sub trgAgenda_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgAgenda.CellValidate

        On Error GoTo Trata_Erro

        Select Case col
            Case 1
                ' If saving is refused, the value is not stored and locPermissaoNegada is set, so
                ' trgAgenda_ClickExt skips the UPDATE.
                If Not supPermiteGravacao(Me, False, True) Then
                    locPermissaoNegada = True
                    Exit Sub
                End If
                ' A value that is not numeric makes CShort fail and go to Trata_Erro.
                locAgenda(Row).inbaixado = CShort(Value)
        End Select
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base class is disposed even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
