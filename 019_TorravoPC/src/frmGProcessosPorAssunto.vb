' Lets the user chart, for one area and action type over a date period, either the number of
' processes or the sum of their claim value for each subject. The area and action type codes are
' typed or picked through funConsultaTabela, which passes values in and out through
' TalmeRia.glbItemSelect. Leaving a valid action type field fills the subject list through
' MontaListBox. The date fields check each other on leave. The button bar's "Gráfico" event runs
' cmdGeraGrafico, which builds a grouped query in the shared glbSQL string and feeds each row to a
' clsGrafico. Most handlers share one On Error path that asks TalmeRia.supVerificaErro how to
' recover.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports TalmeRia = LannoLia.modTALMERIA
Imports SUSql = LannoLia.modSUSQL

Imports System.Math

Partial Friend Class frmGProcessosPorAssunto
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optSelecao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSelecao_001, optSelecao_000})
        MyBase.ObjectIsInitializing = False
    End Sub
	
	''' <summary>
	''' Refills lstAssunto with every subject of the area and action type now in the two code
	''' fields, keeping each subject's code beside its description.
	''' </summary>
	Sub MontaListBox()
		
		Dim tbAssunto As VBLibrary.DAORecordset
		
		On Error GoTo Trata_Erro
		
		' The list is emptied first so subjects of a previously chosen area or action type do not
		' stay mixed in with the new ones.
		lstAssunto.Clear()
		
		glbSQL = "SELECT ASSUNTO.CDAREA, ASSUNTO.CDTIPOACAO, ASSUNTO.CDASSUNTO, "
		glbSQL = glbSQL & " ASSUNTO.DSASSUNTO From ASSUNTO "
		' CLng turns the field text into a number before it goes into the SQL, so a non-numeric
		' code raises a conversion error that jumps to Trata_Erro before any query runs.
		glbSQL = glbSQL & " WHERE ASSUNTO.CDAREA = " & CLng(mskCdArea.Text)
		glbSQL = glbSQL & " And ASSUNTO.CDTIPOACAO = " & CLng(mskCdTipoAcao.Text)
		
		' A result above zero raises error 32000, which sends control to Trata_Erro instead of
		' reading a recordset that was not opened.
		If SUSql.supCreateRecordset(glbSQL, 0, TalmeRia.glbDatabase, SUSql.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, SUSql.glbPlataforma, tbAssunto) > 0 Then
			Call Err.Raise(32000)
		End If
		
		Do While Not tbAssunto.EOF
			lstAssunto.AddItem(tbAssunto("dsAssunto").Value, -1)
			' NewIndex is the position of the item just appended, so each description carries its
			' subject code in ItemData, and cmdGeraGrafico later reads the codes by list index.
			lstAssunto.ItemData(lstAssunto.NewIndex) = tbAssunto("cdassunto").Value
			tbAssunto.MoveNext()
		Loop 
		
		tbAssunto.Close()
		
		Exit Sub

