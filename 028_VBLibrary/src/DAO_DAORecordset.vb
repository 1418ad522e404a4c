' Wraps a DAO.Recordset COM object behind IDAORecordset and forwards nearly every method and
' property to it unchanged. Optional Object arguments go through FixMissing before they reach DAO.
' Optional Integer and Boolean arguments are forwarded with their declared defaults. Any DAO
' object a call returns (a clone, a child recordset, a query definition, a connection, fields or
' indexes) is wrapped in a new pair of this library's wrapper classes. Fields and Indexes are
' built once and then cached. Close is guarded by a local flag, while Release drops the COM
' reference without closing anything.
Imports VBLibrary.Functions
Friend NotInheritable Class DAO_DAORecordset
    Implements IDAORecordset

    ''' <summary>
    ''' The wrapped COM recordset. Every member except Close's guard reads or calls it, and it is
    ''' fixed for the wrapper's lifetime. GetObject hands it out so other wrappers can pass the raw
    ''' object back into DAO.
    ''' </summary>
    Private ReadOnly _obj As DAO.Recordset

    ''' <summary>
    ''' The argument is stored without any check. If Nothing is passed, construction still succeeds,
    ''' and the first member that touches _obj throws instead.
    ''' </summary>
    Public Sub New(obj As DAO.Recordset)
        Me._obj = obj
    End Sub

    ''' <summary>
    ''' Only Close reads or sets this flag; no other member checks it. After Close, calls such as
    ''' MoveNext still go to the DAO object.
    ''' </summary>
    Private _closed As Boolean

    Public Sub AddNew() Implements IDAORecordset.AddNew
        _obj.AddNew()
    End Sub

    Public Sub Cancel() Implements IDAORecordset.Cancel
        _obj.Cancel()
    End Sub

    ''' <summary>
    ''' The default of 1 is passed straight to DAO, and any other integer is forwarded as is.
    ''' </summary>
    Public Sub CancelUpdate(Optional updateType As Integer = 1) Implements IDAORecordset.CancelUpdate
        _obj.CancelUpdate(updateType)
    End Sub

    ''' <summary>
    ''' The clone gets its own wrapper with its own _closed flag and its own Fields and Indexes
    ''' caches. Closing the clone therefore does not mark this wrapper as closed, and the reverse
    ''' also holds.
    ''' </summary>
    Public Function Clone() As DAORecordset Implements IDAORecordset.Clone
        Return New DAORecordset(New DAO_DAORecordset(_obj.Clone()))
    End Function

    Public Sub Close() Implements IDAORecordset.Close
        ' The flag is set before the DAO call. If _obj.Close throws, later Close calls on this
        ' wrapper return at once and never retry.
        If Not (_closed) Then
            _closed = True
            _obj.Close()
        End If
    End Sub

    ''' <summary>
    ''' DAO's copy is returned in a new DAOQueryDef wrapper, so this method builds a fresh wrapper
    ''' on every call.
    ''' </summary>
    Public Function CopyQueryDef() As DAOQueryDef Implements IDAORecordset.CopyQueryDef
        Return New DAOQueryDef(New DAO_DAOQueryDef(_obj.CopyQueryDef()))
    End Function

    Public Sub Delete() Implements IDAORecordset.Delete
        _obj.Delete()
    End Sub

    Public Sub Edit() Implements IDAORecordset.Edit
        _obj.Edit()
    End Sub

    ''' <summary>
    ''' Both arguments go through FixMissing, like every optional Object argument in this class, so
    ''' a caller may leave either one out.
    ''' </summary>
    Public Sub FillCache(Optional rows As Object = Nothing, Optional startBookmark As Object = Nothing) Implements IDAORecordset.FillCache
        _obj.FillCache(FixMissing([rows]), FixMissing(startBookmark))
    End Sub

    Public Sub FindFirst(criteria As String) Implements IDAORecordset.FindFirst
        _obj.FindFirst(criteria)
    End Sub

    Public Sub FindLast(criteria As String) Implements IDAORecordset.FindLast
        _obj.FindLast(criteria)
    End Sub

    Public Sub FindNext(criteria As String) Implements IDAORecordset.FindNext
        _obj.FindNext(criteria)
    End Sub

    Public Sub FindPrevious(criteria As String) Implements IDAORecordset.FindPrevious
        _obj.FindPrevious(criteria)
    End Sub

    ''' <summary>
    ''' Returns the raw DAO.Recordset, not a copy. Changes made through it show up through this
    ''' wrapper too.
    ''' </summary>
    Public Function GetObject() As Object Implements IDAORecordset.GetObject
        Return _obj
    End Function

    Public Function GetRows(Optional numRows As Object = Nothing) As Object Implements IDAORecordset.GetRows
        Return _obj.GetRows(FixMissing(numRows))
    End Function

    ''' <summary>
    ''' Rows is forwarded without a range check. StartBookmark is optional and goes through
    ''' FixMissing.
    ''' </summary>
    Public Sub Move(rows As Integer, Optional startBookmark As Object = Nothing) Implements IDAORecordset.Move
        _obj.Move(rows, FixMissing(startBookmark))
    End Sub

    Public Sub MoveFirst() Implements IDAORecordset.MoveFirst
        _obj.MoveFirst()
    End Sub

    ''' <summary>
    ''' Options defaults to 0 and is forwarded as given.
    ''' </summary>
    Public Sub MoveLast(Optional options As Integer = 0) Implements IDAORecordset.MoveLast
        _obj.MoveLast(options)
    End Sub

    Public Sub MoveNext() Implements IDAORecordset.MoveNext
        _obj.MoveNext()
    End Sub

    Public Sub MovePrevious() Implements IDAORecordset.MovePrevious
        _obj.MovePrevious()
    End Sub

    Public Function NextRecordset() As Boolean Implements IDAORecordset.NextRecordset
        Return _obj.NextRecordset()
    End Function

    ''' <summary>
    ''' The recordset DAO opens from this one gets an independent wrapper with its own close flag
    ''' and caches.
    ''' </summary>
    Public Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing) As DAORecordset Implements IDAORecordset.OpenRecordset
        Return New DAORecordset(New DAO_DAORecordset(_obj.OpenRecordset(FixMissing(type), FixMissing(options))))
    End Function

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject on _obj, without calling Close and without touching _closed.
    ''' Once the runtime wrapper's count reaches zero, any later member that uses _obj from this
    ''' wrapper throws. The cached Fields and Indexes wrappers are left as they are.
    ''' </summary>
    Public Sub Release() Implements IDAORecordset.Release
        System.Runtime.InteropServices.Marshal.ReleaseComObject(Me._obj)
    End Sub

    Public Sub Requery(Optional newQueryDef As Object = Nothing) Implements IDAORecordset.Requery
        _obj.Requery(FixMissing([newQueryDef]))
    End Sub

    ''' <summary>
    ''' Key1 is required but still goes through FixMissing, the same as the twelve optional keys.
    ''' All thirteen are forwarded in order after the comparison string.
    ''' </summary>
    Public Sub Seek(comparison As String, key1 As Object, Optional key2 As Object = Nothing, Optional key3 As Object = Nothing, Optional key4 As Object = Nothing, Optional key5 As Object = Nothing, Optional key6 As Object = Nothing, Optional key7 As Object = Nothing, Optional key8 As Object = Nothing, Optional key9 As Object = Nothing, Optional key10 As Object = Nothing, Optional key11 As Object = Nothing, Optional key12 As Object = Nothing, Optional key13 As Object = Nothing) Implements IDAORecordset.Seek
        _obj.Seek(comparison, FixMissing(key1), FixMissing(key2), FixMissing(key3), FixMissing(key4), FixMissing(key5), FixMissing(key6), FixMissing(key7), FixMissing(key8), FixMissing(key9), FixMissing(key10), FixMissing(key11), FixMissing(key12), FixMissing(key13))
    End Sub

    ''' <summary>
    ''' Both defaults, 1 and False, are forwarded directly to DAO.Update.
    ''' </summary>
    Public Sub Update(Optional updateType As Integer = 1, Optional force As Boolean = False) Implements IDAORecordset.Update
        _obj.Update(updateType, force)
    End Sub

    Public Property AbsolutePosition As Integer Implements IDAORecordset.AbsolutePosition
        Get
            Return _obj.AbsolutePosition
        End Get
        Set(value As Integer)
            _obj.AbsolutePosition = value
        End Set
    End Property

    ''' <summary>
    ''' Properties marked this way are hidden from debugger variable windows. As a result,
    ''' inspecting the wrapper does not run these getters against the COM object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property BatchCollisionCount As Integer Implements IDAORecordset.BatchCollisionCount
        Get
            Return _obj.BatchCollisionCount
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property BatchCollisions As Object Implements IDAORecordset.BatchCollisions
        Get
            Return _obj.BatchCollisions
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property BatchSize As Integer Implements IDAORecordset.BatchSize
        Get
            Return _obj.BatchSize
        End Get
        Set(value As Integer)
            _obj.BatchSize = value
        End Set
    End Property

    Public ReadOnly Property BOF As Boolean Implements IDAORecordset.BOF
        Get
            Return _obj.BOF
        End Get
    End Property

    ''' <summary>
    ''' The getter returns DAO's bookmark value as a byte array. Writing a saved value back through
    ''' the setter asks DAO to move to that record.
    ''' </summary>
    Public Property Bookmark As Byte() Implements IDAORecordset.Bookmark
        Get
            Return _obj.Bookmark
        End Get
        Set(value As Byte())
            _obj.Bookmark = value
        End Set
    End Property

    Public ReadOnly Property Bookmarkable As Boolean Implements IDAORecordset.Bookmarkable
        Get
            Return _obj.Bookmarkable
        End Get
    End Property

    Public Property CacheSize As Integer Implements IDAORecordset.CacheSize
        Get
            Return _obj.CacheSize
        End Get
        Set(value As Integer)
            _obj.CacheSize = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property CacheStart As Byte() Implements IDAORecordset.CacheStart
        Get
            Return _obj.CacheStart
        End Get
        Set(value As Byte())
            _obj.CacheStart = value
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new DAOConnection wrapper and passes Nothing as its second constructor
    ''' argument, so two reads return different wrapper instances. The setter unwraps the value with
    ''' GetObject; assigning Nothing throws a NullReferenceException before DAO is reached.
    ''' </summary>
    Public Property Connection As DAOConnection Implements IDAORecordset.Connection
        Get
            Return New DAOConnection(New DAO_DAOConnection(_obj.Connection, Nothing))
        End Get
        Set(value As DAOConnection)
            _obj.Connection = value.GetObject()
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property DateCreated As Object Implements IDAORecordset.DateCreated
        Get
            Return _obj.DateCreated
        End Get
    End Property

    Public ReadOnly Property EditMode As Integer Implements IDAORecordset.EditMode
        Get
            Return _obj.EditMode
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean Implements IDAORecordset.EOF
        Get
            Return _obj.EOF
        End Get
    End Property

    ''' <summary>
    ''' Starts as Nothing and is filled on the first read of Fields.
    ''' </summary>
    Private _fields As DAOFields

    ''' <summary>
    ''' The first read wraps _obj.Fields, and every later read returns that same wrapper instead of
    ''' building a new one.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields Implements IDAORecordset.Fields
        Get
            If _fields Is Nothing Then
                _fields = New DAOFields(New DAO_DAOFields(_obj.Fields))
            End If
            Return _fields
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Filter As String Implements IDAORecordset.Filter
        Get
            Return _obj.Filter
        End Get
        Set(value As String)
            _obj.Filter = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Index As String Implements IDAORecordset.Index
        Get
            Return _obj.Index
        End Get
        Set(value As String)
            _obj.Index = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy cache for Indexes; it follows the same first-read rule as _fields.
    ''' </summary>
    Private _indexes As DAOIndexes

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Indexes As DAOIndexes Implements IDAORecordset.Indexes
        Get
            If _indexes Is Nothing Then
                _indexes = New DAOIndexes(New DAO_DAOIndexes(_obj.Indexes))
            End If
            Return _indexes
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property LastModified As Byte() Implements IDAORecordset.LastModified
        Get
            Return _obj.LastModified
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property LastUpdated As Object Implements IDAORecordset.LastUpdated
        Get
            Return _obj.LastUpdated
        End Get
    End Property

    Public Property LockEdits As Boolean Implements IDAORecordset.LockEdits
        Get
            Return _obj.LockEdits
        End Get
        Set(value As Boolean)
            _obj.LockEdits = value
        End Set
    End Property

    Public ReadOnly Property Name As String Implements IDAORecordset.Name
        Get
            Return _obj.Name
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property NoMatch As Boolean Implements IDAORecordset.NoMatch
        Get
            Return _obj.NoMatch
        End Get
    End Property

    ''' <summary>
    ''' A Single value that is passed through without any range check in the wrapper.
    ''' </summary>
    Public Property PercentPosition As Single Implements IDAORecordset.PercentPosition
        Get
            Return _obj.PercentPosition
        End Get
        Set(value As Single)
            _obj.PercentPosition = value
        End Set
    End Property

    Public ReadOnly Property RecordCount As Integer Implements IDAORecordset.RecordCount
        Get
            Return _obj.RecordCount
        End Get
    End Property

    Public ReadOnly Property RecordStatus As Integer Implements IDAORecordset.RecordStatus
        Get
            Return _obj.RecordStatus
        End Get
    End Property

    Public ReadOnly Property Restartable As Boolean Implements IDAORecordset.Restartable
        Get
            Return _obj.Restartable
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Sort As String Implements IDAORecordset.Sort
        Get
            Return _obj.Sort
        End Get
        Set(value As String)
            _obj.Sort = value
        End Set
    End Property

    Public ReadOnly Property StillExecuting As Boolean Implements IDAORecordset.StillExecuting
        Get
            Return _obj.StillExecuting
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Transactions As Boolean Implements IDAORecordset.Transactions
        Get
            Return _obj.Transactions
        End Get
    End Property

    Public ReadOnly Property Type As Integer Implements IDAORecordset.Type
        Get
            Return _obj.Type
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean Implements IDAORecordset.Updatable
        Get
            Return _obj.Updatable
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property UpdateOptions As Integer Implements IDAORecordset.UpdateOptions
        Get
            Return _obj.UpdateOptions
        End Get
        Set(value As Integer)
            _obj.UpdateOptions = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ValidationRule As String Implements IDAORecordset.ValidationRule
        Get
            Return _obj.ValidationRule
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ValidationText As String Implements IDAORecordset.ValidationText
        Get
            Return _obj.ValidationText
        End Get
    End Property

End Class
