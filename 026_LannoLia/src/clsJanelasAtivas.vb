' Tracks the MDI child forms open in a main window and offers them through a status-bar panel and
' a context menu. Inicializa creates one shared instance. Its constructor wires the panel, the
' menu items and the form-collection handler only when the MDI form has an "stbMDI" status bar
' that has no JanelasAtivas panel yet. Collection-change notifications add forms to glfForms and
' remove them, and each change updates the panel count and marks the menu stale. The menu is
' rebuilt on demand when CTRL+J or a click on the panel opens it.
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Windows.Forms.ToolStripMenuItem
Imports PrilaLio
Imports VBLibrary

Friend Class clsJanelasAtivas

	Private Const PANEL_JANELAS_ATIVAS = "JanelasAtivas"
	
	''' <summary>
	''' Later calls to Inicializa are ignored once this is set, even when they pass a different MDI
	''' form.
	''' </summary>
	Private Shared shaInstancia As clsJanelasAtivas

	''' <summary>
	''' Inicializa o gerenciamento das janelas
	''' </summary>
	Public Shared Sub Inicializa(parMDI As VB6Form)
		If shaInstancia Is Nothing Then
			shaInstancia = New clsJanelasAtivas(parMDI)
		End If
	End Sub

	Private ReadOnly glfForms As New List(Of VB6Form)
	Private WithEvents glfMenu As New ContextMenuStrip
	Private ReadOnly glfMenuFechar As Windows.Forms.ToolStripMenuItem
	Private ReadOnly glfMenuMinimizar As Windows.Forms.ToolStripMenuItem
	Private ReadOnly glfMenuRestaurar As Windows.Forms.ToolStripMenuItem
	Private ReadOnly glfMenuSeparador As Windows.Forms.ToolStripSeparator
	''' <summary>
	''' zzzAtualizaPainel sets this and zzzExibeMenu clears it after a rebuild, so the menu is
	''' rebuilt only after the list has changed.
	''' </summary>
	Private glfModificou As Boolean

	Private WithEvents glfMDI As VB6MdiForm
	Private WithEvents glfPanel As SUStatusBarPanel
	Private WithEvents glfStatus As SUStatusBar

	Private Sub New(parMDI As VB6Form)
		MyBase.New()
		Dim vlMDI As VB6MdiForm = TryCast(parMDI, VB6MdiForm)
		If vlMDI IsNot Nothing Then
			Dim vlBarra = TryCast(supProcuraControle(vlMDI, "stbMDI"), SUStatusBar)
			' When the bar is missing or already has the panel, no collection handler is
			' registered, so this instance never tracks any form.
			If vlBarra IsNot Nothing AndAlso vlBarra.Panels(PANEL_JANELAS_ATIVAS) Is Nothing Then
				glfMDI = vlMDI
				glfStatus = vlBarra
				glfPanel = vlBarra.Panels.Add(PANEL_JANELAS_ATIVAS, False, 2, SUStatusBarPanelAlignment.sbCenterAlign, True, My.Resources.WindowsCascade, "Janelas (0)", 500, True, True, False)
				glfPanel.ToolTipText = "Lista de Janelas (CTRL+J)"
				' The three fixed items and the separator are created once and added again on
				' every menu rebuild.
				glfMenuFechar = New Windows.Forms.ToolStripMenuItem("&Fechar todas", Nothing, AddressOf mnuFechar_Click, "mnuFechar")
				glfMenuMinimizar = New Windows.Forms.ToolStripMenuItem("&Minimizar todas", Nothing, AddressOf mnuMinimizar_Click, "mnuMinimizar")
				glfMenuRestaurar = New Windows.Forms.ToolStripMenuItem("&Restaurar todas", Nothing, AddressOf mnuRestaurar_Click, "mnuRestaurar")
				glfMenuSeparador = New Windows.Forms.ToolStripSeparator
				VB6Forms.AddCollectionChangedHandler(AddressOf Forms_Changed)
			End If
		End If
	End Sub

	Public Sub Adiciona(parForm As VB6Form)
		' Only MDI children are tracked, and a form already in the list is not added twice.
		If parForm.IsMdiChild AndAlso Not glfForms.Contains(parForm) Then
			glfForms.Add(parForm)
			zzzAtualizaPainel()
		End If
	End Sub

	Public Sub Remove(parForm As VB6Form)
		' Remove returns False for a form that is not tracked, and the panel is then left as it
		' is.
		If glfForms.Remove(parForm) Then
			zzzAtualizaPainel()
		End If
	End Sub

	Private Sub Forms_Changed(sender As Object, e As NotifyCollectionChangedEventArgs)
		Select Case e.Action
			' Only the first new or old item is handled, and other actions such as Reset or
			' Replace are ignored.
			Case NotifyCollectionChangedAction.Add : Adiciona(DirectCast(e.NewItems(0), VB6Form))
			Case NotifyCollectionChangedAction.Remove : Remove(DirectCast(e.OldItems(0), VB6Form))
		End Select
	End Sub

	Private Sub glfMDI_KeyDown(ByRef keyCode As Short, ByRef shift As Short) Handles glfMDI.KeyDown
		Try
			' The shift state must equal the Ctrl mask exactly, so Ctrl+Shift+J does not open the
			' menu.
			If shift = vbCtrlMask AndAlso keyCode = vbKeyJ Then
				zzzExibeMenu()
			End If
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub

	Private Sub glfStatus_PanelClick(ByVal panelName As String) Handles glfStatus.PanelClick
		Try
			If panelName = PANEL_JANELAS_ATIVAS Then
				zzzExibeMenu()
			End If
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub

	Private Sub mnuFechar_Click(sender As Object, e As System.EventArgs)
		Try
			' The question defaults to the second button, and answering No cancels the whole
			' close.
			If supFMsgBox("Deseja realmente fechar todas as janelas?", vbQuestion + vbYesNo + vbDefaultButton2, 0) = vbNo Then
				Exit Sub
			End If
			'clona list para poder remover os itens da list
			Dim vlForms As New List(Of VB6Form)(glfForms)
			For Each vlForm As VB6Form In vlForms
				Dim vlBarra = TryCast(supProcuraControle(vlForm, "sbbButtonBar"), SUButtonBar)
				' A form whose "Grava" button is enabled is restored and brought to the front
				' before it closes, so it is on screen during its own closing.
				If vlBarra IsNot Nothing AndAlso vlBarra.ButtonEnabled("Grava") Then
					If vlForm.WindowState <> FormWindowState.Normal Then
						vlForm.WindowState = FormWindowState.Normal
					End If
					DirectCast(vlForm, Control).BringToFront()
				End If
				vlForm.Close()
			Next
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub

	Private Sub mnuJanela_Click(sender As Object, e As System.EventArgs)
		Try
			Dim item As Windows.Forms.ToolStripMenuItem = DirectCast(sender, Windows.Forms.ToolStripMenuItem)
			' Tag holds the form that zzzExibeMenu attached when it built the item.
			Dim form As VB6Form = DirectCast(item.Tag, VB6Form)
			zzzRestaura(form)
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub

	Private Sub mnuMinimizar_Click(sender As Object, e As System.EventArgs)
		Try
			For Each vlForm In glfForms
				If vlForm.WindowState <> FormWindowState.Minimized Then
					vlForm.WindowState = FormWindowState.Minimized
				End If
			Next
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub

	Private Sub mnuRestaurar_Click(sender As Object, e As System.EventArgs)
		Try
			For Each vlForm In glfForms
				If vlForm.WindowState <> FormWindowState.Normal Then
					zzzRestaura(vlForm)
				End If
			Next
		Catch ex As Exception
			Call supTrataErro(Err, "")
		End Try
	End Sub
	
	Private Sub zzzAtualizaPainel()
		Dim vlVisivel = glfForms.Count > 0
		glfPanel.Visible = vlVisivel
		glfPanel.Text = If(vlVisivel, String.Format("Janelas ({0})", glfForms.Count), String.Empty)
		glfModificou = True
	End Sub
	
	Private Sub zzzExibeMenu()
		' With no tracked forms no menu is shown.
		If glfForms.Count <= 0 Then Exit Sub
		If glfModificou Then
			glfModificou = False
			glfMenu.Items.Clear()
			glfMenu.Items.Add(glfMenuFechar)
			glfMenu.Items.Add(glfMenuMinimizar)
			glfMenu.Items.Add(glfMenuRestaurar)
			glfMenu.Items.Add(glfMenuSeparador)
			Dim numero As Integer
			For Each frm As VB6Form In glfForms
				numero += 1
				' With forms titled "A", "B" and "C", the entries after the fixed items read "1
				' A", "2 B" and "3 C". Titles are captured at rebuild, so a later rename shows
				' only after the next list change.
				Dim vlItem As New Windows.Forms.ToolStripMenuItem(numero & " " & frm.Text, Nothing, AddressOf mnuJanela_Click)
				vlItem.Tag = frm
				glfMenu.Items.Add(vlItem)
			Next
		End If
		Dim vlAtivo = TryCast(glfMDI.ActiveForm, VB6Form)
		If vlAtivo IsNot Nothing Then
			For Each item In glfMenu.Items
				Dim vlItem = TryCast(item, Windows.Forms.ToolStripMenuItem)
				If vlItem IsNot Nothing Then
					' The fixed items have no Tag, so only the entry of the active form gets
					' checked.
					vlItem.Checked = (vlItem.Tag Is vlAtivo)
					If vlItem.Checked Then vlItem.Select()
				End If
			Next
		End If
		' The panel area is given in twips. It is turned into pixels relative to the status bar,
		' mapped to the screen and raised 5 pixels, and the menu opens upward from there.
		Dim p = glfPanel.Area.Location
		p = VB6Utils.TwipsToPixelPoint(p.X, p.Y)
		p = glfStatus.PointToScreen(p)
		p.Y = p.Y - 5
		glfMenu.Show(p, Windows.Forms.ToolStripDropDownDirection.AboveRight)
	End Sub

	Private Sub zzzRestaura(frm As VB6Form)
		frm.WindowState = FormWindowState.Normal
		DirectCast(frm, Control).BringToFront()
	End Sub

End Class
