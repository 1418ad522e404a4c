' Implements the ISULIB support interface for the Windows desktop host, on top of WinForms
' controls and the VB6 compatibility layer. Messages, questions and error reports go to
' zzzExibeMsgBox or the exception details window. Before that, each entry checks supEhDll and
' glbMacroExecucao, so component code gets raised errors and macros get the text instead of
' dialogs. Field validation and refocusing share module-level state: supVoltaCampo records the
' control being left in glbCampoInibido and glbInibeLostFocus, and supValidaCampo reads them to
' skip that control until the posted messages have run. Table lookups start in supConsultaTabela,
' which picks the old form-based lookup or builds a clsConsultaBancoDados query from glbSQL and
' related globals, and leaves the selection in glbItemSelect.
Option Explicit On


Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VBRUN


''' <summary>
''' Desktop implementation of ISULIB; most members are Overridable so a host can replace single
''' behaviours, and the Web-session members throw PlatformNotSupportedException here.
''' </summary>
Public Class clsTALMERIAWin
	Implements ISULIB

#Region " Imports de declarações de API "

	''' <summary>
	''' Win32 check used by supLimpaForm alongside the .NET Visible flag; a zero result means the
	''' window is not visible on screen, so the clear action is skipped.
	''' </summary>
	Private Declare Function IsWindowVisible Lib "user32" (hWnd As Integer) As Integer

#End Region

#Region " Propriedades "

	Public Property BloquearEncerraAplicacao As Boolean Implements ISULIB.BloquearEncerraAplicacao

#End Region

