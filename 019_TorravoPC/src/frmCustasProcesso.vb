' Maintains the Custas entries of one Processo. The user picks a process in mskProcesso, and the
' form loads its Custas rows into the array locCustasProcesso, which is used from index 1. The
' virtual grid trgCustasProcesso reads and edits that array through its Fetch, CellValidate,
' RowInsert and RowDelete events. Leaving mskProcesso resolves the typed text to a cdProcesso;
' then MostraDados fills the array and the running total locValor, and subMostraLabelsProcesso
' fills the read-only labels. Saving deletes every Custas row of the process and inserts the array
' again in one transaction, while deleting removes them all. The queries share glbSQL, and the
' code lookups and the delete check read the shared glbSnapShot, so each call overwrites the
' previous query's text or results.
Imports VB = Microsoft.VisualBasic
Imports TalmeRia = LannoLia.modTALMERIA
Imports SUSql = LannoLia.modSUSQL
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

''' <summary>
''' The grid keeps no data of its own: rows appear by changing locCustasProcesso and setting
''' trgCustasProcesso.Rows to its upper bound, and index 0 of the array stays unused.
''' </summary>
Friend Class frmCustasProcesso
    Inherits PrilaLio.SUForm

    'Buffer de ambiente que indica se os dados já existem no banco de dados
    Dim snpCustas As VBLibrary.DAORecordset
    ''' <summary>
    ''' Set to "INC" for each row the save inserts and used as the prefix of the log text; if the
    ''' save inserts no row, it keeps its earlier value.
    ''' </summary>
    Dim locInAlteracao As String
    'Variável auxiliar "contador"
    Dim locContador As Short
    'Grid da Lista Gerenciada
    Dim locCustasProcesso() As typCustasProcesso
    ''' <summary>
    ''' Running total of vldasCustas shown in lblTotalCustas: Limpa_Form zeroes it, MostraDados adds
    ''' each loaded row, and validation of the value column adds the difference between the new and
    ''' the old value.
    ''' </summary>
    Dim locValor As Decimal

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Returns the dsTipoAcao of the TIPOACAO row matching both codes, or an empty string when none
    ''' matches or the query fails; both arguments pass through Val, so non-numeric text becomes 0.
    ''' </summary>
    Public Function ProcuraTipoAcao(ByVal PAREA As String, ByVal PTIPOACAO As String) As String
        On Error GoTo error_Renamed

        ProcuraTipoAcao = ""

        glbSQL = "SELECT DSTIPOACAO FROM TIPOACAO WHERE " & "CDAREA = " & Val(PAREA) & " AND " & "CDTIPOACAO = " & Val(PTIPOACAO)

        ' No recordset argument is passed here, and the result is read from the shared
        ' glbSnapShot, so it must be read before any other query runs.
        If supCreateRecordset(glbSQL, 0, TalmeRia.glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            If Not glbSnapShot.EOF Then
                ProcuraTipoAcao = CStr(glbSnapShot("dsTipoAcao").Value)
            End If
            glbSnapShot.Close()
        End If

        Exit Function

error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 retries the failed statement with Resume; any other result leaves the
        ' function with the empty string set at its start.
        If TalmeRia.supVerificaErro(Err) = 1 Then
            Resume
        End If

    End Function

    Private Sub mskProcesso_ClickButton() Handles mskProcesso.ButtonClick
        On Error GoTo error_Renamed

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' The chosen key comes back in glbItemSelect, and an empty value means nothing was picked.
        Call modPCPROJET.funConsultaTabela("Pessoa_Processo")

        If Not Len(CStr(glbItemSelect)) = 0 Then
            mskProcesso.Text = CStr(glbItemSelect)
            ' TAB moves focus off the field, so the Leave handler loads the chosen process as if
            ' it had been typed.
            SendKeys("{TAB}", False)
        Else
            Call supVoltaCampo(CObj(mskProcesso))
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 retries the failing statement, 2 clears the whole form, and any other
        ' result just leaves the handler.
        Select Case TalmeRia.supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call TalmeRia.supLimpaForm(CObj(Me))
        End Select
    End Sub

    ''' <summary>
    ''' Opened by mskProcesso_Leave and closed by mskProcesso_LostFocus_ApresentaDadosTela once the
    ''' data is on screen.
    ''' </summary>
    Private snpProcesso As VBLibrary.DAORecordset
    Private Sub mskProcesso_Leave() Handles mskProcesso.Leave
        On Error GoTo error_Renamed

        ' An invalid or empty field ends the handler and leaves the form as it is.
        If Not TalmeRia.supValidaCampo(CObj(mskProcesso)) Then
            Exit Sub
        End If

        If Not TalmeRia.supCampoPreenchido(CObj(mskProcesso)) Then
            Exit Sub
        End If

        ' The text is matched as a numeric cdProcesso through Val, so "0012345-67" searches code
        ' 12345, and also as an exact nrDistribuicao string, with embedded double quotes doubled
        ' inside the SQL literal.
        glbSQL = "Select * from Processo where cdprocesso = " & Val(mskProcesso.Text)
        glbSQL = glbSQL & " OR nrDistribuicao = " & """" & Replace(mskProcesso.Text, """", """""") & """"

        If Not supCreateRecordset(glbSQL, 0, _
                  glbDatabase, _
                  glbDataBaseODBC, _
                  TipoRecordset.RECORDSET_SNAPSHOT, _
                  glbPlataforma, _
                  snpProcesso) Then Exit Sub

        ' No match: the user is warned and focus goes back to the field.
        If snpProcesso.EOF Then
            Call snpProcesso.Close()
            Call supSMsgBox("Processo não cadastrado!", _
                         vbExclamation + vbOKOnly)
            Call supVoltaCampo(CObj(mskProcesso))
        ElseIf snpProcesso.RecordCount > 1 Then
            ' More than one row matched, for instance one by code and another by distribution
            ' number, so the typed text is handed to the Processo_Distribuicao lookup through
            ' glbItemSelect and the user chooses one.
            glbItemSelect = mskProcesso.Text
            Call modPCPROJET.funConsultaTabela("Processo_Distribuicao")
            If Not Len(CStr(glbItemSelect)) = 0 Then
                ' The selection is reduced to its numeric value, so mskProcesso holds a cdProcesso
                ' from here on.
                mskProcesso.Text = CStr(Val(CStr(glbItemSelect)))
                Call mskProcesso_LostFocus_ApresentaDadosTela()
            Else
                Call supVoltaCampo(CObj(mskProcesso))
            End If
        Else
            ' Exactly one row: the field is rewritten with that row's cdProcesso, so a typed
            ' distribution number is replaced by the key that the later queries filter on.
            mskProcesso.Text = CStr(Val(snpProcesso("cdProcesso").Value))
            Call mskProcesso_LostFocus_ApresentaDadosTela()
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call TalmeRia.supLimpaForm(CObj(Me))
        End Select
    End Sub

    ''' <summary>
    ''' Callers must have snpProcesso open. Locking mskProcesso keeps the key from changing under
    ''' the loaded rows until Limpa_Form enables it again.
    ''' </summary>
    Private Sub mskProcesso_LostFocus_ApresentaDadosTela()
        'Traz os dados para a tela
        Call MostraDados()
        Call snpProcesso.Close()
        sbbButtonBar.ButtonEnabled("Grava") = True
        sbbButtonBar.ButtonEnabled("Exclui") = True
        mskProcesso.Enabled = False
    End Sub

    ''' <summary>
    ''' Each permission, confirmation and authorization check ends the handler silently when it
    ''' fails.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo error_Renamed

        If Not supPermiteExclusao(CObj(Me), False, True) Then Exit Sub

        If Not supConfirmaExclusao() Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(CObj(sbbButtonBar.Menu), sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        ' The rows are read again before deleting, so a process whose Custas are already gone gets
        ' a message instead of an empty delete.
        glbSQL = "Select cdProcesso from Custas where"
        glbSQL = glbSQL & " cdProcesso = " & Val(mskProcesso.Text)

        If supCreateRecordset(glbSQL, 0, _
                      glbDatabase, _
                      glbDataBaseODBC, _
                      TipoRecordset.RECORDSET_SNAPSHOT, _
                      glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If glbSnapShot.EOF Then
            Call glbSnapShot.Close()
            Call supSMsgBox("MXXXX - Registro foi excluído por outro usuário!", vbExclamation + vbOKOnly)
        Else
            Call glbSnapShot.Close()
            ' The log entry and the DELETE share one transaction; if either fails, supRollback
            ' undoes both and the form keeps its data.
            supBeginTrans()

            glbSqlLog = "EXC CUSTAS-cdProcesso:" & mskProcesso.Text
            If Not supLogAtualizacao(CObj(mdiPrincipal.mnuManCustasProcesso), glbSqlLog) Then
                Call supRollback()
                Exit Sub
            End If

            'Exclui o Lookup
            glbSQL = "DELETE FROM Custas WHERE "
            glbSQL = glbSQL & " cdProcesso = " & Val(mskProcesso.Text)

            If Not supCreateRecordset(glbSQL, 0, _
                          glbDatabase, _
                          glbDataBaseODBC, _
                          TipoRecordset.RECORDSET_EXECUTE, _
                          glbPlataforma) Then
                Call supRollback()
                Exit Sub
            End If

            supCommitTrans()
        End If

        'Limpa os objetos da tela
        Call supLimpaForm(CObj(Me))
        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub

    ''' <summary>
    ''' Saves by replacement: every Custas row of the process is deleted and the array rows are
    ''' inserted again with new sequence numbers, all inside one transaction.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        On Error GoTo error_Renamed
        Dim locSql As String = ""
        Dim locMSG As String = ""

        If Not supPermiteGravacao(CObj(Me), False, True) Then Exit Sub

        ' Every array row from index 1 is checked, and any row with value 0 stops the save; this
        ' includes a blank row just added by IncluiNovaLinha, whose vldasCustas is still the
        ' default 0.
        For locContador = 1 To VB6ArrayMethods.UBound6(locCustasProcesso, 1)
            If locCustasProcesso(locContador).vldasCustas = 0 Then
                Call supSMsgBox("Não é permitido informar Custas com valor zerado!", vbExclamation + vbOKOnly)
                supVoltaCampo(CObj(trgCustasProcesso))
                Exit Sub
            End If
        Next

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        locMSG = ""
        If Not supVerificaAutorizacao(CObj(sbbButtonBar.Menu), sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        Dim seqcustas As Short

        ' A failure of the DELETE, of any INSERT or of the log call rolls the transaction back.
        supBeginTrans()

        'Limpa Todas as custas Existentes da Chave Primária
        glbSQL = "Delete from Custas WHERE cdprocesso = " & Val(mskProcesso.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            supRollback()
            ' ErrorUpdate clears the form after the rollback, so the edits in the grid are
            ' dropped.
            GoTo ErrorUpdate
        End If

        ' nrSequencia is renumbered from 1 on every save: three rows get 1, 2 and 3 whatever
        ' numbers they had before, because their old rows were just deleted.
        seqcustas = 1


        For locContador = 1 To VB6ArrayMethods.UBound6(locCustasProcesso, 1)
            ' A row whose cdTipoCustas is 0 (Nothing for a Short) ends the loop, so rows after it
            ' are not inserted.
            If locCustasProcesso(locContador).cdTipoCustas = Nothing Then
                Exit For
            End If

            'Verifica se é inclusão
            If locCustasProcesso(locContador).dtInclusao = "" Then
                ' A row with no date gets the current date and time, which is kept in the array as
                ' well as inserted.
                locCustasProcesso(locContador).dtInclusao = CStr(VB.Now)
            End If
            locInAlteracao = "INC"

            glbSQL = "INSERT INTO Custas ("
            glbSQL = glbSQL & "cdProcesso, "
            glbSQL = glbSQL & "nrSequencia, "
            glbSQL = glbSQL & "vldasCustas, "
            glbSQL = glbSQL & "dtTipoCustas, "
            glbSQL = glbSQL & "cdTipoCustas) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Val(mskProcesso.Text)
            glbSQL = glbSQL & ", " & seqcustas
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locCustasProcesso(locContador).vldasCustas)
            ' Format6 with MM/DD/YYYY writes the month first and drops the time part before the
            ' value is wrapped in # delimiters.
            glbSQL = glbSQL & ", " & "#" & VB6Methods.Format6(locCustasProcesso(locContador).dtInclusao, "MM/DD/YYYY", 0, 0) & "# "
            glbSQL = glbSQL & ", " & locCustasProcesso(locContador).cdTipoCustas
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback()
                GoTo ErrorUpdate
            End If

            seqcustas = seqcustas + 1

        Next locContador

        ' Keeps the last INSERT text so glbSQL can be set back to it after the log call.
        locSql = glbSQL

        ' One log entry is written per save, carrying the process key rather than one entry per
        ' inserted row.
        glbSqlLog = locInAlteracao & " CUSTAS-cdProcesso:" & mskProcesso.Text
        If Not supLogAtualizacao(CObj(mdiPrincipal.mnuManCustasProcesso), glbSqlLog) Then
            supRollback()
            Exit Sub
        End If

        'Mostra, no campo mensagem, a ultima atualizacao
        glbSQL = locSql

        supCommitTrans()

' Reached both after a commit and after a rollback; in both cases the form is cleared.
ErrorUpdate:

        If Not locMSG = "" Then
            Call supSMsgBox(locMSG, _
                                  vbInformation + vbOKOnly)
        End If

        Call supLimpaForm(CObj(Me))

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
error_Renamed:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select


    End Sub
    ''' <summary>
    ''' Leaves the screen empty, with focus on mskProcesso ready for a new process.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo error_Renamed

        Call Limpa_Form()
        Call supVoltaCampo(CObj(mskProcesso))

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub
    ''' <summary>
    ''' Sets help ids, transparent labels and button permissions, centers the form inside
    ''' mdiPrincipal and starts from a cleared screen.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo error_Renamed

        Call modPCPROJET.subPoeHelpContexIdObjetos(Me)
        Call supTornaLabelTransparente(CObj(Me))
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call supAtribuiPermissaoBotoes(CObj(Me))

        ' Centering example: a parent ScaleHeight of 600 and a form Height of 400 give Top = 300 -
        ' 200 = 100.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        'Limpa o formulario
        Call Limpa_Form()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Errors are ignored, so closing snpCustas never blocks the unload, for example when
        ' MostraDados has already closed it.
        On Error Resume Next

        'Fecha os snapshots
        Call snpCustas.Close()
    End Sub

    ''' <summary>
    ''' locCustasProcesso keeps its old contents here; only MostraDados redimensions it, while the
    ''' grid is emptied by setting Rows to 0.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo error_Renamed


        'Desabilita alguns elementos da tela
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False


        'Atribui valores padroes as variaveis de tela
        mskProcesso.Text = ""
        lblTotalCustas.Caption = ""
        locValor = 0
        mskProcesso.Enabled = True
        lblnrDistribuicao.Caption = ""
        lbldsAssunto.Caption = ""
        lbldsTipo.Caption = ""
        lbldsArea.Caption = ""
        lblnmAutor.Caption = ""
        lblnmReu.Caption = ""
        trgCustasProcesso.Rows = 0
        Dim Vetor(0) As Object
        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub

    ''' <summary>
    ''' The save button is enabled even when the process has no Custas rows yet, so a first list can
    ''' be entered.
    ''' </summary>
    Private Sub MostraDados()
        On Error GoTo error_Renamed

        glbSQL = "SELECT * FROM Custas"
        glbSQL = glbSQL & " where cdProcesso =" & Val(mskProcesso.Text)
        glbSQL = glbSQL & " order by cdProcesso"


        If Not supCreateRecordset(glbSQL, 0, _
                      glbDatabase, _
                      glbDataBaseODBC, _
                      TipoRecordset.RECORDSET_SNAPSHOT, _
                      glbPlataforma, _
                      snpCustas) Then Exit Sub
        sbbButtonBar.ButtonEnabled("Grava") = True

        If Not snpCustas.EOF Then
            sbbButtonBar.ButtonEnabled("Exclui") = True
            ' Moving to the last record and back makes RecordCount cover all rows before the array
            ' is sized from it.
            snpCustas.MoveLast(0)
            snpCustas.MoveFirst()
            ' Sized to RecordCount with index 0 unused: 3 records give bounds 0..3, and the loop
            ' fills 1..3.
            ReDim locCustasProcesso(snpCustas.RecordCount)

            For locContador = 1 To snpCustas.RecordCount
                locCustasProcesso(locContador).cdTipoCustas = CShort(snpCustas("cdTipoCustas").Value)
                ' Each row's description comes from its own TIPOCUSTAS query through
                ' funProcuradsTipoCustas.
                locCustasProcesso(locContador).dsCustas = funProcuradsTipoCustas(CStr(snpCustas("cdTipoCustas").Value))
                locCustasProcesso(locContador).dtInclusao = CStr(snpCustas("dtTipoCustas").Value)
                ' Passing the value through Format6 and CDec rounds it to two decimals, so 12.346
                ' is stored as 12.35.
                locCustasProcesso(locContador).vldasCustas = CDec(VB6Methods.Format6(snpCustas("vldascustas").Value, "###,###,##0.00", 0, 0))
                ' locValor is only added to here; Limpa_Form is what sets it back to 0.
                locValor = locValor + locCustasProcesso(locContador).vldasCustas
                lblTotalCustas.Caption = VB6Methods.Format6(locValor, "###,###,##0.00", 0, 0)
                snpCustas.MoveNext()
            Next
            ' The grid gets one row per record, so Fetch asks for rows 1 to RecordCount.
            trgCustasProcesso.Rows = VB6ArrayMethods.UBound6(locCustasProcesso, 1)

            trgCustasProcesso.Refresh(0)

        Else
            ' No rows yet: the array starts at bounds 0..0 and IncluiNovaLinha grows it to one
            ' blank row for the user to type in.
            ReDim locCustasProcesso(0)
            Call IncluiNovaLinha()
        End If

        'Fecha os snapshots
        Call snpCustas.Close()

        ' subMostraLabelsProcesso has no error handler of its own, so an error there is caught by
        ' this method's handler.
        Call subMostraLabelsProcesso()

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select

    End Sub

    ''' <summary>
    ''' Chains lookups: distribution number, Area, TipoAcao, Assunto, then the people of the
    ''' process. Each later lookup runs only when the query before it succeeded, and a missing row
    ''' blanks just its own label.
    ''' </summary>
    Public Sub subMostraLabelsProcesso()
        Dim snpProcessoWork As VBLibrary.DAORecordset, snpPessoaProcesso As VBLibrary.DAORecordset, snpDescrArea As VBLibrary.DAORecordset, snpDescrTipoAcao As VBLibrary.DAORecordset, snpDescrAssunto As VBLibrary.DAORecordset

        glbSQL = "SELECT cdprocesso, nrDistribuicao, cdarea, cdTipoAcao, cdAssunto FROM Processo "
        glbSQL = glbSQL & " Where cdProcesso = " & Val(mskProcesso.Text)

        If supCreateRecordset(glbSQL, 0, _
                          glbDatabase, _
                          glbDataBaseODBC, _
                          TipoRecordset.RECORDSET_SNAPSHOT, _
                          glbPlataforma, _
                          snpProcessoWork) = True Then

            If Not snpProcessoWork.EOF Then
                lblnrDistribuicao.Caption = funProcuraNrDistribuicao(mskProcesso.Text)
                'Busca a descrição da Area
                glbSQL = "SELECT * FROM Area where cdArea = " & snpProcessoWork("cdarea").Value
                If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma, _
                              snpDescrArea) = True Then

                    If Not snpDescrArea.EOF Then
                        lbldsArea.Caption = CStr(snpDescrArea("dsArea").Value)
                    Else
                        lbldsArea.Caption = ""
                    End If

                    Call snpDescrArea.Close()

                    'Busca a descrição do tipo
                    glbSQL = "SELECT * FROM TipoAcao where cdArea = " & snpProcessoWork("cdarea").Value
                    ' TipoAcao is keyed by area and action type together, and Assunto by all three
                    ' codes, so each description needs the parent codes from the Processo row.
                    glbSQL = glbSQL & " AND cdtipoAcao = " & snpProcessoWork("cdtipoacao").Value

                    If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma, _
                              snpDescrTipoAcao) = True Then

                        If Not snpDescrTipoAcao.EOF Then
                            lbldsTipo.Caption = CStr(snpDescrTipoAcao("dsTipoAcao").Value)
                        Else
                            lbldsTipo.Caption = ""
                        End If

                        Call snpDescrTipoAcao.Close()

                        'Busca a descrição do assunto
                        glbSQL = "SELECT * FROM Assunto where cdArea = " & snpProcessoWork("cdarea").Value
                        glbSQL = glbSQL & " and cdtipoAcao = " & snpProcessoWork("cdtipoacao").Value
                        glbSQL = glbSQL & " and cdAssunto = " & snpProcessoWork("cdassunto").Value

                        If supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.RECORDSET_SNAPSHOT, _
                                  glbPlataforma, _
                                  snpDescrAssunto) = True Then

                            If Not snpDescrAssunto.EOF Then
                                lbldsAssunto.Caption = CStr(snpDescrAssunto("dsAssunto").Value)
                            Else
                                lbldsAssunto.Caption = ""
                            End If
                            snpDescrAssunto.Close()

                            'Busca da pessoa
                            glbSQL = "SELECT PessoaProcesso.cdProcesso, PessoaProcesso.inTipoPessoa, Pessoa.nmPessoa, PessoaProcesso.inPrincipalPessoa "
                            glbSQL = glbSQL & "FROM Pessoa INNER JOIN PessoaProcesso ON "
                            glbSQL = glbSQL & "Pessoa.cdPessoa = PessoaProcesso.cdPessoa "
                            glbSQL = glbSQL & " Where PessoaProcesso.cdProcesso = " & snpProcessoWork("cdProcesso").Value

                            If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma, _
                              snpPessoaProcesso) = True Then

                                ' Every person row is checked, and a later qualifying row
                                ' overwrites the caption, so the last match is shown; if no row
                                ' qualifies, lblnmAutor and lblnmReu keep what they held before.
                                Do While Not snpPessoaProcesso.EOF

                                    'Busca do AUTOR
                                    If snpPessoaProcesso("inTipoPessoa").Value = 1 Or (snpPessoaProcesso("inTipoPessoa").Value = 14 And snpPessoaProcesso("inPrincipalPessoa").Value = "S") Then
                                        lblnmAutor.Caption = CStr(snpPessoaProcesso("nmPessoa").Value)
                                    End If

                                    'Busca do Réu
                                    If snpPessoaProcesso("inTipoPessoa").Value = 2 Or (snpPessoaProcesso("inTipoPessoa").Value = 15 And snpPessoaProcesso("inPrincipalPessoa").Value = "S") Then
                                        lblnmReu.Caption = CStr(snpPessoaProcesso("nmPessoa").Value)
                                    End If

                                    snpPessoaProcesso.MoveNext()
                                Loop

                                Call snpPessoaProcesso.Close()
                            End If
                        End If
                    End If
                End If
            End If

            Call snpProcessoWork.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs no query itself: it fills the shared glb* settings that describe a list of processes
    ''' linked to one person, with the title, cdProcesso as the return column, the column names and
    ''' widths, and SQL filtered on glbItemSelect.
    ''' </summary>
    Public Sub subConsultaCustasProcesso()
        On Error GoTo error_Renamed


        VB6Methods.DoEvents6()

        glbConnect = TalmeRia.glbDatabase.Connect

        'Atribui os valores default as variaveis de tela
        glbTituloConsulta = ""
        glbNomeTabela = ""
        glbCampo = ""
        glbRetorno = ""
        glbSQL = ""
        glbNomeColunas = ""
        glbTamanhoColunas = ""

        ' glbConnect takes the ODBC connection string unless glbPlataforma is 1, when it is set
        ' empty, so the value read from glbDatabase above is always replaced.
        If glbPlataforma <> 1 Then
            glbConnect = glbDataBaseODBC.Connect
        Else
            glbConnect = ""
        End If

        'A consulta depende da opcao de pesquisa selecionada
        glbTituloConsulta = "Processo"
        glbNomeTabela = ""
        glbCampo = "@cdProcesso nrDistribuicao "
        glbRetorno = "cdProcesso"

        glbSQL = "SELECT Processo.cdProcesso, Processo.nrDistribuicao, PessoaProcesso.cdPessoa "
        glbSQL = glbSQL & "FROM Processo INNER JOIN PessoaProcesso ON Processo.cdProcesso = PessoaProcesso.cdProcesso"
        ' glbItemSelect goes into the SQL text as it is, so it must already hold the person code
        ' when this runs.
        glbSQL = glbSQL & " WHERE (PessoaProcesso.cdPessoa = " & glbItemSelect & ")"

        glbNomeColunas = "[Código Processo] [Número Processo] "

        glbMensagemConsulta = " "
        ' One width for each of the two bracketed column names.
        glbTamanhoColunas = "20 20"


        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select

    End Sub

    Private Sub trgCustasProcesso_ClickButton() Handles trgCustasProcesso.ButtonClick
        On Error GoTo error_Renamed

        ' Only the first column acts on the button; the chosen code is written into the current
        ' cell and TAB moves on to the next cell.
        If trgCustasProcesso.ColumnIndex = 1 Then
            Call modPCPROJET.funConsultaTabela("TipoCustas")

            If Not Len(CStr(glbItemSelect)) = 0 Then
                trgCustasProcesso.ColumnText(CShort(trgCustasProcesso.ColumnIndex)) = CStr(glbItemSelect)
                SendKeys("{TAB}", False)

                ' Resetting glbItemSelect to Null keeps a later lookup from seeing this selection.
                glbItemSelect = VB6VariantMethods.Null6
            Else
                ' Nothing picked: the cursor goes back to the start of the cell.
                SendKeys("{Home}", False)
            End If
        End If

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select

    End Sub
    ''' <summary>
    ''' Appends one default row (code 0, value 0, no date); because index 0 is unused, the new upper
    ''' bound is also the grid's row count.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        On Error GoTo error_Renamed

        ReDim Preserve locCustasProcesso(VB6ArrayMethods.UBound6(locCustasProcesso, 1) + 1)
        trgCustasProcesso.Rows = VB6ArrayMethods.UBound6(locCustasProcesso, 1)


        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select

    End Sub

    ''' <summary>
    ''' The removal works on trgCustasProcesso.RowIndex, not on the Row argument.
    ''' </summary>
    Private Sub trgCustasProcesso_ExcluirLinha(ByVal Row As Integer) Handles trgCustasProcesso.RowDelete
        Call ExcluiLinha()
    End Sub
    ''' <summary>
    ''' Deleting row 2 of 3 copies row 3 into slot 2 and shrinks the bounds from 0..3 to 0..2.
    ''' </summary>
    Private Sub ExcluiLinha()
        On Error GoTo error_Renamed
        Dim loccont As Short

        If trgCustasProcesso.RowIndex > 0 Then

            'Arrumar o array
            For loccont = trgCustasProcesso.RowIndex + 1 To trgCustasProcesso.Rows
                locCustasProcesso(loccont - 1).cdTipoCustas = locCustasProcesso(loccont).cdTipoCustas
                locCustasProcesso(loccont - 1).dsCustas = locCustasProcesso(loccont).dsCustas
                locCustasProcesso(loccont - 1).dtInclusao = locCustasProcesso(loccont).dtInclusao
                locCustasProcesso(loccont - 1).vldasCustas = locCustasProcesso(loccont).vldasCustas
            Next

            'Elimina a ultima linha
            ReDim Preserve locCustasProcesso(VB6ArrayMethods.UBound6(locCustasProcesso, 1) - 1)
            ' When the only row is deleted, a blank one is added back, so this path never leaves
            ' the grid at zero rows.
            If VB6ArrayMethods.UBound6(locCustasProcesso, 1) = 0 Then
                Call IncluiNovaLinha()
            Else
                trgCustasProcesso.Rows = VB6ArrayMethods.UBound6(locCustasProcesso, 1)
            End If
        End If


        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub
    ''' <summary>
    ''' Supplies each cell's text on demand: Row indexes locCustasProcesso directly and col picks
    ''' the field, and the description is queried from TIPOCUSTAS again on every fetch.
    ''' </summary>
    Private Sub trgCustasProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCustasProcesso.Fetch
        On Error GoTo error_Renamed

        Select Case col
            Case 1 'Código do Tipo de Custas
                ' A blank row shows its default code as "0".
                Value = CStr(CShort(locCustasProcesso(Row).cdTipoCustas))

            Case 2 ' Descrição do Tipo de Custas
                Value = funProcuradsTipoCustas(CStr(CShort(locCustasProcesso(Row).cdTipoCustas)))

            Case 3 ' Data de Inclusãp
                Value = CStr(locCustasProcesso(Row).dtInclusao)
            Case 4 ' Valor
                Value = CStr(locCustasProcesso(Row).vldasCustas)
        End Select

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub
    ''' <summary>
    ''' Returns dsTipoCustas for the code, or an empty string when no row matches or the query
    ''' fails; CellValidate uses the empty result to refuse unknown codes. It overwrites glbSQL and
    ''' glbSnapShot, so callers must not rely on either across the call.
    ''' </summary>
    Public Function funProcuradsTipoCustas(ByVal PTPCUSTAS As String) As String
        On Error GoTo error_Renamed

        funProcuradsTipoCustas = ""

        glbSQL = "SELECT dsTipoCustas FROM TIPOCUSTAS WHERE " & "cdTipoCustas = " & Val(PTPCUSTAS)

        If supCreateRecordset(glbSQL, 0, _
                  glbDatabase, _
                  glbDataBaseODBC, _
                  TipoRecordset.RECORDSET_SNAPSHOT, _
                  glbPlataforma) = True Then
            If Not glbSnapShot.EOF Then
                funProcuradsTipoCustas = CStr(glbSnapShot("dsTipoCustas").Value)
            End If
            glbSnapShot.Close()
        End If

        Exit Function

error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume
        End If

    End Function

    ''' <summary>
    ''' Always appends at the end of the array, whatever Row the grid reports.
    ''' </summary>
    Private Sub trgCustasProcesso_InserirLinha(ByVal Row As Integer) Handles trgCustasProcesso.RowInsert
        Call IncluiNovaLinha()
    End Sub
    ''' <summary>
    ''' Stores one edited cell into locCustasProcesso; setting Cancel to True refuses the value.
    ''' </summary>
    Private Sub trgCustasProcesso_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgCustasProcesso.CellValidate
        On Error GoTo error_Renamed


        If Not supValidaCampo(CObj(trgCustasProcesso)) Then Exit Sub


        Select Case col
            Case 1
                If Value = "" Then
                    Call supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation + vbOKOnly)
                    Cancel = True
                    Exit Sub
                End If

                ' An unknown code is refused before it reaches the array.
                If funProcuradsTipoCustas(Value) = "" Then
                    Call supSMsgBox("Tipo de custas não cadastrada!", vbExclamation + vbOKOnly)
                    Cancel = True
                    Exit Sub
                End If

                locCustasProcesso(Row).cdTipoCustas = CShort(Value)

                ' Fills the description column of the current row at once, without waiting for a
                ' Fetch.
                trgCustasProcesso.ColumnText(2) = funProcuradsTipoCustas(CStr(CShort(locCustasProcesso(Row).cdTipoCustas)))
            ' Column 3 accepts any text; the save formats it as a date when it builds the INSERT.
            Case 3
                If Value = "" Then
                    locCustasProcesso(Row).dtInclusao = CStr(VB.Now)
                Else
                    locCustasProcesso(Row).dtInclusao = Value
                End If
            Case 4

                ' The total moves by the difference between the new and the old value: an old 100
                ' with 150 typed adds 50, and 0 typed subtracts 100. The old value is read before
                ' the next statement overwrites it.
                locValor = locValor + (CDbl(Value) - CDbl(locCustasProcesso(Row).vldasCustas))
                lblTotalCustas.Caption = VB6Methods.Format6(locValor, "###,###,##0.00", 0, 0)
                ' The stored value is rounded to two decimals through Format6 and CDec.
                locCustasProcesso(Row).vldasCustas = CDec(VB6Methods.Format6(Value, "###,###,##0.00", 0, 0))
            ' Other columns, including the description column, are not stored.
            Case Else

        End Select

        Exit Sub
error_Renamed:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(CObj(Me))
        End Select


    End Sub
End Class
