' Lets the user pick a batch (Envio), list the undistributed cases still tied to it, tick some,
' and detach the ticked ones from the batch. Leaving the batch field validates the number and
' calls subRecuperaProcessos, which fills the header labels and then has subMontaSQLProcessoGrid
' choose between the rejected list and the pending list. That choice opens snpParametros and
' snpProcesso, which subRecuperaProcessos reads into locProcesso and then closes. The grid reads
' and writes locProcesso through its Fetch and CellValidate events. The Libera button runs
' sbbButtonBar_Grava, which updates the ticked rows in one transaction and then clears the form.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support
Imports Torravo.PC.modRotinas

Partial Friend Class frmLiberaProcEnvio
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Case list opened by one of the funSeleciona functions, then read to its end and closed by
    ''' subRecuperaProcessos.
    ''' </summary>
    Dim snpProcesso As DAORecordset
    ''' <summary>
    ''' Scratch recordset for the TOP 1 existence checks in subMontaSQLProcessoGrid and
    ''' sbbButtonBar_Grava.
    ''' </summary>
    Dim snpProcessoVerifica As DAORecordset
    ''' <summary>
    ''' Area, action type and subject row from subMontaSQLProcessoGrid; its codes filter both case
    ''' queries, and it stays open until the load loop finishes.
    ''' </summary>
    Dim snpParametros As DAORecordset

    ''' <summary>
    ''' Grid rows held from index 1 upward; slot 0 is never filled, so the grid Row value and the
    ''' 1-based loops index it directly.
    ''' </summary>
    Dim locProcesso() As typProcessoReenvio
    Dim locContador As Short
    Dim locDsAssunto As String
    ''' <summary>
    ''' True only when the pending list was loaded; only then may saving delete the Envio row.
    ''' </summary>
    Dim locSelecaoProcessoIntegrantes As Boolean
    ''' <summary>
    ''' "Rejeitados", "Integrantes" or empty; empty means no case list was opened.
    ''' </summary>
    Dim locPesquisa As String

    ''' <summary>
    ''' Opens snpProcesso on the batch's cases that are neither rejected nor distributed, restricted
    ''' to the configured area, action type and subject; returns False if the query cannot be
    ''' created.
    ''' </summary>
    Public Function funSelecionaProcessosIntegrantes() As Boolean
        On Error GoTo TrataErro

        funSelecionaProcessosIntegrantes = False

        glbSQL = "SELECT Processo.cdProcesso, Processo.inRejeitadoTJ, Pessoa.naPessoa"
        glbSQL = glbSQL & " FROM (Processo INNER JOIN PessoaProcesso"
        glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso)"
        glbSQL = glbSQL & " INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa"
        glbSQL = glbSQL & " WHERE Processo.cdArea = " & snpParametros!cdarea.Value
        glbSQL = glbSQL & " AND Processo.cdTipoAcao = " & snpParametros!cdtipoacao.Value
        glbSQL = glbSQL & " AND Processo.cdAssunto = " & snpParametros!cdassunto.Value
        ' The name shown per case comes from the person of type 2 or 15 who is marked as principal
        ' ("S").
        glbSQL = glbSQL & " AND (PessoaProcesso.inTipoPessoa = 2 or PessoaProcesso.inTipoPessoa = 15)"
        glbSQL = glbSQL & " AND PessoaProcesso.inPrincipalPessoa = """ & "S" & """"
        ' Val turns a non-numeric batch text into 0.
        glbSQL = glbSQL & " AND Processo.cdEnvio = " & Val(msknrEnvio.Text)
        glbSQL = glbSQL & " AND Processo.inRejeitadoTJ is Null"
        glbSQL = glbSQL & " AND Processo.nrDistribuicao is Null"
        glbSQL = glbSQL & " ORDER BY Processo.cdProcesso"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Function
        funSelecionaProcessosIntegrantes = True

        Exit Function
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome: 1 retries the failing statement through Resume, and
        ' 2 clears the whole form. Any other result just leaves the function.
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Loads the same columns as funSelecionaProcessosIntegrantes, but keeps only undistributed
    ''' cases flagged rejected ("S"). It is called only after the TOP 1 probe found at least one
    ''' such case.
    ''' </summary>
    Public Function funSelecionaProcessosRejeitados() As Boolean
        On Error GoTo TrataErro

        funSelecionaProcessosRejeitados = False

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Function

        glbSQL = "SELECT Processo.cdProcesso, Processo.inRejeitadoTJ, Pessoa.naPessoa"
        glbSQL = glbSQL & " FROM (Processo INNER JOIN PessoaProcesso"
        glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso)"
        glbSQL = glbSQL & " INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa"
        glbSQL = glbSQL & " WHERE Processo.cdArea = " & snpParametros!cdarea.Value
        glbSQL = glbSQL & " AND Processo.cdTipoAcao = " & snpParametros!cdtipoacao.Value
        glbSQL = glbSQL & " AND Processo.cdAssunto = " & snpParametros!cdassunto.Value
        glbSQL = glbSQL & " AND (PessoaProcesso.inTipoPessoa = 2 or PessoaProcesso.inTipoPessoa = 15)"
        glbSQL = glbSQL & " AND PessoaProcesso.inPrincipalPessoa = """ & "S" & """"
        glbSQL = glbSQL & " AND Processo.cdEnvio = " & Val(msknrEnvio.Text)
        glbSQL = glbSQL & " AND Processo.nrDistribuicao is Null"
        glbSQL = glbSQL & " AND Processo.inRejeitadoTJ = """ & "S" & """"
        glbSQL = glbSQL & " ORDER BY Processo.cdProcesso"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Function
        funSelecionaProcessosRejeitados = True

        Exit Function
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Copies the batch header (first and last case, send date, case count) into the labels. It
    ''' reads only the first matching Envio row.
    ''' </summary>
    Sub subMontaLabels()
        On Error GoTo TrataErro

        Dim snpEnvio As DAORecordset

        glbSQL = "SELECT * FROM Envio"
        glbSQL = glbSQL & " WHERE Envio.cdEnvio = " & Val(msknrEnvio.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpEnvio) Then Exit Sub

        ' A missing batch row gives an EOF recordset, so these reads raise an error that goes to
        ' TrataErro.
        lblProcInicial.Caption = snpEnvio!cdInicialProcesso.Value
        lblProcFinal.Caption = snpEnvio!cdFinalProcesso.Value
        lblDtEnvio.Caption = snpEnvio!dtEnvio.Value
        lblQuantProcessos.Caption = snpEnvio!qtProcessos.Value

        snpEnvio.Close()

        Exit Sub
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Chooses which case list to show. It loads the configured fiscal-execution parameters, checks
    ''' whether the batch has any rejected, undistributed case, and opens the matching list. It
    ''' records the choice in locPesquisa.
    ''' </summary>
    Sub subMontaSQLProcessoGrid()
        On Error GoTo TrataErro

        glbSQL = "SELECT Assunto.cdArea, Assunto.cdTipoAcao, Assunto.cdAssunto, Assunto.dsAssunto"
        glbSQL = glbSQL & " FROM ParametroSistema INNER JOIN Assunto"
        glbSQL = glbSQL & " ON (ParametroSistema.cdAssuntoExecucaoFiscal = Assunto.cdAssunto)"
        glbSQL = glbSQL & " AND (ParametroSistema.cdTipoAcaoExecucaoFiscal = Assunto.cdTipoAcao)"
        glbSQL = glbSQL & " AND (ParametroSistema.cdAreaExecucaoFiscal = Assunto.cdArea)"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametros) Then Exit Sub
        ' With no configured parameters, locPesquisa stays empty, so subRecuperaProcessos shows an
        ' empty grid and gives no "no cases" message.
        If snpParametros.EOF Then
            supSMsgBox("Falta Customizar Área, Tipo de Ação e Assunto de Execução Fiscal!", vbExclamation)
            snpParametros.Close()
            Exit Sub
        Else
            locDsAssunto = snpParametros!dsAssunto.Value

            ' Probe: if even one case in the batch is rejected and undistributed, only the
            ' rejected cases are listed. Pending cases are listed only when none is rejected.
            glbSQL = "SELECT TOP 1 * From Processo "
            glbSQL = glbSQL & " WHERE cdEnvio = " & Val(msknrEnvio.Text)
            glbSQL = glbSQL & " AND inRejeitadoTJ = """ & "S" & """"
            glbSQL = glbSQL & " AND nrDistribuicao is Null"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessoVerifica) Then Exit Sub

            If Not snpProcessoVerifica.EOF Then

                If funSelecionaProcessosRejeitados() = False Then
                    snpProcessoVerifica.Close()
                    Exit Sub
                End If

                locPesquisa = "Rejeitados"

            Else

                If funSelecionaProcessosIntegrantes() = False Then
                    snpProcessoVerifica.Close()
                    Exit Sub
                End If

                locPesquisa = "Integrantes"
                ' Marks that the pending list is on screen, which later allows the emptied batch
                ' to be deleted.
                locSelecaoProcessoIntegrantes = True

            End If

            snpProcessoVerifica.Close()

        End If

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Loads the batch typed in msknrEnvio: its header labels, then its rejected cases or, when none is
    ''' rejected, its pending ones (subMontaSQLProcessoGrid), one grid row each from locProcesso(1),
    ''' none ticked. Libera is enabled only when some case is listed.
    ''' </summary>
    Sub subRecuperaProcessos()
        On Error GoTo TrataErro

        Dim locQuantidade As Short = 0

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Resets the array and the mode before any query, so a failed load leaves no stale rows or
        ' mode behind.
        ReDim locProcesso(0)
        locSelecaoProcessoIntegrantes = False
        locPesquisa = ""

        subMontaLabels()
        subMontaSQLProcessoGrid()

        ' Rows are read only when a list was actually opened; otherwise snpProcesso and
        ' snpParametros are not touched.
        If locPesquisa <> "" Then
            Do While Not snpProcesso.EOF
                locQuantidade = locQuantidade + 1
                ReDim Preserve locProcesso(locQuantidade)
                locProcesso(locQuantidade).cdProcesso = snpProcesso!cdProcesso.Value
                locProcesso(locQuantidade).dsAssunto = locDsAssunto
                ' A null person name becomes an empty string so the grid never receives a null.
                locProcesso(locQuantidade).nmReu = If(IsNull(snpProcesso!naPessoa), "", snpProcesso!naPessoa.Value)
                locProcesso(locQuantidade).inSelecionado = 0
                snpProcesso.MoveNext()
            Loop
            snpProcesso.Close()
            snpParametros.Close()

            lblPesquisa.Caption = "Processos " & locPesquisa & " do Envio"
        End If

        trgProcesso.Rows = locQuantidade
        trgProcesso.Refresh(0)
        ' Libera is enabled only when there is at least one row to release.
        sbbButtonBar.ButtonEnabled("Libera") = locQuantidade > 0
        cmdMarcador.Caption = "Marcar &Todos os Processos"

        ' This warning appears only when a list query ran and returned no rows. Example: a batch
        ' whose cases all have nrDistribuicao gives 0 rows and the message.
        If locPesquisa <> "" AndAlso locQuantidade = 0 Then
            supSMsgBox("Não existem processos a serem liberados neste envio!", vbExclamation)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Routes custom button-bar events; "Libera" runs the same save as the standard Grava button.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try

            Select Case parEvento
                Case "Libera"
                    sbbButtonBar_Grava()
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches each ticked case from the batch inside one transaction. It first checks the form
    ''' and user permissions. Any failed write rolls everything back.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        On Error GoTo TrataErro

        If Not supPermiteGravacao(Me, False, True) Then Exit Sub
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        supBeginTrans()

        ' If funBloqueiaQualquerBanco fails for the Processo table, the transaction is rolled back
        ' before anything is written.
        If Not funBloqueiaQualquerBanco(Nothing, "Processo") Then
            supRollback()
            GoTo SaidaRotina
        End If

        ' Walks entries 1 to the last one; slot 0 has no case.
        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso, 1)
            ' Only -1 (ticked) counts; 0 and any other value leave the case unchanged.
            If locProcesso(locContador).inSelecionado = -1 Then

                ' Clears both the batch link and the rejection flag, so the case no longer appears
                ' under any batch.
                glbSQL = "UPDATE Processo SET "
                glbSQL = glbSQL & " cdEnvio = Null"
                glbSQL = glbSQL & ", inRejeitadoTJ = Null"
                glbSQL = glbSQL & " WHERE cdProcesso=" & locProcesso(locContador).cdProcesso

                ' For execute calls, a result above zero is treated as failure, so the whole
                ' transaction is undone.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    supRollback()
                    GoTo SaidaRotina
                End If

            End If

        Next

        ' Example for batch 12 with three pending cases: ticking all three leaves no Processo row
        ' with cdEnvio 12, so Envio 12 is deleted. Ticking two keeps it. The check finds any case
        ' still on the batch, pending or not.
        If locSelecaoProcessoIntegrantes Then

            glbSQL = "SELECT TOP 1 * From Processo "
            glbSQL = glbSQL & " WHERE cdEnvio = " & Val(msknrEnvio.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessoVerifica) Then
                supRollback()
                GoTo SaidaRotina
            End If

            ' EOF means no case remains on this batch.
            If snpProcessoVerifica.EOF Then

                glbSQL = "DELETE FROM Envio WHERE cdEnvio = " & Val(msknrEnvio.Text)

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    snpProcessoVerifica.Close()
                    supRollback()
                    GoTo SaidaRotina
                End If

            End If

            snpProcessoVerifica.Close()

        End If

        supCommitTrans()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Disabled at once so the same selection cannot be saved twice before the form is cleared.
        sbbButtonBar.ButtonEnabled("Libera") = False

' Success and failure both end here, so the form is always cleared and the batch must be entered
' again.
SaidaRotina:

        supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Resets the screen and returns focus to the batch field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro

        LimpaForm()
        supVoltaCampo(msknrEnvio)

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub cmdMarcador_Click() Handles cmdMarcador.Click
        On Error GoTo TrataErro

        ' The caption decides the direction: tick all (-1) or untick all (0). The caption changes
        ' inside the loop, so with zero rows it stays as it is.
        If cmdMarcador.Caption = "Marcar &Todos os Processos" Then
            For locContador = 1 To trgProcesso.Rows
                locProcesso(locContador).inSelecionado = -1
                cmdMarcador.Caption = "Desmarcar &Todos os Processos"
            Next
        Else
            For locContador = 1 To trgProcesso.Rows
                cmdMarcador.Caption = "Marcar &Todos os Processos"
                locProcesso(locContador).inSelecionado = 0
            Next
        End If
        ' Refreshing the grid makes it call Fetch again and show the new tick state.
        trgProcesso.Refresh(0)

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()
        On Error GoTo TrataErro

        subPoeHelpContexIdObjetos(Me)

        supTornaLabelTransparente(Me)
        supAtribuiPermissaoBotoes(Me)

        ' Centers the form inside the main MDI window.
        Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        LimpaForm()

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns every field, label, the array and the mode flags to their empty state.
    ''' </summary>
    Private Sub LimpaForm()
        On Error GoTo TrataErro

        msknrEnvio.Text = ""
        ' Keeps the array with slot 0 only, matching zero grid rows.
        ReDim locProcesso(0)
        trgProcesso.Rows = 0
        trgProcesso.Refresh(0)
        sbbButtonBar.ButtonEnabled("Libera") = False
        locSelecaoProcessoIntegrantes = False
        locPesquisa = ""
        lblPesquisa.Caption = ""
        lblProcInicial.Caption = ""
        lblProcFinal.Caption = ""
        lblDtEnvio.Caption = ""
        lblQuantProcessos.Caption = ""
        cmdMarcador.Caption = "Marcar &Todos os Processos"
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Opens the Envio lookup. If the user picks a batch, the number is written into the field and
    ''' focus moves on.
    ''' </summary>
    Private Sub msknrEnvio_ClickButton() Handles msknrEnvio.ButtonClick
        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Envio")
        ' An empty selection means the lookup was cancelled; focus goes back to the field.
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            msknrEnvio.Text = CStr(glbItemSelect)
        Else
            supVoltaCampo(msknrEnvio)
            Exit Sub
        End If

        If msknrEnvio.Text <> "" Then
            supVoltaCampo(msknrEnvio)
            ' The TAB moves focus away, which fires msknrEnvio_Leave and loads the batch.
            modRotinas.SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the batch field loses focus: validates it, checks that the batch exists, and loads
    ''' its cases. An empty field does nothing.
    ''' </summary>
    Private Sub msknrEnvio_Leave() Handles msknrEnvio.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(msknrEnvio) Then Exit Sub

        If msknrEnvio.Text <> "" Then

            ' ProcuraNrEnvio returning 0 is taken as "batch not found"; any other value loads the
            ' batch.
            Select Case ProcuraNrEnvio(msknrEnvio.Text)

                Case 0
                    supSMsgBox("Número de envio não encontrado!", vbExclamation)
                    supVoltaCampo(msknrEnvio)
                    Exit Sub

                Case Else
                    subRecuperaProcessos()

            End Select

        Else
            Exit Sub

        End If

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Supplies grid cell text from locProcesso: column 1 is the tick value, then case code,
    ''' subject and defendant name.
    ''' </summary>
    Private Sub trgProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcesso.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                ' Str6 of the Short gives "-1" for ticked or " 0" for unticked; Trim removes the
                ' leading space.
                Value = Trim(VB6Methods.Str6(locProcesso(Row).inSelecionado))
            Case 2
                Value = Trim(locProcesso(Row).cdProcesso)
            Case 3
                Value = Trim(locProcesso(Row).dsAssunto)
            Case 4
                Value = Trim(locProcesso(Row).nmReu)
        End Select

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Stores an edited tick back into locProcesso; sbbButtonBar_Grava later reads this value.
    ''' </summary>
    Private Sub trgProcesso_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcesso.CellValidate
        On Error GoTo TrataErro

        Select Case col
            Case 1
                ' CShort of a non-numeric value raises an error that goes to TrataErro, and the
                ' stored tick is left unchanged.
                locProcesso(Row).inSelecionado = CShort(Value)

        End Select

        Exit Sub
        '----------------------------------------------------------------------------
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(VB.Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

End Class
