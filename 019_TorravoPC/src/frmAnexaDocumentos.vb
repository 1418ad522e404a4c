' Maintains the documents attached to a legal process in table DocumentoProcesso: choosing a
' process, proposing or picking a sequence number, storing a file's bytes on insert, editing
' description, pages and TJE fields, deleting a row, and reopening stored files. Leaving
' mskProcesso loads the process and fills the grid of its attached documents. Leaving
' msknrSequencia decides between a new and an existing row and sets locNovoRegistro, which
' sbbButtonBar_Grava then reads. The recordsets snpProcesso and snpDocumentoProcesso are form
' fields opened and closed by the handler that needs them, with helper methods reading whatever
' row is current. Stored files are copied to a per-user temp file for viewing, and those copies
' are deleted when the form closes.
Imports pc = Torravo.PC
Imports sl = LannoLia.modTALMERIA
Imports su = LannoLia.modSUSQL
Imports t = System.Threading.Tasks
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN

Partial Friend Class frmAnexaDocumentos
	Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Reused for DocumentoProcesso queries: mskProcesso_Leave and msknrSequencia_Leave open it as
    ''' a snapshot for MostraSequenciasProcessoGrid and MostradadosSequencia to read, and
    ''' sbbButtonBar_Grava reopens it as a dynaset to insert or edit.
    ''' </summary>
    Dim snpDocumentoProcesso As DAORecordset
    ''' <summary>
    ''' Process row found in mskProcesso_Leave; MostradadosProcesso reads its cdarea, cdtipoacao,
    ''' cdassunto and cdProcesso before it is closed.
    ''' </summary>
    Dim snpProcesso As DAORecordset
    ''' <summary>
    ''' Set by msknrSequencia_Leave from whether the row exists; sbbButtonBar_Grava requires a file
    ''' path and defaults the date only when it is True.
    ''' </summary>
    Dim locNovoRegistro As Boolean 'Cadastro(True) ou Alteração(False)
    ''' <summary>
    ''' Holds "INC" or "ALT" as chosen in sbbButtonBar_Grava, and becomes the first word of the
    ''' update log text.
    ''' </summary>
    Dim locInAlteracao As String
    ''' <summary>
    ''' Filled at indexes 1 and 2 in Form_Load; index 0 stays unused.
    ''' </summary>
    Dim locTabItens() As String 'Armazena os itens dos Textos do TABS
    ''' <summary>
    ''' One entry per attached document of the current process, indexed from 1 so grid row numbers
    ''' map straight to entries; index 0 is never filled, and cdArquivo 0 marks a PDF row.
    ''' </summary>
    Dim locSequenciasDoc() As typConsSeqDocumentos
    ''' <summary>
    ''' Path of the last temp copy made by subAbreDocumentoBanco; it is checked and deleted before a
    ''' new copy is made.
    ''' </summary>
    Dim locFilename As String
    ''' <summary>
    ''' Grid row picked by the user, 0 meaning none; the view actions refuse to run at 0 and
    ''' subAbreDocumentoBanco resets it after opening.
    ''' </summary>
    Dim locRowGrid As Short
    ''' <summary>
    ''' Report viewer created only while showing a REL or EDC file and released right after.
    ''' </summary>
    Dim locInstanciaImpressao As LannoLia.clsImpressao
    ''' <summary>
    ''' True when ParametroSAJBLL reports TJE integration; controls whether the secrecy level and
    ''' SAJ document type fields are shown, required, read and written.
    ''' </summary>
    Dim glfTJEPossuiIntegracao As Boolean
    ''' <summary>
    ''' Set when the lookup button has already filled mskTJEidNivelSigilo, so the Leave raised by
    ''' the following TAB skips its lookup once and clears the flag.
    ''' </summary>
    Dim glfinExecutandoTJEidNivelSigiloClickButton As Boolean
    ''' <summary>
    ''' Same role as the flag above, for mskTJEcdTipoDocumentoSAJ.
    ''' </summary>
    Dim glfinExecutandoTJEcdTipoDocumentoClickButton As Boolean
    ''' <summary>
    ''' Sequence number the user last left; msknrSequencia_Leave clears the typed fields of a new
    ''' record only when the number differs from this one.
    ''' </summary>
    Dim locNrSequencia As Integer

    Public Sub New()
        MyBase.New()
        ' sbbButtonBar_Grava has no Handles clause, so the Grava event is wired here.
        AddHandler sbbButtonBar.Grava, AddressOf sbbButtonBar_Grava
    End Sub

	''' <summary>
	''' Empties every input and label, selects the first file type and drops the grid contents;
	''' Form_Load calls it only after filling the combo. As in every handler here, supVerificaErro
	''' decides the outcome of an error: 1 retries the failing line with Resume, 2 clears the form.
	''' </summary>
	Public Sub Limpa_Form()
        On Error GoTo ErrorHandler
        
        'Inicializa os Textbox
        mskProcesso.Text = ""
        lbldsAssunto.Caption = ""
        lbldsTipo.Caption = ""
        lbldsArea.Caption = ""
        lblnmAutor.Caption = ""
        lblnmReu.Caption = ""
        msknrSequencia.Text = ""
        mskcamArquivo.Text = ""
        mskdsDocumento.Text = ""
        cmbTpformato.ListIndex = 0
        msknrpagInicial.Text = ""
        msknrpagFinal.Text = ""
        cmbTpformato.Enabled = True
        mskcamArquivo.Enabled = True
        mskdtDocumento.Text = ""
        lblnrDistribuicao.Caption = ""
        mskTJEidNivelSigilo.Clear()
        mskTJEcdTipoDocumentoSAJ.Clear()
        ' Zero grid rows plus a one-slot array keep Fetch from reading entries of a previous
        ' process.
        trgSequencias.Rows = 0
        ReDim locSequenciasDoc(0)
        Exit Sub
ErrorHandler:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
	''' <summary>
	''' Shows the current row of snpDocumentoProcesso, so the caller must have it open and
	''' positioned; msknrSequencia_Leave closes it afterwards. No error handler is set here, so
	''' errors go to the caller's handler.
	''' </summary>
	Public Sub MostradadosSequencia()
        Dim ir_cont As Short

		mskdsDocumento.Text = snpDocumentoProcesso("dsDocumento").Value
		mskdtDocumento.Text = snpDocumentoProcesso("dtGravadoc").Value
        ' A non-null cdTipoDocumento marks a PDF document, shown by selecting the first PDF combo
        ' entry; otherwise the text is rebuilt from cdArquivo in the same "name (.ext)" form the
        ' combo uses.
        If Not IsNull(snpDocumentoProcesso("cdTipoDocumento")) Then
            For ir_cont = 0 To cmbTpformato.ListCount - 1
                cmbTpformato.ListIndex = ir_cont
                ' Pushing the counter to the last index ends the loop with the PDF entry left
                ' selected; if no entry matches, the last entry stays selected.
                If InStr(UCase(cmbTpformato.Text), ".PDF") > 0 Then ir_cont = cmbTpformato.ListCount - 1
            Next
        Else
            cmbTpformato.Text = ProcuraArquivo(snpDocumentoProcesso("cdArquivo").Value) & " (." & ProcuraArquivoExtensao(snpDocumentoProcesso("cdArquivo").Value) & ")"
        End If
		msknrpagInicial.Text = snpDocumentoProcesso("nrpaginainicial").Value
		msknrpagFinal.Text = snpDocumentoProcesso("nrpaginafinal").Value
        If glfTJEPossuiIntegracao Then
            ' A null value becomes an empty field; Val of an empty text gives 0, so the
            ' description lookup then runs with code 0.
            mskTJEidNivelSigilo.Text = If(IsNull(snpDocumentoProcesso("idNivelSigilo")), "", snpDocumentoProcesso("idNivelSigilo").Value)
            mskTJEidNivelSigilo.Description = ProcuraNivelSigiloTJE(CShort(Val(mskTJEidNivelSigilo.Text)))
            mskTJEcdTipoDocumentoSAJ.Text = If(IsNull(snpDocumentoProcesso("cdTipoDocumentoSAJ")), "", snpDocumentoProcesso("cdTipoDocumentoSAJ").Value)
            mskTJEcdTipoDocumentoSAJ.Description = ProcuraTipoDocumentoSAJ(CShort(Val(mskTJEcdTipoDocumentoSAJ.Text)))
        End If
	End Sub
	''' <summary>
	''' Copies every row of the open snpDocumentoProcesso into locSequenciasDoc, advancing the
	''' recordset, then sizes the grid. Example: three documents give ReDim(3), entries 1 to 3
	''' filled, and 3 grid rows. Callers call it only when the recordset is not at EOF.
	''' </summary>
	Public Sub MostraSequenciasProcessoGrid()
		On Error GoTo ErrorHandler
		Dim ir_i As Short
		
		ReDim locSequenciasDoc(snpDocumentoProcesso.RecordCount)
		For ir_i = 1 To snpDocumentoProcesso.RecordCount
			locSequenciasDoc(ir_i).nrSequencia = snpDocumentoProcesso("nrSequencia").Value
			' Rows with cdTipoDocumento are PDFs with no TipoArquivo entry, so they get code 0 and
			' fixed PDF texts; subAbreDocumentoBanco uses that 0 to choose the pdf extension.
			If Not IsNull(snpDocumentoProcesso("cdTipoDocumento")) Then
				locSequenciasDoc(ir_i).cdArquivo = 0
				locSequenciasDoc(ir_i).dsExtensao = "pdf"
				locSequenciasDoc(ir_i).dsArquivo = "PDF (.pdf)"
				
			Else
				locSequenciasDoc(ir_i).cdArquivo = snpDocumentoProcesso("cdArquivo").Value
				locSequenciasDoc(ir_i).dsExtensao = ProcuraArquivoExtensao(snpDocumentoProcesso("cdArquivo").Value)
				locSequenciasDoc(ir_i).dsArquivo = ProcuraArquivo(snpDocumentoProcesso("cdArquivo").Value) & " (." & locSequenciasDoc(ir_i).dsExtensao & ")"
			End If
			locSequenciasDoc(ir_i).dsDocumento = snpDocumentoProcesso("dsDocumento").Value
			snpDocumentoProcesso.MoveNext()
		Next ir_i
		
		' UBound equals the number of filled entries because index 0 is skipped.
		trgSequencias.Rows = VB6ArrayMethods.UBound6(locSequenciasDoc, 1)
		trgSequencias.Refresh(0)
		
		Exit Sub
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	''' <summary>
	''' Copies the document of grid row locRowGrid from the database into a temp file and opens it.
	''' Example: user 42 and a pdf row give App.Path &amp; "\Temp00042Anexo.pdf". The name depends
	''' only on user and extension, so each view overwrites the previous copy of the same kind.
	''' </summary>
	Public Sub subAbreDocumentoBanco()
		
		Dim cont As Integer
		Dim locFileGrav, locFileSmp, locFilnbr As String
        'Se o local já tiver sido preenchido eu apago o antigo para copiar o arquivo novamente, pois posso estar mandando abrir outro registro.
		On Error Resume Next
        If locFilename <> "" Then
            locFileGrav = VB6Methods.Dir6(locFilename, vbNormal)
            If locFileGrav <> "" Then Kill(locFilename) : locFilename = ""
        End If
        On Error GoTo 0
        'Limpando a variável para que o usuário possa mudar o local do arquivo.
		locFilename = Space(250) '250 posições em local
		locFileSmp = VisualBasic6_Support.App6.Path & "\Temp" & VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo."

		If locSequenciasDoc(locRowGrid).cdArquivo = 0 Then
			locFileSmp = locFileSmp & "pdf"
		Else
			locFileSmp = locFileSmp & ProcuraArquivoExtensao(locSequenciasDoc(locRowGrid).cdArquivo)
		End If

		' Opening for Output and closing at once creates or truncates the target as an empty file
		' before funLeArquivoDocumentoAnexo is given its path.
		locFilnbr = FreeFile()
		FileOpen(CInt(locFilnbr), locFileSmp, OpenMode.Output)
		FileClose(CInt(locFilnbr))
		cont = locSequenciasDoc(locRowGrid).nrSequencia
		' Reads the stored bytes by process code and sequence; on failure nothing is opened and
		' locRowGrid keeps its value.
		If Not funLeArquivoDocumentoAnexo(locFileSmp, CInt(mskProcesso.Text), cont) Then Exit Sub
		
		' REL and EDC files, compared case-insensitively, go to the report viewer; any other
		' extension goes to the program associated with it.
		If UCase(locSequenciasDoc(locRowGrid).dsExtensao) <> "REL" And UCase(locSequenciasDoc(locRowGrid).dsExtensao) <> "EDC" Then
			Call funChamaAplicativoAssociado(Me, locFileSmp, 0)
		Else
            locInstanciaImpressao = New LannoLia.clsImpressao
            locInstanciaImpressao.NomeArquivo = locFileSmp
            locInstanciaImpressao.ApresentaVisualizacaoRelatorio()
            locInstanciaImpressao = Nothing
        End If
        ' Forces a new grid click before the next view.
        locRowGrid = 0
	End Sub
	Private Sub cmbTpformato_KeyPress(ByRef KeyAscii As Short) Handles cmbTpformato.KeyPress
		
		KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))
		' Setting KeyAscii to 0 discards every keystroke, so a file type can only be chosen from
		' the list.
		KeyAscii = 0
	End Sub
	Private Sub mskdtDocumento_Leave() Handles mskdtDocumento.Leave
		' An empty date is accepted here; sbbButtonBar_Grava fills today's date for new records.
		If supValidaCampo(mskdtDocumento) Then
			If mskdtDocumento.Text <> "" Then Call supValidaData(mskdtDocumento, mskdtDocumento)
		End If
	End Sub
	Private Sub mskProcesso_ClickButton() Handles mskProcesso.ButtonClick
		On Error GoTo ErrorHandler

		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Opens the Pessoa_Processo lookup; a chosen value goes into the field and the TAB moves
        ' focus on, so mskProcesso_Leave validates it.
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskProcesso.Text = glbItemSelect
            SendKeys("{TAB}", False)
            Exit Sub
        Else
            supVoltaCampo(mskProcesso)
        End If
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
ErrorHandler:
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub mskProcesso_Leave() Handles mskProcesso.Leave
		'--------------------------------------------------------------------------------------
		' PROPÓSITO     : Verifica se existe o processo cadastrado
		'
		' PARÂMETROS    : Nenhum
		'
		' RETORNOS      : Nenhum
		'--------------------------------------------------------------------------------------
	On Error GoTo ErrorHandler
		
		If Not supValidaCampo(mskProcesso) Then Exit Sub
        If Not supCampoPreenchido(mskProcesso) Then Exit Sub

		' The typed text is matched both as a numeric cdProcesso and as a quoted nrDistribuicao,
		' with embedded quotes doubled. Example: 123 matches cdProcesso 123 or nrDistribuicao
		' "123".
		glbSQL = "Select * from Processo where cdProcesso = " & Val(mskProcesso.Text)
		glbSQL = glbSQL & " OR nrDistribuicao = """ & Replace(mskProcesso.Text, """", """""") & """"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub
		If snpProcesso.EOF Then
			snpProcesso.Close()
			lblnrDistribuicao.Caption = ""
			'Processo não cadastrado
			supSMsgBox("Processo não cadastrado!", vbExclamation)
            supVoltaCampo(mskProcesso)
        Else
            If snpProcesso.RecordCount > 1 Then  'Caso tenha mais de um processo com o mesmo cdProcesso/nrdistribuição, abro a consulta processo_distribuicao
                ' The typed text is passed in glbItemSelect to seed the lookup, and the chosen
                ' value comes back in the same variable.
                glbItemSelect = mskProcesso.Text
                funConsultaTabela("Processo_Distribuicao")
                If Not String.IsNullOrEmpty(glbItemSelect) Then ' Verifica se Retornou Alguma Coisa
                    ' Val keeps only the leading number of the returned value.
                    mskProcesso.Text = Val(glbItemSelect)
                    SendKeys("{TAB}", False)
                Else
                    supVoltaCampo(mskProcesso)
                End If
            Else
                ' Replaces what was typed, possibly a distribution number, with the process code,
                ' so later queries can use Val(mskProcesso.Text).
                mskProcesso.Text = Val(snpProcesso("cdProcesso").Value)
            End If

            lblnrDistribuicao.Caption = funProcuraNrDistribuicao(mskProcesso.Text)
            ' MostradadosProcesso reads the open snpProcesso, so it must run before the Close
            ' below.
            MostradadosProcesso()
            trgSequencias.Rows = 0
            ReDim locSequenciasDoc(0)

            'Se o processo possuir documentos anexados, mostra-os no grid.
            glbSQL = "SELECT * FROM  DocumentoProcesso WHERE cdProcesso = " & Val(mskProcesso.Text)
            ' A positive return from supCreateRecordset is turned into error 32000, which sends
            ' control to ErrorHandler.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDocumentoProcesso) > 0 Then Err.Raise(32000)
            If Not snpDocumentoProcesso.EOF Then
                Call MostraSequenciasProcessoGrid()
                snpDocumentoProcesso.Close()

            End If
            snpProcesso.Close()
            sbbButtonBar.ButtonEnabled("Grava") = True
            ' The process is fixed from here until sbbButtonBar_Limpa enables the field again.
            mskProcesso.Enabled = False
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        End If
        
        Exit Sub

ErrorHandler:
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub mskTJEcdTipoDocumentoSAJ_ClickButton() Handles mskTJEcdTipoDocumentoSAJ.ButtonClick
        On Error GoTo ErrorHandler

        ' Fills both code and description from the SAJ_TipoDocumento lookup and raises the flag
        ' that makes the following Leave skip its own lookup.
        funConsultaTabela("SAJ_TipoDocumento")
        If Not String.IsNullOrEmpty(glbItemSelect) Then ' Verifica se Retornou Alguma Coisa
            mskTJEcdTipoDocumentoSAJ.Text = supRetiraRetorno()
            mskTJEcdTipoDocumentoSAJ.Description = Trim(supRetiraRetorno())
            glfinExecutandoTJEcdTipoDocumentoClickButton = True
            SendKeys("{TAB}", False)
        End If
        Exit Sub
ErrorHandler:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume 
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
	''' <summary>
	''' Validates a typed SAJ document type by looking up its description; an empty field passes
	''' here, and sbbButtonBar_Grava requires it only under TJE integration.
	''' </summary>
	Private Sub mskTJEcdTipoDocumentoSAJ_Leave() Handles mskTJEcdTipoDocumentoSAJ.Leave
		On Error GoTo ErrorHandler
		
		If glfinExecutandoTJEcdTipoDocumentoClickButton Then
			glfinExecutandoTJEcdTipoDocumentoClickButton = False
			Exit Sub
		End If
		
		If Trim(mskTJEcdTipoDocumentoSAJ.Text) = "" Then Exit Sub
		If Not supValidaCampo(mskTJEcdTipoDocumentoSAJ) Then Exit Sub
		
		
		mskTJEcdTipoDocumentoSAJ.Description = Trim(ProcuraTipoDocumentoSAJ(CShort(mskTJEcdTipoDocumentoSAJ.Text)))
        ' An empty description means the code is unknown, which sends focus back to the field.
        If mskTJEcdTipoDocumentoSAJ.Description = "" Then
            supSMsgBox("Tipo de Documento não cadastrado!", vbExclamation)
            GoTo VoltaCampo
        End If
		Exit Sub
		
VoltaCampo: 
		supVoltaCampo(mskTJEcdTipoDocumentoSAJ)
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub mskTJEidNivelSigilo_ClickButton() Handles mskTJEidNivelSigilo.ButtonClick
        On Error GoTo ErrorHandler

        ' Same pattern as the SAJ type button, using the NivelSigilo lookup.
        funConsultaTabela("NivelSigilo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then ' Verifica se Retornou Alguma Coisa
            mskTJEidNivelSigilo.Text = supRetiraRetorno()
            mskTJEidNivelSigilo.Description = Trim(supRetiraRetorno())
            glfinExecutandoTJEidNivelSigiloClickButton = True
            SendKeys("{TAB}", False)
        End If
        Exit Sub
ErrorHandler:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume 
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub
	''' <summary>
	''' Same check as the SAJ type field, for the TJE secrecy level through ProcuraNivelSigiloTJE.
	''' </summary>
	Private Sub mskTJEidNivelSigilo_Leave() Handles mskTJEidNivelSigilo.Leave
		On Error GoTo ErrorHandler
		
		If glfinExecutandoTJEidNivelSigiloClickButton Then
			glfinExecutandoTJEidNivelSigiloClickButton = False
			Exit Sub
		End If
		
		If Trim(mskTJEidNivelSigilo.Text) = "" Then Exit Sub
		If Not supValidaCampo(mskTJEidNivelSigilo) Then Exit Sub
		
		
		mskTJEidNivelSigilo.Description = Trim(ProcuraNivelSigiloTJE(CShort(mskTJEidNivelSigilo.Text)))
        If mskTJEidNivelSigilo.Description = "" Then
            supSMsgBox("Nível de Sigilo não configurado com o TJE!", vbExclamation)
            GoTo VoltaCampo
        End If
		Exit Sub
		
VoltaCampo: 
		supVoltaCampo(mskTJEidNivelSigilo)
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub picTabs_Click(ByRef PreviousTab As Short) Handles picTabs.Click
		'--------------------------------------------------------------------------------------
		' PROPÓSITO     : Controla a visualização do TAB
		'
		' PARÂMETROS    : Nenhum
		'
		' RETORNOS      : Nenhum
		'--------------------------------------------------------------------------------------
		On Error GoTo ErrorHandler
		
		' Tab 0 shows the entry panel and moves focus to the sequence field, whose Enter proposes
		' the next number; tab 1 shows the grid and disables Grava and Exclui, which
		' msknrSequencia_Leave enables again.
		Select Case picTabs.Tab
			Case 0
				picGravaSeq.Visible = True
				picConsultaSeq.Visible = False
				supVoltaCampo(msknrSequencia)
			Case 1
				picConsultaSeq.Visible = True
				picGravaSeq.Visible = False
                sbbButtonBar.ButtonEnabled("Grava") = False
                sbbButtonBar.ButtonEnabled("Exclui") = False
		End Select
		
		Exit Sub
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
	On Error GoTo ErrorHandler
		
		' Deletes the row for the current process and sequence; permission, confirmation and
		' authorization must all pass before the transaction begins.
		If Not supPermiteExclusao(Me, False, True) Then Exit Sub
		
		If Not supConfirmaExclusao() Then Exit Sub
		
		If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
		
		supBeginTrans()
		
		'-------------------------------------------------------------------------
		'Grava o LOG de Atualização
		'-------------------------------------------------------------------------
		glbSqlLog = String.Format("EXC DOCUMENTOPROCESSO-cdProcesso:{0}, nrSequencia:{1}", mskProcesso.Text, msknrSequencia.Text)
		If Not supLogAtualizacao(mdiPrincipal.mnuManAnexaDocumentos, glbSqlLog) Then
			supRollback()
		Else
			' Whether the DELETE commits or rolls back, the form is cleared afterwards.
			glbSQL = "DELETE FROM DocumentoProcesso WHERE cdProcesso = " & Val(mskProcesso.Text) & " AND nrSequencia = " & Val(msknrSequencia.Text)
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
				supRollback()
			Else
				supCommitTrans()
			End If
			'-------------------------------------------------------------------------
			
			supLimpaForm(Me)
			Exit Sub
		End If
		Exit Sub
		
ErrorHandler: 
		'---------------------------------------------------------------------------
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub sbbButtonBar_Grava()
		'--------------------------------------------------------------------------------------
		' PROPÓSITO     : Grava o documento anexado ao processo. Um documento novo leva o arquivo
		'                 informado; um já gravado muda só descrição, páginas e dados do TJE.
		'
		' PARÂMETROS    : Nenhum
		'
		' RETORNOS      : Nenhum
		'--------------------------------------------------------------------------------------
	On Error GoTo ErrorHandler

		' Checks run from permission to required fields to authorization; any failure exits before
		' the transaction starts.
		If Not supPermiteGravacao(Me, False, True) Then Exit Sub

		If Not supCampoPreenchido(mskProcesso) Then Exit Sub
		If Not supCampoPreenchido(msknrSequencia) Then Exit Sub
		If Not supCampoPreenchido(mskdsDocumento) Then Exit Sub
		' The file path is required and the date defaulted only for a new record, since an
		' existing row keeps its stored file and date.
		If locNovoRegistro Then
			If Not supCampoPreenchido(mskcamArquivo) Then Exit Sub
			If mskdtDocumento.Text = "" Then mskdtDocumento.Text = VB6Methods.Format6(Now, "dd/mm/yyyy", 0, 0)
		End If
		If glfTJEPossuiIntegracao Then
			If Not supCampoPreenchido(mskTJEidNivelSigilo) Then Exit Sub
			If Not supCampoPreenchido(mskTJEcdTipoDocumentoSAJ) Then Exit Sub
		End If

		If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

		supBeginTrans()

		' The row is read again as an editable dynaset inside the transaction; whether it exists
		' now decides insert or edit, independently of locNovoRegistro.
		glbSQL = "SELECT * FROM DocumentoProcesso WHERE cdProcesso = " & Val(mskProcesso.Text) & " AND nrSequencia = " & Val(msknrSequencia.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, snpDocumentoProcesso) Then
			supRollback()
			VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
			Exit Sub
		End If

		If snpDocumentoProcesso.EOF Then
			locInAlteracao = "INC"
			snpDocumentoProcesso.AddNew()
			snpDocumentoProcesso("cdProcesso").Value = Val(mskProcesso.Text)
			snpDocumentoProcesso("nrSequencia").Value = Val(msknrSequencia.Text)
			snpDocumentoProcesso("dtGravaDoc").Value = CDate(mskdtDocumento.Text)
			' ItemData holds the TipoArquivo code of the chosen entry, or 0 for the PDF entry
			' Form_Load adds when the table has none.
			snpDocumentoProcesso("cdArquivo").Value = cmbTpformato.ItemData(cmbTpformato.ListIndex)
			' The file's bytes go into sbDocumento.
			If Not supGravaArquivoBanco(mskcamArquivo.Text, snpDocumentoProcesso("sbDocumento")) Then
				' A failed read of the file closes the recordset and rolls back before the new row
				' is saved.
				snpDocumentoProcesso.Close()
				supRollback()
				VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
				supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
				supVoltaCampo(mskcamArquivo)
				Exit Sub
			End If
		Else
			locInAlteracao = "ALT"
			snpDocumentoProcesso.Edit()
		End If

		' These fields are written on both insert and edit; an empty page field is stored as null
		' and a typed one as its Val number.
		snpDocumentoProcesso("dsDocumento").Value = Trim(mskdsDocumento.Text)
		snpDocumentoProcesso("nrPaginaInicial").Value = If(msknrpagInicial.Text = "", CObj(DBNull.Value), CObj(Val(msknrpagInicial.Text)))
		snpDocumentoProcesso("nrPaginaFinal").Value = If(msknrpagFinal.Text = "", CObj(DBNull.Value), CObj(Val(msknrpagFinal.Text)))
		' Without integration the TJE columns are not written.
		If glfTJEPossuiIntegracao Then
			snpDocumentoProcesso("idNivelSigilo").Value = Val(mskTJEidNivelSigilo.Text)
			snpDocumentoProcesso("cdTipoDocumentoSAJ").Value = Val(mskTJEcdTipoDocumentoSAJ.Text)
		End If
		snpDocumentoProcesso.Update()
		snpDocumentoProcesso.Close()

		'-------------------------------------------------------------------------
		'Grava o LOG de Atualização
		'-------------------------------------------------------------------------
		glbSqlLog = String.Format("{0} DOCUMENTOPROCESSO-cdProcesso:{1}, nrSequencia:{2}", locInAlteracao, mskProcesso.Text, msknrSequencia.Text)
		If Not supLogAtualizacao(mdiPrincipal.mnuManAnexaDocumentos, glbSqlLog) Then
			supRollback()
			VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
			Exit Sub
		End If

		supCommitTrans()

		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		supLimpaForm(Me)
		Exit Sub

ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		'--------------------------------------------------------------------------------------
		' PROPÓSITO     : Limpa os dados da janela
		'
		' PARÂMETROS    : Nenhum
		'
		' RETORNOS      : Nenhum
		'--------------------------------------------------------------------------------------
		On Error GoTo ErrorHandler
		
        ' Returns the form to its starting state: buttons off, fields empty, entry tab shown, and
        ' process and sequence editable again.
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		
		'Inicializa os Textbox
		Limpa_Form()
		
		picTabs.Tab = 0
		mskProcesso.Enabled = True
		msknrSequencia.Enabled = True
		cmdVisualizaDoc.Enabled = True
		supVoltaCampo(mskProcesso)
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub cmdVisualizaDoc_Click() Handles cmdVisualizaDoc.Click
		' Previews the local file chosen in mskcamArquivo before it is stored.
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass
		
		If mskcamArquivo.Text = "" Then
			'Informe o arquivo a ser visualizado!
			supSMsgBox("Informe o arquivo a ser visualizado!", vbExclamation)
			supVoltaCampo(mskcamArquivo)
			VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
			Exit Sub
		End If
        ' The entry at ListIndex 1 goes to the report viewer and every other entry to the
        ' associated program; which file type sits there follows the row order TipoArquivo
        ' returned in Form_Load.
        If cmbTpformato.ListIndex <> 1 Then
            Call funChamaAplicativoAssociado(Me, mskcamArquivo.Text, 0)
        Else
            locInstanciaImpressao = New LannoLia.clsImpressao
            locInstanciaImpressao.NomeArquivo = mskcamArquivo.Text
            locInstanciaImpressao.ApresentaVisualizacaoRelatorio()
            locInstanciaImpressao = Nothing
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
	End Sub
	Private Sub cmdVisualizaDocGravado_Click() Handles cmdVisualizaDocGravado.Click
		On Error GoTo ErrorHandler
		
		' Needs a grid row chosen by a click; otherwise it asks for one and returns focus to the
		' grid.
		If locRowGrid = 0 Then
			supSMsgBox("Informe no grid a seqüência do documento do processo a ser visualizado!", vbExclamation)
			supVoltaCampo(trgSequencias)
            Exit Sub
		End If
		subAbreDocumentoBanco()
		
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
    Private Sub Form_Load()
        ' Sets up the form: checks TJE integration, fills the file type combo, prepares the tabs,
        ' shows or hides the TJE fields and clears the inputs. Errors here go through
        ' supVerificaErro like the rest, but with no retry option.
        Try
            Dim snpTipoArquivo As DAORecordset
            Dim linTemPDF As Boolean
            Dim logErro As Boolean
            Dim parametroBLL As New ParametroSAJBLL

            Call subPoeHelpContexIdObjetos(Me)
            Call supAtribuiPermissaoBotoes(Me)
            Call supTornaLabelTransparente(Me)

            'Centraliza o formulário com relação ao form mdiParent
            Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
            Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)
            glfTJEPossuiIntegracao = parametroBLL.funPossuiIntegracaoTJE(logErro)
            parametroBLL = Nothing
            If logErro Then
                supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", vbCritical)
                ' Ctrl+F4 is sent so the window closes itself after the warning.
                SendKeys("^{F4}", False)
            End If

            'Abre um snapshot para carregar e alimentar as variáveis com os tipos de arquivos (True) utilizados
            glbSQL = "Select * from TipoArquivo "
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoArquivo) Then Exit Sub


            'Preenche o combo com os registros contidos na tabela tipo_arquivo
            If Not snpTipoArquivo.EOF Then
                linTemPDF = False
                Do While Not snpTipoArquivo.EOF
                    ' Each entry shows "name (.ext)" and carries cdArquivo in ItemData.
                    cmbTpformato.AddItem(snpTipoArquivo("dsArquivo").Value & " (." & snpTipoArquivo("dsExtensao").Value & ")", -1)
                    cmbTpformato.ItemData(cmbTpformato.NewIndex) = snpTipoArquivo("cdArquivo").Value
                    If UCase(snpTipoArquivo("dsExtensao").Value) = "PDF" Then
                        linTemPDF = True
                    End If
                    snpTipoArquivo.MoveNext()
                Loop
                ' When no type has the pdf extension, a PDF entry with code 0 is appended,
                ' matching the 0 convention for PDF documents elsewhere in this form.
                If Not linTemPDF Then
                    cmbTpformato.AddItem("PDF (.pdf)", -1)
                    cmbTpformato.ItemData(cmbTpformato.NewIndex) = 0
                End If
            Else
                Call supSMsgBox("Para acessar esta função é necessário que os Tipos de Arquivos estejam cadastrados. Consulte o usuário Administrador do Sistema!", vbExclamation)
                snpTipoArquivo.Close()
                Me.Hide()
                ' Unloading is deferred through BeginInvoke so it runs after Form_Load has
                ' returned.
                Me.BeginInvoke(Sub() VB6Methods.Unload6(Me))
                Exit Sub
            End If

            snpTipoArquivo.Close()

            picGravaSeq.BorderStyle = 0
            picConsultaSeq.BorderStyle = 0


            ' Index 0 of the tab captions is left unused.
            ReDim locTabItens(2)
            locTabItens(1) = "Gra&va Documentos"
            locTabItens(2) = "Consulta Documentos Ane&xados"
            picTabs.Tab = 0
            picGravaSeq.Visible = True
            picConsultaSeq.Visible = False
            mskTJEidNivelSigilo.Enabled = glfTJEPossuiIntegracao
            mskTJEidNivelSigilo.Visible = glfTJEPossuiIntegracao
            mskTJEcdTipoDocumentoSAJ.Enabled = glfTJEPossuiIntegracao
            mskTJEcdTipoDocumentoSAJ.Visible = glfTJEPossuiIntegracao
            'Chama a rotina de Limpa_Form para limpar os campos da tela
            Call Limpa_Form()
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Catch ex As Exception
            Dim lia_Opcao As Short
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            lia_Opcao = supVerificaErro(ex)
            Select Case lia_Opcao
                Case 2
                    Call supLimpaForm(Me)
            End Select
        End Try
    End Sub
	''' <summary>
	''' Fills the area, action type and subject labels from the open snpProcesso, each lookup keyed
	''' by one more column than the previous; a missing row blanks its label.
	''' </summary>
	Private Sub MostradadosProcesso()
		Dim snpArea, snpTipoAcao, snpAssunto, snpPessoa As DAORecordset
	On Error GoTo ErrorHandler
		
		'Verifica o preenchimento do cdarea
		glbSQL = "SELECT * FROM Area where cdArea = " & snpProcesso("cdarea").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpArea) Then Exit Sub
        If Not snpArea.EOF Then
            lbldsArea.Caption = snpArea("dsArea").Value
        Else
            lbldsArea.Caption = ""
        End If
        snpArea.Close()
		'------------------------------------
		
		'Verifica o preenchimento de cdtipoacao
		glbSQL = "SELECT * FROM TipoAcao where cdArea = " & snpProcesso("cdarea").Value
		glbSQL = glbSQL & " and cdtipoAcao = " & snpProcesso("cdtipoacao").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoAcao) Then Exit Sub
        If Not snpTipoAcao.EOF Then
            lbldsTipo.Caption = snpTipoAcao("dsTipoAcao").Value
        Else
            lbldsTipo.Caption = ""
        End If
        snpTipoAcao.Close()
		'------------------------------------
		
		'Verifica o preenchimento de cdassunto
		glbSQL = "SELECT * FROM Assunto where cdArea = " & snpProcesso("cdarea").Value
		glbSQL = glbSQL & " and cdtipoAcao = " & snpProcesso("cdtipoacao").Value
		glbSQL = glbSQL & " and cdAssunto = " & snpProcesso("cdassunto").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAssunto) Then Exit Sub
        If Not snpAssunto.EOF Then
            lbldsAssunto.Caption = snpAssunto("dsAssunto").Value
        Else
            lbldsAssunto.Caption = ""
        End If
        snpAssunto.Close()
		'------------------------------------
		
		'Preenche Autor/Réu
		glbSQL = "SELECT PessoaProcesso.cdProcesso, PessoaProcesso.inTipoPessoa, Pessoa.nmPessoa, PessoaProcesso.inPrincipalPessoa "
		glbSQL = glbSQL & "FROM Pessoa INNER JOIN PessoaProcesso ON "
		glbSQL = glbSQL & "Pessoa.cdPessoa = PessoaProcesso.cdPessoa "
		glbSQL = glbSQL & " Where PessoaProcesso.cdProcesso = " & snpProcesso("cdProcesso").Value
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then Exit Sub
		' Author is a person of type 1, or type 14 marked principal "S"; defendant is type 2, or
		' type 15 marked "S". When several rows qualify, the last one read stays in the label.
		Do While Not snpPessoa.EOF
			If snpPessoa("inTipoPessoa").Value = 1 Or (snpPessoa("inTipoPessoa").Value = 14 And snpPessoa("inPrincipalPessoa").Value = "S") Then lblnmAutor.Caption = snpPessoa("nmPessoa").Value
			If snpPessoa("inTipoPessoa").Value = 2 Or (snpPessoa("inTipoPessoa").Value = 15 And snpPessoa("inPrincipalPessoa").Value = "S") Then lblnmReu.Caption = snpPessoa("nmPessoa").Value
			snpPessoa.MoveNext()
		Loop 
		snpPessoa.Close()
		
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

		'Apaga qualquer arquivo que tenha criado com o objetivo de apresenta-lo na tela
        Try
            ' Deletes every temp copy made for this user with one wildcard Kill; if a copy is
            ' still open in another program Kill fails, the user is warned and Cancel keeps the
            ' form open.
            If VB6Methods.Dir6(VisualBasic6_Support.App6.Path & "\Temp" & VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo.*", vbNormal) <> "" Then Kill(VisualBasic6_Support.App6.Path & "\Temp" & VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo.*")
        Catch ex As Exception
            Call supSMsgBox("Feche o(s) arquivo(s) aberto(s) que estão anexado(s) ao processo antes de fechar a tela Anexa documentos! ", vbExclamation)
            Cancel = True
        End Try
	End Sub
	Private Sub Form_Unload(ByRef Cancel As Short)
	End Sub
	Private Sub mskcamArquivo_ClickButton() Handles mskcamArquivo.ButtonClick
		' Prepares the shared folder and file picker for the chosen file type, then builds the
		' full path from the folder and file chosen.
		VB6Methods.Load6(modSUFORMS.frmCaminhoArquivo)
		' Code 0 is the PDF entry, which may have no TipoArquivo row, so its pattern is fixed.
		If cmbTpformato.ItemData(cmbTpformato.ListIndex) = 0 Then
			CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.Pattern = "*.pdf"
		Else
			CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.Pattern = "*." & ProcuraArquivoExtensao(cmbTpformato.ItemData(cmbTpformato.ListIndex))
		End If
		CType(modSUFORMS.frmCaminhoArquivo, VB6Form).Caption = "Anexar Documento (*." & ProcuraArquivoExtensao(cmbTpformato.ItemData(cmbTpformato.ListIndex)) & ")"
		CObj(modSUFORMS.frmCaminhoArquivo).lblArquivo.Enabled = True
		CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.Enabled = True
		CObj(modSUFORMS.frmCaminhoArquivo).lblNmArquivo.Caption = ""
		CType(modSUFORMS.frmCaminhoArquivo, VB6Form).Show(vbModal, Nothing)
        ' A backslash is added only when the folder path lacks one. Example: "C:\Docs" and "a.pdf"
        ' give "C:\Docs\a.pdf", while "C:\" gives "C:\a.pdf".
        If CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.FileName <> "" Then mskcamArquivo.Text = Trim(CObj(modSUFORMS.frmCaminhoArquivo).dirDiretorio.Path) & If(Strings.Right(CObj(modSUFORMS.frmCaminhoArquivo).dirDiretorio.Path, 1) = "\", "", "\") & CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.FileName
        supVoltaCampo(mskcamArquivo)
		VB6Methods.Unload6(modSUFORMS.frmCaminhoArquivo)
	End Sub
	Private Sub mskcamArquivo_Leave() Handles mskcamArquivo.Leave
		Dim snpTipoArquivo As DAORecordset
		On Error GoTo ErrorHandler
		
		Dim locAuxExtensao As String
		
		locAuxExtensao = ""
		' Checks that the typed path exists, that its extension is not an executable kind, and
		' that the extension is registered in TipoArquivo.
		If Not supValidaCampo(mskcamArquivo) Then Exit Sub
		
        'Caso não esteja preenchido o mskcamArquivo, então ela vai voltar para o campo.
        If Not supCampoPreenchido(mskcamArquivo) Then Exit Sub

		' With Resume Next, an error in Dir6 leaves its result empty and the error number picks
		' the message: 68 and 76 are the VB runtime codes for an unavailable device and a path not
		' found.
		On Error Resume Next
			
			If VB6Methods.Dir6(mskcamArquivo.Text, vbNormal) = "" Then
				If Err.Number = 68 Or Err.Number = 76 Then
					supSMsgBox("O caminho não está disponível!", vbExclamation)
				Else
					supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
				End If
				supVoltaCampo(mskcamArquivo)
				Exit Sub
			End If
			
			Dim flOk As Short
			flOk = 0
			' The extension is the text after the last dot. Example: "C:\a\rel.final.doc" gives
			' "doc"; with no dot InStrRev gives 0 and the whole text is taken.
			locAuxExtensao = Mid(mskcamArquivo.Text, InStrRev(mskcamArquivo.Text, ".") + 1)
			If UCase(locAuxExtensao) = "EXE" Or UCase(locAuxExtensao) = "BAT" Or UCase(locAuxExtensao) = "PIF" Or UCase(locAuxExtensao) = "COM" Or UCase(locAuxExtensao) = "SCR" Then 
				supSMsgBox("Não é permitido anexar arquivos com esta extensão!", vbExclamation)
				supVoltaCampo(mskcamArquivo)
				Exit Sub
			End If
			
				'Abre um snapshot para carregar e alimentar as variáveis com os tipos de arquivos (True) utilizados
				glbSQL = "Select * from TipoArquivo "
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoArquivo) Then Exit Sub
				
				
				'Verifica se a extensão do arquivo está cadastrada na tabela tipo_arquivo
				If Not snpTipoArquivo.EOF Then
					Do While Not snpTipoArquivo.EOF
						' The comparison ignores case, and the first match ends the scan.
						If UCase(locAuxExtensao) = UCase(snpTipoArquivo("dsExtensao").Value) Then 
							flOk = -1
							Exit Do
						End If
						snpTipoArquivo.MoveNext()
					Loop 
					If flOk = 0 Then
						' PDF gets its own message because it can be a combo entry without a
						' TipoArquivo row, yet here it is refused.
						If UCase(locAuxExtensao) = "PDF" Then
							snpTipoArquivo.Close()
							supSMsgBox("O tipo de arquivo PDF não está cadastrado, sendo utilizado apenas para integração com SAJ!", vbExclamation)
							supVoltaCampo(mskcamArquivo)
							Exit Sub
						Else
							snpTipoArquivo.Close()
							supSMsgBox("O arquivo não foi selecionado!", vbExclamation)
							supVoltaCampo(mskcamArquivo)
							Exit Sub
						End If
						
					End If
				Else
					snpTipoArquivo.Close()
					supSMsgBox("Para acessar esta função é necessário que os Tipos de Arquivos estejam cadastrados. Consulte o usuário Administrador do Sistema!", vbExclamation)
					VB6Methods.Unload6(Me)
					Exit Sub
				End If
				snpTipoArquivo.Close()
				' Restores the normal handler, so the Resume Next above no longer applies.
				On Error GoTo ErrorHandler
				
				Exit Sub
ErrorHandler: 
				Select Case supVerificaErro(Err)
					Case 1 : Resume 
					Case 2 : supLimpaForm(Me) : VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
				End Select
	End Sub
	Private Sub mskdtDocumento_Enter() Handles mskdtDocumento.Enter
        Try
            ' Every time the field gets focus its text is replaced by today's date in dd/mm/yyyy
            ' form, so an edited date is lost on re-entry.
            mskdtDocumento.Text = VB6Methods.Format6(Now, "dd/mm/yyyy", 0, 0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
	End Sub
	Private Sub msknrpagFinal_Leave() Handles msknrpagFinal.Leave
		If supValidaCampo(msknrpagFinal) Then
			' Checked only when a start page is set. Example: start 5 and end 3 shows the message
			' and returns focus; an empty start (Val 0) skips the check.
			If Val(msknrpagInicial.Text) <> 0 Then
				If Val(msknrpagFinal.Text) < Val(msknrpagInicial.Text) Then
					'Página final menor que página inicial!
					supSMsgBox("Página final menor que página inicial!", vbExclamation)
					supVoltaCampo(msknrpagFinal)
				End If
			End If
		End If
	End Sub
	Private Sub msknrpagInicial_Leave() Handles msknrpagInicial.Leave
		If supValidaCampo(msknrpagInicial) Then
			' Mirror of the end-page check, run only when an end page is set.
			If Val(msknrpagFinal.Text) <> 0 Then
				If Val(msknrpagInicial.Text) > Val(msknrpagFinal.Text) Then
					'Página inicial maior que página final!
					supSMsgBox("Página inicial maior que página final!", vbExclamation)
					supVoltaCampo(msknrpagInicial)
				End If
			End If
			
		End If
	End Sub
	Private Sub msknrSequencia_ClickButton() Handles msknrSequencia.ButtonClick
		On Error GoTo ErrorHandler
		
		' The process code is passed in glbItemSelect to the lookup; a chosen value is typed in
		' and the TAB triggers msknrSequencia_Leave.
		glbItemSelect = mskProcesso.Text
        funConsultaTabela("Sequencia_Anexa_Documento")
        supVoltaCampo(msknrSequencia)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msknrSequencia.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub msknrSequencia_Enter() Handles msknrSequencia.Enter
		'pega o próximo valor da seqüência para o processo
		
		On Error GoTo ErrorHandler
		' Skipped with no process, and while Grava runs, so focus returning here during a save
		' does not replace the number being saved.
		If Trim(mskProcesso.Text) = "" Or sbbButtonBar.Buttons.Item("Grava").IsExecuting Then Exit Sub
		
		msknrSequencia.Text = CStr(ProxSequencia)
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	''' <summary>
	''' Returns one more than the highest sequence stored for the process, or 1 when it has none,
	''' since Max then gives null. Example: stored 1, 2 and 5 give 6. The query result is read from
	''' glbSnapShot.
	''' </summary>
	Private Function ProxSequencia() As Integer
		On Error GoTo ErrorHandler
        
        Dim sqlSequencial As String

		sqlSequencial = "Select Max(nrSequencia) as MaxnrSequencia from DocumentoProcesso where cdprocesso = " & Val(mskProcesso.Text)
		ProxSequencia = 1
		If supCreateRecordset(sqlSequencial, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then Err.Raise(32000)
		
		If Not IsNull(glbSnapShot("MaxnrSequencia")) Then 
			ProxSequencia = (glbSnapShot("MaxnrSequencia").Value + 1) 
		End If
        glbSnapShot.Close()
        Exit Function
ErrorHandler:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Function
	Private Sub msknrSequencia_Leave() Handles msknrSequencia.Leave
		On Error GoTo ErrorHandler
		
		' Decides whether the entered sequence is new or stored, sets locNovoRegistro and the
		' editable fields to match, and enables Grava, plus Exclui only for a stored row.
		If Not supValidaCampo(msknrSequencia) Then Exit Sub
		
        'Caso não esteja preenchido o msknrSequencia, então ela vai voltar para o campo.
        If Not supCampoPreenchido(msknrSequencia) Then Exit Sub

		'Caso a chave primária esteja preenchida, verifica se o registro já está cadastrado na tabela DocumentoProcesso
		glbSQL = "SELECT * FROM  DocumentoProcesso WHERE "
		glbSQL = glbSQL & "cdProcesso = " & Val(mskProcesso.Text)
		glbSQL = glbSQL & " and nrSequencia = " & Val(msknrSequencia.Text)
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDocumentoProcesso) > 0 Then Err.Raise(32000)
        sbbButtonBar.ButtonEnabled("Exclui") = True
        sbbButtonBar.ButtonEnabled("Grava") = True

		If snpDocumentoProcesso.EOF Then
			locNovoRegistro = True
            sbbButtonBar.ButtonEnabled("Exclui") = False
			mskcamArquivo.Enabled = True
			mskdtDocumento.Enabled = True
			cmdVisualizaDoc.Enabled = True
			cmbTpformato.Enabled = True
            ' Typed description and pages survive only when the user leaves the same new number
            ' again; the TJE fields are always cleared.
            If locNrSequencia <> CDbl(msknrSequencia.Text) Then
                mskcamArquivo.Clear()
                mskdsDocumento.Text = ""
                msknrpagInicial.Text = ""
                msknrpagFinal.Text = ""
            End If
            mskTJEidNivelSigilo.Clear()
            mskTJEcdTipoDocumentoSAJ.Clear()
            supVoltaCampo(cmbTpformato)
            snpDocumentoProcesso.Close()
		Else
			' A stored row keeps its file, date and type, so those inputs are locked and filled
			' from the database.
			locNovoRegistro = False
			mskcamArquivo.Enabled = False
			mskdtDocumento.Enabled = False
			cmdVisualizaDoc.Enabled = False
			cmbTpformato.Enabled = False
			Call MostradadosSequencia()
			snpDocumentoProcesso.Close()
		End If
        ' Kept as the reference for the next Leave's comparison.
        locNrSequencia = msknrSequencia.Text
		Exit Sub
		
ErrorHandler: 
		'---------------------------------------------------------------------------
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
    Private Sub OLE2_Updated(ByVal Code As Short)
    End Sub
	Private Sub trgSequencias_Click() Handles trgSequencias.Click
		' RowIndex maps straight into locSequenciasDoc because its entries start at 1.
		locRowGrid = trgSequencias.RowIndex
	End Sub
	Private Sub trgSequencias_DblClick() Handles trgSequencias.DblClick
		On Error GoTo ErrorHandler
		
		If locRowGrid = 0 Then
			supSMsgBox("Informe no grid a seqüência do documento do processo a ser visualizado!", vbExclamation)
			supVoltaCampo(trgSequencias)
            Exit Sub
		End If
		subAbreDocumentoBanco()
		
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
	Private Sub trgSequencias_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSequencias.Fetch
	On Error GoTo ErrorHandler
		
		' The grid pulls each cell on demand: column 1 is the sequence, 2 the file type text and 3
		' the description, taken from locSequenciasDoc at the requested row.
		Select Case col
			Case 1
				Value = locSequenciasDoc(Row).nrSequencia
			Case 2
				Value = locSequenciasDoc(Row).dsArquivo
			Case 3
				Value = locSequenciasDoc(Row).dsDocumento
		End Select
		
		Exit Sub
		
ErrorHandler: 
		VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1 : Resume 
			Case 2 : supLimpaForm(Me)
		End Select
	End Sub
End Class
