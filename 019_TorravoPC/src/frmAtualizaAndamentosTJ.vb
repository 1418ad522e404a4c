' Imports a tab-separated TJ progress file into the Andamento table and records each rejected or
' partly applied record in a numbered daily log file. Form_Load checks the system parameters and
' the default municipality's state, and enables importing only for "RJ". sbbButtonBar_Grava opens
' the log, reads the file line by line, fills the form-level fields from header ("1") and detail
' ("2") records, and calls funAtualizaAndamentoProcesso once per detail record. That function
' validates the process and phase codes, has one helper build an INSERT, UPDATE or DELETE into the
' shared glbSQL, and then executes glbSQL inside its own transaction. The helpers communicate only
' through these fields and glbSQL, so each must run after the fields of the current detail record
' are set.
Imports System.IO
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Class frmAtualizaAndamentosTJ

    ''' <summary>
    ''' snpMunicipioTJ is opened by subMontaSQLMunicipioTJ or Form_Load, and each caller reads
    ''' cdMunicipioTJ and closes it itself. locLinha holds the raw line currently read from the
    ''' import file.
    ''' </summary>
    Private snpMunicipioTJ As VBLibrary.DAORecordset, locLinha As String, locVazio As String
    ''' <summary>
    ''' locSeqFaseExcluida keeps the sequence the file asked to delete, because
    ''' subProxSequenciaAndamento may advance locSequenciaFase during the check.
    ''' </summary>
    Private locArqAndamentoTJ As String, locSGUFMunicipio As String, locSeqFaseExcluida As Short
    ''' <summary>
    ''' locArquivoLOG is the file number from FreeFile6, locnomeArqLOG is the full log path, and
    ''' locSequenciaLOG is its two-digit suffix, limited to 1 through 99.
    ''' </summary>
    Private locArquivoLOG As String, locnomeArqLOG As String, locSequenciaLOG As Short, locPath As String
    ''' <summary>
    ''' Set by subGravaLOG. At the end of an import it decides whether the user is offered the log
    ''' or the log file is deleted.
    ''' </summary>
    Private locGerouLOG As Boolean
    Private locValoresTipoReg1() As String, locValores() As String
    ''' <summary>
    ''' Filled from the tab-separated fields of a type-1 header line.
    ''' </summary>
    Private loccdPrefeitura As Short, locdtInicial As String, locdtFinal As String, locTotalProcessos As Short, locTotalAndamentos As Short
    ''' <summary>
    ''' Fields from 15 to 19 are filled from a type-2 detail line and are read by
    ''' funAtualizaAndamentoProcesso and the SQL builders. subProxSequenciaAndamento can raise
    ''' locSequenciaFase while it searches for a free sequence.
    ''' </summary>
    Private locTpRegistro As Short, locCdProcesso As Integer, locnrDistribuicao As String, locSequenciaFase As Integer, locTipoRegistro As String
    Private locTipoFase As Short, locdtInicioFase As String, locdtAtoJuiz As String, locTipoAto As Short, locdtTerminoFase As String
    Private locPrazoFase As Short, locDestinoRemessa As String, locSetorServentia As String
    Private locdtPublicacao As String, locFolhasDO As String
    Private locTipoArquivamento As String, locNumeroMaco As Short, locObsFase As String, locTextoFase As String
    ''' <summary>
    ''' Set to True when funAtualizaAndamentoProcesso returns False for a detail record.
    ''' </summary>
    Private locProblemas As Boolean

    ''' <summary>
    ''' Applies one detail record in a single transaction and returns True only after the commit. It
    ''' checks that the process exists in Processo and that the phase exists in Fase, and logs and
    ''' rolls back when either is missing. It then lets one helper build glbSQL and executes that
    ''' statement.
    ''' </summary>
    Public Function funAtualizaAndamentoProcesso() As Boolean

        Dim snpProcesso As DAORecordset, snpFase As DAORecordset, snpAndamento As DAORecordset

        On Error GoTo ERRO

        funAtualizaAndamentoProcesso = False

        supBeginTrans()         ' Inicializa transação

        ' verifica antes de atualizar andamento se dados estão OK

        ' Verifica se existe processo cadastrado no S.A.P. para o cdProcesso informado
        glbSQL = "Select * from Processo where cdProcesso = """ & locCdProcesso & """"
        ' If supCreateRecordset's result fails this test, the transaction is rolled back and the
        ' function returns False, so the caller marks the record as a problem.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
            supRollback()                   ' Finaliza transação
            Exit Function
        End If

        ' Consiste o processo recebido do T.J.
        If snpProcesso.EOF Then
            ' Writes the missing-process message before the rollback. The record is skipped, and
            ' later records are still processed.
            subGravaLOG("Processo")
            ' Caso o processo não conste do S.A.P., aborta a função
            supRollback()                   ' Finaliza transação
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function
        End If
        ' Fecha o recordset
        snpProcesso.Close()

        ' Verifica se código da fase recebido existe no S.A.P.
        glbSQL = "Select * from Fase where cdFase = " & locTipoFase
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpFase) Then
            supRollback()                   ' Finaliza transação
            Exit Function
        End If

        ' An unknown phase code is logged and rolled back in the same way as an unknown process.
        If snpFase.EOF Then
            subGravaLOG("Fase")
            ' Caso a fase não conste do S.A.P., aborta a função
            supRollback()                   ' Finaliza transação
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function
        End If
        ' Fecha o recordset
        snpFase.Close()

        ' Looks up any existing row at the incoming sequence. Only the "A" branch uses its EOF,
        ' and the recordset is also handed to the exclusion helper.
        glbSQL = "Select cdprocesso, nrsequencia, cdfase from Andamento "
        glbSQL = glbSQL & " where cdprocesso = " & locCdProcesso
        glbSQL = glbSQL & " and nrsequencia = " & locSequenciaFase
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento) Then
            supRollback()                       ' Finaliza transação
            Exit Function
        End If

        ' Caso o Tipo de Registro seja Inclusão
        If locTipoRegistro = "I" Then
            ' "I" always inserts, even when a row already exists at this sequence.
            ' subProxSequenciaAndamento then moves the new row past the highest existing sequence.
            funAtualizaAndamentoProcesso_IncluirAndamentoProcesso()

            ' Caso seja alteração
        ElseIf locTipoRegistro = "A" Then
            ' Caso o Andamento Existe
            If Not snpAndamento.EOF Then
                ' When the sequence already exists, an "A" record updates that row in place.
                ' Otherwise it falls back to an insert.
                funAtualizaAndamentoProcesso_AlterarAndamentoProcesso()
                ' Caso o Andamento não exista, inclui o Andamento
            Else
                funAtualizaAndamentoProcesso_IncluirAndamentoProcesso()
            End If
            ' Caso o Tipo de Registro seja Exclusão
        Else
            ' Any type other than "I" or "A", including a blank one, is handled as an exclusion.
            funAtualizaAndamentoProcesso_ExcluirAndamentoProcesso(snpAndamento)
        End If

        ' The helpers only build text. The statement they left in glbSQL runs here in execute
        ' mode, so this is the only write for the record.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            supRollback()                       ' Finaliza transação
            Exit Function
        End If

        ' Fecha o recordset
        snpAndamento.Close()

        ' The commit happens only after the write succeeded. Every earlier exit rolls back.
        supCommitTrans()                    ' Finaliza transação

        funAtualizaAndamentoProcesso = True

        Exit Function

ERRO:
        ' supVerificaErro decides what happens: 1 retries the failing statement with Resume, and 2
        ' clears the form and leaves with the result still False.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Function

        End Select
    End Function

    ''' <summary>
    ''' Builds, without running, an INSERT that lists the columns in a fixed order. The VALUES part
    ''' must follow that same order.
    ''' </summary>
    Private Sub funAtualizaAndamentoProcesso_IncluirAndamentoProcesso()

        '** Caso o Tipo de Registro seja Inclusão
        ' Inicializa montagem do SQLs de inclusão da tabela de Andamento
        glbSQL = "INSERT INTO Andamento ("
        glbSQL = glbSQL & "cdProcesso, "
        glbSQL = glbSQL & "nrSequencia, "
        glbSQL = glbSQL & "cdFase, "
        glbSQL = glbSQL & "dtTerminoFase, "
        glbSQL = glbSQL & "dtInicioFase, "
        glbSQL = glbSQL & "nmDestinoRemessa, "
        glbSQL = glbSQL & "qtPrazofase, "
        glbSQL = glbSQL & "dsTextoFase, "
        glbSQL = glbSQL & "nrMaco, "
        glbSQL = glbSQL & "inTipoarquivamento, "
        glbSQL = glbSQL & "inTipoAto, "
        glbSQL = glbSQL & "dtAtoJuiz, "
        glbSQL = glbSQL & "dsObservacaoFase, "
        glbSQL = glbSQL & "nmSetorServentia, "
        glbSQL = glbSQL & "dtPublicacao, "
        glbSQL = glbSQL & "nrFolhasDO) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & locCdProcesso
        ' The sequence is the incoming value unless that value is not above the process's current
        ' maximum. For example, with a maximum of 5 and an incoming 3, the value is raised to 6.
        glbSQL = glbSQL & ", " & subProxSequenciaAndamento()
        glbSQL = glbSQL & ", " & locTipoFase
        ' An empty date becomes Null. Otherwise the raw value gets slashes from the 00/00/0000
        ' mask and is then rewritten as MM/DD/YYYY between #, the date-literal form used in these
        ' SQL strings.
        glbSQL = glbSQL & ", " & If(locdtTerminoFase = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtTerminoFase, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", " & If(locdtInicioFase = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtInicioFase, "00/00/0000"), "MM/DD/YYYY") & "# ")
        ' Text is passed through supDuplicaAspas, trimmed and wrapped in double quotes. An empty
        ' field is stored as Null.
        glbSQL = glbSQL & ", " & If(locDestinoRemessa = "", "Null", """" & Trim(supDuplicaAspas(locDestinoRemessa)) & """")
        ' locPrazoFase came from Val, so a blank or non-numeric field reads 0 and is written as
        ' Null. The same applies to nrMaco.
        glbSQL = glbSQL & ", " & If(locPrazoFase = 0, "Null", locPrazoFase)
        glbSQL = glbSQL & ", " & If(locTextoFase = "", "Null", """" & Trim(supDuplicaAspas(locTextoFase)) & """")
        glbSQL = glbSQL & ", " & If(locNumeroMaco = 0, "Null", locNumeroMaco)
        ' Only "1" and "2" are stored, as quoted text. Any other code, including blank, becomes
        ' Null.
        If locTipoArquivamento = "1" Then
            glbSQL = glbSQL & ", """ & "1"""
        ElseIf locTipoArquivamento = "2" Then
            glbSQL = glbSQL & ", """ & "2"""
        Else
            glbSQL = glbSQL & ", " & "Null"
        End If
        ' Only act types 1 to 4 are written as numbers. Any other value, including 0 from a blank
        ' field, becomes Null.
        If locTipoAto = 1 Then
            glbSQL = glbSQL & ", " & 1
        ElseIf locTipoAto = 2 Then
            glbSQL = glbSQL & ", " & 2
        ElseIf locTipoAto = 3 Then
            glbSQL = glbSQL & ", " & 3
        ElseIf locTipoAto = 4 Then
            glbSQL = glbSQL & ", " & 4
        Else
            glbSQL = glbSQL & ", " & "Null"
        End If
        glbSQL = glbSQL & ", " & If(locdtAtoJuiz = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtAtoJuiz, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", " & If(locObsFase = "", "Null", """" & Trim(supDuplicaAspas(locObsFase)) & """")
        glbSQL = glbSQL & ", " & If(locSetorServentia = "", "Null", """" & Trim(supDuplicaAspas(locSetorServentia)) & """")
        glbSQL = glbSQL & ", " & If(locdtPublicacao = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtPublicacao, "00/00/0000"), "MM/DD/YYYY") & "# ")
        ' The sheet count is re-emitted through funNumeroFolhasDO, so a non-numeric value raises
        ' an error instead of being written into the SQL.
        glbSQL = glbSQL & ", " & If(locFolhasDO = "", "Null", funNumeroFolhasDO())
        glbSQL = glbSQL & ")"

    End Sub

    ''' <summary>
    ''' Builds an UPDATE that rewrites every imported column of the row found at the record's own
    ''' sequence. No new sequence is taken here, unlike in the insert path.
    ''' </summary>
    Private Sub funAtualizaAndamentoProcesso_AlterarAndamentoProcesso()

        '** Caso o Tipo de Registro seja Alteração e o Andamento já Exista
        ' Inicializa montagem do SQLs de alteração da tabela de Andamento
        glbSQL = "UPDATE Andamento SET "
        ' Empty and zero values produce Null with the same rules as the insert, so a blank field
        ' clears the stored value.
        glbSQL = glbSQL & " cdFase = " & locTipoFase
        glbSQL = glbSQL & ", dtInicioFase = " & If(locdtInicioFase = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtInicioFase, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", dtTerminoFase = " & If(locdtTerminoFase = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtTerminoFase, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", qtPrazoFase = " & If(locPrazoFase = 0, "Null", locPrazoFase)
        glbSQL = glbSQL & ", nmDestinoRemessa = " & If(locDestinoRemessa = "", "Null", """" & Trim(supDuplicaAspas(locDestinoRemessa)) & """")
        glbSQL = glbSQL & ", nmSetorServentia = " & If(locSetorServentia = "", "Null", """" & Trim(supDuplicaAspas(locSetorServentia)) & """")
        glbSQL = glbSQL & ", dtPublicacao = " & If(locdtPublicacao = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtPublicacao, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", nrFolhasDO = " & If(locFolhasDO = "", "Null", funNumeroFolhasDO())
        If locTipoArquivamento = "1" Then
            glbSQL = glbSQL & ", inTipoArquivamento = """ & "1"""
        ElseIf locTipoArquivamento = "2" Then
            glbSQL = glbSQL & ", inTipoArquivamento = """ & "2"""
        Else
            glbSQL = glbSQL & ", inTipoArquivamento = " & "Null"
        End If
        If locTipoAto = 1 Then
            glbSQL = glbSQL & ", inTipoAto = " & 1
        ElseIf locTipoAto = 2 Then
            glbSQL = glbSQL & ", inTipoAto = " & 2
        ElseIf locTipoAto = 3 Then
            glbSQL = glbSQL & ", inTipoAto = " & 3
        ElseIf locTipoAto = 4 Then
            glbSQL = glbSQL & ", inTipoAto = " & 4
        Else
            glbSQL = glbSQL & ", inTipoAto = " & "Null"
        End If
        glbSQL = glbSQL & ", dtAtoJuiz = " & If(locdtAtoJuiz = "", "Null", "#" & VB6Methods.Format6(VB6Methods.Format6(locdtAtoJuiz, "00/00/0000"), "MM/DD/YYYY") & "# ")
        glbSQL = glbSQL & ", nrMaco = " & If(locNumeroMaco = 0, "Null", locNumeroMaco)
        glbSQL = glbSQL & ", dsObservacaoFase = " & If(locObsFase = "", "Null", """" & Trim(supDuplicaAspas(locObsFase)) & """")
        glbSQL = glbSQL & ", dsTextoFase = " & If(locTextoFase = "", "Null", """" & Trim(supDuplicaAspas(locTextoFase)) & """")
        glbSQL = glbSQL & " WHERE cdProcesso = " & locCdProcesso
        ' The key uses locSequenciaFase exactly as read from the file, which is the row the EOF
        ' test found.
        glbSQL = glbSQL & " AND nrsequencia = " & locSequenciaFase

    End Sub

    ''' <summary>
    ''' Long.Parse with the Integer style accepts surrounding blanks and a leading sign and writes
    ''' digits in the invariant culture. For example, " 12 " gives "12". A non-numeric value such as
    ''' "12a", or one beyond the Long range, throws.
    ''' </summary>
    Private Function funNumeroFolhasDO() As String
        ' Converte o número de folhas do D.O. em literal numérico para o SQL
        Return Long.Parse(Trim(locFolhasDO), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Deletes the row only when it is at or above the process's highest sequence. For example,
    ''' with a maximum of 5, a request for 5 gives a next sequence of 6, and 5 &lt; 5 is false, so
    ''' the row is deleted. A request for 3 gives 3 &lt; 5, so the row is kept, annotated and logged
    ''' for the user.
    ''' </summary>
    Private Sub funAtualizaAndamentoProcesso_ExcluirAndamentoProcesso(ByVal snpAndamento As DAORecordset)

        ' Verifica se o Andamento pode ser excluido pela aplicação
        locSeqFaseExcluida = locSequenciaFase
        ' Caso o maior número de seqüência do processo no SAP seja maior que o cadastrado no TJ
        If locSeqFaseExcluida < subProxSequenciaAndamento() - 1 Then
            ' Selecione o campo de Observação do Andamento do SAP 
            glbSQL = "SELECT dsobservacaofase FROM Andamento "
            glbSQL = glbSQL & " WHERE cdProcesso = " & locCdProcesso
            glbSQL = glbSQL & " AND nrSequencia = " & locSeqFaseExcluida
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento)) = 0 Then
                If Not snpAndamento.EOF Then
                    glbSQL = "UPDATE Andamento "
                    ' The marker is appended to the current observation. Appending "" turns a null
                    ' observation into empty text before supDuplicaAspas is applied.
                    glbSQL = glbSQL & " Set dsObservacaofase = """ & supDuplicaAspas(snpAndamento("dsobservacaofase").Value & "") & " ***** Andamento foi excluído pelo TJ! ***** " & """"
                    glbSQL = glbSQL & " WHERE cdprocesso = " & locCdProcesso
                    glbSQL = glbSQL & " AND nrsequencia = " & locSeqFaseExcluida
                    subGravaLOG("Exclusão")
                End If
            End If
        Else
            ' This is the branch where the row is the last sequence, or lies above every stored
            ' sequence. In that second case the DELETE matches nothing.
            glbSQL = "DELETE * from Andamento "
            glbSQL = glbSQL & " WHERE cdProcesso = " & locCdProcesso
            glbSQL = glbSQL & " AND nrsequencia = " & locSeqFaseExcluida
        End If

    End Sub

    ''' <summary>
    ''' Appends one message line, chosen by PCAMPO, to the open log file and marks that a log was
    ''' produced. Any other PCAMPO writes an empty line but still sets locGerouLOG.
    ''' </summary>
    Sub subGravaLOG(ByVal PCAMPO As String)

        On Error GoTo ERRO

        Dim locMensagem As String = ""

        If PCAMPO = "Processo" Then
            locMensagem = "Registro não pode ser atualizado, pois não consta no Sistema o Código do Processo " & locCdProcesso & "!" & vbCrLf
        ElseIf PCAMPO = "Fase" Then
            locMensagem = "Registro não pode ser atualizado, pois não consta no Sistema o Código do Tipo de Fase " & locTipoFase & "!" & vbCrLf
        ElseIf PCAMPO = "Exclusão" Then
            locMensagem = "A seqüência do Andamento " & locSeqFaseExcluida & " do Processo " & locCdProcesso & ", foi excluído pelo TJ, mas não excluído no Sistema, deixando a cargo do usuário a exclusão ou não da Seqüência do Andamento do Processo!" & vbCrLf
        End If

        VB6FileMethods.FilePrintLine6(locArquivoLOG, locMensagem)

        locGerouLOG = True

        Exit Sub

ERRO:
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Returns the first sequence greater than every stored nrSequencia of the process, starting
    ''' from locSequenciaFase, and leaves that value in locSequenciaFase. The maximum is queried
    ''' again on each pass. For example, with a maximum of 5 and a start of 3, the value goes to 4,
    ''' then 5, then 6, and the loop stops and returns 6.
    ''' </summary>
    Private Function subProxSequenciaAndamento() As Integer

        On Error GoTo ERRO

        Dim locSQL As String

        subProxSequenciaAndamento = 0

        ' Lê a maior sequência do andamento de acordo com o Processo
        Do
            locSQL = "Select Max(nrSequencia) as MaxnrSequencia from Andamento "
            locSQL = locSQL & " where cdProcesso = " & locCdProcesso
            If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
                Err.Raise(32000)
            End If
            ' A null maximum, which happens when the process has no Andamento rows, keeps the
            ' incoming sequence as it is.
            If Not IsNull(glbSnapShot("MaxnrSequencia")) Then
                If glbSnapShot("MaxnrSequencia").Value >= locSequenciaFase Then
                    locSequenciaFase = locSequenciaFase + 1
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop

        subProxSequenciaAndamento = locSequenciaFase

        ' Fecha o recordset
        glbSnapShot.Close()

        Exit Function

' Resets the mouse pointer before supVerificaErro decides whether to retry or clear the form.
ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
                Exit Function

        End Select
    End Function

    ''' <summary>
    ''' Restores the default import path, clears the status label, and enables Importa only when
    ''' supPermiteGravacao allows writing. subMontaSQLMunicipioTJ must run first, because the path
    ''' needs cdMunicipioTJ.
    ''' </summary>
    Private Sub subLimpaForm()
        subMontaSQLMunicipioTJ()
        ' Adds a backslash only when App6.Path does not already end with one, then builds
        ' tjrjmov<cdMunicipioTJ>_nnn.txt.
        Me.mskCaminhoArqImportacao.Text = (App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "tjrjmov" & snpMunicipioTJ("cdMunicipioTJ").Value & "_nnn.txt")
        Me.lblSituacao.Caption = ""
        snpMunicipioTJ.Close()
        Me.lblSituacao.Refresh()
        sbbButtonBar.ButtonEnabled("Importa") = supPermiteGravacao(Me, False, False)
    End Sub

    ''' <summary>
    ''' Opens snpMunicipioTJ with the TJ municipality code of the municipality that ParametroSistema
    ''' names as the default. The caller reads the field and closes the recordset.
    ''' </summary>
    Sub subMontaSQLMunicipioTJ()

        On Error GoTo ERRO

        ' Carrega o código do Município do TJ da Prefeitura Padrão

        glbSQL = "SELECT Municipio.cdMunicipioTJ FROM Municipio "
        glbSQL = glbSQL & "INNER JOIN ParametroSistema ON "
        glbSQL = glbSQL & "Municipio.cdMunicipio = ParametroSistema.cdMunicipioPadrao"
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
            Exit Sub
        End If

        Exit Sub

ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Scans the log files of today's date and sets locSequenciaLOG to one more than the suffix of
    ''' the last name Dir6 returns.
    ''' </summary>
    Sub subProximaSequenciaLOG()

        On Error GoTo ERRO

        Dim locRetorno As String

        locRetorno = VB6Methods.Dir6(locPath & "and" & VB6Methods.Format6(Now, "ddmmyyyy") & "*.log")
        Do While locRetorno <> ""
            ' "and" plus the eight-character date fill the first eleven characters, so characters
            ' 12 and 13 hold the two-digit suffix. For example, andDDMMYYYY07.log gives 7, and the
            ' next sequence is 8.
            locSequenciaLOG = Mid(locRetorno, 12, 2)
            locRetorno = VB6Methods.Dir6()
        Loop
        locSequenciaLOG += 1

        Exit Sub

ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(Me)
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Routes the custom Importa button to the same import routine as Grava. Any exception is shown
    ''' as a critical message.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            Select Case parEvento
                Case "Importa"
                    sbbButtonBar_Grava()
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole import after the write-permission and authorization checks. Each detail
    ''' record commits or rolls back on its own, so a failing record does not undo earlier ones.
    ''' </summary>
    Public Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        On Error GoTo ERRO

        Dim locnomeArquivoErro As String = ""

        If supPermiteGravacao(Me, False, True) = False Then
            Exit Sub
        End If

        If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") = False Then
            Exit Sub
        End If

        ' ************************************************
        ' Daqui até o fim da rotina é importação Rio de Janeiro
        ' alterar aqui se desejar importar de outro Estado
        locSGUFMunicipio = ProcuraUFMunicipioPadrao()
        ' Only the RJ layout is implemented. For any other state the routine does nothing.
        If locSGUFMunicipio = "RJ" Then
            ' Se o arquivo não foi aberto com sucesso, não prossegue
            If funAbreArquivoLOG() = False Then
                Exit Sub
            End If

            lblSituacao.Caption = "Atualizando andamentos do TJ..."
            Me.lblSituacao.Refresh()

            locVazio = Space(600)

            ' FreeFile6 supplies an unused file number, which is kept in the field so the file can
            ' be closed later.
            locArqAndamentoTJ = VB6FileMethods.FreeFile6()

            ' Abre o arquivo com o nome indicado na tela
            VB6FileMethods.FileOpen6(locArqAndamentoTJ, mskCaminhoArqImportacao.Text, OpenMode.Input)

            locGerouLOG = False

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Lê cada registro do arquivo
            Do While Not VB6FileMethods.EOF6(locArqAndamentoTJ)

                locLinha = VB6FileMethods.FileLineInput6(locArqAndamentoTJ)

                ' Caso o Tipo de Registro seja Andamento
                Select Case Strings.Left(locLinha, 1)
                    ' Lines are dispatched on their first character. Lines starting with anything
                    ' other than "1" or "2" are skipped.
                    Case "1"
                        locValoresTipoReg1 = VB6Methods.Split6(locLinha, vbTab)
                        locTpRegistro = locValoresTipoReg1(0)
                        loccdPrefeitura = locValoresTipoReg1(1)
                        locdtInicial = locValoresTipoReg1(2)
                        locdtFinal = locValoresTipoReg1(3)
                        locTotalProcessos = locValoresTipoReg1(4)
                        locTotalAndamentos = locValoresTipoReg1(5)

                    ' Fields 1, 3 and 5 are converted implicitly, so a non-numeric value there
                    ' raises an error handled by ERRO. Fields 8, 10 and 16 go through Val, which
                    ' returns 0 instead.
                    Case "2"
                        locValores = VB6Methods.Split6(locLinha, vbTab)
                        locTpRegistro = locValores(0)
                        locCdProcesso = locValores(1)
                        locnrDistribuicao = locValores(2)
                        locSequenciaFase = locValores(3)
                        locTipoRegistro = locValores(4)
                        locTipoFase = locValores(5)
                        locdtInicioFase = locValores(6)
                        locdtAtoJuiz = locValores(7)
                        ' A detail line must split into at least 19 fields, because indexes 0 to
                        ' 18 are read.
                        locTipoAto = Val(locValores(8))
                        locdtTerminoFase = locValores(9)
                        locPrazoFase = Val(locValores(10))
                        locDestinoRemessa = locValores(11)
                        locSetorServentia = locValores(12)
                        locdtPublicacao = locValores(13)
                        locFolhasDO = locValores(14)
                        locTipoArquivamento = locValores(15)
                        locNumeroMaco = Val(locValores(16))
                        locObsFase = locValores(17)
                        locTextoFase = locValores(18)

                        ' A failed record is only flagged, and the loop continues with the next
                        ' line.
                        If Not funAtualizaAndamentoProcesso() Then
                            locProblemas = True
                        End If

                End Select
            Loop

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' Caso tenha entrato no Arquivo de Andamento
            If locCdProcesso > 0 Then
                ' Exibe mensagem de que o processo foi executado com sucesso
                lblSituacao.Caption = "Atualização ocorrida com sucesso!"
                ' Caso não tenha sido importado nenhum dado
                ' Processo não será executado com sucesso, pois o arquivo não tem andamentos
            Else
                ' Takes the file name after the last backslash of the chosen path for the
                ' empty-file message.
                locnomeArquivoErro = Mid(mskCaminhoArqImportacao.Text, InStrRev(mskCaminhoArqImportacao.Text, "\") + 1)
                ' Exibe mensagem de problemas no arquivo do TJ
                supSMsgBox("O arquivo " & locnomeArquivoErro & " que está no diretório " & App6.Path & " está vazio!", vbExclamation)
                ' Caso aconteça problemas em alguns processo, mostra mensagem de problemas na exibição da carga
                lblSituacao.Caption = "Problemas na Atualização!"
                VB6FileMethods.FileClose6(locArqAndamentoTJ)
                VB6FileMethods.FileClose6(locArquivoLOG)
                Kill(locnomeArqLOG)
            End If
            VB6FileMethods.FileClose6(locArqAndamentoTJ)
            VB6FileMethods.FileClose6(locArquivoLOG)

            ' When a message was logged, the user may open the log with its associated program.
            ' Otherwise an existing log file is deleted.
            If locGerouLOG Then
                If supFMsgBox("ATENÇÃO! Ocorreram problemas no arquivo de andamento do TJ. Um arquivo de LOG foi gerado com o nome " & locnomeArqLOG & " no diretório " & App6.Path & ". Deseja abrir este arquivo agora?", vbQuestion + vbYesNo, 0) = vbYes Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    funChamaAplicativoAssociado(Me, locnomeArqLOG, 0)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End If
            ElseIf File.Exists(locnomeArqLOG) Then
                Kill(locnomeArqLOG)
            End If

        End If

        Exit Sub

ERRO:
        ' Retries with Resume on code 1. On code 2 it clears the form and restores the pointer.
        Select Case supVerificaErro(Err)

            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Picks the log name and opens it for output, returning True when the log is ready. The name
    ''' is "and", today's date as ddmmyyyy, a two-digit sequence and ".log". It returns False when
    ''' the user cancels or when 99 logs already exist for the day.
    ''' </summary>
    Function funAbreArquivoLOG() As Boolean

        On Error GoTo ERRO

        Dim locArquivo As String, locRetorno As String

        funAbreArquivoLOG = False

        ' Iniciam variáveis de controle de LOG
        locSequenciaLOG = 1

        ' Checks for today's log with sequence 01 in the application folder to see whether any log
        ' exists yet.
        locArquivo = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "and" & VB6Methods.Format6(Now, "ddmmyyyy") & VB6Methods.Format6(locSequenciaLOG, "00") & ".log"

        ' Err.Number is cleared so that a Dir6 failure can be detected right after the call.
        Err.Number = 0
        locRetorno = VB6Methods.Dir6(locArquivo)

        ' When the lookup fails, OK continues with sequence 1 and Cancel leaves with False.
        If Err.Number > 0 Then
            If supFMsgBox("M0035 - " & supRetornaErroTraduzido(Err, True), vbCritical + vbOKCancel, 0) <> vbOK Then
                Exit Function
            Else
                GoTo INICIODALOOP_GRAVADIARIO
            End If
        End If

        ' Caso já exista um ou mais arquivo de log
        If locRetorno <> "" Then
            ' LÊ A PRÓXIMA SEQUENCIA DISPONÍVEL
            subProximaSequenciaLOG()

            ' The suffix has only two digits, so a 100th log for the same day is refused.
            If locSequenciaLOG > 99 Then
                supSMsgBox("Número de logs superior a 99 arquivos. Exclua os arquivos de log do diretório e processo novamente!", vbExclamation)
                Exit Function
            End If

        End If

INICIODALOOP_GRAVADIARIO:
        ' Inicia nome do arquivo a ser enviado
        locnomeArqLOG = locPath & "and" & VB6Methods.Format6(Now, "ddmmyyyy") & VB6Methods.Format6(locSequenciaLOG, "00") & ".log"
        locArquivoLOG = VB6FileMethods.FreeFile6()
        ' Abre o arquivo para escrita sequencial
        VB6FileMethods.FileOpen6(locArquivoLOG, locnomeArqLOG, OpenMode.Output)

        funAbreArquivoLOG = True

        Exit Function

ERRO:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Restores the default path and returns focus to the path field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        subLimpaForm()
        supVoltaCampo(Me.mskCaminhoArqImportacao)
    End Sub

    ''' <summary>
    ''' Loads the form after checking that ParametroSistema has a row with cdMunicipioPadrao and
    ''' that the default municipality has a TJ code. The form is unloaded when either check fails.
    ''' States other than RJ keep the form open but disable importing.
    ''' </summary>
    Public Sub Form_Load()

        Dim snpParamSistema As DAORecordset

        On Error GoTo ERRO

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)          'Habilita/Desabilita Objetos na tela

        supTornaLabelTransparente(Me)

        ' Centraliza a tela
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        ' Centers the form inside the main MDI window.
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        glbSQL = "SELECT * from ParametroSistema"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParamSistema) Then
            Exit Sub
        End If

        If snpParamSistema.EOF Then

            supSMsgBox("O Sistema não está Customizado!", vbExclamation)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            snpParamSistema.Close()
            VB6Methods.Unload6(Me)
            Exit Sub

        Else
            If IsNull(snpParamSistema("cdMunicipioPadrao")) Then
                supSMsgBox("Código do Município Padrão não informado na Customização!", vbExclamation)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                snpParamSistema.Close()
                VB6Methods.Unload6(Me)
                Exit Sub
            End If
        End If

        locSGUFMunicipio = ProcuraUFMunicipioPadrao()

        ' An empty state code skips this block, and loading continues as for RJ.
        If locSGUFMunicipio <> "" Then

            If locSGUFMunicipio = "RJ" Then
                Me.lblMsgEstado.Caption = "O arquivo será atualizado de acordo com layout deste Estado: " & ProcuraSgUF(locSGUFMunicipio)
            Else
                Me.lblMsgEstado.Caption = "O arquivo não será atualizado, visto que este Estado (" & ProcuraSgUF(locSGUFMunicipio) & "), não dispõe de layout próprio."
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                snpParamSistema.Close()
                ' Without a layout for the state, importing, path editing and Limpa are disabled,
                ' and the load ends.
                sbbButtonBar.ButtonEnabled("Importa") = False
                Me.mskCaminhoArqImportacao.Enabled = False
                sbbButtonBar.ButtonEnabled("Limpa") = False
                Exit Sub
            End If

        End If

        ' Reads the TJ code of the default municipality. A null code means the file name pattern
        ' cannot be built.
        glbSQL = "SELECT cdMunicipioTJ from Municipio WHERE cdMunicipio = " & snpParamSistema("cdMunicipioPadrao").Value
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
            Exit Sub
        End If

        If IsNull(snpMunicipioTJ("cdMunicipioTJ")) Then
            supSMsgBox("Código do Municipio do TJ não informado!", vbExclamation)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            snpMunicipioTJ.Close()
            snpParamSistema.Close()
            VB6Methods.Unload6(Me)
            Exit Sub
        End If
        snpMunicipioTJ.Close()

        snpParamSistema.Close()

        ' subLimpaForm reopens the municipality recordset itself, because both recordsets were
        ' closed above.
        subLimpaForm()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

ERRO:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Opens the file-picker form filtered to this municipality's TJ files and copies the chosen
    ''' folder and file into the path field.
    ''' </summary>
    Private Sub mskCaminhoArqImportacao_ClickButton() Handles mskCaminhoArqImportacao.ButtonClick
        VB6Methods.Load6(modSUFORMS.frmCaminhoArquivo)
        subMontaSQLMunicipioTJ()
        modSUFORMS.frmCaminhoArquivo.filArquivo.Pattern = (("tjrjmov") & snpMunicipioTJ("cdMunicipioTJ").Value & ("*_*.txt"))
        modSUFORMS.frmCaminhoArquivo.Caption = ("Localização do arquivo de atualização de entradas do TJ")
        modSUFORMS.frmCaminhoArquivo.lblArquivo.Enabled = False
        modSUFORMS.frmCaminhoArquivo.filArquivo.Enabled = True
        modSUFORMS.frmCaminhoArquivo.lblNmArquivo.Caption = ""
        modSUFORMS.frmCaminhoArquivo.Show(vbModal)
        ' The choice counts as confirmed only when cmdOk was the picker's active control when it
        ' closed.
        If modSUFORMS.frmCaminhoArquivo.ActiveControl Is modSUFORMS.frmCaminhoArquivo.cmdOk Then
            mskCaminhoArqImportacao.Text = Trim(modSUFORMS.frmCaminhoArquivo.dirDiretorio.Path) & "\" & modSUFORMS.frmCaminhoArquivo.filArquivo.FileName
            supVoltaCampo(Me.mskCaminhoArqImportacao)
            ' If no file was chosen, the user is warned and the picker is opened again by calling
            ' this routine recursively.
            If modSUFORMS.frmCaminhoArquivo.filArquivo.FileName = "" Then
                VB6Methods.MsgBox6("Informe o arquivo a ser atualizado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                mskCaminhoArqImportacao_ClickButton()
                Exit Sub
            End If
        End If
        VB6Methods.Unload6(modSUFORMS.frmCaminhoArquivo)
    End Sub

    ''' <summary>
    ''' Fills the default path only when the field is blank, then closes the municipality recordset.
    ''' </summary>
    Private Sub mskCaminhoArqImportacao_Enter() Handles mskCaminhoArqImportacao.Enter
        subMontaSQLMunicipioTJ()
        If Trim(Me.mskCaminhoArqImportacao.Text) = "" Then
            mskCaminhoArqImportacao.Text = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "tjrjmov" & snpMunicipioTJ("cdMunicipioTJ").Value & "_nnn.txt"
        End If
        snpMunicipioTJ.Close()
    End Sub

    ''' <summary>
    ''' Validates the path when the field loses focus and returns the user to it when Dir6 cannot
    ''' find the file.
    ''' </summary>
    Private Sub mskCaminhoArqImportacao_Leave() Handles mskCaminhoArqImportacao.Leave

        On Error GoTo ERRO

        If supValidaCampo(mskCaminhoArqImportacao) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskCaminhoArqImportacao) = False Then
            Exit Sub
        End If

        ' Errors are suppressed so that Dir6's result and Err.Number can both be inspected here.
        On Error Resume Next
        If VB6Methods.Dir6(Me.mskCaminhoArqImportacao.Text) = "" Then
            ' 68 and 76 are the VB runtime's device-unavailable and path-not-found errors. Any
            ' other failure or empty result is reported as an invalid location.
            If Err.Number = 68 Or Err.Number = 76 Then
                supSMsgBox("O caminho não está disponível!", vbExclamation)
            Else
                supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
            End If
            supVoltaCampo(Me.mskCaminhoArqImportacao)
            Exit Sub
        End If

        ' Restores normal error handling after the checked Dir6 call.
        On Error GoTo ERRO

        Exit Sub

ERRO:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
