''' <summary>
''' Answers the IDAOQueryDef interface with fixed values: each getter returns a constant (0, False,
''' an empty string or Nothing) and each setter discards what it is given, so no query text, name or
''' limit is kept between a set and a get. No member reaches a connection or runs SQL, and Fields
''' and Parameters hand back Nothing rather than a collection.
''' </summary>
Friend NotInheritable Class ADO_DAOQueryDef
    Implements IDAOQueryDef
    Public Sub Cancel() Implements IDAOQueryDef.Cancel
        Throw New NotImplementedException()
    End Sub

    Public Sub Close() Implements IDAOQueryDef.Close
        Throw New NotImplementedException()
    End Sub

    Public Sub New()
        Throw New NotImplementedException()
    End Sub

    Public Sub Execute(Optional ByVal options As Object = Nothing) Implements IDAOQueryDef.Execute
        Throw New NotImplementedException()
    End Sub

    Public Function GetObject() As Object Implements IDAOQueryDef.GetObject
        Throw New NotImplementedException()
    End Function

    Public Function OpenRecordset(Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset Implements IDAOQueryDef.OpenRecordset
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' A value written here is dropped; a later read still gives 0.
    ''' </summary>
    Public Property CacheSize As Integer Implements IDAOQueryDef.CacheSize
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Reads always give an empty string, whatever connect string was assigned.
    ''' </summary>
    Public Property Connect As String Implements IDAOQueryDef.Connect
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property DateCreated As Object Implements IDAOQueryDef.DateCreated
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Callers get Nothing, not an empty DAOFields, so they must test for Nothing before
    ''' enumerating or indexing it.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields Implements IDAOQueryDef.Fields
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LastUpdated As Object Implements IDAOQueryDef.LastUpdated
        Get
            Return Nothing
        End Get
    End Property

    Public Property MaxRecords As Integer Implements IDAOQueryDef.MaxRecords
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps nothing; Name is always the empty string.
    ''' </summary>
    Public Property Name As String Implements IDAOQueryDef.Name
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property ODBCTimeout As Integer Implements IDAOQueryDef.ODBCTimeout
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Like Fields, Parameters is Nothing rather than an empty ADO_DAOParameters, so callers must
    ''' check before use.
    ''' </summary>
    Public ReadOnly Property Parameters As DAOParameters Implements IDAOQueryDef.Parameters
        Get
            Return Nothing
        End Get
    End Property

    Public Property Prepare As Object Implements IDAOQueryDef.Prepare
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Stays 0, because no statement is ever run through this object.
    ''' </summary>
    Public ReadOnly Property RecordsAffected As Integer Implements IDAOQueryDef.RecordsAffected
        Get
            Return 0
        End Get
    End Property

    Public Property ReturnsRecords As Boolean Implements IDAOQueryDef.ReturnsRecords
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The SQL text given through the setter is not stored; reading SQL afterwards gives an empty
    ''' string.
    ''' </summary>
    Public Property SQL As String Implements IDAOQueryDef.SQL
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Always False: nothing runs asynchronously here.
    ''' </summary>
    Public ReadOnly Property StillExecuting As Boolean Implements IDAOQueryDef.StillExecuting
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Type As Integer Implements IDAOQueryDef.Type
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean Implements IDAOQueryDef.Updatable
        Get
            Return False
        End Get
    End Property

End Class
