' Edits a FundamentoLegalAcrescimo record that is keyed by a date and holds three text fields. The
' date can be typed or picked from a table lookup. Leaving the date field loads any stored record
' through ControllerFLAcresimo, locks the date and enables Grava. Grava checks permission and
' authorization, sends the date and the three texts to the controller, reports the result and
' clears the form. Limpa_Form resets the fields, disables the buttons and unlocks the date, so a
' new date must be entered before Grava is enabled again.
Option Strict Off
Option Explicit On

Imports LannoLia.modTALMERIA

Friend Class frmFundamentoLegalAcrescimo
    Inherits PrilaLio.SUForm
    
    ''' <summary>
    ''' Runs the table lookup and then reads glbItemSelect. A non-empty value goes into the date
    ''' field, which is locked before a Tab is sent to move on. A null or empty value only returns
    ''' focus and resets the pointer.
    ''' </summary>
    Private Sub mskdtLancamento_ClickButton() Handles mskdtLancamento.ButtonClick
        Try
            modPCPROJET.funConsultaTabela("FundamentoLegalAcrescimo")
            If Not String.IsNullOrEmpty(CType(glbItemSelect, String)) Then
                mskdtLancamento.Text = CType(glbItemSelect, String)
                supVoltaCampo(mskdtLancamento)
                mskdtLancamento.Enabled = False
                SendKeys("{TAB}", False)
            Else
                supVoltaCampo(mskdtLancamento)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
	
    ''' <summary>
    ''' Queries only when the date passes validation and is filled in. CType turns the text into a
    ''' Date, so text that cannot be parsed raises and ends in the error message.
    ''' </summary>
    Private Sub mskdtLancamento_Leave() Handles mskdtLancamento.Leave
        Dim objControle As New ControllerFLAcresimo
        Dim objBll As FundamentoLegalAcrescimoBLL = Nothing

        Try
            If supValidaCampo(mskdtLancamento) Then
                If supCampoPreenchido(mskdtLancamento) Then
                    'busca dados 
                    If objControle.funGetFundamentoLegal(CType(mskdtLancamento.Text, Date), objBll) Then
                        ' When the controller succeeds but returns no object, the three fields
                        ' keep what they hold. The date is still locked and Grava is still
                        ' enabled, so new values can be entered for that date.
                        If Not objBll Is Nothing Then
                            mskdsFatoGeradorCorrecao.Text = objBll.FatoGeradorCorrecao
                            mskdsFatoGeradorMulta.Text = objBll.FatoGeradorMulta
                            mskdsFatoGeradorJuros.Text = objBll.FatoGeradorJuros


                        End If
                        ' The lock ties the later save to the date just queried; only Limpa_Form
                        ' unlocks it.
                        mskdtLancamento.Enabled = False
                        sbbButtonBar.ButtonEnabled("Grava") = True
                    End If
                End If
            End If

            objControle = Nothing
            objBll = Nothing

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
	
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
		 
	End Sub
	
	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		On Error GoTo GravaErr
		
		Dim objControle As New ControllerFLAcresimo
		
		' This check runs before the hourglass is set, so exiting here leaves the pointer
		' unchanged.
		If supPermiteGravacao(Me, False, True) = False Then
			Exit Sub
		End If
		
		' --Coloca ampulheta
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		If supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) = False Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		
		' The form is cleared after both success and failure, so the user must re-enter the date
		' either way.
		If objControle.funGrava(CType(mskdtLancamento.Text, Date), mskdsFatoGeradorCorrecao.Text, mskdsFatoGeradorMulta.Text, mskdsFatoGeradorJuros.Text) Then
			supSMsgBox("Fundamento Legal gravado com sucesso.", vbInformation)
		Else
			supSMsgBox("Ocorreu erro ao gravar o processo.", vbCritical)
		End If
		objControle = Nothing
		
		supLimpaForm(Me)
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Exit Sub
		
GravaErr: 
		' Code 1 resumes at the failing statement and retries it. Code 2 clears the form and
		' exits. Any other value falls through to the end of the handler.
		Select Case supVerificaErro(Err)
			Case 1
				Resume
				
			Case 2
				supLimpaForm(Me)
				VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
				Exit Sub
				
		End Select
		
	End Sub
	
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		On Error GoTo LimpaErr
		
		Call Limpa_Form()
		supVoltaCampo(mskdtLancamento)
		Exit Sub
		
LimpaErr: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume
				
			Case 2
				supLimpaForm(Me)
				Exit Sub
				
		End Select
	End Sub
	
	Private Sub Form_Load()
		On Error GoTo LoadErr
		
		Call modPCPROJET.subPoeHelpContexIdObjetos(Me)
		Call supTornaLabelTransparente(Me)
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		supAtribuiPermissaoBotoes(Me)
		' Centers the form in the main window's client area. For example, a parent 6000 high and a
		' form 2000 high give Top = 3000 - 1000 = 2000.
		Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
		Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - Me.Width / 2
		
		Call Limpa_Form()
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Exit Sub
		
LoadErr: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume
				
			Case 2
				supLimpaForm(Me)
				Exit Sub
				
		End Select
	End Sub
	
	Private Sub Limpa_Form()
		On Error GoTo LimpaErr
		
		mskdtLancamento.Text = ""
		mskdsFatoGeradorCorrecao.Text = ""
		mskdsFatoGeradorMulta.Text = ""
        mskdsFatoGeradorJuros.Text = ""
		
		' Both buttons stay off until a date lookup succeeds.
		sbbButtonBar.ButtonEnabled("Grava") = False
		sbbButtonBar.ButtonEnabled("Exclui") = False
		
		mskdtLancamento.Enabled = True
		Exit Sub
		
LimpaErr: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume
				
			Case 2
				supLimpaForm(Me)
				Exit Sub
				
		End Select
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		MyBase.ObjectIsInitializing = False
	End Sub
End Class
