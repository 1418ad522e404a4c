' Internal interfaces for a data-access object model: engine, workspaces, connections, databases,
' recordsets, query and table definitions, fields, indexes, relations, parameters and errors, plus
' keyed collections and a factory. Every interface except the collections, IDAOError and
' IDAOFactory inherits IDAOObject, so each can return an untyped object through GetObject.
' Navigation members return concrete DAO types such as DAODatabase, DAORecordset or DAOFields, not
' these interfaces. Optional Object parameters default to Nothing, so an omitted argument arrives
' as Nothing.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Collections = System.Collections

''' <summary>
''' This is the root of the object interfaces; GetObject returns Object, leaving the concrete type
''' to each implementation.
''' </summary>
Friend Interface IDAOObject
    Function GetObject() As Object
End Interface
''' <summary>
''' Keyed collection where For Each works through IEnumerable(Of T), and Item takes Object so one
''' indexer accepts either a position or a name.
''' </summary>
Friend Interface IDAOCollection(Of T)
    Inherits Collections.Generic.IEnumerable(Of T)

    Sub Add(key As Object, value As T)
    Sub Refresh()
    Sub Remove(key As Object)
    ''' <summary>
    ''' Because Item is Default, callers can write coll(0) or coll("Name") without naming Item.
    ''' </summary>
    Default ReadOnly Property Item(indexOrName As Object) As T
End Interface
''' <summary>
''' Adds Append, which takes no key, and Delete, which takes a name string, alongside the inherited
''' Add(key, value) and Remove(key).
''' </summary>
Friend Interface IDAODynCollection(Of T)
    Inherits IDAOCollection(Of T)

    Sub Append(obj As T)
    Sub Delete(name As String)
End Interface

''' <summary>
''' All five error details are read-only; none can be set through this interface.
''' </summary>
Friend Interface IDAOError
    ReadOnly Property Description() As String
    ReadOnly Property HelpContext() As Integer
    ReadOnly Property HelpFile() As String
    ReadOnly Property Number() As Integer
    ReadOnly Property Source() As String
End Interface

''' <summary>
''' Most creation methods return interfaces, but FromNativeWorkspace takes an untyped object and
''' returns a concrete DAOWorkspace.
''' </summary>
Friend Interface IDAOFactory
    Function CreateField() As IDAOField
    Function CreateDBEngine() As IDAODBEngine
    Function CreateIndex() As IDAOIndex
    Function CreateTableDef() As IDAOTableDef
    Function FromNativeWorkspace(obj As Object) As DAOWorkspace
End Interface

