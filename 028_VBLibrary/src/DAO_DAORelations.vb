''' <summary>
''' Adapts DAO.Relations to the dynamic collection base. Append unwraps a DAORelation with GetObject
''' before handing it to DAO. Delete works by name, and GetKey looks up by index or name. NewObject
''' wraps each raw relation in a new DAORelation pair, while Count and Refresh go straight to the
''' COM collection.
''' </summary>
Friend NotInheritable Class DAO_DAORelations
    Inherits DAO_DAODynCollection(Of DAO.Relation, DAORelation)

    Private ReadOnly _col As DAO.Relations

    Public Sub New(ByVal col As DAO.Relations)
        Me._col = col
    End Sub

    Public Overrides Sub Append(obj As DAORelation)
        _col.Append(obj.GetObject())
    End Sub

    Public Overrides Sub Delete(name As String)
        _col.Delete(name)
    End Sub

    Public Overrides Function GetKey(indexOrName As Object) As DAO.Relation
        Return _col(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    Public Overrides Function NewObject(obj As DAO.Relation) As DAORelation
        Return New DAORelation(New DAO_DAORelation(obj))
    End Function

    Public Overrides Sub Refresh()
        _col.Refresh()
    End Sub

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _col.Count
        End Get
    End Property

End Class
