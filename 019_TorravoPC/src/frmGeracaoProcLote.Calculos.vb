' Links the certificates selected on the form to court processes in one batch, then formats the
' configured documents and can send the new processes to SAJ. A grouping option decides whether
' each certificate gets its own process, or whether consecutive certificates of the same person
' (and optionally the same cadastro) share one. Each process is written inside a database
' transaction together with its author, defendant and other persons, and problems are written to
' GeraProc.log. Shared form fields carry the current process code, running cause value and log
' handle between cmdGrava_Click and its helpers. The remaining handlers validate the other-persons
' grid, look up the órgão and control tab changes.
Imports Torravo.PC.Controlador
Imports Torravo.PC.Negocio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    ' Tabelas do sistema

    ''' <summary>
    ''' After the processes go to the court, the AR and the PC learn which CDAs are now filed: the
    ''' same two updates frmIntegraProcSAJ makes, for the codes in parProcessos (" 120 345").
    ''' </summary>
    Private Sub funIntegrarCertidoesAsync(ByVal parProcessos As String)
        CertidaoDividaAtivaControlador.AtualizaAR(parProcessos)
        CertidaoDividaAtivaControlador.AtualizaPC(parProcessos)
    End Sub

    ''' <summary>
    ''' Walks locCertidao once, opening or reusing a process per certificate according to
    ''' optAgrupaCertidoes, and pointing each certificate at it. It then formats documents for the
    ''' range of codes generated and, depending on the nature and SAJ settings, petitions them.
    ''' </summary>
    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        Try
            Dim locQtdGerados As Short = 0

            Dim locMarcados As Short = 0
            Dim tmpSeqProcessoAtual As Double = 0

            Dim loccdProcessoIni As Double
            Dim loccdProcessoFim As Double

            Dim loctpCadastro As Short
            Dim locnrCadastro As Double
            Dim locFimCadastro As Boolean = True

            Dim locExistePessoaOutra As Short
            Dim locExisteOutraPessoaErrada As Short

            Dim snpOutras As DAORecordset
            Dim snpAux As DAORecordset
            Dim locOndeImprime As Short

            ' These shared fields carry state between certificates and into helpers such as
            ' subGravaProcesso. A locCdProcesso of 0 means no process is open yet, which the
            ' grouping tests below rely on.
            locVlSucumbenciaCalculado = 0
            prgBarra.Value = 0

            locCdProcesso = 0
            loccdPessoaReu = 0

            If Not supPermiteGravacao(Me, False, True) Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub
            locSGUFMunicipio = ProcuraUFMunicipioPadrao()

            ' locCertidao is read from index 1, so an upper bound of 0 means the list holds no
            ' certificates.
            If VB6ArrayMethods.UBound6(locCertidao, 1) = 0 Then
                supSMsgBox("Não existe certidões a serem geradas!", vbExclamation)
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            For locContador = 1 To VB6ArrayMethods.UBound6(locCertidao, 1)
                If locCertidao(locContador).inSelecionado = True Then
                    locMarcados = locMarcados + 1
                    ' Max ends as the index of the last selected certificate, while Value below
                    ' counts certificates actually linked.
                    prgBarra.Max = CSng(locContador)
                End If
            Next

            If locMarcados = 0 Then
                supSMsgBox("Selecione as certidões a serem geradas!", vbExclamation)
                supRollback()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' The grid of other persons is validated before anything is written; a False result
            ' leaves with no database change.
            If Not funVerificaPessoaOutras() Then Exit Sub

            ' The check that follows reads snpParametroSistema and snpProcesso, which are closed
            ' right after it.
            subVerificaProcessoCustomizacao()

            'inserido a verificação do próximo numero de processo no cadastro da certidão
            If Val(snpParametroSistema("cdProximoProcesso").Value) < snpProcesso("MaxcdProcesso").Value Then
                ' Generation is refused while the configured next code is below the highest
                ' existing code; e.g. next 100 with highest 105 asks the user to set 106.
                supSMsgBox("Geração de Processos bloqueada! Acesse a customização do sistema, altere o próximo código de processo para: " & snpProcesso("MaxcdProcesso").Value + 1 & "!", vbExclamation)
                Exit Sub
            End If

            'fecha os recordsets porque podem estar abertos
            snpParametroSistema.Close()
            ' snpParametroSistema is opened again before the documents are formatted.
            snpProcesso.Close()


            ' The log is opened for output under a relative name, so an earlier GeraProc.log there
            ' is overwritten; terminaGeracao later keeps or deletes it.
            locNumArqLog = VB6FileMethods.FreeFile6(0)
            locnomeArqLOG = "GeraProc.log"
            VB6FileMethods.FileOpen6(locNumArqLog, locnomeArqLOG, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

            VB6FileMethods.FilePrintLine6(locNumArqLog, "As seguintes ocorrências foram encontradas na geração de Processos em Lote")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "Certidão      Ocorrência                                                           Ação                      ")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "------------  ------------------------------------------------------------------   --------------------------")

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            For locContador = 1 To VB6ArrayMethods.UBound6(locCertidao, 1)

                If locCertidao(locContador).inSelecionado = True Then

                    ' A new process starts when nothing is open, or when the person differs from
                    ' loccdPessoaReu or the cadastro type or number differs from the previous
                    ' certificate's. Only neighbours are compared, so certificates of one owner
                    ' share a process only when they are adjacent in locCertidao.
                    If optAgrupaCertidoes(1).Value = True Then
                        If locCdProcesso = 0 Or (locCdProcesso <> 0 And (locCertidao(locContador).cdPessoa <> loccdPessoaReu Or locCertidao(locContador).tpCadastro <> loctpCadastro Or locCertidao(locContador).nrCadastro <> locnrCadastro)) Then
                            ' The previous group is committed only when one was opened and its
                            ' person checks did not return 1.
                            If Not locFimCadastro Then If locExistePessoaOutra <> 1 And locExisteOutraPessoaErrada <> 1 Then supCommitTrans()
                            locFimCadastro = False
                            supBeginTrans()
                            ' The lock on Processo is taken inside the new transaction; failing to
                            ' get it rolls back and ends the whole batch.
                            If Not funBloqueiaQualquerBanco(Nothing, "Processo") Then
                                supRollback()
                                gravaContinua()
                                Exit Sub
                            End If
                            ' The finished process receives its total cause value before the code
                            ' changes, by running glbSQL as left by subAtualizaValorTotalCausa,
                            ' inside the transaction just begun.
                            If locCdProcesso <> 0 Then
                                subAtualizaValorTotalCausa()
                                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNAMIC, glbPlataforma) > 0 Then
                                    supRollback()
                                    gravaContinua()
                                    Exit Sub
                                End If
                            End If
                            ' The running total restarts so it covers only the certificates of the
                            ' new process.
                            locCdProcesso = proxSequenciaProcesso()
                            locTotalVlCausa = 0
                        End If
                    ElseIf optAgrupaCertidoes(2).Value = True Then
                        ' Grouping by person only: the cadastro type and number are ignored here.
                        If locCdProcesso = 0 Or (locCdProcesso <> 0 And (locCertidao(locContador).cdPessoa <> loccdPessoaReu)) Then
                            If Not locFimCadastro Then If locExistePessoaOutra <> 1 And locExisteOutraPessoaErrada <> 1 Then supCommitTrans()
                            locFimCadastro = False
                            supBeginTrans()
                            If Not funBloqueiaQualquerBanco(Nothing, "Processo") Then
                                supRollback()
                                gravaContinua()
                                Exit Sub
                            End If
                            If locCdProcesso <> 0 Then
                                subAtualizaValorTotalCausa()
                                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNAMIC, glbPlataforma) > 0 Then
                                    supRollback()
                                    gravaContinua()
                                    Exit Sub
                                End If
                            End If
                            locCdProcesso = proxSequenciaProcesso()
                            locTotalVlCausa = 0
                        End If
                    Else
                        ' One process per certificate, each in its own transaction, committed
                        ' right after the certificate is linked.
                        supBeginTrans()
                        locCdProcesso = proxSequenciaProcesso()
                        locTotalVlCausa = 0
                    End If

                    ' The person results are cleared for every certificate, so only the
                    ' certificate that wrote a process header can fail these checks; later ones in
                    ' the same group are linked directly.
                    locExisteOutraPessoaErrada = 0
                    locExistePessoaOutra = 0

                    ' Total do valor da causa.
                    locTotalVlCausa = locTotalVlCausa + CDbl(locCertidao(locContador).vlCertidao)
                    ' The fee is recomputed from the running total after each certificate, so it
                    ' ends as the fee of the whole group; e.g. certificates of 100 and 250 in one
                    ' process give funValorSucumbenciaCalculado(350).
                    locVlSucumbenciaCalculado = funValorSucumbenciaCalculado(locTotalVlCausa)

                    loctpCadastro = locCertidao(locContador).tpCadastro
                    locnrCadastro = locCertidao(locContador).nrCadastro

                    ' tmpSeqProcessoAtual holds the code whose header is already written, so the
                    ' header, the SP counter and the persons are written once per process.
                    If locCdProcesso <> tmpSeqProcessoAtual Then

                        tmpSeqProcessoAtual = locCdProcesso

                        subGravaProcesso()

                        ' Runs glbSQL as left by subGravaProcesso; any failure rolls back and ends
                        ' the batch.
                        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNAMIC, glbPlataforma) > 0 Then
                            supRollback()
                            gravaContinua()
                            Exit Sub
                        End If

                        ' For SP only, cdProcessoSP is moved to one past proxSequenciaProcessoSP,
                        ' in the same transaction as the process.
                        If locSGUFMunicipio = "SP" Then
                            glbSQL = "UPDATE ParametroSistema SET "
                            glbSQL = glbSQL & " cdProcessoSP =  " & (proxSequenciaProcessoSP() + 1)
                            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                                supRollback()
                                gravaContinua()
                                Exit Sub
                            End If
                        End If

                        ' The certificate that opened the process is kept for the log lines
                        ' written while its persons are recorded.
                        locAnoCertidaoLOG = locCertidao(locContador).AnoCertidao
                        locNrCertidaoLOG = locCertidao(locContador).nrCertidao

                        'mudança de vigência das tabelas para PROCESSO/CERTIDÃO
                        locExistePessoaOutra = funGravaAutorReu()
                        ' funGravaAutorReu and funGravaOutrasPessoasProcesso answer 0, 1 or 2: 2
                        ' aborts the batch, 1 rolls this certificate back further down, and other
                        ' persons are written only after a 0.
                        If locExistePessoaOutra = 2 Then
                            supRollback()
                            gravaContinua()
                            Exit Sub
                        End If

                        'mudança de vigência das tabelas para PROCESSO/CERTIDÃO
                        If locExistePessoaOutra = 0 Then
                            locExisteOutraPessoaErrada = funGravaOutrasPessoasProcesso()
                            If locExisteOutraPessoaErrada = 2 Then
                                supRollback()
                                gravaContinua()
                                Exit Sub
                            End If
                        End If

                    End If

                    ' Both checks passed, so the certificate is linked and counted.
                    If locExisteOutraPessoaErrada = 0 And locExistePessoaOutra = 0 Then

                        ' The first code linked becomes the start of the range used for documents
                        ' and SAJ.
                        If loccdProcessoIni = 0 Then loccdProcessoIni = locCdProcesso

                        'mudança de vigência das tabelas para PROCESSO/CERTIDÃO
                        glbSQL = "UPDATE Certidao SET "
                        ' The certificate is found by its year and number and pointed at the
                        ' current process.
                        glbSQL = glbSQL & " cdProcesso = " & locCdProcesso
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & "dtAnoCertidao = " & locCertidao(locContador).AnoCertidao
                        glbSQL = glbSQL & " AND nrCertidao = " & locCertidao(locContador).nrCertidao
                        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                            supRollback()
                            gravaContinua()
                            Exit Sub
                        End If

                        prgBarra.Value = locQtdGerados + 1
                        locQtdGerados = locQtdGerados + 1

                        ' Grouped modes commit only when the next group starts or after the loop.
                        If optAgrupaCertidoes(0).Value = True Then
                            supCommitTrans()
                        End If

                        ' The range end follows the last certificate linked.
                        loccdProcessoFim = locCdProcesso

                    ElseIf locExistePessoaOutra = 1 Or locExisteOutraPessoaErrada = 1 Then
                        ' The rollback removes the process header and persons written for this
                        ' certificate.
                        supRollback()
                        ' Resetting this makes the next certificate write the process header
                        ' again, since the rolled-back code is handed out once more.
                        tmpSeqProcessoAtual = 0
                        If optAgrupaCertidoes(1).Value = True Or optAgrupaCertidoes(2).Value = True Then
                            ' In grouped modes the rollback discards every certificate of the
                            ' current group, not just this one, so the generation ends here.
                            terminaGeracao()
                            gravaContinua()
                            Exit Sub
                        End If
                    End If
                End If

            Next

            ' The last group is still open after the loop, since commits otherwise happen only
            ' when another group starts; it gets its total and is committed here.
            If optAgrupaCertidoes(1).Value = True Or optAgrupaCertidoes(2).Value = True Then
                If locCdProcesso <> 0 Then
                    subAtualizaValorTotalCausa()
                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNAMIC, glbPlataforma) > 0 Then
                        supRollback()
                        gravaContinua()
                        Exit Sub
                    End If
                    If (locExistePessoaOutra <> 1) And (locExisteOutraPessoaErrada <> 1) Then supCommitTrans()
                End If
            End If

            ' The batch's log is closed, and offered when it holds an occurrence.
            terminaGeracao()

            ' For each row of ParametroFormulario, documents are formatted over the generated
            ' codes nrVias times.
            glbSQL = "SELECT * FROM ParametroFormulario"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpOutras) Then
                Exit Sub
            End If


            If Not snpOutras.EOF Then
                glbSQL = "SELECT * FROM ParametroSistema"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then
                    Exit Sub
                End If

                Do While Not snpOutras.EOF

                    ' The same code range is queried for every row; the query then run is
                    ' glbProcesso.
                    Call MontaSnapshotProcesso(loccdProcessoIni, loccdProcessoFim, 0, 0, 0, "Ativos", False)
                    'contram os registro para usar corretamente no ELSE abaixo
                    If Not supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAux) Then
                        Exit Sub
                    End If
                    If Not snpAux.EOF Then

                        ' With automatic attaching off, idOndeImprime "I" gives mode 2 and any
                        ' other value 1; with it on, the modes are 6 and 5 and the output goes to
                        ' the Anexar folder under App6.Path.
                        For glbContadorNumVias = 1 To snpOutras("nrVias").Value
                            If snpParametroSistema("inAnexaDocAutomaticamente").Value = "N" Then
                                If snpOutras("idOndeImprime").Value = "I" Then
                                    locOndeImprime = 2
                                Else
                                    locOndeImprime = 1
                                End If
                                funFormataDocumento(snpOutras("cdTipoDocumento").Value, snpOutras("nrDocumento").Value, snpOutras("nrSequencia").Value, "", locOndeImprime, "N")
                            Else
                                If snpOutras("idOndeImprime").Value = "I" Then
                                    locOndeImprime = 6
                                Else
                                    locOndeImprime = 5
                                End If
                                funFormataDocumento(snpOutras("cdTipoDocumento").Value, snpOutras("nrDocumento").Value, snpOutras("nrSequencia").Value, App6.Path & "\Anexar", locOndeImprime, snpParametroSistema("inAnexaDocAutomaticamente").Value)
                            End If
                        Next
                    Else
                        snpAux.Close()
                        supSMsgBox("Não existem dados para formatação do documento!", vbExclamation)
                    End If

                    snpOutras.MoveNext()
                Loop

            End If
            ' The shared copy counter is put back to 0 once all rows are done.
            glbContadorNumVias = 0
            snpOutras.Close()

            prgBarra.Refresh()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' loccdProcessoIni stays 0 when no certificate was linked, and then no range is shown.
            If loccdProcessoIni <> 0 Then
                supSMsgBox("Processo Inicial gerado: " & loccdProcessoIni & vbLf & vbCr & "              Processo Final gerado: " & loccdProcessoFim & "", vbInformation)
            End If
            Dim strProcessosGerados As String = ""

            ' SAJ integration applies only when cmbInNatureza is not on its first entry; automatic
            ' integration skips the question.
            If cmbInNatureza.ListIndex <> 0 Then
                Dim performIntegration As Boolean = funPossuiIntegracaoAutomaticaSAJ()
                If performIntegration = False AndAlso funPossuiIntegracaoSAJ() Then
                    performIntegration = (supFMsgBox("Realizar peticionamento inicial eletrônico imediamente?", vbYesNo + vbQuestion, 0) = vbYes)
                End If
                If performIntegration Then
                    supSMsgBox("Processos gerados serão integrados ao SAJ." & vbLf & "Esta rotina pode levar alguns minutos.", vbInformation)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    Me.Enabled = False
                    Dim oSAJ_Sucesso As Short = 0
                    Dim oSAJ_Falhas As Short = 0
                    Dim oSAJ_Sucesso_Lote As Short = 0
                    ' Every code from first to last is treated as part of this batch; those whose
                    ' documents were built are collected in the " 120 345" form used for the batch
                    ' petition.
                    For i As Integer = loccdProcessoIni To loccdProcessoFim
                        If funGeraDocumentosSAJ(i) Then
                            strProcessosGerados &= " " & i
                            oSAJ_Sucesso += 1
                        Else
                            oSAJ_Falhas += 1
                        End If
                    Next
                    ' Failures add the built processes the petition did not accept; e.g. 4 built,
                    ' 1 failed and a result of 3 show 3 integrated and 2 with error, and a
                    ' negative result counts all 4 as errors.
                    If oSAJ_Sucesso > 0 Then
                        oSAJ_Sucesso_Lote = funPeticionamentoInicialTJE(strProcessosGerados)
                        If oSAJ_Sucesso_Lote < 0 Then
                            oSAJ_Sucesso_Lote = 0
                            subAbreLogErroSAJ(Me)
                        End If
                        oSAJ_Falhas += (oSAJ_Sucesso - oSAJ_Sucesso_Lote)
                    End If
                    ' The certificate updates run on a pool thread while Wait blocks the disabled
                    ' form until they finish; they run even when no process succeeded, then with
                    ' an empty list.
                    Task.Run(Sub() funIntegrarCertidoesAsync(strProcessosGerados)).Wait()
                    Me.Enabled = True
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    supSMsgBox("Processos integrados: " & oSAJ_Sucesso_Lote & "." & vbLf & "Processos com erro: " & oSAJ_Falhas & ".", vbInformation)
                End If
            End If

        Catch ex As Exception
            ' The form may have been disabled by the SAJ step, so it is enabled again before the
            ' error is reported.
            Me.Enabled = True
            ' The batch's log is closed, so that the next batch can open it again; 0 (none opened
            ' yet) would close every open file.
            If locNumArqLog <> 0 Then VB6FileMethods.FileClose6(locNumArqLog)
            ' An answer of 2 from supVerificaErro clears the form; other answers leave it as it
            ' is.
            Select Case supVerificaErro(Err)
                Case 2 : supLimpaForm(Me)
            End Select
        End Try
    End Sub

    ''' <summary>
    ''' This clears the form and closes the log after a rollback; the caller then leaves the
    ''' generation.
    ''' </summary>
    Public Sub gravaContinua()
        supLimpaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' The log is only closed here, never offered or deleted as terminaGeracao does.
        VB6FileMethods.FileClose6(locNumArqLog)
        Limpa_Form()
    End Sub

    ''' <summary>
    ''' Closes the log, then offers to open it under App6.Path when locGerouLOG is set, or deletes
    ''' it by the name it was opened with.
    ''' </summary>
    Public Sub terminaGeracao()
        VB6FileMethods.FileClose6(locNumArqLog)
        If locGerouLOG Then
            If supFMsgBox("ATENÇÃO! Um arquivo de LOG foi gerado com o nome GeraProc.log no diretório " & App6.Path & ". Deseja abrir este arquivo agora?", vbYesNo + vbQuestion, 0) = vbYes Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                funChamaAplicativoAssociado(Me, App6.Path & "\GeraProc.log", 0)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            End If
        Else
            Kill(locnomeArqLOG)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every filled row of the other-persons grid passes its checks; on the
    ''' first failure it shows a message, puts focus on the grid and returns False.
    ''' </summary>
    Public Function funVerificaPessoaOutras() As Boolean
        On Error GoTo Erro_funVerificaPessoaOutras

        funVerificaPessoaOutras = False
        Dim locTipoPessoa As Short
        Dim locTotalPessoas As Short

        ' First pass: a row with a person must have both its type and its principal indicator, and
        ' the cursor is put on the missing column.
        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
            If locProcesso_PessoaOutras(locContador).cdPessoa > 0 Then
                If locProcesso_PessoaOutras(locContador).dsTipoPessoa = "" Then
                    supSMsgBox("Informe o tipo de pessoa!", vbExclamation)
                    supVoltaCampo(trgPessoaOutras)
                    trgPessoaOutras.RowIndex = locContador
                    trgPessoaOutras.ColumnIndex = 3
                    Exit Function
                End If
                If locProcesso_PessoaOutras(locContador).inPrincipal = "" Then
                    supSMsgBox("Informe o indicador da pessoa!", vbExclamation)
                    supVoltaCampo(trgPessoaOutras)
                    trgPessoaOutras.RowIndex = locContador
                    trgPessoaOutras.ColumnIndex = 4
                    Exit Function
                End If
            End If
        Next
        ' Second pass: each type of person must have exactly one principal, and types 3 and 4 must
        ' be registered as lawyers.
        If VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1) > 0 Then

            For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                'cdPessoa ser 0 significa que nao foi digitado registro algum, logo pode-se sair no 1o. registro em branco
                If locProcesso_PessoaOutras(locContador).cdPessoa = 0 Then Exit For

                ' Counts rows of the same type marked "Sim"; e.g. two type-2 rows both marked
                ' "Sim" give 2 and the "only 1" message, none gives 0 and the "at least 1"
                ' message.
                For locTipoPessoa = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                    If locProcesso_PessoaOutras(locContador).inTipoPessoa = locProcesso_PessoaOutras(locTipoPessoa).inTipoPessoa Then
                        If locProcesso_PessoaOutras(locTipoPessoa).inPrincipal = "Sim" Then
                            locTotalPessoas = locTotalPessoas + 1
                        End If
                    End If
                Next

                ' A person of type 3 or 4 is accepted only when a row for them exists in Advogado.
                If locProcesso_PessoaOutras(locContador).inTipoPessoa = 3 Or locProcesso_PessoaOutras(locContador).inTipoPessoa = 4 Then
                    glbSQL = "SELECT * FROM Advogado WHERE cdPessoa = " & locProcesso_PessoaOutras(locContador).cdPessoa

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then
                        Exit Function
                    End If

                    If snpAdvogado.EOF Then
                        supSMsgBox("Pessoa não pode ser vinculada como Advogado, pois não possui número de OAB!", vbExclamation)
                        snpAdvogado.Close()
                        Exit Function
                    Else
                        snpAdvogado.Close()
                    End If

                End If


                If locTotalPessoas > 1 Then
                    supSMsgBox("Informe apenas 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
                    supVoltaCampo(trgPessoaOutras)
                    Exit Function
                ElseIf locTotalPessoas = 0 Then
                    supSMsgBox("Informe ao menos 1 " & ProcuraNmTipoPessoa(locProcesso_PessoaOutras(locContador).inTipoPessoa) & " como Principal", vbExclamation)
                    supVoltaCampo(trgPessoaOutras)
                    Exit Function
                End If
                ' The count restarts for the next row, whose type may differ.
                locTotalPessoas = 0
            Next
        End If

        funVerificaPessoaOutras = True
        Exit Function

Erro_funVerificaPessoaOutras:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            ' An answer of 1 from supVerificaErro retries the statement that failed.
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Opens the lookup over Orgao and copies the chosen code, found in glbItemSelect, into the
    ''' field.
    ''' </summary>
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
        On Error GoTo Erro_mskcdOrgao_ClickButton

        funConsultaTabela("Orgao")
        supVoltaCampo(mskcdOrgao)

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdOrgao.Text = CStr(glbItemSelect)
            ' The Tab moves focus out of the field so its Leave handler validates the code and
            ' fills lblOrgao.
            modRotinas.SendKeys("{Tab}", False)
        End If

        Exit Sub

Erro_mskcdOrgao_ClickButton:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        On Error GoTo Erro_mskcdOrgao_Leave

        If Not supValidaCampo(mskcdOrgao) Then Exit Sub

        ' A code of 0 means no órgão, so the description is cleared instead of looked up.
        If Val(mskcdOrgao.Text) = 0 Then
            lblOrgao.Caption = ""
        Else
            lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)
            ' An empty description means the code is not registered, and focus returns to the
            ' field.
            If lblOrgao.Caption = "" Then
                supSMsgBox("Órgão não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdOrgao)
            End If
        End If

        Exit Sub

Erro_mskcdOrgao_Leave:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub picTabs_Changing(ByRef NextTab As Short, ByRef Cancel As Boolean) Handles PicTabs.Changing
        VB6Methods.DoEvents6()
        ' A non-empty Tag lets one tab change through and is then cleared; otherwise the change is
        ' cancelled unless the tab control itself has focus.
        If Me.PicTabs.Tag <> Nothing Then
            Me.PicTabs.Tag = Nothing
            Exit Sub
        End If

        If Me.ActiveControl IsNot Me.PicTabs Then
            Cancel = True
        End If
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Erro_sbbButtonBar_Limpa

        ' Clears the form and puts the cursor on the certificate year field.
        Limpa_Form()
        supVoltaCampo(mskAnoCertidao)

        Exit Sub

Erro_sbbButtonBar_Limpa:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

End Class