#Region " Métodos "

	''' <exclude />
	Public Overridable Function supAbreArquivo(parForm As Object, parArquivo As String) As Integer Implements ISULIB.supAbreArquivo

		'   Assume retorno de erro 
		Dim lResultado As Integer = 0

		'   Abre documento
		lResultado = modWIN32.ShellExecute(0, "open", parArquivo, "", "", 1)

		'   Retorna resultado
		Return lResultado

	End Function

	''' <exclude />
	Public Overridable Sub supAbreForm(parMenu As Object, parAction As Action) Implements ISULIB.supAbreForm

		' Runs the action synchronously on the calling thread; a Nothing action does nothing.
		parAction?.Invoke()

	End Sub

	''' <exclude />
	Public Overridable Sub supAbreFormModal(parControlador As SUControlador, parMetodo As String, parPermiteFechar As Boolean) Implements ISULIB.supAbreFormModal

		' The controller's form must be a PrilaLio.SUForm that is also a VB6Form, otherwise the
		' cast throws InvalidCastException.
		Dim lFormulario = DirectCast(DirectCast(parControlador.Form, PrilaLio.SUForm), VB6Form)
		' Style 1 is vbModal in the VB6 Show convention, so this call blocks until the form
		' closes.
		lFormulario.Show(1, Nothing)

	End Sub

	''' <exclude />
	Public Overridable Function supAmbienteDesktop() As Boolean Implements ISULIB.supAmbienteDesktop

		' The desktop host answers True unconditionally.
		Return True

	End Function

	''' <exclude />
	Friend Overridable Sub supAntesLogon() Implements ISULIB.supAntesLogon
	End Sub

	''' <exclude />
	Public Overridable Sub supBaixaArquivo(parCaminho As String, parTipo As String) Implements ISULIB.supBaixaArquivo

		' Only the file name reaches the remote call: for "C:\Temp\nota.pdf", Path.GetFileName
		' yields "nota.pdf".
		supChamadaRemota(Of String)("supBaixaArquivo", Path.GetFileName(parCaminho), parTipo)

	End Sub

	''' <exclude />
	Public Overridable Function supCaminhoAplicacao() As String Implements ISULIB.supCaminhoAplicacao

		' Application folder from the VB6 App object; supMapPath returns the same value.
		Return VisualBasic6_Support.App6.Path

	End Function

	''' <exclude />
	Public Overridable Function supCampoPreenchido(parCampo As Object) As Boolean Implements ISULIB.supCampoPreenchido

		' When zzzCampoPreenchido returns False it has already told the user the content is
		' required, so only the focus has to go back.
		supCampoPreenchido = zzzCampoPreenchido(parCampo)
		If Not supCampoPreenchido Then
			supVoltaCampo(parCampo)
		End If

	End Function

	''' <exclude />
	Public Overridable Function supCampoPreenchidoAcao(parCampo As Object, parAction As Action) As Boolean Implements ISULIB.supCampoPreenchidoAcao

		supCampoPreenchidoAcao = zzzCampoPreenchido(parCampo)
		If Not supCampoPreenchidoAcao Then
			' The action is queued on the form's message loop before supVoltaCampo queues its own
			' refocus, so when focus is moved through BeginInvoke the action runs first, after the
			' current event handler has returned.
			DirectCast(parCampo, Control).FindForm.BeginInvoke(parAction)
			supVoltaCampo(parCampo)
		End If

	End Function

	''' <exclude />
	<Obsolete("Utilizar o método supCampoPreenchido pois o mesmo já possui tratamento para tab.")>
	Public Overridable Function supCampoPreenchidoTab(parCampo As Object, parObjetoTab As Object, parIndiceTab As Short) As Boolean Implements ISULIB.supCampoPreenchidoTab

		Dim lIndiceTab As Short = parIndiceTab

		supCampoPreenchidoTab = zzzCampoPreenchido(parCampo)
		If Not supCampoPreenchidoTab Then
			' Throws InvalidCastException unless the tab object is a VB6SSTab.
			Dim lObjetoTab As VB6SSTab = DirectCast(parObjetoTab, VB6SSTab)
			' The tab switch is posted so it happens after the current event, while supVoltaCampo
			' returns focus to the field on that tab.
			lObjetoTab.BeginInvoke(Sub()
									   lObjetoTab.Tab = lIndiceTab
								   End Sub)
			supVoltaCampo(parCampo)
		End If

	End Function

	''' <exclude />
	Public Overridable Sub supChamadaRemota(parNome As String, ParamArray parArgumentos() As Object) Implements ISULIB.supChamadaRemota
	End Sub

	''' <exclude />
	Public Overridable Function supChamadaRemota(Of T)(parNome As String, ParamArray parArgumentos() As Object) As T Implements ISULIB.supChamadaRemota
	End Function

	''' <exclude />
	Public Overridable Sub supChamaModulo(parCaminho As String, parCaption As String, parParametros As String) Implements ISULIB.supChamaModulo

		Dim lDataHora As DateTime
		Dim lDados As New clsContainer

		Try
			' A zero handle from FindWindow means no window with that caption exists yet, so the
			' module is started; otherwise the running one is brought forward.
			If FindWindow("", parCaption) = 0 Then
				' Without the current user's record the module is not launched and nothing is
				' reported.
				If Not xxxConsulta_Usuario(glbCdUsuario, lDados) Then Exit Sub
				' Command line is path, a space, user name, "-", password, then parParametros with
				' no separator, so parParametros must carry its own leading space. Example:
				' "mod.exe", user ANA, password X1 and " /r" give "mod.exe ANA-X1 /r".
				parCaminho = parCaminho & " " & lDados.Fields("nmUsuario").AsString & "-" & lDados.Fields("dsSenha").AsString & parParametros
				' Wait is False, so Shell returns once the process starts; the loop below polls
				' for the window instead.
				Shell(parCaminho, AppWinStyle.NormalFocus, False, -1)
				VB6Methods.DoEvents6()
				lDataHora = Now
				' Polls every 200 ms for the window; DateDiff counts whole second boundaries, so
				' the wait ends after about six seconds, silently, if the window never appears.
				Do While FindWindow("", parCaption) = 0
					System.Threading.Thread.Sleep(200)
					If VB6VariantMethods.DateDiff6("s", lDataHora, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 5 Then
						Exit Sub
					End If
				Loop
			Else
				Try
					' A window that refuses activation may be disabled, for instance behind a
					' modal dialog; EnableWindow with a non-zero flag enables it before the second
					' attempt.
					If Not supAppActivate(parCaption) Then
						EnableWindow(FindWindow("", parCaption), -1)
						supAppActivate(parCaption)
					End If
					' Alt+Space opens the system menu of the activated window, followed by "r" and
					' Alt keystrokes; with wait True each call blocks until the keys are
					' processed.
					My.Computer.Keyboard.SendKeys("%{ }r%", True)
					My.Computer.Keyboard.SendKeys("%", True)
				Catch oErro As Exception
					'   Finalização silenciosa de janela em modo crítico
					Exit Try
				End Try
			End If

		Catch oErro As Exception
			' Only failures outside the inner activation block reach this warning; the inner block
			' swallows its own errors.
			supSMsgBox("Não foi possível abrir o módulo.", vbExclamation)

		End Try

	End Sub

	''' <exclude />
	Public Overridable Sub supConsultaTabela(parTipoConsulta As String, parSQL As String, parLarguraJanela As Single, parDados As Object) Implements ISULIB.supConsultaTabela

		' True only when a supplied container or recordset holds no rows; with parDados Nothing it
		' stays False and the lookup opens even if the query returns nothing.
		Dim lTabelaSemRegistros As Boolean

		Try
			supMouseDefault()
			' With no data object the SQL comes from the caller, else from the VB6 support
			' object's SQL variable, else from the previous glbSQL.
			If parDados Is Nothing Then
				If parSQL = "" Then
					If glbSuporteVB6 IsNot Nothing Then
						parSQL = glbSuporteVB6.VariavelSQL
					Else
						' A .NET host keeps its lookup's SQL in this same glbSQL.
						parSQL = glbSQL
					End If
				End If
				' zzzConsultaTabelaNova reads glbSQL, so it must be set before the dispatch below.
				glbSQL = parSQL
			ElseIf TypeOf parDados Is clsContainer Then
				glbItemSelect = ""
				' parDados is late-bound: a clsContainer is judged by Count, any other object by
				' Total, and its ComandoSql becomes glbSQL.
				lTabelaSemRegistros = parDados.Count = 0
				'   Só entra senão for consulta via sql pois está consulta está descontinuada
				parTipoConsulta = "SOMENTEPADRAO"
				' Container lookups carry no SQL, and the forced SOMENTEPADRAO sends them to the
				' old form.
				glbSQL = ""
			Else
				glbItemSelect = ""
				lTabelaSemRegistros = parDados.Total = 0
				glbSQL = parDados.ComandoSql
			End If

			If lTabelaSemRegistros Then
				' A blank glbMensagemConsulta falls back to the default text.
				supSMsgBox(If(Trim(glbMensagemConsulta) = "", "Não há dados a serem consultados.", glbMensagemConsulta), vbExclamation)
				Exit Sub
			End If

			'   Maiúsculo para garantir comparações
			parTipoConsulta = UCase(parTipoConsulta)

			' Example: "novaconsulta" becomes "NOVACONSULTA" and goes to the new lookup; "PADRAO"
			' goes to the new lookup only when property ConsultaBancoDados is True;
			' "SOMENTEPADRAO" goes to the old form in every case.
			If parTipoConsulta = "SOMENTEPADRAO" OrElse (parTipoConsulta <> "NOVACONSULTA" AndAlso CBool(supRetornaPropriedade("ConsultaBancoDados", False)) = False) Then
				zzzConsultaTabelaVelha(parTipoConsulta, parSQL, parLarguraJanela, parDados)
			Else
				zzzConsultaTabelaNova(parDados)
			End If

		Catch oErro As Exception
			' supTrataErro returns True only when the user chose Depurar, which stops in the
			' debugger here.
			If supTrataErro(Err) Then Stop

		End Try

	End Sub

	''' <exclude />
	Public Overridable Sub supEncerraAplicacao() Implements ISULIB.supEncerraAplicacao

		VB6Methods.ApplicationExit6()

	End Sub

	''' <exclude />
	Public Overridable Sub supEscondeProgresso() Implements ISULIB.supEscondeProgresso
	End Sub

	''' <exclude />
	Public Overridable Function supExecutaShell(parComando As String, Optional parEstiloJanela As Short = 0) As Integer Implements ISULIB.supExecutaShell

		supExecutaShell = supExecutaShellInternal(parComando, parEstiloJanela)

	End Function

	''' <exclude />
	Public Overridable Sub supFechaForm(parForm As Object) Implements ISULIB.supFechaForm

		' TryCast leaves parForm Nothing when the active form is not a WinForms Form, and then
		' nothing is closed.
		If parForm Is Nothing Then parForm = TryCast(supActiveForm(), Form)
		If parForm IsNot Nothing Then
			parForm.Close()
		End If

	End Sub

	''' <exclude />
	Public Overridable Function supFechaTodosForms(parMensagem As String) As Boolean Implements ISULIB.supFechaTodosForms

		Dim lFazPergunta As Short
		Dim lIndice As Integer

		' An empty message is replaced by the default question about closing all windows.
		If parMensagem = "" Then
			parMensagem = "Os procedimentos de salvamento, verificação ou restauração da cópia de segurança exigem o fechamento de todas as janelas abertas. Confirma o fechamento dessas janelas?"
		End If

		' An error inside the loop just moves on to the next index, so a form that fails to unload
		' does not stop the others.
		On Error Resume Next
		lIndice = glbObjetoForms.Count
		' Works from the highest index down and stops when one form remains; lIndice is clamped to
		' the current count because each unload shrinks the collection. Example: with 4 forms it
		' tries index 3, then 2, 1 and 0, passing over the MDI parent and entries that are not a
		' VB6Form.
		Do While glbObjetoForms.Count <> 1
			lIndice = Math.Min(lIndice, glbObjetoForms.Count) - 1
			If lIndice < 0 Then Exit Do
			If supTemMDI() Then
				' Continue Do keeps the already decremented index, so the MDI parent is passed
				' over rather than retried.
				If glbObjetoForms(lIndice).hWnd = glbMDI.hWnd Then Continue Do
			End If
			If TypeOf glbObjetoForms(lIndice) Is VB6Form Then
				' lFazPergunta is a Short used as a flag: the question is asked once, before the
				' first unload, and a No answer returns False with no form closed yet.
				If Not lFazPergunta Then
					If supFMsgBox(parMensagem, vbExclamation + vbYesNo, vbYes) <> vbYes Then
						Return False
					End If
					lFazPergunta = True
				End If
				VB6Methods.Unload6(glbObjetoForms(lIndice))
				' DoEvents lets the unload complete and the collection update before the count is
				' read again.
				VB6Methods.DoEvents6()
			End If
		Loop
		' Also True when no form needed closing, without asking anything.
		Return True

	End Function

	''' <exclude />
	Public Overridable Function supFMsgBox(parMsg As String, parOpcoes As Integer, parOpcaoPadrao As Integer) As Integer Implements ISULIB.supFMsgBox

		' Component (DLL) code cannot ask questions: it gets parOpcaoPadrao back, and a zero
		' default raises error vbObjectError + 1001 instead.
		If supEhDll() Then
			If parOpcaoPadrao = 0 Then
				Err.Raise(vbObjectError + 1001, "supFMsgBox", "Não é permitido a utilização de supFMsgBox na programação de componentes. (" & parMsg & ")")
			End If
			supFMsgBox = parOpcaoPadrao
		ElseIf glbMacroExecucao IsNot Nothing Then
			'	Utilizado para macros programadas em outpout de sistema.
			supFMsgBox = glbMacroExecucao.FMsgBox(parMsg, parOpcoes)
		Else
			'   Implementação de modo visual.
			supFMsgBox = zzzExibeMsgBox(parMsg, parOpcoes, "Questionamento")
		End If

	End Function

	''' <exclude />
	<Obsolete>
	Public Function supFMsgBoxEx(parMsg As String, parOpcoes As Integer, parOpcaoPadrao As Integer, parParametros As String) As Integer Implements ISULIB.supFMsgBoxEx

		Return supFMsgBox(parMsg, parOpcoes, parOpcaoPadrao)

	End Function

	''' <exclude />
	Public Overridable Sub supGravaTempoSessaoWeb(parMin As Integer) Implements ISULIB.supGravaTempoSessaoWeb
		Throw New PlatformNotSupportedException
	End Sub

	''' <exclude />
	Public Overridable Sub supGravaVariavelSessaoWeb(parChave As String, parValor As String) Implements ISULIB.supGravaVariavelSessaoWeb
		Throw New PlatformNotSupportedException
	End Sub

	''' <exclude />
	Public Overridable Function supInicializaFormModal(Of TForm As ISUFormControlado(Of TControlador), TControlador As SUControlador)() As TControlador Implements ISULIB.supInicializaFormModal

		' TForm needs a public parameterless constructor; the form is created but not shown, and
		' only its controller is returned.
		Dim lForm As TForm = Activator.CreateInstance(Of TForm)()
		Return lForm.Controlador

	End Function

	''' <exclude />
	Public Overridable Function supInicializaGrafico() As IGrafico Implements ISULIB.supInicializaGrafico

		Return New clsGrafico

	End Function

	''' <exclude />
	Public Overridable Function supInputBox(parRotulo As String, parTitulo As String, parPadrao As String, parParametros As String) As String Implements ISULIB.supInputBox

		Dim lForm As VB6Form
		Dim lInputBox As frmInputBox

		Try
			' The form active before the dialog is kept so focus can return to it after the input
			' box closes.
			lForm = DirectCast(supActiveForm(), VB6Form)
			lInputBox = New frmInputBox
			lInputBox.Rotulo = parRotulo
			lInputBox.Titulo = parTitulo
			lInputBox.Padrao = parPadrao
			' With no parameters none of mask, length or data type is set; Val of a missing value
			' gives 0, so an absent "Tamanho" sets TamanhoMaximo to 0.
			If VB6Methods.Len6(parParametros) > 0 Then
				lInputBox.Mascara = supRetornaParametro(parParametros, "Mascara", "")
				lInputBox.TamanhoMaximo = CShort(Val(supRetornaParametro(parParametros, "Tamanho", "")))
				lInputBox.TipoDado = CType(Val(supRetornaParametro(parParametros, "TipoDado", "")), PrilaLio.BravoVexDataType)
			End If
			supInputBox = lInputBox.MostraJanela()
			If lForm IsNot Nothing Then
				lForm.SetFocus()
			End If

		Catch oErro As Exception
			' On error the function result stays Nothing.
			If supTrataErro(Err) Then Stop

		End Try

	End Function

	''' <exclude />
	Public Overridable Sub supLimpaForm(parForm As Object) Implements ISULIB.supLimpaForm

		Dim lBarra As SUButtonBar

		Try
			' CType of Nothing gives Nothing, which selects the active form; a supplied form must
			' be both Visible and on screen according to IsWindowVisible, or nothing is cleared.
			Dim lFormulario = CType(parForm, VB6Form)
			If lFormulario Is Nothing Then
				lFormulario = DirectCast(supActiveForm(), VB6Form)
				If lFormulario Is Nothing Then Exit Sub
			Else
				If Not lFormulario.Visible Then Exit Sub
				If IsWindowVisible(lFormulario.hWnd) = 0 Then Exit Sub
			End If
			'   Somente form de visualização não tem barra de botões
			If TypeOf lFormulario Is VB6MdiForm Then Exit Sub
			Try
				' Late-bound read of the form's sbbButtonBar; on a form without it the error is
				' swallowed and lBarra stays Nothing.
				lBarra = DirectCast(CObj(lFormulario).sbbButtonBar, SUButtonBar)
			Catch oErro As Exception
				'   Nada há a fazer
			End Try
			If lBarra IsNot Nothing Then
				Call supMouseDefault()
				If lBarra.ButtonExists("Limpa") Then
					' The focused BravoVex, if any, is captured before Limpa runs so its text can
					' be selected afterwards and the next keystroke replaces it.
					Dim lMask As BravoVex = TryCast(lFormulario.ActiveControl6, BravoVex)
					lBarra.Buttons("Limpa").Execute()
					lMask?.SelectAll()
				End If
			End If

		Catch oErro As Exception


		End Try

	End Sub

	''' <exclude />
	Public Overridable Sub supLimpaObjetosForm(parForm As Object) Implements ISULIB.supLimpaObjetosForm

		Dim lObjeto As Object = Nothing

		' Errors jump to the handler at the end, which reports through supTrataErro.
		On Error GoTo supLimpaObjetosForm_Erro

		For Each lObjeto In parForm.Controls6
			' Type tests run in this order, so a control matching the BravoVex test is cleared
			' with Clear and never reaches the text-box branch.
			If supTypeOfBravoVex(lObjeto) Then
				lObjeto.Clear()
			ElseIf supTypeOfTextBox(lObjeto) Then
				lObjeto.Text = ""
			ElseIf TypeOf lObjeto Is VB6OptionButton Then
				lObjeto.Value = False
			ElseIf TypeOf lObjeto Is VB6CheckBox Then
				lObjeto.Value = CheckBoxConstants.vbUnchecked

			ElseIf supTypeOfSUButtonBar(lObjeto) Then

				' Resume Next lets a bar lacking one of the named buttons skip it; the normal
				' handler is restored right after.
				On Error Resume Next

				' Leaves the bar with Grava and Exclui disabled and Limpa, Consulta and Imprime
				' enabled.
				lObjeto.Buttons("Grava").Enabled = False
				lObjeto.Buttons("Exclui").Enabled = False
				lObjeto.Buttons("Limpa").Enabled = True
				lObjeto.Buttons("Consulta").Enabled = True
				lObjeto.Buttons("Imprime").Enabled = True

				On Error GoTo supLimpaObjetosForm_Erro

			ElseIf supTypeOfMaskEdBox(lObjeto) Then
				lObjeto.Text = ""
			End If
		Next

		' Keeps the normal path from falling into the error handler.
		Exit Sub

