' Manages part of a lawsuit-lookup form. It shows electronic-petition status icons for the current
' process, gets the highest Andamento sequence, toggles the user's favorite mark, and selects
' every person type at once. Shortcut buttons switch tabs, a button shows or hides the
' joined-processes panel, and another prints a spreadsheet report of the process. Most methods
' read the open snpProcesso record and build SQL in the shared glbSQL or locSentenca. Error
' handlers reset the mouse pointer and ask supVerificaErro what to do: 1 retries the failing
' statement, 2 clears the form, and any other value just leaves the method.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports LannoLia
Imports PrilaLio

Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Reads the three SAJ_Integracao status codes of the current process and uses each code as an
    ''' index into imglstPetEletronico for that indicator's picture and tooltip. For example,
    ''' cdStatusPetInt = 2 shows ListImages(2) on imgPetIntermediaria. If the recordset cannot be
    ''' created, the pointer is reset and the images keep whatever they showed before.
    ''' </summary>
    Private Sub subIndicadorStatusPeticionamentoEletronico()

        glbSQL = "SELECT cdStatusPetIni, cdStatusPetInt, cdStatusIntimacao "
        glbSQL = glbSQL & "FROM SAJ_Integracao "
        glbSQL = glbSQL & "WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

        Dim snpSaj As DAORecordset
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpSaj) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' All three indicators first get image 4, so a missing row or a null, zero or negative
        ' code leaves that image in place.
        imgPetInicial.Picture = imglstPetEletronico.ListImages(4).Picture
        imgPetInicial.ToolTipText = imglstPetEletronico.ListImages(4).Tag
        imgPetIntermediaria.Picture = imglstPetEletronico.ListImages(4).Picture
        imgPetIntermediaria.ToolTipText = imglstPetEletronico.ListImages(4).Tag
        imgIntimacao.Picture = imglstPetEletronico.ListImages(4).Picture
        imgIntimacao.ToolTipText = imglstPetEletronico.ListImages(4).Tag

        If Not snpSaj.EOF Then
            If Not IsNull(snpSaj("cdStatusPetIni")) Then
                If snpSaj("cdStatusPetIni").Value > 0 Then
                    ' Int drops any fractional part of the code before it is used as the list
                    ' index.
                    imgPetInicial.Picture = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusPetIni").Value)).Picture
                    imgPetInicial.ToolTipText = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusPetIni").Value)).Tag
                End If
            End If
            If Not IsNull(snpSaj("cdStatusPetInt")) Then
                If snpSaj("cdStatusPetInt").Value > 0 Then
                    imgPetIntermediaria.Picture = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusPetInt").Value)).Picture
                    imgPetIntermediaria.ToolTipText = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusPetInt").Value)).Tag
                End If
            End If
            If Not IsNull(snpSaj("cdStatusIntimacao")) Then
                If snpSaj("cdStatusIntimacao").Value > 0 Then
                    imgIntimacao.Picture = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusIntimacao").Value)).Picture
                    imgIntimacao.ToolTipText = imglstPetEletronico.ListImages(Int(snpSaj("cdStatusIntimacao").Value)).Tag
                End If
            End If
        End If

        snpSaj.Close()

    End Sub

    ''' <summary>
    ''' Returns the highest nrSequencia among the current process's Andamento rows, or 1 when the
    ''' process has none, because Max then yields Null.
    ''' </summary>
    Private Function MaiorSequencia() As Double

        On Error GoTo TrataErro

        Dim locSQLAux As String

        locSQLAux = "Select Max(nrSequencia) as MaxnrSequencia from Andamento where cdprocesso = " & snpProcesso("cdProcesso").Value

        MaiorSequencia = 1

        ' This overload has no recordset argument and fills the shared glbSnapShot. A positive
        ' result is sent to TrataErro as error 32000.
        If supCreateRecordset(locSQLAux, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        If Not IsNull(glbSnapShot("MaxnrSequencia")) Then
            MaiorSequencia = glbSnapShot("MaxnrSequencia").Value
        End If

        glbSnapShot.Close()

        Exit Function
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' Result 1 retries with Resume, 2 clears the form, and any other value ends the function
        ' with whatever value was assigned before the error.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Checking the box inserts a ProcessosFavoritos row for the user and process, and unchecking
    ''' deletes it. While locConsultaProcFavoritos is True, clicks touch nothing in the database.
    ''' The result of supCreateRecordset is not checked.
    ''' </summary>
    Private Sub chkProcessosFavoritos_Click() Handles chkProcessosFavoritos.Click

        If Not locConsultaProcFavoritos Then
            If chkProcessosFavoritos.Value = CheckBoxConstants.vbChecked Then
                glbSQL = "INSERT INTO ProcessosFavoritos (cdUsuario, cdProcesso) "
                glbSQL = glbSQL & "VALUES (" & glbCdUsuario & ", " & snpProcesso("cdProcesso").Value & ")"
                supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)
            Else
                glbSQL = "DELETE FROM ProcessosFavoritos WHERE cdUsuario = " & glbCdUsuario & " AND cdProcesso = " & snpProcesso("cdProcesso").Value
                supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets every entry of lstTipoPessoa to the state of chTodos. The same checkbox also switches
    ''' the print routine to its filtered multi-process mode. locContador is not declared here, so
    ''' the shared variable is overwritten.
    ''' </summary>
    Private Sub chTodos_Click() Handles chTodos.Click

        For locContador = 0 To lstTipoPessoa.ListCount - 1
            If chTodos.Value = CheckBoxConstants.vbChecked Then
                lstTipoPessoa.Selected(locContador) = True
            Else
                lstTipoPessoa.Selected(locContador) = False
            End If
        Next locContador

    End Sub

    ''' <summary>
    ''' Each shortcut button follows the same pattern. supTabDialog selects a tab number on a tab
    ''' strip, then that strip's MouseUp handler is called with 9999 and the same number, as if the
    ''' tab had been clicked. Here it is tab 1 of picTabsInterna.
    ''' </summary>
    Private Sub cmdD_Click() Handles cmdD.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 1, 0, 0)

        Call picTabsInterna_MouseUp(9999, 1, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Also selects tab 1 of picTabsInterna, but the method has no Handles clause, so no control
    ''' event is bound to it in this declaration.
    ''' </summary>
    Private Sub cmdGeral_Click()

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 1, 0, 0)

        Call picTabsInterna_MouseUp(9999, 1, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 2 of the Andamentos tab strip.
    ''' </summary>
    Private Sub cmdE_Click() Handles cmdE.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInternaAndamentos, locTabItemAndamentos, 2, 0, 0)

        Call picTabsInternaAndamentos_MouseUp(9999, 2, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 1 of the Andamentos tab strip.
    ''' </summary>
    Private Sub cmdG_Click() Handles cmdG.Click

        On Error GoTo TrataErro

        ' Andamentos
        supTabDialog(picTabsInternaAndamentos, locTabItemAndamentos, 1, 0, 0)

        Call picTabsInternaAndamentos_MouseUp(9999, 1, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 7 of picTabsInterna.
    ''' </summary>
    Private Sub cmdM_Click() Handles cmdM.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 7, 0, 0)

        Call picTabsInterna_MouseUp(9999, 7, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 6 of picTabsInterna.
    ''' </summary>
    Private Sub cmdN_Click() Handles cmdN.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 6, 0, 0)

        Call picTabsInterna_MouseUp(9999, 6, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 4 of picTabsInterna.
    ''' </summary>
    Private Sub cmdO_Click() Handles cmdO.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 4, 0, 0)

        Call picTabsInterna_MouseUp(9999, 4, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 2 of picTabsInterna.
    ''' </summary>
    Private Sub cmdP_Click() Handles cmdP.Click

        On Error GoTo TrataErro

        supTabDialog(picTabsInterna, locTabItem, 2, 0, 0)

        Call picTabsInterna_MouseUp(9999, 2, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 1 of the outer picTabs strip. Unlike cmdC, it also stores 1 in picTabs.Tag after
    ''' the MouseUp call.
    ''' </summary>
    Private Sub cmdR_Click() Handles cmdR.Click

        On Error GoTo TrataErro

        supTabDialog(picTabs, locTabItens, 1, 0, 0)

        Call picTabs_MouseUp(9999, 1, 0, 0)
        picTabs.Tag = 1

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Selects tab 2 of picTabs and leaves picTabs.Tag as it was.
    ''' </summary>
    Private Sub cmdC_Click() Handles cmdC.Click

        On Error GoTo TrataErro

        supTabDialog(picTabs, locTabItens, 2, 0, 0)

        Call picTabs_MouseUp(9999, 2, 0, 0)

        Exit Sub
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Closes the joined-processes panel and re-enables the four navigation buttons, like the
    ''' closing branch of picJuntadaProcessos_Click except that Top is not reset.
    ''' </summary>
    Private Sub Command1_Click() Handles Command1.Click
        cmdPrimeiroProcesso.Enabled = True
        cmdUltimoProcesso.Enabled = True
        cmdProcessoAnterior.Enabled = True
        cmdProcessoPosterior.Enabled = True
        panDetalhamentoJuntada.Visible = False
    End Sub

    ''' <summary>
    ''' Moves focus from picTabs to the button bar when the option control loses focus.
    ''' </summary>
    Private Sub optTipoData_Leave(ByRef Index As Short)
        If picTabs.Focused Then sbbButtonBar.SetFocus()
    End Sub

    ''' <summary>
    ''' Toggles the joined-processes panel. Opened, it sits at Top 500, takes focus into
    ''' trgProcessosJuntados, and disables first/last/previous/next so the current process cannot
    ''' change while it is visible. Closed, it returns to Top 2130 and navigation is enabled again.
    ''' </summary>
    Private Sub picJuntadaProcessos_Click() Handles picJuntadaProcessos.Click
        If panDetalhamentoJuntada.Visible = True Then
            cmdPrimeiroProcesso.Enabled = True
            cmdUltimoProcesso.Enabled = True
            cmdProcessoAnterior.Enabled = True
            cmdProcessoPosterior.Enabled = True
            panDetalhamentoJuntada.Visible = False
            panDetalhamentoJuntada.Top = 2130
        Else
            panDetalhamentoJuntada.Visible = True
            panDetalhamentoJuntada.Top = 500
            trgProcessosJuntados.SetFocus()
            cmdPrimeiroProcesso.Enabled = False
            cmdUltimoProcesso.Enabled = False
            cmdProcessoAnterior.Enabled = False
            cmdProcessoPosterior.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Prints the process record report. With chTodos checked, it prints every process matching the
    ''' screen filters; otherwise it prints only the process whose code is in lblCdProcesso. Control
    ''' jumps between labels: each filtered code jumps into the ImprimeProcessos loop, and after
    ''' printing it jumps back to ProximoProcesso to advance.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        Dim snpProcessoConsulta As DAORecordset
        Dim locCdProcesso As Double

        On Error GoTo Mov_Err

        ' locSentenca is a shared builder, so it is emptied before a new query is built.
        locSentenca.Clear()

        If chTodos.Value = CheckBoxConstants.vbChecked Then

            locSentenca.Append("SELECT DISTINCT PessoaProcesso.cdProcesso
                                   FROM PessoaProcesso 
                                  INNER JOIN Processo ON PessoaProcesso.cdProcesso = Processo.cdProcesso ")

            ' Runs after the base SELECT is in locSentenca and before the text is read back, so
            ' whatever it adds becomes part of the query. A False result ends the print.
            If Not funFiltrosProcesso() Then Exit Sub

            glbSQL = locSentenca.ToString

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessoConsulta) Then Exit Sub

            If snpProcessoConsulta.EOF Then
                supSMsgBox("Não há informações com os filtros selecionados!", vbExclamation)
                supLimpaForm(Me)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                snpProcessoConsulta.Close()
                Exit Sub
            End If

            If Not funInicializaImpressao() Then
                snpProcessoConsulta.Close()
                Exit Sub
            End If

            Do While Not snpProcessoConsulta.EOF

                ' Carrega processo
                glbSQL = "SELECT * FROM Processo "
                glbSQL = glbSQL & " WHERE cdprocesso = " & snpProcessoConsulta("cdProcesso").Value
                ' The previous snpProcesso is left open while locPrimeiraPagina is True. After the
                ' first record has printed, it is closed before being reopened for the next code.
                If Not locPrimeiraPagina Then snpProcesso.Close()
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

                ' Enters the print loop below. Control returns only through GoTo ProximoProcesso.
                GoTo ImprimeProcessos

' Entered from the check after the print loop. After MoveNext, Loop re-tests EOF; at the end it
' falls through to ImprimeProcessos, finds snpProcesso already at EOF, and reaches the final
' Close.
ProximoProcesso:
                ' Move Next do snapshot aberto no começo da rotina de impressão
                snpProcessoConsulta.MoveNext()

            Loop

        Else

            ' Carrega processo
            locSentenca.Append(String.Format("SELECT * FROM Processo WHERE cdProcesso = {0}", Val(lblCdProcesso.Caption)))

            glbSQL = locSentenca.ToString

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

            If snpProcesso.EOF Then
                supSMsgBox("Não há informações com os filtros selecionados!", vbExclamation)
                supLimpaForm(Me)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                snpProcesso.Close()
                Exit Sub
            End If

            If Not funInicializaImpressao() Then Exit Sub

        End If

ImprimeProcessos:
        ' locCdProcesso is never assigned in this method, so it stays 0 and the test passes for
        ' any record whose code is non-zero.
        Do While Not snpProcesso.EOF

            If locCdProcesso <> snpProcesso("cdProcesso").Value Then

                ' Adds a sheet page break before every process except the first one printed.
                If Not locPrimeiraPagina Then
                    supXLSNovaPagina(locLinha)
                End If

                ' OrElse skips funImprimePessoa when funImprimeProcesso fails. Either failure
                ' closes the open recordsets and jumps to Mov_Exit, skipping column sizing and
                ' finalization.
                If Not funImprimeProcesso() OrElse Not funImprimePessoa() Then
                    If chTodos.Value = CheckBoxConstants.vbChecked Then snpProcessoConsulta.Close()
                    snpProcesso.Close()
                    GoTo Mov_Exit
                End If

                ' The remaining sections are written in this order after the process and person
                ' blocks, each continuing from the current sheet position.
                subImprimeJuntada(snpProcesso("cdProcesso").Value, locLinha)
                subImprimeEnderCorrespondencia()
                subImprimeCertidao()
                subImprimeEnderImovelCadastro()
                subImprimeCustas()
                subImprimeAndamento()

            End If

            snpProcesso.MoveNext()
            locPrimeiraPagina = False

        Loop

        If chTodos.Value = CheckBoxConstants.vbChecked Then
            ' A consulta recordset not yet at EOF means more filtered processes may remain, so
            ' control goes back to advance it.
            If Not snpProcessoConsulta.EOF Then
                GoTo ProximoProcesso
            End If

            snpProcessoConsulta.Close()
        End If

        snpProcesso.Close()

        ' Ajusta o tamanho da coluna
        supXLSAjustaColuna(1, 5)
        ' Sets widths for sheet columns 1 to 13 one by one.
        supXLSAjustaColuna(2, 9)
        supXLSAjustaColuna(3, 9)
        supXLSAjustaColuna(4, 9)
        supXLSAjustaColuna(5, 4)
        supXLSAjustaColuna(6, 9)
        supXLSAjustaColuna(7, 9)
        supXLSAjustaColuna(8, 7)
        supXLSAjustaColuna(9, 9)
        supXLSAjustaColuna(10, 8)
        supXLSAjustaColuna(11, 10)
        supXLSAjustaColuna(12, 8)
        supXLSAjustaColuna(13, 9)

        ' Ajusta o tamanho da página
        supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 80)

        ' Finishes the spreadsheet with the report title and the municipality name from
        ' glbNmPrefeitura.
        supXLSFinalizaRelatorio(glbQuebraPagina, "Prontuário do Processo", glbNmPrefeitura.Value, False, True)

' Reached after a normal finish and after a failed section. Either way the pointer is reset and
' the form is cleared.
Mov_Exit:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        supLimpaForm(Me)
        Exit Sub

' Same retry-or-clear handling as the other methods, based on supVerificaErro.
Mov_Err:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

End Class
