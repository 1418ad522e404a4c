''' <summary>
''' Adapts DAO.Workspaces to the dynamic collection base. Append unwraps a DAOWorkspace with
''' GetObject, and Delete removes by name. GetKey looks up by index or name, and NewObject wraps
''' each raw workspace in a new DAOWorkspace pair without copying any transaction flag. Count and
''' Refresh forward to DAO.
''' </summary>
Friend NotInheritable Class DAO_DAOWorkspaces
    Inherits DAO_DAODynCollection(Of DAO.Workspace, DAOWorkspace)

    Private ReadOnly _col As DAO.Workspaces

    Public Sub New(ByVal col As DAO.Workspaces)
        Me._col = col
    End Sub

    Public Overrides Sub Append(obj As DAOWorkspace)
        _col.Append(obj.GetObject())
    End Sub

    Public Overrides Sub Delete(name As String)
        _col.Delete(name)
    End Sub

    Public Overrides Function GetKey(indexOrName As Object) As DAO.Workspace
        Return _col(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    Public Overrides Function NewObject(obj As DAO.Workspace) As DAOWorkspace
        Return New DAOWorkspace(New DAO_DAOWorkspace(obj))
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