supLimpaObjetosForm_Erro:
		If supTrataErro(Err) Then Stop

	End Sub

	''' <exclude />
	Public Function supMapPath(parCaminho As String) As String Implements ISULIB.supMapPath

		' Gives the application folder, the same value as supCaminhoAplicacao.
		Return VisualBasic6_Support.App6.Path

	End Function

	''' <exclude />
	Public Overridable Sub supMostraProgresso(parMsg As String, parTitulo As String) Implements ISULIB.supMostraProgresso
	End Sub

	''' <summary>
	''' Shows a message with the caller's style and title; component code gets an error raised with
	''' the message text, and macro runs receive the text instead of a dialog.
	''' </summary>
	Public Overridable Sub supMsgBox(parMensagem As String, parEstilo As Integer, parTitulo As String) Implements ISULIB.supMsgBox

		If supEhDll() Then
			Err.Raise(vbObjectError, "supMsgBox", parMensagem)
		End If
		If glbMacroExecucao IsNot Nothing Then
			'(mensagens desconsideradas em desenvolvimento de outpout)
			glbMacroExecucao.SMsgBox(parMensagem)
			Exit Sub
		End If
		zzzExibeMsgBox(parMensagem, parEstilo, parTitulo)

	End Sub

	''' <exclude />
	Public Overridable Function supOrientacaoRelatorio() As String Implements ISULIB.supOrientacaoRelatorio
	End Function

	''' <exclude />
	Public Overridable Sub supProximoCampo(parForm As Object) Implements ISULIB.supProximoCampo

		Try
			Dim lFormulario As Form = TryCast(parForm, Form)
			' The null-conditional call does nothing when parForm is not a Form; SelectNextControl
			' moves forward in tab order to tab-stop controls, enters nested containers and wraps
			' around.
			lFormulario?.SelectNextControl(lFormulario.ActiveControl, True, True, True, True)

		Catch oErro As Exception


		End Try

	End Sub

	''' <exclude />
	Public Overridable Sub supRetiraEventosMouse() Implements ISULIB.supRetiraEventosMouse

		Dim lPontoAtual As POINTAPI

		Try
			' ShowCursor keeps a display counter, so the 0 and 1 calls are paired and leave it as
			' before; the hidden cursor jumps to the screen origin for 100 ms and then back to the
			' saved point.
			ShowCursor(0)
			GetCursorPos(lPontoAtual)
			SetCursorPos(0, 0)
			supDelay(100)
			SetCursorPos(lPontoAtual.x, lPontoAtual.y)
			ShowCursor(1)

		Catch oErro As Exception
			If supTrataErro(Err) Then Stop

		End Try

	End Sub

	''' <exclude />
	Public Overridable Function supRetornaErroTraduzido(parErro As Object) As String Implements ISULIB.supRetornaErroTraduzido

		' An ErrObject gets the full XML details from zzzMontaDetalhesExcecao; anything else goes
		' to supDescricaoErro.
		Dim lExcecaoVB6 As ErrObject = TryCast(parErro, ErrObject)

		If lExcecaoVB6 IsNot Nothing Then
			supRetornaErroTraduzido = zzzMontaDetalhesExcecao(lExcecaoVB6)
		Else
			supRetornaErroTraduzido = supDescricaoErro(parErro)
		End If

	End Function

	''' <exclude />
	Public Overridable Function supRetornaTempoSessaoWeb() As String Implements ISULIB.supRetornaTempoSessaoWeb
		Throw New PlatformNotSupportedException
	End Function

	''' <exclude />
	Public Overridable Sub supSendKeys(parString As String, parWait As Boolean) Implements ISULIB.supSendKeys

		' SendWait blocks until the keys have been processed; Send returns at once.
		If parWait Then
			SendKeys.SendWait(parString)
		Else
			SendKeys.Send(parString)
		End If

	End Sub

	''' <summary>
	''' Shows a message with a title chosen from its style; component code gets error vbObjectError
	''' + 1001 with the text, and macro runs receive the text instead.
	''' </summary>
	Public Overridable Sub supSMsgBox(parMsg As String, parOpcoes As Integer) Implements ISULIB.supSMsgBox

		If supEhDll() Then
			Err.Raise(vbObjectError + 1001, "supSMsgBox", parMsg)
		End If

		'   Encaminha o comando para quem ficar responsável
		If glbMacroExecucao IsNot Nothing Then
			glbMacroExecucao.SMsgBox(parMsg)
			Exit Sub
		End If

		'   Verifica se é excessão
		If supFlagAtiva(parOpcoes, MsgBoxStyle.Critical) Then
			' "<Excecao>" at position 1 marks the XML built by zzzMontaDetalhesExcecao, so
			' supTrataErro's details reach the details window instead of a plain box.
			If InStr(parMsg, "<Excecao>") = 1 Then
				zzzExibeExcecao(parMsg)
				Exit Sub
			End If
		End If

		'   Exibe a mensagem em modo visual
		zzzExibeMsgBox(parMsg, parOpcoes, "")

	End Sub

	''' <exclude />
	<Obsolete>
	Public Sub supSMsgBoxEx(parMsg As String, parOpcoes As Integer, parParametros As String) Implements ISULIB.supSMsgBoxEx

		supSMsgBox(parMsg, parOpcoes)

	End Sub

	''' <summary>
	''' Reports an ErrObject and returns True only when the user picks Depurar, matching callers'
	''' "If supTrataErro(Err) Then Stop"; in component code it rethrows the underlying exception
	''' instead of showing anything.
	''' </summary>
	Public Overridable Function supTrataErro(parErr As Object) As Boolean Implements ISULIB.supTrataErro

		Dim lExcecaoVB6 As ErrObject = DirectCast(parErr, ErrObject)

		If supEhDll() Then
			'   Rejoga a exceção para que seja tratada acima
			Throw lExcecaoVB6.GetException()
		Else
			Dim lDetalhes As String = zzzMontaDetalhesExcecao(lExcecaoVB6)
			Dim lResultado = frmDetalhesExcecao.MostraJanela(lDetalhes)
			Select Case lResultado
				Case DetalhesExcecaoResultado.OK
					' The XML details go through supSMsgBox with vbCritical, where the "<Excecao>"
					' prefix routes them to zzzExibeExcecao.
					supSMsgBox(lDetalhes, vbCritical)
					Return False
				Case DetalhesExcecaoResultado.Depurar
					Stop
					Return True
				Case Else
					Return False
			End Select
		End If

	End Function

	''' <exclude />
	Public Overridable Function supValidaCampo(parCampo As Object) As Boolean Implements ISULIB.supValidaCampo

		Dim lFormOrigem = supActiveForm()
		Dim lControleOrigem As Control = parCampo

		' False when there is no active form or the field belongs to another form.
		If (lFormOrigem Is Nothing) OrElse (lFormOrigem IsNot lControleOrigem.FindForm) Then
			supValidaCampo = False
			Exit Function
		End If

		If glbInibeLostFocus Then
			' The hash code was recorded by supVoltaCampo for the control being left while focus
			' is forced back; until its posted cleanup runs, that control is not validated. Stored
			' as ";123;", hash 123 cannot match 1234.
			If InStr(glbCampoInibido, ";" & lControleOrigem.GetHashCode & ";") > 0 Then
				supValidaCampo = False
				Exit Function
			End If
		End If

		' supActiveControlReal gives the control that now has focus; with none, the result is
		' False.
		Dim lCampoOrigem As Control = TryCast(supActiveControlReal(lFormOrigem), Control)
		If lCampoOrigem Is Nothing Then
			supValidaCampo = False
			Exit Function
		End If

		Dim lIsGrid As Boolean = TypeOf parCampo Is SUGrid

		If Not lIsGrid Then
			' Focus has not left the field (grids excepted), so there is nothing to validate yet.
			If lCampoOrigem Is lControleOrigem Then
				supValidaCampo = False
				Exit Function
			End If
		End If

		' Applies when focus went to a button bar that does not cause validation; GetKeyState is
		' negative while a key is down, and 1, 2 and 18 are the Win32 virtual-key codes for the
		' left and right mouse buttons and Alt.
		If TypeOf lCampoOrigem Is SUButtonBar AndAlso Not DirectCast(lCampoOrigem, SUButtonBar).CausesValidation Then
			'   Proteção especifica enquanto Causes Validation do Form não altera
			'   para propagação automatica como ocorre em algumas situações
			'   (Mouse Up)
			If GetKeyState(1) < 0 OrElse GetKeyState(2) < 0 OrElse GetKeyState(18) < 0 Then
				supValidaCampo = False
				Exit Function
			End If
		End If

		' The check below applies unless focus went to a VB6SSTab that itself causes validation.
		If Not TypeOf lCampoOrigem Is VB6SSTab OrElse Not DirectCast(lCampoOrigem, VB6SSTab).CausesValidation Then
			'   Proteção especifica contra controles vazios antes do foco numa tab somente
			'   quando a mesma foi clicada com o mouse. Necessário fazer isso aqui porque
			'   devido a combinações de causes validation, o LostFocus do TextBox é disparado
			'   antes do LostFocus da VB6SSTab. Como a Tab não deveria poder ser trocada nesta
			'   situação o foco volta a ser no TextBox e a operação que o programador tentou
			'   realizar é cancelada
			If Not lIsGrid Then
				' zzzTabIndexMaior is True when the field sits at or after the new focus in tab
				' order; a blank field is then not validated. Example: leaving an empty field at
				' TabIndex 5 for TabIndex 2 gives False, moving to TabIndex 7 goes on to the final
				' check.
				If zzzTabIndexMaior(lControleOrigem, lCampoOrigem) Then
					If String.IsNullOrWhiteSpace(parCampo.Text) Then
						supValidaCampo = False
						Exit Function
					End If
				End If
			End If
		End If

		supValidaCampo = lControleOrigem.Visible AndAlso lControleOrigem.Enabled

	End Function

	''' <exclude />
	Public Overridable Function supValidacao(parCampo As Object) As Boolean Implements ISULIB.supValidacao

		Dim lForm As Object

		On Error GoTo supValidacao_Erro

		'   Se o controle esta desabilitado não deve ser executado validação
		If Not parCampo.Enabled Then
			' Exit Function here and below leaves the default result False.
			Exit Function
		End If

		'   Se o campo são está inserido num form, não é executado
		lForm = supActiveForm()
		' Only fields placed directly on the active form are validated; a field inside a container
		' has another Parent and gives False.
		If lForm IsNot parCampo.Parent Then
			supValidacao = False
			Exit Function
		End If

		'   Se o campo não é um BravoVex devem ser executadas validações de preenchimento do mesmo
		If supTypeOfBravoVex(parCampo) Then
			Throw New NotImplementedException
		ElseIf supTypeOfTextBox(parCampo) Or supTypeOfMaskEdBox(parCampo) Then
			'   Se o campo está com o conteudo vazio e não esta em edição, não executa a validação
			If Trim(parCampo.Text) = "" Then
				' A blank text or mask field is skipped when focus moved to a control earlier in
				' tab order; other controls are skipped on any such backward move whatever their
				' content.
				If supActiveControlReal(lForm).TabIndex < parCampo.TabIndex Then
					Exit Function
				End If
			End If
		ElseIf supActiveControlReal(lForm).TabIndex < parCampo.TabIndex Then
			Exit Function
		End If

		' Resume Next guards the read of panButtons, which may fail; both branches restore the
		' normal handler.
		On Error Resume Next
		'   Indireção para insertir fluxo na leitura de propriedade que retorna -1
		'   (Assume-se que se for panButtons é fora do form, então outros controles, incluindo grid, no form como um todo são válidos)
		If Not (lForm.panButtons.hWnd = GetParent(supActiveControlReal(Screen6).hWnd)) Then
			On Error GoTo supValidacao_Erro
		Else
			On Error GoTo supValidacao_Erro
			'   Desabilita validação quando está sendo requisitado foco para um botão
			If TypeOf supActiveControlReal(Screen6) Is VB6CommandButton Then
				' glbEmValidacao is True while the button's Value is set to True, which fires its
				' click; a button with CausesValidation False is clicked and the result is False,
				' any other is clicked and the result is True.
				glbEmValidacao = True
				If supActiveControlReal(Screen6).CausesValidation = False Then
					supActiveControlReal(Screen6).Value = True
					glbEmValidacao = False
					Exit Function
				End If
				supActiveControlReal(Screen6).Value = True
				glbEmValidacao = False
			End If
		End If

		supValidacao = True
		Exit Function


