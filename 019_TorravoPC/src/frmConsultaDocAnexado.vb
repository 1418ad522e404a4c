Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmConsultaDocAnexado
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' This holds the path checked and deleted before the next view and when the form closes.
    ''' </summary>
    Dim locFileName As String
    Dim locDocumentos() As typConsSeqDocumentos
    ''' <summary>
    ''' Zero means no row is selected. It is updated by both ClickExt and RowChange.
    ''' </summary>
    Dim locLinhaSelecionada As Short
    Friend OLE1 As Object

    Private Sub Command1_Click() Handles Command1.Click
        ' ==================================================================================================
        ' Objetivo......: Rotina que dispara o Visualizador
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em...: Command1_Click

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parâmetros de entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum

        ' Parâmetros de saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================
        On Error GoTo trata_erro

        ' Variaveis Locais
        ' --------------------------------------------------------------------------------------------------
        Dim locProcesso As Integer
        Dim locCdSequenciaDocumento As Integer
        Dim locDsExtensao As String
        Dim locFound As String
        Dim locFileaux As String
        Dim locChave As String
        Dim clsImp As New LannoLia.clsImpressao

        ' From here on, errors skip to the next statement, so trata_erro is not reached for the
        ' rest of this routine.
        On Error Resume Next
        If locFileName <> "" Then
            locFound = VB6Methods.Dir6(locFileName, FileAttribute.Normal)
            If locFound <> "" Then
                Kill(locFileName)
                locFileName = ""
            End If
        End If

        ' Zero means no row has been picked yet. Row 1 maps to lstChave.List(0).
        If locLinhaSelecionada = 0 Then
            supSMsgBox("Selecione a Seqüência a ser visualizada!", 48)
            supVoltaCampo(trgSeqDocumentos)
            Exit Sub
        End If

        locFileName = Space(250)

        ' Pelo codigo selecionado, procura o codigo da Seqüencia e no extras da Classif. da Seq. para ver se está 
        ' cadastrado.
        locChave = lstChave.List(locLinhaSelecionada - 1)

        ' Retorna qual o Processo selecionado
        locProcesso = CInt(Mid(locChave, 1, 7))
        ' These offsets must match the key layout built in Form_Load.
        locCdSequenciaDocumento = CInt(Mid(locChave, 8, 7))

        Trim(Mid(locChave, 15, 15))

        ' Pega a Extensão do Arquivo a ser executado.
        locDsExtensao = Trim(Mid(locChave, 30, 4))

        ' Atualiza o nome completo do Arquivo Selecionado.
        locFileaux = App6.Path & "\Temp" & VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo." & locDsExtensao

        'Prepara a criação de um arquivo Temporário e já exclui arquivos antigos para não ficarem jogados na Máquina
        Dim intArquivo As String
        ' Output mode creates the file, or truncates it to zero length, and then closes it, so the
        ' read below starts from an empty file. The name depends only on the user code and the
        ' extension. For example, user 42 viewing a pdf gets App.Path & "\Temp00042Anexo.pdf", so
        ' viewing another pdf reuses that same file.
        intArquivo = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(CInt(intArquivo), locFileaux, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        VB6FileMethods.FileClose6(CInt(intArquivo))

        ' Pega o documento físico do arquivo Texto.
        If Not funLeArquivoDocumentoAnexo(locFileaux, locProcesso, locCdSequenciaDocumento) Then
            ' When the document cannot be read, nothing is opened.
            Exit Sub
        End If

        ' The comparison is case-insensitive. REL and EDC files go to the built-in report viewer,
        ' and every other extension goes to the application associated with it in Windows.
        If UCase(locDsExtensao) <> "REL" And UCase(locDsExtensao) <> "EDC" Then
            'Chama o Programa Executável associado ao tipo de arquivo.
            Dim intRetorno As Short = funChamaAplicativoAssociado(Me, locFileaux, 0)
        Else
            ' Chama rotina para ser apresentada a visualização do arquivo
            clsImp.NomeArquivo = locFileaux
            clsImp.ApresentaVisualizacaoRelatorio()

            clsImp = Nothing
        End If

        trgSeqDocumentos.Enabled = True

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 retries the statement that failed. A result of 2 clears the form. Any
        ' other value ends the routine.
        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Function OLE1IsRunning() As Boolean
        ' AndAlso means AppIsRunning is only read when OLE1 is set.
        OLE1IsRunning = Not OLE1 = Nothing AndAlso OLE1.AppIsRunning
    End Function

    Private Sub Command2_Click() Handles Command2.Click
        ' ==================================================================================================
        ' Objetivo......: Rotina que tem por objetivo fechar o Form.
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em...: Command2_Click

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parâmetros de entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum

        ' Parâmetros de saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================
        On Error GoTo trata_erro

        ' While a document is open in OLE1, this click closes that document and returns without
        ' unloading. A second click is needed to close the form.
        If OLE1IsRunning() Then
            VB6Methods.MsgBox6("Já existe um processo de visualização em andamento neste Equipamento!", vbInformation, Nothing)
            OLE1.Action = 7 'Fecha o Documento Aberto
            Exit Sub
        End If

        VB6Methods.Unload6(Me)

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        ' ==================================================================================================
        ' Objetivo......: Rotina que mapea a tecla HELP
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em...:

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parâmetros de entrada
        ' --------------------------------------------------------------------------------------------------
        ' KeyCode         > Tecla Pressionada

        ' Parâmetros de saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================
        supForm_KeyDown(KeyCode, Shift, Me)
    End Sub

    Private Sub Form_Load()
        ' ==================================================================================================
        ' Objetivo......: Rotina executada sempre que se entra no Form
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em....: Sistema 

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parãmetros de Entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' Parãmetros de Saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================

        ' Rotina de erro do Visual Basic
        On Error GoTo trata_erro

        ' Variavel que guarda a Instrução SQL
        Dim locSql As String

        Dim locDocumentosS As DAORecordset 'Recordset da Tabela DocumentoProcesso

        ' Monta o Sql da ListBox e joga os dados na mesma.
        ' --------------------------------------------------------------------------------------------------
        ' Monta a instrução SQL
        ' --------------------------------------------------------------------------------------------------
        locSql = "SELECT * " &
                 "FROM DocumentoProcesso WHERE cdProcesso = " & glbcdProcessoDocAnexo
        ' --------------------------------------------------------------------------------------------------
        ' Fim Monta a instrução SQL
        ' ==================================================================================================

        ' Abre o Recordset da Tabela Documento
        ' --------------------------------------------------------------------------------------------------
        'Normal - Não retornar Registro
        If Not supCreateRecordset(locSql, 0, glbDatabase, _
                                  glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, _
                                  glbPlataforma, locDocumentosS) Then
            Exit Sub
        End If


        ' When no documents exist, Ctrl+F4 is sent to close this window. SendKeys is called
        ' without waiting, so the routine exits before the keystroke is handled, and the timer is
        ' never given an interval.
        If locDocumentosS.EOF Then
            supSMsgBox("Não existem documentos cadastrados para este Processo!", 48)
            SendKeys("^{F4}", False)
            Exit Sub
        End If

        Dim locI As Short
        Dim locChave As String

        locI = 0
        ' The array is sized 0 to RecordCount and filling starts at index 1, so slot 0 stays empty
        ' and each grid row number can index locDocumentos directly in trgSeqDocumentos_Fetch.
        ReDim locDocumentos(locDocumentosS.RecordCount)

        While Not locDocumentosS.EOF
            locI = locI + 1
            locDocumentos(locI).nrSequencia = locDocumentosS!nrSequencia.Value
            ' Any non-null cdTipoDocumento is shown as a PDF, whatever its value. cdArquivo is
            ' only looked up when cdTipoDocumento is null.
            If Not IsNull(locDocumentosS!cdTipoDocumento) Then
                locDocumentos(locI).dsExtensao = "pdf"
                locDocumentos(locI).dsArquivo = "PDF" & " (." & "pdf" & ")"
            Else
                locDocumentos(locI).dsExtensao = ProcuraArquivoExtensao(locDocumentosS!cdArquivo.Value)
                locDocumentos(locI).dsArquivo = ProcuraArquivo(locDocumentosS!cdArquivo.Value) & " (." & locDocumentos(locI).dsExtensao & ")"
            End If

            locDocumentos(locI).dsDocumento = Trim(locDocumentosS!dsDocumento.Value)
            ' The date is kept as trimmed text exactly as the recordset returns it.
            locDocumentos(locI).dtDocumento = Trim(locDocumentosS!dtGravadoc.Value)

            locChave = ""
            ' Each lstChave entry is a fixed-width key read back by Command1_Click: positions 1-7
            ' are the process, 8-14 the sequence, 15-29 the file type name padded to 15, and 30
            ' onward the extension. For example, process 123, sequence 4, name "WORD" and
            ' extension "doc" give "0000123" & "0000004" & "WORD" plus 11 spaces & "doc".
            locChave = VB6Methods.Format6(locChave & locDocumentosS!cdProcesso.Value, "0000000", 0, 0)
            locChave = locChave & VB6Methods.Format6(locDocumentosS!nrSequencia.Value, "0000000", 0, 0)

            If Not IsNull(locDocumentosS!cdTipoDocumento) Then
                ' "PDF" plus 12 spaces fills the 15-character name field, so the extension still
                ' starts at position 30.
                locChave = locChave & "PDF" & Space(12)
            Else
                ' The padding must bring the name field to exactly 15 characters, or the extension
                ' read from position 30 will be shifted.
                locChave = locChave & Trim(ProcuraArquivo(locDocumentosS!cdArquivo.Value)) & Space(15 - VB6Methods.Len6(ProcuraArquivo(locDocumentosS!cdArquivo.Value)))
            End If

            locChave = locChave & locDocumentos(locI).dsExtensao

            lstChave.AddItem(locChave, -1)
            locDocumentosS.MoveNext()
        End While

        ' The upper bound equals the record count, so the grid gets one row per document, numbered
        ' from 1.
        trgSeqDocumentos.Rows = VB6ArrayMethods.UBound6(locDocumentos, 1)

        ' Timer1_Timer polls every half second and stops itself once the viewer is no longer
        ' running.
        Timer1.Interval = 500

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        ' ==================================================================================================
        ' Objetivo......: Rotina Query que executada ao sair do Form.
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em...: 

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parâmetros de entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum

        ' Parâmetros de saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================
        On Error GoTo trata_erro

        ' Variaveis Locais
        ' --------------------------------------------------------------------------------------------------
        Dim locFound As String

        If OLE1IsRunning() Then
            VB6Methods.MsgBox6("Existe um processo de visualização em andamento neste Equipamento. Feche o Documento!", vbInformation, Nothing)
            ' -1 is True, which cancels the unload while the document is being closed. The
            ' temporary file cleanup below still runs.
            Cancel = -1
            OLE1.Action = 7 'Fecha o Documento Aberto
        End If

        ' Errors in the cleanup below are ignored, so a file that cannot be deleted does not stop
        ' the form from closing.
        On Error Resume Next
        If locFileName <> "" Then
            locFound = VB6Methods.Dir6(locFileName, FileAttribute.Normal)
            If locFound <> "" Then
                Kill(locFileName)
                locFileName = ""
            End If
        End If

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' ==================================================================================================
        ' Objetivo......: Rotina executado na saida do Form
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em....: 

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parãmetros de Entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' Parãmetros de Saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum
        ' ==================================================================================================
    End Sub

    Private Sub Timer1_Timer() Handles Timer1.Timer
        ' ==================================================================================================
        ' Objetivo......: Objetivo Gerar uma procura com base no momento que eu pressionar as tecla que
        '                 estão em tempo definido nela.
        ' --------------------------------------------------------------------------------------------------
        ' Esta rotina é chamada em...: Form_Load

        ' Variaveis que são atualizadas na chamada da rotina
        ' --------------------------------------------------------------------------------------------------
        ' Parâmetros de entrada
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum

        ' Parâmetros de saída
        ' --------------------------------------------------------------------------------------------------
        ' Nenhum

        ' Outras Rotinas usadas por esta Rotina.
        ' --------------------------------------------------------------------------------------------------
        ' Não Há
        ' ==================================================================================================

        On Error GoTo trata_erro

        ' Focus returns to the form only after the document is closed. The timer then disables
        ' itself so this check does not repeat.
        If Not OLE1IsRunning() Then
            supVoltaCampo(Me)
            Timer1.Enabled = False
        End If

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Sub trgSeqDocumentos_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgSeqDocumentos.ClickExt
        ' Clicking keeps the selected row in step with the grid, the same as RowChange does.
        locLinhaSelecionada = trgSeqDocumentos.RowIndex
    End Sub

    Private Sub trgSeqDocumentos_ColumnChange() Handles trgSeqDocumentos.ColumnChange
    End Sub

    ''' <summary>
    ''' Row indexes locDocumentos directly, and slot 0 is never filled. Columns 1-4 match the Seq.,
    ''' Formato, Descrição and Data columns of the first layout. Any other column leaves Value
    ''' unchanged.
    ''' </summary>
    Private Sub trgSeqDocumentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSeqDocumentos.Fetch
        On Error GoTo trata_erro

        Select Case col
          Case 1
            Value = locDocumentos(Row).nrSequencia
          Case 2
            Value = locDocumentos(Row).dsArquivo
          Case 3
            Value = locDocumentos(Row).dsDocumento
          Case 4
            Value = locDocumentos(Row).dtDocumento
        End Select

        Exit Sub

trata_erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
          Case 1 ' Retorna a rotina anterior
            Resume
          Case 2 ' Volta ao Menu
            supLimpaForm(Me)
            Exit Sub
        End Select
    End Sub

    Private Sub trgSeqDocumentos_RowChange() Handles trgSeqDocumentos.RowChange
        locLinhaSelecionada = trgSeqDocumentos.RowIndex
    End Sub
End Class
