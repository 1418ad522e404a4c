''' <summary>
''' Wraps a backend index object. Every property and CreateField forward to it, and DAOIndexes
''' provides a collection with Append and Delete. The parameterless constructor gets its backend
''' from DAOFactory, using the Implementation selected at that moment.
''' </summary>
<VB6Object("DAO.Index")>
Public NotInheritable Class DAOIndex
    Inherits DAOObject

    Private ReadOnly _obj As IDAOIndex

    Public Sub New()
        Me.New(DAOFactory.CreateIndex)
    End Sub

    ''' <summary>
    ''' Wraps a backend index that the library already holds, instead of creating a new one through
    ''' the factory.
    ''' </summary>
    Friend Sub New(obj As IDAOIndex)
        _obj = obj
    End Sub

    ''' <summary>
    ''' Omitted arguments are passed on to the backend as Nothing.
    ''' </summary>
    Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField
        Return _obj.CreateField(name, type, size)
    End Function

    ''' <summary>
    ''' Exposes the wrapped backend index to library code.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    Public Property Clustered As Boolean
        Get
            Return _obj.Clustered
        End Get
        Set
            _obj.Clustered = Value
        End Set
    End Property

    Public ReadOnly Property DistinctCount As Integer
        Get
            Return _obj.DistinctCount
        End Get
    End Property

    ''' <summary>
    ''' Typed Object rather than DAOFields, so whatever is assigned reaches the backend as is, and
    ''' callers must cast the getter's result.
    ''' </summary>
    Public Property Fields As Object
        Get
            Return _obj.Fields
        End Get
        Set
            _obj.Fields = Value
        End Set
    End Property

    Public ReadOnly Property Foreign As Boolean
        Get
            Return _obj.Foreign
        End Get
    End Property

    Public Property IgnoreNulls As Boolean
        Get
            Return _obj.IgnoreNulls
        End Get
        Set
            _obj.IgnoreNulls = Value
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

    Public Property Primary As Boolean
        Get
            Return _obj.Primary
        End Get
        Set
            _obj.Primary = Value
        End Set
    End Property

    Public Property Required As Boolean
        Get
            Return _obj.Required
        End Get
        Set
            _obj.Required = Value
        End Set
    End Property

    Public Property Unique As Boolean
        Get
            Return _obj.Unique
        End Get
        Set
            _obj.Unique = Value
        End Set
    End Property
End Class

''' <summary>
''' Index collection whose Append and Delete are inherited from DAODynCollection.
''' </summary>
<VB6Object("DAO.Indexes")>
Public NotInheritable Class DAOIndexes
    Inherits DAODynCollection(Of DAOIndex)

    Friend Sub New(col As IDAODynCollection(Of DAOIndex))
        MyBase.New(col)
    End Sub
End Class
