''' <summary>
''' Lists the processes that have SAJ integration inconsistencies and lets the user act on them. The
''' user enters an optional process-code range and inclusion-date range on the Argumentos tab.
''' Moving to the Processos tab validates those arguments and, when they changed, runs
''' subCarregarDados, which fills loctabProcessos (one entry per process) and loctabErros (every
''' error row). Both grids read these arrays through Fetch events. Each row change copies the
''' selected process's errors into loctabErrosProcesso for the lower grid, and clicks on columns 7
''' to 10 open the stored document, export the sent or returned XML, or discard an intermediate
''' petition.
''' </summary>
Friend Class frmErroIntegraSAJ

    Public Sub New()
        MyBase.New()

        ' tabDados_Click has no Handles clause, so this line is what connects it to the tab
        ' control; without it, changing tabs never validates or searches.
        AddHandler tabDados.Click, AddressOf tabDados_Click
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Tab indexes of tabDados, used both to read which tab is showing and to switch to it from the
    ''' Enter handlers and the validators.
    ''' </summary>
    Friend Enum EnumAbas
        Argumentos
        Processos
    End Enum

    'Atributos
    Private loctabProcessos() As typSAJProcesso
    ''' <summary>
    ''' loctabErros holds one entry per returned error row across all processes, while
    ''' loctabErrosProcesso holds only the selected process's errors. All three arrays are indexed
    ''' from 1 so that grid row N maps to element N; element 0 is left as a placeholder by every
    ''' ReDim (0).
    ''' </summary>
    Private loctabErros() As typSAJErros
    Private loctabErrosProcesso() As typSAJErros
    ''' <summary>
    ''' loccdProcessoInicial, loccdProcessoFinal and the two date strings below keep the arguments
    ''' of the last search that ran. tabDados_Click compares them with the fields, and
    ''' subCarregarDados builds its WHERE clause from them.
    ''' </summary>
    Private loccdProcessoInicial As Integer
    Private loccdProcessoFinal As Integer
    Private locdtInclusaoInicial As String
    Private locdtInclusaoFinal As String

    'Métodos privados

    Private Sub Form_Load()
        On Error GoTo trata_erro

        ' Shared form setup helpers run first, before the search arguments are given their initial
        ' values.
        Call supAtribuiPermissaoBotoes(Me)
        Call subPoeHelpContexIdObjetos(Me)
        Call supTornaLabelTransparente(Me)
        Call supCentralizaForm(Me)

        'Inicia os argumentos de pesquisa
        loccdProcessoInicial = -1
        loccdProcessoFinal = -1
        ' Val of an empty field is 0 and an empty mask gives "", so -1 and "SemData" ensure the
        ' first switch to Processos sees changed arguments and runs the query.
        locdtInclusaoInicial = "SemData"
        locdtInclusaoFinal = "SemData"

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other value just leaves the routine. Every handler in this form
        ' that uses trata_erro follows this same pattern, except trgProcessos_ClickOnPoint.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Lookup button for the final process code. It first tries the Pessoa_Processo lookup and
    ''' falls back to the Processo lookup only when nothing was picked.
    ''' </summary>
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick
        On Error GoTo trata_erro

        Call funConsultaTabela("Pessoa_Processo")
        ' glbItemSelect is the shared result of funConsultaTabela, and an empty value means the
        ' lookup was cancelled.
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoFinal.Text = CType(glbItemSelect, String)
            ' Tabbing out after a pick moves focus to the next field, so that field's Enter
            ' handler (such as the range auto-fill) runs as if the user had tabbed.
            Call SendKeys("{TAB}", False)
        Else
            Call supVoltaCampo(mskcdProcessoFinal)
            Call funConsultaTabela("Processo")
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                ' In the Processo lookup path the code comes from supRetiraRetorno, not directly
                ' from glbItemSelect.
                mskcdProcessoFinal.Text = CType(supRetiraRetorno(), String)
                Call SendKeys("{TAB}", False)
            End If
        End If

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Fills an empty final code from the initial one. For example, typing 150 as the initial code
    ''' and tabbing here gives the range 150–150, a single process.
    ''' </summary>
    Private Sub mskcdProcessoFinal_Enter() Handles mskcdProcessoFinal.Enter
        tabDados.Tab = EnumAbas.Argumentos
        If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text = "" Then
            mskcdProcessoFinal.Text = mskcdProcessoInicial.Text
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the final-code lookup, writing to the initial field.
    ''' </summary>
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick
        On Error GoTo trata_erro

        Call funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoInicial.Text = CType(glbItemSelect, String)
            Call SendKeys("{TAB}", False)
        Else
            Call supVoltaCampo(mskcdProcessoInicial)
            Call funConsultaTabela("Processo")
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                mskcdProcessoInicial.Text = CType(supRetiraRetorno(), String)
                Call SendKeys("{TAB}", False)
            End If
        End If

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the final-code auto-fill: an empty initial code takes the final code.
    ''' </summary>
    Private Sub mskcdProcessoInicial_Enter() Handles mskcdProcessoInicial.Enter
        tabDados.Tab = EnumAbas.Argumentos
        If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "" Then
            mskcdProcessoInicial.Text = mskcdProcessoFinal.Text
        End If
    End Sub

    ''' <summary>
    ''' Same auto-fill rule applied to the inclusion dates: an empty final date takes the initial
    ''' date.
    ''' </summary>
    Private Sub mskdtInclusaoFinal_Enter() Handles mskdtInclusaoFinal.Enter
        tabDados.Tab = EnumAbas.Argumentos
        If mskdtInclusaoInicial.Text <> "" And mskdtInclusaoFinal.Text = "" Then
            mskdtInclusaoFinal.Text = mskdtInclusaoInicial.Text
        End If
    End Sub

    Private Sub mskdtInclusaoInicial_Enter() Handles mskdtInclusaoInicial.Enter
        tabDados.Tab = EnumAbas.Argumentos
        If mskdtInclusaoInicial.Text = "" And mskdtInclusaoFinal.Text <> "" Then
            mskdtInclusaoInicial.Text = mskdtInclusaoFinal.Text
        End If
    End Sub

    ''' <summary>
    ''' Clears the arguments, both grids and all three arrays. It also restores the same -1 and
    ''' "SemData" values Form_Load sets, so the next switch to Processos queries again even if the
    ''' fields are left empty.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo trata_erro

        'Limpeza dos argumentos de consulta
        mskcdProcessoInicial.Clear()
        mskcdProcessoFinal.Clear()
        mskdtInclusaoInicial.Clear()
        mskdtInclusaoFinal.Clear()
        ' ReDim (0) keeps only the unused slot 0, so UBound becomes 0 and any later Rows = UBound
        ' gives an empty grid.
        ReDim loctabProcessos(0)
        ReDim loctabErros(0)
        ReDim loctabErrosProcesso(0)
        trgProcessos.Clear()
        trgListaErros.Clear()
        'Inicia os argumentos de pesquisa
        loccdProcessoInicial = -1
        loccdProcessoFinal = -1
        locdtInclusaoInicial = "SemData"
        locdtInclusaoFinal = "SemData"

        tabDados.Tab = EnumAbas.Argumentos
        Call supVoltaCampo(mskcdProcessoInicial)

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when the process range is usable: either both fields are empty, or both are
    ''' filled with initial ≤ final. On failure it shows the problem and moves focus back to a
    ''' field.
    ''' </summary>
    Private Function funValidaCamposProcesso() As Boolean
        Dim inRetorno As Boolean = False
        'Se estiver ok
        If mskcdProcessoInicial.Text = "" OrElse supCampoPreenchidoTab(mskcdProcessoFinal, tabDados, EnumAbas.Argumentos) Then
            ' An empty final code ends the checks here, so both empty is accepted; a final code
            ' with an empty initial code fails on the next check.
            If mskcdProcessoFinal.Text <> "" Then
                'Verifica se campo inicial foi preenchido
                If Not supCampoPreenchidoTab(mskcdProcessoInicial, tabDados, EnumAbas.Argumentos) Then
                    Exit Function
                End If
                'Se os processos estão coerentes
                If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                    ' Compared numerically with Val. For example, initial 120 and final 80 give
                    ' 120 > 80, so this message shows and the function returns False.
                    Call supSMsgBox("Processo inicial não pode ser maior que processo final.", vbExclamation)
                    Call supVoltaCampo(mskcdProcessoInicial)
                    Exit Function
                End If

            End If
            inRetorno = True
        End If

        Return inRetorno
    End Function

    ''' <summary>
    ''' Same structure as funValidaCamposProcesso for the inclusion dates. The order of checks is:
    ''' both fields filled, both valid dates, neither later than now, and initial not after final.
    ''' The first failure shows a message and returns False.
    ''' </summary>
    Private Function funValidaCamposDataInclusao() As Boolean

        Dim inRetorno As Boolean = False

        'Se estiver ok
        If mskdtInclusaoInicial.Text = "" OrElse supCampoPreenchidoTab(mskdtInclusaoFinal, tabDados, EnumAbas.Argumentos) Then
            ' When the final date is empty, all date checks are skipped and the result is True.
            If mskdtInclusaoFinal.Text <> "" Then

                'Verifica se campo inicial foi preenchido
                If Not supCampoPreenchidoTab(mskdtInclusaoInicial, tabDados, EnumAbas.Argumentos) Then
                    Exit Function
                End If

                'Verifica se campo inicial é data válida
                If Not supValidaData(mskdtInclusaoInicial, "") Then
                    Exit Function
                End If

                'Verifica se campo final é data válida
                If Not supValidaData(mskdtInclusaoFinal, "") Then
                    Exit Function
                End If

                'Verifica se a data inicial é maior que data corrente
                If CDate(mskdtInclusaoInicial.Text) > Now Then
                    ' Now includes the time of day, so a date of today still passes while any
                    ' later date fails.
                    Call supSMsgBox("Data inicial maior que data corrente.", vbExclamation)
                    Call supVoltaCampo(mskdtInclusaoInicial)
                    Exit Function
                End If

                'Verifica se a data final é maior que data corrente
                If CDate(mskdtInclusaoFinal.Text) > Now Then
                    Call supSMsgBox("Data final maior que data corrente.", vbExclamation)
                    Call supVoltaCampo(mskdtInclusaoFinal)
                    Exit Function
                End If

                'Se as datas estão coerentes
                If CDate(mskdtInclusaoInicial.Text) > CDate(mskdtInclusaoFinal.Text) Then
                    ' For example, initial 10/03 and final 05/03: both are valid and not in the
                    ' future, but initial > final, so this message names the final date and focus
                    ' returns to the initial field.
                    Call supSMsgBox("Data inicial maior que data final " & mskdtInclusaoFinal.Text & ".", vbExclamation)
                    Call supVoltaCampo(mskdtInclusaoInicial)
                    Exit Function
                End If

            End If

            inRetorno = True
        End If

        Return inRetorno

    End Function

    ''' <summary>
    ''' Virtual-mode cell supplier for the error grid. Row is 1-based and maps directly to
    ''' loctabErrosProcesso, which trgProcessos_RowChange fills before setting the row count.
    ''' </summary>
    Private Sub trgListaErros_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgListaErros.Fetch
        On Error GoTo trata_erro

        'Carrega o Grid
        Select Case col
            ' Column 1 is the error code and column 2 is the message; any other column leaves
            ' Value unchanged.
            Case 1
                Value = Trim(loctabErrosProcesso(Row).cdErro)

            Case 2
                Value = Trim(loctabErrosProcesso(Row).dsMensagem)

        End Select
        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the full message text as the tooltip for column 2, useful when the cell is too narrow
    ''' for it.
    ''' </summary>
    Private Sub trgListaErros_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgListaErros.FetchToolTip
        On Error GoTo trata_erro

        Select Case col
            Case 2
                Value = Trim(loctabErrosProcesso(Row).dsMensagem)
        End Select

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Entering either grid switches to the Processos tab, which triggers tabDados_Click's
    ''' validation and possible reload.
    ''' </summary>
    Private Sub trgListaErros_Enter() Handles trgListaErros.Enter
        tabDados.Tab = EnumAbas.Processos
    End Sub

    ''' <summary>
    ''' Handles clicks on the action columns. Columns 8 and 10 export XML whatever the integration
    ''' phase; columns 7 and 9 act only on rows whose phase is "Pet. Intermediária", matching what
    ''' trgProcessos_Fetch shows for those columns.
    ''' </summary>
    Private Sub trgProcessos_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgProcessos.ClickOnPoint

        On Error GoTo trata_erro
        Dim caminhoArquivo As String = ""

        ' Column 8 saves the XML that was sent. The file is named after the process code, placed
        ' in the application folder, and the user is asked whether to open it.
        If 8 = col Then
            ' Rows whose query result had no sent XML do nothing, so the controller is never asked
            ' for missing data.
            If Not loctabProcessos(Row).inXMLEnvio Then
                Exit Sub
            End If
            ' A blank path from SaveTextOnFile means nothing was saved, so the open-file prompt is
            ' skipped below.
            caminhoArquivo = TORRAVO.Utils.FileHelper.SaveTextOnFile(
            CType(New Global.IXRORA.Controlador.IntegracaoTJEControlador(), Global.IXRORA.Controlador.IIntegracaoTJEControlador).RetornaXMLEnvioIntegracaoErro(loctabProcessos(Row).cdProcesso), "XML", CStr(loctabProcessos(Row).cdProcesso), VisualBasic6_Support.App6.Path)

            If Not String.IsNullOrWhiteSpace(caminhoArquivo) Then

                Dim msg As String = "Arquivo salvo!" & Environment.NewLine & "Deseja visualizar o arquivo agora?"
                If supFMsgBox(msg, vbYesNo + vbInformation, 0) = vbYes Then
                    TORRAVO.Utils.FileHelper.Show(caminhoArquivo)
                End If
            End If
            Exit Sub
        ElseIf 10 = col Then
            ' Column 10 does the same for the returned XML. The file name gets the suffix "_RET"
            ' so that it does not overwrite a file saved from column 8 for the same process.
            If Not loctabProcessos(Row).inXMLRetorno Then
                Exit Sub
            End If
            caminhoArquivo = TORRAVO.Utils.FileHelper.SaveTextOnFile(
            CType(New Global.IXRORA.Controlador.IntegracaoTJEControlador(), Global.IXRORA.Controlador.IIntegracaoTJEControlador).RetornaXMLEnvioIntegracaoRetorno(loctabProcessos(Row).cdProcesso), "XML", loctabProcessos(Row).cdProcesso & "_RET", VisualBasic6_Support.App6.Path)

            If Not String.IsNullOrWhiteSpace(caminhoArquivo) Then

                Dim msg As String = "Arquivo salvo!" & Environment.NewLine & "Deseja visualizar o arquivo agora?"
                If supFMsgBox(msg, vbYesNo + vbInformation, 0) = vbYes Then
                    TORRAVO.Utils.FileHelper.Show(caminhoArquivo)
                End If
            End If
            Exit Sub
        End If

        ' Columns 7 and 9 only apply to intermediate petitions; clicks on other phases, or on any
        ' other column, end here.
        If loctabProcessos(Row).dsFaseIntegracao <> "Pet. Intermediária" Then
            Exit Sub
        End If

        Select Case col
            ' Column 7 opens the stored document identified by the process code and document
            ' sequence number.
            Case 7
                Call CarregaDocumentoBanco(loctabProcessos(Row).cdProcesso, _
                                                    loctabProcessos(Row).nrSequenciaDocumentoProcesso)


            ' Column 9 discards the petition after confirmation. The three statements below run
            ' inside one transaction, so a failure in any of them goes to trata_erro, which rolls
            ' back.
            Case 9
                If supFMsgBox("Deseja descartar a petição " & loctabProcessos(Row).dsDocumento & "?", vbYesNo + vbQuestion, 0) <> vbYes Then
                    Exit Sub
                End If

                'Executa o descarte da petição (na verdade apenas muda o status para 4)
                Call supBeginTrans()

                'Elimina o erro de integração, para o processo poder passar pelo ciclo da integração novamente
                glbSQL = "DELETE FROM InconsistenciaIntegracaoSAJ"
                ' Keys are concatenated straight from the row values already loaded into
                ' loctabProcessos.
                glbSQL = glbSQL & " WHERE cdEnvio = " & loctabProcessos(Row).cdEnvio
                glbSQL = glbSQL & " And   cdProcesso = " & loctabProcessos(Row).cdProcesso
                glbSQL = glbSQL & " And   nrSequenciaDocumentoProcesso = " & loctabProcessos(Row).nrSequenciaDocumentoProcesso
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, LannoLia.TipoRecordset), glbPlataforma) Then
                    GoTo trata_erro
                End If

                ' Removing the inconsistency, setting the petition's status to 4 and deleting its
                ' document together let the process go through the integration cycle again.
                glbSQL = "UPDATE SAJ_PetIntermediaria SET cdStatus = 4"
                glbSQL = glbSQL & " WHERE cdPetIntermediariaSAJ = " & loctabProcessos(Row).cdPetIntermediariaSAJ
                glbSQL = glbSQL & "   And cdProcesso = " & loctabProcessos(Row).cdProcesso
                glbSQL = glbSQL & "   And nrSequenciaDoc = " & loctabProcessos(Row).nrSequenciaDocumentoProcesso
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, LannoLia.TipoRecordset), glbPlataforma) Then
                    GoTo trata_erro
                End If

                glbSQL = "DELETE FROM DocumentoProcesso"
                glbSQL = glbSQL & " WHERE cdProcesso = " & loctabProcessos(Row).cdProcesso
                glbSQL = glbSQL & "   And cdTipoDocumento = 4"
                glbSQL = glbSQL & "   And nrSequencia = " & loctabProcessos(Row).nrSequenciaDocumentoProcesso
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, LannoLia.TipoRecordset), glbPlataforma) Then
                    GoTo trata_erro
                End If

                Call supCommitTrans()
                ' After the commit, the row is removed from the array and grid, and the error list
                ' is rebuilt for whichever row is now current.
                Call trgProcessos_ExcluirLinha(Row)
                Call trgProcessos_RowChange()

        End Select

        Exit Sub

