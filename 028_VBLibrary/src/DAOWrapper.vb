' Wraps Microsoft DAO COM objects (the database engine, errors, fields, indexes, parameters, query
' definitions and their collections) behind the library's IDAO interfaces and DAO model classes.
' Each wrapper class keeps its native DAO object or collection in a ReadOnly field and forwards
' every member to it. Native objects that DAO returns are wrapped again in a new pair, a DAO_
' class inside the matching DAO model class. Optional Object arguments pass through
' Functions.FixMissing before they reach DAO. The Errors, Workspaces, Fields and Parameters
' collections are built on first read and cached, while DAO_DAOFactory creates new engines, fields
' and indexes from registered COM classes.
Option Explicit On
Option Strict On

Imports D = DAO

''' <summary>
''' Default implementation of the <c>IDAODBEngine</c> interface.
''' </summary>
Friend NotInheritable Class DAO_DAODBEngine : Implements IDAODBEngine

	''' <summary>
	''' The native engine that every member forwards to. It is fixed at construction, so a wrapper
	''' always talks to the same engine, and GetObject hands it back unchanged.
	''' </summary>
	Private ReadOnly _obj As D.DBEngine
	''' <summary>
	''' Cache slots for the Errors and Workspaces wrappers. Each stays Nothing until its property is
	''' first read, then holds the one wrapper that every later read returns.
	''' </summary>
	Private _errors As DAOErrors
	Private _workspaces As DAOWorkspaces

	Public Sub New()
		' GetTypeFromCLSID resolves the class identifier through COM registration, and
		' Activator.CreateInstance starts a new engine. If the class can't be created, an
		' exception is thrown here rather than Nothing being stored. If the created object doesn't
		' expose D.DBEngine, the CType throws InvalidCastException.
		Me.New(CType(Activator.CreateInstance(Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("00000100-0000-0010-8000-00AA006D2EA4"))), D.DBEngine))
	End Sub
	''' <summary>
	''' obj isn't checked here, so passing Nothing only shows up as a NullReferenceException on the
	''' first forwarded call.
	''' </summary>
	Public Sub New(obj As D.DBEngine)
		_obj = obj
	End Sub

#Region "IDAODBEngine interface"
	Public Function GetObject() As Object Implements IDAOObject.GetObject
		Return _obj
	End Function
	Public Sub BeginTrans() Implements IDAODBEngine.BeginTrans
		_obj.BeginTrans()
	End Sub

	Public Sub CommitTrans(Optional [option] As Integer = 0) Implements IDAODBEngine.CommitTrans
		_obj.CommitTrans([option])
	End Sub

	Public Sub CompactDatabase(srcName As String, dstName As String, Optional dstLocale As Object = Nothing, Optional options As Object = Nothing, Optional srcLocale As Object = Nothing) Implements IDAODBEngine.CompactDatabase
		' Only the three optional Object arguments go through Functions.FixMissing. The source and
		' destination names reach DAO exactly as given.
		_obj.CompactDatabase(srcName, dstName, Functions.FixMissing(dstLocale), Functions.FixMissing(options), Functions.FixMissing(srcLocale))
	End Sub

	Public Function CreateDatabase(name As String, locale As String, Optional [option] As Object = Nothing) As DAODatabase Implements IDAODBEngine.CreateDatabase
		' Each call wraps the native database in a new DAO_DAODatabase inside a new DAODatabase,
		' with Nothing as the second constructor argument. Nothing is cached, so two calls yield
		' two separate wrapper objects.
		Return New DAODatabase(New DAO_DAODatabase(_obj.CreateDatabase(name, locale, Functions.FixMissing([option])), Nothing))
	End Function

	Public Function CreateWorkspace(name As String, userName As String, password As String, Optional useType As Object = Nothing) As DAOWorkspace Implements IDAODBEngine.CreateWorkspace
		' The new workspace is wrapped and returned without this engine keeping any reference to
		' it. The returned DAOWorkspace is the only handle this class gives out for it.
		Return New DAOWorkspace(New DAO_DAOWorkspace(_obj.CreateWorkspace(name, userName, password, Functions.FixMissing(useType))))
	End Function

	Public Sub FreeLocks() Implements IDAODBEngine.FreeLocks
		_obj.FreeLocks()
	End Sub

	Public Sub Idle(Optional action As Object = Nothing) Implements IDAODBEngine.Idle
		_obj.Idle(Functions.FixMissing(action))
	End Sub

	Public Function ISAMStats(statNum As Integer, Optional reset As Object = Nothing) As Integer Implements IDAODBEngine.ISAMStats
		' Both arguments go to DAO, with reset passed through FixMissing. The Integer that DAO
		' returns is passed back unchanged.
		Return _obj.ISAMStats(statNum, Functions.FixMissing(reset))
	End Function

	Public Function OpenConnection(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAOConnection Implements IDAODBEngine.OpenConnection
		' connect is typed String but still goes through FixMissing like the Object options.
		' OpenDatabase below follows the same argument handling.
		Return New DAOConnection(New DAO_DAOConnection(_obj.OpenConnection(name, Functions.FixMissing(options), Functions.FixMissing([readOnly]), Functions.FixMissing(connect)), Nothing))
	End Function

	Public Function OpenDatabase(name As String, Optional options As Object = Nothing, Optional [readOnly] As Object = Nothing, Optional connect As String = Nothing) As DAODatabase Implements IDAODBEngine.OpenDatabase
		Return New DAODatabase(New DAO_DAODatabase(_obj.OpenDatabase(name, Functions.FixMissing(options), Functions.FixMissing([readOnly]), Functions.FixMissing(connect)), Nothing))
	End Function

	''' <summary>
	''' None of these arguments is optional, so all four, including sttributes, go to DAO as given
	''' without FixMissing.
	''' </summary>
	Public Sub RegisterDatabase(dsn As String, driver As String, silent As Boolean, sttributes As String) Implements IDAODBEngine.RegisterDatabase
		_obj.RegisterDatabase(dsn, driver, silent, sttributes)
	End Sub

	Public Sub RepairDatabase(name As String) Implements IDAODBEngine.RepairDatabase
		_obj.RepairDatabase(name)
	End Sub

	Public Sub Rollback() Implements IDAODBEngine.Rollback
		_obj.Rollback()
	End Sub

	Public Sub SetDataAccessOption([option] As Integer, value As Object) Implements IDAODBEngine.SetDataAccessOption
		' The Integer option is narrowed with CShort before the call. For example, 40000 throws
		' OverflowException before DAO is reached, while 12 arrives as 12. SetOption below
		' forwards its Integer without narrowing.
		_obj.SetDataAccessOption(CShort([option]), value)
	End Sub

	Public Sub SetDefaultWorkspace(name As String, password As String) Implements IDAODBEngine.SetDefaultWorkspace
		_obj.SetDefaultWorkspace(name, password)
	End Sub

	Public Sub SetOption([option] As Integer, value As Object) Implements IDAODBEngine.SetOption
		_obj.SetOption([option], value)
	End Sub

	''' <summary>
	''' There is no getter, so callers can set the default password but can never read it back
	''' through this wrapper. DefaultUser follows the same rule.
	''' </summary>
	Public WriteOnly Property DefaultPassword As String Implements IDAODBEngine.DefaultPassword
		Set(value As String)
			_obj.DefaultPassword = value
		End Set
	End Property

	Public Property DefaultType As Integer Implements IDAODBEngine.DefaultType
		Get
			Return _obj.DefaultType
		End Get
		Set(value As Integer)
			_obj.DefaultType = value
		End Set
	End Property

	Public WriteOnly Property DefaultUser As String Implements IDAODBEngine.DefaultUser
		Set(value As String)
			_obj.DefaultUser = value
		End Set
	End Property

	Public ReadOnly Property Errors As DAOErrors Implements IDAODBEngine.Errors
		Get
			' On the first read, the native Errors collection is wrapped and stored, and every
			' later read returns that same wrapper. Its members query the native collection on
			' each call, so counts and items reflect DAO's current errors, not a snapshot.
			If _errors Is Nothing Then _errors = New DAOErrors(New DAO_DAOErrors(_obj.Errors))
			Return _errors
		End Get
	End Property

	Public Property IniPath As String Implements IDAODBEngine.IniPath
		Get
			Return _obj.IniPath
		End Get
		Set(value As String)
			_obj.IniPath = value
		End Set
	End Property

	Public Property LoginTimeout As Integer Implements IDAODBEngine.LoginTimeout
		Get
			Return _obj.LoginTimeout
		End Get
		Set(value As Integer)
			' The getter widens to Integer, but the setter narrows with CShort. Setting 60 stores
			' 60, while setting 40000 throws OverflowException.
			_obj.LoginTimeout = CShort(value)
		End Set
	End Property

	Public Property SystemDB As String Implements IDAODBEngine.SystemDB
		Get
			Return _obj.SystemDB
		End Get
		Set(value As String)
			_obj.SystemDB = value
		End Set
	End Property

	Public ReadOnly Property Version As String Implements IDAODBEngine.Version
		Get
			Return _obj.Version
		End Get
	End Property

	Public ReadOnly Property Workspaces As DAOWorkspaces Implements IDAODBEngine.Workspaces
		Get
			' Same lazy caching as Errors: the DAO_DAOWorkspaces wrapper is built once, on the
			' first read.
			If _workspaces Is Nothing Then _workspaces = New DAOWorkspaces(New DAO_DAOWorkspaces(_obj.Workspaces))
			Return _workspaces
		End Get
	End Property
#End Region

End Class

''' <summary>
''' Abstract base for collections that can be changed. It adds Append and Delete on top of the
''' members inherited from DAO_DAOCollection. Fields, Indexes and QueryDefs derive from it. Errors
''' and Parameters derive straight from DAO_DAOCollection, so they offer no Append or Delete.
''' </summary>
Friend MustInherit Class DAO_DAODynCollection(Of TKey, TValue As DAOObject) : Inherits DAO_DAOCollection(Of TKey, TValue) : Implements IDAODynCollection(Of TValue)
	Public MustOverride Sub Append(obj As TValue) Implements IDAODynCollection(Of TValue).Append
	Public MustOverride Sub Delete(name As String) Implements IDAODynCollection(Of TValue).Delete
