' Validates and fills the filter fields of a process record report form: area, action type and
' subject codes, an initial/final process range, and a choice between author/defendant and
' selected person types. Each Leave handler checks its code against a lookup and returns focus on
' failure. Subject depends on area and action type, and action type depends on area. Lookup
' buttons call funConsultaTabela and read the chosen value back from the shared glbItemSelect.
' Errors go through supVerificaErro: 1 resumes and 2 clears the whole form.
Imports LannoLia

Partial Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdAssunto) Then
            Exit Sub
        End If

        ' Val of an empty mask is 0, so this runs when a subject is typed with no area; if
        ' supCampoPreenchido rejects the area, the subject is cleared so no orphan code remains.
        If Val(mskCdArea.Text) = 0 And Val(mskcdAssunto.Text) > 0 Then
            If Not supCampoPreenchido(mskCdArea) Then
                mskcdAssunto.Clear()
                Exit Sub
            End If
        End If

        If Val(mskCdTipoAcao.Text) = 0 And Val(mskcdAssunto.Text) > 0 Then
            If Not supCampoPreenchido(mskCdTipoAcao) Then
                mskcdAssunto.Clear()
                Exit Sub
            End If
        End If

        ' An empty or zero subject is accepted as "no filter" and skips the lookup.
        If Val(mskcdAssunto.Text) = 0 Then
            Exit Sub
        End If

        ' The lookup takes all three codes, so the same subject number can resolve under one area
        ' and action type but not another; an empty description counts as not registered.
        mskcdAssunto.Description = Trim(ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text))

        If mskcdAssunto.Description = "" Then
            Call supSMsgBox("Assunto não cadastrado!", vbExclamation)
            Call supVoltaCampo(mskcdAssunto)
        End If

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' Code 1 re-runs the failing statement, code 2 clears the form, and any other code just
        ' ends the handler with the pointer reset.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub


    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick

        On Error GoTo Trata_Erro_

        ' The final process can only be picked once the initial process is filled.
        If Not supCampoPreenchido(mskcdProcessoInicial) Then
            Exit Sub
        End If

        funConsultaTabela("Pessoa_Processo")

        ' An empty selection means nothing was picked, so focus goes back to the field; otherwise
        ' the value is stored and a TAB moves focus on, as if the user had tabbed out.
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdProcessoFinal.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoFinal)
        End If

' The else branch above falls through to this label, so it also resets the pointer before leaving.
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro_:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                GoTo Trata_Erro_Final
            Case Else
                GoTo Trata_Erro
        End Select

Trata_Erro_Final:
        Call supLimpaForm(Me)
    End Sub


    ''' <summary>
    ''' Unlike the final-process button, this one has no prerequisite field.
    ''' </summary>
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick

        On Error GoTo Trata_Erro_

        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdProcessoInicial.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskcdProcessoInicial)
        End If

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro_:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                GoTo Trata_Erro_Final
            Case Else
                GoTo Trata_Erro
        End Select

Trata_Erro_Final:
        Call supLimpaForm(Me)
    End Sub

    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave

        If supValidaCampo(mskcdProcessoInicial) Then

            ' With no initial process, the distribution number becomes the usable filter again.
            If Val(mskcdProcessoInicial.Text) = 0 Then
                mskNrDistribuicao.Clear()
                mskNrDistribuicao.Enabled = True
                Exit Sub
            End If

            ' The final process defaults to the initial one, so a single process is the starting
            ' range.
            mskcdProcessoFinal.Text = mskcdProcessoInicial.Text
            glbSQL = "SELECT CdProcesso FROM Processo"
            ' Val turns the masked text into a number, e.g. "00123" becomes 123.
            glbSQL = glbSQL & " WHERE cdProcesso = " & Val(mskcdProcessoInicial.Text)
            ' This holds when supCreateRecordset returns True, because Not True compares equal to
            ' 0.
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)) = 0 Then
                ' EOF on this query means no process has that code.
                If snpProcesso.EOF Then
                    snpProcesso.Close()
                    supSMsgBox("Processo não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdProcessoInicial)
                    Exit Sub
                Else
                    snpProcesso.Close()
                    If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                        supSMsgBox("O processo inicial não pode ser maior que o processo final.", vbExclamation)
                        supVoltaCampo(mskcdProcessoInicial)
                        Exit Sub
                    Else
                        ' A valid process range replaces the distribution number, so that field is
                        ' emptied and locked.
                        mskNrDistribuicao.Clear()
                        mskNrDistribuicao.Enabled = False
                        Exit Sub
                    End If
                End If
            Else
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            End If
        End If
    End Sub

    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo Trata_Erro

        If Not supCampoPreenchido(mskCdArea) Then
            Exit Sub
        End If

        ' The shared variable carries the area code into funConsultaTabela, and its selection is
        ' read back from the same variable.
        glbItemSelect = mskCdArea.Text
        funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdTipoAcao.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub


    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskCdTipoAcao) Then
            Exit Sub
        End If

        ' An action type needs an area; if the area is not filled, the action type is cleared.
        If Val(mskCdArea.Text) = 0 And Val(mskCdTipoAcao.Text) > 0 Then
            If Not supCampoPreenchido(mskCdArea) Then
                mskCdTipoAcao.Clear()
                Exit Sub
            End If
        End If

        If Val(mskCdTipoAcao.Text) = 0 Then
            Exit Sub
        End If

        ' Action types are looked up per area, so both codes are passed.
        mskCdTipoAcao.Description = Trim(ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text))

        If mskCdTipoAcao.Description = "" Then
            Call supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
            Call supVoltaCampo(mskCdTipoAcao)
        End If

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub optAutorReu_Click() Handles optAutorReu.Click

        ' Author/defendant mode does not use person types, so the list is emptied and locked along
        ' with the select-all box.
        If optAutorReu.Value Then
            optPessoasSelecionadas.Value = False
            chTodos.Enabled = False
            lstTipoPessoa.Clear()
            lstTipoPessoa.Enabled = False
        End If

    End Sub


    Private Sub optPessoasSelecionadas_Click() Handles optPessoasSelecionadas.Click

        If optPessoasSelecionadas.Value Then
            optPessoasSelecionadas.Value = True
            chTodos.Enabled = True
            lstTipoPessoa.Enabled = True
            ' Clearing before refilling keeps repeated clicks from adding the same types twice.
            lstTipoPessoa.Clear()
            Call MontaListBoxTipoPessoa()
        End If

    End Sub

    ''' <summary>
    ''' Fills lstTipoPessoa in description order and stores each row's inTipoPessoa in ItemData, so
    ''' a selected entry maps back to its code; if the query fails, the list is left as it was.
    ''' </summary>
    Public Sub MontaListBoxTipoPessoa()

        Dim snpTipoPessoa As VBLibrary.DAORecordset

        glbSQL = "SELECT * FROM TipoPessoa ORDER BY dsTipoPessoa"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        While Not snpTipoPessoa.EOF
            Me.lstTipoPessoa.AddItem(snpTipoPessoa("dsTipoPessoa").Value, -1)
            ' NewIndex is the position of the item just added, so each code is attached to its own
            ' description.
            Me.lstTipoPessoa.ItemData(Me.lstTipoPessoa.NewIndex) = snpTipoPessoa("inTipoPessoa").Value
            snpTipoPessoa.MoveNext()
        End While
        snpTipoPessoa.Close()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placing the base call in Finally runs it even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