''' <summary>
''' CreateQueryDef, Execute and OpenRecordset have the same signatures as on IDAODatabase, but here
''' Connect is read-only while the database version is read-write.
''' </summary>
Friend Interface IDAOConnection
    Inherits IDAOObject

    Sub Cancel()
    Sub Close()
    Function CreateQueryDef(Optional name As Object = Nothing, Optional sqlText As Object = Nothing) As DAOQueryDef
    Sub Execute(query As String, Optional options As Object = Nothing)
    ''' <summary>
    ''' Only name is required; type, options and lockEdit arrive as Nothing when omitted.
    ''' </summary>
    Function OpenRecordset(name As String, Optional type As Object = Nothing, Optional options As Object = Nothing, Optional lockEdit As Object = Nothing) As DAORecordset
    ReadOnly Property Connect As String
    ReadOnly Property Database As DAODatabase
    ReadOnly Property Name As String
    ReadOnly Property QueryDefs As DAOQueryDefs
    Property QueryTimeout As Integer
    ReadOnly Property RecordsAffected As Integer
    ReadOnly Property Recordsets As DAORecordsets
    ReadOnly Property StillExecuting As Boolean
    ReadOnly Property Transactions As Boolean
    ReadOnly Property Updatable As Boolean
End Interface

''' <summary>
''' Transactions go through BeginTrans, CommitTrans and Rollback; CommitTrans takes an Integer
''' options value defaulting to 0, not an Optional Object.
''' </summary>
Friend Interface IDAODatabase
    Inherits IDAOObject

    Sub BeginTrans()
    Sub Close()
    Sub CommitTrans(Optional options As Integer = 0)
    Function CreateQueryDef(Optional name As Object = Nothing, Optional sqlText As Object = Nothing) As DAOQueryDef
    ''' <summary>
    ''' All four arguments are optional, and IDAORelation's Name, Table, ForeignTable and Attributes
    ''' are settable, so a relation can be created with no arguments and described afterwards.
    ''' </summary>
    Function CreateRelation(Optional name As Object = Nothing, Optional table As Object = Nothing, Optional foreignTable As Object = Nothing, Optional attributes As Object = Nothing) As DAORelation
    ''' <summary>
    ''' Likewise optional here; IDAOTableDef's Name, Attributes, SourceTableName and Connect are all
    ''' settable.
    ''' </summary>
    Function CreateTableDef(Optional name As Object = Nothing, Optional attributes As Object = Nothing, Optional sourceTableName As Object = Nothing, Optional connect As Object = Nothing) As DAOTableDef
    Sub Execute(query As String, Optional options As Object = Nothing)
    Sub MakeReplica(pathName As String, description As String, Optional options As Object = Nothing)
    Sub NewPassword(bstrOld As String, bstrNew As String)
    Function OpenRecordset(name As String, Optional type As Object = Nothing, Optional options As Object = Nothing, Optional lockEdit As Object = Nothing) As DAORecordset
    Sub PopulatePartial(dbPathName As String)
    Sub Release()
    Sub Rollback()
    Sub Synchronize(dbPathName As String, Optional exchangeType As Object = Nothing)
    ReadOnly Property CollatingOrder As Integer
    Property Connect As String
    ReadOnly Property Connection As DAOConnection
    Property DesignMasterID As String
    ReadOnly Property Name As String
    ReadOnly Property QueryDefs As DAOQueryDefs
    Property QueryTimeout As Integer
    ReadOnly Property RecordsAffected As Integer
    ReadOnly Property Recordsets As DAORecordsets
    ReadOnly Property Relations As DAORelations
    ReadOnly Property ReplicaID As String
    ReadOnly Property TableDefs As DAOTableDefs
    ReadOnly Property Transactions As Boolean
    ReadOnly Property Updatable As Boolean
    ReadOnly Property Version As String
End Interface

''' <summary>
''' A query definition's OpenRecordset takes no name, unlike the database and connection versions.
''' </summary>
Friend Interface IDAOQueryDef
    Inherits IDAOObject

    Sub Cancel()
    Sub Close()
    Sub Execute(Optional options As Object = Nothing)
    Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing, Optional lockEdit As Object = Nothing) As DAORecordset
    Property CacheSize As Integer
    Property Connect As String
    ReadOnly Property DateCreated As Object
    ReadOnly Property Fields As DAOFields
    ReadOnly Property LastUpdated As Object
    Property MaxRecords As Integer
    Property Name As String
    Property ODBCTimeout As Integer
    ReadOnly Property Parameters As DAOParameters
    ''' <summary>
    ''' Prepare is typed Object, unlike the other settable properties here, which are Integer,
    ''' String or Boolean.
    ''' </summary>
    Property Prepare As Object
    ReadOnly Property RecordsAffected As Integer
    Property ReturnsRecords As Boolean
    Property SQL As String
    ReadOnly Property StillExecuting As Boolean
    ReadOnly Property Type As Integer
    ReadOnly Property Updatable As Boolean
End Interface