End Class

''' <summary>
''' Default implementation of the <c>DAOError</c> interface model.
''' </summary>
Friend NotInheritable Class DAO_DAOError : Implements IDAOError

	''' <summary>
	''' The native error object. Every property below reads it straight through, so each value is
	''' whatever DAO holds at the moment of the read.
	''' </summary>
	Private ReadOnly _obj As D.Error
	Public Sub New(obj As D.Error)
		_obj = obj
	End Sub

#Region "DAOError interface"
	Public ReadOnly Property Number As Integer Implements IDAOError.Number
		Get
			Return _obj.Number
		End Get
	End Property

	Public ReadOnly Property Description As String Implements IDAOError.Description
		Get
			Return _obj.Description
		End Get
	End Property

	Public ReadOnly Property HelpContext As Integer Implements IDAOError.HelpContext
		Get
			Return _obj.HelpContext
		End Get
	End Property

	Public ReadOnly Property HelpFile As String Implements IDAOError.HelpFile
		Get
			Return _obj.HelpFile
		End Get
	End Property

	Public ReadOnly Property Source As String Implements IDAOError.Source
		Get
			Return _obj.Source
		End Get
	End Property
#End Region
End Class

''' <summary>
''' Default implementation of the <c>DAOErrors</c> interface model.
''' </summary>
Friend NotInheritable Class DAO_DAOErrors : Inherits DAO_DAOCollection(Of D.Error, DAOError)

	Private ReadOnly _col As D.Errors
	Public Sub New(col As D.Errors)
		_col = col
	End Sub