supValidacao_Erro:
		If supTrataErro(Err) Then Stop
		supValidacao = False

	End Function

	''' <exclude />
	Public Overridable Sub supVoltaCampo(parCampo As Object) Implements ISULIB.supVoltaCampo

		Dim lCampo As Control
		Dim lCampoOrigem As Integer
		Dim lControleAtivo As Object

		' Nothing is done for a Nothing field or while the report viewer is the active form.
		If parCampo IsNot Nothing Then
			If Not TypeOf supActiveForm() Is frmVisualizacaoRelatorio Then
				lCampo = DirectCast(parCampo, Control)
				lControleAtivo = supActiveControlReal(Screen6)
				' Tab pages holding the field are selected first so the field can receive focus.
				zzzPosicionaTab(parCampo)
				' With no focused control, focus is set at once, form first and then field.
				If lControleAtivo Is Nothing Then
					lCampo.FindForm.Focus()
					lCampo.Focus()
				ElseIf lControleAtivo IsNot lCampo Then
					' The control being left is marked by its hash code so supValidaCampo ignores
					' it while focus is pulled back; the second posted call removes the mark.
					lCampoOrigem = lControleAtivo.GetHashCode
					glbInibeLostFocus = True
					glbCampoInibido &= ";" & lCampoOrigem & ";"
					' Focus is posted so it is applied after the current focus or validation event
					' has finished.
					lCampo.FindForm.BeginInvoke(Sub()
													lCampo.Focus()
													' The Leave of the field left may come as a message posted by Focus (BravoVex under
													' Mono): the field stays inhibited until that message has run.
													lCampo.FindForm.BeginInvoke(Sub()
																					glbInibeLostFocus = False
																					' Replace removes every copy of this mark, so a
																					' control inhibited twice is released by the first
																					' cleanup.
																					glbCampoInibido = Replace(glbCampoInibido, ";" & lCampoOrigem & ";", "")
																				End Sub)
												End Sub)
				End If
			End If
		End If

	End Sub

	''' <exclude />
	<Obsolete("Utilizar o método supVoltaCampo pois o mesmo já possui tratamento para tab.")>
	Public Overridable Sub supVoltaCampoTab(parCampo As Object, parObjetoTab As Object, parIndiceTab As Short) Implements ISULIB.supVoltaCampoTab

		Dim lIndiceTab As Short = parIndiceTab
		Dim lObjetoTab As VB6SSTab = DirectCast(parObjetoTab, VB6SSTab)

		' The tab switch and refocus are posted together, so they run after the current event and
		' in that order.
		lObjetoTab.FindForm.BeginInvoke(Sub()
											lObjetoTab.Tab = lIndiceTab
											Call supVoltaCampo(parCampo)
										End Sub)

	End Sub

	''' <summary>
	''' Decides whether a field counts as filled and, when it does not, tells the user: a BravoVex
	''' shows its own requirement hint, any other control a message box.
	''' </summary>
	Private Function zzzCampoPreenchido(parCampo As Object) As Boolean

		Dim lTexto As String
		Dim lVazio As Boolean

		Try
			' Text is read late-bound, so any control with a Text property works; a failing read
			' reaches the handler and the result is False.
			lTexto = Trim(parCampo.Text)
			If lTexto = "" Then
				lVazio = True
			ElseIf zzzSomenteCaraterAlt255(lTexto) Then
				lVazio = True
			ElseIf supTypeOfBravoVex(parCampo) Then
				' For a BravoVex a numeric zero is empty only when DataType is 1; with another
				' data type "0" counts as filled.
				If parCampo.DataType = CType(1, BravoVexDataType) AndAlso VB6Methods.IsNumeric6(lTexto) AndAlso CDbl(lTexto) = 0 Then
					lVazio = True
				End If
			ElseIf VB6Methods.IsNumeric6(lTexto) AndAlso CDbl(lTexto) = 0 Then
				lVazio = True
			End If
			If lVazio Then
				If TypeOf parCampo Is BravoVex Then
					DirectCast(parCampo, BravoVex).Requires("Conteúdo obrigatório")
				Else
					supMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation, "")
				End If
			End If
			zzzCampoPreenchido = Not lVazio

		Catch oErro As Exception
			If supTrataErro(Err) Then Stop
			zzzCampoPreenchido = False

		End Try

	End Function

	''' <summary>
	''' Builds and runs a clsConsultaBancoDados lookup from globals: glbSQL, glbCampo (shown
	''' columns, "@" marking the quick-search column, "{...}" adding a text column), glbNomeColunas,
	''' glbTamanhoColunas and glbRetorno (returned columns). The chosen values end in glbItemSelect
	''' joined by "@", or Null6 when nothing is chosen.
	''' </summary>
	Private Sub zzzConsultaTabelaNova(parDados As Object)

		Dim lBanco As DAODatabase
		Dim lRetornos() As Object
		Dim lCondicao As String = ""
		Dim lCampo As String = ""
		Dim lCont As Integer
		Dim lCont2 As Integer
		Dim lColuna As ConsultaBDColuna
		Dim lIndice As Integer
		Dim lEncontrado As Boolean
		Dim lConsulta As New clsConsultaBancoDados
		Dim lNomeCampo As String = ""
		Dim lCampos As String = ""
		Dim lResto As String = ""

		Try
			lConsulta.NumeroConsultas = 1
			' Without data a database is opened on glbWorkSpace with glbConnect and no query
			' timeout, and the Finally block closes it; supplied data becomes the lookup's XML
			' recordset.
			If parDados Is Nothing Then
				lBanco = glbWorkSpace.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, glbConnect)
				lBanco.QueryTimeout = 0
				lConsulta(1) = lBanco
			Else
				lConsulta.RecordsetXml(1) = parDados
			End If
			lConsulta.TituloConsulta(1) = glbTituloConsulta
			lConsulta.MensagemSemRegistros(1) = glbMensagemConsulta
			lConsulta.CodigoConsulta = glbCodigoConsulta

			' An "@" after a field name, as in "NOME @", turns that field into a user condition:
			' it is added to Condicoes with suComoDepois and its marker is removed from glbSQL.
			If InStr(glbSQL, "@") > 0 Then
				lConsulta.ConsultaExtensa(1) = True
				' The field name is the text between the last space before " @" and " @"; for
				' "SELECT * FROM T WHERE NOME @" it is "NOME".
				lConsulta.Condicoes(1).Adiciona(Trim(Mid(glbSQL, InStrRev(glbSQL, " ", InStr(glbSQL, " @") - 1), InStr(glbSQL, " @") - InStrRev(glbSQL, " ", InStr(glbSQL, " @") - 1))), "", suAgrupamento.suNenhum, suCondicao.suComoDepois, 0, 0)
				' When the field follows AND or OR, the text from that connective up to the field
				' is cut out of glbSQL.
				If InStr(1, Replace(glbSQL, " ", ""), "AND" & lConsulta.Condicoes(1)(1).NomeCampo & "@", CompareMethod.Text) <> 0 Or InStr(1, Replace(glbSQL, " ", ""), "OR" & lConsulta.Condicoes(1)(1).NomeCampo & "@", CompareMethod.Text) <> 0 Then
					lCondicao = Mid(glbSQL, 1, InStr(1, glbSQL, lConsulta.Condicoes(1)(1).NomeCampo & " @", CompareMethod.Text) + VB6Methods.Len6(lConsulta.Condicoes(1)(1).NomeCampo) + 1)
					If InStr(1, Replace(lCondicao, " ", ""), "AND" & lConsulta.Condicoes(1)(1).NomeCampo & "@", CompareMethod.Text) <> 0 Then
						lCondicao = Mid(lCondicao, InStrRev(lCondicao, "AND", -1, CompareMethod.Text))
					Else
						lCondicao = Mid(lCondicao, InStrRev(lCondicao, "OR", -1, CompareMethod.Text))
					End If
					glbSQL = Replace(glbSQL, lCondicao, "", 1, -1, CompareMethod.Text)
				Else
					' Otherwise only "NOME @" is removed, and every "WHERE" is removed when one is
					' left dangling at the end or right before ORDER BY or GROUP BY. Example:
					' "SELECT * FROM T WHERE NOME @" becomes "SELECT * FROM T" plus trailing
					' spaces.
					glbSQL = Replace(glbSQL, lConsulta.Condicoes(1)(1).NomeCampo & " @", "")
					If UCase(Right(Trim(glbSQL), 5)) = "WHERE" Or InStr(1, Replace(glbSQL, " ", ""), "WHEREORDERBY", CompareMethod.Text) > 0 Or InStr(1, Replace(glbSQL, " ", ""), "WHEREGROUPBY", CompareMethod.Text) > 0 Then
						glbSQL = Replace(glbSQL, "WHERE", "", 1, -1, CompareMethod.Text)
					End If
				End If
			End If

			If glbSQL = "" Then
				' An empty SQL falls back to every column of glbNomeTabela.
				glbSQL = "SELECT * FROM " & glbNomeTabela
			End If
			If InStr(glbCampo, "@[") > 0 Then
				' Moves the quick-search marker inside the brackets, so "@[Nome X]" is parsed as
				' the bracketed name "@Nome X".
				glbCampo = Replace(glbCampo, "@[", "[@")
			End If
			glbCampo = Trim(glbCampo)

			' For "SELECT * FROM", "*" becomes an explicit list: glbCampo names without "@" (brace
			' entries left out), then glbRetorno names not yet listed. Example: glbCampo "CODIGO
			' @NOME" and glbRetorno "CODIGO ID" turn "SELECT * FROM T" into "SELECT CODIGO,NOME,ID
			' FROM T".
			If InStr(1, glbSQL, "SELECT * FROM", CompareMethod.Text) = 1 Then
				lCont = 0
				lResto = glbCampo
				Do
					lCont += 1
					' Entries are "{...}", "[...]" or space-separated words; the same parsing
					' repeats for each list below.
					If Left(lResto, 1) = "{" Then
						lCampo = Mid(lResto, 2, InStr(lResto, "}") - 2)
						lResto = Trim(Mid(lResto, InStr(lResto, "}") + 1))
					Else
						If Left(lResto, 1) = "[" Then
							lCampo = Mid(lResto, 2, InStr(lResto, "]") - 2)
							lResto = Trim(Mid(lResto, InStr(lResto, "]") + 1))
						ElseIf InStr(lResto, " ") > 0 Then
							lCampo = Left(lResto, InStr(lResto, " ") - 1)
							lResto = Mid(lResto, InStr(lResto, " ") + 1)
						Else
							lCampo = lResto
							lResto = ""
						End If
						lCampos = lCampos & Replace(lCampo, "@", "") & ","
					End If
				Loop While lResto <> ""

				lCont = 0
				lResto = Trim(glbRetorno)
				Do
					If Left(lResto, 1) = "[" Then
						lCampo = Mid(lResto, 2, InStr(lResto, "]") - 2)
						lResto = Trim(Mid(lResto, InStr(lResto, "]") + 1))
					ElseIf InStr(lResto, " ") > 0 Then
						lCampo = Left(lResto, InStr(lResto, " ") - 1)
						lResto = Mid(lResto, InStr(lResto, " ") + 1)
					Else
						lCampo = lResto
						lResto = ""
					End If
					If InStr(1, lCampos, lCampo & ",", CompareMethod.Text) = 0 Then
						lCampos = lCampos & lCampo & ","
					End If
				Loop While lResto <> ""
				' Only the first "*" is replaced, and the trailing comma is dropped.
				glbSQL = Replace(glbSQL, "*", Left(lCampos, VB6Methods.Len6(lCampos) - 1), 1, 1, CompareMethod.Text)
			End If

			lConsulta.SQL(1) = supConverteSQL(If(glbSQL = "", glbNomeTabela, glbSQL), 2, 2)

			' lCont is the display position: every entry, braces included, moves its column to
			' position lCont in Colunas(1).
			lCont = 0
			lResto = glbCampo
			Do
				lCont += 1
				If Left(lResto, 1) = "{" Then
					lCampo = Mid(lResto, 2, InStr(lResto, "}") - 2)
					lResto = Trim(Mid(lResto, InStr(lResto, "}") + 1))
					' A "{...}" entry adds a text column under that name instead of referring to a
					' query column.
					lConsulta.Colunas(1).Adiciona(lCampo, "", False, 0, suTipoColunaConsulta.suText, True, True, 0)
				ElseIf Left(lResto, 1) = "[" Then
					lCampo = Mid(lResto, 2, InStr(lResto, "]") - 2)
					lResto = Trim(Mid(lResto, InStr(lResto, "]") + 1))
				ElseIf InStr(lResto, " ") > 0 Then
					lCampo = Left(lResto, InStr(lResto, " ") - 1)
					lResto = Mid(lResto, InStr(lResto, " ") + 1)
				Else
					lCampo = lResto
					lResto = ""
				End If
				If InStr(lCampo, ";") > 0 Then
					' Anything from ";" onward in an entry is ignored.
					lCampo = Trim(Left(lCampo, InStr(lCampo, ";") - 1))
				End If
				lNomeCampo = Replace(lCampo, "@", "")
				' A synonym is translated to the real column name first; failing an exact name
				' match, a qualified name ending in ".name" is accepted, as "T.NOME" for "NOME".
				For Each lColuna In lConsulta.Colunas(1)
					If StrComp(lColuna.Sinonimo, lNomeCampo, CompareMethod.Text) = 0 Then
						lNomeCampo = lColuna.NomeCampo
						Exit For
					End If
				Next
				lEncontrado = False
				For lCont2 = 1 To lConsulta.Colunas(1).Total
					If StrComp(lConsulta.Colunas(1)(lCont2).NomeCampo, lNomeCampo, CompareMethod.Text) = 0 Then
						lEncontrado = True
						Exit For
					End If
				Next
				If Not lEncontrado Then
					For lCont2 = 1 To lConsulta.Colunas(1).Total
						If InStr(1, lConsulta.Colunas(1)(lCont2).NomeCampo, "." & lNomeCampo, CompareMethod.Text) > 0 Then
							lNomeCampo = lConsulta.Colunas(1)(lCont2).NomeCampo
							Exit For
						End If
					Next
				End If
				lConsulta.Colunas(1).AlteraOrdem(lConsulta.Colunas(1)(lNomeCampo).NomeCampo, CShort(lCont))
				If InStr(lCampo, "@") > 0 Then
					' The column now at position lCont becomes the start column for quick search.
					lConsulta.ColunaInicialPesquisaRapida(1) = lConsulta.Colunas(1)(lCont)
				End If
			Loop While lResto <> ""

			lCont = 0
			lResto = Trim(glbNomeColunas)
			Do
				If Left(lResto, 1) = "[" Then
					lCampo = Mid(lResto, 2, InStr(lResto, "]") - 2)
					lResto = Trim(Mid(lResto, InStr(lResto, "]") + 1))
				ElseIf InStr(lResto, " ") > 0 Then
					lCampo = Left(lResto, InStr(lResto, " ") - 1)
					lResto = Mid(lResto, InStr(lResto, " ") + 1)
				Else
					lCampo = lResto
					lResto = ""
				End If
				lCont += 1
				' Descriptions are positional: the n-th glbNomeColunas entry titles the n-th
				' column.
				lConsulta.Colunas(1)(lCont).Descricao = lCampo
			Loop While lResto <> ""

			For lCont = 1 To lConsulta.Colunas(1).Total
				If lConsulta.Colunas(1)(lCont).Descricao = "" Then
					' Columns left without a description are hidden.
					lConsulta.Colunas(1)(lCont).Visivel = False
				End If
			Next

			lCont = 0
			lResto = Trim(glbTamanhoColunas)
			Do While lResto <> ""
				If InStr(lResto, " ") > 0 Then
					lCampo = Left(lResto, InStr(lResto, " ") - 1)
					lCampo = Replace(lCampo, "@", "")
					lResto = Mid(lResto, InStr(lResto, " ") + 1)
				Else
					lCampo = lResto
					lCampo = Replace(lCampo, "@", "")
					lResto = ""
				End If
				lCont += 1
				' Widths are positional too; Val of a non-number gives 0.
				lConsulta.Colunas(1)(lCont).Tamanho = CShort(Val(lCampo))
			Loop

			lCont = 0
			lResto = Trim(glbRetorno)
			' lRetornos is filled from index 1; index 0 stays empty.
			ReDim lRetornos(0)
			Do
				If Left(lResto, 1) = "[" Then
					lCampo = Mid(lResto, 2, InStr(lResto, "]") - 2)
					lResto = Trim(Mid(lResto, InStr(lResto, "]") + 1))
				ElseIf InStr(lResto, " ") > 0 Then
					lCampo = Left(lResto, InStr(lResto, " ") - 1)
					lResto = Mid(lResto, InStr(lResto, " ") + 1)
				Else
					lCampo = lResto
					lResto = ""
				End If
				lEncontrado = False
				' lCont is reused as the search index; the same synonym, exact-name and ".name"
				' lookups as above resolve each glbRetorno entry.
				For lCont = 1 To lConsulta.Colunas(1).Total
					If StrComp(lConsulta.Colunas(1)(lCont).Sinonimo, lCampo, CompareMethod.Text) = 0 Then
						lCampo = lConsulta.Colunas(1)(lCont).NomeCampo
						lEncontrado = True
						Exit For
					End If
				Next
				If Not lEncontrado Then
					For lCont = 1 To lConsulta.Colunas(1).Total
						If StrComp(lConsulta.Colunas(1)(lCont).NomeCampo, lCampo, CompareMethod.Text) = 0 Then
							lEncontrado = True
							Exit For
						End If
					Next
				End If
				If Not lEncontrado Then
					For lCont = 1 To lConsulta.Colunas(1).Total
						If InStr(1, lConsulta.Colunas(1)(lCont).NomeCampo, "." & lCampo, CompareMethod.Text) > 0 Then
							lCampo = lConsulta.Colunas(1)(lCont).NomeCampo
							Exit For
						End If
					Next
				End If
				' Flags the column as returned and records its upper-case name so the requested
				' order can be restored after the lookup.
				lConsulta.Colunas(1)(lCampo).Retorno = True
				ReDim Preserve lRetornos(VB6ArrayMethods.UBound6(lRetornos, 1) + 1)
				lRetornos(VB6ArrayMethods.UBound6(lRetornos, 1)) = UCase(lCampo)
			Loop While lResto <> ""

			lConsulta.InvocaConsulta()
			glbItemSelect = ""
			' ValoresRetorno arrives in the order of the flagged columns; each requested name's
			' value is appended in glbRetorno order, then the original block is removed. Example:
			' flagged columns ID, NOME and glbRetorno "NOME ID" give [id, nome], then [id, nome,
			' nome, id], then [nome, id], and glbItemSelect "nome@id".
			If lConsulta.ValoresRetorno.Count > 0 Then
				For lCont = 1 To VB6ArrayMethods.UBound6(lRetornos, 1)
					lIndice = 0
					For lCont2 = 1 To lConsulta.Colunas(1).Total
						If CBool(lConsulta.Colunas(1)(lCont2).Retorno) Then
							lIndice += 1
							If UCase(lConsulta.Colunas(1)(lCont2).NomeCampo) = UCase(lRetornos(lCont)) Then
								lConsulta.ValoresRetorno.Add(lConsulta.ValoresRetorno(lIndice))
								Exit For
							End If
						End If
					Next
				Next
				For lCont = 1 To VB6ArrayMethods.UBound6(lRetornos, 1)
					' Removing item 1 once per requested return drops exactly the original values.
					lConsulta.ValoresRetorno.Remove(1)
				Next
				For lCont = 1 To lConsulta.ValoresRetorno.Count
					glbItemSelect = glbItemSelect & (If(glbItemSelect = "", "", "@") & Trim(CStr(lConsulta.ValoresRetorno(lCont))))
				Next
			End If
			If glbItemSelect = "" Then
				' Null6 signals that nothing was selected.
				glbItemSelect = VB6VariantMethods.Null6
			End If
			' Widths are cleared so the next lookup does not inherit them.
			glbTamanhoColunas = ""

		Finally
			' lBanco stays Nothing when parDados was supplied, so only a database opened here is
			' closed.
			lBanco?.Close()
		End Try

	End Sub

	''' <summary>
	''' Runs the older form-based lookup: frmConsultaTabela is loaded, prepared and shown modally,
	''' or unloaded when Prepara refuses.
	''' </summary>
	Private Shared Sub zzzConsultaTabelaVelha(parTipoConsulta As String, parSQL As String, parLarguraJanela As Single, parDados As Object)

		'   Mantém compatibilidade com chamadas com clsContainer (em desuso)
		VB6Methods.Load6(frmConsultaTabela)
		If frmConsultaTabela.Prepara(parTipoConsulta, parSQL, parLarguraJanela, parDados) Then
			DirectCast(frmConsultaTabela, VB6Form).Show(1, Nothing)
			' "#NOVACONSULTA#" in glbItemSelect means the user asked for the new lookup, so the
			' same request is repeated as NOVACONSULTA.
			If glbItemSelect = "#NOVACONSULTA#" Then
				supConsultaTabela2("NOVACONSULTA", parSQL, parLarguraJanela, parDados)
			End If
		Else
			VB6Methods.Unload6(DirectCast(frmConsultaTabela, VB6Form))
		End If

	End Sub

	''' <exclude />
	Private Shared Sub zzzExibeExcecao(parMensagem As String)

		Dim lResultado As Integer

		Try
			' Only OK also shows the text in a critical message box; Depurar stops in the
			' debugger.
			lResultado = frmDetalhesExcecao.MostraJanela(parMensagem)
			Select Case lResultado
				Case DetalhesExcecaoResultado.OK
					zzzExibeMsgBox(parMensagem, MsgBoxStyle.Critical, "")
				Case DetalhesExcecaoResultado.Depurar
					Stop
			End Select

		Catch oExcecao As Exception
			'   Assumiu OK

		End Try

	End Sub

	''' <exclude />
	Private Shared Function zzzExibeMsgBox(parMensagem As String, parEstilo As MsgBoxStyle, parTitulo As String) As MsgBoxResult

		Dim lResultado As MsgBoxResult

		'   Remove espaço que podem existir entre o texto e o fim da mensagem
		parMensagem = Trim(parMensagem)
		' Drops an automatic prefix of "M", four characters and " - ": "M0123 - Texto" becomes
		' "Texto".
		If Left(parMensagem, 1) = "M" AndAlso Mid(parMensagem, 6, 3) = " - " Then
			'   Suprime indicação automática de exitência de mensagem que acrescenta automaticamente rotina e número
			parMensagem = Mid(parMensagem, 9)
		End If
		'   Exclamação é redundante pois recurso de mensagem serve para notificar
		If Right(parMensagem, 1) = "!" Then parMensagem = Left(parMensagem, Len(parMensagem) - 1) & "."
		' An empty title is chosen from the style, testing Information, then Exclamation, then
		' Critical.
		If String.IsNullOrEmpty(parTitulo) Then
			If supFlagAtiva(parEstilo, MsgBoxStyle.Information) Then
				parTitulo = "Mensagem informativa"
			ElseIf supFlagAtiva(parEstilo, MsgBoxStyle.Exclamation) Then
				parTitulo = "Mensagem de advertência"
			ElseIf supFlagAtiva(parEstilo, MsgBoxStyle.Critical) Then
				parTitulo = "Mensagem de erro"
			Else
				parTitulo = "Mensagem"
			End If
		End If
		Try
			' glbMsgBoxAtivo is True only while the box is open; Finally clears it even if MsgBox6
			' throws.
			glbMsgBoxAtivo = True
			lResultado = VB6Methods.MsgBox6(parMensagem, parEstilo, parTitulo)

		Finally
			glbMsgBoxAtivo = False
		End Try

		Return lResultado

	End Function

	''' <exclude />
	Private Shared Function zzzMontaDetalhesExcecao(parErr As ErrObject) As String

		Dim lMensagem As String
		Dim lNumero As Integer
		Dim lPilha As String
		Dim lDocumento As XmlDocument
		Dim lOrigem As String

		'   Captura dados da desxceção
		lMensagem = parErr.Description
		lNumero = parErr.Number
		'   Monta dados relavantes
		lPilha = parErr.GetException()?.ToString
		lOrigem = parErr.Source
		' The exception text, when present, is separated by "---" from the stack text returned by
		' supPilhaExecucao.
		If lPilha <> "" Then lPilha &= vbNewLine & "---" & vbNewLine
		lPilha &= supPilhaExecucao(2, 10)
		'   Monta Xml
		lDocumento = New XmlDocument
		' The root element "<Excecao>" is what supSMsgBox tests to recognise this XML.
		lDocumento.TryLoadXml("<Excecao><Numero/><Origem/><Traducao/><Descricao/><Rotina/></Excecao>")
		lDocumento.SelectSingleNode("/Excecao/Numero").InnerText = lNumero
		lDocumento.SelectSingleNode("/Excecao/Origem").InnerText = lOrigem
		lDocumento.SelectSingleNode("/Excecao/Descricao").InnerText = lMensagem
		' Traducao holds the text supDescricaoErro gives for the error number.
		lDocumento.SelectSingleNode("/Excecao/Traducao").InnerText = supDescricaoErro(lNumero)
		lDocumento.SelectSingleNode("/Excecao/Rotina").InnerText = lPilha

		' OuterXml begins with "<Excecao>" because the document has no XML declaration.
		Return lDocumento.OuterXml

	End Function

	''' <exclude />
	Private Shared Sub zzzPosicionaTab(parCampo As Control)

		'   Somente se não está num form
		Dim lPai = parCampo.Parent
		' Recursion climbs parents until a Form or a parentless control; each TabPage on the way
		' is selected in its TabControl, so nested tabs all open down to the field.
		If lPai IsNot Nothing AndAlso Not TypeOf lPai Is Form Then
			Dim lTabPage = TryCast(lPai, TabPage)
			If lTabPage IsNot Nothing Then
				Dim lTabControl = TryCast(lTabPage.Parent, TabControl)
				If lTabControl IsNot Nothing Then
					lTabControl.SelectedTab = lTabPage
				End If
			End If
			zzzPosicionaTab(lPai)
		End If

	End Sub

	''' <exclude />
	Private Shared Function zzzSomenteCaraterAlt255(parTexto As String)

		Dim lCont As Integer

		For lCont = 1 To VB6Methods.Len6(parTexto)
			' Any character other than 160 means real content; an empty string gives True because
			' the loop never runs.
			If Mid(parTexto, lCont, 1) <> ChrW(160) Then
				Return False
			End If
		Next

		Return True

	End Function

	''' <exclude />
	Private Shared Function zzzTabIndexMaior(parCampo As Control, parCampoAtivo As Control) As Boolean

		Dim lFormOrigem As Form = parCampo.FindForm
		Dim lControleAComparar = parCampoAtivo

		'   Retira a questão de containers para a comparação ser mais fácil
		If parCampo.Parent IsNot parCampoAtivo.Parent Then
			' Raises both controls to ancestors sharing one parent before comparing TabIndex: the
			' active side climbs until it reaches the form, then restarts while the field side
			' climbs one level. Example: field in panel P (TabIndex 3), active control on the form
			' at TabIndex 2: P stands for the field and 3 >= 2 gives True.
			Do Until parCampo.Parent Is lControleAComparar.Parent
				If lControleAComparar.Parent Is lFormOrigem Then
					lControleAComparar = parCampoAtivo
					parCampo = parCampo.Parent
				Else
					lControleAComparar = lControleAComparar.Parent
				End If
			Loop
			parCampoAtivo = lControleAComparar
		End If
		'   Faz a comparação
		Return parCampo.TabIndex >= parCampoAtivo.TabIndex

	End Function

#End Region

End Class