''' <summary>
''' Direction, Type and Value can be set, but Name is read-only.
''' </summary>
Friend Interface IDAOParameter
    Inherits IDAOObject

    Property Direction As Integer
    ReadOnly Property Name As String
    Property Type As Integer
    Property Value As Object
End Interface

''' <summary>
''' A row cursor: it moves with Move, MoveFirst, MoveLast, MoveNext and MovePrevious, reports BOF
''' and EOF, searches with the Find methods and Seek, and changes rows through AddNew, Edit, Update,
''' CancelUpdate and Delete.
''' </summary>
Friend Interface IDAORecordset
    Inherits IDAOObject

    Sub AddNew()
    Sub Cancel()
    ''' <summary>
    ''' updateType defaults to 1 here and in Update, where force defaults to False.
    ''' </summary>
    Sub CancelUpdate(Optional updateType As Integer = 1)
    ''' <summary>
    ''' Clone, CopyQueryDef and OpenRecordset return the concrete DAORecordset or DAOQueryDef, not
    ''' an interface.
    ''' </summary>
    Function Clone() As DAORecordset
    Sub Close()
    Function CopyQueryDef() As DAOQueryDef
    Sub Delete()
    Sub Edit()
    Sub FillCache(Optional rows As Object = Nothing, Optional startBookmark As Object = Nothing)
    Sub FindFirst(criteria As String)
    Sub FindLast(criteria As String)
    Sub FindNext(criteria As String)
    Sub FindPrevious(criteria As String)
    ''' <summary>
    ''' numRows is an optional Object, and the result is an untyped Object.
    ''' </summary>
    Function GetRows(Optional numRows As Object = Nothing) As Object
    ''' <summary>
    ''' rows is an Integer count; startBookmark arrives as Nothing when omitted.
    ''' </summary>
    Sub Move(rows As Integer, Optional startBookmark As Object = Nothing)
    Sub MoveFirst()
    Sub MoveLast(Optional options As Integer = 0)
    Sub MoveNext()
    Sub MovePrevious()
    Function NextRecordset() As Boolean
    Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing) As DAORecordset
    Sub Release()
    Sub Requery(Optional newQueryDef As Object = Nothing)
    ''' <summary>
    ''' Seek takes a comparison string and key1, plus up to twelve more optional keys for thirteen
    ''' in all; unused keys arrive as Nothing.
    ''' </summary>
    Sub Seek(comparison As String, key1 As Object, Optional key2 As Object = Nothing, Optional key3 As Object = Nothing, Optional key4 As Object = Nothing, Optional key5 As Object = Nothing, Optional key6 As Object = Nothing, Optional key7 As Object = Nothing, Optional key8 As Object = Nothing, Optional key9 As Object = Nothing, Optional key10 As Object = Nothing, Optional key11 As Object = Nothing, Optional key12 As Object = Nothing, Optional key13 As Object = Nothing)
    Sub Update(Optional updateType As Integer = 1, Optional force As Boolean = False)
    Property AbsolutePosition As Integer
    ReadOnly Property BatchCollisionCount As Integer
    ReadOnly Property BatchCollisions As Object
    Property BatchSize As Integer
    ReadOnly Property BOF As Boolean
    ''' <summary>
    ''' Bookmark, CacheStart and LastModified are byte arrays; only Bookmark and CacheStart are
    ''' settable.
    ''' </summary>
    Property Bookmark As Byte()
    ReadOnly Property Bookmarkable As Boolean
    Property CacheSize As Integer
    Property CacheStart As Byte()
    ''' <summary>
    ''' Connection is read-write here, while IDAODatabase exposes Connection as read-only.
    ''' </summary>
    Property Connection As DAOConnection
    ReadOnly Property DateCreated As Object
    ReadOnly Property EditMode As Integer
    ReadOnly Property EOF As Boolean
    ReadOnly Property Fields As DAOFields
    Property Filter As String
    Property Index As String
    ReadOnly Property Indexes As DAOIndexes
    ReadOnly Property LastModified As Byte()
    ReadOnly Property LastUpdated As Object
    Property LockEdits As Boolean
    ReadOnly Property Name As String
    ReadOnly Property NoMatch As Boolean
    Property PercentPosition As Single
    ReadOnly Property RecordCount As Integer
    ReadOnly Property RecordStatus As Integer
    ReadOnly Property Restartable As Boolean
    Property Sort As String
    ReadOnly Property StillExecuting As Boolean
    ReadOnly Property Transactions As Boolean
    ReadOnly Property Type As Integer
    ReadOnly Property Updatable As Boolean
    Property UpdateOptions As Integer
    ReadOnly Property ValidationRule As String
    ReadOnly Property ValidationText As String
End Interface

