' Connection collection adapter whose cache keys are the native DAO.Connection objects themselves,
' each wrapped in a DAOConnection tied to the workspace given at construction.
Imports System.ComponentModel

Friend NotInheritable Class DAO_DAOConnections
    Inherits DAO_DAOCollection(Of DAO.Connection, DAOConnection)

    Private ReadOnly _col As DAO.Connections
    Private ReadOnly _workspace As DAO_DAOWorkspace

    Public Sub New(ByVal col As DAO.Connections, ByVal workspace As DAO_DAOWorkspace)
        _col = col
        _workspace = workspace
    End Sub

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return _col.Count
        End Get
    End Property

    ''' <summary>
    ''' Resolves a position or name to the native connection, which then serves as the cache key.
    ''' </summary>
    Public Overrides Function GetKey(ByVal indexOrName As Object) As DAO.Connection
        Return _col.Item(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    Public Overrides Function NewObject(obj As DAO.Connection) As DAOConnection
        Return New DAOConnection(New DAO_DAOConnection(obj, _workspace))
    End Function

    ''' <summary>
    ''' Refreshes only the native collection; cached wrappers catch up on the next enumeration or
    ''' lookup miss.
    ''' </summary>
    Public Overrides Sub Refresh()
        _col.Refresh()
    End Sub
End Class
