' Handles events of the process-entry form. Leaving the distribution number field looks it up in
' PROCESSO and then loads the matching process, sends the user to another one, or enables saving.
' For "SP" the duplicate check also narrows by the year of the inclusion date. Leaving the claim
' value fills the computed fee from the action type's percentage, and tab changes are blocked
' until area, action type and subject are filled. The certificate grid draws cells from
' locProcesso_Certidao and fills year and number from a CDA lookup. Most handlers share one error
' block that retries on 1 or clears the form on 2.
Imports PrilaLio
Imports LannoLia
Imports VBLibrary

Partial Class frmProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Runs when the distribution number loses focus. Nothing happens unless the field passes
    ''' supValidaCampo and is not blank.
    ''' </summary>
    Private Sub mskNrDistribuicao_Leave() Handles mskNrDistribuicao.Leave

        On Error GoTo Err_Leave

        If Not supValidaCampo(mskNrDistribuicao) Then Exit Sub

        If Trim(mskNrDistribuicao.Text) = "" Then Exit Sub

        ' Single quotes are doubled so a number that contains an apostrophe stays inside the SQL
        ' literal.
        glbSQL = "SELECT * FROM PROCESSO WHERE NRDISTRIBUICAO = '" & Replace(mskNrDistribuicao.Text, "'", "''") & "'"

        ' If the recordset cannot be opened the handler just returns and leaves the field as
        ' typed.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

        ' A non-empty result means the number is already used by at least one process.
        If snpProcesso.EOF = False Then
            '--- Verifica número de distribuição
            If locSGUFMunicipio = "SP" Then
                '-- Carrego a variável com o valor da data de inclusão inicial
                glfDtInclusao = If(snpProcesso.RecordCount = 1 And mskdtInclusao.Text = "", snpProcesso("dtInclusao").Value, mskdtInclusao.Text)
                ' The row count is copied before Close because the recordset is closed on the next
                ' line.
                Dim locQtdProcesso As Integer = snpProcesso.RecordCount
                snpProcesso.Close()
                ' Several processes share this number. If the number is unchanged from
                ' glfNrDistribuicao nothing happens. If no process code is loaded yet, the
                ' "Distribuicao_Processo" lookup opens with the number in glbItemSelect, and the
                ' chosen code is loaded through mskcdProcesso_Leave.
                If locQtdProcesso > 1 Then
                    If mskNrDistribuicao.Text = glfNrDistribuicao Then Exit Sub
                    If Val(mskcdProcesso.Text) = 0 Then
                        glbItemSelect = mskNrDistribuicao.Text : funConsultaTabela("Distribuicao_Processo")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            mskcdProcesso.Text = Val(glbItemSelect)
                            Call mskcdProcesso_Leave()
                        Else
                            supVoltaCampo(mskNrDistribuicao)
                        End If
                        ' Both outcomes of the lookup leave here, so the year check below is
                        ' skipped for them.
                        Exit Sub
                    End If
                End If
                ' Reached with a single match, or with several matches while a process code is
                ' already on the form. A False result means the user declined to switch, so focus
                ' goes back to the field.
                If Not FunVerificaAnoExercicio(mskNrDistribuicao.Text, glfDtInclusao) Then
                    supVoltaCampo(mskNrDistribuicao)
                End If
            Else
                ' Outside SP, a different process already on the form triggers a question.
                ' Answering No closes the lookup, clears the number and keeps the user in the
                ' current process.
                If mskcdProcesso.Text <> "" And Val(mskcdProcesso.Text) <> Val(snpProcesso("cdProcesso").Value) Then
                    If supFMsgBox("Este número de distribuição pertence ao processo número " & snpProcesso("cdProcesso").Value & "." & Chr(10) & vbCrLf & Chr(13) & "Para consultar o processo número " & snpProcesso("cdProcesso").Value & " pressione [Sim]." & Chr(10) & vbCrLf & Chr(13) & "Para continuar no processo atual pressione [Não].", vbQuestion + vbYesNo, 0) <> vbYes Then
                        snpProcesso.Close()
                        mskNrDistribuicao.Text = ""
                        supVoltaCampo(mskNrDistribuicao)
                        Exit Sub
                    End If
                End If

                MostraDados(snpProcesso("cdProcesso").Value)

                ' The code field is enabled only long enough to write into it, then locked again.
                mskcdProcesso.Enabled = True
                mskcdProcesso.Text = snpProcesso("cdProcesso").Value
                mskcdProcesso.Enabled = False

                snpProcesso.Close()

                ' locNovoRegistro = False marks the form as editing an existing process instead of
                ' inserting a new one.
                locNovoRegistro = False
            End If
        Else
            ' With no match the number is free, so the save button is enabled.
            snpProcesso.Close()
            sbbButtonBar.ButtonEnabled("Grava") = True
        End If

        Exit Sub