''' <summary>
''' Fields are built with CreateField and listed through the read-only Fields collection.
''' </summary>
Friend Interface IDAORelation
    Inherits IDAOObject

    Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField
    Property Attributes As Integer
    ReadOnly Property Fields As DAOFields
    Property ForeignTable As String
    Property Name As String
    Property PartialReplica As Boolean
    Property Table As String
End Interface

Friend Interface IDAOTableDef
    Inherits IDAOObject

    ''' <summary>
    ''' CreateField has the same signature on IDAORelation, IDAOTableDef and IDAOIndex: name is an
    ''' optional String, while type and size are optional Objects.
    ''' </summary>
    Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField
    Function CreateIndex(Optional name As String = Nothing) As DAOIndex
    Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing) As DAORecordset
    Sub RefreshLink()
    Property Attributes As Integer
    ReadOnly Property ConflictTable As String
    Property Connect As String
    ReadOnly Property DateCreated As Object
    ReadOnly Property Fields As DAOFields
    ReadOnly Property Indexes As DAOIndexes
    ReadOnly Property LastUpdated As Object
    Property Name As String
    ReadOnly Property RecordCount As Integer
    Property ReplicaFilter As Object
    Property SourceTableName As String
    ReadOnly Property Updatable As Boolean
    Property ValidationRule As String
    Property ValidationText As String
End Interface

''' <summary>
''' This engine-level interface creates and opens databases, workspaces and connections, and carries
''' global settings such as SystemDB, IniPath and LoginTimeout.
''' </summary>
Friend Interface IDAODBEngine
    Inherits IDAOObject

    Sub BeginTrans()
    ''' <summary>
    ''' [option] is bracketed because Option is a VB keyword, and the [ReadOnly] parameters below
    ''' are bracketed for the same reason.
    ''' </summary>
    Sub CommitTrans(Optional [option] As Integer = 0)
    Sub CompactDatabase(srcName As String, dstName As String, Optional dstLocale As Object = Nothing, Optional options As Object = Nothing, Optional srcLocale As Object = Nothing)
    Function CreateDatabase(name As String, locale As String, Optional [option] As Object = Nothing) As DAODatabase
    Function CreateWorkspace(name As String, userName As String, password As String, Optional useType As Object = Nothing) As DAOWorkspace
    Sub FreeLocks()
    Sub Idle(Optional action As Object = Nothing)
    Function ISAMStats(statNum As Integer, Optional reset As Object = Nothing) As Integer
    ''' <summary>
    ''' connect is an optional String that defaults to Nothing, not an Object as the other optional
    ''' parameters are.
    ''' </summary>
    Function OpenConnection(name As String, Optional options As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional connect As String = Nothing) As DAOConnection
    Function OpenDatabase(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAODatabase
    Sub RegisterDatabase(dsn As String, driver As String, silent As Boolean, attributes As String)
    Sub RepairDatabase(name As String)
    Sub Rollback()
    Sub SetDataAccessOption([option] As Integer, value As Object)
    Sub SetDefaultWorkspace(name As String, password As String)
    Sub SetOption([option] As Integer, value As Object)
    ''' <summary>
    ''' DefaultPassword and DefaultUser are WriteOnly, so they can be set but never read back
    ''' through this interface.
    ''' </summary>
    WriteOnly Property DefaultPassword As String
    Property DefaultType As Integer
    WriteOnly Property DefaultUser As String
    ReadOnly Property Errors As DAOErrors
    Property IniPath As String
    Property LoginTimeout As Integer
    Property SystemDB As String
    ReadOnly Property Version As String
    ReadOnly Property Workspaces As DAOWorkspaces
End Interface

Friend Interface IDAOField
    Inherits IDAOObject

    Sub AppendChunk(val As Object)
    Function GetChunk(offset As Integer, bytes As Integer) As Object
    Property AllowZeroLength As Boolean
    Property Attributes As Integer
    ReadOnly Property CollatingOrder As Integer
    ReadOnly Property DataUpdatable As Boolean
    Property DefaultValue As Object
    ReadOnly Property FieldSize As Integer
    Property ForeignName As String
    Property Name As String
    Property OrdinalPosition As Integer
    ReadOnly Property OriginalValue As Object
    Property Required As Boolean
    Property Size As Integer
    ReadOnly Property SourceField As String
    ReadOnly Property SourceTable As String
    Property Type As Integer
    Property ValidateOnSet As Boolean
    Property ValidationRule As String
    Property ValidationText As String
    Property Value As Object
    ReadOnly Property VisibleValue As Object
End Interface

Friend Interface IDAOIndex
    Inherits IDAOObject

    Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField
    Property Clustered As Boolean
    ReadOnly Property DistinctCount As Integer
    ''' <summary>
    ''' Fields is a read-write Object here, while the other interfaces expose a read-only DAOFields.
    ''' </summary>
    Property Fields As Object
    ReadOnly Property Foreign As Boolean
    Property IgnoreNulls As Boolean
    Property Name As String
    Property Primary As Boolean
    Property Required As Boolean
    Property Unique As Boolean
End Interface

''' <summary>
''' A workspace opens databases and connections, lists them in Databases and Connections, and runs
''' its own BeginTrans, CommitTrans and Rollback.
''' </summary>
Friend Interface IDAOWorkspace
    Inherits IDAOObject

    Sub BeginTrans()
    Sub Close()
    Sub CommitTrans(Optional options As Integer = 0)
    Function CreateDatabase(name As String, connect As String, Optional [option] As Object = Nothing) As DAODatabase
    Function OpenConnection(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAOConnection
    Function OpenDatabase(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAODatabase
    Sub Rollback()
    ReadOnly Property Connections As DAOConnections
    ReadOnly Property Databases As DAODatabases
    Property DefaultCursorDriver As Integer
    Property IsolateODBCTrans As Integer
    Property LoginTimeout As Integer
    Property Name As String
    ReadOnly Property Transaction As Boolean
    ReadOnly Property Type As Integer
    ReadOnly Property UserName As String
End Interface
