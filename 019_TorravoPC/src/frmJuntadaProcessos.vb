' Edits, for one principal legal process, the list of processes joined to it as "Anexação" or
' "Apensação", kept in table ProcessosJuntados. Leaving the process field resolves the typed text
' to one process code, fills the header labels and loads the existing joins into the 1-based array
' glfMtzProcessosJuntados. The virtual grid shows that array through Fetch and writes back through
' ValidateCell, while row insert and delete resize it so the grid's row count equals UBound. Grava
' validates every row and, in one transaction, deletes all joins of the principal and inserts the
' array's rows again; Exclui deletes them all. snfProcesso is shared by the field lookup, the grid
' button and cell validation, each reopening it for its own query.
Imports PrilaLio
Imports LannoLia
Imports VBRUN = VBLibrary.VBRUN
Imports VBLibrary

Partial Class frmJuntadaProcessos
    Inherits PrilaLio.SUForm


#Region "Estruturas"

    ''' <summary>
    ''' One element per grid row, its four strings matching grid columns 1 to 4 as Fetch returns
    ''' them; DsTipoJuntada holds the display text "Anexação" or "Apensação", not the stored code.
    ''' </summary>
    Friend Structure TpProcessosJuntados

        Dim DsTipoJuntada As String  '  Tipo de Juntada
        Dim DtJuntada As String      '  Data de Juntada
        Dim CdProcJuntado As String   '  Número do Processo
        Dim NrDistrProcJuntado As String  '  Número de Distribuição

    End Structure

#End Region

#Region "Variáveis"

    ''' <summary>
    ''' Set in Form_Load and cleared on the first Form_Paint, so supLimpaForm runs once when the
    ''' form is first drawn.
    ''' </summary>
    Dim glfprimeiraVez As Boolean
    ''' <summary>
    ''' Recordset of process rows from the latest lookup; the field lookup, grid button and cell
    ''' validation each reopen it for their own query.
    ''' </summary>
    Dim snfProcesso As VBLibrary.DAORecordset
    Dim snfProcessosJuntados As VBLibrary.DAORecordset
    ''' <summary>
    ''' True only when the principal had no join rows on load; Grava logs "INC" then and "ALT"
    ''' otherwise.
    ''' </summary>
    Dim glfInclusao As Boolean
    ''' <summary>
    ''' Element 0 is unused; rows live in 1..UBound, and the grid's Rows is set to UBound after each
    ''' resize so grid row N maps to element N.
    ''' </summary>
    Dim glfMtzProcessosJuntados() As TpProcessosJuntados
    ''' <summary>
    ''' Loop counter shared by Grava, ValidateCell and row delete; each loop resets it, so no value
    ''' carries from one to another.
    ''' </summary>
    Dim glfContador As Integer
    ''' <summary>
    ''' Phase code of the principal, set by SubCarregaLabels (0 when the phase is null) and compared
    ''' by funConsisteProcesso for annexations.
    ''' </summary>
    Dim LocCdFaseProcessoPrinc As Integer
    ''' <summary>
    ''' Loaded in Limpa; the value "SP" selects the "Distribuicao_Processo" lookup instead of
    ''' "Processo_Distribuicao" when a typed value matches more than one process.
    ''' </summary>
    Dim locSGUFMunicipio As String

#End Region

    ''' <summary>
    ''' RowDelete is wired here with AddHandler, while the other grid events use Handles clauses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler trgProcessosJuntados.RowDelete, AddressOf trgProcessosJuntados_ExcluirLinha
    End Sub