Err_Leave:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro decides what happens: 1 resumes at the failing statement, 2 clears the
        ' whole form, and any other value just leaves the handler.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True unless the user refuses to switch to another process that has the same number
    ''' in the same exercise year. The caller uses False to send focus back to the number field.
    ''' </summary>
    Private Function FunVerificaAnoExercicio(ByVal PARnrDistribuicao As String, ByVal PARdtInclusao As Object) As Boolean
        FunVerificaAnoExercicio = True
        On Error GoTo Err_Leave
        ' The number is wrapped in double quotes, and any double quotes inside it are doubled.
        glbSQL = "Select * from Processo where nrDistribuicao = " & Chr(34) & Replace(PARnrDistribuicao, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        ' The exercise year comes from the inclusion date. A blank or invalid date makes CDate
        ' fail, which jumps to the error message while the result stays True.
        glbSQL = glbSQL & " And dtAnoExercicio = " & Year(CDate(PARdtInclusao))
        ' When a process is loaded it is excluded, so it does not match itself.
        If Val(mskcdProcesso.Text) > 0 Then
            glbSQL = glbSQL & " And cdProcesso <> " & Val(mskcdProcesso.Text)
        End If
        ' This branch runs when the recordset opens, because Not of a True result compares equal
        ' to 0.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDistribuicao)) = 0 Then
            If snpDistribuicao.EOF = False Then
                ' If no process is loaded and exactly one other process matches, that process is
                ' loaded without asking.
                If Val(mskcdProcesso.Text) = 0 And snpDistribuicao.RecordCount = 1 Then
                    mskcdProcesso.Enabled = True
                    mskcdProcesso.Text = snpDistribuicao("cdProcesso").Value
                    Call mskcdProcesso_Leave()
                    mskcdProcesso.Enabled = False
                    snpDistribuicao.Close()
                    locNovoRegistro = False
                    Exit Function
                Else
                    ' Answering No restores the previous number, with "0" treated as blank, and
                    ' returns False.
                    If supFMsgBox("Este número de distribuição pertence ao processo número " & snpDistribuicao("cdProcesso").Value & "." & Chr(10) & vbCrLf & Chr(13) & "Para consultar o processo número " & snpDistribuicao("cdProcesso").Value & " pressione [Sim]." & Chr(10) & vbCrLf & Chr(13) & "Para continuar no processo atual pressione [Não].", vbQuestion + vbYesNo, 0) <> vbYes Then
                        mskNrDistribuicao.Text = If(glfNrDistribuicao = "0", "", glfNrDistribuicao)
                        FunVerificaAnoExercicio = False
                        snpDistribuicao.Close()
                        Exit Function
                    Else
                        ' Answering Yes loads the other process in place of the current one.
                        mskcdProcesso.Enabled = True
                        mskcdProcesso.Text = snpDistribuicao("cdProcesso").Value
                        Call mskcdProcesso_Leave()
                        mskcdProcesso.Enabled = False
                        snpDistribuicao.Close()
                        locNovoRegistro = False
                        Exit Function
                    End If
                End If
            Else
                snpDistribuicao.Close()
            End If
            ' The function leaves with True when no other process uses the number in that year.
            Exit Function
        End If
Err_Leave:
        ' Errors are shown as a translated message, and the function still returns True.
        supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
    End Function

    ''' <summary>
    ''' Leaving the claim value needs a valid value and a filled action type, because the fee
    ''' percentage depends on that type.
    ''' </summary>
    Private Sub mskvlCausa_Leave() Handles mskvlCausa.Leave

        On Error GoTo Err_Leave

        If Not supValidaCampo(mskvlCausa) Then Exit Sub
        If Not supCampoPreenchido(mskCdTipoAcao) Then Exit Sub

        ' A blank value is stored as 0, and no fee is calculated in that case.
        If mskvlCausa.Text = "" Then
            mskvlCausa.Text = 0
        Else
            ' The fee is calculated only while the computed fee is zero, so a fee already on the
            ' form is never overwritten. The comma becomes a dot because Val reads only dot
            ' decimals, so "150,00" gives 150.
            If Val(Replace(mskvlsucumbCalculado.Text, ",", ".")) = 0 Then
                ' Area and action type are concatenated unquoted, so both must hold numeric text.
                glbSQL = "Select pcSucumbencia from TipoAcao where cdArea = " & mskCdArea.Text

                glbSQL = glbSQL & " And cdTipoAcao = " & mskCdTipoAcao.Text

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoAcao) Then GoTo Err_Leave

                If snpTipoAcao.EOF = False Then
                    ' Fee = value × pcSucumbencia / 100, rounded to 2 places. For example, 10000
                    ' at 10 gives 1000.
                    mskvlsucumbCalculado.Text = VB6Methods.Round6(mskvlCausa.Text * snpTipoAcao("pcSucumbencia").Value / 100, 2)
                End If

                ' The recordset is closed whether or not a row was found.
                snpTipoAcao.Close()

            End If
        End If

        Exit Sub
