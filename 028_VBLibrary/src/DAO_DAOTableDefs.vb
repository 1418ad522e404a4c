''' <summary>
''' Adapts DAO.TableDefs to the dynamic collection base. Append unwraps a DAOTableDef through
''' GetObject, and Delete removes by name. GetKey looks up by index or name, NewObject wraps each
''' raw table definition in a new DAOTableDef pair, and Count and Refresh forward to DAO.
''' </summary>
Friend NotInheritable Class DAO_DAOTableDefs
    Inherits DAO_DAODynCollection(Of DAO.TableDef, DAOTableDef)

    Private ReadOnly _col As DAO.TableDefs

    Public Sub New(ByVal col As DAO.TableDefs)
        Me._col = col
    End Sub

    Public Overrides Sub Append(obj As DAOTableDef)
        _col.Append(obj.GetObject())
    End Sub

    Public Overrides Sub Delete(name As String)
        _col.Delete(name)
    End Sub

    Public Overrides Sub Refresh()
        _col.Refresh()
    End Sub

    Public Overrides Function GetKey(indexOrName As Object) As DAO.TableDef
        Return _col(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    Public Overrides Function NewObject(obj As DAO.TableDef) As DAOTableDef
        Return New DAOTableDef(New DAO_DAOTableDef(obj))
    End Function

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _col.Count
        End Get
    End Property

End Class
