' Wraps a DAO.Workspace behind IDAOWorkspace. It keeps its own flag for whether a transaction is
' open through this wrapper. Databases and connections opened or created here are wrapped with
' this workspace as their owner and registered in the cached Databases or Connections wrapper.
' Those collection wrappers are created on first use and also receive this workspace. The
' remaining properties forward to DAO; IsolateODBCTrans is narrowed to a Short when it is set.
Imports VBLibrary.Functions
Friend NotInheritable Class DAO_DAOWorkspace
    Implements IDAOWorkspace

    ''' <summary>
    ''' The wrapped workspace, fixed by the constructor and returned as is by GetObject.
    ''' </summary>
    Private ReadOnly _obj As DAO.Workspace

    Public Sub New(ByVal obj As DAO.Workspace)
        Me._obj = obj
    End Sub

    ''' <summary>
    ''' Records only whether BeginTrans has run more recently than CommitTrans or Rollback on this
    ''' wrapper, not how deep the nesting goes. For example, BeginTrans, BeginTrans, CommitTrans
    ''' leaves it False.
    ''' </summary>
    Private _transaction As Boolean

    Public Sub BeginTrans() Implements IDAOWorkspace.BeginTrans
        ' The flag is set only after DAO's BeginTrans returns, so a call that throws leaves it
        ' unchanged.
        _obj.BeginTrans()
        _transaction = True
    End Sub

    ''' <summary>
    ''' Only forwards to DAO. It does not reset _transaction or clear the cached collection
    ''' wrappers.
    ''' </summary>
    Public Sub Close() Implements IDAOWorkspace.Close
        _obj.Close()
    End Sub

    Public Sub CommitTrans(Optional options As Integer = 0) Implements IDAOWorkspace.CommitTrans
        ' The flag is cleared only if the commit does not throw, so a failed commit leaves
        ' Transaction reporting True.
        _obj.CommitTrans(options)
        _transaction = False
    End Sub

    Public Function CreateDatabase(
                                          name As String,
                                          connect As String,
                                          Optional [option] As Object = Nothing) As DAODatabase Implements _
        IDAOWorkspace.CreateDatabase
        ' The optional argument goes through FixMissing. The new database is wrapped with Me as
        ' its owner, and the raw object and its wrapper are passed together to Databases.Add,
        ' which builds the Databases wrapper if it does not exist yet.
        Dim obj = _obj.CreateDatabase(name, connect, FixMissing([option]))
        Dim res = New DAODatabase(New DAO_DAODatabase(obj, Me))
        Databases.Add(obj, res)
        Return res
    End Function

    ''' <summary>
    ''' CType throws an InvalidCastException for an object that is not a DAO.Workspace. Nothing
    ''' passes the cast and gives a wrapper around Nothing.
    ''' </summary>
    Public Shared Function FromNativeObject(obj As Object) As DAOWorkspace
        Return New DAOWorkspace(
            New DAO_DAOWorkspace(
                CType(obj, DAO.Workspace)))
    End Function

    Public Function GetObject() As Object Implements IDAOWorkspace.GetObject
        Return _obj
    End Function

    Public Function OpenConnection(
                                          name As String,
                                          Optional options As Object = Nothing,
                                          Optional [readOnly] As Object = Nothing,
                                          Optional connect As String = Nothing) As DAOConnection Implements IDAOWorkspace.OpenConnection
        ' Options, readOnly and connect all go through FixMissing. The result is registered in
        ' Connections the same way CreateDatabase registers in Databases.
        Dim obj = _obj.OpenConnection(name, FixMissing(options), FixMissing([readOnly]), FixMissing(connect))
        Dim res = New DAOConnection(New DAO_DAOConnection(obj, Me))
        Connections.Add(obj, res)
        Return res
    End Function

    Public Function OpenDatabase(
                                        name As String,
                                        Optional options As Object = Nothing,
                                        Optional [readOnly] As Object = Nothing,
                                        Optional connect As String = Nothing) As DAODatabase Implements _
        IDAOWorkspace.OpenDatabase
        ' Follows the same steps as CreateDatabase: FixMissing on the optional arguments, a
        ' wrapper owned by this workspace, then Databases.Add with the raw object and the wrapper.
        Dim obj = _obj.OpenDatabase(name, FixMissing(options), FixMissing([readOnly]), FixMissing(connect))
        Dim res = New DAODatabase(New DAO_DAODatabase(obj, Me))
        Databases.Add(obj, res)
        Return res
    End Function

    Public Sub Rollback() Implements IDAOWorkspace.Rollback
        ' Clears the flag only after DAO's Rollback succeeds.
        _obj.Rollback()
        _transaction = False
    End Sub

    ''' <summary>
    ''' Created on first read of Connections, with this workspace passed to the collection wrapper.
    ''' </summary>
    Private _connections As DAOConnections

    Public ReadOnly Property Connections As DAOConnections Implements IDAOWorkspace.Connections
        Get
            If _connections Is Nothing Then
                _connections = New DAOConnections(New DAO_DAOConnections(_obj.Connections, Me))
            End If
            Return _connections
        End Get
    End Property

    ''' <summary>
    ''' Created on first read of Databases, or by the first Add from CreateDatabase or OpenDatabase.
    ''' </summary>
    Private _databases As DAODatabases

    Public ReadOnly Property Databases As DAODatabases Implements IDAOWorkspace.Databases
        Get
            If _databases Is Nothing Then
                _databases = New DAODatabases(New DAO_DAODatabases(_obj.Databases, Me))
            End If
            Return _databases
        End Get
    End Property

    Public Property DefaultCursorDriver As Integer Implements IDAOWorkspace.DefaultCursorDriver
        Get
            Return _obj.DefaultCursorDriver
        End Get
        Set(value As Integer)
            _obj.DefaultCursorDriver = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property IsolateODBCTrans As Integer Implements IDAOWorkspace.IsolateODBCTrans
        Get
            Return _obj.IsolateODBCTrans
        End Get
        Set(value As Integer)
            ' CShort narrows the value. Any value outside -32768 to 32767, such as 40000, throws
            ' an OverflowException before DAO is reached.
            _obj.IsolateODBCTrans = CShort(value)
        End Set
    End Property

    Public Property LoginTimeout As Integer Implements IDAOWorkspace.LoginTimeout
        Get
            Return _obj.LoginTimeout
        End Get
        Set(value As Integer)
            _obj.LoginTimeout = value
        End Set
    End Property

    Public Property Name As String Implements IDAOWorkspace.Name
        Get
            Return _obj.Name
        End Get
        Set(value As String)
            _obj.Name = value
        End Set
    End Property

    ''' <summary>
    ''' Reports the wrapper's own _transaction flag, not a value read from DAO.
    ''' </summary>
    Public ReadOnly Property Transaction As Boolean Implements IDAOWorkspace.Transaction
        Get
            Return _transaction
        End Get
    End Property

    Public ReadOnly Property Type As Integer Implements IDAOWorkspace.Type
        Get
            Return _obj.Type
        End Get
    End Property

    Public ReadOnly Property UserName As String Implements IDAOWorkspace.UserName
        Get
            Return _obj.UserName
        End Get
    End Property

End Class