Err_Leave:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the attached-documents dialog modally, placed at fixed offsets from the midpoint of
    ''' the main window.
    ''' </summary>
    Private Sub picDocAnexado_Click() Handles picDocAnexado.Click

        On Error GoTo Err_Click

        'quando abro o Form, acerto as coordenadas de abertura do mesmo
        frmConsultaDocAnexado.Top = mdiPrincipal.ScaleHeight / 2 - 1200
        frmConsultaDocAnexado.Left = mdiPrincipal.ScaleWidth / 2 - 1920

        frmConsultaDocAnexado.Show(vbModal, Nothing)

        Exit Sub
Err_Click:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the mail client through the associated application with a mailto: address. The
    ''' hourglass shows during the call, and there is no local error handler.
    ''' </summary>
    Private Sub picEmailHabilitado_Click() Handles picEmailHabilitado.Click

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        funChamaAplicativoAssociado(Me, "mailto:" & locEmail, 0)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    Private Sub picEmailVara_Click() Handles picEmailVara.Click

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' Same as above, using the court's e-mail address.
        funChamaAplicativoAssociado(Me, "mailto:" & locEmailVara, 0)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    Private Sub picSiteHabilitado_Click() Handles picSiteHabilitado.Click

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' lochomepage is passed unchanged, so it must already be something the associated-app
        ' launcher can open.
        funChamaAplicativoAssociado(Me, lochomepage, 0)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Sets the "other persons" grid's row count from the array's upper bound. For example, an
    ''' upper bound of 3 gives 3 rows.
    ''' </summary>
    Private Sub ChamaPessoaOutras()

        On Error GoTo Err_Chama

        ' An empty array is grown to upper bound 1, with Preserve keeping any entries, so the grid
        ' always has at least one row.
        If VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1) < 1 Then
            ReDim Preserve locProcesso_PessoaOutras(1)
        End If

        trgPessoaOutras.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
        trgPessoaOutras.Refresh(0)

        ' DoEvents lets the grid repaint before the caller continues.
        VB6Methods.DoEvents6()

        Exit Sub
