' Backs a customization form whose code-entry fields (area, action type, subject, person) must be
' filled in order, with each field's Leave handler checking the fields before it and clearing the
' ones after it. Two grids read their cells on demand from locCodigoProcesso and
' locCustomizacaoFormulario. For the form grid, the lookup button and cell validation write into
' the array, and row insert and delete resize it so the row count is always UBound of the array.
' Lookups go through funConsultaTabela and the shared glbItemSelect, which is seeded before the
' call and read afterwards. Every handler with an error label uses the same pattern: when
' supVerificaErro returns 1, Resume retries the failing statement, and when it returns 2,
' zzzLimpaForm resets the form.
Imports Torravo.PC.Controlador
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmCustomizacao
	Inherits PrilaLio.SUForm
	
    'Exigido pelo Windows Form Designer

    Public WithEvents chkCertImportadas As PrilaLio.SUCheckBox
	
	Private Sub mskcdPessoa_Leave() Handles mskcdPessoa.Leave
		On Error GoTo TrataErro
		
		' Nothing is looked up when the field fails its own validation.
		If Not supValidaCampo(mskcdPessoa) Then
			Exit Sub
		End If

		' An empty or zero person code is only an error when one of the other code fields holds a
		' value; when all are empty the field stays blank with no lookup.
		If Val(mskcdPessoa.Text) = 0 Then
            If Val(mskcdAssunto.Text) > 0 Or Val(mskcdArea.Text) > 0 Or Val(mskcdTipoacao.Text) > 0 Then
                If Not supCampoPreenchido(mskcdPessoa) Then
                    Exit Sub
                End If

            Else
                Exit Sub
			End If
		Else
			
			' With a person given, area, action type and subject are checked in that order, and
			' the first empty one clears itself and every field after it, so a person is never
			' kept without its parent codes.
			If Not supValidaCampo(mskcdArea) Then
				Exit Sub
			End If
			
			If Not supCampoPreenchido(mskcdArea) Then
				mskcdTipoacao.Clear()
				mskcdAssunto.Clear()
				mskcdPessoa.Clear()
				Exit Sub
			End If
			
			If Not supValidaCampo(mskcdTipoacao) Then
				Exit Sub
			End If
			
			If Not supCampoPreenchido(mskcdTipoacao) Then
				mskcdAssunto.Clear()
				mskcdPessoa.Clear()
				Exit Sub
			End If
			
			If Not supValidaCampo(mskcdAssunto) Then
				Exit Sub
			End If
			
			If Not supCampoPreenchido(mskcdAssunto) Then
				mskcdPessoa.Clear()
				Exit Sub
			End If
		End If
		
		' More than 7 characters is read as a CPF/CNPJ rather than a person code. For example,
		' "12345678901" is looked up by document, while "1234" goes straight to ProcuraPessoa.
		If Len(mskcdPessoa.Text) > 7 Then
			Dim rs As DAORecordset
			Dim cdPessoaConsulta As Decimal

			' Only text that parses as an integer under the invariant culture is placed into the
			' SQL string; anything else jumps to the error label.
			If Not Decimal.TryParse(mskcdPessoa.Text, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, cdPessoaConsulta) Then
				GoTo TrataErro
			End If

			glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & cdPessoaConsulta.ToString(Globalization.CultureInfo.InvariantCulture)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rs) Then
				GoTo TrataErro
			End If
			
			If Not rs.EOF Then
				' With several people sharing the document, the lookup opens seeded with the typed
				' document, and the field keeps the typed text if the user cancels.
				If rs.RecordCount > 1 Then
					rs.Close()
					glbItemSelect = mskcdPessoa.Text
					
					Call funConsultaTabela("Pessoa_CPFCNPJ")
					
					If Not String.IsNullOrEmpty(glbItemSelect) Then
						mskcdPessoa.Text = glbItemSelect
					End If
				Else
					' A single match replaces the typed document with that person's cdPessoa, so
					' the description lookup below runs on the code.
					mskcdPessoa.Text = rs("cdPessoa").Value
					rs.Close()
				End If
			Else
				rs.Close()
                supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdPessoa)
				Exit Sub
			End If
		End If
		
		' An empty description means the code has no person, and focus is sent back to the field.
		mskcdPessoa.Description = Trim(ProcuraPessoa(mskcdPessoa.Text))
		
		If mskcdPessoa.Description = "" Then
            supSMsgBox("Pessoa não cadastrada!", vbExclamation + vbOKOnly)
			supVoltaCampo(mskcdPessoa)
		End If
		
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub
	
    Private Sub mskCdTipoAcao_ClickButton() Handles mskcdTipoacao.ButtonClick

        On Error GoTo TrataErro

        ' Action types depend on the area, so the lookup is refused until an area is filled; the
        ' area code is passed to the lookup through glbItemSelect.
        If Not supCampoPreenchido(mskcdArea) Then
            Exit Sub

        End If

        glbItemSelect = mskcdArea.Text

        Call funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdTipoacao.Text = glbItemSelect
            ' Tab moves focus out of the field so that its Leave handler validates the chosen
            ' code.
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskcdTipoacao.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdTipoacao) Then
            Exit Sub
        End If

        ' A nonzero action type needs a valid, filled area, or the code is erased. A zero one is
        ' only required when an area is set. With both empty the handler returns without a lookup.
        If Val(mskcdTipoacao.Text) > 0 Then
            If Not supValidaCampo(mskcdArea) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdArea) Then
                mskcdTipoacao.Text = ""
                Exit Sub
            End If

        ElseIf Val(mskcdArea.Text) > 0 Then
            If Not supCampoPreenchido(mskcdTipoacao) Then
                Exit Sub
            End If

        Else
            Exit Sub

        End If

        ' The description is looked up by the area and action type pair, so the same action code
        ' can resolve differently under another area.
        mskcdTipoacao.Description = Trim(ProcuraTipoAcao(mskcdArea.Text, mskcdTipoacao.Text))
        If mskcdTipoacao.Description = "" Then
            supSMsgBox("Tipo da Ação não cadastrado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdTipoacao)

        End If

        Exit Sub
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select

    End Sub

	Private Sub tabCustomizacao_Click(ByRef PreviousTab As Short) Handles tabCustomizacao.Click
		
		Try
			' Each page puts focus on its first control. Page 3 loads the process codes first, and
			' page 2 only acts when the TJERJ sub-tabs are enabled, resetting them to their first
			' page.
			Select Case tabCustomizacao.Tab
				Case 0
					supVoltaCampo(mskcdProxProcesso)
				Case 1
					supVoltaCampo(mskcdArea)
				Case 2
					If tabDetalhesTJERJ.Enabled Then
						tabDetalhesTJERJ.Tab = 0
						supVoltaCampo(mskCCTJERJ)
					End If
				Case 3
					Call CarregaCodigoProcesso()
				Case 6
					supVoltaCampo(chkCertImportadas)
				Case 4
					supVoltaCampo(chkSAJIntegra)
			End Select
		Catch e As Exception
			' Errors are reported to the user and not rethrown, so switching tabs never stops on a
			' failed focus or load.
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
		
	End Sub
	
	Private Sub tabDetalhesTJERJ_Click(ByRef PreviousTab As Short) Handles tabDetalhesTJERJ.Click
		
		Select Case tabDetalhesTJERJ.Tab
			Case 0
				supVoltaCampo(mskCCTJERJ)
			Case 1
				supVoltaCampo(mskcdCAARJ)
			Case 2
				supVoltaCampo(optTpEnvio.Item(0))
		End Select
		
	End Sub
	
	Private Sub tabDetalhesTJERJ_Enter() Handles tabDetalhesTJERJ.Enter
		' Entering the sub-tab control switches the outer tab to page 2, the page
		' tabCustomizacao_Click ties to it.
		tabCustomizacao.Tab = 2
	End Sub
	
	Private Sub trgCodigoProcessoSP_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCodigoProcessoSP.Fetch
		
		On Error GoTo TrataErro
		
		' Row indexes the array directly, and any column other than 1 or 2 leaves Value unchanged.
		Select Case col
			Case 1
                Value = Trim(CStr(locCodigoProcesso(Row).dtAnoExercicio))
            Case 2
				Value = Trim(locCodigoProcesso(Row).cdProcessoSP)
		End Select
		Exit Sub
		
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub
	
    Private Sub trgFormulario_ClickButton() Handles trgFormulario.ButtonClick

        Dim SL As Short

        On Error GoTo TrataErro1

        ' The first lookup in column 1 is started with "Processo" in glbItemSelect.
        glbItemSelect = "Processo"

        Do
            Select Case trgFormulario.ColumnIndex
                Case 1
                    Call funConsultaTabela("Tipo Documento Formatado")
                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        ' After a type is chosen, the description and code come from successive
                        ' supRetiraRetorno calls. The form fields are blanked because a form
                        ' chosen earlier may belong to another type.
                        locCustomizacaoFormulario(trgFormulario.RowIndex).dsTipoDocumento = supRetiraRetorno()
                        locCustomizacaoFormulario(trgFormulario.RowIndex).cdTipoDocto = supRetiraRetorno()
                        locCustomizacaoFormulario(trgFormulario.RowIndex).dsDocumento = ""
                        locCustomizacaoFormulario(trgFormulario.RowIndex).nrDocto = ""
                        locCustomizacaoFormulario(trgFormulario.RowIndex).nrSequencia = ""

                        If SL = 9999 Then
                            SL = 0
                            GoTo AtualizaLinha
                        End If

                        ' Moving to column 2 and calling this handler again chains straight into
                        ' the form lookup for the new type.
                        trgFormulario.ColumnIndex = 2

                        glbItemSelect = VB6VariantMethods.Null6
                        VB6Methods.DoEvents6()

                        Call trgFormulario_ClickButton()
                        GoTo AtualizaLinha
                    Else
                        GoTo AtualizaLinha
                    End If

                Case 2

                    ' A form can only be picked once the row has a document type, and focus is
                    ' sent back to column 1.
                    If locCustomizacaoFormulario(trgFormulario.RowIndex).cdTipoDocto = "" Then

                        supSMsgBox("Tipo de Formulário Não Preenchido!", vbExclamation + vbOKOnly)

                        trgFormulario.ColumnIndex = 1
                        Exit Sub

                    End If

                    ' glbCdTipoDoctoConsulta limits the form lookup to the row's document type.
                    glbCdTipoDoctoConsulta = Val(locCustomizacaoFormulario(trgFormulario.RowIndex).cdTipoDocto)

                    Call funConsultaTabela("Documento Formatado")

                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        locCustomizacaoFormulario(trgFormulario.RowIndex).dsDocumento = supRetiraRetorno()
                        locCustomizacaoFormulario(trgFormulario.RowIndex).nrDocto = supRetiraRetorno()
                        locCustomizacaoFormulario(trgFormulario.RowIndex).nrSequencia = supRetiraRetorno()

                        ' A form matching another row on type, document number and sequence is
                        ' cleared and marked with SL = 9999, and the loop reopens the lookup on
                        ' the same row until a distinct form is chosen or the lookup is cancelled.
                        For SL = 1 To trgFormulario.Rows
                            If SL <> trgFormulario.RowIndex Then
                                If locCustomizacaoFormulario(SL).cdTipoDocto = _
                                   locCustomizacaoFormulario(trgFormulario.RowIndex).cdTipoDocto And _
                                   locCustomizacaoFormulario(SL).nrDocto = _
                                   locCustomizacaoFormulario(trgFormulario.RowIndex).nrDocto And _
                                   locCustomizacaoFormulario(SL).nrSequencia = _
                                   locCustomizacaoFormulario(trgFormulario.RowIndex).nrSequencia Then

                                    supSMsgBox("Formulário já Selecionado!", vbExclamation + vbOKOnly)

                                    locCustomizacaoFormulario(trgFormulario.RowIndex).dsDocumento = ""
                                    locCustomizacaoFormulario(trgFormulario.RowIndex).nrDocto = ""
                                    locCustomizacaoFormulario(trgFormulario.RowIndex).nrSequencia = ""
                                    SL = 9999

                                    Exit For

                                End If
                            End If
                        Next

                        If SL = 9999 Then
                            SL = 0
                            trgFormulario.RefreshRow = trgFormulario.RowIndex
                        Else
                            Exit Do
                        End If

                    Else
                        ' A cancelled form lookup ends at TrataErro, which blanks the row's type
                        ' description and sends Shift+Tab back toward column 1.
                        GoTo TrataErro

                    End If

                Case Else
                    GoTo AtualizaLinha

            End Select
        Loop

        Call SendKeys("{Tab}", False)
        glbItemSelect = VB6VariantMethods.Null6
        GoTo AtualizaLinha
TrataErro:
        locCustomizacaoFormulario(trgFormulario.RowIndex).dsTipoDocumento = ""
        Call SendKeys("+{Tab}", False)
AtualizaLinha:
        trgFormulario.RefreshRow = trgFormulario.RowIndex
        Exit Sub
TrataErro1:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select
    End Sub
	
	Private Sub trgFormulario_ExcluirLinha(ByVal Row As Integer) Handles trgFormulario.RowDelete
		
		Call ExclusaoFormulario()
		
	End Sub
	
	Private Sub ExclusaoFormulario()
		
		Dim Sl As Short
		
		On Error GoTo TrataErro
		
		' Rows are 1-based, so RowIndex 0 means no row is selected and nothing is deleted.
		If trgFormulario.RowIndex > 0 Then
			' Later entries shift down one slot before the last slot is dropped. For example,
			' deleting row 2 of 4 copies 3 into 2 and 4 into 3, then shrinks UBound to 3.
			For Sl = (trgFormulario.RowIndex + 1) To trgFormulario.Rows
				locCustomizacaoFormulario(Sl - 1).cdTipoDocto = locCustomizacaoFormulario(Sl).cdTipoDocto
				locCustomizacaoFormulario(Sl - 1).nrDocto = locCustomizacaoFormulario(Sl).nrDocto
				locCustomizacaoFormulario(Sl - 1).nrSequencia = locCustomizacaoFormulario(Sl).nrSequencia
				locCustomizacaoFormulario(Sl - 1).nrVias = locCustomizacaoFormulario(Sl).nrVias
				locCustomizacaoFormulario(Sl - 1).idOndeImprime = locCustomizacaoFormulario(Sl).idOndeImprime
				locCustomizacaoFormulario(Sl - 1).dsTipoDocumento = locCustomizacaoFormulario(Sl).dsTipoDocumento
				locCustomizacaoFormulario(Sl - 1).dsDocumento = locCustomizacaoFormulario(Sl).dsDocumento
			Next Sl
			ReDim Preserve locCustomizacaoFormulario(UBound(locCustomizacaoFormulario) - 1)
			' When the last row is removed, an empty row is added back so the grid always keeps
			' one row to edit.
			If UBound(locCustomizacaoFormulario) = 0 Then
				Call InclusaoFormulario()
			Else
				trgFormulario.Rows = UBound(locCustomizacaoFormulario)
			End If
		End If
		
		Exit Sub
		
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub

	Private Sub trgFormulario_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgFormulario.Fetch

		On Error GoTo TrataErro

		Select Case col
			Case 1
                Value = Trim(locCustomizacaoFormulario(Row).dsTipoDocumento)
            Case 2
                Value = Trim(locCustomizacaoFormulario(Row).dsDocumento)
            Case 3
                ' Vias are stored with the leading space Str adds, so Trim makes " 5" display as
                ' "5".
                Value = Trim(locCustomizacaoFormulario(Row).nrVias)
            Case 4
                Value = Trim(locCustomizacaoFormulario(Row).idOndeImprime)
        End Select
		Exit Sub

TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub
	
	Private Sub trgFormulario_Enter() Handles trgFormulario.Enter
		tabCustomizacao.Tab = 1
	End Sub
	
	Private Sub trgFormulario_InserirLinha(ByVal Row As Integer) Handles trgFormulario.RowInsert
		Call InclusaoFormulario()
	End Sub
	
	Private Sub InclusaoFormulario()
		On Error GoTo TrataErro
		
		' Slot 0 is never shown, so growing UBound by one adds exactly one visible row: UBound 3
		' gives rows 1 to 3.
		ReDim Preserve locCustomizacaoFormulario(UBound(locCustomizacaoFormulario) + 1)
		trgFormulario.Rows = UBound(locCustomizacaoFormulario)
		Exit Sub
TrataErro: 
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub
	
	Private Sub trgFormulario_keyPress(ByRef KeyAscii As Short) Handles trgFormulario.KeyPress
		' Only columns 3 (vias) and 4 (where to print) take typed keys; columns 1 and 2 are filled
		' through the lookup button.
		If trgFormulario.ColumnIndex <> 3 And trgFormulario.ColumnIndex <> 4 Then
			KeyAscii = 0
		End If
	End Sub
	
	Private Sub trgFormulario_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgFormulario.CellValidate
		
		On Error GoTo TrataErro
		
		If Not supValidaCampo(trgFormulario) Then
			Exit Sub
		End If
		
		Select Case col
			Case 3
				' A blank vias cell stores nothing. A value of zero, a negative value or
				' non-numeric text such as "abc" (Val gives 0) is rejected, and the cell edit is
				' cancelled with the cursor at its start.
				If Value <> "" Then
					If Val(Value) > 0 Then
						locCustomizacaoFormulario(Row).nrVias = Str(Val(Value))
					Else
						supSMsgBox("Número de Vias Invalido!", 48)
						Call SendKeys("{HOME}", False)
						Cancel = True
					End If
				End If
			Case 4
				If Value = "" Then
					locCustomizacaoFormulario(Row).idOndeImprime = "na Impressora"
				End If
				' Only the exact text "em Vídeo" prints to screen; any other entry, including
				' blank, is stored as "na Impressora".
				If Value = "em Vídeo" Then
					locCustomizacaoFormulario(Row).idOndeImprime = "em Vídeo"
				Else
					locCustomizacaoFormulario(Row).idOndeImprime = "na Impressora"
				End If
		End Select
		
		Exit Sub
		
TrataErro: 
		
		
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err)
			Case 1
				Resume 
			Case 2
				zzzLimpaForm()
		End Select
	End Sub

    Private Sub subPreencheComboLocalCertificado(ByVal parCombo As VBLibrary.VB6ComboBox)

        ' These items match the member names of the .NET StoreLocation enumeration for X.509
        ' certificate stores.
        parCombo.AddItem("CurrentUser")
        parCombo.AddItem("LocalMachine")

    End Sub

    Private Sub subPreencheComboNomeLocalCertificado(ByVal parCombo As VBLibrary.VB6ComboBox)

        ' These eight items match the member names of the .NET StoreName enumeration, in
        ' alphabetical order.
        parCombo.AddItem("AddressBook")
        parCombo.AddItem("AuthRoot")
        parCombo.AddItem("CertificateAuthority")
        parCombo.AddItem("Disallowed")
        parCombo.AddItem("My")
        parCombo.AddItem("Root")
        parCombo.AddItem("TrustedPeople")
        parCombo.AddItem("TrustedPublisher")

    End Sub

    Private Sub txtServidorIntegracaoAR_Leave(sender As Object, e As EventArgs) Handles txtServidorIntegracaoAR.Leave
        If Me.txtServidorIntegracaoAR.Text <> "" AndAlso Not Me.txtServidorIntegracaoAR.Text.StartsWith("http://") Then
            Me.txtServidorIntegracaoAR.Text = String.Format("http://{0}", Me.txtServidorIntegracaoAR.Text)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.optTpEnvio = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {Me.optTpEnvio_001, Me.optTpEnvio_000})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so it still runs if disposing the components list
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
