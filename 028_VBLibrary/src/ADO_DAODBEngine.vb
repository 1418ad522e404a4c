' Implements the DAO engine over ADO.NET mainly by passing database work to a default workspace.
' BeginTrans, CommitTrans, Rollback and OpenDatabase all go to Workspaces(0), which
' DefaultWorkspace creates and appends when none exists. The Workspaces and Errors collections are
' made on first read and then kept, so every later read returns the same object. Settings either
' store their value only to hand it back, or discard it. CreateWorkspace builds a workspace but
' leaves Workspaces as it was.
Imports VBLibrary.DAOEnums

Friend NotInheritable Class ADO_DAODBEngine
  Implements IDAODBEngine

#Region "    Fields    "

  ''' <summary>
  ''' Only the matching property reads or writes each of these four fields, so setting DefaultType,
  ''' IniPath, LoginTimeout or SystemDB changes nothing else in the engine.
  ''' </summary>
  Private _DefaultType As Integer
  Private _IniPath As String
  Private _LoginTimeout As Integer
  Private _SystemDB As String
  ''' <summary>
  ''' Both stay Nothing until Errors or Workspaces is first read.
  ''' </summary>
  Private _errors As DAOErrors
  Private _workspaces As DAOWorkspaces

#End Region 'Fields

#Region "    Public Methods    "

  ''' <summary>
  ''' Engine-level transaction calls are forwarded to Workspaces(0), so they act on the same
  ''' workspace that OpenDatabase uses.
  ''' </summary>
  Public Sub BeginTrans() Implements IDAODBEngine.BeginTrans
    DefaultWorkspace.BeginTrans()
  End Sub

  ''' <summary>
  ''' The option value is passed on untouched for the workspace to interpret.
  ''' </summary>
  Public Sub CommitTrans(Optional ByVal [option] As Integer = 0) Implements IDAODBEngine.CommitTrans
    DefaultWorkspace.CommitTrans([option])
  End Sub

  Public Sub CompactDatabase(ByVal srcName As String, ByVal dstName As String, Optional ByVal dstLocale As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal srcLocale As Object = Nothing) Implements IDAODBEngine.CompactDatabase
    Throw New NotImplementedException
  End Sub

  Public Function CreateDatabase(ByVal name As String, ByVal locale As String, Optional ByVal [option] As Object = Nothing) As DAODatabase Implements IDAODBEngine.CreateDatabase
    Throw New NotImplementedException
  End Function

  ''' <summary>
  ''' Only the name is applied; userName, password and useType are not read. The new workspace is
  ''' not appended, so Workspaces(0) stays the default.
  ''' </summary>
  Public Function CreateWorkspace(ByVal name As String, ByVal userName As String, ByVal password As String, Optional ByVal useType As Object = Nothing) As DAOWorkspace Implements IDAODBEngine.CreateWorkspace
    Dim aws As New ADO_DAOWorkspace
    Dim ws As New DAOWorkspace(aws)
    ws.Name = name
    Return ws
  End Function

  Public Sub FreeLocks() Implements IDAODBEngine.FreeLocks
    Throw New NotImplementedException
  End Sub

  Public Function GetObject() As Object Implements IDAOObject.GetObject
    Throw New NotImplementedException
  End Function

  Public Sub Idle(Optional ByVal action As Object = Nothing) Implements IDAODBEngine.Idle
    ' Jet's idle work (freeing read locks, refreshing its cache) has no counterpart here: every
    ' statement goes to the server as it is run.
  End Sub

  Public Function ISAMStats(ByVal statNum As Integer, Optional ByVal reset As Object = Nothing) As Integer Implements IDAODBEngine.ISAMStats
    Throw New NotImplementedException
  End Function

  Public Function OpenConnection(ByVal name As String, Optional ByVal options As Object = Nothing, Optional ByVal [readOnly] As Object = Nothing, Optional ByVal connect As String = Nothing) As DAOConnection Implements IDAODBEngine.OpenConnection
    Throw New NotImplementedException
  End Function

  Public Function OpenDatabase(ByVal name As String, Optional ByVal options As Object = Nothing, Optional ByVal [readOnly] As Object = Nothing, Optional ByVal connect As String = Nothing) As DAODatabase Implements IDAODBEngine.OpenDatabase
    ' As DAO, the engine opens it in its default workspace, Workspaces(0).
    Return DefaultWorkspace.OpenDatabase(name, options, [readOnly], connect)
  End Function

  Public Sub RegisterDatabase(ByVal dsn As String, ByVal driver As String, ByVal silent As Boolean, ByVal sttributes As String) Implements IDAODBEngine.RegisterDatabase
    Throw New NotImplementedException
  End Sub

  Public Sub RepairDatabase(ByVal name As String) Implements IDAODBEngine.RepairDatabase
    Throw New NotImplementedException
  End Sub

  ''' <summary>
  ''' Rollback also goes to Workspaces(0), matching BeginTrans and CommitTrans.
  ''' </summary>
  Public Sub Rollback() Implements IDAODBEngine.Rollback
    DefaultWorkspace.Rollback()
  End Sub

  ''' <summary>
  ''' DAO's default workspace, Workspaces(0): made on first use and kept in Workspaces.
  ''' </summary>
  Private ReadOnly Property DefaultWorkspace As DAOWorkspace
    Get
      ' A Count of 0 means no workspace exists yet, and after this Append index 0 holds the new
      ' one. If a caller appends a workspace first, that workspace becomes the default instead.
      If Workspaces.Count = 0 Then
        Dim ws As New DAOWorkspace(New ADO_DAOWorkspace)
        ws.Name = "#Default Workspace#"
        Workspaces.Append(ws)
      End If
      Return Workspaces(0)
    End Get
  End Property

  Public Sub SetDataAccessOption(ByVal [option] As Integer, ByVal value As Object) Implements IDAODBEngine.SetDataAccessOption
    Throw New NotImplementedException
  End Sub

  Public Sub SetDefaultWorkspace(ByVal name As String, ByVal password As String) Implements IDAODBEngine.SetDefaultWorkspace
    Throw New NotImplementedException
  End Sub

  Public Sub SetOption(ByVal [option] As Integer, ByVal value As Object) Implements IDAODBEngine.SetOption
    Throw New NotImplementedException
  End Sub

  ''' <summary>
  ''' The password is neither stored nor passed on, so no later call can see it.
  ''' </summary>
  Public WriteOnly Property DefaultPassword() As String Implements IDAODBEngine.DefaultPassword
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  Public Property DefaultType() As Integer Implements IDAODBEngine.DefaultType
    Get
      Return _DefaultType
    End Get
    Set(ByVal value As Integer)
      _DefaultType = value
    End Set
  End Property

  ''' <summary>
  ''' The user name is dropped the same way as DefaultPassword.
  ''' </summary>
  Public WriteOnly Property DefaultUser() As String Implements IDAODBEngine.DefaultUser
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  ''' <summary>
  ''' Made on first read and kept, so every caller shares one collection and its contents.
  ''' </summary>
  Public ReadOnly Property Errors() As DAOErrors Implements IDAODBEngine.Errors
    Get
      If _errors Is Nothing Then
        _errors = New DAOErrors(New ADO_DAOErrors)
      End If
      Return _errors
    End Get
  End Property

  Public Property IniPath() As String Implements IDAODBEngine.IniPath
    Get
      Return _IniPath
    End Get
    Set(ByVal value As String)
      _IniPath = value
    End Set
  End Property

  Public Property LoginTimeout() As Integer Implements IDAODBEngine.LoginTimeout
    Get
      Return _LoginTimeout
    End Get
    Set(ByVal value As Integer)
      _LoginTimeout = value
    End Set
  End Property

  Public Property SystemDB() As String Implements IDAODBEngine.SystemDB
    Get
      Return _SystemDB
    End Get
    Set(ByVal value As String)
      _SystemDB = value
    End Set
  End Property

  ''' <summary>
  ''' No version text is produced; the getter returns an empty string.
  ''' </summary>
  Public ReadOnly Property Version() As String Implements IDAODBEngine.Version
    Get
      Return String.Empty
    End Get
  End Property

  ''' <summary>
  ''' DefaultWorkspace reads this property, which guarantees the collection exists before its Count
  ''' is checked.
  ''' </summary>
  Public ReadOnly Property Workspaces() As DAOWorkspaces Implements IDAODBEngine.Workspaces
    Get
      If _workspaces Is Nothing Then
        _workspaces = New DAOWorkspaces(New ADO_DAOWorkspaces)
      End If
      Return _workspaces
    End Get
  End Property

#End Region 'Public Methods

End Class
