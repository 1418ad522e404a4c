' Serves DAO recordset calls from a DataTable that a DbDataAdapter fills on construction. Moves
' only change an integer position into the table's rows, Find scans rows that a DataTable filter
' selects, and edits change rows in place until Update or Delete sends them back through the same
' adapter. For updatable recordsets whose SELECT hides the table's key, KeepKey first builds the
' table's columns and the adapter's UPDATE and DELETE commands, and Fill then reads through a
' reader so the hidden key values land in those columns. Clone and OpenRecordset register further
' recordsets with the owning database, sharing or copying the rows.
Imports System.Data.Common

Friend NotInheritable Class ADO_DAORecordset
    Implements IDAORecordset
#Region "Fields and Initialization"
    Private ReadOnly _da As DbDataAdapter
    Private ReadOnly _db As ADO_DAODatabase
    Private _dt As DataTable
    Private _closed As Boolean
    Private _fields As DAOFields
    ''' <summary>
    ''' Current row position in _dt: below 0 means BOF, Rows.Count or above means EOF; moves change
    ''' it without bounds checks, and BOF and EOF compare it with the row count.
    ''' </summary>
    Private _index As Integer
    Private _indexes As DAOIndexes
    ''' <summary>
    ''' Unique key under which this recordset sits in the database's Recordsets collection; Close
    ''' removes it by this key.
    ''' </summary>
    Private ReadOnly _key As String
    Private ReadOnly _name As String
    Private _schemaLoaded As Boolean
    ''' <summary>
    ''' Counts AddNew and Edit calls; nothing in this class resets it.
    ''' </summary>
    Private _session As Integer
    ''' <summary>
    ''' Result of the last Find; False until a Find runs.
    ''' </summary>
    Private _noMatch As Boolean
    ''' <summary>
    ''' The Sort and Filter setters turn Nothing into an empty string, so these two fields are never
    ''' Nothing and OpenRecordset can test their Length.
    ''' </summary>
    Private _sort As String = String.Empty
    Private _filter As String = String.Empty
    ''' <summary>
    ''' dbEditNone until AddNew or Edit; Update, CancelUpdate and Requery set it back.
    ''' </summary>
    Private _editMode As DAOEnums.EditModeEnum

    ''' <summary>
    ''' A recordset over rows that another recordset already holds (Clone shares them, OpenRecordset
    ''' of a sorted or filtered recordset gets a copy); updates go through the same adapter.
    ''' </summary>
    Private Sub New(ByVal source As ADO_DAORecordset, ByVal table As DataTable)
        ' The copy gets a fresh GUID key so registering it does not clash with the source's entry;
        ' its position starts at 0 and its Sort and Filter start empty, whatever the source's are.
        _db = source._db
        _key = System.Guid.NewGuid().ToString()
        _name = source._name
        ' Sharing the adapter means the copy's Update and Delete use the source's commands,
        ' including any that KeepKey built.
        _da = source._da
        _dt = table
    End Sub

    Public Sub New(ByVal db As ADO_DAODatabase, ByVal key As String, ByVal name As String, ByVal da As DbDataAdapter, Optional ByVal updatable As Boolean = False)
        _db = db
        _key = key
        ' Names longer than 256 characters are cut to their first 256.
        _name = Left(name, 256)

        _da = da
        _dt = New DataTable()
        ' All rows are loaded here, once; only Requery reloads them. The adapter's select command
        ' must be ready before construction.
        If updatable Then KeepKey()
        ' KeepKey must run before Fill: it adds _dt's columns and sets DeleteCommand, which is
        ' what makes Fill choose the reader path that keeps the hidden key columns.
        Fill()
    End Sub

    ''' <summary>
    ''' An updatable recordset over one table whose SELECT leaves out the table's key is updated by
    ''' that key, as Jet's dynaset over ODBC does: asked for key information, the server adds the
    ''' key as hidden columns, which the table keeps (out of Fields) and Update and Delete find the
    ''' record by. Inserts stay with the command builder, which leaves hidden columns out.
    ''' </summary>
    Private Sub KeepKey()
        Dim schema As DataTable
        ' SchemaOnly reads just the column list, no rows; KeyInfo is what brings the key flags and
        ' hidden columns into it.
        Using r As DbDataReader = _da.SelectCommand.ExecuteReader(CommandBehavior.KeyInfo Or CommandBehavior.SchemaOnly)
            schema = r.GetSchemaTable()
        End Using
        ' Without a hidden key column the adapter keeps the commands it already has and _dt stays
        ' without columns, so Fill uses the adapter's own Fill.
        If schema Is Nothing OrElse schema.Select("IsHidden = True AND IsKey = True").Length = 0 Then Return
        ' The target table's name comes from the first hidden column; e.g. BaseSchemaName dbo and
        ' BaseTableName Orders give [dbo].[Orders], and a DBNull schema gives just [Orders].
        Dim hidden As DataRow = schema.Select("IsHidden = True")(0)
        Dim table As String = If(hidden("BaseSchemaName") Is DBNull.Value, "", "[" & CStr(hidden("BaseSchemaName")) & "].") & "[" & CStr(hidden("BaseTableName")) & "]"
        ' Both commands run on the SELECT's connection; AddParameter also copies its transaction
        ' and timeout onto them.
        _da.UpdateCommand = _da.SelectCommand.Connection.CreateCommand()
        _da.DeleteCommand = _da.SelectCommand.Connection.CreateCommand()
        Dim sets As New List(Of String), where As New List(Of String)
        For Each row As DataRow In schema.Rows
            ' Named as Fill names them: a name met before gets 1, 2 ...; an empty one becomes Column1 ...
            Dim name As String = CStr(row("ColumnName")), n As Integer = 0
            ' E.g. a third column named Id tries Id, then Id1, then Id2, and is added as Id2.
            Do While _dt.Columns.Contains(If(n = 0, name, name & n))
                n += 1
            Loop
            Dim column As DataColumn = _dt.Columns.Add(If(n = 0, name, name & n), CType(row("DataType"), Type))
            ' A hidden column stays in _dt to carry the key but is mapped Hidden, and it gets no
            ' SET entry.
            If True.Equals(row("IsHidden")) Then
                column.ColumnMapping = MappingType.Hidden
            ElseIf Not True.Equals(row("IsReadOnly")) AndAlso Not True.Equals(row("IsAutoIncrement")) AndAlso row("BaseColumnName") IsNot DBNull.Value Then
                ' Only writable, non-autoincrement columns with a base column get a SET entry,
                ' valued from the row's Current version; e.g. a column based on Qty at ordinal 2
                ' adds "[Qty] = @p2".
                sets.Add("[" & CStr(row("BaseColumnName")) & "] = " & AddParameter(_da.UpdateCommand, column, DataRowVersion.Current))
            End If
            ' Key columns, hidden or not, match the stored record by their Original value, so an
            ' edited key still finds the row it was read from.
            If True.Equals(row("IsKey")) Then
                where.Add("[" & CStr(row("BaseColumnName")) & "] = " & AddParameter(_da.UpdateCommand, column, DataRowVersion.Original))
                ' The DELETE gets the same @o names that the WHERE text uses, so one WHERE string
                ' serves both commands.
                AddParameter(_da.DeleteCommand, column, DataRowVersion.Original)
            End If
        Next
        ' With several key columns the WHERE joins them with AND, e.g. "[A] = @o0 AND [B] = @o1".
        _da.UpdateCommand.CommandText = "UPDATE " & table & " SET " & String.Join(", ", sets) & " WHERE " & String.Join(" AND ", where)
        _da.DeleteCommand.CommandText = "DELETE FROM " & table & " WHERE " & String.Join(" AND ", where)
    End Sub

    ''' <summary>A parameter of the command, named after the column's position and the row version it takes the value from.</summary>
    Private Function AddParameter(ByVal command As DbCommand, ByVal column As DataColumn, ByVal version As DataRowVersion) As String
        ' Set on every call so both commands join the transaction and timeout the SELECT command
        ' had when KeepKey ran.
        command.Transaction = _da.SelectCommand.Transaction
        command.CommandTimeout = _da.SelectCommand.CommandTimeout
        Dim p As DbParameter = command.CreateParameter()
        ' The prefix tells the versions apart and the ordinal keeps names unique: ordinal 4 gives
        ' @p4 for the new value and @o4 for the original.
        p.ParameterName = If(version = DataRowVersion.Original, "@o", "@p") & column.Ordinal
        ' SourceColumn is the deduplicated DataTable name, so the adapter reads the right column
        ' even when two share a base name.
        p.SourceColumn = column.ColumnName
        p.SourceVersion = version
        ' A null without a type would go as nvarchar, which SQL Server does not turn into binary.
        If column.DataType Is GetType(Byte()) Then p.DbType = DbType.Binary
        command.Parameters.Add(p)
        Return p.ParameterName
    End Function

    ''' <summary>Reads the records; with a hidden key (KeepKey), through a reader that gives it too.</summary>
    Private Sub Fill()
        ' A DeleteCommand on the adapter sends the read through the reader below, which relies on
        ' the columns KeepKey created; without one the adapter's Fill builds the columns itself.
        If _da.DeleteCommand Is Nothing Then
            _da.Fill(_dt)
            Return
        End If
        ' KeyInfo here, as in KeepKey, so the reader returns the hidden key columns too, at the
        ' positions KeepKey gave their DataTable columns.
        Using r As DbDataReader = _da.SelectCommand.ExecuteReader(CommandBehavior.KeyInfo)
            ' One buffer serves every row; its length is the reader's field count, hidden columns
            ' counted.
            Dim values(r.FieldCount - 1) As Object
            Do While r.Read()
                ' GetValues gives only the visible columns.
                For i As Integer = 0 To values.Length - 1
                    values(i) = r.GetValue(i)
                Next
                ' True accepts the row at once, so freshly read rows are Unchanged and a later
                ' Update sends only real changes.
                _dt.LoadDataRow(values, True)
            Loop
        End Using
    End Sub
#End Region

    Public Sub AddNew() Implements IDAORecordset.AddNew
        _session += 1
        ' The blank row goes at the end, in Added state, and stays in _dt until Update inserts it
        ' or CancelUpdate removes it.
        _dt.Rows.Add(_dt.NewRow())
        ' Makes the new row current, so DataRow returns it.
        MoveLast()
        _editMode = DAOEnums.EditModeEnum.dbEditAdd
    End Sub

    Public Sub Cancel() Implements IDAORecordset.Cancel
        Throw New NotImplementedException()
    End Sub

    ''' <summary>Drops what AddNew or Edit began: the new row goes, the edited row gets its values back.</summary>
    Public Sub CancelUpdate(Optional ByVal updateType As Integer = 1) Implements IDAORecordset.CancelUpdate
        ' Nothing is undone at BOF or EOF, or without a pending AddNew or Edit; the edit mode is
        ' cleared in every case.
        If _editMode <> DAOEnums.EditModeEnum.dbEditNone AndAlso Not BOF AndAlso Not EOF Then
            Dim row As DataRow = _dt.Rows(_index)
            ' An Added current row is removed outright. Example: three rows and AddNew at index 3;
            ' after removal the index becomes Min(3, 2) = 2, the last row, and with no rows left
            ' it becomes -1, i.e. BOF.
            If row.RowState = DataRowState.Added Then
                _dt.Rows.Remove(row)
                _index = Math.Min(_index, _dt.Rows.Count - 1)
            Else
                ' RejectChanges returns every change since the row was last accepted, by Fill or
                ' by a successful Update.
                row.RejectChanges()
            End If
        End If
        _editMode = DAOEnums.EditModeEnum.dbEditNone
    End Sub

    ''' <summary>A second recordset over the same rows, with its own current record.</summary>
    Public Function Clone() As DAORecordset Implements IDAORecordset.Clone
        ' Shares _dt itself, so edits, AddNew rows and deletes in one are seen in the other, and
        ' Update from either sends them all.
        Return Register(New ADO_DAORecordset(Me, _dt))
    End Function

    Private Function Register(ByVal rs As ADO_DAORecordset) As DAORecordset
        ' The wrapper is registered under the new recordset's own GUID key, which its Close later
        ' removes.
        Dim wrapper As New DAORecordset(rs)
        _db.Recordsets.Add(rs._key, wrapper)
        Return wrapper
    End Function

    Public Sub Close() Implements IDAORecordset.Close
        ' A second Close does nothing. After Close, members that touch _dt throw, because the
        ' reference is gone; a clone still holds the shared table through its own field.
        If Not _closed Then
            'Set a marker that table is closed, set _Closed = True.
            _closed = True
            _db.Recordsets.Remove(_key)
            _dt = Nothing
        End If
    End Sub

    Public Function CopyQueryDef() As DAOQueryDef Implements IDAORecordset.CopyQueryDef
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Deletes the current record from the database at once, as DAO does; MoveNext then goes to the
    ''' record that followed it.
    ''' </summary>
    Public Sub Delete() Implements IDAORecordset.Delete
        Dim row As DataRow = DataRow
        ' DataRow.Delete detaches a row that AddNew added and that was never inserted; any other
        ' row becomes Deleted.
        row.Delete()
        ' A Deleted row is written to the database alone, at once; on success the adapter accepts
        ' it, which removes it from _dt.
        If row.RowState = DataRowState.Deleted Then _da.Update(New DataRow() {row})
        ' Once the row is gone from _dt the next row has moved up to the current index, so
        ' stepping back one lets MoveNext land on it. Example: rows A, B, C with B current (1);
        ' deleting B leaves A, C and index 0; MoveNext gives index 1, which is C.
        If row.RowState = DataRowState.Detached Then _index -= 1
    End Sub

    Public Sub Edit() Implements IDAORecordset.Edit
        ' No copy of the row is taken; CancelUpdate later relies on RejectChanges for the old
        ' values.
        _session += 1
        _editMode = DAOEnums.EditModeEnum.dbEditInProgress
    End Sub

    Public Sub FillCache(Optional ByVal rows As Object = Nothing, Optional ByVal startBookmark As Object = Nothing) Implements IDAORecordset.FillCache
        Throw New NotImplementedException()
    End Sub

    ''' <summary>The first record that meets the criteria (a WHERE clause) becomes the current one; NoMatch tells when none does.</summary>
    Public Sub FindFirst(ByVal criteria As String) Implements IDAORecordset.FindFirst
        Find(criteria, 0, 1)
    End Sub

    Public Sub FindLast(ByVal criteria As String) Implements IDAORecordset.FindLast
        ' Scans backward from the last row.
        Find(criteria, _dt.Rows.Count - 1, -1)
    End Sub

    Public Sub FindNext(ByVal criteria As String) Implements IDAORecordset.FindNext
        ' From BOF (index -1) the scan starts at row 0; otherwise it starts at the row after the
        ' current one.
        Find(criteria, Math.Max(_index + 1, 0), 1)
    End Sub

    Public Sub FindPrevious(ByVal criteria As String) Implements IDAORecordset.FindPrevious
        ' From EOF the scan starts at the last row; e.g. with 5 rows and index 5 it starts at
        ' Min(4, 4) = 4.
        Find(criteria, Math.Min(_index - 1, _dt.Rows.Count - 1), -1)
    End Sub

    ''' <summary>
    ''' Looks for a record from start in direction step. The criteria are Jet's: texts in double or
    ''' single quotes, * as the wildcard of LIKE; they are read as a DataTable filter. The current
    ''' record stays where it was when nothing matches.
    ''' </summary>
    Private Sub Find(ByVal criteria As String, ByVal start As Integer, ByVal [step] As Integer)
        ' All matching rows are selected once into a set, so the scan follows the rows' order in
        ' _dt and tests each one against the set.
        Dim matches As New HashSet(Of DataRow)(_dt.Select(ToTableFilter(criteria)))
        Dim i As Integer = start
        ' The loop stops at either end of the rows; a start outside 0 to Count - 1 gives no match
        ' at once.
        Do While i >= 0 AndAlso i < _dt.Rows.Count
            If matches.Contains(_dt.Rows(i)) Then
                _index = i
                _noMatch = False
                Return
            End If
            i += [step]
        Loop
        _noMatch = True
    End Sub

    ''' <summary>Jet criteria as a DataTable filter: texts in double quotes are written in single quotes.</summary>
    Friend Shared Function ToTableFilter(ByVal criteria As String) As String
        ' Copies the criteria character by character; only quoted text is rewritten, so operators,
        ' field names, # dates and the * wildcard pass through, as the DataTable filter syntax
        ' already reads them.
        Dim sb As New System.Text.StringBuilder(criteria.Length)
        Dim i As Integer = 0
        Do While i < criteria.Length
            Dim c As Char = criteria(i)
            ' A quote of either kind opens a text that ends at the next quote of the same kind;
            ' the other kind inside it is plain text.
            If c = """"c OrElse c = "'"c Then
                Dim quote As Char = c
                Dim text As New System.Text.StringBuilder()
                i += 1
                Do While i < criteria.Length
                    If criteria(i) = quote Then
                        ' A doubled quote of the same kind is one literal quote inside the text.
                        If i + 1 < criteria.Length AndAlso criteria(i + 1) = quote Then
                            text.Append(quote)
                            i += 2
                            Continue Do
                        End If
                        Exit Do
                    End If
                    text.Append(criteria(i))
                    i += 1
                Loop
                ' The text is written back in single quotes with its own single quotes doubled.
                ' Example: Name = "O'Brien" becomes Name = 'O''Brien'; a text with no closing
                ' quote runs to the end and is still closed.
                sb.Append("'"c).Append(text.ToString().Replace("'", "''")).Append("'"c)
            Else
                sb.Append(c)
            End If
            ' After a text this steps past its closing quote.
            i += 1
        Loop
        Return sb.ToString()
    End Function

    Public Function GetObject() As Object Implements IDAORecordset.GetObject
        Return Nothing
    End Function

    Public Function GetRows(Optional ByVal numRows As Object = Nothing) As Object Implements IDAORecordset.GetRows
        Throw New NotImplementedException()
    End Function

    Public Sub LoadSchema()
        ' The flag is set before FillSchema runs, so schema is requested from the adapter at most
        ' once per recordset.
        If Not _schemaLoaded Then
            _schemaLoaded = True
            _da.FillSchema(_dt, SchemaType.Mapped)
        End If
    End Sub

    Public Sub Move(ByVal rows As Integer, Optional ByVal startBookmark As Object = Nothing) Implements IDAORecordset.Move
        Throw New NotImplementedException()
    End Sub

    Public Sub MoveFirst() Implements IDAORecordset.MoveFirst
        ' On an empty table this still gives index 0, and BOF and EOF both read True.
        _index = 0
    End Sub

    Public Sub MoveLast(Optional ByVal options As Integer = 0) Implements IDAORecordset.MoveLast
        ' On an empty table this gives -1, i.e. BOF.
        _index = _dt.Rows.Count - 1
    End Sub

    Public Sub MoveNext() Implements IDAORecordset.MoveNext
        ' Moves without checking bounds; BOF and EOF compare the index with the row count, so
        ' several moves past either end all keep reading EOF or BOF.
        _index += 1
    End Sub

    Public Sub MovePrevious() Implements IDAORecordset.MovePrevious
        _index -= 1
    End Sub

    Public Function NextRecordset() As Boolean Implements IDAORecordset.NextRecordset
        Throw New NotImplementedException()
    End Function

    ''' <summary>A new recordset with this one's records, in the order of Sort and kept to those of Filter.</summary>
    Public Function OpenRecordset(Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing) As DAORecordset Implements IDAORecordset.OpenRecordset
        ' Sort uses DataView sort syntax (e.g. "Name DESC, Id") and Filter goes through
        ' ToTableFilter; empty ones are left unset, so the view keeps all rows in table order.
        Dim view As New DataView(_dt)
        If _sort.Length > 0 Then view.Sort = _sort
        If _filter.Length > 0 Then view.RowFilter = ToTableFilter(_filter)
        ' Clone copies the columns, hidden mapping included, but no rows.
        Dim table As DataTable = _dt.Clone()
        For Each rowView As DataRowView In view
            ' ImportRow copies each row with its RowState and original values, so pending edits
            ' carry over and the copy's Update sends them too; later edits in either recordset are
            ' not seen in the other.
            table.ImportRow(rowView.Row)
        Next
        Return Register(New ADO_DAORecordset(Me, table))
    End Function

    Public Sub Release() Implements IDAORecordset.Release
    End Sub

    ''' <summary>Reads the records again from the database; the first one becomes the current one.</summary>
    Public Sub Requery(Optional ByVal newQueryDef As Object = Nothing) Implements IDAORecordset.Requery
        ' Clear removes rows only; the columns KeepKey added remain for Fill's reader path.
        _dt.Clear()
        Fill()
        ' The position resets to the first row even when the new read returns none, and then BOF
        ' and EOF both hold; NoMatch is left as it was.
        _index = 0
        _editMode = DAOEnums.EditModeEnum.dbEditNone
    End Sub

    Public Sub Seek(ByVal comparison As String, ByVal key1 As Object, Optional ByVal key2 As Object = Nothing, Optional ByVal key3 As Object = Nothing, Optional ByVal key4 As Object = Nothing, Optional ByVal key5 As Object = Nothing, Optional ByVal key6 As Object = Nothing, Optional ByVal key7 As Object = Nothing, Optional ByVal key8 As Object = Nothing, Optional ByVal key9 As Object = Nothing, Optional ByVal key10 As Object = Nothing, Optional ByVal key11 As Object = Nothing, Optional ByVal key12 As Object = Nothing, Optional ByVal key13 As Object = Nothing) Implements IDAORecordset.Seek
        Throw New NotImplementedException()
    End Sub

    Public Sub Update(Optional ByVal updateType As Integer = 1, Optional ByVal force As Boolean = False) Implements IDAORecordset.Update
        ' Sends every pending change in _dt, not only the current row's: added rows as inserts,
        ' edited rows as updates; changes made through a clone that shares _dt go too.
        _da.Update(_dt)
        _editMode = DAOEnums.EditModeEnum.dbEditNone
    End Sub

    ''' <summary>The current record's position from 0; -1 at BOF or EOF.</summary>
    Public Property AbsolutePosition As Integer Implements IDAORecordset.AbsolutePosition
        Get
            If BOF OrElse EOF Then Return -1
            Return _index
        End Get
        Set(ByVal value As Integer)
            ' Example: with 5 rows, 0 to 4 are accepted and 5 raises error 3001; EOF cannot be
            ' reached this way.
            If value < 0 OrElse value >= _dt.Rows.Count Then Err.Raise(3001, , "Invalid argument.")
            _index = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property BatchCollisionCount As Integer Implements IDAORecordset.BatchCollisionCount
        Get
            Return 0
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property BatchCollisions As Object Implements IDAORecordset.BatchCollisions
        Get
            Return 0
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property BatchSize As Integer Implements IDAORecordset.BatchSize
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public ReadOnly Property BOF As Boolean Implements IDAORecordset.BOF
        Get
            ' An empty table reports BOF at any index, together with EOF.
            Return _index < 0 OrElse _dt.Rows.Count = 0
        End Get
    End Property

    Public Property Bookmark As Byte() Implements IDAORecordset.Bookmark
        Get
            ' BOF and EOF bookmarks are 2 bytes (Short 2 and 3) while row bookmarks are 4 bytes
            ' (Int32 of index + 2), so the setter tells them apart by length. Example: index 5
            ' gives the Int32 7.
            If BOF Then
                Return BitConverter.GetBytes(CShort(2))
            ElseIf EOF Then
                Return BitConverter.GetBytes(CShort(3))
            Else
                Return BitConverter.GetBytes(_index + 2)
            End If
        End Get
        Set(ByVal value As Byte())
            ' A 2-byte value other than 2 or 3, or any length but 2 and 4, leaves the position
            ' unchanged.
            If value.Length = 2 Then
                Dim flag As Short = BitConverter.ToInt16(value, 0)
                If flag = 2 Then
                    _index = -1
                ElseIf flag = 3 Then
                    _index = _dt.Rows.Count
                End If
            ElseIf value.Length = 4 Then
                ' Undoes the getter's +2. Bookmarks are positions, so after a Delete or Requery,
                ' or in an OpenRecordset copy, they point at whatever row now sits there; a Clone
                ' shares the rows, so they carry over to it.
                _index = BitConverter.ToInt32(value, 0) - 2
            End If
        End Set
    End Property

    Public ReadOnly Property Bookmarkable As Boolean Implements IDAORecordset.Bookmarkable
        Get
            Return True
        End Get
    End Property

    Public Property CacheSize As Integer Implements IDAORecordset.CacheSize
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property CacheStart As Byte() Implements IDAORecordset.CacheStart
        Get
            Return Nothing
        End Get
        Set(ByVal value As Byte())
        End Set
    End Property

    Public Property Connection As DAOConnection Implements IDAORecordset.Connection
        Get
            ' Each read builds a new connection wrapper, unrelated to _db; assigned values are
            ' dropped.
            Return New DAOConnection(New ADO_DAOConnection())
        End Get
        Set(ByVal value As DAOConnection)
        End Set
    End Property

    Public ReadOnly Property DataTable As DataTable
        Get
            ' Hands out the live table that every move and edit works on; it is Nothing after
            ' Close.
            Return _dt
        End Get
    End Property

    Public ReadOnly Property DataRow As DataRow
        Get
            ' At BOF or EOF the index lies outside the rows and the indexer throws; Delete reads
            ' the current row through here.
            Return _dt.Rows(_index)
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property DateCreated As Object Implements IDAORecordset.DateCreated
        Get
            ' Each read returns the current time.
            Return System.DateTime.Now
        End Get
    End Property

    Public ReadOnly Property EditMode As Integer Implements IDAORecordset.EditMode
        Get
            Return _editMode
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean Implements IDAORecordset.EOF
        Get
            Return _index >= _dt.Rows.Count
        End Get
    End Property

    Public ReadOnly Property Fields As DAOFields Implements IDAORecordset.Fields
        Get
            ' Created once and kept, so every read returns the same DAOFields over this recordset.
            If _fields Is Nothing Then
                _fields = New DAOFields(New ADO_DAOFields(Me))
            End If
            Return _fields
        End Get
    End Property

    ''' <summary>The criteria that OpenRecordset keeps the records to.</summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Filter As String Implements IDAORecordset.Filter
        Get
            Return _filter
        End Get
        Set(ByVal value As String)
            _filter = If(value, String.Empty)
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Index As String Implements IDAORecordset.Index
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Indexes As DAOIndexes Implements IDAORecordset.Indexes
        Get
            If _indexes Is Nothing Then
                _indexes = New DAOIndexes(New ADO_DAOIndexes)
            End If
            Return _indexes
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property LastModified As Byte() Implements IDAORecordset.LastModified
        Get
            Return Nothing
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property LastUpdated As Object Implements IDAORecordset.LastUpdated
        Get
            Return Nothing
        End Get
    End Property

    Public Property LockEdits As Boolean Implements IDAORecordset.LockEdits
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public ReadOnly Property Name As String Implements IDAORecordset.Name
        Get
            Return _name
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property NoMatch As Boolean Implements IDAORecordset.NoMatch
        Get
            Return _noMatch
        End Get
    End Property

    Public Property PercentPosition As Single Implements IDAORecordset.PercentPosition
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public ReadOnly Property RecordCount As Integer Implements IDAORecordset.RecordCount
        Get
            ' Counts rows of any state in _dt, so a row from AddNew counts before Update.
            Return _dt.Rows.Count
        End Get
    End Property

    Public ReadOnly Property RecordStatus As Integer Implements IDAORecordset.RecordStatus
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Restartable As Boolean Implements IDAORecordset.Restartable
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Session As Integer
        Get
            Return _session
        End Get
    End Property

    ''' <summary>The order (fields, each optionally DESC) that OpenRecordset gives the records.</summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property Sort As String Implements IDAORecordset.Sort
        Get
            Return _sort
        End Get
        Set(ByVal value As String)
            _sort = If(value, String.Empty)
        End Set
    End Property

    Public ReadOnly Property StillExecuting As Boolean Implements IDAORecordset.StillExecuting
        Get
            Return False
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property Transactions As Boolean Implements IDAORecordset.Transactions
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Type As Integer Implements IDAORecordset.Type
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean Implements IDAORecordset.Updatable
        Get
            Return False
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property UpdateOptions As Integer Implements IDAORecordset.UpdateOptions
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ValidationRule As String Implements IDAORecordset.ValidationRule
        Get
            Return String.Empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property ValidationText As String Implements IDAORecordset.ValidationText
        Get
            Return String.Empty
        End Get
    End Property
End Class
