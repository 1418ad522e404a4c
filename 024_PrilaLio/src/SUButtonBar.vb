' Implements a toolbar control that lays out a row of buttons and turns each button's execution
' into one of the Grava, Exclui, Limpa, Consulta or Imprime events, or into OutrosEventos for any
' other button text. Adding a button to the Buttons collection puts its control on the bar and
' re-runs the layout, and changes to Enabled, Picture, SeparatorAfter or Visible also re-run it.
' Running a button may first force validation of the focused field: the bar takes focus and defers
' the event with BeginInvoke. zzzExecuta then raises the event only if the bar still holds focus
' and the button is not already running. EndInit finds the parent form, whose KeyDown, FormClosing
' and Shown events the bar then handles; this drives Escape-to-close, the Ctrl+F3 help code, the
' unsaved-data prompt, tab order and the strip that moves the form to a corner or the center.
Imports VBLibrary
Imports VBLibrary.Events
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Utils

Imports System.ComponentModel
Imports PrilaLio.ControlsUtil

<DefaultEvent("Grava")>
<Designer(GetType(SUButtonBarDesigner))>
<ToolboxBitmap(GetType(ToolStrip))>
<ToolboxItem(True)>
<VB6ObjectAttribute("suButtonBar.ocxButtonBar")>
Partial Public Class SUButtonBar
	Inherits SUUserControl
	Implements IButtonControl, ISUButtonBar

#Region "=== Tabela de Constantes ====================================================="

	''' <summary>
	''' Texts matched against each button's Text in zzzExecuta and zzzRetornaPicture; a matching
	''' button raises the event of that name and gets a built-in picture, and any other text goes to
	''' OutrosEventos with its own Picture.
	''' </summary>
	Private Const BOTAO_CONSULTA As String = "Consulta"
	Private Const BOTAO_EXCLUI As String = "Exclui"
	Private Const BOTAO_GRAVA As String = "Grava"
	Private Const BOTAO_IMPRIME As String = "Imprime"
	Private Const BOTAO_LIMPA As String = "Limpa"

	''' <summary>Tamanho padrão de um botão (NÃO ALTERÁVEL).</summary>
	Private Const DEFAULT_BUTTONSIZE As Integer = 28

#End Region '"Tabela de Constantes"

#Region "=== Tabela de Variáveis =========================================================="

	''' <summary>Variável para a propriedade ButtonDefault.</summary>
	Private m_buttonDefault As String = ""

	''' <summary>
	'''     Exibe ou oculta a barra de deslocamento e o botão para realizar
	'''     capturas de tela.
	''' </summary>
	Private m_positioningBar As Boolean = True

#End Region '"Tabela de Variáveis"

#Region "=== Designer ============================================================="

	''' <summary>
	''' InitializeComponents sets ObjectIsInitializing before the designer code runs; while it is
	''' set, EndInit skips finding and hooking the parent form.
	''' </summary>
	<DebuggerNonUserCode()>
	Public Sub New()
		InitializeComponents()
	End Sub

	<DebuggerNonUserCode()>
	Protected Overrides Sub InitializeComponents()
		ObjectIsInitializing = True 'CUIDADO¡ - Rotina gerada pelo SharpDevelop
		InitializeComponent()
	End Sub

#End Region '"Designer"

#Region "=== Eventos Públicos ====================================================="

	Public Event Consulta As VB6EventHandler

	Public Event Exclui As VB6EventHandler

	Public Event Grava As VB6EventHandler

	Public Event Imprime As VB6EventHandler

	Public Event Limpa As VB6EventHandler

	Public Event OutrosEventos As VB6StringEventHandler

	Public Event PopUpItemClick As VB6IntegerEventHandler

#End Region '"Eventos Públicos"

#Region "=== Tabela de Variáveis (Internos) =============================================="

	''' <summary>Coleção de botões.</summary>
	Private WithEvents m_buttons As New SUButtonBarButtons

	''' <summary>Referência ao form-pai -> Controle Continer.</summary>
	Private WithEvents m_parentForm As Form = Nothing

	''' <summary>
	''' Created lazily by PopUpItems, so it stays Nothing until first read.
	''' </summary>
	Private m_popUpItems As SUButtonBarPopUpItems

#End Region '"Tabela de Variáveis (Internos)"

