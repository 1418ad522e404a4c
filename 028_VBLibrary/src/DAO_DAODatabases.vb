' Database collection adapter keyed by the native DAO.Database objects, each wrapped in a
' DAODatabase sharing the workspace given at construction so it can reconnect through it.
Imports System.ComponentModel

Friend NotInheritable Class DAO_DAODatabases
    Inherits DAO_DAOCollection(Of DAO.Database, DAODatabase)

    Private ReadOnly _col As DAO.Databases
    Private ReadOnly _workspace As DAO_DAOWorkspace

    Public Sub New(ByVal col As DAO.Databases, ByVal workspace As DAO_DAOWorkspace)
        _col = col
        _workspace = workspace
    End Sub

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return _col.Count
        End Get
    End Property

    Public Overrides Function GetKey(ByVal indexOrName As Object) As DAO.Database
        Return _col.Item(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    Public Overrides Function NewObject(obj As DAO.Database) As DAODatabase
        ' Uses the two-argument constructor, so the wrapper's Connection is built lazily on first
        ' read.
        Return New DAODatabase(New DAO_DAODatabase(obj, _workspace))
    End Function

    ''' <summary>
    ''' Refreshes only the native collection; cached wrappers catch up on the next enumeration or
    ''' lookup miss.
    ''' </summary>
    Public Overrides Sub Refresh()
        _col.Refresh()
    End Sub
End Class