#Region "DAOErrors interface"
	Public Overrides Function GetKey(indexOrName As Object) As D.Error
		' indexOrName goes to the collection's default member, whereas the other collections in
		' this file call Item explicitly.
		Return _col(indexOrName)
	End Function

	Public Overrides Function GetKeys() As System.Collections.IEnumerable
		' The native collection itself is returned as the IEnumerable, so enumerating it yields
		' raw D.Error items, the type NewObject accepts.
		Return _col
	End Function

	Public Overrides Function NewObject(obj As D.Error) As DAOError
		' Each call builds a new wrapper pair, so asking for the same native error twice gives two
		' distinct DAOError objects.
		Return New DAOError(New DAO_DAOError(obj))
	End Function

	Public Overrides Sub Refresh()
		_col.Refresh()
	End Sub

	Public Overrides ReadOnly Property Count As Integer
		Get
			Return _col.Count
		End Get
	End Property
#End Region
End Class

''' <summary>
''' CreateDBEngine, CreateField and CreateIndex use the parameterless constructors, each of which
''' starts a new COM object. Nothing is pooled or reused between calls.
''' </summary>
Friend NotInheritable Class DAO_DAOFactory : Implements IDAOFactory

	Public Function CreateDBEngine() As IDAODBEngine Implements IDAOFactory.CreateDBEngine
		Return New DAO_DAODBEngine
	End Function

	Public Function CreateField() As IDAOField Implements IDAOFactory.CreateField
		Return New DAO_DAOField
	End Function

	Public Function CreateIndex() As IDAOIndex Implements IDAOFactory.CreateIndex
		Return New DAO_DAOIndex
	End Function

	Public Function CreateTableDef() As IDAOTableDef Implements IDAOFactory.CreateTableDef
		Return New DAO_DAOTableDef
	End Function

	Public Function FromNativeWorkspace(obj As Object) As DAOWorkspace Implements IDAOFactory.FromNativeWorkspace
		' The untyped native object is handed to DAO_DAOWorkspace.FromNativeObject, which decides
		' how it is wrapped.
		Return DAO_DAOWorkspace.FromNativeObject(obj)
	End Function
