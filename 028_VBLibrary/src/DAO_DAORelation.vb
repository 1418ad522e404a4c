' Wraps a DAO.Relation behind IDAORelation and forwards its properties directly. CreateField
' reaches DAO through the DAO._Relation interface, and its arguments go through FixMissing. The
' Fields collection wrapper is created on first use and cached.
Imports VBLibrary.Functions
Friend NotInheritable Class DAO_DAORelation
    Implements IDAORelation

    ''' <summary>
    ''' The wrapped relation, set once by the constructor and handed out unchanged by GetObject.
    ''' </summary>
    Private ReadOnly _obj As DAO.Relation

    Public Sub New(ByVal obj As DAO.Relation)
        Me._obj = obj
    End Sub

    ''' <summary>
    ''' The cast to DAO._Relation exposes CreateField, and all three arguments, including the name
    ''' string, go through FixMissing. This method only wraps the new field; it adds nothing to
    ''' Fields.
    ''' </summary>
    Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField Implements IDAORelation.CreateField
        Return New DAOField(New DAO_DAOField(
            DirectCast(_obj, DAO._Relation).CreateField(FixMissing(name), FixMissing(type), FixMissing(size))))
    End Function

    Public Function GetObject() As Object Implements IDAORelation.GetObject
        Return _obj
    End Function

    Public Property Attributes As Integer Implements IDAORelation.Attributes
        Get
            Return _obj.Attributes
        End Get
        Set(value As Integer)
            _obj.Attributes = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the Fields wrapper after the first read so later reads reuse it.
    ''' </summary>
    Private _fields As DAOFields

    ''' <summary>
    ''' The first access wraps _obj.Fields, and every later access returns that cached wrapper.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields Implements IDAORelation.Fields
        Get
            If _fields Is Nothing Then
                _fields = New DAOFields(New DAO_DAOFields(_obj.Fields))
            End If
            Return _fields
        End Get
    End Property

    Public Property ForeignTable As String Implements IDAORelation.ForeignTable
        Get
            Return _obj.ForeignTable
        End Get
        Set(value As String)
            _obj.ForeignTable = value
        End Set
    End Property

    Public Property Name As String Implements IDAORelation.Name
        Get
            Return _obj.Name
        End Get
        Set(value As String)
            _obj.Name = value
        End Set
    End Property

    Public Property PartialReplica As Boolean Implements IDAORelation.PartialReplica
        Get
            Return _obj.PartialReplica
        End Get
        Set(value As Boolean)
            _obj.PartialReplica = value
        End Set
    End Property

    Public Property Table As String Implements IDAORelation.Table
        Get
            Return _obj.Table
        End Get
        Set(value As String)
            _obj.Table = value
        End Set
    End Property

End Class
