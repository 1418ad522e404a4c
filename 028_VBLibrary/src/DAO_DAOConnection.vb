' Adapts a native DAO.Connection to IDAOConnection, forwarding members and wrapping the DAO
' objects it returns, except GetObject, which hands back the native connection. Database,
' QueryDefs and Recordsets wrappers are built on first read and cached for the object's lifetime,
' while CreateQueryDef and OpenRecordset build a fresh wrapper on each call. The workspace is
' handed on to the database wrapper, and a database given to the constructor is returned as is,
' which keeps a connection and its database pointing at each other without building new pairs.
Imports System.ComponentModel

Friend NotInheritable Class DAO_DAOConnection
    Implements IDAOConnection

    Private ReadOnly _obj As DAO.Connection
    ''' <summary>
    ''' Set by the three-argument constructor or on first read of Database; Nothing until then.
    ''' </summary>
    Private _database As DAODatabase
    Private _querydefs As DAOQueryDefs
    Private _recordsets As DAORecordsets

    Private ReadOnly _workspace As DAO_DAOWorkspace

    ''' <summary>
    ''' Leaves _database unset, so Database builds it lazily from the native connection.
    ''' </summary>
    Public Sub New(ByVal obj As DAO.Connection, ByVal workspace As DAO_DAOWorkspace)
        _obj = obj
        _workspace = workspace
    End Sub

    ''' <summary>
    ''' Used by DAO_DAODatabase.Connection, which passes the database wrapper this connection
    ''' belongs to.
    ''' </summary>
    Public Sub New(ByVal obj As DAO.Connection, ByVal workspace As DAO_DAOWorkspace, ByVal database As DAODatabase)
        _obj = obj
        _workspace = workspace
        _database = database
    End Sub

    Public Sub Cancel() Implements IDAOConnection.Cancel
        _obj.Cancel()
    End Sub

    Public Sub Close() Implements IDAOConnection.Close
        _obj.Close()
    End Sub

    Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef Implements IDAOConnection.CreateQueryDef
        ' Each call creates a new native query definition and a new wrapper; nothing is cached.
        Dim subObj As DAO.QueryDef = _obj.CreateQueryDef(Functions.FixMissing(name), Functions.FixMissing(sqlText))
        Return New DAOQueryDef(New DAO_DAOQueryDef(subObj))
    End Function

    Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing) Implements IDAOConnection.Execute
        _obj.Execute(query, Functions.FixMissing(options))
    End Sub

    Public Function GetObject() As Object Implements IDAOConnection.GetObject
        Return _obj
    End Function

    Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset Implements IDAOConnection.OpenRecordset
        Dim subObj As DAO.Recordset = _obj.OpenRecordset(name, Functions.FixMissing(type), Functions.FixMissing(options), Functions.FixMissing(lockEdit))
        Return New DAORecordset(New DAO_DAORecordset(subObj))
    End Function

    Public ReadOnly Property Connect() As String Implements IDAOConnection.Connect
        Get
            Return _obj.Connect
        End Get
    End Property

    Public ReadOnly Property Database() As DAODatabase Implements IDAOConnection.Database
        Get
            If _database Is Nothing Then
                ' Passing New DAOConnection(Me) means the new database's Connection property
                ' returns a wrapper over this same backend instead of building another.
                _database = New DAODatabase(New DAO_DAODatabase(_obj.Database, _workspace, New DAOConnection(Me)))
            End If
            Return _database
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IDAOConnection.Name
        Get
            Return _obj.Name
        End Get
    End Property

    Public ReadOnly Property QueryDefs() As DAOQueryDefs Implements IDAOConnection.QueryDefs
        Get
            If _querydefs Is Nothing Then
                _querydefs = New DAOQueryDefs(New DAO_DAOQueryDefs(_obj.QueryDefs))
            End If
            Return _querydefs
        End Get
    End Property

    Public Property QueryTimeout() As Integer Implements IDAOConnection.QueryTimeout
        Get
            Return _obj.QueryTimeout
        End Get
        Set(ByVal newQueryTimeout As Integer)
            ' CShort throws OverflowException for values outside -32768 to 32767, before the
            ' native property is touched.
            _obj.QueryTimeout = CShort(newQueryTimeout)
        End Set
    End Property

    Public ReadOnly Property RecordsAffected() As Integer Implements IDAOConnection.RecordsAffected
        Get
            Return _obj.RecordsAffected
        End Get
    End Property

    Public ReadOnly Property Recordsets() As DAORecordsets Implements IDAOConnection.Recordsets
        Get
            If _recordsets Is Nothing Then
                _recordsets = New DAORecordsets(New DAO_DAORecordsets(_obj.Recordsets))
            End If
            Return _recordsets
        End Get
    End Property

    Public ReadOnly Property StillExecuting() As Boolean Implements IDAOConnection.StillExecuting
        Get
            Return _obj.StillExecuting
        End Get
    End Property

    Public ReadOnly Property Transactions() As Boolean Implements IDAOConnection.Transactions
        Get
            Return _obj.Transactions
        End Get
    End Property

    Public ReadOnly Property Updatable() As Boolean Implements IDAOConnection.Updatable
        Get
            Return _obj.Updatable
        End Get
    End Property
End Class
