' Gives the button bar a designer smart tag with one "Buttons..." action, which opens the editor
' of the control's Buttons property through EditorServiceContext.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Class SUButtonBarDesigner
    Inherits ControlDesigner

    Private _actions As DesignerActionListCollection

    Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
        Get
            ' The action list is built on the first request and reused afterwards.
            If Me._actions Is Nothing Then
                Me._actions = New DesignerActionListCollection()
                Me._actions.Add(New ActionList(Me))
            End If

            Return Me._actions
        End Get
    End Property

    Private Class ActionList
        Inherits DesignerActionList

        Private _designer As ControlDesigner

        Public Sub New(ByVal designer As ControlDesigner)
            MyBase.New(designer.Component)

            Me._designer = designer
        End Sub

        Public Sub Buttons()
            ' Edits the property named "Buttons"; EditValue writes the result back only when the
            ' editor returns a different object.
            EditorServiceContext.EditValue(Me._designer, Me.Component, "Buttons")
        End Sub

        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            ' The member name must match the Buttons method, which is invoked by name; True also
            ' lists the action as a designer verb.
            Return New DesignerActionItemCollection() From { _
                New DesignerActionMethodItem(Me, "Buttons", "Buttons...", True)}
        End Function
    End Class
End Class
