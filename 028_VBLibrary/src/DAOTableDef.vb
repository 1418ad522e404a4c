' Public table-definition wrapper that forwards each call and property to the IDAOTableDef backend
' held in _obj, so callers work against one stable type whatever implementation stands behind it.
' A new instance gets its backend from DAOFactory.CreateTableDef, while library code wraps an
' existing backend through the Friend constructor. The default Item member goes through Fields, so
' a field can be read by position or name directly on the table definition.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty("Item")>
<VB6Object("DAO.TableDef")>
Public NotInheritable Class DAOTableDef
    Inherits DAOObject

    ''' <summary>
    ''' Read-only, so a wrapper stays bound to the backend it was built with; every member reads or
    ''' writes through it.
    ''' </summary>
    Private ReadOnly _obj As IDAOTableDef

    Public Sub New()
        ' Chains to the Friend constructor so both construction paths set _obj in one place.
        Me.New(DAOFactory.CreateTableDef)
    End Sub

    ''' <summary>
    ''' Used when a backend already exists, as DAO_DAODatabase.CreateTableDef does with a
    ''' DAO_DAOTableDef built over a native table definition.
    ''' </summary>
    Friend Sub New(ByVal obj As IDAOTableDef)
        _obj = obj
    End Sub

    ''' <summary>
    ''' Omitted arguments arrive as Nothing and are passed on unchanged; the backend decides how
    ''' Nothing is treated.
    ''' </summary>
    Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField

        Return _obj.CreateField(name, type, size)
    End Function

    Public Function CreateIndex(Optional name As String = Nothing) As DAOIndex
        Return _obj.CreateIndex(name)
    End Function

    ''' <summary>
    ''' Hands DAOObject whatever object the backend reports as its underlying one.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject()
    End Function

    Public Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing) As DAORecordset
        Return _obj.OpenRecordset(type, options)
    End Function

    Public Sub RefreshLink()
        _obj.RefreshLink()
    End Sub

    Public Property Attributes As Integer
        Get
            Return _obj.Attributes
        End Get
        Set(value As Integer)
            _obj.Attributes = value
        End Set
    End Property

    Public ReadOnly Property ConflictTable As String
        Get
            Return _obj.ConflictTable
        End Get
    End Property

    Public Property Connect As String
        Get
            Return _obj.Connect
        End Get
        Set(value As String)
            _obj.Connect = value
        End Set
    End Property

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

    Public ReadOnly Property Indexes As DAOIndexes
        Get
            Return _obj.Indexes
        End Get
    End Property

    ''' <summary>
    ''' DispId(0) makes Item the COM default member and Default lets VB code index the wrapper
    ''' directly, so tbl("ID") returns the same field as tbl.Fields("ID").
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal indexOrName As Object) As DAOField
        Get
            Return Fields(indexOrName)
        End Get
    End Property

    Public ReadOnly Property LastUpdated As Object
        Get
            Return _obj.LastUpdated
        End Get
    End Property

    Public Property Name As String
        Get
            Return _obj.Name
        End Get
        Set(value As String)
            _obj.Name = value
        End Set
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return _obj.RecordCount
        End Get
    End Property

    Public Property ReplicaFilter As Object
        Get
            Return _obj.ReplicaFilter
        End Get
        Set(value As Object)
            _obj.ReplicaFilter = value
        End Set
    End Property

    Public Property SourceTableName As String
        Get
            Return _obj.SourceTableName
        End Get
        Set(value As String)
            _obj.SourceTableName = value
        End Set
    End Property

    Public ReadOnly Property Updatable As Boolean
        Get
            Return _obj.Updatable
        End Get
    End Property

    Public Property ValidationRule As String
        Get
            Return _obj.ValidationRule
        End Get
        Set(value As String)
            _obj.ValidationRule = value
        End Set
    End Property

    Public Property ValidationText As String
        Get
            Return _obj.ValidationText
        End Get
        Set(value As String)
            _obj.ValidationText = value
        End Set
    End Property
End Class