' supVerificaErro decides the recovery. Erro_Nenhum makes Resume run the failing statement again,
' and Erro_SaidaSemDescarregar clears the form. Any other result lets the Sub end silently.
Trata_Erro: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case TalmeRia.supVerificaErro(Err)
			Case LannoLia.SUErro.Erro_Nenhum
				Resume
			Case LannoLia.SUErro.Erro_SaidaSemDescarregar
				TalmeRia.supLimpaForm((Me))
		End Select
	End Sub
	
	''' <summary>
	''' Any key pressed on the "all subjects" check box while the start date is empty shows a
	''' warning and sends focus back to the start date.
	''' </summary>
	Private Sub chTodos_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles chTodos.KeyDown
		
		On Error GoTo Trata_Erro

		If mskDtInicio.Text = "" Then
			TalmeRia.supSMsgBox("Data inicial não informada!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtInicio))
			Exit Sub
		End If
		
		Exit Sub
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	
	''' <summary>
	''' Only the "Gráfico" event name is acted on, and any other name from the button bar is
	''' ignored. Errors here are shown through the translated Err text rather than the On Error
	''' path.
	''' </summary>
	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
		
		Try
            Select Case parEvento
                Case "Gráfico"
                    Call cmdGeraGrafico_Click()
            End Select

        Catch excecao As Exception
            TalmeRia.supSMsgBox(TalmeRia.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
		
	End Sub
	
	''' <summary>
	''' The subjects chosen, of the area and action type given, get a bar each; the other subjects,
	''' when some are left out, share an OUTROS bar.
	''' </summary>
	Private Sub cmdGeraGrafico_Click()

		Dim rsProcessos As VBLibrary.DAORecordset
		Dim sAssunto As String = ""
		Dim i As Short, Cont As Short
		Dim dTotal As Double
		Dim oGrafico As LannoLia.clsGrafico

		On Error GoTo Trata_Erro

		If Not TalmeRia.supCampoPreenchido(mskCdArea) Then Exit Sub
		If Not TalmeRia.supCampoPreenchido(mskCdTipoAcao) Then Exit Sub

		' Cont turns 0 when a subject is left out, and only then is the OUTROS bar added.
		Cont = -1

		If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
			TalmeRia.supSMsgBox("Data inicial não informada!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtInicio))
			Exit Sub
		ElseIf mskDtFim.Text = "" Then
			TalmeRia.supSMsgBox("Falta informar campo data final!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtFim))
			Exit Sub
		End If

		' When chTodos is checked, every list item is actually selected on screen before being
		' read, so no subject is left out and Cont stays at -1.
		For i = 0 To lstAssunto.ListCount - 1
			If chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
				lstAssunto.Selected(i) = True
			End If
			If lstAssunto.Selected(i) Then
				' Each chosen code is wrapped in # marks. For example, codes 3 and 12 give "#3#
				' #12# ". This lets the later InStr test match whole codes only.
				sAssunto = sAssunto & "#" & lstAssunto.ItemData(i) & "# "
			Else
				Cont = 0
			End If
		Next i

		' sAssunto is also empty when the list itself has no items, for example when the action
		' type field was never left with a valid value.
		If sAssunto = "" Then
			TalmeRia.supSMsgBox("Nenhum Assunto foi selecionado!", vbExclamation)
			Exit Sub
		End If

		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

		' Option 0 counts processes per subject, and the other option sums their claim value
		' (vlCausa).
		If optSelecao(0).Value Then
			glbSQL = "SELECT Count(Processo.cdProcesso) AS TOTAL, Assunto.cdAssunto, Assunto.dsAssunto "
		Else
			glbSQL = "SELECT Sum(Processo.vlCausa) AS TOTAL, Assunto.cdAssunto, Assunto.dsAssunto "
		End If
		glbSQL = glbSQL & " FROM Processo INNER JOIN Assunto "
		glbSQL = glbSQL & " ON (Processo.cdAssunto = Assunto.cdAssunto) "
		glbSQL = glbSQL & " AND (Processo.cdTipoAcao = Assunto.cdTipoAcao) "
		glbSQL = glbSQL & " AND (Processo.cdArea = Assunto.cdArea) "
		glbSQL = glbSQL & " WHERE Assunto.cdArea = " & CLng(mskCdArea.Text)
		glbSQL = glbSQL & " AND Assunto.cdTipoAcao = " & CLng(mskCdTipoAcao.Text)
		' The dates are reformatted month first inside # delimiters, the literal form this SQL
		' expects, whatever day-first text the user typed.
		glbSQL = glbSQL & " AND (Processo.dtInclusao Between #" & _
		                  VBLibrary.VB6Methods.Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & _
		                  "# And #" & VBLibrary.VB6Methods.Format6(mskDtFim.Text, "MM/DD/YYYY", 0, 0) & "#)"
		' The inner join with grouping returns one row only for each subject that has processes in
		' the period, so subjects without processes never reach the chart.
		glbSQL = glbSQL & " GROUP BY Assunto.cdAssunto, Assunto.dsAssunto "

		If Not SUSql.supCreateRecordset(glbSQL, 0, TalmeRia.glbDatabase, SUSql.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, SUSql.glbPlataforma, rsProcessos) Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

		' The chart needs two or more rows.
		If rsProcessos.EOF Then
			TalmeRia.supSMsgBox("Não há dados suficientes para a composição do gráfico neste período!", vbExclamation)
			rsProcessos.Close()
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If
		' Moving to the last row makes RecordCount cover the whole snapshot, and MoveFirst puts
		' the cursor back for the loop below.
		rsProcessos.MoveLast(0)
		rsProcessos.MoveFirst()
		If rsProcessos.RecordCount = 1 Then
			TalmeRia.supSMsgBox("Existe apenas 1 registro na tabela ou não há informações para este Assunto. Para gerar o gráfico são necessários 2 ou mais registros!", vbExclamation)
			rsProcessos.Close()
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

		oGrafico = New LannoLia.clsGrafico
		oGrafico.Titulo = "Processos por Assunto"

		If optSelecao(0).Value Then
			' The opening item carries the chart heading with the period and the measure chosen in
			' optSelecao, in the format AdicionaItemMetodoAntigo takes.
			oGrafico.AdicionaItemMetodoAntigo("23 @Processos por Assunto no Período de " & mskDtInicio.Text & _
			                                  " a " & mskDtFim.Text & " (Quantidade) @ ")
		Else
			oGrafico.AdicionaItemMetodoAntigo("23 @Processos por Assunto no Período de " & mskDtInicio.Text & _
			                                  " a " & mskDtFim.Text & " (Valor Causa) @ ")
		End If

		Do While Not rsProcessos.EOF
			' InStr finds "#12#" only if code 12 was chosen. Code 1 does not match inside "#12#"
			' because of the surrounding # marks. Rows of subjects not chosen fall into the first
			' branch and are only added into dTotal.
			If InStr(sAssunto, "#" & rsProcessos("cdAssunto").Value & "#") = 0 Then
				' A Null total, for example a sum over processes with no claim value, adds nothing
				' to the OUTROS amount.
				If Not IsNull(rsProcessos("Total")) Then
					dTotal = dTotal + rsProcessos("Total").Value
				End If
			ElseIf IsNull(rsProcessos("Total")) Then
				' A chosen subject whose total is Null still gets its own bar, with a zero-filled
				' value.
				oGrafico.AdicionaItemMetodoAntigo("@" & rsProcessos("dsAssunto").Value & "@  00000000")
			Else
				oGrafico.AdicionaItemMetodoAntigo("@" & rsProcessos("dsAssunto").Value & "@ " & rsProcessos("Total").Value)
			End If
			rsProcessos.MoveNext()
		Loop

		If Cont = 0 Then
			' dTotal is the sum over subjects not chosen. For example, unchosen totals of 4 and 6
			' give an OUTROS bar of 10. When nothing was left out, no such bar is added.
			oGrafico.AdicionaItemMetodoAntigo("@OUTROS @ " & dTotal)
		End If
		rsProcessos.Close()

		' The form is cleared before the chart is shown, so another chart needs every field filled
		' in again.
		Call sbbButtonBar_Limpa()
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		oGrafico.MostraGrafico()

		Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub

	''' <summary>
	''' Empties every input and caption and the subject list, then sends focus to the start date,
	''' where entering the field fills in a default.
	''' </summary>
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

		Dim intCont As Short

		On Error GoTo Trata_Erro
		
        chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
        mskDtFim.Text = ""
        mskDtInicio.Text = ""
        mskCdArea.Text = ""
		lblArea.Caption = ""
        mskCdTipoAcao.Text = ""
		lblTipoAcao.Caption = ""
		
		
		For intCont = 0 To lstAssunto.ListCount - 1
			lstAssunto.Clear()
		Next 
		
		TalmeRia.supVoltaCampo((mskDtInicio))
		
		
		Exit Sub
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	
	Private Sub Form_Load()

		On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos((Me))
        
		Call TalmeRia.supAtribuiPermissaoBotoes((Me))
		Call TalmeRia.supTornaLabelTransparente((Me))
		
		' Centres the form inside the main MDI window. For example, a ScaleHeight of 6000 and a
		' form Height of 2000 give Top = 3000 - 1000 = 2000.
		Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
		Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)
		
		Exit Sub
	
Trata_Erro:
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case TalmeRia.supVerificaErro(Err)
        Case LannoLia.SUErro.Erro_Nenhum
            Resume
        Case LannoLia.SUErro.Erro_SaidaSemDescarregar
            TalmeRia.supLimpaForm((Me))
    End Select
    End Sub
	
	Private Sub lstTipoAcao_Click()
		
	End Sub
	
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub
	
	''' <summary>
	''' Moving into the subject list while the start date is empty shows a warning and sends focus
	''' back to the start date.
	''' </summary>
	Private Sub lstAssunto_Enter() Handles lstAssunto.Enter

		On Error GoTo Trata_Erro

        If mskDtInicio.Text = "" Then
            TalmeRia.supSMsgBox("Data inicial não informada!", vbExclamation)
            TalmeRia.supVoltaCampo((mskDtInicio))
            Exit Sub
        End If

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))

        End Select
    End Sub
	
	''' <summary>
	''' funConsultaTabela hands back the chosen code through TalmeRia.glbItemSelect. If it is empty,
	''' nothing was chosen and focus stays on the field.
	''' </summary>
	Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
		
		On Error GoTo Trata_Erro
		
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		
		' Opens the area lookup, and its outcome is read from TalmeRia.glbItemSelect right after.
		Call funConsultaTabela("Area")
		
		If Not String.IsNullOrEmpty(CStr(TalmeRia.glbItemSelect)) Then
			mskCdArea.Text = CStr(TalmeRia.glbItemSelect)
		Else
			TalmeRia.supVoltaCampo((mskCdArea))
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			Exit Sub
		End If

        TalmeRia.supVoltaCampo((mskCdArea))
        ' Queues a Tab keystroke so focus moves on as if the user had pressed Tab after picking
        ' the code.
        Call SendKeys("{TAB}", False)
		
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	''' <summary>
	''' Checks the area code and shows its description. An empty description from ProcuraArea means
	''' the code is not registered, and focus goes back to the field.
	''' </summary>
	Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
		
		On Error GoTo Trata_Erro
		
		
		If Not TalmeRia.supValidaCampo(mskCdArea) Then
			Exit Sub
		End If
		
		If Not TalmeRia.supCampoPreenchido(mskCdArea) Then
			Exit Sub
		End If
		
        lblArea.Caption = ProcuraArea((mskCdArea.Text))

        If lblArea.Caption = "" Then
            TalmeRia.supSMsgBox("Área não cadastrada!", vbExclamation)
            TalmeRia.supVoltaCampo((mskCdArea))
        End If
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick
		
		On Error GoTo Trata_Erro
		
		If Not TalmeRia.supCampoPreenchido(mskCdArea) Then
			Exit Sub
		End If
		
		' The area code goes in through TalmeRia.glbItemSelect and the chosen action type comes back
		' through it, so the area must be filled first.
		TalmeRia.glbItemSelect = mskCdArea.Text
		
		' Opens the action type lookup for the area code placed in TalmeRia.glbItemSelect, and the
		' chosen code comes back through it.
		Call funConsultaTabela("TipoAcao")
		
		If Not String.IsNullOrEmpty(CStr(TalmeRia.glbItemSelect)) Then
			mskCdTipoAcao.Text = CStr(TalmeRia.glbItemSelect)
			Call SendKeys("{TAB}", False)
		End If
		
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	''' <summary>
	''' Checks both codes, shows the action type description and rebuilds the subject list. The list
	''' is rebuilt only when every check passes.
	''' </summary>
	Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave
		
		On Error GoTo Trata_Erro
		
		' The caption is cleared first so a description from an earlier code does not stay on
		' screen when a later check exits early.
		lblTipoAcao.Caption = ""
		
		If Not TalmeRia.supValidaCampo(mskCdArea) Then
			Exit Sub
		End If
		
		If Not TalmeRia.supValidaCampo(mskCdTipoAcao) Then
			Exit Sub
		End If
		
		If Not TalmeRia.supCampoPreenchido(mskCdArea) Then
			Exit Sub
		End If
		
		If Not TalmeRia.supCampoPreenchido(mskCdTipoAcao) Then
			Exit Sub
		End If
		
		If mskCdTipoAcao.Text <> "" Then
			
			If Not TalmeRia.supCampoPreenchido(mskCdArea) Then
				mskCdTipoAcao.Text = ""
				Exit Sub
			Else
				' ProcuraTipoAcao looks the code up within the area, and an empty result means
				' that pair is not registered.
				lblTipoAcao.Caption = ProcuraTipoAcao((mskCdArea.Text), (mskCdTipoAcao.Text))
				If lblTipoAcao.Caption = "" Then
                    TalmeRia.supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
                    TalmeRia.supVoltaCampo((mskCdTipoAcao))
					Exit Sub
				End If
			End If
		Else
			lblTipoAcao.Caption = "Todos"
		End If
		
		' Rebuilding here keeps the subject list in step with the area and action type just
		' confirmed.
		Call MontaListBox()
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	''' <summary>
	''' Entering the end date before a start date exists sends focus back to the start date with a
	''' warning.
	''' </summary>
	Private Sub mskDtFim_Enter() Handles mskDtFim.Enter
		
		On Error GoTo Trata_Erro
		
		If mskDtInicio.Text = "" Then
			TalmeRia.supSMsgBox("Data inicial não informada!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtInicio))
			Exit Sub
		Else
			
			Exit Sub
		End If
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	''' <summary>
	''' Checks the end date: a start date must exist, an empty end date becomes today, and the end
	''' date may be neither in the future nor before the start date.
	''' </summary>
	Private Sub mskDtFim_Leave() Handles mskDtFim.Leave
		
		On Error GoTo Trata_Erro
		
		If Not TalmeRia.supValidaCampo(mskDtFim) Then
			Exit Sub
		End If
		
		If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
			TalmeRia.supVoltaCampo((mskDtInicio))
			Exit Sub
		End If
		
		
		If mskDtFim.Text = "" Then
			' An end date left blank defaults to the current date, written day first.
			mskDtFim.Text = VBLibrary.VB6Methods.Format6(VB.Now, "dd/mm/yyyy", 0, 0)
		End If
		
		If mskDtFim.Text <> "" Then
			If Not TalmeRia.supValidaData(mskDtFim, mskDtFim) Then
				Exit Sub
			End If
		End If
		
		' Both sides are rewritten as year/month/day text, so plain string comparison follows date
		' order. Day-first text would put day 31 of an earlier year after day 5 of a later one.
		If VBLibrary.VB6Methods.Format6(mskDtFim.Text, "yyyy/mm/dd", 0, 0) > VBLibrary.VB6Methods.Format6(VB.Now, "yyyy/mm/dd", 0, 0) Then
			TalmeRia.supSMsgBox("Data maior que data corrente!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtFim))
			Exit Sub
		End If
		
		If VBLibrary.VB6Methods.Format6(mskDtFim.Text, "yyyy/mm/dd", 0, 0) < VBLibrary.VB6Methods.Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) Then
			TalmeRia.supSMsgBox("Data final menor que data inicial " & mskDtInicio.Text & "!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtFim))
			Exit Sub
		End If
		
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	Private Sub mskDtInicio_Enter() Handles mskDtInicio.Enter
		
		On Error GoTo Trata_Erro
		
		' Each time the field gains focus, its text is reset to day 1 of the current month and
		' year, replacing whatever was typed before.
		mskDtInicio.Text = DateSerial(Year(Today), Month(Today), 1)
		
		Exit Sub
	
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
	
	''' <summary>
	''' Checks the start date: it must be filled in, must not be in the future, and must not come
	''' after an end date that is already filled in.
	''' </summary>
	Private Sub mskDtInicio_Leave() Handles mskDtInicio.Leave
		
		On Error GoTo Trata_Erro
		
		If Not TalmeRia.supValidaCampo(mskDtInicio) Then
			Exit Sub
		End If
		
		If mskDtInicio.Text = "" Or mskDtInicio.FormattedText = "00/00/0000" Then
			TalmeRia.supSMsgBox("Data inicial não informada!", vbExclamation)
			TalmeRia.supVoltaCampo((mskDtInicio))
			Exit Sub
		Else
			
			If TalmeRia.supValidaCampo(mskDtInicio) Then
				
				If mskDtInicio.Text <> "" Then
					If VBLibrary.VB6Methods.Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) > VBLibrary.VB6Methods.Format6(VB.Now, "yyyy/mm/dd", 0, 0) Then
						TalmeRia.supSMsgBox("Data maior que data corrente!", vbExclamation)
						TalmeRia.supVoltaCampo((mskDtInicio))
						Exit Sub
					End If
					
					' When the start date falls after an existing end date, focus goes to the end
					' date, the field the user is asked to correct.
					If mskDtFim.Text <> "" And VBLibrary.VB6Methods.Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) > VBLibrary.VB6Methods.Format6(mskDtFim.Text, "yyyy/mm/dd", 0, 0) Then
                        TalmeRia.supSMsgBox("Data inicial maior que data final " & mskDtFim.Text & "!", vbExclamation)
                        TalmeRia.supVoltaCampo((mskDtFim))
					End If
				End If
				
				If mskDtInicio.Text <> "" Then
					If TalmeRia.supValidaData(mskDtInicio, mskDtInicio) Then
						Exit Sub
					End If
				End If
				
			End If
		End If
		
		Exit Sub
		
Trata_Erro: 
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case TalmeRia.supVerificaErro(Err)
            Case LannoLia.SUErro.Erro_Nenhum
                Resume
            Case LannoLia.SUErro.Erro_SaidaSemDescarregar
                TalmeRia.supLimpaForm((Me))
        End Select
	End Sub
End Class