#Region "=== Propriedades Públicas ======================================================="

	Public ReadOnly Property ActiveButton As SUButtonBarButton
		Get
			' Returns the button that zzzExecuta has flagged IsExecuting while its event is being
			' raised, or Nothing when no handler is running.
			Return Buttons.Find(Function(b) b.IsExecuting)
		End Get
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows Property AutoRedraw As Boolean
		Get
			' Always reports False, and the setter forces the base value to False whatever is
			' assigned.
			Return False
		End Get
		Set
			MyBase.AutoRedraw = False
		End Set
	End Property

	''' <summary>
	''' Default property, so bar("Grava") reads or writes a button's Enabled; an unknown name reads
	''' False and a write to it is ignored, as in ButtonTag and ButtonVisible.
	''' </summary>
	Default Public Property ButtonEnabled(button As String) As Boolean
		Get
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn Is Nothing Then
				Return False
			End If
			Return btn.Enabled
		End Get
		Set
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn IsNot Nothing Then
				btn.Enabled = value
			End If
		End Set
	End Property

	<EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property ButtonDefault() As String
		Get
			Return m_buttonDefault
		End Get
		Set
			' The trimmed value is compared with the stored one; on a change the stored name is
			' cleared and set again only if some button's Text matches it ignoring case, so "
			' grava " with a "Grava" button stores "grava" and makes only that button's control
			' the default.
			Dim value2 = Trim(value)
			If value2 <> m_buttonDefault Then
				m_buttonDefault = ""
				If value2 <> vbNullString Then
					For Each button As SUButtonBarButton In Buttons
						If String.Equals(button.Text, value2, StringComparison.OrdinalIgnoreCase) Then
							m_buttonDefault = value2
							button.Control.Default = True
						Else
							button.Control.Default = False
						End If
					Next button
					' The bar becomes the form's default even when no button matched and
					' m_buttonDefault stayed empty.
					Me.Default = True
				Else
					For Each button As SUButtonBarButton In Buttons
						button.Control.Default = False
					Next button
					Me.Default = False
				End If
			ElseIf m_buttonDefault <> vbNullString Then
				Me.Default = True
			Else
				Me.Default = False
			End If
		End Set
	End Property

	<DefaultValue(DEFAULT_BUTTONSIZE)>
	Public Property ButtonHeight As Integer = DEFAULT_BUTTONSIZE

	<Browsable(True)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
	<ParenthesizePropertyName(True)>
	Public ReadOnly Property Buttons As SUButtonBarButtons
		Get
			Return m_buttons
		End Get
	End Property

	Public Property ButtonTag(button As String) As String
		Get
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn Is Nothing Then
				Return ""
			End If
			Return btn.Tag
		End Get
		Set
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn IsNot Nothing Then
				btn.Tag = value
			End If
		End Set
	End Property

	Public Property ButtonVisible(button As String) As Boolean
		Get
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn Is Nothing Then
				Return False
			End If
			Return btn.Visible
		End Get
		Set
			Dim btn As SUButtonBarButton = Buttons(button)
			If btn IsNot Nothing Then
				btn.Visible = value
			End If
		End Set
	End Property

	<DefaultValue(DEFAULT_BUTTONSIZE)>
	Public Property ButtonWidth As Integer = DEFAULT_BUTTONSIZE

	''' <summary>
	''' When False, the FormClosing handler never asks before closing.
	''' </summary>
	<DefaultValue(True)>
	Public Property ClosingMessage As Boolean = True

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete>
	Public Property MaskColor As Color

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Menu As Object Implements ISUButtonBar.Menu

	<Browsable(False)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<Obsolete("Utilizar [Buttons.Count]")>
	<VB6Translate("Buttons.Count")>
	Public ReadOnly Property NumberButtons As Integer
		Get
			Return Buttons.Count
		End Get
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PopUpItems As SUButtonBarPopUpItems
		Get
			' Lazy creation means PopUpShow can read Count here without a null check.
			If m_popUpItems Is Nothing Then
				m_popUpItems = New SUButtonBarPopUpItems()
			End If
			Return m_popUpItems
		End Get
	End Property

	<DefaultValue(True)>
	Public Property PositioningBar As Boolean
		Get
			Return m_positioningBar
		End Get
		Set
			' The screenshot image and the positioning strip are always shown or hidden together;
			' EndInit turns both off on MDI forms.
			If m_positioningBar <> value Then
				m_positioningBar = value
				imgCapturaTela.Visible = m_positioningBar
				imgPositioningBar.Visible = m_positioningBar
			End If
		End Set
	End Property

	<EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
	<Obsolete>
	Public ReadOnly Property PreviousActiveControl() As Object
		Get
			Return Nothing
		End Get
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete>
	Public Property UsesMaskColor As Boolean

#End Region '"Propriedades Públicas"

#Region "=== Métodos Públicos ======================================================="

	Public Sub ButtonExecute(name As String)
		' An unknown name yields Nothing, so the null-conditional call does nothing.
		Buttons(name)?.Execute()
	End Sub

	''' <summary>
	''' Puts the focus on the button whose event is running, so the field that had it is left (and
	''' validated) before the handler goes on.
	''' </summary>
	Public Sub ButtonFocus()
		For Each button As SUButtonBarButton In Buttons
			' Focus moves only to a running button that can take it; when no event is running
			' nothing happens.
			If button.IsExecuting AndAlso button.Control.CanFocus Then button.Control.Focus()
		Next
	End Sub

	Public Function ButtonExists(button As String) As Boolean
		Return Buttons(button) IsNot Nothing
	End Function

	Public Sub CenterForm()
		' Only the work area's width and height are used, so centering is measured from 0,0: a
		' 1920x1040 area and an 800x600 form give Top 220 and Left 560. Like the other Move
		' methods it needs m_parentForm, set by EndInit.
		Dim areaTrabalho As Rectangle = zzzAreaTrabalho()
		m_parentForm.Top = areaTrabalho.Height \ 2 - m_parentForm.Height \ 2
		m_parentForm.Left = areaTrabalho.Width \ 2 - m_parentForm.Width \ 2
	End Sub

	Public Sub MoveToLeftLowerEdge()
		Dim areaTrabalho As Rectangle = zzzAreaTrabalho()
		' Bottom is used so the form sits on the work area's lower edge even when that area does
		' not start at 0.
		m_parentForm.Top = areaTrabalho.Bottom - m_parentForm.Height
		m_parentForm.Left = 0
	End Sub

	Public Sub MoveToRightLowerEdge()
		Dim areaTrabalho As Rectangle = zzzAreaTrabalho()
		m_parentForm.Top = areaTrabalho.Bottom - m_parentForm.Height
		m_parentForm.Left = areaTrabalho.Right - m_parentForm.Width
	End Sub

	''' <summary>
	''' The upper-left move needs no work area and always goes to 0,0.
	''' </summary>
	Public Sub MoveToLeftUpperEdge()
		m_parentForm.Top = 0
		m_parentForm.Left = 0
	End Sub

	Public Sub MoveToRightUpperEdge()
		Dim areaTrabalho As Rectangle = zzzAreaTrabalho()
		m_parentForm.Top = 0
		m_parentForm.Left = areaTrabalho.Right - m_parentForm.Width
	End Sub

	Public Sub PopUpShow(button As String)
		Dim btn As SUButtonBarButton = Buttons(button)
		' Needs a known button and at least one pop-up item; otherwise no menu is shown.
		If btn Is Nothing OrElse PopUpItems.Count = 0 Then Exit Sub
		' The click handler is detached from the previous items before they are cleared, then a
		' fresh item is built for each entry in PopUpItems, copying its caption, check, enabled,
		' tag and visible state.
		For Each Item As ToolStripMenuItem In mnuPopUp.Items
			RemoveHandler Item.Click, AddressOf mnuItem_Click
		Next Item
		mnuPopUp.Items.Clear()
		For Each Item As SUButtonBarPopUpItem In PopUpItems
			Dim newItem As New ToolStripMenuItem With {
					.Text = Item.Caption,
					.Checked = Item.Checked,
					.Enabled = Item.Enabled,
					.Tag = Item.Tag,
					.Visible = Item.Visible
			}
			AddHandler newItem.Click, AddressOf mnuItem_Click
			mnuPopUp.Items.Add(newItem)
		Next Item
		' The menu opens at the button's lower-left corner, just below it.
		mnuPopUp.Show(btn.Control, New Point(0, btn.Control.Size.Height))
	End Sub

	Public Sub Refresh()
		zzzApresentaBotoes()
	End Sub

	''' <summary>
	''' Left empty, so the base BeginInit is not called.
	''' </summary>
	Protected Overrides Sub BeginInit()
	End Sub

#End Region '"Métodos Públicos"

#Region "=== Métodos & Propriedades Privados e de Friend (zz) =========================="

	''' <summary>
	'''     Todos os objetos devem implementar a interface "ISupportInitialize". Esta
	'''     interface permite que "Obejtcts" de Layout Notificar objetos que seus
	'''     inicializadores foram concluídos, para que os atributos em massa mais
	'''     complexas podem ser feitas. Ele também evita a reentrada de muitas dessas
	'''     rotinas.
	''' </summary>
	Protected Overrides Sub EndInit()
		' While ObjectIsInitializing is set the parent form is not hooked, but the base EndInit
		' still runs.
		If Not ObjectIsInitializing Then
			'
			'   É necessário validar, onde existir botões executáveis, de acordo com a
			'   configuração do formulário.
			'
			CausesValidation = True
			'
			'   Definindo o objeto -> form-pai
			'
			m_parentForm = FindForm()
			'
			'   Ao inserir um MDIForm, definir como mdiform
			'
			If m_parentForm IsNot Nothing AndAlso TypeOf m_parentForm Is VB6MdiForm Then
				' KeyPreview lets the form's KeyDown, handled below, see Escape and Ctrl+F3 before
				' its child controls do; MDI forms also lose the positioning strip.
				m_parentForm.KeyPreview = True
				PositioningBar = False
			End If
		End If
		'   Finalizado o método "Inicializar".
		Call MyBase.EndInit()
	End Sub

	''' <summary>
	'''     Esta propriedade foi construída pois, como alguns botões são executáveis, o
	'''     atributos "CausesValidation" deve ser desabilitado ao passar o mouse, caso
	'''     contrário, podemos ter execuções duplas no evento do mouse-down.
	''' </summary>
	Private Sub imgCapturaTela_MouseDown(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles imgCapturaTela.MouseDown
		SUMdiForm.SaveScreenshot()
	End Sub

	Private Sub imgCapturaTela_MouseMove(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles imgCapturaTela.MouseMove
		' Hovering the images turns off CausesValidation so clicking them does not validate the
		' focused field; UserControl_MouseMove turns it back on.
		CausesValidation = False
	End Sub

	Private Sub imgPositioningBar_MouseDown(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles imgPositioningBar.MouseDown
		Dim value As Long
		' x is divided by 15 and the quotient picks a zone: 1-13 upper left, 14-27 lower left,
		' 28-41 center, 42-55 upper right, 56-69 lower right. For example, x = 450 gives 30 and
		' centers the form, while 0 or anything above 69 does nothing.
		value = CLng(x) \ 15
		If value >= 1 AndAlso value <= 13 Then
			MoveToLeftUpperEdge()
		ElseIf value >= 14 AndAlso value <= 27 Then
			MoveToLeftLowerEdge()
		ElseIf value >= 28 AndAlso value <= 41 Then
			CenterForm()
		ElseIf value >= 42 AndAlso value <= 55 Then
			MoveToRightUpperEdge()
		ElseIf value >= 56 AndAlso value <= 69 Then
			MoveToRightLowerEdge()
		End If
	End Sub

	Private Sub imgPositioningBar_MouseMove(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles imgPositioningBar.MouseMove
		CausesValidation = False
	End Sub

	''' <summary>
	'''     Através do evento do botão "Button Add", evento que somente é executado
	'''     caso seja inserido um novo botão na coleção "Buttons" (Evento interno do
	'''     "Buttons", posicionando os botões ao redimensionar o controle (evento da
	'''     rotina "Form_Resize").
	''' </summary>
	Private Sub m_buttons_ButtonAdded(sender As Object, e As EventArgs) Handles m_buttons.ButtonAdded
		' The sender is the new button; its control must join the bar's Controls before the layout
		' can place it.
		Dim button As SUButtonBarButton = DirectCast(sender, SUButtonBarButton)
		Controls.Add(button.Control)
		zzzApresentaBotoes()
	End Sub

	Private Sub m_buttons_ButtonExecute(sender As Object, e As EventArgs) Handles m_buttons.ButtonExecute
		Dim button As SUButtonBarButton = DirectCast(sender, SUButtonBarButton)
		' The button's CausesValidation is copied to the bar. When it is set, Select pulls focus
		' from the edited field so it leaves and validates, and pending leaves are raised on the
		' form. The event is then deferred so zzzExecuta runs after those messages and can see
		' whether focus really moved.
		CausesValidation = button.CausesValidation
		If CausesValidation Then
			Me.Select()
			BravoVex.RaisePendingLeaves(m_parentForm)
			'   Alterado [DoEvents] por [BeginInvoke]...
			BeginInvoke(Sub() zzzExecuta(button))
		Else
			zzzExecuta(button)
		End If
		' Reset at once, before the deferred zzzExecuta runs; zzzExecuta sets the flag again
		' itself.
		CausesValidation = True
	End Sub

	Private Sub m_buttons_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles m_buttons.PropertyChanged
		Select Case e.PropertyName
			' Only these button properties change the layout; other notifications are ignored.
			Case "Enabled", "Picture", "SeparatorAfter", "Visible"
				zzzApresentaBotoes()
		End Select
	End Sub

	Private Sub m_parentForm_KeyDown(sender As Object, e As KeyEventArgs) Handles m_parentForm.KeyDown
		' Plain Escape closes the form and marks the key handled, except on an MDI container that
		' still has open children.
		If e.KeyCode = Keys.Escape AndAlso e.Modifiers = Keys.None Then
			If Not m_parentForm.IsMdiContainer OrElse m_parentForm.MdiChildren.Length = 0 Then
				m_parentForm.Close()
				e.Handled = True
			End If
		ElseIf e.KeyCode = Keys.F3 AndAlso e.Modifiers = Keys.Control Then
			' Ctrl+F3 shows the form's HelpContextID and copies it to the clipboard; it works only
			' for VB6Form parents.
			Dim frm As VB6Form = TryCast(m_parentForm, VB6Form)
			If frm IsNot Nothing Then
				MsgBox6("O código de ajuda da função é " & frm.HelpContextID & ".", MsgBoxStyle.Information, "Mensagem informativa")
				Clipboard6.Clear()
				Clipboard6.SetText(CStr(frm.HelpContextID), -1)
			End If
		End If
	End Sub

	Private Sub m_parentForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles m_parentForm.FormClosing
		' A bar thrown away with its form's first build (VB6Form.ObjectIsInitializing) asks nothing.
		If IsDisposed OrElse Buttons.Count = 0 Then Exit Sub
		' Checks only the button at index 1: the prompt appears when it is an enabled, visible
		' Grava button, the form is visible and ClosingMessage is on, and answering No cancels the
		' close.
		Dim button As SUButtonBarButton = Buttons(1)
		If Not button.Enabled OrElse Not button.Visible OrElse button.Text <> BOTAO_GRAVA Then Exit Sub
		button = Nothing
		If m_parentForm.Visible AndAlso ClosingMessage AndAlso MsgBox6("Informações podem não ter sido gravadas. Deseja realmente abandonar o formulário?",
																	   MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Questionamento") = MsgBoxResult.No Then
			e.Cancel = True
		End If
	End Sub

	Private Sub m_parentForm_Shown(sender As Object, e As EventArgs) Handles m_parentForm.Shown
		'   Alterado [DoEvents] por [BeginInvoke]...
		m_parentForm.BeginInvoke(Sub()
									 ' Deferred until Shown has finished; it sets the bar's
									 ' TabIndex one past the highest among its parent's controls,
									 ' itself included, so siblings at 0, 3 and 7 give 8.
									 Dim container = TryCast(Parent, Control)
									 If container IsNot Nothing Then
										 TabIndex = container.Controls.Cast(Of Control).Max(Function(x) x.TabIndex) + 1
									 End If
								 End Sub)
	End Sub

	Private Sub mnuItem_Click(sender As Object, e As EventArgs)
		Dim parMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
		' The index is one-based, so the first menu item raises PopUpItemClick(1).
		Dim parMenuIndex As Integer = mnuPopUp.Items.IndexOf(parMenuItem) + 1
		RaiseEvent PopUpItemClick(parMenuIndex)
	End Sub

	Private Sub UserControl_MouseMove(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles MyBase.MouseMove
		' Moving over the bar outside the images turns validation back on for the next button
		' click.
		CausesValidation = True
	End Sub

	Private Sub UserControl_Resize() Handles MyBase.Resize
		'
		'   Autoajustar a altura do controle "UserControl".
		'
		If Not DesignMode Then
			' At run time the height is fixed from ButtonHeight: the default 28 gives 28*15+90 =
			' 510 twips. When the height has to change, the method returns without laying out on
			' this pass; in design mode the height is left alone.
			Dim parHeight As Integer = ButtonHeight * 15 + 90
			If HeightTwips <> parHeight Then
				HeightTwips = parHeight
				Exit Sub
			End If
		End If
		zzzApresentaBotoes()
		' Both images stay anchored to the right: the strip sits 90 from the edge and the
		' screenshot image 150 to the left of the strip.
		imgPositioningBar.Left = WidthTwips - imgPositioningBar.Width - InTwips(90)
		imgCapturaTela.Left = imgPositioningBar.Left - InTwips(150) - imgCapturaTela.Width
	End Sub

	''' <summary>
	'''     Recebendo o foco em um proveniente do outro form, retirando o foco dos
	'''     botões.
	''' </summary>
	Private Sub UserControl_Show() Handles MyBase.Show
		'
		'   Retirado o foco dos botões da "ButtonBar", caso o mouse não passe por cima
		'   dos botões (raro).
		'
		Cancel = True
		' Cancel makes the bar the form's cancel button, so Escape reaches PerformClick; the bar
		' is a tab stop only when no default button is named.
		TabStop = ButtonDefault = vbNullString
	End Sub

	Private Sub zzzApresentaBotoes()
		' Buttons start 45 in from the top and left, and each is ButtonWidth by ButtonHeight
		' scaled by 15. Each placed button advances X by its width plus 15, and by 210 more after
		' a SeparatorAfter button. At run time disabled or hidden buttons are hidden and the
		' remaining buttons close the gap; in design mode disabled ones are still shown.
		Dim X As Single = InTwips(45)
		Dim Y As Single = X
		Dim parWidth As Single = InTwips(ButtonWidth * 15)
		Dim parHeight As Single = InTwips(ButtonHeight * 15)
		For Each button As SUButtonBarButton In Buttons
			If button.Visible AndAlso (button.Enabled OrElse DesignMode) Then
				Dim waccessKey As String = If(String.IsNullOrEmpty(button.AccessKey), String.Empty, String.Format(" (ALT+{0})", button.AccessKey))
				Dim btn As SUFocusButton = button.Control
				btn.Move(X, Y, parWidth, parHeight)
				btn.AccessibleName = button.Text
				btn.ToolTipText = button.Text & waccessKey
				btn.Tag = button.Text
				' The five known texts get built-in images; any other button keeps its own
				' Picture.
				btn.Picture = zzzRetornaPicture(button)
				btn.Enabled = button.Enabled
				btn.Visible = True
				X += parWidth + InTwips(15 + If(button.SeparatorAfter, 210, 0))
			Else
				button.Control.Visible = False
			End If
		Next
	End Sub

	''' <summary>
	''' Retornando a área de trabalho, independente se o formulário está em um
	''' container MDI.
	''' </summary>
	Private Function zzzAreaTrabalho() As Rectangle
		' For an MDI child, the client rectangle of its parent's MdiClient is used; otherwise, or
		' if no MdiClient is found, the primary screen's working area is used.
		If m_parentForm.IsMdiChild Then
			For Each ctrl As Control In ParentForm.MdiParent.Controls
				If TypeOf ctrl Is MdiClient Then
					Return ctrl.ClientRectangle
				End If
			Next
		End If
		Return Screen.PrimaryScreen.WorkingArea
	End Function

	Private Sub zzzExecuta(parBotao As SUButtonBarButton)
		CausesValidation = parBotao.CausesValidation
		' When validating, the event is dropped unless the bar is still the form's real active
		' control, which is how a failed validation that kept focus in the field stops the action.
		If CausesValidation AndAlso ControlsUtil.RealActiveControl(m_parentForm) IsNot Me Then
			Exit Sub
		End If
		' Guards against re-entry, such as a second execution arriving while a handler is still
		' running.
		If parBotao.IsExecuting Then
			Exit Sub
		End If
		Try
			parBotao.IsExecuting = True
			Select Case parBotao.Text
				Case BOTAO_GRAVA
					RaiseEvent Grava()
				Case BOTAO_EXCLUI
					RaiseEvent Exclui()
				Case BOTAO_LIMPA
					RaiseEvent Limpa()
				Case BOTAO_CONSULTA
					RaiseEvent Consulta()
				Case BOTAO_IMPRIME
					RaiseEvent Imprime()
				Case Else
					RaiseEvent OutrosEventos(parBotao.Text)
			End Select
		Finally
			' Finally clears the running flag even if a handler throws; the reset of
			' CausesValidation below runs only on normal completion.
			parBotao.IsExecuting = False
		End Try
		CausesValidation = True
	End Sub

	Private Function zzzRetornaPicture(button As SUButtonBarButton) As Image
		Select Case button.Text
			Case BOTAO_GRAVA
				Return My.Resources.FileSave
			Case BOTAO_EXCLUI
				Return My.Resources.RecycleBin
			Case BOTAO_LIMPA
				Return My.Resources.BorderErase
			Case BOTAO_IMPRIME
				Return My.Resources.FilePrint
			Case BOTAO_CONSULTA
				Return My.Resources.ResearchPane
		End Select
		Return button.Picture
	End Function

#End Region '"Métodos & Propriedades Privados e de Friend (zz)"

#Region "=== Métodos & Propriedades de Interface =========================================="

	''' <summary>
	''' Left empty; the bar's default state is kept through the Default property instead.
	''' </summary>
	Protected Sub NotifyDefault(value As Boolean) Implements IButtonControl.NotifyDefault
	End Sub

	''' <summary>As the form's cancel button the bar gets its Escape here (Form.ProcessDialogKey) and closes the form as its Escape key does.</summary>
	Public Sub PerformClick() Implements IButtonControl.PerformClick
		m_parentForm_KeyDown(Me, New KeyEventArgs(Keys.Escape))
	End Sub

#End Region '"Métodos & Propriedades de Interface"

#Region "=== Propriedades de Interface ======================================================"

	''' <summary>
	''' Only stored and returned through DialogResult; nothing in this class reads it.
	''' </summary>
	Private m_DialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None

	Public Property DialogResult As System.Windows.Forms.DialogResult Implements IButtonControl.DialogResult
		Get
			Return m_DialogResult
		End Get
		Set
			m_DialogResult = value
		End Set
	End Property

	''' <summary>
	''' These explicit interface members pass straight through to the bar's own Buttons, Enabled,
	''' Name, Tag, Text and Visible.
	''' </summary>
	Private ReadOnly Property IButtonControl_Buttons As ISUCollection(Of ISUControl) Implements ISUButtonBar.Buttons
		Get
			Return Buttons
		End Get
	End Property

	Private Property IButtonControl_Enabled As Boolean Implements ISUControl.Enabled
		Get
			Return Enabled
		End Get
		Set
			Enabled = Value
		End Set
	End Property

	Private Property IButtonControl_Name As String Implements ISUControl.Name
		Get
			Return Name
		End Get
		Set
			Name = Value
		End Set
	End Property

	Private Property IButtonControl_Tag As String Implements ISUControl.Tag
		Get
			Return CStr(Tag)
		End Get
		Set
			Tag = Value
		End Set
	End Property

	Private Property IButtonControl_Text As String Implements ISUControl.Text
		Get
			Return DirectCast(Me, UserControl).Text
		End Get
		Set
			DirectCast(Me, UserControl).Text = Value
		End Set
	End Property

	Private Property IButtonControl_Visible As Boolean Implements ISUControl.Visible
		Get
			Return Visible
		End Get
		Set
			Visible = Value
		End Set
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Cancel As Boolean
		Get
			' Cancel and Default are kept through ControlsUtil helpers rather than fields;
			' UserControl_Show sets Cancel, and ButtonDefault sets Default.
			Return GetButtonCancelProperty(Me)
		End Get
		Set
			SetButtonCancelProperty(Me, value)
		End Set
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property [Default] As Boolean
		Get
			Return GetButtonDefaultProperty(Me)
		End Get
		Set
			SetButtonDefaultProperty(Me, value)
		End Set
	End Property

#End Region '"Propriedades de Interface"

End Class