trata_erro:
        ' Unlike the other handlers, any error here, including one in the XML branches or in
        ' CarregaDocumentoBanco, rolls back, shows the error text and clears the form, with no
        ' retry.
        Call supRollBack()
        Call supSMsgBox(Err.Description, vbCritical)
        Call supLimpaForm(Me)

    End Sub

    ''' <summary>
    ''' Removes one entry from loctabProcessos and shrinks the grid to match. This keeps the
    ''' invariant that grid row N shows element N and that Rows equals UBound.
    ''' </summary>
    Private Sub trgProcessos_ExcluirLinha(ByVal Row As Integer) Handles trgProcessos.RowDelete
        On Error GoTo trata_erro

        Dim i As Integer

        If Row <= 0 Then
            Exit Sub
        End If

        ' Shifts later entries down by one. For example, with 5 rows and Row = 2, elements 3..5
        ' move to 2..4; the old element 5 is then dropped by the ReDim below, and the grid gets 4
        ' rows.
        For i = Row + 1 To trgProcessos.Rows
            loctabProcessos(i - 1) = loctabProcessos(i)
        Next
        ReDim Preserve loctabProcessos(UBound(loctabProcessos) - 1)
        trgProcessos.Rows = UBound(loctabProcessos)
        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds loctabErrosProcesso from loctabErros for the process in the current row, then
    ''' redraws the error grid. Row 0 or below (no real row selected) leaves the list as it is.
    ''' </summary>
    Private Sub trgProcessos_RowChange() Handles trgProcessos.RowChange
        On Error GoTo trata_erro

        Dim i As Short
        Dim cdProcesso As Integer

        If trgProcessos.RowIndex <= 0 Then
            Exit Sub
        End If

        cdProcesso = loctabProcessos(trgProcessos.RowIndex).cdProcesso
        ReDim loctabErrosProcesso(0)
        ' Linear scan over every loaded error, starting at 1 to skip the placeholder slot. Matches
        ' are appended so the grid rows stay 1-based, in query order (by error code).
        For i = 1 To UBound(loctabErros)
            If cdProcesso = loctabErros(i).cdProcesso Then
                ReDim Preserve loctabErrosProcesso(UBound(loctabErrosProcesso) + 1)
                loctabErrosProcesso(UBound(loctabErrosProcesso)).cdErro = loctabErros(i).cdErro
                loctabErrosProcesso(UBound(loctabErrosProcesso)).dsMensagem = loctabErros(i).dsMensagem
            End If
        Next

        ' For example, a process with 3 matching errors gives UBound 3 and so 3 grid rows; a
        ' process with none gives 0 rows.
        trgListaErros.Rows = UBound(loctabErrosProcesso)
        Call trgListaErros.Refresh(0)

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Virtual-mode cell supplier for the process grid, reading from loctabProcessos by 1-based
    ''' row.
    ''' </summary>
    Private Sub trgProcessos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessos.Fetch
        On Error GoTo trata_erro

        'Carrega o Grid
        Select Case col
            Case 1
                Value = Trim(loctabProcessos(Row).cdProcesso)

            Case 2
                Value = Trim(loctabProcessos(Row).cdEnvio)

            Case 3
                Value = Trim(loctabProcessos(Row).dtInclusao)

            Case 4
                Value = Trim(loctabProcessos(Row).nrPasta)

            Case 5
                Value = Trim(loctabProcessos(Row).nmReu)

            Case 6
                Value = loctabProcessos(Row).dsFaseIntegracao

            Case 7
                ' Columns 7 to 10 return 0 where the click action in trgProcessos_ClickOnPoint
                ' applies and -1 where it does not. The same conditions are used there: the
                ' intermediate-petition phase for 7 and 9, and the XML flags for 8 and 10.
                Value = If(loctabProcessos(Row).dsFaseIntegracao = "Pet. Intermediária", 0, -1)
            Case 8
                Value = If(loctabProcessos(Row).inXMLEnvio, 0, -1)
            Case 9
                Value = If(loctabProcessos(Row).dsFaseIntegracao = "Pet. Intermediária", 0, -1)
            Case 10
                Value = If(loctabProcessos(Row).inXMLRetorno, 0, -1)
        End Select
        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgProcessos_Enter() Handles trgProcessos.Enter
        tabDados.Tab = EnumAbas.Processos
    End Sub

    ''' <summary>
    ''' Moving to the Processos tab searches again when the arguments differ from those of the last
    ''' search (Form_Load and Limpa leave values that differ from any entry); arguments that do not
    ''' validate send the user back to Argumentos.
    ''' </summary>
    Private Sub tabDados_Click(ByRef PreviousTab As Short)
        On Error GoTo trata_erro

        ' Only a move onto Processos does anything; switching back to Argumentos ends here.
        If tabDados.Tab <> EnumAbas.Processos Then
            Exit Sub
        End If

        ' The date checks run only after the process range passes, so at most one message is shown
        ' at a time.
        If Not funValidaCamposProcesso() OrElse Not funValidaCamposDataInclusao() Then
            tabDados.Tab = EnumAbas.Argumentos
            Exit Sub
        End If

        ' For example, after a search with the fields 100–250, returning to Processos with the
        ' same values finds no difference and keeps the loaded grid. Changing the final code to
        ' 300 reloads with 100–300.
        If loccdProcessoInicial <> Val(mskcdProcessoInicial.Text) OrElse loccdProcessoFinal <> Val(mskcdProcessoFinal.Text) _
           OrElse locdtInclusaoInicial <> mskdtInclusaoInicial.Text OrElse locdtInclusaoFinal <> mskdtInclusaoFinal.Text Then
            loccdProcessoInicial = CInt(Val(mskcdProcessoInicial.Text))
            loccdProcessoFinal = CInt(Val(mskcdProcessoFinal.Text))
            locdtInclusaoInicial = mskdtInclusaoInicial.Text
            locdtInclusaoFinal = mskdtInclusaoFinal.Text

            ' The hourglass is shown only around the query. If an error occurs, trata_erro resets
            ' the pointer.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            Call subCarregarDados()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End If

        Exit Sub

trata_erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Builds and runs the inconsistency query from the stored search arguments, then rebuilds
    ''' loctabProcessos and loctabErros from its rows and sizes the process grid. No result shows a
    ''' message and clears the form; a failure of supCreateRecordset leaves the previously loaded
    ''' arrays untouched.
    ''' </summary>
    Private Sub subCarregarDados()

        glbSQL = "SELECT DISTINCT PRC.cdProcesso, "
        ' Uses the process's cdEnvio, falling back to the inconsistency's cdEnvio when the process
        ' has none.
        glbSQL = glbSQL & "       (CASE WHEN PRC.cdEnvio Is NULL THEN II.cdEnvio ELSE PRC.cdEnvio END) as cdEnvio,"
        glbSQL = glbSQL & "       PRC.dtInclusao, "
        glbSQL = glbSQL & "       PRC.nrPasta,"
        glbSQL = glbSQL & "       REU.nmPessoa nmReu,"
        glbSQL = glbSQL & "       II.cdErro, "
        glbSQL = glbSQL & "       II.dsMensagem,"
        glbSQL = glbSQL & "       II.dsFaseIntegracao,"
        glbSQL = glbSQL & "       II.nrSequenciaDocumentoProcesso, "
        ' The XML columns themselves are not fetched. Only 0/1 presence flags are, and the XML is
        ' read on demand when column 8 or 10 is clicked.
        glbSQL = glbSQL & "       CASE WHEN II.XML_DADOS_ENVIO Is NULL THEN 0 ELSE 1 END inXMLEnvio, "
        glbSQL = glbSQL & "       CASE WHEN II.XML_DADOS_RETORNO Is NULL THEN 0 ELSE 1 END inXMLRetorno, "
        glbSQL = glbSQL & "       DP.dsDocumento,"
        glbSQL = glbSQL & "       DP.cdPetIntermediariaSAJ"
        glbSQL = glbSQL & " FROM Processo PRC"
        glbSQL = glbSQL & "  INNER JOIN PessoaProcesso PP "
        glbSQL = glbSQL & "         ON PP.cdProcesso = PRC.cdProcesso"
        glbSQL = glbSQL & "  INNER JOIN Pessoa REU "
        glbSQL = glbSQL & "         ON REU.cdPessoa = PP.cdPessoa"
        glbSQL = glbSQL & "  INNER JOIN InconsistenciaIntegracaoSAJ II"
        glbSQL = glbSQL & "         ON II.cdProcesso = PRC.cdProcesso"
        glbSQL = glbSQL & "  LEFT JOIN DocumentoProcesso DP"
        glbSQL = glbSQL & "        ON DP.cdProcesso = PRC.cdProcesso"
        glbSQL = glbSQL & "    And DP.nrSequencia = II.nrSequenciaDocumentoProcesso"
        glbSQL = glbSQL & " WHERE PRC.inNatureza = 'J'"
        glbSQL = glbSQL & " AND PP.inTipoPessoa IN (2,15)"
        glbSQL = glbSQL & " AND PP.inPrincipalPessoa = 'S'"

        ' The range filter is added when either stored code is above 0. For example, 100 and 250
        ' give "BETWEEN 100 AND 250"; after an empty search both are 0 and no range filter is
        ' added.
        If loccdProcessoInicial > 0 Or loccdProcessoFinal > 0 Then
            glbSQL = glbSQL & " AND PRC.cdProcesso BETWEEN " & loccdProcessoInicial & " AND " & loccdProcessoFinal
        End If
        ' Both dates must be non-empty. They are reformatted to YYYY-MM-DD for the SQL literal,
        ' while display uses DD/MM/YYYY.
        If locdtInclusaoInicial <> "" And locdtInclusaoFinal <> "" Then
            glbSQL = glbSQL & " AND PRC.dtInclusao BETWEEN '" & VBLibrary.VB6Methods.Format6(locdtInclusaoInicial, "YYYY-MM-DD", 0, 0) & "' AND '" & VBLibrary.VB6Methods.Format6(locdtInclusaoFinal, "YYYY-MM-DD", 0, 0) & "'"
        End If

        ' Ordering by process code makes rows of the same process consecutive, which the grouping
        ' loop below relies on.
        glbSQL = glbSQL & " ORDER BY PRC.cdProcesso, II.cdErro"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, LannoLia.TipoRecordset), glbPlataforma) Then
            Exit Sub
        End If

        ' An empty result clears the form, which also discards what the previous search had
        ' loaded.
        If glbSnapShot.EOF = True Then
            Call supSMsgBox("Nenhum processo encontrado para os filtros de busca informados.", vbInformation)
            Call supLimpaForm(Me)
            Exit Sub
        Else
            ' Both arrays restart at the placeholder, so the first record is compared against slot
            ' 0's process code.
            ReDim loctabProcessos(0)
            ReDim loctabErros(0)
            glbSnapShot.MoveFirst()
            Do While Not glbSnapShot.EOF
                ' A new process entry is created only when the code differs from the last one
                ' added. Its columns are therefore taken from the first row of each group, which
                ' is the one with the lowest error code.
                If loctabProcessos(UBound(loctabProcessos)).cdProcesso <> glbSnapShot![cdProcesso].Value Then
                    ReDim Preserve loctabProcessos(UBound(loctabProcessos) + 1)
                    loctabProcessos(UBound(loctabProcessos)).cdProcesso = CType(glbSnapShot![cdProcesso].Value, Integer)
                    loctabProcessos(UBound(loctabProcessos)).cdEnvio = CType(If(IsNull(glbSnapShot![cdEnvio]), 0, glbSnapShot![cdEnvio].Value), Integer)
                    loctabProcessos(UBound(loctabProcessos)).dtInclusao = VBLibrary.VB6Methods.Format6(glbSnapShot![dtInclusao].Value, "DD/MM/YYYY", 0, 0)
                    loctabProcessos(UBound(loctabProcessos)).nrPasta = CType(If(IsNull(glbSnapShot![nrPasta]), "", glbSnapShot![nrPasta].Value), String)
                    loctabProcessos(UBound(loctabProcessos)).nmReu = CType(If(IsNull(glbSnapShot![nmReu]), "", glbSnapShot![nmReu].Value), String)
                    loctabProcessos(UBound(loctabProcessos)).dsFaseIntegracao = CType(If(IsNull(glbSnapShot![dsFaseIntegracao]), "", glbSnapShot![dsFaseIntegracao].Value), String)
                    loctabProcessos(UBound(loctabProcessos)).dsDocumento = CType(If(IsNull(glbSnapShot![dsDocumento]), "", glbSnapShot![dsDocumento].Value), String)
                    loctabProcessos(UBound(loctabProcessos)).nrSequenciaDocumentoProcesso = CType(If(IsNull(glbSnapShot![nrSequenciaDocumentoProcesso]), 0, glbSnapShot![nrSequenciaDocumentoProcesso].Value), Integer)
                    loctabProcessos(UBound(loctabProcessos)).cdPetIntermediariaSAJ = CType(If(IsNull(glbSnapShot![cdPetIntermediariaSAJ]), 0, glbSnapShot![cdPetIntermediariaSAJ].Value), Long)
                    loctabProcessos(UBound(loctabProcessos)).inXMLEnvio = If(glbSnapShot![inXMLEnvio].Value = 0, 0, 1)
                    loctabProcessos(UBound(loctabProcessos)).inXMLRetorno = If(glbSnapShot![inXMLRetorno].Value = 0, 0, 1)
                End If
                ' Every record adds one error, whether or not it started a new process. For
                ' example, rows (10,e1),(10,e2),(12,e1) give 2 processes and 3 errors.
                ReDim Preserve loctabErros(UBound(loctabErros) + 1)
                loctabErros(UBound(loctabErros)).cdProcesso = CType(glbSnapShot![cdProcesso].Value, Integer)
                loctabErros(UBound(loctabErros)).cdErro = CType(glbSnapShot![cdErro].Value, Short)
                loctabErros(UBound(loctabErros)).dsMensagem = CType(glbSnapShot![dsMensagem].Value, String)

                glbSnapShot.MoveNext()
            Loop

            ' The grid row count equals the last used index, since slot 0 is not shown.
            trgProcessos.Rows = UBound(loctabProcessos)
            Call trgProcessos.Refresh(0)
            'Fecha o recordset
            glbSnapShot.Close()
        End If

    End Sub

    ''' <summary>
    ''' Writes the stored document for a process and sequence number to a per-user temporary file
    ''' and opens it. On Error Resume Next makes every failure here silent.
    ''' </summary>
    Private Sub CarregaDocumentoBanco(ByVal parcdProcesso As Integer, ByVal parnrSequencia As Integer)

        Dim cdProcesso As Integer
        Dim nrSequencia As Integer
        Dim extensao As String = ""
        Dim arquivo As String = ""
        Dim anexo As String = ""
        Dim arquivoTemp As String = ""
        Dim tempArquivo As String = ""
        Dim nrArquivo As String
        Dim Impressao As New LannoLia.clsImpressao

        On Error Resume Next 'Trata seu próprio erro

        'Apaga eventual arquivo com nome temporário que por ventura já exista
        If arquivo <> "" Then
            anexo = Dir(arquivo)
            If anexo <> "" Then
                Kill(arquivo)
                arquivo = ""
            End If
        End If

        'Carrega parâmetros em variáveis locais
        cdProcesso = parcdProcesso
        nrSequencia = parnrSequencia
        extensao = "pdf"
        ' The file name embeds the user code padded to 5 digits. For example, user 42 gives
        ' "Temp00042Anexo.pdf" under the application path, so different users do not share the
        ' file.
        arquivoTemp = VisualBasic6_Support.App6.Path & "\Temp" & Format(glbCdUsuario, "00000") & "Anexo." & extensao
        'Cria arquivo vazio, para evitar erros de acesso, caso o documento não seja encontrado
        nrArquivo = FreeFile()
        ' Opening for Output and closing at once leaves an empty file in place before the document
        ' is written.
        FileOpen(nrArquivo, arquivoTemp, OpenMode.Output)
        FileClose(nrArquivo)

        'Carrega o arquivo do Banco para o disco, e retorna o caminho do arquivo
        If Not funLeArquivoDocumentoAnexo(arquivoTemp, cdProcesso, nrSequencia) Then
            'FIM: Leitura do documento do banco
            Exit Sub
        End If

        ' The upper-cased extension picks the viewer: anything other than REL or EDC, including
        ' the pdf set above, opens in the associated application, and the other two go to the
        ' report preview.
        tempArquivo = UCase(extensao)
        If tempArquivo <> "REL" And tempArquivo <> "EDC" Then
            Call funChamaAplicativoAssociado(Me, arquivoTemp, 0)
        Else
            Impressao.NomeArquivo = arquivoTemp
            Impressao.ApresentaVisualizacaoRelatorio()
            Impressao = Nothing
        End If

    End Sub

End Class
