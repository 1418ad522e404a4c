''' <summary>
''' Implements IDAOIndex without keeping any index data. Each property reads a fixed value (False,
''' 0, an empty name or Nothing) and each setter discards its input. The constructor, CreateField
''' and GetObject throw NotImplementedException.
''' </summary>
Friend NotInheritable Class ADO_DAOIndex
  Implements IDAOIndex

#Region "    Constructors    "

  Public Sub New()
    MyBase.New()
    ' Because this throws after MyBase.New, every New ADO_DAOIndex, including the one in
    ' ADO_DAOFactory.CreateIndex, fails with NotImplementedException.
    Throw New NotImplementedException
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public Function CreateField(Optional ByVal name As String = Nothing, Optional ByVal type As Object = Nothing, Optional ByVal size As Object = Nothing) As DAOField Implements IDAOIndex.CreateField
    Throw New NotImplementedException
  End Function

  Public Function GetObject() As Object Implements IDAOObject.GetObject
    Throw New NotImplementedException
  End Function

  ''' <summary>
  ''' Clustered, IgnoreNulls, Primary, Required and Unique all read False whatever was assigned
  ''' before.
  ''' </summary>
  Public Property Clustered() As Boolean Implements IDAOIndex.Clustered
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public ReadOnly Property DistinctCount() As Integer Implements IDAOIndex.DistinctCount
    Get
      Return 0
    End Get
  End Property

  ''' <summary>
  ''' Fields is typed Object and always reads Nothing; an assigned field list is dropped.
  ''' </summary>
  Public Property Fields() As Object Implements IDAOIndex.Fields
    Get
      Return Nothing
    End Get
    Set(ByVal value As Object)
      ' Do nothing
    End Set
  End Property

  Public ReadOnly Property Foreign() As Boolean Implements IDAOIndex.Foreign
    Get
      Return False
    End Get
  End Property

  Public Property IgnoreNulls() As Boolean Implements IDAOIndex.IgnoreNulls
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  ''' <summary>
  ''' Name reads an empty string even after a name is assigned.
  ''' </summary>
  Public Property Name() As String Implements IDAOIndex.Name
    Get
      Return String.Empty
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  Public Property Primary() As Boolean Implements IDAOIndex.Primary
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public Property Required() As Boolean Implements IDAOIndex.Required
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public Property Unique() As Boolean Implements IDAOIndex.Unique
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

#End Region 'Public Methods

End Class
