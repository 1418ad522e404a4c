' Lets the user choose an ARPC*.txt file and passes its path, with glbDataBaseODBC, to
' funAtualizaEntradaAR, then reports success or failure in a message box. Form_Load centers the
' form, resets the path to a default name in the application folder, and unloads the form at once
' when glbRetornoAR is false. The path is filled from a file-browser form or typed in, and leaving
' the field checks the file name and whether the file exists. The Importa event and the Grava
' event both reach sbbButtonBar_Grava, which checks write permission and authorization before
' importing.
Option Strict Off
Option Explicit On

Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Friend Class frmAtualizaEntradaAR
	'##############################################################################################
	' INF4096 - Sub-rotinas, variaveis e funcoes utilizadas pela Importacao do ARPCnnnn.TXT
	'##############################################################################################
	Dim locLinha As String
	Dim locArqEntrada As String
	Dim locNmArquivo As String
	Dim locnrArquivo As Short
	Dim locDtAtualizacaoAR As String
	
	''' <summary>
	''' Holds the last 12 characters of the typed path, set when the path field is left.
	''' </summary>
	Dim locNmArqSelecionado As String
	''' <summary>
	''' A backslash is added only when App6.Path lacks one, so "C:\App" gives "C:\App\ARPCnnnn.txt"
	''' while "C:\" gives "C:\ARPCnnnn.txt". The module fields are cleared and Importa is enabled
	''' only when supPermiteGravacao allows it.
	''' </summary>
	Private Sub subLimpaForm()
		' recoloca os textos dos componentes padrões ao form da importação
		mskCaminhoArqImportacao.Text = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "ARPCnnnn.txt"
		
		locNmArquivo = ""
		locnrArquivo = 0
		locDtAtualizacaoAR = ""
		locNmArqSelecionado = ""
		' habilita o botao de importacao/atualizacao
		sbbButtonBar.ButtonEnabled("Importa") = supPermiteGravacao(Me, False, False)
	End Sub
	
	''' <summary>
	''' Only "Importa" is acted on, and it runs the same code as Grava. Any exception is shown as a
	''' translated critical message instead of propagating.
	''' </summary>
	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
		Try
			Select Case parEvento
				Case "Importa"
					sbbButtonBar_Grava()
			End Select
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub
	
	Public Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		On Error GoTo TrataErro
		
		' Write permission and then menu authorization for "Grava" must both pass, and either
		' failure returns without importing.
		If Not supPermiteGravacao(Me, False, True) Then Exit Sub
		
		If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub
		
		If funAtualizaEntradaAR(glbDataBaseODBC, mskCaminhoArqImportacao.Text) Then
			supSMsgBox("Atualização das ocorrências ocorreram com sucesso!", vbExclamation)
		Else
			supSMsgBox("Atualização das ocorrências não foram bem sucedidas!", vbExclamation)
		End If
		
		Exit Sub
TrataErro: 
		' supVerificaErro picks the recovery: 1 re-runs the failing statement with Resume, 2
		' clears the form and restores the cursor, and any other value ends the sub.
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		
	End Sub
	
	Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		subLimpaForm()
		' situa o foco no primeiro campo digitavel do form.
		supVoltaCampo(mskCaminhoArqImportacao)
	End Sub
	
	Public Sub Form_Load()
		On Error GoTo TrataErro
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
		
		subPoeHelpContexIdObjetos(Me)
		
		' Atribui as permissoes aos botoes
		supAtribuiPermissaoBotoes(Me)
		
		supTornaLabelTransparente(Me)
		
		' Centers the form on the main MDI window, e.g. ScaleHeight 6000 and Height 3000 give Top
		' 1500.
		Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
		Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
		
		subLimpaForm()
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		
		' This runs after the form is reset, so without glbRetornoAR the user sees the message and
		' the form is unloaded before it can be used.
		If Not glbRetornoAR Then
			subExibeMensagemSemRetornoAR()
			Unload6(Me)
		End If
		
		Exit Sub
