' Turns the rows of a DAORecordset into new T instances by reflection, reading a row only as the
' sequence is enumerated. Each public instance property is matched to a field by its DataMember
' name, or else its own name, using supTextoIguais. The property list per type is cached, and the
' field map is rebuilt on each call. Enumeration moves the recordset's cursor to EOF, and a new
' enumeration starts again with MoveFirst.
Imports VBLibrary

Public Module extDAORecordset

    Private ReadOnly _propertiesCache As Dictionary(Of Type, List(Of Prop)) =
        New Dictionary(Of Type, List(Of Prop))

    Public Iterator Function AsEnumerable(Of T As New)(rs As DAORecordset) As IEnumerable(Of T)

        Dim info() As Reflection.PropertyInfo

        ' Any MoveFirst error is ignored; the EOF test alone decides whether rows are read.
        Try
            rs.MoveFirst()
        Catch

        End Try

        If Not rs.EOF Then

            Dim lst As List(Of Prop)
            Dim itemType As Type = GetType(T)

            If Not _propertiesCache.TryGetValue(itemType, lst) Then
                info = itemType.GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                lst = info.Select(Function(x As Reflection.PropertyInfo)
                                      Dim attr As Runtime.Serialization.DataMemberAttribute =
                                          CType(Attribute.GetCustomAttribute(x, GetType(Runtime.Serialization.DataMemberAttribute)),
                                                Runtime.Serialization.DataMemberAttribute)
                                      Return New Prop() With {.Info = x, .Name = If(attr Is Nothing OrElse String.IsNullOrEmpty(attr.Name), x.Name, attr.Name)}
                                  End Function).ToList()
                _propertiesCache.Add(itemType, lst)
            End If

            Dim props As List(Of Prop) = New List(Of Prop)()
            ' Each field maps to the first property with a matching name; fields without one are
            ' skipped.
            For i As Integer = 0 To rs.Fields.Count - 1
                Dim fieldName As String = rs.Fields(i).Name
                For Each info2 As Prop In lst
                    If supTextoIguais(info2.Name, fieldName) Then
                        props.Add(New Prop() With {.Field = i, .Info = info2.Info})
                        Exit For
                    End If
                Next
            Next

            Do While Not rs.EOF
                Dim item As T = New T()
                For Each fieldProp As Prop In props
                    Dim value As Object = rs.Fields(fieldProp.Field).Value
                    ' Null values leave the property at the default given by New T.
                    If Not VB6VariantMethods.IsNull6(value) Then
                        Dim info2 As Reflection.PropertyInfo = fieldProp.Info
                        ' Nullable properties take their underlying type; Guids are parsed from
                        ' text, and enum values are passed unconverted.
                        Dim type2 As Type = If(Nullable.GetUnderlyingType(info2.PropertyType), info2.PropertyType)
                        If type2 Is GetType(Guid) Then
                            value = Guid.Parse(value.ToString())
                        ElseIf Not type2.IsEnum Then
                            value = Convert.ChangeType(value, type2)
                        End If
                        info2.SetValue(item, value)
                    End If
                Next
                ' The row is yielded before MoveNext, so the caller sees it while the cursor is
                ' still on it.
                Yield item
                rs.MoveNext()
            Loop

        End If

    End Function

    Private Structure Prop

        Public Property Field As Integer
        Public Property Info As Reflection.PropertyInfo
        Public Property Name As String

    End Structure

End Module
