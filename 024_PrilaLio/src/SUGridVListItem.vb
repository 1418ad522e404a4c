' Holds one entry of a column's value list, pairing the stored Data with its display Text and an
' optional Picture.
Imports System.ComponentModel

Public Class SUGridVListItem
	''' <summary>
	''' Data and Text start as empty strings, so new items never read back as Nothing.
	''' </summary>
	Private m_data As String = ""
	Private m_picture As Image
	Private m_text As String = ""


	Public Property Data() As String
		Get
			Return m_data
		End Get
		Set(ByVal value As String)
			m_data = value
		End Set
	End Property

	<DefaultValue(GetType(Image), Nothing)> _
	Public Property Picture() As Image
		Get
			Return m_picture
		End Get
		Set(ByVal value As Image)
			m_picture = value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return m_text
		End Get
		Set(ByVal value As String)
			m_text = value
		End Set
	End Property

End Class