End Class

''' <summary>
''' Default implementation of the <c>IDAOField</c> interface.
''' </summary>
Friend NotInheritable Class DAO_DAOField : Implements IDAOField

	Private ReadOnly _obj As D.Field
	Public Sub New()
		' This is the same COM creation path as the engine but with a different class identifier.
		' The resulting field belongs to no Fields collection until it is passed to
		' DAO_DAOFields.Append.
		Me.New(CType(Activator.CreateInstance(Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("00000104-0000-0010-8000-00AA006D2EA4"))), D.Field))
	End Sub
	Public Sub New(obj As D.Field)
		_obj = obj
	End Sub

#Region "DAOField interface"
	Public Function GetObject() As Object Implements IDAOObject.GetObject
		Return _obj
	End Function
	''' <summary>
	''' AppendChunk and GetChunk forward directly. The offset and bytes values are not checked here,
	''' so any range problem is reported by DAO.
	''' </summary>
	Public Sub AppendChunk(val As Object) Implements IDAOField.AppendChunk
		_obj.AppendChunk(val)
	End Sub

	Public Function GetChunk(offset As Integer, bytes As Integer) As Object Implements IDAOField.GetChunk
		Return _obj.GetChunk(offset, bytes)
	End Function

	Public Property AllowZeroLength As Boolean Implements IDAOField.AllowZeroLength
		Get
			Return _obj.AllowZeroLength
		End Get
		Set(value As Boolean)
			_obj.AllowZeroLength = value
		End Set
	End Property

	Public Property Attributes As Integer Implements IDAOField.Attributes
		Get
			Return _obj.Attributes
		End Get
		Set(value As Integer)
			_obj.Attributes = value
		End Set
	End Property

	''' <summary>
	''' DebuggerBrowsable Never hides this property from debugger variable windows, so inspecting a
	''' field wrapper doesn't evaluate it. The other properties marked with this attribute in the
	''' class behave the same way.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public ReadOnly Property CollatingOrder As Integer Implements IDAOField.CollatingOrder
		Get
			Return _obj.CollatingOrder
		End Get
	End Property

	Public ReadOnly Property DataUpdatable As Boolean Implements IDAOField.DataUpdatable
		Get
			Return _obj.DataUpdatable
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property DefaultValue As Object Implements IDAOField.DefaultValue
		Get
			Return _obj.DefaultValue
		End Get
		Set(value As Object)
			_obj.DefaultValue = value
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public ReadOnly Property FieldSize As Integer Implements IDAOField.FieldSize
		Get
			Return _obj.FieldSize
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property ForeignName As String Implements IDAOField.ForeignName
		Get
			Return _obj.ForeignName
		End Get
		Set(value As String)
			_obj.ForeignName = value
		End Set
	End Property

	Public Property Name As String Implements IDAOField.Name
		Get
			Return _obj.Name
		End Get
		Set(value As String)
			_obj.Name = value
		End Set
	End Property

	Public Property OrdinalPosition As Integer Implements IDAOField.OrdinalPosition
		Get
			Return _obj.OrdinalPosition
		End Get
		Set(value As Integer)
			' Narrowed with CShort, so 5 is stored as 5 and 70000 throws OverflowException. The
			' Type setter below uses the same narrowing.
			_obj.OrdinalPosition = CShort(value)
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public ReadOnly Property OriginalValue As Object Implements IDAOField.OriginalValue
		Get
			Return _obj.OriginalValue
		End Get
	End Property

	Public Property Required As Boolean Implements IDAOField.Required
		Get
			Return _obj.Required
		End Get
		Set(value As Boolean)
			_obj.Required = value
		End Set
	End Property

	Public Property Size As Integer Implements IDAOField.Size
		Get
			Return _obj.Size
		End Get
		Set(value As Integer)
			_obj.Size = value
		End Set
	End Property

	Public ReadOnly Property SourceField As String Implements IDAOField.SourceField
		Get
			Return _obj.SourceField
		End Get
	End Property

	Public ReadOnly Property SourceTable As String Implements IDAOField.SourceTable
		Get
			Return _obj.SourceTable
		End Get
	End Property

	Public Property Type As Integer Implements IDAOField.Type
		Get
			Return _obj.Type
		End Get
		Set(value As Integer)
			_obj.Type = CShort(value)
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property ValidateOnSet As Boolean Implements IDAOField.ValidateOnSet
		Get
			Return _obj.ValidateOnSet
		End Get
		Set(value As Boolean)
			_obj.ValidateOnSet = value
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property ValidationRule As String Implements IDAOField.ValidationRule
		Get
			Return _obj.ValidationRule
		End Get
		Set(value As String)
			_obj.ValidationRule = value
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property ValidationText As String Implements IDAOField.ValidationText
		Get
			Return _obj.ValidationText
		End Get
		Set(value As String)
			_obj.ValidationText = value
		End Set
	End Property

	Public Property Value As Object Implements IDAOField.Value
		Get
			Dim result As Object
			Dim temp As Object = _obj.Value
			' DBNull is never returned as is; a replacement is chosen from the field's data type
			' instead. Reading Type here makes one extra DAO call, and only on this null path.
			' Text, char, memo, date, time, timestamp and the three binary types give
			' DAONull.Text, and every other type gives DAONull.Numeric. For example, a null dbMemo
			' field yields DAONull.Text, while a null field whose type is outside that list yields
			' DAONull.Numeric. Non-null values pass through unchanged.
			If IsDBNull(temp) Then
				Select Case CType(Type, DAOEnums.DataTypeEnum)
					Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTimeStamp, DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbChar, DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbBinary, DAOEnums.DataTypeEnum.dbLongBinary, DAOEnums.DataTypeEnum.dbVarBinary
						result = DAONull.Text
					Case Else
						result = DAONull.Numeric
				End Select
			Else
				result = temp
			End If
			Return result
		End Get
		Set(value As Object)
			' The setter forwards the value as given, with no reverse mapping of the DAONull
			' values the getter produces.
			_obj.Value = value
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public ReadOnly Property VisibleValue As Object Implements IDAOField.VisibleValue
		Get
			Return _obj.VisibleValue
		End Get
	End Property
#End Region
End Class


''' <summary>
''' Default implementation of the <c>DAOFields</c> interface model.
''' </summary>
Friend NotInheritable Class DAO_DAOFields : Inherits DAO_DAODynCollection(Of D.Field, DAOField)

	Private ReadOnly _col As D.Fields
	Public Sub New(col As D.Fields)
		_col = col
	End Sub

