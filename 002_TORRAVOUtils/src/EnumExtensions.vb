Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Module EnumExtensions

    ''' <summary>
    ''' The number behind the member, as the SQL statements store it.
    ''' </summary>
    <Extension()>
    Public Function GetValue(value As [Enum]) As Integer
        Return Convert.ToInt32(value)
    End Function

    ''' <summary>
    ''' The text of the member's Description attribute, else its name. Where several names share
    ''' the value, one with a Description wins, else the first declared.
    ''' </summary>
    <Extension()>
    Public Function GetDescription(value As [Enum]) As String
        Dim campos = value.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).
            Where(Function(campo) campo.GetValue(Nothing).Equals(value)).ToList()
        If campos.Count = 0 Then Return value.ToString()

        For Each campo In campos
            Dim descricao = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
            If descricao IsNot Nothing Then Return descricao.Description
        Next
        Return campos(0).Name
    End Function

End Module
