''' <summary>
''' Relation definition for the ADO-backed model that keeps no state. Attributes, ForeignTable,
''' Name, PartialReplica and Table read back as 0, empty or False, whatever was assigned.
''' </summary>
Friend NotInheritable Class ADO_DAORelation
    Implements IDAORelation
    ''' <summary>
    ''' Construction always throws NotImplementedException, and this is the only constructor, so New
    ''' never yields an instance.
    ''' </summary>
    Public Sub New()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' The optional name, type and size are never read; every call throws NotImplementedException.
    ''' </summary>
    Public Function CreateField(Optional ByVal name As String = Nothing, Optional ByVal type As Object = Nothing, Optional ByVal size As Object = Nothing) As DAOField Implements IDAORelation.CreateField
        Throw New NotImplementedException()
    End Function

    Public Function GetObject() As Object Implements IDAORelation.GetObject
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The empty setter discards the value, so assigning 5 and then reading gives 0.
    ''' </summary>
    Public Property Attributes As Integer Implements IDAORelation.Attributes
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, reading Fields throws NotImplementedException instead of
    ''' returning an empty collection.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields Implements IDAORelation.Fields
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The getter returns String.Empty rather than Nothing, so string methods can be called on the
    ''' result without a null check.
    ''' </summary>
    Public Property ForeignTable As String Implements IDAORelation.ForeignTable
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property Name As String Implements IDAORelation.Name
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property PartialReplica As Boolean Implements IDAORelation.PartialReplica
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property Table As String Implements IDAORelation.Table
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