#Region "DAOFields interface"
	Public Overrides Sub Append(obj As DAOField)
		' DAO receives the object that obj.GetObject returns, not the wrapper. A field built by
		' DAO_DAOFactory.CreateField or DAO_DAOIndex.CreateField supplies its native D.Field this
		' way.
		_col.Append(obj.GetObject)
	End Sub

	Public Overrides Sub Delete(name As String)
		' Delete takes only a name, whereas GetKey accepts indexOrName.
		_col.Delete(name)
	End Sub

	Public Overrides Function GetKey(indexOrName As Object) As D.Field
		Return _col.Item(indexOrName)
	End Function

	Public Overrides Function GetKeys() As IEnumerable
		Return _col
	End Function

	Public Overrides Function NewObject(obj As D.Field) As DAOField
		' Each lookup creates a new DAOField around a new DAO_DAOField, so wrappers are not shared
		' between lookups of the same field.
		Return New DAOField(New DAO_DAOField(obj))
	End Function

	Public Overrides Sub Refresh()
		_col.Refresh()
	End Sub

	Public Overrides ReadOnly Property Count As Integer
		Get
			Return _col.Count
		End Get
	End Property
#End Region
End Class

''' <summary>
''' Default implementation of the <c>IDAOIndex</c> interface.
''' </summary>
Friend NotInheritable Class DAO_DAOIndex : Implements IDAOIndex

	Private ReadOnly _obj As D.Index
	Public Sub New()
		Me.New(CType(Activator.CreateInstance(Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("00000105-0000-0010-8000-00AA006D2EA4"))), D.Index))
	End Sub
	Public Sub New(obj As D.Index)
		_obj = obj
	End Sub

#Region "DAOIndex interface"
	Public Function CreateField(Optional name As String = Nothing, Optional type As Object = Nothing, Optional size As Object = Nothing) As DAOField Implements IDAOIndex.CreateField
		' _obj is cast to D._Index to reach CreateField. All three arguments, including the String
		' name, go through FixMissing. The returned field is wrapped but not appended anywhere.
		Return New DAOField(New DAO_DAOField(DirectCast(_obj, D._Index).CreateField(Functions.FixMissing(name), Functions.FixMissing(type), Functions.FixMissing(size))))
	End Function
	Public Function GetObject() As Object Implements IDAOObject.GetObject
		Return _obj
	End Function
	Public Property Clustered As Boolean Implements IDAOIndex.Clustered
		Get
			Return _obj.Clustered
		End Get
		Set(value As Boolean)
			_obj.Clustered = value
		End Set
	End Property

	Public ReadOnly Property DistinctCount As Integer Implements IDAOIndex.DistinctCount
		Get
			Return _obj.DistinctCount
		End Get
	End Property

	''' <summary>
	''' Unlike the cached, wrapped collections elsewhere in this file, this property returns and
	''' accepts the raw DAO object with no wrapper and no caching.
	''' </summary>
	Public Property Fields As Object Implements IDAOIndex.Fields
		Get
			Return _obj.Fields
		End Get
		Set(value As Object)
			_obj.Fields = value
		End Set
	End Property

	Public ReadOnly Property Foreign As Boolean Implements IDAOIndex.Foreign
		Get
			Return _obj.Foreign
		End Get
	End Property

	Public Property IgnoreNulls As Boolean Implements IDAOIndex.IgnoreNulls
		Get
			Return _obj.IgnoreNulls
		End Get
		Set(value As Boolean)
			_obj.IgnoreNulls = value
		End Set
	End Property

	Public Property Name As String Implements IDAOIndex.Name
		Get
			Return _obj.Name
		End Get
		Set(value As String)
			_obj.Name = value
		End Set
	End Property

	Public Property Primary As Boolean Implements IDAOIndex.Primary
		Get
			Return _obj.Primary
		End Get
		Set(value As Boolean)
			_obj.Primary = value
		End Set
	End Property

	Public Property Required As Boolean Implements IDAOIndex.Required
		Get
			Return _obj.Required
		End Get
		Set(value As Boolean)
			_obj.Required = value
		End Set
	End Property

	Public Property Unique As Boolean Implements IDAOIndex.Unique
		Get
			Return _obj.Unique
		End Get
		Set(value As Boolean)
			_obj.Unique = value
		End Set
	End Property
#End Region
End Class

''' <summary>
''' Has the same shape as DAO_DAOFields: Append passes obj.GetObject to DAO, Delete works by name,
''' and each lookup gets a new wrapper pair.
''' </summary>
Friend NotInheritable Class DAO_DAOIndexes : Inherits DAO_DAODynCollection(Of D.Index, DAOIndex)

	Private ReadOnly _col As D.Indexes
	Public Sub New(col As D.Indexes)
		_col = col
	End Sub

#Region "DAOIndexes interface"
	Public Overrides Sub Append(obj As DAOIndex)
		_col.Append(obj.GetObject)
	End Sub

	Public Overrides Sub Delete(name As String)
		_col.Delete(name)
	End Sub

	Public Overrides Function GetKey(indexOrName As Object) As D.Index
		Return _col.Item(indexOrName)
	End Function

	Public Overrides Function GetKeys() As IEnumerable
		Return _col
	End Function

	Public Overrides Function NewObject(key As D.Index) As DAOIndex
		Return New DAOIndex(New DAO_DAOIndex(key))
	End Function

	Public Overrides Sub Refresh()
		_col.Refresh()
	End Sub

	Public Overrides ReadOnly Property Count As Integer
		Get
			Return _col.Count
		End Get
	End Property
#End Region
End Class

''' <summary>
''' Default implementation of the <c>IDAOParameter</c> interface.
''' </summary>
Friend NotInheritable Class DAO_DAOParameter : Implements IDAOParameter

	Private ReadOnly _obj As D.Parameter
	''' <summary>
	''' The only constructor takes an existing native parameter, so instances here come from
	''' wrapping parameters DAO already holds, as DAO_DAOParameters.NewObject does.
	''' </summary>
	Public Sub New(obj As D.Parameter)
		_obj = obj
	End Sub