#Region "Métodos"

    ''' <summary>
    ''' Fills the principal's labels (index 1) from the current row of snfProcesso, so it must run
    ''' while that recordset is open, before the caller closes it. Type of action needs area and
    ''' type non-null, and subject needs all three codes, because they are looked up by their parent
    ''' codes. It also records the phase that the annexation check compares against.
    ''' </summary>
    Private Sub SubCarregaLabels()

        subLimpaLabels(1)

        If Not IsNull(snfProcesso("nrDistribuicao")) Then
            lblNrDistribuicao(1).Caption = snfProcesso("nrDistribuicao").Value
        End If

        ' Reset first so a process without a phase leaves 0 rather than the previous process's
        ' phase.
        LocCdFaseProcessoPrinc = 0

        If Not IsNull(snfProcesso("cdfase")) Then
            lblFase(1).Caption = ProcuraFase(Val(snfProcesso("cdfase").Value))
            LocCdFaseProcessoPrinc = Val(snfProcesso("cdfase").Value)
        End If

        If Not IsNull(snfProcesso("cdarea")) Then
            lblArea(1).Caption = ProcuraArea(Val(snfProcesso("cdarea").Value))
        End If

        If Not IsNull(snfProcesso("cdarea")) And Not IsNull(snfProcesso("cdtipoacao")) Then
            lblTipoAcao(1).Caption = ProcuraTipoAcao(Val(snfProcesso("cdarea").Value), Val(snfProcesso("cdtipoacao").Value))
        End If

        If Not IsNull(snfProcesso("cdarea")) And Not IsNull(snfProcesso("cdtipoacao")) And Not IsNull(snfProcesso("cdassunto")) Then
            lblAssunto(1).Caption = ProcuraAssunto(Val(snfProcesso("cdarea").Value), Val(snfProcesso("cdtipoacao").Value), Val(snfProcesso("cdassunto").Value))
        End If

        ' Author and defendant are looked up by the field text; the caller sets the field to the
        ' numeric code just before, so a typed distribution number is not what gets passed.
        lblAutor(1).Caption = FunRetornaAutorReu(mskCdProcesso.Text, "AUTOR")
        lblReu(1).Caption = FunRetornaAutorReu(mskCdProcesso.Text, "REU")

    End Sub

    ''' <summary>
    ''' Fills the detail labels (index 3) for a grid row's joined process in one query; the LEFT
    ''' JOINs keep the process row when a description is missing, and COALESCE turns those gaps into
    ''' empty captions. Type of action and subject join on their composite keys (area + type, and
    ''' area + type + subject). When no process matches, the labels stay cleared.
    ''' </summary>
    Private Sub SubCarregaLabelsGrade(ByVal parcdProcesso As String)

        Dim rdsProcesso As VBLibrary.DAORecordset

        On Error GoTo Erro

        subLimpaLabels(3)

        If supCreateRecordset("SELECT COALESCE(Processo.NrDistribuicao, '') AS NrDistribuicao," & _
                              " COALESCE(Fase.DsFase, '') AS DsFase," & _
                              " COALESCE(Area.DsArea, '') AS DsArea," & _
                              " COALESCE(TipoAcao.DsTipoAcao, '') AS DsTipoAcao," & _
                              " COALESCE(Assunto.DsAssunto, '') AS DsAssunto" & _
                              " FROM Processo" & _
                              " LEFT JOIN Fase ON Processo.CdFase = Fase.CdFase" & _
                              " LEFT JOIN Area ON Processo.CdArea = Area.cdArea" & _
                              " LEFT JOIN TipoAcao ON Processo.CdArea = TipoAcao.CdArea" & _
                              "   AND Processo.CdTipoAcao = TipoAcao.CdTipoAcao" & _
                              " LEFT JOIN Assunto ON Processo.CdArea = Assunto.CdArea" & _
                              "   AND Processo.CdTipoAcao = Assunto.CdTipoAcao" & _
                              "   AND Processo.cdAssunto = Assunto.cdAssunto" & _
                              " WHERE Processo.CdProcesso = " & Val(parcdProcesso), _
                              0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rdsProcesso) Then

            If Not rdsProcesso.EOF Then

                lblFase(3).Caption = rdsProcesso("dsFase").Value
                lblArea(3).Caption = rdsProcesso("dsArea").Value
                lblTipoAcao(3).Caption = rdsProcesso("dsTipoAcao").Value
                lblAssunto(3).Caption = rdsProcesso("dsAssunto").Value
                lblAutor(3).Caption = FunRetornaAutorReu(parcdProcesso, "AUTOR")
                lblReu(3).Caption = FunRetornaAutorReu(parcdProcesso, "REU")

            End If

            ' Closed before the early Exit Sub; reaching Erro means either a runtime error or
            ' supCreateRecordset returning False.
            rdsProcesso.Close()

            Exit Sub
        End If

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)


    End Sub

    ''' <summary>
    ''' Index 1 is the principal's label set and index 3 the grid row's; the distribution-number
    ''' label is cleared only for index 1.
    ''' </summary>
    Private Sub subLimpaLabels(ByVal parIndex As Short)

        If parIndex = 1 Then
            lblNrDistribuicao(parIndex).Caption = ""
        End If

        lblFase(parIndex).Caption = ""
        lblArea(parIndex).Caption = ""
        lblTipoAcao(parIndex).Caption = ""
        lblAssunto(parIndex).Caption = ""
        lblAutor(parIndex).Caption = ""
        lblReu(parIndex).Caption = ""

    End Sub

    ''' <summary>
    ''' The code reads the lookup's choice from glbItemSelect; a non-empty choice goes into the
    ''' field and a TAB moves focus on, which raises Leave and runs the full validation there. An
    ''' empty choice returns focus to the field.
    ''' </summary>
    Private Sub mskcdProcesso_ClickButton() Handles mskCdProcesso.ButtonClick

        On Error GoTo Erro

        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then
            mskCdProcesso.Text = CType(glbItemSelect, String)
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskCdProcesso)
        End If
        Exit Sub
Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Resolves the typed text to one process and rejects it when unknown, in situation "B" or
    ''' refused by FunVerificaJuntadaProcessos; then loads its existing joins into the array and
    ''' grid. No join rows means a new set (glfInclusao True, empty grid); otherwise each row is
    ''' converted for display and Exclui is enabled.
    ''' </summary>
    Private Sub mskcdProcesso_Leave() Handles mskCdProcesso.Leave

        Dim LocIntCdProcesso As Integer

        On Error GoTo Erro

        If supValidaCampo(mskCdProcesso) Then

            If supCampoPreenchido(mskCdProcesso) Then

                ' Cleared here and set again only when no joins exist, so a principal that already
                ' has joins saves as "ALT".
                glfInclusao = False

                ' Passing 0 makes the query search by the typed text instead of by a known code.
                If Not mskcdProcesso_LostFocus_SQLProcesso(LocIntCdProcesso) Then Exit Sub

                If snfProcesso.EOF Then

                    snfProcesso.Close()

                    supSMsgBox("Processo não cadastrado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    supVoltaCampo(mskCdProcesso)

                    Exit Sub
                End If

                LocIntCdProcesso = snfProcesso("cdProcesso").Value

                ' More than one row means the text matched several processes, so the user picks
                ' one. Example: text "1234" can match cdProcesso 1234 and also a process whose
                ' nrDistribuicao is "1234".
                If snfProcesso.RecordCount > 1 Then

                    ' The lookup is seeded with the code when the text could be a code (numeric,
                    ' at most 7 characters) and with the raw text otherwise, the same rule the
                    ' query used.
                    If IsNumeric6(mskCdProcesso.Text) And Len6(mskCdProcesso.Text) <= 7 Then
                        glbItemSelect = LocIntCdProcesso
                    Else
                        glbItemSelect = mskCdProcesso.Text
                    End If

                    If locSGUFMunicipio = "SP" Then
                        funConsultaTabela("Distribuicao_Processo")
                    Else
                        funConsultaTabela("Processo_Distribuicao")
                    End If

                    If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then
                        ' Re-queried by the chosen code so snfProcesso holds exactly that process
                        ' when SubCarregaLabels reads it.
                        LocIntCdProcesso = CInt(Val(CType(glbItemSelect, String)))
                        snfProcesso.Close()
                        Call mskcdProcesso_LostFocus_SQLProcesso(LocIntCdProcesso)
                    Else
                        snfProcesso.Close()
                        supVoltaCampo(mskCdProcesso)

                        Exit Sub
                    End If
                Else
                    LocIntCdProcesso = Val(snfProcesso("cdProcesso").Value)
                End If

                ' A situation of "B" blocks the process from being a principal.
                If FunRetornaSituacaoProcesso(LocIntCdProcesso) = "B" Then

                    snfProcesso.Close()

                    supSMsgBox("Processo Baixado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    supVoltaCampo(mskCdProcesso)

                    Exit Sub
                End If

                If Not FunVerificaJuntadaProcessos(LocIntCdProcesso) Then

                    snfProcesso.Close()

                    supVoltaCampo(mskCdProcesso)

                    Exit Sub
                End If

                ' Saving is enabled only once the principal has passed every check; the permission
                ' call decides the final state.
                sbbButtonBar.ButtonEnabled("Grava") = supPermiteGravacao(Me, False, False)

                ' Existing joins are read with the resolved code, not the typed text, so a
                ' distribution number typed in the field still finds them.
                glbSQL = "SELECT * FROM ProcessosJuntados WHERE cdProcessoPrincipal = " & Val(LocIntCdProcesso)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snfProcessosJuntados) Then Exit Sub

                If snfProcessosJuntados.EOF Then

                    glfInclusao = True

                    ' The field is overwritten with the code so that Grava, Exclui and the author
                    ' and defendant lookups all work from the numeric code.
                    mskCdProcesso.Text = LocIntCdProcesso

                    SubCarregaLabels()

                    snfProcesso.Close()
                    snfProcessosJuntados.Close()

                    ' Element 0 only, so the grid starts with zero rows; rows are added through
                    ' the grid's insert event.
                    ReDim glfMtzProcessosJuntados(0)

                    trgProcessosJuntados.Rows = VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)
                    trgProcessosJuntados.Refresh(0)

                    trgProcessosJuntados.RowIndex = 1
                    trgProcessosJuntados.SetFocus()

                Else

                    mskCdProcesso.Text = LocIntCdProcesso

                    SubCarregaLabels()

                    ' Deletion is offered only when joins exist, since Exclui removes exactly
                    ' those rows.
                    sbbButtonBar.ButtonEnabled("Exclui") = supPermiteExclusao(Me, False, False)

                    ReDim glfMtzProcessosJuntados(0)

                    Do While Not snfProcessosJuntados.EOF

                        ' Grows by one before filling, so the new element is always at UBound;
                        ' after two records UBound is 2 and elements 1 and 2 are filled.
                        ReDim Preserve glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1) + 1)

                        ' Any idTipoJuntada other than "AN" is shown as "Apensação"; Grava maps
                        ' "Anexação" back to "AN" and anything else to "AP".
                        If snfProcessosJuntados("idTipoJuntada").Value = "AN" Then
                            glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).DsTipoJuntada = "Anexação"
                        Else
                            glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).DsTipoJuntada = "Apensação"
                        End If

                        ' Shown as DD/MM/YYYY, the same text form ValidateCell checks and Grava
                        ' passes to supRetornaDataSQL.
                        glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).DtJuntada = Format6(snfProcessosJuntados("DtJuntada").Value, "DD/MM/YYYY", 0, 0)
                        glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).CdProcJuntado = snfProcessosJuntados("CdProcessoJuntado").Value

                        ' The distribution number is looked up per joined code for column 4; it is
                        ' for display only and Grava never writes it.
                        glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).NrDistrProcJuntado = funProcuraNrDistribuicao(glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)).CdProcJuntado)

                        snfProcessosJuntados.MoveNext()

                    Loop

                    ' Row count equals UBound, so element 0 never shows and grid row N maps to
                    ' element N.
                    trgProcessosJuntados.Rows = VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

                    trgProcessosJuntados.Refresh(0)

                    trgProcessosJuntados.RowIndex = 1
                    trgProcessosJuntados.SetFocus()

                    snfProcesso.Close()
                    snfProcessosJuntados.Close()

                End If

            End If
        End If

        Exit Sub
Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Opens snfProcesso with the columns SubCarregaLabels needs and returns True once it is open,
    ''' leaving the caller to close it. With a code of 0 the typed text is matched against both
    ''' cdProcesso and nrDistribuicao; otherwise only the given code is used. Example: "1234567" (7
    ''' digits) searches cdProcesso = 1234567 OR the distribution number, while "12345678" searches
    ''' only nrDistribuicao.
    ''' </summary>
    Private Function mskcdProcesso_LostFocus_SQLProcesso(ByVal parcdProcesso As Integer) As Boolean

        mskcdProcesso_LostFocus_SQLProcesso = False

        glbSQL = "Select Processo.CdProcesso, Processo.NrDistribuicao, Processo.CdFase,"

        glbSQL = glbSQL & " Processo.CdArea, Processo.CdTipoAcao, Processo.CdAssunto"

        glbSQL = glbSQL & " FROM Processo WHERE "

        If parcdProcesso = 0 Then

            If IsNumeric6(mskCdProcesso.Text) And Len6(mskCdProcesso.Text) <= 7 Then
                glbSQL = glbSQL & " Processo.cdProcesso = " & Val(mskCdProcesso.Text) & " OR "
            End If

            ' The text passes through supDuplicaAspas before being wrapped in double quotes as a
            ' literal.
            glbSQL = glbSQL & " Processo.nrDistribuicao = """ & supDuplicaAspas(mskCdProcesso.Text) & """"

        Else
            glbSQL = glbSQL & " Processo.cdProcesso = " & parcdProcesso
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snfProcesso) Then Exit Function

        mskcdProcesso_LostFocus_SQLProcesso = True

    End Function

#End Region

#Region "Tratamento de Botões da Barra de Botões"

    ''' <summary>
    ''' Removes every join of the principal after the permission, confirmation and authorization
    ''' checks, inside one transaction with the audit log, so a failed delete or log entry rolls
    ''' back and the joins stay as they were.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo Erro

        If Not supPermiteExclusao(Me, False, True) Then
            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then

            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then

            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        supBeginTrans()

        ' Uses the field's numeric value, which Leave set to the process code.
        glbSQL = "DELETE FROM ProcessosJuntados WHERE CdProcessoPrincipal = " & Val(mskCdProcesso.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            supRollback()

            Exit Sub
        End If

        If Not supLogAtualizacao(mdiPrincipal.mnuJuntadaProcessos, "EXC JUNTADA - CdProcesso: " & mskCdProcesso.Text) Then

            supRollback()

            Exit Sub
        End If

        supCommitTrans()

        supLimpaForm(Me)

        Exit Sub
Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other result just leaves the handler.
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Validates every grid row, then rewrites the principal's joins as a whole: one DELETE of all
    ''' its rows, one INSERT per row and the audit log, all in one transaction. Any failed statement
    ''' rolls back, leaving the previous joins intact, and the form is cleared only after commit.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim LocStrSQL As String

        On Error GoTo Erro

        Me.sbbButtonBar.Focus()

        If Not supPermiteGravacao(Me, False, True) Then
            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdProcesso) Then Exit Sub

        'se existe somente uma linha na grade, deve estar preenchida

        If trgProcessosJuntados.Rows = 1 Then

            ' A lone row counts as empty only when both code and date are blank; a row with type
            ' and date but no code passes here and is caught by the code check in the loop below.
            If Val(glfMtzProcessosJuntados(1).CdProcJuntado) = 0 And glfMtzProcessosJuntados(1).DtJuntada = "" Then
                supSMsgBox("Deve-se informar pelo menos um processo para se juntar ao principal.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub
            End If

        End If

        ' Checks run row by row in column order (type, date, code, not the principal, not
        ' repeated, annexation rules); the first failure puts the cursor on the offending cell and
        ' stops the save.
        For Me.glfContador = 1 To VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

            If glfMtzProcessosJuntados(glfContador).DsTipoJuntada = "" Then

                supSMsgBox("Informe o tipo de juntada.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                trgProcessosJuntados.RowIndex = glfContador
                trgProcessosJuntados.ColumnIndex = 1
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub

            End If

            If glfMtzProcessosJuntados(glfContador).DtJuntada = "" Then

                supSMsgBox("Informe a data de juntada.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                trgProcessosJuntados.RowIndex = glfContador
                trgProcessosJuntados.ColumnIndex = 2
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub

            End If

            If Val(glfMtzProcessosJuntados(glfContador).CdProcJuntado) = 0 Then

                supSMsgBox("Informe o número do processo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                trgProcessosJuntados.RowIndex = glfContador
                trgProcessosJuntados.ColumnIndex = 3
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub

            End If

            If Val(glfMtzProcessosJuntados(glfContador).CdProcJuntado) = Val(mskCdProcesso.Text) Then

                supSMsgBox("O processo juntado não pode ser igual ao processo principal.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                trgProcessosJuntados.RowIndex = glfContador
                trgProcessosJuntados.ColumnIndex = 3
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub

            End If

            ' Every row is compared with every other by exact text; the outer loop reaches the
            ' earlier row first, so if rows 2 and 5 hold the same code the cursor goes to row 2.
            For intIndice As Integer = 1 To VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

                If Me.glfContador <> intIndice Then
                    If glfMtzProcessosJuntados(intIndice).CdProcJuntado = glfMtzProcessosJuntados(glfContador).CdProcJuntado Then
                        supSMsgBox("Processo já informado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        trgProcessosJuntados.RowIndex = glfContador
                        trgProcessosJuntados.ColumnIndex = 3
                        supVoltaCampo(trgProcessosJuntados)
                        Exit Sub
                    End If
                End If
            Next

            'consiste se tipo de juntada for para anexação

            If Not funConsisteProcesso(Me.glfContador) Then
                ' funConsisteProcesso has already shown its own message, so only the cursor is
                ' moved here.
                trgProcessosJuntados.RowIndex = glfContador
                trgProcessosJuntados.ColumnIndex = 3
                supVoltaCampo(trgProcessosJuntados)
                Exit Sub

            End If

        Next

        ' Authorization is checked only once every row has passed validation.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        supBeginTrans()

        ' Deleting first lets rows removed from the grid disappear and keeps a re-save from
        ' duplicating rows.
        glbSQL = "DELETE FROM ProcessosJuntados WHERE CdProcessoPrincipal = " & Val(mskCdProcesso.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            supRollback()
            Exit Sub
        End If

        For Me.glfContador = 1 To VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

            ' Rows with code 0 are skipped; the validation loop above already rejects them.
            If Val(glfMtzProcessosJuntados(glfContador).CdProcJuntado) > 0 Then

                If glfMtzProcessosJuntados(glfContador).DsTipoJuntada = "Anexação" Then
                    LocStrSQL = "AN"
                Else
                    LocStrSQL = "AP"
                End If

                glbSQL = "INSERT INTO ProcessosJuntados "

                glbSQL = glbSQL & "(CdProcessoPrincipal, "

                glbSQL = glbSQL & "CdProcessoJuntado, "

                glbSQL = glbSQL & "idTipoJuntada, "

                glbSQL = glbSQL & "dtJuntada) "

                glbSQL = glbSQL & "VALUES ("

                glbSQL = glbSQL & Val(mskCdProcesso.Text) & ", "

                glbSQL = glbSQL & glfMtzProcessosJuntados(glfContador).CdProcJuntado & ", "

                glbSQL = glbSQL & "'" & LocStrSQL & "', "

                ' The date text passes through supRetornaDataSQL to build the inserted value.
                glbSQL = glbSQL & supRetornaDataSQL(CType(glfMtzProcessosJuntados(glfContador).DtJuntada, String)) & ") "


                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                    supRollback()

                    Exit Sub
                End If

            End If

        Next

        ' The log entry is part of the same transaction, so a failed log rolls back the whole
        ' rewrite.
        If Not supLogAtualizacao(mdiPrincipal.mnuJuntadaProcessos, (If(glfInclusao, "INC", "ALT") & " JUNTADA - CdProcesso: " & mskCdProcesso.Text)) Then

            supRollback()
            Exit Sub
        End If

        supCommitTrans()

        supLimpaForm(Me)

        Exit Sub
Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Resets the form to its empty state: phase, buttons, field, both label sets, and the array
    ''' with zero grid rows. It also reloads locSGUFMunicipio from ProcuraUFMunicipioPadrao, the
    ''' only place that field is set.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Erro

        LocCdFaseProcessoPrinc = 0

        ' Both stay off until Leave accepts a principal.
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        mskCdProcesso.Clear()

        subLimpaLabels(1)

        ReDim glfMtzProcessosJuntados(0)

        trgProcessosJuntados.Rows = 0

        trgProcessosJuntados.Refresh(0)

        subLimpaLabels(3)

        locSGUFMunicipio = ProcuraUFMunicipioPadrao()

        supVoltaCampo(mskCdProcesso)

        Exit Sub
Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "Outros"

    ''' <summary>
    ''' Checks row parLinha against the annexation rules and returns True when it may be saved; any
    ''' type other than "Anexação" passes at once. For an annexation the joined process must not be
    ''' in situation "B", must be in the principal's phase, must not itself be principal of an
    ''' annexation, and must not be annexed to a different principal. Each failure shows its own
    ''' message and returns False.
    ''' </summary>
    Private Function funConsisteProcesso(ByVal parLinha As Integer) As Boolean

        Dim LocStrSQL As String

        LocStrSQL = ""

        funConsisteProcesso = False

        If glfMtzProcessosJuntados(parLinha).DsTipoJuntada = "Anexação" Then

            If FunRetornaSituacaoProcesso(glfMtzProcessosJuntados(parLinha).CdProcJuntado) = "B" Then

                supSMsgBox("Processo Baixado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Function
            End If

            ' Compared with LocCdFaseProcessoPrinc from SubCarregaLabels; a principal in phase 3
            ' with a joined process in phase 5 is rejected.
            If Val(FunRetornaFaseProcesso(glfMtzProcessosJuntados(parLinha).CdProcJuntado)) <> LocCdFaseProcessoPrinc Then

                supSMsgBox("O processo anexado deverá encontrar-se na mesma fase do processo principal.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Function
            End If


            LocStrSQL = "Select CdProcessoJuntado FROM ProcessosJuntados"

            LocStrSQL = LocStrSQL & " WHERE CdProcessoPrincipal = " & glfMtzProcessosJuntados(parLinha).CdProcJuntado

            LocStrSQL = LocStrSQL & "  AND idTipoJuntada = 'AN'"

            ' No recordset is passed here, and the code reads the result from glbSnapShot.
            If Not supCreateRecordset(LocStrSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then Exit Function

            If Not glbSnapShot.EOF Then

                glbSnapShot.Close()

                supSMsgBox("Anexação não permitida. " & vbLf & "Existem processos anexados ao processo " & glfMtzProcessosJuntados(parLinha).CdProcJuntado & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Function
            Else
                glbSnapShot.Close()
            End If

            LocStrSQL = "Select CdProcessoPrincipal FROM ProcessosJuntados"

            LocStrSQL = LocStrSQL & " WHERE CdProcessoJuntado = " & glfMtzProcessosJuntados(parLinha).CdProcJuntado

            LocStrSQL = LocStrSQL & "  AND idTipoJuntada = 'AN'"

            If Not supCreateRecordset(LocStrSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then Exit Function

            ' An annexation to this same principal is allowed, since Grava deletes and re-inserts
            ' the principal's rows; with 100 in the field, a process annexed to 100 passes and one
            ' annexed to 200 fails.
            If Not glbSnapShot.EOF Then

                If glbSnapShot("CdProcessoPrincipal").Value <> Val(mskCdProcesso.Text) Then

                    supSMsgBox("Processo já se encontra anexado ao processo " & glbSnapShot("CdProcessoPrincipal").Value & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                    glbSnapShot.Close()

                    Exit Function

                End If
            End If

            glbSnapShot.Close()

        End If

        ' Reached for any non-annexation row, or when all annexation checks pass.
        funConsisteProcesso = True

        Exit Function
Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Only prepares the form and arms glfprimeiraVez; the clearing waits for the first Form_Paint.
    ''' </summary>
    Private Sub Form_Load()

        supTornaLabelTransparente(Me)
        subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)

        supCentralizaForm(Me)

        glfprimeiraVez = True

    End Sub

    ''' <summary>
    ''' Grows the array by one blank element and matches the grid's row count, so the new grid row
    ''' maps to the new element at UBound.
    ''' </summary>
    Private Sub InclusaoProcesso()

        Try

            ReDim Preserve glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1) + 1)

            trgProcessosJuntados.Rows = VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

            trgProcessosJuntados.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub

#End Region

#Region "Tratamento do Controle Grid"

    ''' <summary>
    ''' A row with no joined code yet has nothing to show in the detail labels.
    ''' </summary>
    Private Sub trgProcessosJuntados_Click() Handles trgProcessosJuntados.Click

        If glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).CdProcJuntado = "" Then Exit Sub

        SubCarregaLabelsGrade(glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).CdProcJuntado)

    End Sub

    ''' <summary>
    ''' Finds a process through a person: that person's processes are read through PessoaProcesso;
    ''' one process goes straight into the cell, several open the "Processo" lookup, and none keeps
    ''' the user on column 3. After the cell is filled, a TAB moves on from it.
    ''' </summary>
    Private Sub trgProcessosJuntados_ClickButton() Handles trgProcessosJuntados.ButtonClick

        On Error GoTo Erro

        funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then

            glbSQL = "SELECT Processo.* FROM Processo INNER JOIN PessoaProcesso "

            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "

            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & Val(CType(glbItemSelect, String)) & " "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snfProcesso) Then Exit Sub

            If snfProcesso.EOF Then

                snfProcesso.Close()

                supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                trgProcessosJuntados.ColumnIndex = 3
                supVoltaCampo(trgProcessosJuntados)

                Exit Sub

            Else

                If snfProcesso.RecordCount = 1 Then

                    trgProcessosJuntados.Text = Val(snfProcesso("cdProcesso").Value)
                    snfProcesso.Close()

                    trgProcessosJuntados.ColumnIndex = 3
                    supVoltaCampo(trgProcessosJuntados)

                    SendKeys("{TAB}", False)

                    Exit Sub

                Else

                    funConsultaTabela("Processo")

                    If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then

                        trgProcessosJuntados.Text = Val(CType(glbItemSelect, String))
                        snfProcesso.Close()
                        SendKeys("{TAB}", False)

                        Exit Sub

                    Else
                        snfProcesso.Close()
                        trgProcessosJuntados.ColumnIndex = 3
                        supVoltaCampo(trgProcessosJuntados)

                        Exit Sub

                    End If
                End If
            End If
        Else
            trgProcessosJuntados.ColumnIndex = 3
            supVoltaCampo(trgProcessosJuntados)
        End If

        Exit Sub

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Keeps entry in column order: while a row has no type the cursor is sent back to column 1,
    ''' and on reaching column 2 an empty date is filled with today's date.
    ''' </summary>
    Private Sub trgProcessosJuntados_ColumnChange() Handles trgProcessosJuntados.ColumnChange

        If trgProcessosJuntados.RowIndex > 0 Then

            'coloca data corrente no caso da data de juntada estar vazia

            If glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).DsTipoJuntada = "" Then

                trgProcessosJuntados.ColumnIndex = 1
                Exit Sub

            End If
        End If

        If (trgProcessosJuntados.ColumnIndex = 2) Then

            If glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).DtJuntada = "" Then

                'se a data ainda não foi preenchida assume a data corrente

                glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).DtJuntada = Format6(Now, "dd/mm/yyyy", 0, 0)
                ' Refreshing the row makes the grid fetch the new date through Fetch.
                trgProcessosJuntados.RefreshRow = trgProcessosJuntados.RowIndex

            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the detail labels for the joined process of the row just entered.
    ''' </summary>
    Private Sub trgProcessosJuntados_RowChange() Handles trgProcessosJuntados.RowChange

        If trgProcessosJuntados.RowIndex > 0 Then
            SubCarregaLabelsGrade(glfMtzProcessosJuntados(trgProcessosJuntados.RowIndex).CdProcJuntado)
        End If

    End Sub

    ''' <summary>
    ''' Validates an edited cell and, only when valid, writes it into the array element for Row;
    ''' Cancel = True keeps the edit in the cell. Column 1 needs a non-blank type, column 2 a date
    ''' with a year from 1901 to 2510, and column 3 a code or distribution number that resolves to
    ''' one process.
    ''' </summary>
    Private Sub trgProcessosJuntados_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcessosJuntados.CellValidate

        Dim LocIntCdProcesso As Integer

        On Error GoTo Erro

        Select Case col

            Case 1

                If Trim(Value) = ("") Then

                    supSMsgBox("Informe o tipo de juntada!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                    Cancel = True

                Else

                    glfMtzProcessosJuntados(Row).DsTipoJuntada = Value

                End If

            Case 2

                If Trim(Value) = "" Then

                    supSMsgBox("Informe a data de juntada!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                    Cancel = True

                Else

                    ' Example: "10/05/1900" has year 1900 and is rejected, "10/05/2510" is
                    ' accepted, and any year from 2511 on is rejected.
                    If Year(Value) <= 1900 Or Year(Value) >= 2511 Then

                        supSMsgBox("Data de juntada inválida!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                        Cancel = True

                    Else

                        glfMtzProcessosJuntados(Row).DtJuntada = Value

                    End If
                End If

            Case 3

                ' "0" is refused like blank because Grava treats code 0 as no process.
                If Trim(Value) = "" Or Trim(Value) = "0" Then

                    supSMsgBox("Informe o número do processo!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                    Cancel = True

                Else

                    glbSQL = "Select Processo.CdProcesso, Processo.NrDistribuicao, Processo.CdFase"

                    glbSQL = glbSQL & " FROM Processo WHERE "

                    ' Same search rule as the principal field: numeric text of up to 7 characters
                    ' is tried both as a code and as a distribution number.
                    If IsNumeric6(Value) And Len6(Value) <= 7 Then
                        glbSQL = glbSQL & " Processo.cdProcesso = " & Val(Value) & " OR "
                    End If

                    glbSQL = glbSQL & " Processo.nrDistribuicao = """ & supDuplicaAspas(Value) & """"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snfProcesso) Then Exit Sub

                    If snfProcesso.EOF Then

                        snfProcesso.Close()

                        supSMsgBox("Processo não cadastrado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                        Cancel = True

                    Else

                        If snfProcesso.RecordCount > 1 Then

                            ' The lookup is seeded with the typed text as it stands, whereas the
                            ' principal field seeds a code when it can.
                            glbItemSelect = Value

                            If locSGUFMunicipio = "SP" Then
                                funConsultaTabela("Distribuicao_Processo")
                            Else
                                funConsultaTabela("Processo_Distribuicao")
                            End If

                            If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then
                                LocIntCdProcesso = CType(Val(CType(glbItemSelect, String)), Integer)
                            Else
                                snfProcesso.Close()

                                Cancel = True

                                Exit Select

                            End If
                        Else
                            LocIntCdProcesso = Val(snfProcesso("cdProcesso").Value)
                        End If

                        If LocIntCdProcesso = Val(mskCdProcesso.Text) Then

                            supSMsgBox("O processo juntado não pode ser igual ao processo principal.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                            Cancel = True
                            snfProcesso.Close()

                        Else

                            ' Consiste se o Processo já foi informado, 

                            For Me.glfContador = 1 To VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

                                ' The row being edited is skipped so re-entering its own code is
                                ' not reported as a repeat; codes here are compared by Val.
                                If Me.glfContador <> Row Then

                                    If LocIntCdProcesso = Val(glfMtzProcessosJuntados(Me.glfContador).CdProcJuntado) Then

                                        supSMsgBox("Processo já informado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                                        Cancel = True
                                        snfProcesso.Close()
                                        GoTo Sair

                                    End If

                                End If

                            Next

                            ' Written before funConsisteProcesso because that function reads the
                            ' code from the array; on failure the code and number are blanked
                            ' again.
                            glfMtzProcessosJuntados(Row).CdProcJuntado = LocIntCdProcesso
                            glfMtzProcessosJuntados(Row).NrDistrProcJuntado = ""

                            ' The distribution number for column 4 is fetched only when the
                            ' matched row has one.
                            If LocIntCdProcesso > 0 And Not IsNull(snfProcesso("nrDistribuicao")) Then
                                glfMtzProcessosJuntados(Row).NrDistrProcJuntado = funProcuraNrDistribuicao(LocIntCdProcesso)
                            End If

                            'consiste se tipo de juntada for para anexação

                            If Not funConsisteProcesso(Row) Then

                                glfMtzProcessosJuntados(Row).CdProcJuntado = ""
                                glfMtzProcessosJuntados(Row).NrDistrProcJuntado = ""

                                snfProcesso.Close()

                                Cancel = True

                                GoTo Sair
                            End If

                            snfProcesso.Close()
                        End If
                    End If
                End If
        End Select

Sair:

        ' Normal, rejected and error paths all end here, so the grid re-fetches the row and the
        ' mouse pointer is reset.
        trgProcessosJuntados.RefreshRow = Row

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        GoTo Sair

    End Sub

#End Region

#Region "Form_"

    Private Sub Form_Paint()

        ' Clears the form only on the first paint after Form_Load.
        If glfprimeiraVez Then
            glfprimeiraVez = False
            supLimpaForm(Me)
        End If

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

#End Region

#Region "Fetch"

    ''' <summary>
    ''' Supplies cell text for the virtual grid straight from the array: Row indexes the element and
    ''' col 1 to 4 picks the field.
    ''' </summary>
    Private Sub trgProcessosJuntados_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessosJuntados.Fetch

        Select Case col

            Case 1
                Value = glfMtzProcessosJuntados(Row).DsTipoJuntada

            Case 2
                Value = glfMtzProcessosJuntados(Row).DtJuntada

            Case 3

                Value = glfMtzProcessosJuntados(Row).CdProcJuntado

            Case 4

                Value = glfMtzProcessosJuntados(Row).NrDistrProcJuntado

        End Select

    End Sub

#End Region

#Region "Excluir linha"

    ''' <summary>
    ''' A grid row delete drops its element and moves the ones after it up, so the row count stays
    ''' equal to UBound. The join leaves the database only when Grava rewrites the list.
    ''' </summary>
    Private Sub trgProcessosJuntados_ExcluirLinha(ByVal Row As Integer)

        Try

            ' Row 0 has no element to remove, since rows start at 1.
            If Row <= 0 Then Exit Sub

            ' Shifts later elements up by one; with UBound 3 and Row 2, element 3 moves to 2 and
            ' the ReDim then drops the old last slot.
            For Me.glfContador = Row + 1 To VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)
                glfMtzProcessosJuntados(glfContador - 1) = glfMtzProcessosJuntados(glfContador)
            Next

            ReDim Preserve glfMtzProcessosJuntados(VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1) - 1)

            trgProcessosJuntados.Rows = VB6ArrayMethods.UBound6(glfMtzProcessosJuntados, 1)

            trgProcessosJuntados.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub

#End Region

#Region "Inserir Nova linha"

    ''' <summary>
    ''' Each insert appends one element at the end of the array through InclusaoProcesso; Row is not
    ''' used.
    ''' </summary>
    Private Sub trgProcessosJuntados_InserirLinha(ByVal Row As Integer) Handles trgProcessosJuntados.RowInsert
        Call InclusaoProcesso()

    End Sub

#End Region

End Class
