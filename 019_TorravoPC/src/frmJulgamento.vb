' Lets the user pick a judgment outcome and an active or closed situation for one Processo row,
' and writes the same choice to the cases joined to it. Leaving mskProcesso looks the case up by
' code or distribution number and asks the user to choose when the lookup is ambiguous.
' MostraDados then copies the row from the shared snpProcesso into the combos and enables Grava.
' Grava opens a transaction, locks Processo and runs FunGravaJulgamento for the main case and each
' 'AN' joined case. It then commits or rolls back and clears the form. The cmbJulgamento ItemData
' codes are the cdJulgamento values stored in the database.
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6
Imports VisualBasic6_Support



Friend Class frmJulgamento

    ''' <summary>
    ''' Holds the Processo rows opened by mskProcesso_Leave and read by MostraDados. It is closed at
    ''' the end of Leave, after the values have already been copied into the controls.
    ''' </summary>
    Dim snpProcesso As DAORecordset
    ''' <summary>
    ''' Opened only in the Grava handler, to list the cases joined to the main case.
    ''' </summary>
    Dim snpProcessosJuntados As DAORecordset
    Dim locSQL As String

    ''' <summary>
    ''' Created on first use and needed only when a case is closed with outcome 4 or 5.
    ''' </summary>
    Private _controlador As ICertidaoDividaAtivaControlador
    Private ReadOnly Property Controlador As ICertidaoDividaAtivaControlador
        Get
            If _controlador Is Nothing Then
                _controlador = New CertidaoDividaAtivaControlador
            End If
            Return _controlador
        End Get
    End Property

    Private _controladorProcesso As IProcessoControlador
    Private Property ControladorProcesso As IProcessoControlador
        Get
            If _controladorProcesso Is Nothing Then
                _controladorProcesso = New ProcessoControlador
            End If
            Return _controladorProcesso
        End Get
        Set(value As IProcessoControlador)
            Me._controladorProcesso = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the UPDATE from the combos' current selections, not from any value stored for the
    ''' case, so every case passed in gets the same cdJulgamento and situation. It returns True only
    ''' when both the update and the log entry succeed. It opens no transaction, so the caller owns
    ''' the commit or rollback.
    ''' </summary>
    Private Function FunGravaJulgamento(ByVal parcdProcesso As String) As Boolean

        FunGravaJulgamento = False

        glbSQL = "UPDATE Processo SET "

        ' ItemData 0 is the blank entry and is stored as Null. Any other entry writes its code, so
        ' "Improcedente" (ItemData 4) gives " cdJulgamento = 4".
        If Me.cmbJulgamento.ItemData(Me.cmbJulgamento.ListIndex) = 0 Then
            glbSQL = glbSQL & " cdJulgamento = Null"
        Else
            glbSQL = glbSQL & " cdJulgamento = " & CStr(cmbJulgamento.ItemData(cmbJulgamento.ListIndex))
        End If

        ' The situation comes from the list position rather than ItemData: index 0 (Ativo) is
        ' stored as "A", and any other index (Baixado) as "B".
        If cmbSituacao.ListIndex = 0 Then
            glbSQL = glbSQL & ", inSituacaoProcesso = """ & "A" & """"
        Else
            glbSQL = glbSQL & ", inSituacaoProcesso = """ & "B" & """"
        End If

        glbSQL = glbSQL & " WHERE cdProcesso = " & Val(parcdProcesso)

        If supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, modSUSQL.glbPlataforma) = True Then

            ' Only outcome 4 or 5 combined with situation index 1 runs the controller calls. These
            ' run after the UPDATE has succeeded: AtualizaPC with 0, then ExcluirDoAR, then
            ' AtualizarDadosPeticionamentoNoAR, all for the same case code.
            If cmbJulgamento.ItemData(cmbJulgamento.ListIndex) = 4 OrElse _
               cmbJulgamento.ItemData(cmbJulgamento.ListIndex) = 5 Then

                If cmbSituacao.ListIndex = 1 Then
                    Controlador.AtualizaPC(CInt(Val(parcdProcesso)), 0)
                    Dim parametros = New DTOProcesso() With {.Codigo = CInt(Val(parcdProcesso))}
                    ControladorProcesso.ExcluirDoAR(parametros)
                    ControladorProcesso.AtualizarDadosPeticionamentoNoAR(parametros)
                End If
            End If

            ' The log records the situation as cmbSituacao's ItemData and not the stored letter,
            ' so a case saved as "B" (Baixado) is logged as "inSituacaoProcesso = 2".
            glbSqlLog = "INC - JULGAMENTO-cdProcesso:" & parcdProcesso

            If cmbJulgamento.ItemData(cmbJulgamento.ListIndex) = 0 Then
                glbSqlLog = glbSqlLog & " cdJulgamento = Null"
            Else
                glbSqlLog = glbSqlLog & " cdJulgamento = " & CStr(cmbJulgamento.ItemData(cmbJulgamento.ListIndex))
            End If

            glbSqlLog = glbSqlLog & " inSituacaoProcesso = " & CStr(cmbSituacao.ItemData(cmbSituacao.ListIndex))
            ' If the log write fails, the function returns False even though the UPDATE ran, and
            ' Grava then rolls the transaction back.
            If supLogAtualizacao(mdiPrincipal.mnuManJulgamento, glbSqlLog) = True Then
                FunGravaJulgamento = True
            End If

        End If

    End Function

    ''' <summary>
    ''' Needs snpProcesso to be open and positioned on a row. The distribution label is looked up
    ''' from the mask text only when the row has an nrDistribuicao.
    ''' </summary>
    Public Sub MostraDados()

        On Error GoTo TrataErro

        lblDistribuicao.Caption = " "

        If IsNull(snpProcesso("nrDistribuicao")) = False Then
            lblDistribuicao.Caption = funProcuraNrDistribuicao(mskProcesso.Text)
        End If

        ' Codes 1 to 5 map to the same list index because Form_Load adds the items in that order.
        ' Any other code leaves the index that Leave has just reset to 0.
        If IsNull(snpProcesso("cdjulgamento")) = False Then
            If snpProcesso("cdjulgamento").Value = 1 Then
                cmbJulgamento.ListIndex = 1
            ElseIf snpProcesso("cdjulgamento").Value = 2 Then
                cmbJulgamento.ListIndex = 2
            ElseIf snpProcesso("cdjulgamento").Value = 3 Then
                cmbJulgamento.ListIndex = 3
            ElseIf snpProcesso("cdjulgamento").Value = 4 Then
                cmbJulgamento.ListIndex = 4
            ElseIf snpProcesso("cdjulgamento").Value = 5 Then
                cmbJulgamento.ListIndex = 5
            End If
        Else
            cmbJulgamento.ListIndex = 0
        End If

        ' Any value other than "A" is shown as Baixado.
        If snpProcesso("inSituacaoProcesso").Value = "A" Then
            cmbSituacao.ListIndex = 0
        Else
            cmbSituacao.ListIndex = 1
        End If
        sbbButtonBar.ButtonEnabled("Grava") = True

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault

        ' A result of 1 retries the failing statement, 2 clears the form, and any other result
        ' simply ends the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub cmbJulgamento_Leave() Handles cmbJulgamento.Leave

        Call supValidaCampo(cmbJulgamento)

    End Sub

    ''' <summary>
    ''' The lookup returns its choice through glbItemSelect. Sending TAB moves focus out of the
    ''' mask, which fires mskProcesso_Leave to load the chosen case.
    ''' </summary>
    Private Sub mskProcesso_ClickButton() Handles mskProcesso.ButtonClick

        On Error GoTo TrataErro

        Screen6.MousePointer = vbHourglass

        Call funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskProcesso.Text = CStr(glbItemSelect)
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            Call supVoltaCampo(mskProcesso)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

TrataErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskProcesso_Leave() Handles mskProcesso.Leave

        On Error GoTo TrataErro

        If supValidaCampo(mskProcesso) = False Then Exit Sub

        If supCampoPreenchido(mskProcesso) = False Then Exit Sub

        glbSQL = "SELECT * FROM Processo WHERE "

        ' Numeric text of at most 7 characters may be either a case code or a distribution number,
        ' so both are tested. For example, "1234" gives "cdProcesso = 1234 OR nrDistribuicao =
        ' "1234"". Longer or non-numeric text is matched only against nrDistribuicao.
        If VB6Methods.IsNumeric6(mskProcesso.Text) And VB6Methods.Len6(mskProcesso.Text) <= 7 Then
            glbSQL = glbSQL & " Processo.cdProcesso = " & Val(mskProcesso.Text) & " OR "
        End If

        glbSQL = glbSQL & " Processo.nrDistribuicao = " & Chr(34) & supDuplicaAspas(mskProcesso.Text) & Chr(34)

        If supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, snpProcesso) = True Then

            If snpProcesso.EOF = True Then

                snpProcesso.Close()

                Call supSMsgBox("Processo não cadastrado!", vbOKOnly + vbExclamation)

                Call supVoltaCampo(mskProcesso)
                Exit Sub
            ElseIf snpProcesso.RecordCount > 1 Then

                glbItemSelect = mskProcesso.Text

                Call funConsultaTabela("Processo_Distribuicao")

                If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then

                    mskProcesso.Text = Val(CStr(glbItemSelect))
                    snpProcesso.Close()
                    glbSQL = "SELECT * FROM Processo WHERE Processo.cdProcesso = " & Val(mskProcesso.Text)
                    If supCreateRecordset(glbSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, snpProcesso) = False Then Exit Sub
                    ' The controls are reset before display, so an outcome code MostraDados does
                    ' not map leaves the blank entry selected.
                    cmbJulgamento.ListIndex = 0
                    cmbSituacao.ListIndex = 0
                    lblDistribuicao.Caption = ""

                    Call mskProcesso_LostFocus_ApresentaDadosForm()
                Else
                    snpProcesso.Close()
                    Call supVoltaCampo(mskProcesso)
                    Exit Sub
                End If
            Else

                ' The mask is replaced by the case code, so the juntada check and Grava work with
                ' cdProcesso even when a distribution number was typed.
                mskProcesso.Text = Val(snpProcesso("cdProcesso").Value)
                cmbJulgamento.ListIndex = 0
                cmbSituacao.ListIndex = 0
                lblDistribuicao.Caption = ""

                Call mskProcesso_LostFocus_ApresentaDadosForm()

            End If
        Else
            Exit Sub
        End If

        snpProcesso.Close()

        ' If the joined-case check fails, the loaded data is discarded and Grava is disabled, so
        ' the case cannot be saved.
        If Not funVerificaJuntadaProcessos(CInt(mskProcesso.Text)) Then
            sbbButtonBar.ButtonEnabled("Grava") = False
            cmbJulgamento.ListIndex = 0
            cmbSituacao.ListIndex = 0
            lblDistribuicao.Caption = ""

            Call supVoltaCampo(mskProcesso)
            Exit Sub
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Shared by the single-match path and the chosen-from-list path.
    ''' </summary>
    Private Sub mskProcesso_LostFocus_ApresentaDadosForm()

        Call MostraDados()
        sbbButtonBar.ButtonEnabled("Grava") = True

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        On Error GoTo TrataErro

        ' Permission, a filled case field and button authorization are all checked before any
        ' database work starts.
        If supPermiteGravacao(Me, False, True) = False Then Exit Sub

        If supCampoPreenchido(mskProcesso) = False Then Exit Sub

        Screen6.MousePointer = vbHourglass

        If supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) = False Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        ' The main case and its joined cases are updated in one transaction, so either all of them
        ' get the new outcome or none do.
        Call supBeginTrans()

        ' Locks the Processo table before any row is changed; if the lock fails, nothing is
        ' written.
        If Not funBloqueiaQualquerBanco(Nothing, "Processo") Then
            Call supRollback()
            GoTo Fim
        End If

        If FunGravaJulgamento(mskProcesso.Text) = False Then
            Call supRollback()
            GoTo Fim
        End If

        ' Only cases joined with IdTipoJuntada 'AN', where this case is the principal, get the
        ' same outcome and situation.
        locSQL = "SELECT CdProcessoJuntado FROM ProcessosJuntados"
        locSQL = locSQL & " WHERE CdProcessoPrincipal = " & Val(mskProcesso.Text)
        locSQL = locSQL & " AND IdTipoJuntada = '" & "AN" & "'"

        If Not supCreateRecordset(locSQL, 0, modTALMERIA.glbDatabase, modSUSQL.glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, modSUSQL.glbPlataforma, snpProcessosJuntados) Then
            Call supRollback()
            GoTo TrataErro
        End If

        If snpProcessosJuntados.EOF = False Then

            Do While snpProcessosJuntados.EOF = False

                ' Each joined code is passed as a string. The first failure rolls back every
                ' update, including the main case's.
                If FunGravaJulgamento(CStr(snpProcessosJuntados("CdProcessoJuntado").Value)) = False Then
                    Call supRollback()
                    snpProcessosJuntados.Close()
                    GoTo Fim
                End If

                snpProcessosJuntados.MoveNext()
            Loop
        End If

        snpProcessosJuntados.Close()

        Call supCommitTrans()

' Reached after a commit and after each rollback that jumps here, so the form is cleared either
' way.
Fim:
        Call supLimpaForm(Me)
        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Resets the form and puts focus back on the case field for the next entry.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo TrataErro

        Call Limpa_Form()

        Call supVoltaCampo(mskProcesso)

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' The order of the cmbJulgamento items must stay in line with the index mapping in MostraDados
    ''' and with the codes 4 and 5 tested in FunGravaJulgamento. The cmbSituacao ItemData values 1
    ''' and 2 are used only in the log text.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        Screen6.MousePointer = vbHourglass

        Call supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        ' Index 0 is the blank "no outcome" entry, and its ItemData 0 is written as Null.
        cmbJulgamento.AddItem("", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 0

        cmbJulgamento.AddItem("Acordo", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 1

        cmbJulgamento.AddItem("Procedente", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 2

        cmbJulgamento.AddItem("Parcialmente Procedente", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 3

        cmbJulgamento.AddItem("Improcedente", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 4

        cmbJulgamento.AddItem("Extinção sem Julgamento do Mérito", -1)
        cmbJulgamento.ItemData(cmbJulgamento.NewIndex) = 5

        cmbSituacao.AddItem("Ativo", -1)
        cmbSituacao.ItemData(cmbSituacao.NewIndex) = 1

        cmbSituacao.AddItem("Baixado", -1)
        cmbSituacao.ItemData(cmbSituacao.NewIndex) = 2

        Call Limpa_Form()

        Call supCentralizaForm(Me)

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

        ' Lets Unload close a recordset that is already closed or was never opened without raising
        ' an error.
        On Error Resume Next

        snpProcesso.Close()

    End Sub

    ''' <summary>
    ''' Returns the form to its empty state. Grava stays disabled until a case is loaded again.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo TrataErro

        cmbJulgamento.ListIndex = 0

        cmbSituacao.ListIndex = 0

        mskProcesso.Enabled = True

        mskProcesso.Text = ""

        lblDistribuicao.Caption = ""

        sbbButtonBar.ButtonEnabled("Grava") = False

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
