''' <summary>
''' Answers IDAOTableDef with fixed values: each simple getter returns 0, False, an empty string or
''' Nothing and each setter discards its value, so nothing assigned to Name, Connect, Attributes or
''' the validation texts can be read back. Fields and Indexes give no collection, and no member
''' opens a connection or reads table data.
''' </summary>
Friend NotInheritable Class ADO_DAOTableDef
    Implements IDAOTableDef
    Public Sub New()
        Throw New NotImplementedException()
    End Sub

    Public Function CreateField(Optional ByVal name As String = Nothing, Optional ByVal type As Object = Nothing, Optional ByVal size As Object = Nothing) As DAOField Implements IDAOTableDef.CreateField
        Throw New NotImplementedException()
    End Function

    Public Function CreateIndex(Optional ByVal name As String = Nothing) As DAOIndex Implements IDAOTableDef.CreateIndex
        Throw New NotImplementedException()
    End Function

    Public Function GetObject() As Object Implements IDAOTableDef.GetObject
        Throw New NotImplementedException()
    End Function

    Public Function OpenRecordset(Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing) As DAORecordset Implements IDAOTableDef.OpenRecordset
        Throw New NotImplementedException()
    End Function

    Public Sub RefreshLink() Implements IDAOTableDef.RefreshLink
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' The setter keeps nothing; Attributes reads 0 after any assignment.
    ''' </summary>
    Public Property Attributes As Integer Implements IDAOTableDef.Attributes
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public ReadOnly Property ConflictTable As String Implements IDAOTableDef.ConflictTable
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Connect reads as the empty string whatever is assigned, so a linked table's connect string
    ''' is not kept.
    ''' </summary>
    Public Property Connect As String Implements IDAOTableDef.Connect
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' DateCreated and LastUpdated read Nothing rather than a date; callers must allow for that
    ''' before converting.
    ''' </summary>
    Public ReadOnly Property DateCreated As Object Implements IDAOTableDef.DateCreated
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Fields As DAOFields Implements IDAOTableDef.Fields
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property Indexes As DAOIndexes Implements IDAOTableDef.Indexes
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property LastUpdated As Object Implements IDAOTableDef.LastUpdated
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Name is not stored and always reads as the empty string.
    ''' </summary>
    Public Property Name As String Implements IDAOTableDef.Name
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' RecordCount stays 0; no rows are counted.
    ''' </summary>
    Public ReadOnly Property RecordCount As Integer Implements IDAOTableDef.RecordCount
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' ReplicaFilter reads Nothing and ignores assignments.
    ''' </summary>
    Public Property ReplicaFilter As Object Implements IDAOTableDef.ReplicaFilter
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' SourceTableName is neither kept nor derived from Name; it reads empty.
    ''' </summary>
    Public Property SourceTableName As String Implements IDAOTableDef.SourceTableName
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Updatable is always False.
    ''' </summary>
    Public ReadOnly Property Updatable As Boolean Implements IDAOTableDef.Updatable
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ValidationRule and ValidationText both discard assignments and read as empty strings, so no
    ''' validation is applied through them.
    ''' </summary>
    Public Property ValidationRule As String Implements IDAOTableDef.ValidationRule
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property ValidationText As String Implements IDAOTableDef.ValidationText
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
