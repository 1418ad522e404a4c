''' <summary>
''' Opens and wraps one SQL Server connection for a DAO Database. The constructor parses an
''' ODBC-style connect string and finds the server either directly or through the DSN's registry
''' entry. It then builds a SqlClient connection string and opens the connection. Execute and
''' OpenRecordset run their commands on that connection using QueryTimeout and the single held
''' transaction between BeginTrans and CommitTrans or Rollback. Recordsets opened here are kept in
''' Recordsets under fresh Guid keys; Close closes them, then the connection, and removes this
''' database from its workspace. A SqlException first fills Errors through ADO_DAOErrors.Keep, then
''' reaches the caller.
''' </summary>
Friend NotInheritable Class ADO_DAODatabase
  Implements IDAODatabase

#Region "    Fields    "

  Private _DesignMasterID As String
  Private _QueryTimeout As Integer
  ''' <summary>
  ''' Opened in the constructor and closed only by Close; GetObject returns it to callers.
  ''' </summary>
  Private ReadOnly _cnn As System.Data.Common.DbConnection
  ''' <summary>
  ''' Set by the first Close so that later calls do nothing.
  ''' </summary>
  Private _closed As Boolean
  ''' <summary>
  ''' Holds the ODBC form rebuilt by the constructor, or whatever Connect is later set to; changing
  ''' it does not reconnect.
  ''' </summary>
  Private _connect As String
  Private _connection As DAOConnection
  ''' <summary>
  ''' The key under which the workspace's Databases holds this database; Close removes the entry by
  ''' it.
  ''' </summary>
  Private ReadOnly _key As String
  Private ReadOnly _name As String
  Private _recordsets As DAORecordsets
  Private _querydefs As DAOQueryDefs
  Private _relations As DAORelations
  Private _tabledefs As DAOTableDefs
  ''' <summary>
  ''' Nothing outside a transaction; each new command takes this value as its Transaction.
  ''' </summary>
  Private _transaction As System.Data.Common.DbTransaction
  Private ReadOnly _ws As ADO_DAOWorkspace

#End Region 'Fields

#Region "    Constructors    "

  Public Sub New(ByVal ws As ADO_DAOWorkspace, ByVal key As String, ByVal name As String, ByVal connect As String)
    MyBase.New()

    ' Set first so that commands get a 30-second timeout unless QueryTimeout is changed later.
    QueryTimeout = 30
    _ws = ws
    _key = key

    ' Keys are trimmed and upper-cased, so "uid" and "UID" are the same key, and a key given twice
    ' makes Dictionary.Add throw ArgumentException. Pieces without "=" are skipped. Only the first
    ' "=" splits a piece, so a value may itself contain "=".
    Dim sections As New Dictionary(Of String, String)
    Dim arr() As String = connect.Split(New Char() {";"c})
    For i As Integer = 0 To arr.Length - 1
      If arr(i).IndexOf("="c) >= 0 Then
        Dim metaInfo() As String = arr(i).Split(New Char() {"="c}, 2)
        sections.Add(metaInfo(0).Trim().ToUpper(), metaInfo(1).Trim())
      End If
    Next

    Dim value As String = Nothing
    ' Example: for "ODBC;DSN=MyDsn;UID=u;DATABASE=Db" the "ODBC" piece is skipped. With no SERVER
    ' key, the Server value under ODBC.INI\MyDsn is read from HKLM, then from HKCU. If both are
    ' missing or empty, "MyDsn" itself becomes the server. With neither SERVER nor DSN present,
    ' sections.Item throws KeyNotFoundException.
    If sections.TryGetValue("SERVER", value) = False Then
      Dim dsn As String = sections.Item("DSN")
      Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & dsn, False)
        If regKey IsNot Nothing Then
          value = CStr(regKey.GetValue("Server", String.Empty))
        End If
      End Using

      If String.IsNullOrEmpty(value) Then
        Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & dsn, False)
          If regKey IsNot Nothing Then
            value = CStr(regKey.GetValue("Server", String.Empty))
          End If
        End Using
      End If

      If String.IsNullOrEmpty(value) Then
        value = dsn
      End If
    End If

    ' The SqlClient string receives only the data source plus any trusted-connection, user,
    ' password and database values; every other key in connect is dropped.
    Dim builder As New System.Data.SqlClient.SqlConnectionStringBuilder
    builder.DataSource = value

    ' _connect is rebuilt in a fixed order (SERVER, Trusted_Connection, UID, PWD, DATABASE)
    ' regardless of the input's order. If the registry has no Server, the example above gives
    ' "ODBC;SERVER=MyDsn;UID=u;DATABASE=Db".
    Dim sb As New System.Text.StringBuilder
    sb.Append("ODBC")
    sb.Append(";SERVER=").Append(value)

    If sections.TryGetValue("TRUSTED_CONNECTION", value) Then
      ' Only "yes", in any letter case, turns integrated security on; any other value leaves it
      ' off, though it is still copied into _connect.
      builder.IntegratedSecurity = (value.ToLower() = "yes")
      sb.Append(";Trusted_Connection=").Append(value)
    End If
    If sections.TryGetValue("UID", value) Then
      builder.UserID = value
      sb.Append(";UID=").Append(value)
    End If
    If sections.TryGetValue("PWD", value) Then
      builder.Password = value
      sb.Append(";PWD=")
      sb.Append(value)
    End If
    If sections.TryGetValue("DATABASE", value) Then
      builder.InitialCatalog = value
      sb.Append(";DATABASE=").Append(value)
    End If

    ' An empty name takes the DATABASE value, and stays empty when no DATABASE was given.
    If String.IsNullOrEmpty(name) Then
      name = builder.InitialCatalog
    End If
    _name = name
    _connect = sb.ToString()

    _cnn = New System.Data.SqlClient.SqlConnection(builder.ToString())
    ' Keep records an open failure in Errors and returns False, so the SqlException still leaves
    ' the constructor and no database object results.
    Try
      _cnn.Open()
    Catch ex As System.Data.SqlClient.SqlException When ADO_DAOErrors.Keep(ex)
    End Try
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public Sub BeginTrans() Implements IDAODatabase.BeginTrans
    ' CommitTrans and Rollback use _transaction without checking it, so calling either before
    ' BeginTrans raises NullReferenceException.
    _transaction = _cnn.BeginTransaction()
  End Sub

  Public Sub Close() Implements IDAODatabase.Close
    If _closed = False Then
      ' Marked closed before the work below runs, so repeated calls do nothing.
      _closed = True

      ' ToList takes a copy, so the loop is unaffected if closing a recordset changes Recordsets.
      For Each rs As DAORecordset In Recordsets.ToList()
        rs.Close()
      Next

      _cnn.Close()
      ' The entry removed from the workspace is the one stored under the key this database was
      ' given at construction.
      _ws.Databases.Remove(_key)
    End If
  End Sub

  Public Sub CommitTrans(Optional ByVal Options As Integer = 0) Implements IDAODatabase.CommitTrans
    ' The transaction is disposed and cleared, so later commands run outside any transaction;
    ' Options is not read.
    _transaction.Commit()
    _transaction.Dispose()
    _transaction = Nothing
  End Sub

  Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef Implements IDAODatabase.CreateQueryDef
    Throw New NotImplementedException
  End Function

  Public Function CreateRelation(Optional ByVal name As Object = Nothing, Optional ByVal table As Object = Nothing, Optional ByVal foreignTable As Object = Nothing, Optional ByVal attributes As Object = Nothing) As DAORelation Implements IDAODatabase.CreateRelation
    Throw New NotImplementedException
  End Function

  Public Function CreateTableDef(Optional ByVal name As Object = Nothing, Optional ByVal attributes As Object = Nothing, Optional ByVal sourceTableName As Object = Nothing, Optional ByVal connect As Object = Nothing) As DAOTableDef Implements IDAODatabase.CreateTableDef
    Throw New NotImplementedException
  End Function

  Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing) Implements IDAODatabase.Execute
    ' Each command receives the held transaction, whether or not it is Nothing, plus the current
    ' QueryTimeout. options is not read, and ExecuteNonQuery's row count is discarded.
    Using cmd As System.Data.Common.DbCommand = _cnn.CreateCommand()
      cmd.Transaction = _transaction
      cmd.CommandText = query
      cmd.CommandTimeout = QueryTimeout
      Try
        cmd.ExecuteNonQuery()
      Catch ex As System.Data.SqlClient.SqlException When ADO_DAOErrors.Keep(ex)
      End Try
    End Using
  End Sub

  Public Function GetObject() As Object Implements IDAOObject.GetObject
    Return _cnn
  End Function

  Public Sub MakeReplica(ByVal pathName As String, ByVal description As String, Optional ByVal options As Object = Nothing) Implements IDAODatabase.MakeReplica
    Throw New NotImplementedException
  End Sub

  Public Sub NewPassword(ByVal bstrOld As String, ByVal bstrNew As String) Implements IDAODatabase.NewPassword
    Throw New NotImplementedException
  End Sub

  Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset Implements IDAODatabase.OpenRecordset
    ' The factory comes from the open connection, so the adapter and command builder match that
    ' connection's provider.
    Dim factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(_cnn)
    Dim da As System.Data.Common.DbDataAdapter = factory.CreateDataAdapter()

    Dim updatable As Boolean = False
    ' dbOpenDynaset or dbOpenDynamic attaches a command builder, which supplies the adapter's
    ' insert, update and delete commands, and sets updatable. Nothing, or any other type, leaves
    ' updatable False.
    If type IsNot Nothing Then
      Select Case DirectCast(type, DAOEnums.RecordsetTypeEnum)
        Case DAOEnums.RecordsetTypeEnum.dbOpenDynaset, DAOEnums.RecordsetTypeEnum.dbOpenDynamic
          Dim cb As System.Data.Common.DbCommandBuilder = factory.CreateCommandBuilder()
          cb.DataAdapter = da
          da.AcceptChangesDuringUpdate = True
          updatable = True
      End Select
    End If

    da.SelectCommand = _cnn.CreateCommand()
    ' The recordset's name is sent to the server as the command text, exactly as given.
    da.SelectCommand.CommandText = name
    da.SelectCommand.CommandTimeout = QueryTimeout
    da.SelectCommand.Transaction = _transaction

    ' Each call gets a new Guid key, so opening the same SQL twice gives two separate entries in
    ' Recordsets.
    Dim key As String = System.Guid.NewGuid().ToString()
    Dim rs As DAORecordset = Nothing
    ' If building the recordset raises a SqlException, Keep fills Errors and returns False; the
    ' exception then leaves this method and the Add below is skipped.
    Try
      rs = New DAORecordset(New ADO_DAORecordset(Me, key, name, da, updatable))
    Catch ex As System.Data.SqlClient.SqlException When ADO_DAOErrors.Keep(ex)
    End Try
    Recordsets.Add(key, rs)
    Return rs
  End Function

  Public Sub PopulatePartial(ByVal dbPathName As String) Implements IDAODatabase.PopulatePartial
    Throw New NotImplementedException
  End Sub

  Public Sub Release() Implements IDAODatabase.Release
    ' Do nothing
  End Sub

  Public Sub Rollback() Implements IDAODatabase.Rollback
    ' Rollback mirrors CommitTrans: the transaction is disposed and cleared afterwards, and
    ' calling it without an open transaction fails the same way.
    _transaction.Rollback()
    _transaction.Dispose()
    _transaction = Nothing
  End Sub

  Public Sub Synchronize(ByVal dbPathName As String, Optional ByVal exchangeType As Object = Nothing) Implements IDAODatabase.Synchronize
    Throw New NotImplementedException
  End Sub

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property CollatingOrder() As Integer Implements IDAODatabase.CollatingOrder
    Get
      Return 0
    End Get
  End Property

  ''' <summary>
  ''' Setting Connect only replaces the stored text; the open connection keeps the settings it was
  ''' opened with.
  ''' </summary>
  Public Property Connect() As String Implements IDAODatabase.Connect
    Get
      Return _connect
    End Get
    Set(ByVal value As String)
      _connect = value
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property Connection() As DAOConnection Implements IDAODatabase.Connection
    Get
      If _connection Is Nothing Then
        _connection = New DAOConnection(New ADO_DAOConnection)
      End If
      Return _connection
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property DesignMasterID() As String Implements IDAODatabase.DesignMasterID
    Get
      Return _DesignMasterID
    End Get
    Set(ByVal value As String)
      _DesignMasterID = value
    End Set
  End Property

  Public ReadOnly Property Name() As String Implements IDAODatabase.Name
    Get
      Return _name
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property QueryDefs() As DAOQueryDefs Implements IDAODatabase.QueryDefs
    Get
      ' QueryDefs, Relations and TableDefs are each created empty on first read and then kept;
      ' nothing in this class adds to them.
      If _querydefs Is Nothing Then
        _querydefs = New DAOQueryDefs(New ADO_DAOQueryDefs)
      End If
      Return _querydefs
    End Get
  End Property

  ''' <summary>
  ''' Read whenever a command is built, so a change affects later Execute and OpenRecordset calls
  ''' but not commands already made.
  ''' </summary>
  Public Property QueryTimeout() As Integer Implements IDAODatabase.QueryTimeout
    Get
      Return _QueryTimeout
    End Get
    Set(ByVal value As Integer)
      _QueryTimeout = value
    End Set
  End Property

  Public ReadOnly Property RecordsAffected() As Integer Implements IDAODatabase.RecordsAffected
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property Recordsets() As DAORecordsets Implements IDAODatabase.Recordsets
    Get
      ' OpenRecordset adds to this collection, and Close walks it to close each recordset.
      If _recordsets Is Nothing Then
        _recordsets = New DAORecordsets(New ADO_DAORecordsets)
      End If
      Return _recordsets
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property Relations() As DAORelations Implements IDAODatabase.Relations
    Get
      If _relations Is Nothing Then
        _relations = New DAORelations(New ADO_DAORelations)
      End If
      Return _relations
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property ReplicaID() As String Implements IDAODatabase.ReplicaID
    Get
      Return String.Empty
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property TableDefs() As DAOTableDefs Implements IDAODatabase.TableDefs
    Get
      If _tabledefs Is Nothing Then
        _tabledefs = New DAOTableDefs(New ADO_DAOTableDefs)
      End If
      Return _tabledefs
    End Get
  End Property

  Public ReadOnly Property Transactions() As Boolean Implements IDAODatabase.Transactions
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property Updatable() As Boolean Implements IDAODatabase.Updatable
    Get
      Return False
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property Version() As String Implements IDAODatabase.Version
    Get
      Return String.Empty
    End Get
  End Property

#End Region 'Public Methods

End Class
