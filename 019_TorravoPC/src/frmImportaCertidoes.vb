' Lets the user pick a certificate text file and imports it into the database. Form_Load sets
' button permissions and fills the path box with the template name CertDDMMYYHHMMSS.txt in the
' application folder. The path box's button opens a shared file dialog filtered to Cert*.txt.
' Leaving the path box validates it: the name must have 20 characters, a CERT prefix, a .TXT
' suffix and an embedded date-time, must not already be recorded in table Certidao, and must exist
' on disk. Grava, also reached through the bar's "Importa" event, checks permission, a filled path
' and authorization again, then hands the path to funImportaCertidoesAR.
Imports VBLibrary
Imports VisualBasic6_Support
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia
Imports Torravo.PC.modRotinas
Imports PrilaLio

'--------------------------------------------------------------------------------------------------------------------------------------------
Partial Friend Class frmImportaCertidoes
'--------------------------------------------------------------------------------------------------------------------------------------------
Private Sub subLimpaForm()
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' limpa o caminho do arquivo de importação
	'--------------------------------------------------------------------------------------------------------------------------------------------
	txtCaminhoArqImportacao.Text = App6.Path & IIf(Strings.Right(App6.Path, 1) = "\", "", "\") & "CertDDMMYYHHMMSS.txt"

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Habilita/Desabilita o botão "Importa"
	'--------------------------------------------------------------------------------------------------------------------------------------------
	SbbButtonBar.ButtonEnabled("Importa") = supPermiteGravacao(Me, False, False)

End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
	'--------------------------------------------------------------------------------------------------------------------------------------------
	Try
		' Only the custom "Importa" event is handled here; any other bar event falls through
		' without effect.
		Select Case parEvento
			Case "Importa"
				Call sbbButtonBar_Grava()
		End Select
	Catch ex As Exception
		' Errors from the import are translated and shown in a message instead of escaping the
		' event handler.
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Try
End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Private Sub txtCaminhoArqImportacao_ClickButton() Handles txtCaminhoArqImportacao.ButtonClick
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' CAMINHO DO ARQUIVO
	'--------------------------------------------------------------------------------------------------------------------------------------------
	Load6(modSUFORMS.frmCaminhoArquivo)
	' CObj makes these accesses late-bound, so the dialog's own controls can be reached through
	' the shared form reference; the pattern limits the file list to certificate files.
	CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.Pattern = "Cert*.txt"
	modSUFORMS.frmCaminhoArquivo.Caption = "Localização do arquivo de certidões"
	CObj(modSUFORMS.frmCaminhoArquivo).lblArquivo.Enabled = True
	CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.Enabled = True
	CObj(modSUFORMS.frmCaminhoArquivo).lblNmArquivo.Caption = ""

	' The dialog is modal, so execution waits here until it closes and the lines below read its
	' final selection.
	modSUFORMS.frmCaminhoArquivo.Show(vbModal, Nothing)

	' The chosen directory and file name must be read here, before Unload6 below discards the
	' dialog.
	txtCaminhoArqImportacao.Text = Trim(CObj(modSUFORMS.frmCaminhoArquivo).dirDiretorio.Path) & "\" & CObj(modSUFORMS.frmCaminhoArquivo).filArquivo.FileName

	' Focus goes back to the path box, as after each failed validation check, so leaving it again
	' validates the new path.
	supVoltaCampo(txtCaminhoArqImportacao)

	Unload6(modSUFORMS.frmCaminhoArquivo)
End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Public Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Importa o arquivo de certidões informado
	'--------------------------------------------------------------------------------------------------------------------------------------------
	On Error GoTo trataerro

	' Write permission, a filled path and the user's authorization for Grava on this menu are
	' checked in turn; any failure ends the routine before the import starts.
	If Not supPermiteGravacao(Me, False, True) Then Exit Sub

	If Not supCampoPreenchido(txtCaminhoArqImportacao) Then Exit Sub

	' Verifica se o Usuário logado possui permissão para executar esta opção
	If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

	' The hourglass stays for the whole import; it is reset below on the normal path and by the
	' error handler's second case.
	MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

	' The success message appears only when the import function returns True; a False result just
	' restores the pointer.
	If funImportaCertidoesAR(Me, glbDataBaseODBC, txtCaminhoArqImportacao.Text) Then
		supSMsgBox("Importação de Certidões finalizada!", 48)
	End If

	MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

	' Keeps the normal path from falling into the error handler below.
	Exit Sub

	trataerro:
	' supVerificaErro picks the recovery: 1 retries the failing statement with Resume, 2 clears
	' the form and restores the pointer, and any other value simply ends the routine.
	Select Case supVerificaErro(Err)
		Case 1 : Resume
		Case 2 : supLimpaForm(Me) : Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
	End Select

End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Evento que limpa os campos do form
	'--------------------------------------------------------------------------------------------------------------------------------------------
	Call subLimpaForm()

End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Public Sub Form_Load()
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Exibe os botões de acordo com a permissão concedida ao usuário e inicializa o form, como frmImportaTabelasAcessorias
	'--------------------------------------------------------------------------------------------------------------------------------------------
	supAtribuiPermissaoBotoes(Me)
	' Runs after the permission setup, so the Importa button state set by subLimpaForm is the one
	' that remains.
	subLimpaForm()

End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Private Sub Form_Unload(ByRef Cancel As Short)
	'--------------------------------------------------------------------------------------------------------------------------------------------


End Sub

'--------------------------------------------------------------------------------------------------------------------------------------------
Private Sub txtCaminhoArqImportacao_Leave() Handles txtCaminhoArqImportacao.Leave
	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Rotina de validação do campo
	'--------------------------------------------------------------------------------------------------------------------------------------------

	On Error GoTo trata
	Dim vNmArquivo As String
	vNmArquivo = ""

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Verifica se o campo foi alterado
	'--------------------------------------------------------------------------------------------------------------------------------------------
	If Not supValidaCampo(txtCaminhoArqImportacao) Then Exit Sub

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Verifica se o campo foi preenchido
	'--------------------------------------------------------------------------------------------------------------------------------------------
	If Not supCampoPreenchido(txtCaminhoArqImportacao) Then Exit Sub

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Apara retirando os espaços iniciais e finais
	'--------------------------------------------------------------------------------------------------------------------------------------------
	txtCaminhoArqImportacao.Text = Trim(txtCaminhoArqImportacao.Text)

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Extrai o nome do arquivo do caminho
	'--------------------------------------------------------------------------------------------------------------------------------------------
	vNmArquivo = Strings.Right(txtCaminhoArqImportacao.Text, 20)

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Faz a validação do nome do arquivo
	'--------------------------------------------------------------------------------------------------------------------------------------------
	If Len6(vNmArquivo) <> 20 Then
		' Strings.Right yields fewer than 20 characters only when the whole trimmed path is
		' shorter than 20; a longer path always yields 20 characters, possibly including folder
		' text, which must then pass the prefix check below.
		supSMsgBox("O Nome do Arquivo deve conter 20 caracteres. Tente Novamente!", vbExclamation)
		supVoltaCampo(txtCaminhoArqImportacao)
		Exit Sub
	End If

	' The name must read CERT + DDMMYYHHMMSS + .TXT, compared case-insensitively. The middle is
	' rearranged into day-month, a literal "20", year and time: for the template name,
	' Mid(5,4)="DDMM", Mid(9,2)="YY" and Mid(11,6)="HHMMSS" give "DDMM20YYHHMMSS", which the mask
	' shapes into DD/MM/20YY HH:MM:SS before IsDate6 tests it. Or does not short-circuit, so all
	' three tests run every time.
	If UCase(Strings.Left(vNmArquivo, 4)) <> "CERT" Or
		 UCase(Strings.Right(vNmArquivo, 4)) <> ".TXT" Or
		 IsDate6(Format6(Mid(vNmArquivo, 5, 4) & "20" & Mid(vNmArquivo, 9, 2) & Mid(vNmArquivo, 11, 6), "00/00/0000 00:00:00", 0, 0)) = False Then
		supSMsgBox("O Nome do Arquivo é Inválido. Tente Novamente!", vbExclamation)
		supVoltaCampo(txtCaminhoArqImportacao)
		Exit Sub
	End If

	'--------------------------------------------------------------------------------------------------------------------------------------------
	' Verifica se o arquivo já em questão já foi usado na atualização
	'--------------------------------------------------------------------------------------------------------------------------------------------

	glbSQL = "SELECT nmArqImportacao FROM Certidao WHERE nmArqImportacao = """ & supDuplicaAspas(vNmArquivo) & """"
	' Only the 20-character file name, not its folder, is looked up in nmArqImportacao, so the
	' same file chosen from another folder is still refused; the name passes through
	' supDuplicaAspas before being placed inside the double-quoted SQL literal.
	Dim rsCertidao As DAORecordset
	' If the recordset cannot be opened, the user is sent back to the field and no further check
	' runs.
	If Not supCreateRecordset((glbSQL), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsCertidao) Then
		supVoltaCampo(txtCaminhoArqImportacao)
		Exit Sub
	End If

	' Any returned row means this file name was recorded by an earlier import.
	If rsCertidao.EOF=False Then
		rsCertidao.Close()
		supSMsgBox("O arquivo selecionado já foi atualizado!", vbExclamation)
		supVoltaCampo(txtCaminhoArqImportacao)
		Exit Sub
	End If

	rsCertidao.Close()
	' Inline error handling lets Dir6 failures be inspected through Err.Number instead of jumping
	' to trata.
	On Error Resume Next

	If Dir6(txtCaminhoArqImportacao.Text, FileAttribute.Normal) = "" Then
		' VB error 68 (device unavailable) and error 76 (path not found) mean the drive or folder
		' cannot be reached; an empty result with any other error number, or with none, gets the
		' generic invalid-location message.
		If (Err.Number = 68) Or (Err.Number = 76) Then
			supSMsgBox("O caminho não está disponível!", vbExclamation)
		Else
			supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
		End If
		supVoltaCampo(txtCaminhoArqImportacao)
		Exit Sub
	End If

	' Restores the label-based handler before leaving; the file passed every check, so the field
	' keeps its value.
	On Error GoTo trata
	Exit Sub

	trata:
	' Same recovery scheme as in Grava: 1 retries the failing statement, 2 clears the form and
	' resets the screen pointer.
	Select Case supVerificaErro(Err)
		Case 1
			Resume
		Case 2
			Call supLimpaForm(Me)
			Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
	End Select

End Sub

<System.Diagnostics.DebuggerNonUserCode()> _
Protected Overrides Sub InitializeComponents()
	MyBase.ObjectIsInitializing = True
	InitializeComponent()
	MyBase.ObjectIsInitializing = False
End Sub

End Class
