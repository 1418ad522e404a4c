' Adapts a native DAO.Database to IDAODatabase, forwarding most members directly and wrapping
' returned DAO objects in the library's own types. Connection and the QueryDefs, Recordsets,
' Relations and TableDefs wrappers are built on first read and cached in fields. Execute and
' OpenRecordset recover once from a dropped connection: when ConnectionLost holds, Reconnect
' reopens the database through the owning workspace with the same connect string and clears the
' cached wrappers, then the call is repeated. Close is guarded by a flag so the native Close runs
' at most once.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Friend NotInheritable Class DAO_DAODatabase
    Implements IDAODatabase

    ''' <summary>
    ''' Not read-only because Reconnect replaces it with a newly opened database.
    ''' </summary>
    Private _obj As DAO.Database
    ''' <summary>
    ''' Set by Close; once True, later Close calls skip the native call.
    ''' </summary>
    Private _closed As Boolean
    ''' <summary>
    ''' Either the connection given to the constructor or one built lazily by Connection; Reconnect
    ''' clears it.
    ''' </summary>
    Private _connection As DAOConnection
    Private _recordsets As DAORecordsets
    Private _querydefs As DAOQueryDefs
    Private _relations As DAORelations
    Private _tabledefs As DAOTableDefs

    ''' <summary>
    ''' Gives Reconnect the native workspace and ConnectionLost the transaction state, and is passed
    ''' on to connection wrappers.
    ''' </summary>
    Private ReadOnly _workspace As DAO_DAOWorkspace

    Public Sub New(ByVal obj As DAO.Database, ByVal workspace As DAO_DAOWorkspace)
        ' Passes Nothing for the connection, so Connection builds it on first read.
        Me.New(obj, workspace, Nothing)
    End Sub

    Public Sub New(ByVal obj As DAO.Database, ByVal workspace As DAO_DAOWorkspace, ByVal connection As DAOConnection)
        _obj = obj
        _workspace = workspace
        _connection = connection
    End Sub

    Public Sub BeginTrans() Implements IDAODatabase.BeginTrans
        _obj.BeginTrans()
    End Sub

    Public Sub Close() Implements IDAODatabase.Close
        ' The flag is set before the native call, so even if the native Close throws, a later
        ' Close does not call it again.
        If Not _closed Then
            _closed = True
            _obj.Close()
        End If
    End Sub

    Public Sub CommitTrans(Optional ByVal options As Integer = 0) Implements IDAODatabase.CommitTrans
        _obj.CommitTrans(options)
    End Sub

    Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef Implements IDAODatabase.CreateQueryDef
        ' Each optional argument passes through Functions.FixMissing before reaching the native
        ' method, and each call returns a new wrapper.
        Dim subObj As DAO.QueryDef = _obj.CreateQueryDef(Functions.FixMissing(name), Functions.FixMissing(sqlText))
        Return New DAOQueryDef(New DAO_DAOQueryDef(subObj))
    End Function

    Public Function CreateRelation(Optional ByVal name As Object = Nothing, Optional ByVal table As Object = Nothing, Optional ByVal foreignTable As Object = Nothing, Optional ByVal attributes As Object = Nothing) As DAORelation Implements IDAODatabase.CreateRelation
        Dim subObj As DAO.Relation = _obj.CreateRelation(Functions.FixMissing(name), Functions.FixMissing(table), Functions.FixMissing(foreignTable), Functions.FixMissing(attributes))
        Return New DAORelation(New DAO_DAORelation(subObj))
    End Function

    Public Function CreateTableDef(Optional ByVal name As Object = Nothing, Optional ByVal attributes As Object = Nothing, Optional ByVal sourceTableName As Object = Nothing, Optional ByVal connect As Object = Nothing) As DAOTableDef Implements IDAODatabase.CreateTableDef
        Dim subObj As DAO.TableDef = _obj.CreateTableDef(Functions.FixMissing(name), Functions.FixMissing(attributes), Functions.FixMissing(sourceTableName), Functions.FixMissing(connect))
        Return New DAOTableDef(New DAO_DAOTableDef(subObj))
    End Function

    Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing) Implements IDAODatabase.Execute
        ' The When filter is evaluated before the exception unwinds; if ConnectionLost is False
        ' the original exception propagates unchanged, and a failure in the single retry
        ' propagates from the Catch block.
        Try
            _obj.Execute(query, Functions.FixMissing(options))
        Catch When ConnectionLost
            Reconnect()
            _obj.Execute(query, Functions.FixMissing(options))
        End Try
    End Sub

    Public Function GetObject() As Object Implements IDAODatabase.GetObject
        Return _obj
    End Function

    Public Sub MakeReplica(ByVal pathName As String, ByVal description As String, Optional ByVal options As Object = Nothing) Implements IDAODatabase.MakeReplica
        _obj.MakeReplica(pathName, description, Functions.FixMissing(options))
    End Sub

    Public Sub NewPassword(ByVal bstrOld As String, ByVal bstrNew As String) Implements IDAODatabase.NewPassword
        _obj.NewPassword(bstrOld, bstrNew)
    End Sub

    Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset Implements IDAODatabase.OpenRecordset
        Dim subObj As DAO.Recordset = Nothing
        ' Same single-retry pattern as Execute; subObj holds the result of whichever call
        ' succeeded.
        Try
            subObj = _obj.OpenRecordset(name, Functions.FixMissing(type), Functions.FixMissing(options), Functions.FixMissing(lockEdit))
        Catch When ConnectionLost
            Reconnect()
            subObj = _obj.OpenRecordset(name, Functions.FixMissing(type), Functions.FixMissing(options), Functions.FixMissing(lockEdit))
        End Try
        ' Each call returns a new DAORecordset around a new DAO_DAORecordset.
        Return New DAORecordset(New DAO_DAORecordset(subObj))
    End Function

    Public Sub PopulatePartial(ByVal dbPathName As String) Implements IDAODatabase.PopulatePartial
        _obj.PopulatePartial(dbPathName)
    End Sub

    Private Sub Reconnect()
        ' CType throws InvalidCastException if the workspace backend's object is not a
        ' DAO.Workspace.
        Dim workspace = CType(_workspace.GetObject, DAO.Workspace)
        ' Arguments are evaluated before the assignment, so _obj.Connect still reads the old
        ' database's connect string; the empty name, dbDriverNoPrompt and read-only False reopen
        ' from that string without a driver prompt.
        _obj = workspace.OpenDatabase(String.Empty, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, _obj.Connect)
        ' These wrappers refer to the old native database's children, so all are cleared and
        ' rebuilt on their next read.
        _connection = Nothing
        _recordsets = Nothing
        _querydefs = Nothing
        _relations = Nothing
        _tabledefs = Nothing
    End Sub

    Public Sub Release() Implements IDAODatabase.Release
        ' Releases this wrapper's hold on the native COM database; it does not close the database
        ' or change _closed.
        Marshal.ReleaseComObject(_obj)
    End Sub

    Public Sub Rollback() Implements IDAODatabase.Rollback
        _obj.Rollback()
    End Sub

    Public Sub Synchronize(ByVal dbPathName As String, Optional ByVal exchangeType As Object = Nothing) Implements IDAODatabase.Synchronize
        _obj.Synchronize(dbPathName, Functions.FixMissing(exchangeType))
    End Sub

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property CollatingOrder() As Integer Implements IDAODatabase.CollatingOrder
        Get
            Return _obj.CollatingOrder
        End Get
    End Property

    Public Property Connect() As String Implements IDAODatabase.Connect
        Get
            Return _obj.Connect
        End Get
        Set(ByVal value As String)
            _obj.Connect = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Connection() As DAOConnection Implements IDAODatabase.Connection
        Get
            If _connection Is Nothing Then
                ' Passing New DAODatabase(Me) means the connection's Database property returns
                ' this same backend rather than building another.
                _connection = New DAOConnection(New DAO_DAOConnection(_obj.Connection, _workspace, New DAODatabase(Me)))
            End If
            Return _connection
        End Get
    End Property

    Private ReadOnly Property ConnectionLost() As Boolean
        Get
            ' Example: with no workspace transaction, two entries in DBEngine6.Errors and
            ' Errors(0).Description starting "08S01:", the result is True; with one error entry,
            ' or while a transaction is open, it is False.
            Return Not _workspace.Transaction AndAlso
                   VB6Methods.DBEngine6.Errors.Count > 1 AndAlso
                   VB6Methods.DBEngine6.Errors(0).Description.StartsWithAnyOf("01000:", "08S01:") 'ODBC and native provider
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property DesignMasterID() As String Implements IDAODatabase.DesignMasterID
        Get
            Return _obj.DesignMasterID
        End Get
        Set(ByVal value As String)
            _obj.DesignMasterID = value
        End Set
    End Property

    Public ReadOnly Property Name() As String Implements IDAODatabase.Name
        Get
            Return _obj.Name
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property QueryDefs() As DAOQueryDefs Implements IDAODatabase.QueryDefs
        Get
            If _querydefs Is Nothing Then
                _querydefs = New DAOQueryDefs(New DAO_DAOQueryDefs(_obj.QueryDefs))
            End If
            Return _querydefs
        End Get
    End Property

    Public Property QueryTimeout() As Integer Implements IDAODatabase.QueryTimeout
        Get
            Return _obj.QueryTimeout
        End Get
        Set(ByVal Timeout As Integer)
            ' CShort throws OverflowException for values outside the Short range.
            _obj.QueryTimeout = CShort(Timeout)
        End Set
    End Property

    Public ReadOnly Property RecordsAffected() As Integer Implements IDAODatabase.RecordsAffected
        Get
            Return _obj.RecordsAffected
        End Get
    End Property

    Public ReadOnly Property Recordsets() As DAORecordsets Implements IDAODatabase.Recordsets
        Get
            ' Cached until Reconnect clears it.
            If _recordsets Is Nothing Then
                _recordsets = New DAORecordsets(New DAO_DAORecordsets(_obj.Recordsets))
            End If
            Return _recordsets
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Relations() As DAORelations Implements IDAODatabase.Relations
        Get
            If _relations Is Nothing Then
                _relations = New DAORelations(New DAO_DAORelations(_obj.Relations))
            End If
            Return _relations
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ReplicaID() As String Implements IDAODatabase.ReplicaID
        Get
            Return _obj.ReplicaID
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property TableDefs() As DAOTableDefs Implements IDAODatabase.TableDefs
        Get
            If _tabledefs Is Nothing Then
                _tabledefs = New DAOTableDefs(New DAO_DAOTableDefs(_obj.TableDefs))
            End If
            Return _tabledefs
        End Get
    End Property

    Public ReadOnly Property Transactions() As Boolean Implements IDAODatabase.Transactions
        Get
            Return _obj.Transactions
        End Get
    End Property

    Public ReadOnly Property Updatable() As Boolean Implements IDAODatabase.Updatable
        Get
            Return _obj.Updatable
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Version() As String Implements IDAODatabase.Version
        Get
            Return _obj.Version
        End Get
    End Property
End Class
