' Wraps a backend stored query. The QueryDef forwards execution, recordset opening and every
' property to the wrapped object, and its default Item reads from Parameters. DAOQueryDefs adds
' Append and Delete through DAODynCollection. With no public constructor, a QueryDef only comes
' from the library wrapping a backend object.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Represents a stored query in a database.
''' </summary>
''' <seealso href="https://docs.microsoft.com/en-us/office/client-developer/access/desktop-database-reference/querydef-object-dao" />
<DefaultProperty(NameOf(DAOQueryDef.Item))>
<VB6Object("DAO.QueryDef")>
Public NotInheritable Class DAOQueryDef
    Inherits DAOObject

    ''' <summary>
    ''' Backend query that every member forwards to, fixed at construction.
    ''' </summary>
    Private ReadOnly _obj As IDAOQueryDef

    Friend Sub New(obj As IDAOQueryDef)
        _obj = obj
    End Sub

    ''' <summary>
    ''' Cancel and Close only forward the call; any change of state happens in the backend.
    ''' </summary>
    Public Sub Cancel()
        _obj.Cancel()
    End Sub

    Public Sub Close()
        _obj.Close()
    End Sub

    ''' <summary>
    ''' Options is passed through as Object; when omitted, the backend receives Nothing.
    ''' </summary>
    Public Sub Execute(Optional options As Object = Nothing)
        _obj.Execute(options)
    End Sub

    ''' <summary>
    ''' All three arguments pass through unchanged, and omitted ones arrive as Nothing.
    ''' </summary>
    Public Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing, Optional lockEdit As Object = Nothing) As DAORecordset
        Return _obj.OpenRecordset(type, options, lockEdit)
    End Function

    ''' <summary>
    ''' Exposes the wrapped backend query to library code.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    Public Property CacheSize As Integer
        Get
            Return _obj.CacheSize
        End Get
        Set
            _obj.CacheSize = Value
        End Set
    End Property

    Public Property Connect As String
        Get
            Return _obj.Connect
        End Get
        Set
            _obj.Connect = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object, carrying whatever the backend returns.
    ''' </summary>
    Public ReadOnly Property DateCreated As Object
        Get
            Return _obj.DateCreated
        End Get
    End Property

    Public ReadOnly Property Fields As DAOFields
        Get
            Return _obj.Fields
        End Get
    End Property

    ''' <summary>
    ''' The default Item goes through Parameters, so qd("p") equals qd.Parameters("p") and asks the
    ''' backend for the Parameters collection on each use.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(indexOrName As Object) As DAOParameter
        Get
            Return Parameters(indexOrName)
        End Get
    End Property

    Public ReadOnly Property LastUpdated As Object
        Get
            Return _obj.LastUpdated
        End Get
    End Property

    Public Property MaxRecords As Integer
        Get
            Return _obj.MaxRecords
        End Get
        Set
            _obj.MaxRecords = Value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _obj.Name
        End Get
        Set
            _obj.Name = Value
        End Set
    End Property

    Public Property ODBCTimeout As Integer
        Get
            Return _obj.ODBCTimeout
        End Get
        Set
            _obj.ODBCTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' Fetched from the backend on every read; this wrapper keeps no cached collection.
    ''' </summary>
    Public ReadOnly Property Parameters As DAOParameters
        Get
            Return _obj.Parameters
        End Get
    End Property

    ''' <summary>
    ''' Typed Object, so any assigned value is passed on without conversion.
    ''' </summary>
    Public Property Prepare As Object
        Get
            Return _obj.Prepare
        End Get
        Set
            _obj.Prepare = Value
        End Set
    End Property

    Public ReadOnly Property RecordsAffected As Integer
        Get
            Return _obj.RecordsAffected
        End Get
    End Property

    Public Property ReturnsRecords As Boolean
        Get
            Return _obj.ReturnsRecords
        End Get
        Set
            _obj.ReturnsRecords = Value
        End Set
    End Property

    Public Property SQL As String
        Get
            Return _obj.SQL
        End Get
        Set
            _obj.SQL = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True if an asynchronous query is still executing, or False if it has finished executing.
    ''' </summary>
    Public ReadOnly Property StillExecuting As Boolean
        Get
            Return _obj.StillExecuting
        End Get
    End Property

    Public ReadOnly Property Type As Integer
        Get
            Return _obj.Type
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean
        Get
            Return _obj.Updatable
        End Get
    End Property
End Class

''' <summary>
''' Query collection whose Append and Delete come from DAODynCollection.
''' </summary>
<VB6Object("DAO.QueryDefs")>
Public NotInheritable Class DAOQueryDefs
    Inherits DAODynCollection(Of DAOQueryDef)

    Friend Sub New(col As IDAODynCollection(Of DAOQueryDef))
        MyBase.New(col)
    End Sub
End Class
