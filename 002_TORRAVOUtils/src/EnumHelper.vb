''' <summary>
''' Turns an integer into a value of enum type T by Enum.Parse on its text.
''' </summary>
Public Class EnumHelper

#Region "Public Methods"

    Public Shared Function GetByValue(Of T)(value As Integer) As T

        Return CType([Enum].Parse(GetType(T), value), T)
    End Function

#End Region

End Class
