' Wraps a backend relation. Its properties and CreateField forward to the wrapped object, and its
' default Item reads from Fields. DAORelations adds Append and Delete through DAODynCollection,
' and neither class has a public constructor.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Represents a relationship between fields in tables or queries.
''' </summary>
''' <seealso href="https://docs.microsoft.com/en-us/office/client-developer/access/desktop-database-reference/relation-object-dao" />
<DefaultProperty(NameOf(DAORelation.Item))>
<VB6Object("DAO.Relation")>
Public NotInheritable Class DAORelation
    Inherits DAOObject

    Private ReadOnly _obj As IDAORelation

    Friend Sub New(obj As IDAORelation)
        _obj = obj
    End Sub

    ''' <summary>
    ''' Omitted arguments are passed on to the backend as Nothing.
    ''' </summary>
    Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField
        Return _obj.CreateField(name, type, size)
    End Function

    ''' <summary>
    ''' Exposes the wrapped backend relation to library code.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    ''' <summary>
    ''' A plain Integer passed through unchanged; no check limits it to particular flags.
    ''' </summary>
    Public Property Attributes As Integer
        Get
            Return _obj.Attributes
        End Get
        Set
            _obj.Attributes = Value
        End Set
    End Property

    ''' <summary>
    ''' Returned straight from the backend on each read.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields
        Get
            Return _obj.Fields
        End Get
    End Property

    Public Property ForeignTable As String
        Get
            Return _obj.ForeignTable
        End Get
        Set
            _obj.ForeignTable = Value
        End Set
    End Property

    ''' <summary>
    ''' The default Item goes through Fields, so rel(0) equals rel.Fields(0) and reads the backend's
    ''' Fields collection each time.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(indexOrName As Object) As DAOField
        Get
            Return Fields(indexOrName)
        End Get
    End Property

    Public Property Name As String
        Get
            Return _obj.Name
        End Get
        Set
            _obj.Name = Value
        End Set
    End Property

    Public Property PartialReplica As Boolean
        Get
            Return _obj.PartialReplica
        End Get
        Set
            _obj.PartialReplica = Value
        End Set
    End Property

    Public Property Table As String
        Get
            Return _obj.Table
        End Get
        Set
            _obj.Table = Value
        End Set
    End Property
End Class

''' <summary>
''' Relation collection whose Append and Delete are inherited from DAODynCollection.
''' </summary>
<VB6Object("DAO.Relations")>
Public NotInheritable Class DAORelations
    Inherits DAODynCollection(Of DAORelation)

    Friend Sub New(col As IDAODynCollection(Of DAORelation))
        MyBase.New(col)
    End Sub
End Class
