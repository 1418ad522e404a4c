' Prepares a text export named PCAR plus a four-digit sequence from the rows currently in
' OcorrenciaCertidao. subLimpaForm checks whether any rows exist, enables or disables the Exporta
' button and the path field to match, and fills in a default file name. Pressing Exporta or Grava
' runs sbbButtonBar_Grava, which checks write permission and authorization before passing the
' chosen path to funAtualizacaoPCAR. On an unhandled error, every handler clears the form.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support
Friend Class frmGeraMovArrecadacao
	Inherits PrilaLio.SUForm
	
	Dim locPath As String
	''' <summary>
	''' Sequence number from funProximaSequencia that is put into the proposed file name; it is
	''' refreshed each time the form is cleared or the browse button is used.
	''' </summary>
	Dim locSequencia As Short
	
	Public Sub subLimpaForm()
		On Error GoTo Trata_Erro
		
		glbSQL = "SELECT * FROM OcorrenciaCertidao"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
			If glbSnapShot.EOF Then
				supSMsgBox("Não há nenhuma ocorrência disponível para geração do arquivo!", 48)
				sbbButtonBar.ButtonEnabled("Exporta") = False
				mskCaminhoArqGeracao.Enabled = False
			Else
				supSMsgBox("Há " & glbSnapShot.RecordCount & " ocorrências disponíveis para geração do arquivo!", 48)
				sbbButtonBar.ButtonEnabled("Exporta") = True
				mskCaminhoArqGeracao.Enabled = True
			End If
			glbSnapShot.Close()
			
			' Both places that call funProximaSequencia copy glbDataBaseODBC into this global
			' first.
			glbDataBaseODBC_xxJALBENIA = glbDataBaseODBC
			
			locSequencia = funProximaSequencia()
			
			' The Right test stops a doubled backslash, e.g. path C:\App with sequence 7 gives
			' C:\App\PCAR0007.txt, and path C:\ gives C:\PCAR0007.txt.
			mskCaminhoArqGeracao.Text = App6.Path & If(Microsoft.VisualBasic.Right(App6.Path, 1) = "\", "", "\") & "PCAR" & Format6(locSequencia, "0000", 0, 0) & ".txt"
			
			' This keeps the Exporta state set from the EOF test above and also requires
			' supPermiteGravacao.
			sbbButtonBar.ButtonEnabled("Exporta") = mskCaminhoArqGeracao.Enabled AndAlso supPermiteGravacao(Me, False, False)
			
		Else
			Exit Sub
		End If
		
		Exit Sub
		
Trata_Erro: 
		' Result 1 retries the failing statement; result 2 clears the form and restores the
		' pointer; any other value just ends the sub.
		Select Case supVerificaErro(Err)
			Case 1 'Tratado
				Resume 
			Case 2 'Não tratado
				supLimpaForm(Me)
				Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
				Exit Sub
		End Select
	End Sub
	
	Private Sub mskCaminhoArqGeracao_Leave() Handles mskCaminhoArqGeracao.Leave
		If supValidaCampo(Me.mskCaminhoArqGeracao) Then
			supCampoPreenchido(Me.mskCaminhoArqGeracao)
		End If
	End Sub
	
	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
		Try
			Select Case parEvento
				Case "Exporta"
					sbbButtonBar_Grava()
			End Select
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub
	
	Public Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		On Error GoTo Trata_Erro
		
		If Not supPermiteGravacao(Me, False, True) Then
			Exit Sub
		End If
		
		If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
			Exit Sub
		End If
		
		If funAtualizacaoPCAR(mskCaminhoArqGeracao.Text) = vbFalse Then
			Exit Sub
		End If
		
		Exit Sub
		
Trata_Erro: 
		Select Case supVerificaErro(Err)
			Case 1 'Tratado
				Resume 
			Case 2 'Não tratado
				supLimpaForm(Me)
				Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
				Exit Sub
		End Select
	End Sub
	
	Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		Call subLimpaForm()
		
	End Sub
	
	Public Sub Form_Load()
		On Error GoTo Trata_Erro
		Call subPoeHelpContexIdObjetos(Me)
		Call supAtribuiPermissaoBotoes(Me)
		Call supTornaLabelTransparente(Me)
		
		Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
		Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)
		
		' This runs before the glbRetornoAR check, so its count message is shown even when the
		' form is then unloaded.
		Call subLimpaForm()
		
		If Not glbRetornoAR Then
			Call subExibeMensagemSemRetornoAR()
			Unload6(Me)
			Exit Sub
		End If
		
		Exit Sub
		
Trata_Erro: 
		Select Case supVerificaErro(Err)
			Case 1 'Tratado
				Resume 
			Case 2 'Não tratado
				supLimpaForm(Me)
				Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
				Exit Sub
		End Select
	End Sub
	
	
	Private Sub Form_Unload(ByRef Cancel As Short)
		
		
	End Sub
	
	Private Sub mskCaminhoArqGeracao_ClickButton() Handles mskCaminhoArqGeracao.ButtonClick
		glbDataBaseODBC_xxJALBENIA = glbDataBaseODBC
		
		locSequencia = funProximaSequencia()
		
		' Unlike subLimpaForm, this always inserts a backslash after App6.Path.
		cmdialog.FileName = App6.Path & "\PCAR" & Format6(locSequencia, "0000", 0, 0) & ".txt"
		' Only PCAR*.txt files are listed in the save dialog.
		cmdialog.Filter = "Arquivo texto (*.txt)|PCAR*.txt|"
		cmdialog.ShowSave()
		
		mskCaminhoArqGeracao.Text = Trim(cmdialog.FileName)
		
		supVoltaCampo(mskCaminhoArqGeracao)
	End Sub
	
	Private Sub mskCaminhoArqGeracao_Enter() Handles mskCaminhoArqGeracao.Enter
		' An empty path field starts from the application folder when it gains focus.
		If Trim(mskCaminhoArqGeracao.Text) = "" Then
			mskCaminhoArqGeracao.Text = App6.Path
		End If
	End Sub
	
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		MyBase.ObjectIsInitializing = False
	End Sub
End Class
