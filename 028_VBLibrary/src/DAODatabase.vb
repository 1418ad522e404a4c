' Wraps an IDAODatabase and forwards each call and property to it unchanged. Most members are
' Public, but BeginTrans, CommitTrans, Rollback and Release are Friend: ADO_DAOWorkspace drives
' transactions through them on the first database of its collection. The default Item looks a
' table def up through TableDefs, and GetObject overrides DAOObject's to return whatever the
' wrapped object's GetObject returns.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty("Item")>
<VB6Object("DAO.Database")>
<DebuggerDisplay("Name={Name}")>
Public NotInheritable Class DAODatabase
    Inherits DAOObject

#Region "Fields and initialization"
    Private _obj As IDAODatabase

    ''' <summary>
    ''' Only this assembly creates databases; ADO_DAOWorkspace.OpenDatabase wraps a new
    ''' ADO_DAODatabase here.
    ''' </summary>
    Friend Sub New(ByVal obj As IDAODatabase)
        _obj = obj
    End Sub
#End Region

    ''' <summary>
    ''' Called by ADO_DAOWorkspace.BeginTrans on the first database of its Databases; callers
    ''' outside the assembly start transactions on the workspace instead.
    ''' </summary>
    Friend Sub BeginTrans()
        _obj.BeginTrans()
    End Sub

    ''' <summary>
    ''' Close only forwards; this wrapper keeps no state to reset.
    ''' </summary>
    Public Sub Close()
        _obj.Close()
    End Sub

    ''' <summary>
    ''' The options value reaches the wrapped database unchanged, 0 by default.
    ''' </summary>
    Friend Sub CommitTrans(Optional ByVal options As Integer = 0)
        _obj.CommitTrans(options)
    End Sub

    ''' <summary>
    ''' The name and SQL text go through as Object, so Nothing or any type reaches the wrapped
    ''' database unchanged.
    ''' </summary>
    Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef
        Return _obj.CreateQueryDef(name, sqlText)
    End Function

    Public Function CreateRelation(Optional ByVal name As Object = Nothing, Optional ByVal table As Object = Nothing, Optional ByVal foreignTable As Object = Nothing, Optional ByVal attributes As Object = Nothing) As DAORelation
        Return _obj.CreateRelation(name, table, foreignTable, attributes)
    End Function

    Public Function CreateTableDef(Optional ByVal name As Object = Nothing, Optional ByVal attributes As Object = Nothing, Optional ByVal sourceTableName As Object = Nothing, Optional ByVal connect As Object = Nothing) As DAOTableDef
        Return _obj.CreateTableDef(name, attributes, sourceTableName, connect)
    End Function

    Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing)
        _obj.Execute(query, options)
    End Sub

    ''' <summary>
    ''' Returns whatever the wrapped database's GetObject returns.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    Public Sub MakeReplica(ByVal pathName As String, ByVal description As String, Optional ByVal options As Object = Nothing)
        _obj.MakeReplica(pathName, description, options)
    End Sub

    Public Sub NewPassword(ByVal bstrOld As String, ByVal bstrNew As String)
        _obj.NewPassword(bstrOld, bstrNew)
    End Sub

    ''' <summary>
    ''' Arguments pass through unchanged; the returned DAORecordset is the wrapped database's.
    ''' </summary>
    Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset
        Return _obj.OpenRecordset(name, type, options, lockEdit)
    End Function

    Public Sub PopulatePartial(ByVal dbPathName As String)
        _obj.PopulatePartial(dbPathName)
    End Sub

    ''' <summary>
    ''' Friend like the transaction methods; nothing outside this assembly can release the wrapped
    ''' database.
    ''' </summary>
    Friend Sub Release()
        _obj.Release()
    End Sub

    ''' <summary>
    ''' Called by ADO_DAOWorkspace.Rollback; like CommitTrans, it acts on whichever database the
    ''' workspace finds first.
    ''' </summary>
    Friend Sub Rollback()
        _obj.Rollback()
    End Sub

    Public Sub Synchronize(ByVal dbPathName As String, Optional ByVal exchangeType As Object = Nothing)
        _obj.Synchronize(dbPathName, exchangeType)
    End Sub

    ''' <summary>
    ''' Hidden from the debugger's variable view only; reads still go to the wrapped database.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property CollatingOrder As Integer
        Get
            Return _obj.CollatingOrder
        End Get
    End Property

    ''' <summary>
    ''' Both get and set go to the wrapped object; this wrapper keeps no copy of the connect string.
    ''' </summary>
    Public Property Connect As String
        Get
            Return _obj.Connect
        End Get
        Set(ByVal value As String)
            _obj.Connect = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Connection As DAOConnection
        Get
            Return _obj.Connection
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property DesignMasterID As String
        Get
            Return _obj.DesignMasterID
        End Get
        Set(ByVal value As String)
            _obj.DesignMasterID = value
        End Set
    End Property

    ''' <summary>
    ''' DispId 0 makes this the default member for COM: db(x) reads TableDefs(x), by position or
    ''' name.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal indexOrName As Object) As DAOTableDef
        Get
            Return TableDefs(indexOrName)
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _obj.Name
            'Note: return database name.
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property QueryDefs As DAOQueryDefs
        Get
            Return _obj.QueryDefs
        End Get
    End Property

    ''' <summary>
    ''' Settable like Connect; the value is stored by the wrapped database, not here.
    ''' </summary>
    Public Property QueryTimeout As Integer
        Get
            Return _obj.QueryTimeout
        End Get
        Set(ByVal value As Integer)
            _obj.QueryTimeout = value
        End Set
    End Property

    Public ReadOnly Property RecordsAffected As Integer
        Get
            Return _obj.RecordsAffected
        End Get
    End Property

    ''' <summary>
    ''' Forwarded on each read; no collection is cached in this wrapper.
    ''' </summary>
    Public ReadOnly Property Recordsets As DAORecordsets
        Get
            Return _obj.Recordsets
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Relations As DAORelations
        Get
            Return _obj.Relations
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ReplicaID As String
        Get
            Return _obj.ReplicaID
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property TableDefs As DAOTableDefs
        Get
            Return _obj.TableDefs
        End Get
    End Property

    Public ReadOnly Property Transactions As Boolean
        Get
            Return _obj.Transactions
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean
        Get
            Return _obj.Updatable
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Version As String
        Get
            Return _obj.Version
        End Get
    End Property

End Class
