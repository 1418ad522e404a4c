' Gives the grid control a smart-tag panel with two entries, Layouts... and Columns.... Each entry
' passes the designer, the component and a property name (Layouts or DefaultColumns) to
' EditorServiceContext.EditValue to open that property's editor.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Friend Class SUGridDesigner
	Inherits ControlDesigner

	Private _actions As DesignerActionListCollection

	Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
		Get
			' Create list
			If (_actions Is Nothing) Then
				_actions = New DesignerActionListCollection()

				' Populate with my actions
				_actions.Add(New ActionList(Me))
			End If


			Return _actions
		End Get
	End Property


	Private Class ActionList
		Inherits DesignerActionList

		Private _designer As ControlDesigner


		Public Sub New(ByVal designer As ControlDesigner)
			MyBase.New(designer.Component)

			_designer = designer
		End Sub

		Public Sub Columns()
			EditorServiceContext.EditValue(_designer, Component, "DefaultColumns")
		End Sub

		Public Sub Layouts()
			EditorServiceContext.EditValue(_designer, Component, "Layouts")
		End Sub

		Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
			' Specify the verbs that will display in the smart tag list for the grid control
			Dim actionItems As DesignerActionItemCollection

			actionItems = New DesignerActionItemCollection()
			' The method name string must match a public method of this class, because the
			' designer invokes the method by name; True also lists the item as a designer verb.
			actionItems.Add(New DesignerActionMethodItem(Me, "Layouts", "Layouts...", True))
			actionItems.Add(New DesignerActionMethodItem(Me, "Columns", "Columns...", True))

			Return actionItems
		End Function

	End Class


End Class
