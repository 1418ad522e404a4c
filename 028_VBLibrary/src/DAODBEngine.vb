Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Represents the Microsoft Jet database engine.
''' </summary>
''' <seealso href="https://docs.microsoft.com/en-us/office/client-developer/access/desktop-database-reference/dbengine-object-dao" />
<DefaultProperty(NameOf(DAODBEngine.Item))>
<VB6Object("DAO.DBEngine")>
Public NotInheritable Class DAODBEngine
    Inherits DAOObject

    ''' <summary>
    ''' Backend chosen by DAOFactory when this wrapper was built; every member below forwards to it.
    ''' </summary>
    Private ReadOnly _obj As IDAODBEngine

    ''' <summary>
    ''' Asks DAOFactory for a backend using the Implementation in effect at this moment. Changing
    ''' DAOFactory.Implementation later does not affect this instance.
    ''' </summary>
    Public Sub New()
        Me.New(DAOFactory.CreateDBEngine())
    End Sub

    ''' <summary>
    ''' Wraps an existing backend. There is no null check, so a Nothing argument fails only on the
    ''' first member call.
    ''' </summary>
    Friend Sub New(obj As IDAODBEngine)
        _obj = obj
    End Sub

    ''' <summary>
    ''' Begins a transaction.
    ''' </summary>
    Public Sub BeginTrans()
        _obj.BeginTrans()
    End Sub

    ''' <summary>
    ''' Ends the transaction and saves the changes.
    ''' </summary>
    ''' <param name="option">A <see cref="DAOEnums.CommitTransOptionsEnum"/> constant that specifies a characteristic of the CommitTrans method.</param>
    Public Sub CommitTrans(Optional ByVal [option] As Integer = 0)
        ' The default of 0 passes no option. The only defined flag is dbForceOSFlush (1).
        _obj.CommitTrans([option])
    End Sub

    Public Sub CompactDatabase(ByVal srcName As String, ByVal dstName As String, Optional ByVal dstLocale As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal srcLocale As Object = Nothing)
        _obj.CompactDatabase(srcName, dstName, dstLocale, options, srcLocale)
    End Sub

    ''' <summary>
    ''' Creates a new <see cref="DAODatabase"/> object. Once you have created this object, you can use it like any other Database object and call the Open method with it.
    ''' The default Workspace object automatically appends the new database to its Databases collection.
    ''' </summary>
    Public Function CreateDatabase(name As String, locale As String, Optional [option] As Object = Nothing) As DAODatabase
        Return _obj.CreateDatabase(name, locale, [option])
    End Function

    ''' <summary>
    ''' Creates a new <see cref="DAOWorkspace"/> object.
    ''' </summary>
    Public Function CreateWorkspace(name As String, userName As String, password As String, Optional useType As Object = Nothing) As DAOWorkspace
        Return _obj.CreateWorkspace(name, userName, password, useType)
    End Function

    ''' <summary>
    ''' Releases all locks held by the database user.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete>
    Public Sub FreeLocks()
        _obj.FreeLocks()
    End Sub

    ''' <summary>
    ''' Hands the backend's underlying object to other wrappers; the engine itself adds nothing.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    ''' <summary>
    ''' Runs the Microsoft Jet database engine in the background. The Idle method can help keep performance from degrading in situations where your application is processing events, lengthy queries, or other operations with short idle periods.
    ''' </summary>
    Public Sub Idle(Optional action As Object = Nothing)
        ' The action takes IdleEnum values, which can be combined: dbFreeLocks Or dbRefreshCache =
        ' 9. Nothing is forwarded when it is omitted.
        _obj.Idle(action)
    End Sub

    ''' <summary>
    ''' Returns a value that provides information on performance and locking.
    ''' </summary>
    Public Function ISAMStats(statNum As Integer, Optional reset As Object = Nothing) As Integer
        Return _obj.ISAMStats(statNum, reset)
    End Function

    Public Function OpenConnection(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAOConnection
        Return _obj.OpenConnection(name, options, [readOnly], connect)
    End Function

    Public Function OpenDatabase(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAODatabase
        Return _obj.OpenDatabase(name, options, [readOnly], connect)
    End Function

    Public Sub RegisterDatabase(dsn As String, driver As String, silent As Boolean, sttributes As String)
        _obj.RegisterDatabase(dsn, driver, silent, sttributes)
    End Sub

    Public Sub RepairDatabase(name As String)
        _obj.RepairDatabase(name)
    End Sub

    ''' <summary>
    ''' Cancel any changes made to data and end the transaction.
    ''' </summary>
    Public Sub Rollback()
        _obj.Rollback()
    End Sub

    ''' <summary>
    ''' Hidden from IntelliSense and marked obsolete, but still forwarded so that existing callers
    ''' compile and run.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete>
    Public Sub SetDataAccessOption([option] As Integer, value As Object)
        _obj.SetDataAccessOption([option], value)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete>
    Public Sub SetDefaultWorkspace(name As String, password As String)
        _obj.SetDefaultWorkspace(name, password)
    End Sub

    Public Sub SetOption([option] As Integer, value As Object)
        _obj.SetOption([option], value)
    End Sub

    ''' <summary>
    ''' Write-only because no getter is exposed. Callers cannot read the password back through this
    ''' class.
    ''' </summary>
    Public WriteOnly Property DefaultPassword As String
        Set
            _obj.DefaultPassword = Value
        End Set
    End Property

    Public Property DefaultType As Integer
        Get
            Return _obj.DefaultType
        End Get
        Set
            _obj.DefaultType = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only for the same reason as DefaultPassword.
    ''' </summary>
    Public WriteOnly Property DefaultUser As String
        Set
            _obj.DefaultUser = Value
        End Set
    End Property

    Public ReadOnly Property Errors As DAOErrors
        Get
            Return _obj.Errors
        End Get
    End Property

    Public Property IniPath As String
        Get
            Return _obj.IniPath
        End Get
        Set
            _obj.IniPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Default member (DispId 0). engine(x) is the same as engine.Workspaces(x), so indexing rules
    ''' come from the Workspaces collection.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(indexOrName As Object) As DAOWorkspace
        Get
            Return Workspaces(indexOrName)
        End Get
    End Property

    Public Property LoginTimeout As Integer
        Get
            Return _obj.LoginTimeout
        End Get
        Set
            _obj.LoginTimeout = Value
        End Set
    End Property

    Public Property SystemDB As String
        Get
            Return _obj.SystemDB
        End Get
        Set
            _obj.SystemDB = Value
        End Set
    End Property

    Public ReadOnly Property Version As String
        Get
            Return _obj.Version
        End Get
    End Property

    Public ReadOnly Property Workspaces As DAOWorkspaces
        Get
            Return _obj.Workspaces
        End Get
    End Property
End Class
