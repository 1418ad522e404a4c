' Provides the VB6-style members shared by non-visual child components. Index is looked up through
' VB6Utils on every read. Name6 is a second name for the same stored Name. Parent is writable only
' through ParentForm, whose setter stores whatever VB6Utils.SetParentForm returns.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility


''' <summary>Base class for all VB6-style child components</summary>
<ToolboxItem(False)>
Public Class VB6Component
	Inherits Component
	Implements IVB6Component, IVB6HasParentForm

	Private _Tag As Object
	Private _name As String = ""

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property Index As Short Implements IVB6Component.Index
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			' Computed on every read rather than stored, so it follows any change VB6Utils makes
			' to the index.
			Return VB6Utils.GetControlIndex(Me)
		End Get
	End Property

	' VB6Component exists only for Property rather than field compatibility
	Public Property Name As String Implements IVB6Component.Name
		Get
			Return _name
		End Get
		Set(value As String)
			_name = value
		End Set
	End Property

	<Browsable(False), ParenthesizePropertyName(True)>
	Public Property Name6 As String Implements IVB6HasParentForm.Name6
		Get
			' Reads and writes the same field as Name, so setting either one changes both.
			Return Name
		End Get
		Set(value As String)
			Name = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<Obsolete>
	Public ReadOnly Property [Object] As Object
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065")>
		Get
			Return Me
		End Get
	End Property

	Private _parent As Object
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property Parent As Object Implements IVB6Component.Parent
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _parent
		End Get
	End Property

	<Browsable(False)>
	Public Property ParentForm As IVB6ComponentContainer Implements IVB6HasParentForm.ParentForm
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			' Returns Nothing when no parent has been set. Otherwise it casts the stored parent to
			' IVB6ComponentContainer.
			Return CType(_parent, IVB6ComponentContainer)
		End Get
		Set(value As IVB6ComponentContainer)
			' The stored parent is the value returned by VB6Utils.SetParentForm, which may differ
			' from the value that was passed in.
			_parent = VB6Utils.SetParentForm(Me, value)
		End Set
	End Property

	<Category("Misc"), DefaultValue(CStr(Nothing)), TypeConverter(GetType(StringConverter))>
	Public Property Tag As Object
		Get
			Return _Tag
		End Get
		Set(value As Object)
			_Tag = value
		End Set
	End Property


End Class
