''' <summary>
''' Stands for a DAO workspace whose databases live in a DAODatabases collection created on first
''' use: OpenDatabase adds each new database under a fresh GUID key, and BeginTrans, CommitTrans and
''' Rollback pass straight to the first database in that collection while a flag records whether a
''' transaction is open. Close closes every database it holds, and the remaining properties only
''' keep or report simple values.
''' </summary>
Friend NotInheritable Class ADO_DAOWorkspace
    Implements IDAOWorkspace

    Public Sub BeginTrans() Implements IDAOWorkspace.BeginTrans
        ' First() throws InvalidOperationException when Databases is empty; only the first
        ' database in enumeration order takes part in the transaction.
        Databases.First().BeginTrans()
        ' _Transaction and _transaction name the same field, since VB names ignore case; it is set
        ' only after the database call returns, so a failed BeginTrans leaves Transaction False.
        _Transaction = True
    End Sub

    Public Sub Close() Implements IDAOWorkspace.Close
        'Close all Database.
        For Each db In Databases.ToList()
            db.Close()
        Next
    End Sub

    Public Sub CommitTrans(Optional ByVal options As Integer = 0) Implements IDAOWorkspace.CommitTrans
        'Commit database transaction.
        Databases.First().CommitTrans(options)
        ' Cleared only after the commit returns; if it throws, Transaction still reads True.
        _Transaction = False
    End Sub

    Private _connections As DAOConnections
    Public ReadOnly Property Connections As DAOConnections Implements IDAOWorkspace.Connections
        Get
            ' Created on first read and kept for the workspace's lifetime.
            If _connections Is Nothing Then
                _connections = New DAOConnections(New ADO_DAOConnections)
            End If
            Return _connections
        End Get
    End Property


    Public Function CreateDatabase(ByVal name As String, ByVal connect As String, Optional ByVal [option] As Object = Nothing) As DAODatabase Implements IDAOWorkspace.CreateDatabase
        Throw New NotImplementedException()
    End Function

    Private _databases As DAODatabases
    Public ReadOnly Property Databases As DAODatabases Implements IDAOWorkspace.Databases
        Get
            ' Created on first use; OpenDatabase, Close and the transaction methods all go through
            ' this property.
            If _databases Is Nothing Then
                _databases = New DAODatabases(New ADO_DAODatabases)
            End If
            Return _databases
        End Get
    End Property

    Private _DefaultCursorDriver As Integer
    Public Property DefaultCursorDriver As Integer Implements IDAOWorkspace.DefaultCursorDriver
        Get
            Return _DefaultCursorDriver
        End Get
        Set(ByVal value As Integer)
            _DefaultCursorDriver = value
        End Set
    End Property

    Private _IsolateODBCTrans As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property IsolateODBCTrans As Integer Implements IDAOWorkspace.IsolateODBCTrans
        Get
            Return _IsolateODBCTrans
        End Get
        Set(ByVal value As Integer)
            _IsolateODBCTrans = value
        End Set
    End Property

    Private _LoginTimeout As Integer
    Public Property LoginTimeout As Integer Implements IDAOWorkspace.LoginTimeout
        Get
            Return _LoginTimeout
        End Get
        Set(ByVal value As Integer)
            _LoginTimeout = value
        End Set
    End Property

    Private _Name As String
    Public Property Name As String Implements IDAOWorkspace.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _transaction As Boolean
    Public ReadOnly Property Transaction As Boolean Implements IDAOWorkspace.Transaction
        Get
            'Transaction opens or closed.
            Return _transaction
        End Get
    End Property

    Public ReadOnly Property Type As Integer Implements IDAOWorkspace.Type
        Get
            'This property does not available in ADO.
            Return 0
        End Get
    End Property

    Public Function OpenConnection(ByVal name As String, Optional ByVal options As Object = Nothing, Optional ByVal [readOnly] As Object = Nothing, Optional ByVal connect As String = Nothing) As DAOConnection Implements IDAOWorkspace.OpenConnection
        Throw New NotImplementedException()
    End Function

    Public Function OpenDatabase(ByVal name As String, Optional ByVal options As Object = Nothing, Optional ByVal [readOnly] As Object = Nothing, Optional ByVal connect As String = Nothing) As DAODatabase Implements IDAOWorkspace.OpenDatabase
        ' A GUID key, not the name, so opening the same name twice adds two separate entries.
        Dim key = System.Guid.NewGuid.ToString()
        ' The database gets the workspace and its own key, the same key it is filed under here.
        Dim db = New DAODatabase(New ADO_DAODatabase(Me, key, name, connect))
        Databases.Add(key, db)
        Return db
    End Function

    Public ReadOnly Property UserName As String Implements IDAOWorkspace.UserName
        Get
            'This property does not available in ADO.
            Return String.Empty
        End Get
    End Property

    Public Sub Rollback() Implements IDAOWorkspace.Rollback
        'Rollback database transaction.
        Databases.First().Rollback()
        ' As in CommitTrans, the flag is cleared only after the rollback returns.
        _Transaction = False
    End Sub

    Public Shared Function FromNativeObject(ByVal obj As Object) As DAOWorkspace
        Throw New NotImplementedException()
    End Function

    Public Function GetObject() As Object Implements IDAOWorkspace.GetObject
        Throw New NotImplementedException()
    End Function

End Class
