' Wraps a DAO.TableDef behind IDAOTableDef. It can either build a standalone COM TableDef itself
' or wrap one that DAO supplies. CreateField, CreateIndex and OpenRecordset reach DAO through the
' DAO._TableDef interface and pass their optional arguments through FixMissing. Each result is
' returned in a new wrapper pair. Fields and Indexes are wrapped on first use and cached.
Imports VBLibrary.Functions
Friend NotInheritable Class DAO_DAOTableDef
    Implements IDAOTableDef

    ''' <summary>
    ''' The wrapped table definition, fixed by the constructor. GetObject exposes it so
    ''' DAO_DAOTableDefs.Append can hand the raw object to DAO.
    ''' </summary>
    Private ReadOnly _obj As DAO.TableDef

    ''' <summary>
    ''' Looks up the COM type for the class ID given in the code, creates an instance through
    ''' Activator, casts it to DAO.TableDef and chains to the other constructor. This fails if that
    ''' class cannot be created on the machine, or if the instance is not a TableDef.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("00000103-0000-0010-8000-00AA006D2EA4"))),
                     DAO.TableDef))
    End Sub

    Public Sub New(ByVal obj As DAO.TableDef)
        Me._obj = obj
    End Sub

    ''' <summary>
    ''' The cast to DAO._TableDef exposes CreateField. Name, type and size all go through
    ''' FixMissing. The new field is only wrapped and returned, not appended to Fields.
    ''' </summary>
    Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField Implements IDAOTableDef.CreateField
        Dim res = DirectCast(_obj, DAO._TableDef).CreateField(FixMissing(name), FixMissing(type), FixMissing(size))
        Return New DAOField(New DAO_DAOField(res))
    End Function

    ''' <summary>
    ''' Uses the same DAO._TableDef route as CreateField. The returned index is wrapped but not
    ''' added to Indexes by this method.
    ''' </summary>
    Public Function CreateIndex(Optional name As String = Nothing) As DAOIndex Implements IDAOTableDef.CreateIndex
        Dim res = DirectCast(_obj, DAO._TableDef).CreateIndex(FixMissing(name))
        Return New DAOIndex(New DAO_DAOIndex(res))
    End Function

    Public Function GetObject() As Object Implements IDAOTableDef.GetObject
        Return _obj
    End Function

    ''' <summary>
    ''' The recordset is opened through DAO._TableDef, and its wrapper starts with its own close
    ''' flag and caches.
    ''' </summary>
    Public Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing) As DAORecordset Implements IDAOTableDef.OpenRecordset
        Dim res = DirectCast(_obj, DAO._TableDef).OpenRecordset(FixMissing(type), FixMissing(options))
        Return New DAORecordset(New DAO_DAORecordset(res))
    End Function

    Public Sub RefreshLink() Implements IDAOTableDef.RefreshLink
        _obj.RefreshLink()
    End Sub

    Public Property Attributes As Integer Implements IDAOTableDef.Attributes
        Get
            Return _obj.Attributes
        End Get
        Set(value As Integer)
            _obj.Attributes = value
        End Set
    End Property

    Public ReadOnly Property ConflictTable As String Implements IDAOTableDef.ConflictTable
        Get
            Return _obj.ConflictTable
        End Get
    End Property

    Public Property Connect As String Implements IDAOTableDef.Connect
        Get
            Return _obj.Connect
        End Get
        Set(value As String)
            _obj.Connect = value
        End Set
    End Property

    Public ReadOnly Property DateCreated As Object Implements IDAOTableDef.DateCreated
        Get
            Return _obj.DateCreated
        End Get
    End Property

    ''' <summary>
    ''' Starts as Nothing and holds the Fields wrapper after its first read.
    ''' </summary>
    Private _fields As DAOFields

    ''' <summary>
    ''' The first read wraps _obj.Fields, and every later read returns the same wrapper.
    ''' </summary>
    Public ReadOnly Property Fields As DAOFields Implements IDAOTableDef.Fields
        Get
            If _fields Is Nothing Then
                _fields = New DAOFields(New DAO_DAOFields(_obj.Fields))
            End If
            Return _fields
        End Get
    End Property

    ''' <summary>
    ''' Lazy cache for Indexes, filled the same way as _fields.
    ''' </summary>
    Private _indexes As DAOIndexes

    ''' <summary>
    ''' Built on first access from _obj.Indexes and reused afterwards.
    ''' </summary>
    Public ReadOnly Property Indexes As DAOIndexes Implements IDAOTableDef.Indexes
        Get
            If _indexes Is Nothing Then
                _indexes = New DAOIndexes(New DAO_DAOIndexes(_obj.Indexes))
            End If
            Return _indexes
        End Get
    End Property

    Public ReadOnly Property LastUpdated As Object Implements IDAOTableDef.LastUpdated
        Get
            Return _obj.LastUpdated
        End Get
    End Property

    Public Property Name As String Implements IDAOTableDef.Name
        Get
            Return _obj.Name
        End Get
        Set(value As String)
            _obj.Name = value
        End Set
    End Property

    Public ReadOnly Property RecordCount As Integer Implements IDAOTableDef.RecordCount
        Get
            Return _obj.RecordCount
        End Get
    End Property

    ''' <summary>
    ''' Typed as Object in both directions, so whatever DAO returns or accepts passes through
    ''' without conversion.
    ''' </summary>
    Public Property ReplicaFilter As Object Implements IDAOTableDef.ReplicaFilter
        Get
            Return _obj.ReplicaFilter
        End Get
        Set(value As Object)
            _obj.ReplicaFilter = value
        End Set
    End Property

    Public Property SourceTableName As String Implements IDAOTableDef.SourceTableName
        Get
            Return _obj.SourceTableName
        End Get
        Set(value As String)
            _obj.SourceTableName = value
        End Set
    End Property

    Public ReadOnly Property Updatable As Boolean Implements IDAOTableDef.Updatable
        Get
            Return _obj.Updatable
        End Get
    End Property

    Public Property ValidationRule As String Implements IDAOTableDef.ValidationRule
        Get
            Return _obj.ValidationRule
        End Get
        Set(value As String)
            _obj.ValidationRule = value
        End Set
    End Property

    Public Property ValidationText As String Implements IDAOTableDef.ValidationText
        Get
            Return _obj.ValidationText
        End Get
        Set(value As String)
            _obj.ValidationText = value
        End Set
    End Property

End Class