#Region "DAOParameter interface"
	Public Function GetObject() As Object Implements IDAOObject.GetObject
		Return _obj
	End Function
	Public Property Direction As Integer Implements IDAOParameter.Direction
		Get
			Return _obj.Direction
		End Get
		Set(value As Integer)
			' Direction is narrowed with CShort, so a value beyond the Short range throws
			' OverflowException before DAO sees it. Type below follows the same rule.
			_obj.Direction = CShort(value)
		End Set
	End Property

	''' <summary>
	''' Name has no setter here, so a parameter's name can be read but not changed through this
	''' wrapper.
	''' </summary>
	Public ReadOnly Property Name As String Implements IDAOParameter.Name
		Get
			Return _obj.Name
		End Get
	End Property

	Public Property Type As Integer Implements IDAOParameter.Type
		Get
			Return _obj.Type
		End Get
		Set(value As Integer)
			_obj.Type = CShort(value)
		End Set
	End Property

	Public Property Value As Object Implements IDAOParameter.Value
		Get
			Return _obj.Value
		End Get
		Set(value As Object)
			_obj.Value = value
		End Set
	End Property
#End Region
End Class

''' <summary>
''' Default implementation of the <c>DAOParameters</c> interface model.
''' </summary>
Friend NotInheritable Class DAO_DAOParameters : Inherits DAO_DAOCollection(Of D.Parameter, DAOParameter)

	''' <summary>
	''' Derives from DAO_DAOCollection rather than DAO_DAODynCollection, so parameters can be
	''' listed, counted and refreshed but not appended or deleted.
	''' </summary>
	Private ReadOnly _col As D.Parameters
	Public Sub New(col As D.Parameters)
		_col = col
	End Sub

#Region "DAOParameters interface"
	Public Overrides Function GetKey(indexOrName As Object) As D.Parameter
		Return _col.Item(indexOrName)
	End Function

	Public Overrides Function GetKeys() As IEnumerable
		Return _col
	End Function

	Public Overrides Function NewObject(obj As D.Parameter) As DAOParameter
		Return New DAOParameter(New DAO_DAOParameter(obj))
	End Function

	Public Overrides Sub Refresh()
		_col.Refresh()
	End Sub

	Public Overrides ReadOnly Property Count As Integer
		Get
			Return _col.Count
		End Get
	End Property
#End Region
End Class

''' <summary>
''' Default implementation of the <c>DAOQueryDef</c> interface model.
''' </summary>
Friend NotInheritable Class DAO_DAOQueryDef : Implements IDAOQueryDef

	''' <summary>
	''' The native query definition. Fields and Parameters are wrapped once and cached, while
	''' OpenRecordset wraps a new recordset on every call.
	''' </summary>
	Private ReadOnly _obj As D.QueryDef
	Public Sub New(obj As D.QueryDef)
		_obj = obj
	End Sub

