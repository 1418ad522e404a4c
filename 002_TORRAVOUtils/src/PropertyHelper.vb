''' <summary>
''' Reads and writes public properties by name through reflection on the object's runtime type.
''' GetProperty returns Nothing for an unknown name, so the value methods then throw
''' NullReferenceException. Before SetValue, the value is converted by target type: enum properties
''' receive CInt of it and String properties take it as is. Boolean, Short, Integer, Long, Single,
''' Double and Date use the matching VB conversion, e.g. "42" set on an Integer property becomes 42.
''' Any other type receives the value unconverted, and a failed conversion throws
''' InvalidCastException.
''' </summary>
Public Class PropertyHelper

#Region "Public Methods"

    Public Shared Function GetProperties(propertyContainer As Object) As Reflection.PropertyInfo()
        Return propertyContainer.[GetType]().GetProperties()
    End Function

    Public Shared Function GetProperty(propertyContainer As Object, propertyName As String) As Reflection.PropertyInfo
        Return propertyContainer.[GetType]().GetProperty(propertyName)
    End Function

    Public Shared Function GetPropertyValueByName(propertyContainer As Object, propertyName As String) As Object
        Return GetProperty(propertyContainer, propertyName).GetValue(propertyContainer, Nothing)
    End Function

    Public Shared Sub SetPropertyValueByName(propertyContainer As Object, propertyName As String,
                                             propertyValue As Object)

        Dim propertyInfo As Reflection.PropertyInfo = GetProperty(propertyContainer, propertyName)

        If propertyInfo.PropertyType.IsEnum Then

            propertyValue = CInt(propertyValue)

        ElseIf propertyInfo.PropertyType <> GetType(String) Then

            Select Case propertyInfo.PropertyType
                Case GetType(Boolean)
                    propertyValue = CBool(propertyValue)
                Case GetType(Short)
                    propertyValue = CShort(propertyValue)
                Case GetType(Integer)
                    propertyValue = CInt(propertyValue)
                Case GetType(Long)
                    propertyValue = CLng(propertyValue)
                Case GetType(Single)
                    propertyValue = CSng(propertyValue)
                Case GetType(Double)
                    propertyValue = CDbl(propertyValue)
                Case GetType(Date)
                    propertyValue = CDate(propertyValue)
            End Select

        End If

        propertyInfo.SetValue(propertyContainer, propertyValue, Nothing)
    End Sub

#End Region

End Class