Err_Chama:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Same sizing rule as ChamaPessoaOutras, applied to the clients grid and its array.
    ''' </summary>
    Private Sub ChamaPessoaClientes()

        On Error GoTo Err_Chama

        If VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1) < 1 Then
            ReDim Preserve locProcesso_PessoaClientes(1)
        End If

        trgPessoaClientes.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
        trgPessoaClientes.Refresh(0)

        VB6Methods.DoEvents6()

        Exit Sub
Err_Chama:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Same sizing rule for the certificate grid, but it does not call Refresh.
    ''' </summary>
    Private Sub ChamaCertidao()

        On Error GoTo Err_Chama

        If VB6ArrayMethods.UBound6(locProcesso_Certidao, 1) < 1 Then
            ReDim Preserve locProcesso_Certidao(1)
        End If

        trgCertidao.Rows = VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)

        VB6Methods.DoEvents6()

        Exit Sub
Err_Chama:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Ignored while Limpa or Grava is running or while the form is loading, because those routines
    ''' change tabs themselves.
    ''' </summary>
    Private Sub tabProcesso_Click(ByRef PreviousTab As Short) Handles tabProcesso.Click

        If Not sbbButtonBar.Buttons("Limpa").IsExecuting Then
            If Not sbbButtonBar.Buttons("Grava").IsExecuting Then
                If Not glfinExecutandoFormLoad Then
                    '------------------------------------------------------------------
                    '-- Modificado a estrutura de IF para verificação de campos preenchidos
                    '-- Se não estiver preenchido mascará de processo será exibida.
                    If Not tabProcesso.Tab = 0 AndAlso mskCdArea.Enabled = True Then
                        If Not supCampoPreenchido(mskCdArea) Then
                            supVoltaCampo(mskCdArea)
                            tabProcesso.Tab = 0
                            Exit Sub
                        End If
                        If Not supCampoPreenchido(mskCdTipoAcao) Then
                            supVoltaCampo(mskCdTipoAcao)
                            tabProcesso.Tab = 0
                            Exit Sub
                        End If
                        If Not supCampoPreenchido(mskcdAssunto) Then
                            supVoltaCampo(mskcdAssunto)
                            tabProcesso.Tab = 0
                            Exit Sub
                        End If
                    Else
                        ' Otherwise focus goes to the main control of the chosen tab: 1 is
                        ' certificates, 2 is clients, 3 is observations.
                        Select Case tabProcesso.Tab
                            Case 0
                                If mskCdArea.Enabled Then
                                    supVoltaCampo(mskCdArea)
                                End If
                            Case 2
                                supVoltaCampo(trgPessoaClientes)
                            Case 1
                                supVoltaCampo(trgCertidao)
                            Case 3
                                supVoltaCampo(mskdsObservacao)
                        End Select
                    End If
                End If
            End If
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '-- Funções do Grid Certidao
    '------------------------------------------------------------------------------------------------------------------------

    Private Sub trgCertidao_ClickButton() Handles trgCertidao.ButtonClick

        Try

            ' Only the button on column 2 (number) opens the CDA lookup. A blank year in column 1
            ' passes 0, which removes the year filter.
            If trgCertidao.ColumnIndex = 2 Then

                ' Non-numeric year text fails the conversion to Int16 and is reported by the Catch
                ' below.
                ConsultaTabelaCDA(If(String.IsNullOrWhiteSpace(trgCertidao.ColumnText(1)), 0, trgCertidao.ColumnText(1)))

                If Not String.IsNullOrWhiteSpace(glbItemSelect) Then

                    ' The two values are read in the same order that glbRetorno lists them, ANO
                    ' and then NUMERO.
                    locAnoCertidao = supRetiraRetorno()
                    locNrCertidao = supRetiraRetorno()

                    ' The year goes into column 1 and the number into column 2, the column that
                    ' was clicked.
                    trgCertidao.ColumnText(trgCertidao.ColumnIndex - 1) = locAnoCertidao
                    trgCertidao.ColumnText(trgCertidao.ColumnIndex) = locNrCertidao

                    ' After a selection, TAB moves on to the next cell. With no selection, Home
                    ' returns the cursor to the start of the cell.
                    SendKeys("{TAB}", False)

                Else

                    SendKeys("{Home}", False)

                End If

                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                locClickButton = False
            End If

        Catch ex As Exception

            supSMsgBox(ex.Message, 16)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the shared glb* settings that supConsultaTabela reads to build its lookup grid.
    ''' Fields, column names and widths are listed in the same four-column order.
    ''' </summary>
    Private Sub ConsultaTabelaCDA(ByVal pAno As Int16)

        glbConnect = glbDataBaseODBC.Connect

        glbTituloConsulta = "Certidão de Dívida Ativa"
        glbNomeTabela = "CERTIDAO_DIVIDA_ATIVA"
        glbCampo = "NUMERO ANO DATA_GERACAO @NOME"
        glbRetorno = "ANO NUMERO"
        ' The holder's name is taken from the first NomeRazaoSocial node of the XML_CDA column,
        ' using SQL Server's xml value() method.
        glbSQL = " SELECT  NUMERO, ANO, DATA_GERACAO, XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/NomeRazaoSocial)[1]', 'varchar(150)') AS 'NOME' FROM CERTIDAO_DIVIDA_ATIVA "

        ' A year of 0 lists certificates from every year.
        If pAno <> 0 Then
            glbSQL += String.Format(" WHERE ANO = {0}", pAno)
        End If

        glbSQL += " ORDER BY ANO, NUMERO "
        glbNomeColunas = "[Nº Certidão] [Ano] [Data Emissão] [Nome]"
        glbTamanhoColunas = "11 6 20 45"

        supConsultaTabela("SOMENTEPADRAO", Nothing)

    End Sub

    Private Sub trgCertidao_ExcluirLinha(ByVal Row As Integer) Handles trgCertidao.RowDelete

        ExcluiLinhaCertidao()

    End Sub

    ''' <summary>
    ''' The grid asks for each cell's text by row and column. Columns 1 to 9 map to fields of
    ''' locProcesso_Certidao(Row), and any other column leaves Value as it was.
    ''' </summary>
    Private Sub trgCertidao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCertidao.Fetch

        On Error GoTo Err_Fetch

        Select Case col
            Case 1
                Value = locProcesso_Certidao(Row).AnoCertidao
            Case 2
                Value = locProcesso_Certidao(Row).nrCertidao
            Case 3
                Value = locProcesso_Certidao(Row).dtCertidao
            Case 4
                Value = locProcesso_Certidao(Row).nmPessoa
            Case 5
                Value = locProcesso_Certidao(Row).vlCertidaoOriginal
            Case 6
                Value = locProcesso_Certidao(Row).vlCertidaoJuro
            Case 7
                Value = locProcesso_Certidao(Row).vlCertidaoMulta
            Case 8
                Value = locProcesso_Certidao(Row).vlCertidaoCorrecao
            Case 9
                Value = locProcesso_Certidao(Row).vlCertidao
        End Select

        Exit Sub
Err_Fetch:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgCertidao_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgCertidao.FetchToolTip
        ' Only the name column (4) gets a tooltip, holding its trimmed text.
        If col = 4 Then Value = Trim(ColumnText)
    End Sub

    Private Sub trgCertidao_Enter() Handles trgCertidao.Enter

        ' Moves to the certificate tab whenever the grid gets focus, for example by tabbing into
        ' it.
        tabProcesso.Tab = 1

    End Sub

    Private Sub trgCertidao_InserirLinha(ByVal Row As Integer) Handles trgCertidao.RowInsert

        ' locClickButton is cleared before the new row is added, so a pending lookup-button state
        ' does not carry over.
        locClickButton = False
        IncluiNovaLinhaCertidao()

    End Sub

End Class