#Region "DAOQueryDef interface"
	Public Sub Cancel() Implements IDAOQueryDef.Cancel
		_obj.Cancel()
	End Sub

	Public Sub Close() Implements IDAOQueryDef.Close
		_obj.Close()
	End Sub

	Public Sub Execute(Optional options As Object = Nothing) Implements IDAOQueryDef.Execute
		' The call goes through D._QueryDef, and options goes through Functions.FixMissing first.
		DirectCast(_obj, D._QueryDef).Execute(Functions.FixMissing(options))
	End Sub

	Public Function GetObject() As Object Implements IDAOObject.GetObject
		Return _obj
	End Function
	Public Function OpenRecordset(Optional type As Object = Nothing, Optional options As Object = Nothing, Optional lockEdit As Object = Nothing) As DAORecordset Implements IDAOQueryDef.OpenRecordset
		' The cast to D._QueryDef reaches OpenRecordset, and all three options go through
		' FixMissing. The new DAORecordset isn't kept here, so each call returns an independent
		' recordset.
		Return New DAORecordset(New DAO_DAORecordset(DirectCast(_obj, D._QueryDef).OpenRecordset(Functions.FixMissing(type), Functions.FixMissing(options), Functions.FixMissing(lockEdit))))
	End Function

	Public Property CacheSize As Integer Implements IDAOQueryDef.CacheSize
		Get
			Return _obj.CacheSize
		End Get
		Set(value As Integer)
			_obj.CacheSize = value
		End Set
	End Property

	Public Property Connect As String Implements IDAOQueryDef.Connect
		Get
			Return _obj.Connect
		End Get
		Set(value As String)
			_obj.Connect = value
		End Set
	End Property

	Public ReadOnly Property DateCreated As Object Implements IDAOQueryDef.DateCreated
		Get
			Return _obj.DateCreated
		End Get
	End Property

	''' <summary>
	''' Holds the Fields wrapper after the first read, and every later read returns that same
	''' instance.
	''' </summary>
	Private _fields As DAOFields
	Public ReadOnly Property Fields As DAOFields Implements IDAOQueryDef.Fields
		Get
			If _fields Is Nothing Then _fields = New DAOFields(New DAO_DAOFields(_obj.Fields))
			Return _fields
		End Get
	End Property

	Public ReadOnly Property LastUpdated As Object Implements IDAOQueryDef.LastUpdated
		Get
			Return _obj.LastUpdated
		End Get
	End Property

	Public Property MaxRecords As Integer Implements IDAOQueryDef.MaxRecords
		Get
			Return _obj.MaxRecords
		End Get
		Set(value As Integer)
			_obj.MaxRecords = value
		End Set
	End Property

	Public Property Name As String Implements IDAOQueryDef.Name
		Get
			Return _obj.Name
		End Get
		Set(value As String)
			_obj.Name = value
		End Set
	End Property

	Public Property ODBCTimeout As Integer Implements IDAOQueryDef.ODBCTimeout
		Get
			Return _obj.ODBCTimeout
		End Get
		Set(value As Integer)
			' Narrowed with CShort, so for example 32768 throws OverflowException before it
			' reaches DAO.
			_obj.ODBCTimeout = CShort(value)
		End Set
	End Property

	''' <summary>
	''' Holds the Parameters wrapper, built on first read the same way as _fields.
	''' </summary>
	Private _parameters As DAOParameters
	Public ReadOnly Property Parameters As DAOParameters Implements IDAOQueryDef.Parameters
		Get
			If _parameters Is Nothing Then _parameters = New DAOParameters(New DAO_DAOParameters(_obj.Parameters))
			Return _parameters
		End Get
	End Property

	Public Property Prepare As Object Implements IDAOQueryDef.Prepare
		Get
			Return _obj.Prepare
		End Get
		Set(value As Object)
			_obj.Prepare = value
		End Set
	End Property

	Public ReadOnly Property RecordsAffected As Integer Implements IDAOQueryDef.RecordsAffected
		Get
			Return _obj.RecordsAffected
		End Get
	End Property

	Public Property ReturnsRecords As Boolean Implements IDAOQueryDef.ReturnsRecords
		Get
			Return _obj.ReturnsRecords
		End Get
		Set(value As Boolean)
			_obj.ReturnsRecords = value
		End Set
	End Property

	Public Property SQL As String Implements IDAOQueryDef.SQL
		Get
			Return _obj.SQL
		End Get
		Set(value As String)
			_obj.SQL = value
		End Set
	End Property

	Public ReadOnly Property StillExecuting As Boolean Implements IDAOQueryDef.StillExecuting
		Get
			Return _obj.StillExecuting
		End Get
	End Property

	Public ReadOnly Property Type As Integer Implements IDAOQueryDef.Type
		Get
			Return _obj.Type
		End Get
	End Property

	Public ReadOnly Property Updatable As Boolean Implements IDAOQueryDef.Updatable
		Get
			Return _obj.Updatable
		End Get
	End Property
#End Region

End Class

''' <summary>
''' Append passes obj.GetObject to DAO, Delete works by name, and NewObject gives each lookup a new
''' DAOQueryDef wrapper pair.
''' </summary>
Friend NotInheritable Class DAO_DAOQueryDefs : Inherits DAO_DAODynCollection(Of D.QueryDef, DAOQueryDef)

	Private ReadOnly _col As D.QueryDefs
	Public Sub New(col As D.QueryDefs)
		_col = col
	End Sub

#Region "DAOQueryDefs interface"
	Public Overrides Sub Append(obj As DAOQueryDef)
		' Whatever obj.GetObject returns is what DAO's QueryDefs.Append receives; for a wrapper
		' built on DAO_DAOQueryDef, that is the native query definition.
		_col.Append(obj.GetObject)
	End Sub

	Public Overrides Sub Delete(name As String)
		_col.Delete(name)
	End Sub

	Public Overrides Sub Refresh()
		_col.Refresh()
	End Sub

	Public Overrides Function GetKey(indexOrName As Object) As D.QueryDef
		' The lookup goes through Item with indexOrName unchanged; the base class decides how the
		' returned native query definition is used.
		Return _col.Item(indexOrName)
	End Function

	Public Overrides Function GetKeys() As IEnumerable
		Return _col
	End Function

	Public Overrides Function NewObject(obj As D.QueryDef) As DAOQueryDef
		Return New DAOQueryDef(New DAO_DAOQueryDef(obj))
	End Function

	Public Overrides ReadOnly Property Count As Integer
		Get
			Return _col.Count
		End Get
	End Property
#End Region
End Class
