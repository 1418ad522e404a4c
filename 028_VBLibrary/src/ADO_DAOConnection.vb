''' <summary>
''' Implements IDAOConnection without doing any connection work. The constructor throws
''' NotImplementedException, as do every method and every property that returns a DAO object. The
''' remaining properties return fixed values: empty strings, zero or False. QueryTimeout's setter
''' keeps nothing.
''' </summary>
Friend NotInheritable Class ADO_DAOConnection
  Implements IDAOConnection

#Region "    Constructors    "

  Public Sub New()
    MyBase.New()
    ' MyBase.New runs first, then this throw, so New ADO_DAOConnection never returns an object.
    Throw New NotImplementedException
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public Sub Cancel() Implements IDAOConnection.Cancel
    Throw New NotImplementedException
  End Sub

  Public Sub Close() Implements IDAOConnection.Close
    Throw New NotImplementedException
  End Sub

  Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef Implements IDAOConnection.CreateQueryDef
    Throw New NotImplementedException
  End Function

  Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing) Implements IDAOConnection.Execute
    Throw New NotImplementedException
  End Sub

  Public Function GetObject() As Object Implements IDAOObject.GetObject
    Throw New NotImplementedException
  End Function

  Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset Implements IDAOConnection.OpenRecordset
    Throw New NotImplementedException
  End Function

  ''' <summary>
  ''' Connect and Name return an empty string instead of throwing, so reading them does not fail.
  ''' </summary>
  Public ReadOnly Property Connect() As String Implements IDAOConnection.Connect
    Get
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property Database() As DAODatabase Implements IDAOConnection.Database
    Get
      Throw New NotImplementedException
    End Get
  End Property

  Public ReadOnly Property Name() As String Implements IDAOConnection.Name
    Get
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property QueryDefs() As DAOQueryDefs Implements IDAOConnection.QueryDefs
    Get
      Throw New NotImplementedException
    End Get
  End Property

  ''' <summary>
  ''' Reads always give 0 and the setter stores nothing, so a timeout assigned here is never seen
  ''' again.
  ''' </summary>
  Public Property QueryTimeout() As Integer Implements IDAOConnection.QueryTimeout
    Get
      Return 0
    End Get
    Set(ByVal value As Integer)
    End Set
  End Property

  ''' <summary>
  ''' RecordsAffected stays 0 because no statement is run to count rows.
  ''' </summary>
  Public ReadOnly Property RecordsAffected() As Integer Implements IDAOConnection.RecordsAffected
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property Recordsets() As DAORecordsets Implements IDAOConnection.Recordsets
    Get
      Throw New NotImplementedException
    End Get
  End Property

  ''' <summary>
  ''' StillExecuting, Transactions and Updatable are fixed at False; no call here changes them.
  ''' </summary>
  Public ReadOnly Property StillExecuting() As Boolean Implements IDAOConnection.StillExecuting
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property Transactions() As Boolean Implements IDAOConnection.Transactions
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property Updatable() As Boolean Implements IDAOConnection.Updatable
    Get
      Return False
    End Get
  End Property

#End Region 'Public Methods

End Class