TrataErro: 
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
	End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short)
		
	End Sub
	
	
	Private Sub mskCaminhoArqImportacao_ClickButton() Handles mskCaminhoArqImportacao.ButtonClick
		' exibe a tela do explorer
		Load6(modSUFORMS.frmCaminhoArquivo)
		' Limits the browser to ARPC*.txt. Show is modal, so the path is read only after the
		' browser closes, and the browser is unloaded only after its folder and file name are
		' copied.
		modSUFORMS.frmCaminhoArquivo.filArquivo.Pattern = "ARPC*.txt"
		modSUFORMS.frmCaminhoArquivo.Caption = "Localização do arquivo ARPCnnnn.txt"
		modSUFORMS.frmCaminhoArquivo.lblArquivo.Enabled = False
		modSUFORMS.frmCaminhoArquivo.filArquivo.Enabled = True
		modSUFORMS.frmCaminhoArquivo.lblNmArquivo.Caption = ""
		modSUFORMS.frmCaminhoArquivo.Show(vbModal, Nothing)
		mskCaminhoArqImportacao.Text = Trim(modSUFORMS.frmCaminhoArquivo.dirDiretorio.Path) & "\" & modSUFORMS.frmCaminhoArquivo.filArquivo.FileName
		
		supVoltaCampo(mskCaminhoArqImportacao)
		
		Unload6(modSUFORMS.frmCaminhoArquivo)
	End Sub
	
	Private Sub mskCaminhoArqImportacao_Enter() Handles mskCaminhoArqImportacao.Enter
		If Trim(mskCaminhoArqImportacao.Text) = "" Then
			' Restores the default path when the field is entered blank.
			mskCaminhoArqImportacao.Text = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "ARPCnnnn.txt"
		End If
	End Sub
	
	Private Sub mskCaminhoArqImportacao_Leave() Handles mskCaminhoArqImportacao.Leave
		On Error GoTo TrataErro
		
		If Not supValidaCampo(mskCaminhoArqImportacao) Then Exit Sub
		If Not supCampoPreenchido(mskCaminhoArqImportacao) Then Exit Sub
		
		' The last 12 characters must start with ARPC and end with .TXT, ignoring case.
		' "C:\dados\ARPC0001.txt" yields "ARPC0001.txt" and passes, while "C:\ARPC1.txt" is taken
		' whole and fails because its first four characters are "C:\A".
		locNmArqSelecionado = Strings.Right(mskCaminhoArqImportacao.Text, 12)
		
		' valida se o nome é valido para um arquivo de intercambio
		If UCase(Strings.Left(locNmArqSelecionado, 4)) <> "ARPC" Or UCase(Strings.Right(locNmArqSelecionado, 4)) <> ".TXT" Then
			supSMsgBox("O Nome do Arquivo é Inválido. Tente Novamente!", vbExclamation)
			supVoltaCampo(mskCaminhoArqImportacao)
			Exit Sub
		End If
		
		' valida se o nome do arquivo existe no diretorio informado
		Dim locNrErro As Integer
		Dim locArqEncontrado As String
		' Dir6 errors are captured here instead of jumping to TrataErro, so a bad drive or folder
		' gets its own message; the normal handler is restored right after.
		On Error Resume Next
		locArqEncontrado = Dir6(mskCaminhoArqImportacao.Text, FileAttribute.Normal)
		locNrErro = Err.Number
		On Error GoTo TrataErro
		If locArqEncontrado = "" Then
			' In VB, 68 means an unavailable device and 76 means a path not found. Any other empty
			' result means the file itself is absent.
			If locNrErro = 68 Or locNrErro = 76 Then
				supSMsgBox("O caminho não está disponível!", vbExclamation)
			Else
				supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
			End If
			supVoltaCampo(mskCaminhoArqImportacao)
		End If
		
		Exit Sub
TrataErro: 
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				supLimpaForm(Me)
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		
	End Sub
	
	Public Sub subExibeMensagemImportacaoTabAcessAR()
		supSMsgBox("ATENÇÃO: As informações desta tabela podem ser obtidas a partir da importação do arquivo TABACESS.TXT gerado no sistema de Arrecadação, sendo assim, não há necessidade de digitação de dados nas mesmas." & vbCr & vbCr & "Caso seja necessário alterar alguma informação, aconselha-se que esta alteração seja feita no sistema de Arrecadação e, consequentemente, que uma nova importação de dados seja realizada." & vbCr & vbCr & "Consulte o responsável pelo sistema para maiores esclarecimentos.", vbExclamation)
		
	End Sub
	
	''' <summary>
	''' Shown by Form_Load when glbRetornoAR is false.
	''' </summary>
	Public Sub subExibeMensagemSemRetornoAR()
		supSMsgBox("Para acessar esta função, é necessário que a opção ""Intercâmbio com a Arrecadação"" esteja customizada." & vbCr & vbCr & "Consulte o responsável pelo sistema para maiores esclarecimentos.", vbExclamation)
	End Sub
	
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		Me.ObjectIsInitializing = True
		InitializeComponent()
		Me.ObjectIsInitializing = False
	End Sub
	
End Class
