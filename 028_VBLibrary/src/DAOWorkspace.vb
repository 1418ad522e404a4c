' Public workspace wrapper that forwards transactions, database and connection opening, and
' settings to the IDAOWorkspace backend in _obj. There is no public constructor: instances come
' from the Friend constructor or from FromNativeObject, which hands a native workspace to
' DAOFactory. Databases and connections opened here come back as DAODatabase and DAOConnection,
' and the default Item member looks up an open database by position or name through Databases.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty("Item")>
<VB6Object("DAO.Workspace")>
Public NotInheritable Class DAOWorkspace
    Inherits DAOObject

    ''' <summary>
    ''' Fixed at construction; every member, including Item through Databases, ends in a call on it.
    ''' </summary>
    Private ReadOnly _obj As IDAOWorkspace

    Friend Sub New(ByVal obj As IDAOWorkspace)
        _obj = obj
    End Sub

    Public Sub BeginTrans()
        _obj.BeginTrans()
    End Sub

    Public Sub Close()
        _obj.Close()
    End Sub

    ''' <summary>
    ''' Options defaults to 0 and is passed to the backend as is.
    ''' </summary>
    Public Sub CommitTrans(Optional ByVal Options As Integer = 0)
        _obj.CommitTrans(Options)
    End Sub

    ''' <summary>
    ''' The parameter is bracketed because Option is a VB keyword; when omitted it reaches the
    ''' backend as Nothing.
    ''' </summary>
    Public Function CreateDatabase(ByVal name As String,
                                   ByVal connect As String,
                                   Optional ByVal [option] As Object = Nothing) As DAODatabase

        Return _obj.CreateDatabase(name, connect, [option])
    End Function

    ''' <summary>
    ''' Public entry point for wrapping a native workspace; the conversion itself is left to
    ''' DAOFactory.FromNativeWorkspace.
    ''' </summary>
    Public Shared Function FromNativeObject(ByVal obj As Object) As DAOWorkspace
        Return DAOFactory.FromNativeWorkspace(obj)
    End Function

    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    ''' <summary>
    ''' ReadOnly is a VB keyword, hence the brackets; omitted optionals reach the backend as
    ''' Nothing.
    ''' </summary>
    Public Function OpenConnection(ByVal name As String,
                                   Optional ByVal options As Object = Nothing,
                                   Optional ByVal [readOnly] As Object = Nothing,
                                   Optional ByVal connect As String = Nothing) As DAOConnection

        Return _obj.OpenConnection(name, options, [readOnly], connect)
    End Function

    Public Function OpenDatabase(ByVal name As String,
                                 Optional ByVal options As Object = Nothing,
                                 Optional ByVal [readOnly] As Object = Nothing,
                                 Optional ByVal connect As String = Nothing) As DAODatabase

        Return _obj.OpenDatabase(name, options, [readOnly], connect)
    End Function

    Public Sub Rollback()
        _obj.Rollback()
    End Sub

    Public ReadOnly Property Connections() As DAOConnections
        Get
            Return _obj.Connections
        End Get
    End Property

    Public ReadOnly Property Databases() As DAODatabases
        Get
            Return _obj.Databases
        End Get
    End Property

    Public Property DefaultCursorDriver() As Integer
        Get
            Return _obj.DefaultCursorDriver
        End Get
        Set(ByVal value As Integer)
            _obj.DefaultCursorDriver = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden only from the debugger's variable views; reads and writes still go to the backend.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property IsolateODBCTrans() As Integer
        Get
            Return _obj.IsolateODBCTrans
        End Get
        Set(ByVal value As Integer)
            _obj.IsolateODBCTrans = value
        End Set
    End Property

    ''' <summary>
    ''' DispId(0) makes Item the COM default member, so ws(0) returns the same DAODatabase as
    ''' ws.Databases(0).
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal indexOrName As Object) As DAODatabase
        Get
            Return Databases(indexOrName)
        End Get
    End Property

    Public Property LoginTimeout() As Integer
        Get
            Return _obj.LoginTimeout
        End Get
        Set(ByVal value As Integer)
            _obj.LoginTimeout = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _obj.Name
        End Get
        Set(value As String)
            _obj.Name = value
        End Set
    End Property

    ''' <summary>
    ''' Friend, so only library code can read whether the backend reports an open transaction.
    ''' </summary>
    Friend ReadOnly Property Transaction() As Boolean
        Get
            Return _obj.Transaction
        End Get
    End Property

    Public ReadOnly Property Type() As Integer
        Get
            Return _obj.Type
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return _obj.UserName
        End Get
    End Property

End Class
