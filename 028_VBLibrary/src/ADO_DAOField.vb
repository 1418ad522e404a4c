' Exposes one column of a recordset's current row as a DAO field. Values are read from and written
' to the recordset's DataRow by column name, and type information comes from the matching
' DataTable column. Two static maps translate between .NET column types and DAO type codes. Value
' turns DBNull into DAONull.Text or DAONull.Numeric according to that type. AppendChunk and
' GetChunk treat the value as a byte array, and AppendChunk extends it only while the recordset's
' Session number stays the same.
Imports System.Runtime.InteropServices

Friend NotInheritable Class ADO_DAOField
  Implements IDAOField

#Region "    Fields    "

  Private ReadOnly _rs As ADO_DAORecordset
  Private _name As String
  ''' <summary>
  ''' The recordset Session seen by the last AppendChunk, starting at 0; when Session differs, the
  ''' next chunk replaces the value instead of extending it.
  ''' </summary>
  Private _session As Integer
  ''' <summary>
  ''' Used only by the Type getter. A column type not listed here, such as UInt32 or Char, reads as
  ''' dbText.
  ''' </summary>
  Private Shared ReadOnly s_typesNETtoDAO As New System.Collections.Generic.Dictionary(Of System.Type, DAOEnums.DataTypeEnum)(14) From _
  {
    {GetType(Boolean), DAOEnums.DataTypeEnum.dbBoolean},
    {GetType(Byte), DAOEnums.DataTypeEnum.dbByte},
    {GetType(Int16), DAOEnums.DataTypeEnum.dbInteger},
    {GetType(Int32), DAOEnums.DataTypeEnum.dbLong},
    {GetType(Int64), DAOEnums.DataTypeEnum.dbBigInt},
    {GetType(Single), DAOEnums.DataTypeEnum.dbSingle},
    {GetType(Double), DAOEnums.DataTypeEnum.dbFloat},
    {GetType(Decimal), DAOEnums.DataTypeEnum.dbDecimal},
    {GetType(DateTime), DAOEnums.DataTypeEnum.dbDate},
    {GetType(String), DAOEnums.DataTypeEnum.dbText},
    {GetType(Byte()), DAOEnums.DataTypeEnum.dbLongBinary},
    {GetType(DateTimeOffset), DAOEnums.DataTypeEnum.dbBinary},
    {GetType(Guid), DAOEnums.DataTypeEnum.dbGUID},
    {GetType(TimeSpan), DAOEnums.DataTypeEnum.dbTime}
  }

  ''' <summary>
  ''' Used only by the Type setter, whose integer argument is the key; any number not listed, such
  ''' as 13 or 14, produces a String column. The two maps are not inverses: setting 12 gives a
  ''' String column, which then reads back as dbText.
  ''' </summary>
  Private Shared ReadOnly s_typesDAOtoNET As New System.Collections.Generic.Dictionary(Of Integer, System.Type)(21) From _
  {
    {1, GetType(Boolean)},
    {2, GetType(Byte)},
    {3, GetType(Int16)},
    {4, GetType(Int32)},
    {5, GetType(Decimal)},
    {6, GetType(Single)},
    {7, GetType(Double)},
    {8, GetType(DateTime)},
    {9, GetType(Byte())},
    {10, GetType(String)},
    {11, GetType(Byte())},
    {12, GetType(String)},
    {15, GetType(Guid)},
    {16, GetType(Int64)},
    {17, GetType(Byte())},
    {18, GetType(String)},
    {19, GetType(Decimal)},
    {20, GetType(Decimal)},
    {21, GetType(Double)},
    {22, GetType(TimeSpan)},
    {23, GetType(DateTime)}
  }

#End Region 'Fields

#Region "    Constructors    "

  ''' <summary>
  ''' Leaves _rs Nothing, so any member that reads the row, the column or Session needs the other
  ''' constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' name must be a column of rs.DataTable. Every access looks it up again through the recordset,
  ''' so the field always follows the recordset's current DataRow.
  ''' </summary>
  Public Sub New(ByVal rs As ADO_DAORecordset, ByVal name As String)
    MyBase.New()
    _rs = rs
    _name = name
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public Sub AppendChunk(ByVal val As Object) Implements IDAOField.AppendChunk

    ' val must be a Byte array, or DirectCast throws InvalidCastException.
    Dim newBytes As Byte() = DirectCast(val, Byte())

    Dim oldBytes As Byte() = Nothing
    ' Example: in a new Session a 3-byte chunk becomes the whole value; a 2-byte chunk in the same
    ' Session then grows it to 5 bytes, copied in at offset 3. A current value that is not a Byte
    ' array, such as DBNull, also counts as empty.
    If _session <> _rs.Session Then
      _session = _rs.Session
      oldBytes = Nothing
    Else
      oldBytes = TryCast(Me.ValueInternal, Byte())
    End If

    If oldBytes Is Nothing Then
      Me.ValueInternal = newBytes
    Else
      Dim oldLen As Integer = oldBytes.Length
      ' ReDim Preserve creates a longer array holding the old bytes, and that new array is written
      ' back to the row.
      ReDim Preserve oldBytes(oldLen + newBytes.Length - 1)
      Array.Copy(newBytes, 0, oldBytes, oldLen, newBytes.Length)
      Me.ValueInternal = oldBytes
    End If

  End Sub

  Public Function GetChunk(ByVal offset As Integer, ByVal bytes As Integer) As Object Implements IDAOField.GetChunk
    ' A bytes count of 0 gives an empty array. If offset plus bytes runs past the data, Array.Copy
    ' throws ArgumentException, and a non-Byte value (DBNull included) throws
    ' InvalidCastException. Example: for 10 bytes, GetChunk(4, 3) returns bytes 4, 5 and 6.
    Dim buffer(bytes - 1) As Byte

    Dim data() As Byte = DirectCast(Me.ValueInternal, Byte())
    Array.Copy(data, offset, buffer, 0, bytes)

    Return buffer
  End Function

  Public Function GetObject() As Object Implements IDAOObject.GetObject
    Return Nothing
  End Function

  Public Property AllowZeroLength() As Boolean Implements IDAOField.AllowZeroLength
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public Property Attributes() As Integer Implements IDAOField.Attributes
    Get
      Return 0
    End Get
    Set(ByVal value As Integer)
      ' Do nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property CollatingOrder() As Integer Implements IDAOField.CollatingOrder
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property DataColumn() As System.Data.DataColumn
    Get
      ' Looked up by name on every read; DataColumnCollection returns Nothing for a name it does
      ' not hold.
      Return _rs.DataTable.Columns(_name)
    End Get
  End Property

  Public ReadOnly Property DataUpdatable() As Boolean Implements IDAOField.DataUpdatable
    Get
      Return False
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property DefaultValue() As Object Implements IDAOField.DefaultValue
    Get
      Return Nothing
    End Get
    Set(ByVal value As Object)
      ' Do nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property FieldSize() As Integer Implements IDAOField.FieldSize
    Get
      ' Counts bytes, returning 0 for Nothing or DBNull; a value of any type other than a Byte
      ' array throws InvalidCastException.
      Dim val As Object = Me.ValueInternal
      If val Is Nothing OrElse IsDBNull(val) Then
        Return 0
      Else
        Return DirectCast(val, Byte()).Length
      End If
    End Get
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property ForeignName() As String Implements IDAOField.ForeignName
    Get
      Return String.Empty
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  Public Property Name() As String Implements IDAOField.Name
    Get
      Return _name
    End Get
    Set(ByVal value As String)
      _name = value
    End Set
  End Property

  Public Property OrdinalPosition() As Integer Implements IDAOField.OrdinalPosition
    Get
      Return 0
    End Get
    Set(ByVal value As Integer)
      ' Do nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property OriginalValue() As Object Implements IDAOField.OriginalValue
    Get
      Return Nothing
    End Get
  End Property

  Public Property Required() As Boolean Implements IDAOField.Required
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  Public Property Size() As Integer Implements IDAOField.Size
    Get
      ' LoadSchema runs on every read of Size, before the column's MaxLength and DataType are
      ' examined.
      _rs.LoadSchema()
      Dim column As System.Data.DataColumn = Me.DataColumn
      ' MaxLength is -1 when no length is set. In that case a date is 8, as in DAO, text and
      ' binary with no length are 0, as DAO's Memo and Long Binary, and any other type gives
      ' its unmanaged size, for example 4 for Int32.
      If column.MaxLength <> -1 Then
        Return column.MaxLength
      ElseIf column.DataType Is GetType(DateTime) Then
        Return 8
      ElseIf Not column.DataType.IsValueType Then
        Return 0
      Else
        Return Marshal.SizeOf(column.DataType)
      End If
    End Get
    Set(ByVal value As Integer)
      ' Do nothing
    End Set
  End Property

  Public ReadOnly Property SourceField() As String Implements IDAOField.SourceField
    Get
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property SourceTable() As String Implements IDAOField.SourceTable
    Get
      Return String.Empty
    End Get
  End Property

  Public Property Type() As Integer Implements IDAOField.Type
    Get
      Dim t As DAOEnums.DataTypeEnum
      ' Example: an Int32 column reads as dbLong, and a String column as dbText.
      If s_typesNETtoDAO.TryGetValue(Me.DataColumn.DataType, t) = False Then
        t = DAOEnums.DataTypeEnum.dbText
      End If
      Return t
    End Get
    Set(ByVal value As Integer)
      Dim t As System.Type = Nothing
      If s_typesDAOtoNET.TryGetValue(value, t) = False Then
        t = GetType(String)
      End If
      ' DataColumn refuses a new DataType once its table holds data, throwing ArgumentException.
      Me.DataColumn.DataType = t
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property ValidateOnSet() As Boolean Implements IDAOField.ValidateOnSet
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)
      ' Do nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property ValidationRule() As String Implements IDAOField.ValidationRule
    Get
      Return String.Empty
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public Property ValidationText() As String Implements IDAOField.ValidationText
    Get
      Return String.Empty
    End Get
    Set(ByVal value As String)
      ' Do nothing
    End Set
  End Property

  Public Property Value() As Object Implements IDAOField.Value
    Get
      Dim val As Object = Me.ValueInternal
      If IsDBNull(val) Then
        ' Example: a null Int32 column has type dbLong and reads as DAONull.Numeric, while a null
        ' String column, dbText, reads as DAONull.Text.
        Select Case CType(Me.Type, DAOEnums.DataTypeEnum)
          Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbBinary, _
              DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbLongBinary, _
              DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbGUID, _
              DAOEnums.DataTypeEnum.dbVarBinary, DAOEnums.DataTypeEnum.dbChar, _
              DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbTimeStamp

            Return DAONull.Text

          Case Else
            Return DAONull.Numeric
        End Select
      ElseIf TypeOf val Is System.Guid Then
        ' A Guid is returned as its string form; every other non-null value is returned as stored.
        Return val.ToString()
      Else
        Return val
      End If
    End Get
    Set(ByVal value As Object)
      ' Stores value as given, without the getter's mapping; the DataRow converts it to the column
      ' type or throws if it cannot.
      _rs.DataRow(_name) = value
    End Set
  End Property

  ' not DAO 
  Private Property ValueInternal() As Object
    Get
      ' Raw row value with DBNull and Guid untouched; the chunk methods and FieldSize read and
      ' write through this.
      Return _rs.DataRow(_name)
    End Get
    Set(ByVal val As Object)
      _rs.DataRow(_name) = val
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Public ReadOnly Property VisibleValue() As Object Implements IDAOField.VisibleValue
    Get
      Return Nothing
    End Get
  End Property

#End Region 'Public Methods

End Class
