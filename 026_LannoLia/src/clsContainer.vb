' Holds a table of rows in memory as a set of column objects (clsContainerField), one per field,
' kept in a 1-based array; the container tracks the row count and one cursor, and pushes the
' cursor position into every column through zzzNovoIndex, so reading a field reads the current
' row. Rows come in from DAO recordsets, SQL queries, other containers, delimited strings or its
' own XML layout, and go out as XML, JSON, delimited text, DataSet files or typed objects.
' Searching, summing, deleting and sorting work either against a one-row filter container with a
' comparison operator per field, or against text expressions whose field names are replaced with
' the current row's values before clsAnalisadorExpressoes evaluates them. Where expressions need
' zzzLoadAndFixWhere to run first, because it fills glfCamposWhere, which zzzRetornaWhere reads
' for every row. Many operations move the cursor: some restore it, others leave it at the first
' row or past the end.
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization
Imports System.Xml
Imports VBLibrary

''' <summary>
''' The ProgId attribute gives the class its COM registration name.
''' </summary>
<ProgId("dorsaBex.clsContainer"), VB6Object("dorsaBex.clsContainer")>
Public Class clsContainer
	Inherits InfiniteLifetimeMarshalByRefObject
	Implements IDisposable

	''' <summary>
	''' Starting size of the field array; zzzAddField doubles it when full (6, 12, 24...), and the
	''' Capacity getter falls back to it.
	''' </summary>
	Private Const DEFAULT_CAPACITY As Integer = 6

	''' <summary>
	''' Column positions inside the helper containers this class builds for itself: Name is column 1
	''' in all of them, while column 2 is Indx in glfCamposWhere and Oper in glfFilterProps, which
	''' is why FIELD_INDX and FIELD_OPER share the value 2.
	''' </summary>
	Private Const FIELD_NAME As Integer = 1
	Private Const FIELD_INDX As Integer = 2
	Private Const FIELD_OPER As Integer = 2
	''' <summary>
	''' Skeleton that zzzExportaDocumentoXML loads before filling it; the two XPath constants locate
	''' its column list and its record area.
	''' </summary>
	Private Const COMANDO_BASICO As String = "<Recordset><Colunas/><Registros/></Recordset>"
	Private Const XPATH_COLUNAS As String = "/Recordset/Colunas"
	Private Const XPATH_REGISTROS As String = "/Recordset/Registros"

	Dim glfAllowNullField As Boolean
	Dim glfBOF As Boolean
	''' <summary>
	''' Fields named in the last where expression (Name upper-cased, Indx = position in the
	''' container being evaluated); filled by zzzLoadAndFixWhere and read by zzzRetornaWhere for
	''' each row.
	''' </summary>
	Dim glfCamposWhere As clsContainer
	Dim glfFieldCapacity As Integer
	Dim glfCount As Integer
	Dim glfEOF As Boolean
	Dim glfFieldCount As Integer
	''' <summary>
	''' Columns, 1-based: slots 1..glfFieldCount are in use, slot 0 is never filled, and the upper
	''' bound equals glfFieldCapacity.
	''' </summary>
	Dim glfFields() As clsContainerField
	''' <summary>
	''' One-row container with the same field names and types, holding the values each row is
	''' compared against; rebuilt by zzzInicializaFilter.
	''' </summary>
	Dim glfFilter As clsContainer
	''' <summary>
	''' One row per field with its name and comparison operator code, looked up with Locate, which
	''' moves this container's cursor to the row read afterwards.
	''' </summary>
	Dim glfFilterProps As clsContainer
	''' <summary>
	''' Current row, 1-based, or 0 when empty; every column's own Index is kept equal to it.
	''' </summary>
	Dim glfIndex As Integer
	Dim glfName As String = ""
	''' <summary>
	''' Row stored by SaveIndex; 0 means nothing saved, so LoadIndex then does nothing.
	''' </summary>
	Dim glfSavedIndex As Integer
	Dim glfUseFilter As Boolean

	Public Sub New()
		Class_Initialize_VB6()
	End Sub

	Private Sub Class_Initialize_VB6()
		zzzInitialize()
	End Sub


	''' <summary>
	''' Runs from Dispose and only drops the column array; rows and counters are not reset.
	''' </summary>
	Private Sub Class_Terminate_VB6()
		VB6ArrayMethods.Erase6(glfFields)
	End Sub

	''' <summary>
	''' The Portuguese-named members from here down to VoltaRecNoSalvo are kept for older callers
	''' and only forward to their English counterparts.
	''' </summary>
	<Obsolete("Utilizar [FieldCount]"), VB6Translate("FieldCount", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public ReadOnly Property FieldsCount() As Integer
		Get
			Return FieldCount
		End Get
	End Property

	<Obsolete("Utilizar [AllowNullField]"), VB6Translate("AllowNullField", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Property PermiteCamposNulos() As Boolean
		Get
			Return AllowNullField
		End Get
		Set(ByVal Value As Boolean)
			AllowNullField = Value
		End Set
	End Property

	<Obsolete("Utilizar [Count]"), VB6Translate("Count", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public ReadOnly Property RecCount() As Integer
		Get
			Return Count
		End Get
	End Property

	<Obsolete("Utilizar [Index]"), VB6Translate("Index", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Property RecNo() As Integer
		Get
			Return Index
		End Get
		Set(ByVal Value As Integer)
			Index = Value
		End Set
	End Property


	<Obsolete("Utilizar [AddField]"), VB6Translate("AddField", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub AddCampo(ByVal parNome As String, ByVal parDataType As enuContainerDataType)
		AddField(parNome, parDataType)
	End Sub

	<Obsolete("Utilizar [LoadFieldsFromContainer]"), VB6Translate("LoadFieldsFromContainer", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaCamposContainer(ByVal parContainer As clsContainer)
		LoadFieldsFromContainer(parContainer)
	End Sub

	<Obsolete("Utilizar [LoadFieldsFromRecordset]"), VB6Translate("LoadFieldsFromRecordset", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaCamposSnapShot(ByVal parSnapShot As DAORecordset)
		LoadFieldsFromRecordset(parSnapShot)
	End Sub

	<Obsolete("Utilizar [LoadRecordFromContainer]"), VB6Translate("LoadRecordFromContainer", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaRegistroContainer(ByVal parContainer As clsContainer)
		LoadRecordFromContainer(parContainer)
	End Sub

	<Obsolete("Utilizar [LoadRecordFromRecordset]"), VB6Translate("LoadRecordFromRecordset", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaRegistroSnapShot(ByVal parSnapShot As DAORecordset)
		LoadRecordFromRecordset(parSnapShot)
	End Sub

	<Obsolete("Utilizar [LoadFromContainer]"), VB6Translate("LoadFromContainer", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaTodosRegistrosContainer(ByVal parContainer As clsContainer, Optional ByVal parWhere As String = "", Optional ByVal parMantemRegistros As Boolean = False)
		LoadFromContainer(parContainer, parWhere, parMantemRegistros)
	End Sub

	<Obsolete("Utilizar [LoadFromRecordset]"), VB6Translate("LoadFromRecordset", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub CarregaTodosRegistrosSnapShot(ByVal parSnapShot As DAORecordset, Optional ByVal parMantemRegistros As Boolean = False)
		LoadFromRecordset(parSnapShot, parMantemRegistros)
	End Sub

	<Obsolete("Utilizar [XML]"), EditorBrowsable(EditorBrowsableState.Never)>
	Public Function GetXML() As String
		Return XML
	End Function

	<Obsolete("Utilizar [SaveIndex]"), VB6Translate("SaveIndex", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub SalvaRecNo()
		SaveIndex()
	End Sub

	<Obsolete("Utilizar [XML]")>
	Public Sub SetXML(ByVal parXML As String)
		XML = parXML
	End Sub

	<Obsolete("Utilizar [FormulaValue]"), VB6Translate("FormulaValue", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Function ValorFormula(ByVal parFieldName As String) As Decimal
		Return FormulaValue(parFieldName)
	End Function

	<Obsolete("Utilizar [LoadIndex]"), VB6Translate("LoadIndex", VB6WarningID.None), EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub VoltaRecNoSalvo()
		LoadIndex()
	End Sub

	Public Property AllowNullField() As Boolean
		Get
			AllowNullField = glfAllowNullField
		End Get
		Set(ByVal Value As Boolean)
			glfAllowNullField = Value
		End Set
	End Property

	''' <summary>
	''' BOF and EOF are both True when the container is empty; otherwise BOF is set only by
	''' MovePrevious from row 1 and EOF only by MoveNext from the last row.
	''' </summary>
	Public ReadOnly Property BOF() As Boolean
		Get
			BOF = glfBOF
		End Get
	End Property

	''' <summary>
	''' Reads the preallocated row capacity of the first column; setting it passes the value to
	''' every current column, as LoadFromRecordset does before a bulk load.
	''' </summary>
	Friend Property Capacity() As Integer
		Get
			If VB6ArrayMethods.UBound6(glfFields, 1) > 0 Then
				Capacity = glfFields(1).Capacity
			Else
				Capacity = DEFAULT_CAPACITY
			End If
		End Get
		Set(ByVal Value As Integer)
			Dim i As Integer
			For i = 1 To FieldCount
				glfFields(i).Capacity = Value
			Next i
		End Set
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Count = glfCount
		End Get
	End Property

	Public ReadOnly Property EOF() As Boolean
		Get
			EOF = glfEOF
		End Get
	End Property

	''' <summary>
	''' Direct array access: the position should lie between 1 and FieldCount, and 0 returns the
	''' unused slot.
	''' </summary>
	Default Public ReadOnly Property Field(ByVal parIndex As Integer) As clsContainerField
		Get
			Field = glfFields(parIndex)
		End Get
	End Property

	''' <summary>
	''' The default member also takes the field's name (container("cdRelatorio")), as FieldByName.
	''' </summary>
	Default Public ReadOnly Property Field(ByVal parName As String) As clsContainerField
		Get
			Field = FieldByName(parName)
		End Get
	End Property

	''' <summary>
	''' An unknown name makes FieldIndex return 0, and slot 0 is never filled, so the result is
	''' Nothing instead of an error.
	''' </summary>
	Public ReadOnly Property FieldByName(ByVal parName As String) As clsContainerField
		Get
			FieldByName = glfFields(FieldIndex(parName))
		End Get
	End Property

	''' <summary>
	''' Linear scan comparing names with supTextoIguais; returns the first match, or 0 when no field
	''' matches.
	''' </summary>
	Public ReadOnly Property FieldIndex(ByVal parName As String) As Integer
		Get
			Dim i As Integer
			For i = 1 To glfFieldCount
				If supTextoIguais(glfFields(i).Name, parName) Then
					FieldIndex = i
					Exit Property
				End If
			Next i
		End Get
	End Property

	Public ReadOnly Property FieldCount() As Integer
		Get
			FieldCount = glfFieldCount
		End Get
	End Property

	''' <summary>
	''' Unlike FieldByName, a missing name creates a new field of unknown type, sized to the current
	''' row count, and returns it.
	''' </summary>
	Public ReadOnly Property Fields(ByVal parName As String) As clsContainerField
		Get
			Dim cam As Integer
			cam = FieldIndex(parName)
			If cam = 0 Then
				Fields = zzzAddField(parName, enuContainerDataType.enuUnknown)
			Else
				Fields = glfFields(cam)
			End If
		End Get
	End Property

	''' <summary>
	''' Returns Nothing until a non-empty FilterFields list has switched filtering on.
	''' </summary>
	Public ReadOnly Property Filter() As clsContainer
		Get
			If glfUseFilter Then Filter = glfFilter
		End Get
	End Property

	''' <summary>
	''' Reads or writes the operator for one field in glfFilterProps; an unknown name reads as
	''' enuIgual and is ignored on write.
	''' </summary>
	Public Property FilterComparisonOperator(ByVal parFieldName As String) As enuContainerComparisonOperator
		Get
			If glfFilterProps.Locate("Name", parFieldName) Then
				FilterComparisonOperator = glfFilterProps.Field(FIELD_OPER).AsInteger
			Else
				FilterComparisonOperator = enuContainerComparisonOperator.enuIgual
			End If
		End Get
		Set(ByVal Value As enuContainerComparisonOperator)
			If glfFilterProps.Locate("Name", parFieldName) Then
				glfFilterProps.Field(FIELD_OPER).AsInteger = Value
			End If
		End Set
	End Property

	''' <summary>
	''' The getter joins the names of marked fields with commas in field order. Setting a non-empty
	''' list rebuilds the filter, which clears all marks and values, then marks each listed name
	''' after trimming, so "Cod, Nome" marks Cod and Nome; an empty string switches filtering off.
	''' </summary>
	Public Property FilterFields() As String
		Get
			Dim cam As Integer
			For cam = 1 To FieldCount
				If glfFields(cam).UseFilter Then
					If FilterFields <> "" Then
						FilterFields = FilterFields & ","
					End If
					FilterFields = FilterFields & glfFields(cam).Name
				End If
			Next cam
		End Get
		Set(ByVal parFields As String)
			Dim i As Integer
			Dim flds() As String
			UseFilter = parFields <> ""
			If UseFilter Then
				flds = VB6Methods.Split6(parFields, ",", -1, CompareMethod.Binary)
				For i = 0 To VB6ArrayMethods.UBound6(flds, 1)
					FieldByName(Trim(flds(i))).UseFilter = True
				Next i
			End If
		End Set
	End Property

	Public ReadOnly Property FindField(ByVal parFieldName As String) As Boolean
		Get
			FindField = FieldExists(parFieldName)
		End Get
	End Property

	''' <summary>
	''' Values above Count are clamped to Count and values below 1 pass through unchanged;
	''' zzzNovoIndex then sets BOF and EOF to False unless the container is empty.
	''' </summary>
	Public Property Index() As Integer
		Get
			Index = glfIndex
		End Get
		Set(ByVal Value As Integer)
			If Value > Count Then Value = Count
			zzzNovoIndex(Value)
		End Set
	End Property

	Public Property Name() As String
		Get
			Name = glfName
		End Get
		Set(ByVal Value As String)
			glfName = Value
		End Set
	End Property

	''' <summary>
	''' Turning it on always rebuilds both filter containers from the current fields.
	''' </summary>
	Private Property UseFilter() As Boolean
		Get
			UseFilter = glfUseFilter
		End Get
		Set(ByVal parUse As Boolean)
			glfUseFilter = parUse
			If glfUseFilter Then zzzInicializaFilter()
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Public Property XML() As String
		Get
			Dim xmlDoc As XmlDocument

			xmlDoc = zzzExportaDocumentoXML()
			If Not xmlDoc Is Nothing Then
				XML = xmlDoc.OuterXml
				xmlDoc = Nothing
			End If
		End Get
		Set(ByVal parXML As String)
			Dim xmlDoc As New XmlDocument
			' With no resolver the document does not fetch external resources while loading.
			xmlDoc.XmlResolver = Nothing

			zzzImportaDocumentoXML(xmlDoc, xmlDoc.TryLoadXml(parXML))
			xmlDoc = Nothing
		End Set
	End Property

	''' <summary>
	''' Duplicate names are ignored, and an existing field keeps its original type.
	''' </summary>
	Public Sub AddField(ByVal parName As String, ByVal parDataType As enuContainerDataType)
		If FieldIndex(parName) <= 0 Then
			zzzAddField(parName, parDataType)
		End If
	End Sub

	''' <summary>
	''' Removes the current row from every column. The cursor keeps its position, which now holds
	''' the following row, so loops that delete must not call MoveNext afterwards; deleting the last
	''' row moves the cursor to the new last row, e.g. with 3 rows at row 3 it ends at row 2, and
	''' deleting the only row leaves Index 0 with BOF and EOF set.
	''' </summary>
	Public Sub Delete()
		Dim cam As Integer
		For cam = 1 To FieldCount
			' Each column is pointed at the current row first, because its Delete works on its own
			' Index.
			glfFields(cam).Index = Index
			glfFields(cam).Delete()
		Next cam
		If glfCount > 0 Then glfCount -= 1


		If Index > Count Then
			zzzNovoIndex(Count)
		Else
			zzzControlaBofEof()
		End If
	End Sub


	''' <summary>
	''' Empties every column but keeps the fields and the filter setup.
	''' </summary>
	Public Sub DeleteAll()
		Dim cam As Integer
		For cam = 1 To FieldCount
			glfFields(cam).DeleteAll()
		Next cam
		glfIndex = 0
		glfCount = 0
		zzzControlaBofEof()
	End Sub

	''' <summary>
	''' Shifts later columns down one slot so positions stay contiguous; removing the last remaining
	''' field runs zzzInitialize, which also resets the row count, the cursor and the filter flag.
	''' </summary>
	Public Sub DeleteField(ByVal parName As String)
		Dim pos, cam As Integer

		pos = FieldIndex(parName)
		If pos = 0 Then Exit Sub
		For cam = pos To glfFieldCount - 1
			glfFields(cam) = glfFields(cam + 1)
		Next
		glfFields(glfFieldCount) = Nothing
		glfFieldCount -= 1
		If glfFieldCount = 0 Then zzzInitialize()
	End Sub

	Public Sub DeleteFields()
		If FieldCount = 0 Then Exit Sub
		VB6ArrayMethods.Erase6(glfFields)
		zzzInitialize()
	End Sub

	Public Function FieldExists(ByVal parName As String) As Boolean
		FieldExists = FieldIndex(parName) > 0
	End Function

	''' <summary>
	''' Deletes each row that matches no filter row. A row is kept when, for some row of glfFilter,
	''' every field marked by FilterFields passes zzzConteudoFiltroPassouComparacao; with no filter
	''' rows or no marked fields nothing is deleted. The cursor ends at the first row.
	''' </summary>
	Public Sub FilterApply()
		Dim apaga As Boolean
		Dim lco_Campos, lco_Filtro As clsContainer
		Dim i As Integer
		Dim NomeCampo As String

		lco_Campos = New clsContainer
		NomeCampo = ""
		apaga = False

		' lco_Filtro is the same object as glfFilter, so moving it changes the filter row that
		' zzzConteudoFiltroPassouComparacao reads.
		lco_Filtro = glfFilter
		If lco_Filtro.Count = 0 Then Exit Sub
		' Names of the marked fields are collected once into a one-column container that is looped
		' over for each row.
		lco_Campos.AddField("Name", enuContainerDataType.enuString)
		For i = 1 To FieldCount
			If glfFields(i).UseFilter Then
				lco_Campos.Insert()
				lco_Campos.FieldByName("Name").AsString = glfFields(i).Name
			End If
		Next i

		If lco_Campos.Count = 0 Then Exit Sub

		MoveFirst()
		Do Until EOF
			apaga = True
			lco_Filtro.MoveFirst()
			Do Until lco_Filtro.EOF
				lco_Campos.MoveFirst()
				Do Until lco_Campos.EOF
					NomeCampo = lco_Campos.Field(FIELD_NAME).AsString
					apaga = Not zzzConteudoFiltroPassouComparacao(NomeCampo)
					If apaga Then Exit Do
					lco_Campos.MoveNext()
				Loop
				If Not apaga Then Exit Do
				lco_Filtro.MoveNext()
			Loop
			' After Delete the cursor already sits on the next row; when the deleted row was the
			' last one it moves back to the previous, already kept row, which is checked once more
			' before MoveNext ends the loop.
			If apaga Then
				Delete()
			Else
				MoveNext()
			End If
		Loop
		MoveFirst()
	End Sub

	''' <summary>
	''' Deletes each row for which the expression is false, so a text such as VALOR &gt; 100 keeps
	''' only rows whose Valor passes it; the cursor is left at the end.
	''' </summary>
	Public Sub FilterApplyWhere(ByVal parWhere As String)
		Dim Apaga As Boolean
		Dim objAnaliseExpressoes As clsAnalisadorExpressoes

		objAnaliseExpressoes = New clsAnalisadorExpressoes
		parWhere = zzzLoadAndFixWhere(Me, parWhere)

		MoveFirst()
		Do Until EOF
			Apaga = Not zzzWhereIsTrue(objAnaliseExpressoes, Me, parWhere)
			If Apaga Then
				Delete()
			Else
				MoveNext()
			End If
		Loop
	End Sub

	''' <summary>
	''' Clears filter values, operators and field marks only while filtering is on.
	''' </summary>
	Public Sub FilterClear()
		If UseFilter Then zzzInicializaFilter()
	End Sub

	''' <summary>
	''' Moves the cursor to the first row where every marked field passes the comparison with the
	''' single filter row and returns True; otherwise restores the cursor and returns False. It also
	''' returns False without searching when there are no filter rows, no marked fields, or more
	''' than one filter row.
	''' </summary>
	Public Function FilterLocate() As Boolean
		Dim apaga As Boolean
		Dim lco_Campos, lco_Filtro As clsContainer
		Dim i As Integer
		Dim RecNoAtivo As Integer
		Dim NomeCampo As String

		lco_Campos = New clsContainer
		NomeCampo = ""
		apaga = False

		lco_Filtro = glfFilter
		If lco_Filtro.Count = 0 Then
			FilterLocate = False
			Exit Function
		End If

		lco_Campos.AddField("Name", enuContainerDataType.enuString)
		For i = 1 To FieldCount
			If glfFields(i).UseFilter Then
				lco_Campos.Insert()
				lco_Campos.Field(1).AsString = glfFields(i).Name
			End If
		Next i

		If lco_Campos.Count = 0 Then
			FilterLocate = False
			Exit Function
		End If

		If lco_Filtro.Count > 1 Then
			FilterLocate = False
			Exit Function
		End If

		RecNoAtivo = Index
		MoveFirst()
		Do Until EOF
			lco_Filtro.MoveFirst()
			Do Until lco_Filtro.EOF
				lco_Campos.MoveFirst()
				Do Until lco_Campos.EOF
					NomeCampo = lco_Campos.Field(FIELD_NAME).AsString
					' Here apaga means the row passed, the reverse of its meaning in FilterApply.
					apaga = zzzConteudoFiltroPassouComparacao(NomeCampo)
					If Not apaga Then Exit Do
					lco_Campos.MoveNext()
				Loop
				If apaga Then Exit Do
				lco_Filtro.MoveNext()
			Loop
			If apaga Then Exit Do
			MoveNext()
		Loop
		If Not apaga Then Index = RecNoAtivo
		FilterLocate = apaga
	End Function

	''' <summary>
	''' Adds the chosen field, read as currency, over rows that match the filter by the same rule as
	''' FilterApply, then restores the cursor. It returns 0 when there are no filter rows, no rows,
	''' no marked fields, or the field is neither currency nor long.
	''' </summary>
	Public Function FilterSum(ByVal parFieldName As String) As Decimal
		Dim condicao As Boolean
		Dim i As Integer
		Dim conteudoFiltro As String
		Dim RecNoAtivo As Integer
		Dim CampoFonte As clsContainerField
		Dim lco_FiltrosAtivos As clsContainer

		conteudoFiltro = ""

		' Or evaluates both operands, so glfFilter has to exist even when the container is empty.
		If glfFilter.Count = 0 Or Count = 0 Then
			Return 0
		End If

		CampoFonte = FieldByName(parFieldName)
		If (CampoFonte.DataType <> enuContainerDataType.enuCurrency And CampoFonte.DataType <> enuContainerDataType.enuLong) Then
			Return 0
		End If

		lco_FiltrosAtivos = New clsContainer
		lco_FiltrosAtivos.AddField("Name", enuContainerDataType.enuString)
		For i = 1 To FieldCount
			If glfFields(i).UseFilter Then
				lco_FiltrosAtivos.Insert()
				lco_FiltrosAtivos.Field(FIELD_NAME).AsString = glfFields(i).Name
			End If
		Next i

		If lco_FiltrosAtivos.Count = 0 Then
			Return 0
		End If

		FilterSum = 0
		RecNoAtivo = Index
		MoveFirst()
		Do Until EOF
			condicao = False
			glfFilter.MoveFirst()
			Do Until glfFilter.EOF
				lco_FiltrosAtivos.MoveFirst()
				Do Until lco_FiltrosAtivos.EOF
					conteudoFiltro = lco_FiltrosAtivos.Field(FIELD_NAME).AsString
					condicao = zzzConteudoFiltroPassouComparacao(conteudoFiltro)
					If condicao = False Then Exit Do
					lco_FiltrosAtivos.MoveNext()
				Loop
				If condicao Then Exit Do
				glfFilter.MoveNext()
			Loop
			If condicao Then
				' CampoFonte's own Index follows the cursor, so AsCurrency reads the row just
				' tested.
				FilterSum = FilterSum + CampoFonte.AsCurrency
			End If
			MoveNext()
		Loop
		lco_FiltrosAtivos = Nothing
		Index = RecNoAtivo

	End Function

	''' <summary>
	''' Evaluates the field's Formula after replacing each field name in it with that field's
	''' current value: calculated fields are evaluated recursively, currency and long fields are
	''' read as currency, and a referenced field of any other type makes the result 0. Field names
	''' and formula are upper-cased before matching.
	''' </summary>
	Public Function FormulaValue(ByVal parFieldName As String) As Decimal
		Dim objAnaliseExpressoes As clsAnalisadorExpressoes
		Dim Formula, Campo As String
		Dim i As Integer
		Dim TipoCampo As enuContainerDataType
		Dim ValorCampo As Decimal
		Dim ValorCampoStr As String
		Dim cnt_Campos As clsContainer

		objAnaliseExpressoes = New clsAnalisadorExpressoes()
		Formula = UCase(FieldByName(parFieldName).Formula)
		Campo = ""
		ValorCampoStr = ""
		cnt_Campos = New clsContainer

		cnt_Campos.AddField("Name", enuContainerDataType.enuString)
		cnt_Campos.AddField("Size", enuContainerDataType.enuLong)
		cnt_Campos.AddField("Type", enuContainerDataType.enuLong)
		For i = 1 To FieldCount
			cnt_Campos.Insert()
			cnt_Campos.FieldByName("Name").AsString = UCase(Field(i).Name)
			cnt_Campos.FieldByName("Size").AsInteger = VB6Methods.Len6(Field(i).Name)
			cnt_Campos.FieldByName("Type").AsInteger = Field(i).DataType
		Next i
		' Sorting by name length and walking from the last row replaces longer names first, so a
		' name contained in another, like VL inside VLTOTAL, cannot break it: VLTOTAL is
		' substituted before VL is searched.
		cnt_Campos.OrderBy("Size")

		cnt_Campos.MoveLast()
		Do Until cnt_Campos.BOF
			Campo = cnt_Campos.FieldByName("Name").AsString
			If InStr(Formula, Campo) > 0 Then
				TipoCampo = cnt_Campos.FieldByName("Type").AsInteger
				Select Case TipoCampo
					Case enuContainerDataType.enuCalculado
						ValorCampo = FormulaValue(Campo)
					Case enuContainerDataType.enuCurrency, enuContainerDataType.enuLong
						ValorCampo = FieldByName(Campo).AsCurrency
					Case Else
						Return 0
				End Select
				' The decimal is turned into text by the current culture, and a comma separator
				' becomes a point for the parser, e.g. 12,5 becomes 12.5.
				ValorCampoStr = Replace(ValorCampo, ",", ".")
				Formula = Replace(Formula, Campo, ValorCampoStr)
			End If
			cnt_Campos.MovePrevious()
		Loop
		cnt_Campos = Nothing
		FormulaValue = objAnaliseExpressoes.AvaliaExpressao(Formula, Nothing, Nothing)
	End Function

	''' <summary>
	''' Merges rows sharing the values of the listed fields: currency and long fields outside the
	''' list are summed into one surviving row per group and the other rows are deleted. Each pass
	''' takes the current row, starting from the last, as survivor and scans the rows before it.
	''' With parOrdered the scan stops at the first row of another group, which relies on rows of a
	''' group being adjacent, as after OrderBy on the same fields. The cursor ends at the first row.
	''' </summary>
	Public Sub GroupBy(ByVal parFields As String, Optional ByVal parOrdered As Boolean = False)
		Dim grpRecno As Integer
		Dim i As Integer
		Dim Grupos() As Object
		Dim FieldsGroup() As Integer
		Dim FieldsSum() As Integer

		' Sized and indexed by field position, so captured values line up with the entries of
		' FieldsGroup.
		ReDim Grupos(FieldCount)

		FieldsGroup = zzzGroupBy_FieldsFromNames(parFields)
		FieldsSum = zzzGroupBy_FieldsToSum(FieldsGroup)

		MoveLast()
		Do Until BOF
			grpRecno = Index
			For i = 1 To VB6ArrayMethods.UBound6(FieldsGroup, 1)
				Grupos(FieldsGroup(i)) = Field(FieldsGroup(i)).Value
			Next i
			MovePrevious()
			Do Until BOF
				If zzzGroupBy_SameGroup(FieldsGroup, Grupos) Then
					zzzGroupBy_SumFields(FieldsSum, grpRecno)
					Delete()
					' Deleting a row before the survivor moves the survivor up one. Example: keys
					' A, B, A with values 1, 2, 3: row 3 survives, row 1 adds 1 to make 4 and is
					' deleted, the survivor becomes row 2, and the result is B 2, A 4.
					grpRecno = grpRecno - 1
				Else
					If parOrdered Then Exit Do
				End If
				MovePrevious()
			Loop
			' Back to the survivor, then one row up; that row is the next survivor.
			Index = grpRecno
			MovePrevious()
		Loop
		MoveFirst()
	End Sub

	''' <summary>
	''' Appends an empty row to every column and moves the cursor to it; the returned row number is
	''' also the new Count. Callers fill the row afterwards by writing field values.
	''' </summary>
	Public Function Insert() As Integer
		Dim cam As Integer
		glfCount += 1
		For cam = 1 To FieldCount
			glfFields(cam).Insert()
			glfFields(cam).Index = glfCount
		Next cam
		glfIndex = glfCount
		zzzControlaBofEof()
		Return glfCount
	End Function

	''' <summary>
	''' Adds only the source fields missing here; fields already present keep their own type.
	''' </summary>
	Public Sub LoadFieldsFromContainer(ByVal parContainer As clsContainer)
		Dim NomeCampo As String
		Dim i As Integer
		NomeCampo = ""

		For i = 1 To parContainer.FieldCount
			NomeCampo = parContainer.Field(i).Name
			If FieldIndex(NomeCampo) = 0 Then
				AddField(NomeCampo, parContainer.Field(i).DataType)
			End If
		Next i
	End Sub

	''' <summary>
	''' Types come from zzzTraduzTipoCampo; a field whose translated type is not above zero is not
	''' added.
	''' </summary>
	Public Sub LoadFieldsFromRecordset(ByVal parRecordset As DAORecordset)
		Dim NomeCampo As String
		Dim acDataType As DAOEnums.DataTypeEnum
		Dim cd_DataType As enuContainerDataType
		Dim i As Integer

		NomeCampo = ""
		For i = 0 To parRecordset.Fields.Count - 1
			NomeCampo = parRecordset.Fields(i).Name
			acDataType = parRecordset.Fields(i).Type
			cd_DataType = zzzTraduzTipoCampo(acDataType)
			If cd_DataType > 0 Then AddField(NomeCampo, cd_DataType)
		Next i
	End Sub

	Public Sub LoadIndex()
		If glfSavedIndex > 0 Then
			zzzNovoIndex(glfSavedIndex)
		End If
	End Sub

	''' <summary>
	''' Copies the source's current row into this container's current row by field name; it does not
	''' insert, so callers call Insert first. With no fields yet, the source's fields are added
	''' first; a source past its end copies nothing, and fields missing here are skipped.
	''' </summary>
	Public Sub LoadRecordFromContainer(ByVal parContainer As clsContainer)
		Dim NomeCampo As String
		Dim i As Integer
		Dim idxCampo As Integer
		NomeCampo = ""
		If FieldCount = 0 Then LoadFieldsFromContainer(parContainer)
		If parContainer.EOF Then Exit Sub
		For i = 1 To parContainer.FieldCount
			NomeCampo = parContainer.Field(i).Name
			idxCampo = FieldIndex(NomeCampo)
			If idxCampo > 0 Then glfFields(idxCampo).Value = parContainer.Field(i).Value
		Next
	End Sub

	Public Sub LoadRecordFromRecordset(ByVal parRecordset As DAORecordset)
		Dim NomeCampo As String
		Dim i As Integer
		Dim idxCampo As Integer
		Dim varValue As Object
		NomeCampo = ""
		varValue = Nothing

		If FieldCount = 0 Then LoadFieldsFromRecordset(parRecordset)
		If parRecordset.EOF Then Exit Sub
		For i = 0 To parRecordset.Fields.Count - 1
			NomeCampo = parRecordset.Fields(i).Name
			idxCampo = FieldIndex(NomeCampo)
			If idxCampo > 0 Then
				varValue = parRecordset.Fields(i).Value
				' Unless AllowNullField is set, a database Null is stored as Empty.
				If (Not glfAllowNullField) AndAlso VB6VariantMethods.IsNull6(varValue) Then varValue = VB6VariantMethods.Empty6
				glfFields(idxCampo).Value = varValue
			End If
		Next
	End Sub

	''' <summary>
	''' Reads only the query's field list; no rows are loaded. Returns False when supConsultaSQL
	''' fails.
	''' </summary>
	Public Function LoadFieldsFromSQL(ByVal parSQL As String, Optional ByVal parDatabase As DAODatabase = Nothing, Optional ByVal parParametros As Integer = 0) As Boolean
		Dim rstDados As DAORecordset = Nothing

		If Not supConsultaSQL(parSQL, parParametros, parDatabase, rstDados) Then Return False
		LoadFieldsFromRecordset(rstDados)
		rstDados.Close()
		Return True
	End Function

	''' <summary>
	''' Copies rows from another container, optionally only those for which parWhere is true, either
	''' appending or after clearing this container. The source cursor is restored afterwards, and
	''' this container's cursor ends at its first row when it holds any.
	''' </summary>
	Public Sub LoadFromContainer(ByVal parContainer As clsContainer, Optional ByVal parWhere As String = "", Optional ByVal parAppend As Boolean = False)
		Dim OrigemRecNo As Integer
		Dim usaFiltro, apaga As Boolean
		Dim objAnaliseExpressoes As clsAnalisadorExpressoes

		objAnaliseExpressoes = New clsAnalisadorExpressoes

		OrigemRecNo = parContainer.Index
		If Not parAppend Then DeleteAll()
		parContainer.MoveFirst()
		usaFiltro = parWhere <> ""
		If usaFiltro Then
			' The expression is prepared against the source container, so glfCamposWhere holds
			' source field positions, which zzzWhereIsTrue reads with the same parContainer.
			parWhere = zzzLoadAndFixWhere(parContainer, parWhere)
		End If
		' apaga here means copy the row; it stays True for every row when no where text is given.
		apaga = True

		Do Until parContainer.EOF
			If usaFiltro Then apaga = zzzWhereIsTrue(objAnaliseExpressoes, parContainer, parWhere)
			If apaga Then
				Insert()
				LoadRecordFromContainer(parContainer)
			End If
			parContainer.MoveNext()
		Loop

		If Me.Count > 0 Then
			zzzNovoIndex(1)
		End If

		parContainer.Index = OrigemRecNo

	End Sub

	''' <summary>
	''' Nothing happens when the recordset is at its end, so existing rows stay even without
	''' parAppend.
	''' </summary>
	Public Sub LoadFromRecordset(ByVal parRecordset As DAORecordset, Optional ByVal parAppend As Boolean = False)
		If Not parRecordset.EOF Then
			parRecordset.MoveFirst()
			If Not parAppend Then
				DeleteAll()
				' Preallocates about 10% beyond the record count, e.g. 50 records give a capacity
				' of 55.
				Capacity = parRecordset.RecordCount + Int(parRecordset.RecordCount * 0.1)
			End If
			Do Until parRecordset.EOF
				Insert()
				LoadRecordFromRecordset(parRecordset)
				parRecordset.MoveNext()
			Loop
			MoveFirst()
		End If
	End Sub

	''' <summary>
	''' Clears first when not appending, so a failed query leaves the container empty; then defines
	''' missing fields and loads every row.
	''' </summary>
	Public Function LoadFromSQL(ByVal parSQL As String, Optional ByVal parDatabase As DAODatabase = Nothing, Optional ByVal parParametros As Integer = 0, Optional ByVal parAppend As Boolean = False) As Boolean
		Dim rstDados As DAORecordset = Nothing

		If Not parAppend Then DeleteAll()
		If Not supConsultaSQL(parSQL, parParametros, parDatabase, rstDados) Then Return False
		LoadFieldsFromRecordset(rstDados)
		LoadFromRecordset(rstDados, parAppend)
		rstDados.Close()
		Return True
	End Function

	''' <summary>
	''' Loads the file as XML, falling back to reading it as text and parsing that; the rows then
	''' replace the current ones through zzzImportaDocumentoXML.
	''' </summary>
	Public Function LoadXML(ByVal parFileName As String, Optional ByVal parShowMessage As Boolean = True) As Boolean
		Try
			Dim xmlDoc As New XmlDocument
			Dim carregou As Boolean

			xmlDoc.XmlResolver = Nothing
			carregou = xmlDoc.TryLoad(parFileName)
			If Not carregou Then carregou = xmlDoc.TryLoadXml(zzzLeArquivoTexto(parFileName))
			zzzImportaDocumentoXML(xmlDoc, carregou)

			xmlDoc = Nothing
			Return True

		Catch exp As Exception

			If parShowMessage Then
				' Error 53 is file not found and 62 is input past end of file; both show a
				' message, and any other error is raised again. With parShowMessage False every
				' failure just returns False.
				If Err.Number = 53 Then
					supSMsgBox("Arquivo " & parFileName & " não encontrado.", vbExclamation)
				ElseIf Err.Number = 62 Then
					supSMsgBox("Arquivo " & parFileName & " está vazio.", vbExclamation)
				Else
					Err.Raise(Err.Number, Err.Source, Err.Description)
				End If
			End If

			Return False
		End Try
	End Function

	''' <summary>
	''' Scans the field's values from row 1 and moves the cursor to the first equal one. For
	''' currency and long fields the searched value is turned into Decimal first. The cursor stays
	''' put when nothing matches, the field is unknown or the container is empty.
	''' </summary>
	Public Function Locate(ByVal parFieldName As String, ByVal parValue As Object) As Boolean
		Dim i As Integer
		Dim CampoBusca As clsContainerField
		Dim FieldIdx As Integer

		If Count = 0 Then Return False

		FieldIdx = FieldIndex(parFieldName)
		If FieldIdx = 0 Then Return False

		CampoBusca = Field(FieldIdx)

		If CampoBusca.DataType = enuContainerDataType.enuCurrency Or CampoBusca.DataType = enuContainerDataType.enuLong Then
			parValue = CDec(parValue)
		End If
		For i = 1 To Count
			' GetValue reads by row number, so no column cursor moves during the scan.
			If CampoBusca.GetValue(i) = parValue Then
				Index = i
				Return True
			End If
		Next i
		CampoBusca = Nothing
		Return False
	End Function

	''' <summary>
	''' Searches from the first row, or from the current one when parFromStart is False, and stops
	''' on the first row where the expression is true; if none is found the cursor goes back to
	''' where it was.
	''' </summary>
	Public Function LocateWhere(ByVal parWhere As String, Optional ByVal parFromStart As Boolean = True) As Boolean
		Dim recNoArq As Integer
		Dim localizou As Boolean
		Dim objAnaliseExpressoes As clsAnalisadorExpressoes

		objAnaliseExpressoes = New clsAnalisadorExpressoes

		parWhere = zzzLoadAndFixWhere(Me, parWhere)
		recNoArq = Index
		If parFromStart Then MoveFirst()

		Do Until EOF
			localizou = zzzWhereIsTrue(objAnaliseExpressoes, Me, parWhere)
			If localizou Then
				Return True
			Else
				MoveNext()
			End If
		Loop

		Index = recNoArq
		Return False
	End Function

	Public Sub MoveFirst()
		If Count > 0 Then
			zzzNovoIndex(1)
		Else
			zzzControlaBofEof()
		End If
	End Sub

	Public Sub MoveLast()
		If Count > 0 Then
			zzzNovoIndex(Count)
		Else
			zzzControlaBofEof()
		End If
	End Sub

	''' <summary>
	''' At the last row only EOF is set and Index stays at Count, so after a loop Index still points
	''' at the last row.
	''' </summary>
	Public Sub MoveNext()
		Dim prox As Integer
		If Count = 0 Then Exit Sub
		prox = Index + 1
		glfBOF = False
		glfEOF = (prox > Count)
		If Not glfEOF Then zzzNovoIndex(prox)
	End Sub

	''' <summary>
	''' At row 1 only BOF is set and Index stays at 1.
	''' </summary>
	Public Sub MovePrevious()
		Dim i As Integer
		If Count = 0 Then Exit Sub
		i = Index - 1
		glfBOF = i = 0
		glfEOF = False
		If Not glfBOF Then zzzNovoIndex(i)
	End Sub

	''' <summary>
	''' Stable insertion sort of all columns by a comma list of fields, each optionally ending in
	''' DESC, e.g. "Nome, Valor DESC". Row o is copied into slot 0 of FieldsSwap, earlier rows that
	''' belong after it are shifted down one place, and the copy is written into the gap.
	''' </summary>
	Public Sub OrderBy(ByVal parFields As String)
		Dim i, o, i2, o2 As Integer
		Dim FieldsSwap() As clsContainerField
		Dim FieldsOrder() As Integer = Nothing
		Dim FieldsDesc() As Boolean = Nothing

		zzzOrderBy_GetFieldsIndexes(parFields, FieldsOrder, FieldsDesc)

		' One scratch column per field, typed like the real one, so the held row is compared by
		' each field's type.
		ReDim FieldsSwap(FieldCount)
		For i = 1 To FieldCount
			FieldsSwap(i) = New clsContainerField()
			FieldsSwap(i).DataType = Field(i).DataType
		Next

		o2 = 2
		For o = o2 To Count
			For i = 1 To FieldCount
				FieldsSwap(i).SetValue(0, Field(i).GetValue(o))
			Next i

			For i2 = o To o2 Step -1
				If Not zzzOrderBy_NeedSwap(i2 - 1, FieldsSwap, FieldsOrder, FieldsDesc) Then Exit For
				zzzOrderBy_Swap(i2)
			Next

			For i = 1 To FieldCount
				' If every earlier row was shifted, the For loop has run past o2 and i2 is 1, so
				' the held row goes to the first row; after Exit For, i2 is the gap left by the
				' last shift.
				Field(i).SetValue(i2, FieldsSwap(i).GetValue(0))
			Next i
		Next o
		' zzzOrderBy_NeedSwap moves single column cursors, so MoveFirst brings all columns back
		' into step.
		MoveFirst()
	End Sub

	''' <summary>
	''' Writes every row through ToSimpleDataSet, which leaves the cursor past the end.
	''' </summary>
	Public Sub SaveDataSetXML(ByVal parFileName As String)
		Me.ToSimpleDataSet.WriteXml(parFileName)
	End Sub

	''' <summary>
	''' Writes only the schema: table named after Name, one column per field.
	''' </summary>
	Public Sub SaveDataSetXSD(ByVal parFileName As String)
		zzzCriaSimpleDataSet.WriteXsd(parFileName)
	End Sub

	Public Sub SaveIndex()
		glfSavedIndex = Index
	End Sub

	''' <summary>
	''' An empty container produces an empty file, opened for output and closed at once, instead of
	''' XML.
	''' </summary>
	Public Sub SaveXML(ByVal parFileName As String)
		Dim xmlDoc As XmlDocument
		Dim IdArq As Integer

		xmlDoc = zzzExportaDocumentoXML()
		If Not xmlDoc Is Nothing Then
			xmlDoc.Save(parFileName)
			xmlDoc = Nothing
		Else
			'não escreve erro no relatorio de erros pois pode ser proposital
			IdArq = VB6FileMethods.FreeFile6(0)
			VB6FileMethods.FileOpen6(IdArq, parFileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
			VB6FileMethods.FileClose6(IdArq)
		End If
	End Sub

	''' <summary>
	''' Adds one row per piece of parString, writing only parFieldName (created as a string field if
	''' missing); e.g. "a;b;c" with ";" adds three rows. Other fields of the new rows stay empty,
	''' existing rows are kept and the cursor ends at the first row.
	''' </summary>
	Public Sub SplitS(ByVal parFieldName As String, ByVal parDelimiter As String, ByVal parString As String)
		Dim i As Integer
		Dim Campo As clsContainerField
		Dim objString() As String

		If FieldIndex(parFieldName) = 0 Then AddField(parFieldName, enuContainerDataType.enuString)
		Campo = Me.FieldByName(parFieldName)
		objString = VB6Methods.Split6(parString, parDelimiter, -1, CompareMethod.Binary)
		For i = 0 To VB6ArrayMethods.UBound6(objString, 1)
			Insert()
			' Campo's Index follows Insert, so this writes into the row just added.
			Campo.AsString = objString(i)
		Next i
		MoveFirst()
	End Sub

	''' <summary>
	''' Adds the field, read as currency, over rows where the expression is true, then restores the
	''' cursor.
	''' </summary>
	Public Function SumWhere(ByVal parFieldName As String, ByVal parWhere As String) As Decimal
		Dim total As Decimal
		Dim Condicao As Boolean
		Dim objAnaliseExpressoes As clsAnalisadorExpressoes
		Dim RecNoAtivo As Integer

		objAnaliseExpressoes = New clsAnalisadorExpressoes
		total = 0
		parWhere = zzzLoadAndFixWhere(Me, parWhere)
		RecNoAtivo = Index

		MoveFirst()

		Do Until EOF
			Condicao = zzzWhereIsTrue(objAnaliseExpressoes, Me, parWhere)
			If Condicao Then total = total + FieldByName(parFieldName).AsCurrency
			MoveNext()
		Loop
		Index = RecNoAtivo
		SumWhere = total
	End Function

	''' <summary>
	''' Exchanges two rows by swapping their values in every column.
	''' </summary>
	Friend Sub Swap(ByVal parIndex1 As Integer, ByVal parIndex2 As Integer)
		Dim i As Integer
		For i = 1 To FieldCount
			Field(i).Swap(parIndex1, parIndex2)
		Next i
	End Sub

	''' <summary>
	''' Builds a JSON array with one object per row and field names as keys; nested containers are
	''' written as their own JSON, every other value as a quoted string from AsString. When the
	''' container is empty zzzBegin gives 0, so one object is built from row 0 with no brackets. The
	''' cursor is left on the last row visited.
	''' </summary>
	Friend Function ToJSON() As String
		Dim strJSON As New clsMontaString

		If Count > 0 Then strJSON.AdicionaF("[")

		For i As Integer = zzzBegin() To Count
			Index = i
			If i > zzzBegin() Then strJSON.AdicionaF(",")
			strJSON.AdicionaF("{")
			For j As Integer = 1 To FieldCount
				Dim campo As clsContainerField = Me.Field(j)
				If j > 1 Then
					strJSON.AdicionaF(",")
				End If
				strJSON.AdicionaF("""")
				strJSON.AdicionaF(campo.Name)
				strJSON.AdicionaF(""":")

				Dim valor As Object = campo.SafeValue
				If TypeOf valor Is clsContainer Then
					strJSON.AdicionaF(DirectCast(valor, clsContainer).ToJSON)
				Else
					strJSON.AdicionaF("""")
					' The backslash is doubled first, so the backslashes added for quotes and line
					' breaks are not doubled again.
					strJSON.AdicionaF(Replace(Replace(Replace(Replace(campo.AsString, "\", "\\"), """", "\"""), vbCr, "\r"), vbLf, "\n"))
					strJSON.AdicionaF("""")
				End If
			Next
			strJSON.AdicionaF("}")
		Next

		If Count > 0 Then strJSON.AdicionaF("]")

		Return strJSON.Texto
	End Function

	''' <summary>
	''' Fills the DataSet row by row from the first row and leaves the cursor past the end.
	''' </summary>
	Friend Function ToSimpleDataSet() As suInterop.SimpleDataSet
		Dim cnt As suInterop.SimpleDataSet
		Dim campo As clsContainerField
		Dim i As Integer

		cnt = zzzCriaSimpleDataSet()
		MoveFirst()
		Do Until EOF
			cnt.NewRow()
			For i = 1 To FieldCount
				campo = Field(i)
				cnt.SetValue(campo.Name, campo.SafeValue)
			Next
			MoveNext()
		Loop
		Return cnt
	End Function

	Public Overrides Function ToString() As String
		Return ToString(";")
	End Function

	''' <summary>
	''' A header line of field names, then one line per row with values joined by parDelimiter;
	''' object fields show their type name. When the container is empty the row loop still runs once
	''' for row 0.
	''' </summary>
	Public Overloads Function ToString(ByVal parDelimiter As String) As String
		Dim ToStr As New clsMontaString
		Dim i, j As Integer
		Dim vflBofAntes, vflEofAntes As Boolean
		Dim intIdxAtivo As Integer
		Dim campo As clsContainerField

		For i = 1 To FieldCount
			If i > 1 Then ToStr.AdicionaF(parDelimiter)
			ToStr.AdicionaF(Field(i).Name)
		Next

		vflBofAntes = glfBOF
		vflEofAntes = glfEOF
		intIdxAtivo = Index

		For j = zzzBegin() To Count
			Index = j
			ToStr.AdicionaF(vbNewLine)
			For i = 1 To FieldCount
				If i > 1 Then ToStr.AdicionaF(parDelimiter)
				campo = Field(i)
				If campo.DataType = enuContainerDataType.enuObject Then
					ToStr.AdicionaF(VB6Methods.TypeName6(campo.AsObject))
				Else
					ToStr.AdicionaF(campo.AsString)
				End If
				campo = Nothing
			Next
		Next

		' Setting Index resets BOF and EOF, so the saved flags are written back after it.
		Index = intIdxAtivo
		glfEOF = vflEofAntes
		glfBOF = vflBofAntes
		Return ToStr.Texto
	End Function

	''' <summary>
	''' Creates the column with as many rows as the container already has, keeping all columns the
	''' same length, and doubles the array when full: the seventh field grows capacity from 6 to 12.
	''' </summary>
	Private Function zzzAddField(ByVal parName As String, ByVal parDataType As enuContainerDataType) As clsContainerField
		Dim campo As clsContainerField

		campo = New clsContainerField
		campo.Name = parName
		campo.DataType = parDataType
		campo.InsertRange(Count)
		glfFieldCount += 1
		If glfFieldCount > glfFieldCapacity Then
			glfFieldCapacity *= 2
			ReDim Preserve glfFields(glfFieldCapacity)
		End If
		glfFields(glfFieldCount) = campo
		zzzAddField = campo
	End Function

	Private Sub zzzAdicionaElemento(ByVal parDocumento As XmlDocument, ByVal parNome As String, ByVal parDado As String, ByVal parNode As XmlNode)
		Dim xmlNode As XmlNode
		xmlNode = parDocumento.CreateElement(parNome)
		xmlNode.InnerText = parDado
		parNode.AppendChild(xmlNode)
	End Sub

	''' <summary>
	''' Rewrites literals for the expression parser: a date written as digits and slashes,
	''' optionally in single quotes, becomes CDate("...") with its text passed through CDate6,
	''' unless it already follows CDate(". Then single quotes become double quotes and a % next to a
	''' quote becomes *, so NOME LIKE '%ANA%' becomes NOME LIKE "*ANA*".
	''' </summary>
	Private Function zzzAjustaWhere(ByVal parWhere As String) As String
		Dim str As String
		Dim conteudoData As String
		Dim posi, posOri, posi2 As Integer

		str = ""
		conteudoData = ""
		posOri = InStr(parWhere, "/")
		Do Until ((posOri >= VB6Methods.Len6(parWhere)) Or (posOri = 0))
			str = Mid(parWhere, posOri, 1)
			If str = "/" Then
				'' se achou achar mais dois e analisar o que esta
				str = Mid(parWhere, posOri + 3, 1)
				' A date is recognised when a second slash sits three characters after the first,
				' as in 01/02/2020.
				If str = "/" Then
					'' se achou conferir o valor
					posi = posOri - 1
					str = Mid(parWhere, posi, 1)
					' Walks back over digits and quotes to find where the literal starts.
					Do While ((VB6Methods.IsNumeric6(str)) Or (str = "'"))
						posi = posi - 1
						str = Mid(parWhere, posi, 1)
					Loop
					posi = posi + 1
					' Seven characters is the length of CDATE( plus the quote; the text was
					' upper-cased earlier, so an already wrapped literal is left alone.
					If UCase(Mid(parWhere, posi - 7, 7)) <> "CDATE(" & Chr(34) Then
						posi2 = posOri + 4
						str = Mid(parWhere, posi2, 1)
						Do While ((VB6Methods.IsNumeric6(str)) Or (str = "'"))
							posi2 = posi2 + 1
							str = Mid(parWhere, posi2, 1)
						Loop
						conteudoData = Mid(parWhere, posi, posi2 - posi)
						str = Replace(conteudoData, "'", "")
						str = "CDate(" & Chr(34) & VB6Methods.CDate6(str) & Chr(34) & ")"
						' Replace changes every copy of that literal, and posOri jumps ahead past
						' the inserted text.
						parWhere = Replace(parWhere, conteudoData, str)
						posOri = posOri + 16
					End If
				End If
			End If
			posOri += 1
		Loop

		If InStr(parWhere, "'") > 0 Then
			parWhere = Replace(parWhere, "'", Chr(34))

			If InStr(parWhere, "%") > 0 Then
				parWhere = Replace(parWhere, Chr(34) & "%", Chr(34) & "*")
				parWhere = Replace(parWhere, "%" & Chr(34), "*" & Chr(34))
			End If
		End If

		Return parWhere
	End Function

	''' <summary>
	''' First row number for loops that must also run on an empty container: 0 when empty, else 1.
	''' </summary>
	Private Function zzzBegin() As Integer
		If Count = 0 Then
			Return 0
		Else
			Return 1
		End If
	End Function

	''' <summary>
	''' Tests one field of the current row against the same field in glfFilter's current row using
	''' the operator stored for it, or equality when none is stored. Like and in operators always
	''' compare as text: starts with, contains, ends with, and membership in a comma list, e.g.
	''' record B against filter A,B,C looks for ",B," in ",A,B,C,". Unknown, Boolean and Time fields
	''' are coerced to Boolean. An operator the type's branch does not handle gives False.
	''' </summary>
	Private Function zzzConteudoFiltroPassouComparacao(ByVal parFieldName As String) As Boolean
		Dim comparador As enuContainerComparisonOperator
		Dim Condicao As Boolean
		Dim dataRegistro, dataFiltro As Date
		Dim boolRegistro, boolFiltro As Boolean
		Dim tipoCampo As enuContainerDataType
		Dim inteiroRegistro, inteiroFiltro As Integer
		Dim decimalRegistro, decimalFiltro As Decimal
		Dim stringRegistro, stringFiltro As String

		stringRegistro = ""
		stringFiltro = ""
		comparador = enuContainerComparisonOperator.enuIgual
		If glfFilterProps.Locate("Name", parFieldName) Then
			comparador = glfFilterProps.Field(FIELD_OPER).AsInteger
		End If
		Condicao = False

		tipoCampo = FieldByName(parFieldName).DataType

		If (comparador = enuContainerComparisonOperator.enuLikeEntre Or comparador = enuContainerComparisonOperator.enuLikeIniciaCom Or comparador = enuContainerComparisonOperator.enuLikeTerminaCom Or comparador = enuContainerComparisonOperator.enuIn Or comparador = enuContainerComparisonOperator.enuNotIn) Then
			tipoCampo = enuContainerDataType.enuString
		End If

		Select Case tipoCampo
			Case enuContainerDataType.enuString
				' Both sides are upper-cased, so text comparisons ignore case.
				stringRegistro = UCase(FieldByName(parFieldName).AsString)
				stringFiltro = UCase(glfFilter.FieldByName(parFieldName).AsString)
				Select Case comparador
					Case enuContainerComparisonOperator.enuIgual : Condicao = (stringRegistro = stringFiltro)
					Case enuContainerComparisonOperator.enuDiferente : Condicao = (stringRegistro <> stringFiltro)
					Case enuContainerComparisonOperator.enuMaior : Condicao = (stringRegistro > stringFiltro)
					Case enuContainerComparisonOperator.enuMenor : Condicao = (stringRegistro < stringFiltro)
					Case enuContainerComparisonOperator.enuMaiorIgual : Condicao = (stringRegistro >= stringFiltro)
					Case enuContainerComparisonOperator.enuMenorigual : Condicao = (stringRegistro <= stringFiltro)
					Case enuContainerComparisonOperator.enuLikeIniciaCom : Condicao = (Left(stringRegistro, VB6Methods.Len6(stringFiltro)) = stringFiltro)
					Case enuContainerComparisonOperator.enuLikeEntre : Condicao = (InStr(stringRegistro, stringFiltro) > 0)
					Case enuContainerComparisonOperator.enuLikeTerminaCom : Condicao = (Right(stringRegistro, VB6Methods.Len6(stringFiltro)) = stringFiltro)
					Case enuContainerComparisonOperator.enuIn : Condicao = (InStr(1, "," & stringFiltro & ",", "," & stringRegistro & ",") > 0)
					Case enuContainerComparisonOperator.enuNotIn : Condicao = (InStr(1, "," & stringFiltro & ",", "," & stringRegistro & ",") = 0)
				End Select
			Case enuContainerDataType.enuLong
				inteiroRegistro = FieldByName(parFieldName).AsInteger
				inteiroFiltro = glfFilter.FieldByName(parFieldName).AsInteger
				Select Case comparador
					Case enuContainerComparisonOperator.enuIgual : Condicao = (inteiroRegistro = inteiroFiltro)
					Case enuContainerComparisonOperator.enuDiferente : Condicao = (inteiroRegistro <> inteiroFiltro)
					Case enuContainerComparisonOperator.enuMaior : Condicao = (inteiroRegistro > inteiroFiltro)
					Case enuContainerComparisonOperator.enuMenor : Condicao = (inteiroRegistro < inteiroFiltro)
					Case enuContainerComparisonOperator.enuMaiorIgual : Condicao = (inteiroRegistro >= inteiroFiltro)
					Case enuContainerComparisonOperator.enuMenorigual : Condicao = (inteiroRegistro <= inteiroFiltro)
				End Select
			Case enuContainerDataType.enuCurrency
				decimalRegistro = FieldByName(parFieldName).AsCurrency
				decimalFiltro = glfFilter.FieldByName(parFieldName).AsCurrency
				Select Case comparador
					Case enuContainerComparisonOperator.enuIgual : Condicao = (decimalRegistro = decimalFiltro)
					Case enuContainerComparisonOperator.enuDiferente : Condicao = (decimalRegistro <> decimalFiltro)
					Case enuContainerComparisonOperator.enuMaior : Condicao = (decimalRegistro > decimalFiltro)
					Case enuContainerComparisonOperator.enuMenor : Condicao = (decimalRegistro < decimalFiltro)
					Case enuContainerComparisonOperator.enuMaiorIgual : Condicao = (decimalRegistro >= decimalFiltro)
					Case enuContainerComparisonOperator.enuMenorigual : Condicao = (decimalRegistro <= decimalFiltro)
				End Select
			Case enuContainerDataType.enuDate
				dataRegistro = FieldByName(parFieldName).AsDate
				dataFiltro = glfFilter.FieldByName(parFieldName).AsDate
				Select Case comparador
					Case enuContainerComparisonOperator.enuIgual : Condicao = (dataRegistro = dataFiltro)
					Case enuContainerComparisonOperator.enuDiferente : Condicao = (dataRegistro <> dataFiltro)
					Case enuContainerComparisonOperator.enuMaior : Condicao = (dataRegistro > dataFiltro)
					Case enuContainerComparisonOperator.enuMenor : Condicao = (dataRegistro < dataFiltro)
					Case enuContainerComparisonOperator.enuMaiorIgual : Condicao = (dataRegistro >= dataFiltro)
					Case enuContainerComparisonOperator.enuMenorigual : Condicao = (dataRegistro <= dataFiltro)
				End Select
			Case enuContainerDataType.enuUnknown, enuContainerDataType.enuBoolean, enuContainerDataType.enuTime
				boolRegistro = FieldByName(parFieldName).Value
				boolFiltro = glfFilter.FieldByName(parFieldName).Value
				Select Case comparador
					Case enuContainerComparisonOperator.enuIgual : Condicao = (boolRegistro = boolFiltro)
					Case enuContainerComparisonOperator.enuDiferente : Condicao = (boolRegistro <> boolFiltro)
					Case enuContainerComparisonOperator.enuMaior : Condicao = (boolRegistro > boolFiltro)
					Case enuContainerComparisonOperator.enuMenor : Condicao = (boolRegistro < boolFiltro)
					Case enuContainerComparisonOperator.enuMaiorIgual : Condicao = (boolRegistro >= boolFiltro)
					Case enuContainerComparisonOperator.enuMenorigual : Condicao = (boolRegistro <= boolFiltro)
				End Select
		End Select
		Return Condicao
	End Function

	''' <summary>
	''' Both flags follow emptiness only: True with no rows, False otherwise.
	''' </summary>
	Private Sub zzzControlaBofEof()
		glfBOF = glfCount = 0
		glfEOF = glfBOF
	End Sub

	''' <summary>
	''' One table named after Name, with a column per field typed by its NetName.
	''' </summary>
	Private Function zzzCriaSimpleDataSet() As suInterop.SimpleDataSet
		Dim cnt As suInterop.SimpleDataSet
		Dim campo As clsContainerField
		Dim i As Integer

		cnt = New suInterop.SimpleDataSet()
		cnt.AddTable(Me.glfName)
		For i = 1 To FieldCount
			campo = Field(i)
			cnt.AddColumn(campo.Name, campo.NetName)
		Next

		Return cnt
	End Function

	''' <summary>
	''' Rebuilds both filter containers from the current fields: glfFilter gets the same names and
	''' types plus one empty row for the values, glfFilterProps one row per field with operator code
	''' 1, and every field's filter mark is cleared. Fields added later are not part of the filter
	''' until it is rebuilt.
	''' </summary>
	Private Sub zzzInicializaFilter()
		Dim campo As clsContainerField
		Dim i As Integer

		glfFilter = Nothing
		glfFilterProps = Nothing

		glfFilter = New clsContainer
		glfFilterProps = New clsContainer
		glfFilterProps.AddField("Name", enuContainerDataType.enuString)
		glfFilterProps.AddField("Oper", enuContainerDataType.enuLong)

		For i = 1 To FieldCount
			campo = Field(i)
			campo.UseFilter = False
			glfFilter.AddField(campo.Name, campo.DataType)
			glfFilterProps.Insert()
			glfFilterProps.Field(FIELD_NAME).AsString = campo.Name
			glfFilterProps.Field(FIELD_OPER).AsInteger = 1
		Next

		' The single row is what FilterLocate requires and what FilterApply compares against.
		glfFilter.Insert()
	End Sub

	''' <summary>
	''' Resets the field array and counters; glfFilter and glfFilterProps are left as they are and
	''' only the flag is cleared.
	''' </summary>
	Private Sub zzzInitialize()
		ReDim glfFields(DEFAULT_CAPACITY)
		glfFieldCapacity = DEFAULT_CAPACITY
		glfFieldCount = 0
		glfIndex = 0
		glfCount = 0
		zzzControlaBofEof()
		glfUseFilter = False
		glfSavedIndex = 0
	End Sub

	''' <summary>
	''' Reads the whole text file and closes it even when reading fails.
	''' </summary>
	Private Function zzzLeArquivoTexto(ByVal parNomeArquivo As String) As String
		Dim arqTexto As VB6TextStream

		arqTexto = New VB6FileSystemObject().OpenTextFile(parNomeArquivo, Scripting.IOMode.ForReading, False, TriState.False)
		Try
			zzzLeArquivoTexto = arqTexto.ReadAll
		Finally
			arqTexto.Close()
		End Try
	End Function

	''' <summary>
	''' Builds Recordset with a Coluna entry (Index, Nome, Tipo) per field under Colunas and, under
	''' Registros, one Registro per row whose children C1, C2... hold each field's text by position,
	''' 200 rows per Grupo element. Returns Nothing for an empty container and leaves the cursor
	''' past the end.
	''' </summary>
	Private Function zzzExportaDocumentoXML() As XmlDocument
		Dim xmlDoc As XmlDocument
		Dim rootNode, campoNode, grupoNode, registroNode, camposList As XmlNode
		Dim encontrou As Boolean
		Dim conteudo As String = ""
		Dim cont As Integer
		Dim rgxLimpa As VB6RegExp

		If Me.Count = 0 Then Return Nothing

		xmlDoc = New XmlDocument
		xmlDoc.TryLoadXml(COMANDO_BASICO)
		rootNode = xmlDoc.SelectSingleNode(XPATH_REGISTROS)
		camposList = xmlDoc.SelectSingleNode(XPATH_COLUNAS)

		If Me.Count > 0 Then
			For cont = 1 To Me.FieldCount
				campoNode = xmlDoc.CreateElement("Coluna")
				zzzAdicionaElemento(xmlDoc, "Index", cont, campoNode)
				zzzAdicionaElemento(xmlDoc, "Nome", glfFields(cont).Name, campoNode)
				zzzAdicionaElemento(xmlDoc, "Tipo", CInt(glfFields(cont).DataType), campoNode)
				camposList.AppendChild(campoNode)
			Next
		End If

		Me.MoveFirst()
		rgxLimpa = New VB6RegExp
		' Strips characters XML 1.0 does not allow, since string fields may hold control
		' characters.
		rgxLimpa.Pattern = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\u10000-\u10FFFF]"
		rgxLimpa.Global = True
		grupoNode = xmlDoc.CreateElement("Grupo")

		Do Until Me.EOF
			encontrou = True
			registroNode = xmlDoc.CreateElement("Registro")

			For cont = 1 To Me.FieldCount
				If Me.glfFields(cont).DataType = enuContainerDataType.enuString Then
					conteudo = rgxLimpa.Replace(Me.glfFields(cont).AsString, "")
				Else
					conteudo = Me.glfFields(cont).AsString
				End If
				zzzAdicionaElemento(xmlDoc, "C" & cont, conteudo, registroNode)
			Next

			grupoNode.AppendChild(registroNode)
			registroNode = Nothing
			' Each full group of 200 is attached and a new one started only if rows remain, e.g.
			' 450 rows give groups of 200, 200 and 50; with exactly 400 the last group is attached
			' here and not again after the loop.
			If Me.Index Mod 200 = 0 Then
				rootNode.AppendChild(grupoNode)
				encontrou = False
			End If
			Me.MoveNext()
			If Not encontrou And Not Me.EOF Then
				grupoNode = Nothing
				grupoNode = xmlDoc.CreateElement("Grupo")
			End If
		Loop

		If encontrou Then
			rootNode.AppendChild(grupoNode)
		End If

		Return xmlDoc

	End Function

	''' <summary>
	''' Returns field positions in slots 1..n (slot 0 unused) for the comma list, trimming each
	''' name; unknown names give 0.
	''' </summary>
	Private Function zzzGroupBy_FieldsFromNames(ByVal parFields As String) As Integer()
		Dim i As Integer
		Dim indices() As Integer
		Dim nomes() As String

		nomes = VB6Methods.Split6(parFields, ",", -1, CompareMethod.Binary)

		ReDim indices(VB6ArrayMethods.UBound6(nomes, 1) + 1)
		For i = 0 To VB6ArrayMethods.UBound6(nomes, 1)
			indices(i + 1) = FieldIndex(Trim(nomes(i)))
		Next i
		Return indices
	End Function

	''' <summary>
	''' Lists, from slot 1, the currency and long fields absent from the group list, e.g. fields Cod
	''' (long), Nome (string), Valor (currency) grouped by Cod give only Valor's position 3.
	''' </summary>
	Private Function zzzGroupBy_FieldsToSum(ByVal parIgnoreFields() As Integer) As Integer()
		Dim i, o As Integer
		Dim Tipo As enuContainerDataType
		Dim ignora As Boolean
		Dim somar() As Integer

		ReDim somar(0)
		For i = 1 To FieldCount
			Tipo = Field(i).DataType
			If Tipo = enuContainerDataType.enuCurrency Or Tipo = enuContainerDataType.enuLong Then
				ignora = False
				For o = 1 To VB6ArrayMethods.UBound6(parIgnoreFields, 1)
					If parIgnoreFields(o) = i Then
						ignora = True
						Exit For
					End If
				Next o
				If Not ignora Then
					ReDim Preserve somar(VB6ArrayMethods.UBound6(somar, 1) + 1)
					somar(VB6ArrayMethods.UBound6(somar, 1)) = i
				End If
			End If
		Next i
		Return somar
	End Function

	''' <summary>
	''' Compares the captured group values with the current row, field by field, and stops at the
	''' first difference.
	''' </summary>
	Private Function zzzGroupBy_SameGroup(ByVal parFieldsGroup() As Integer, ByVal parGroupValues() As Object) As Boolean
		Dim i, idx As Integer
		For i = 1 To VB6ArrayMethods.UBound6(parFieldsGroup, 1)
			idx = parFieldsGroup(i)
			If parGroupValues(idx) <> Field(idx).Value Then Return False
		Next i
		Return True
	End Function

	''' <summary>
	''' Adds the current row's value into row parTarget for each sum field; values are read and
	''' written by row number, so cursors do not move.
	''' </summary>
	Private Sub zzzGroupBy_SumFields(ByVal parFieldsSum() As Integer, ByVal parTarget As Integer)
		Dim i As Integer
		Dim campo As clsContainerField
		Dim valor As Object = Nothing
		For i = 1 To VB6ArrayMethods.UBound6(parFieldsSum, 1)
			campo = Field(parFieldsSum(i))
			valor = campo.GetValue(parTarget) + campo.GetValue(Index)
			campo.SetValue(parTarget, valor)
		Next
	End Sub

	''' <summary>
	''' Replaces all rows with the document's rows. A container without fields takes its fields from
	''' the Colunas list; one that already has fields keeps them, uses the document's columns only
	''' to map each Cn element to a name, and loads values only into its own fields with that name.
	''' Missing Nome or Tipo, an empty field list or a document that failed to load raise an error.
	''' </summary>
	Private Sub zzzImportaDocumentoXML(ByVal parXML As XmlDocument, ByVal parCarregou As Boolean)
		Dim encontrou As Boolean
		Dim campoNode, tAtributo, registroNode, grupoNode As XmlNode
		Dim cont As Integer
		Dim conteudo As String = ""
		Dim estruturaOriginal As New clsContainer()
		Try

			encontrou = Me.FieldCount > 0

			DeleteAll()

			If parCarregou Then

				For Each campoNode In parXML.SelectNodes("/Recordset/Colunas/*")

					tAtributo = campoNode.SelectSingleNode("Nome")
					Dim atribuoTipo As XmlNode = campoNode.SelectSingleNode("Tipo")
					If atribuoTipo Is Nothing Or tAtributo Is Nothing Then
						Err.Raise(-2147221504, "clsContainer.zzzImportaDocumentoXML", "A estrutura informada está inconsistente.")
					End If

					If encontrou Then
						' estruturaOriginal records the document's column order, so position n in
						' it names the field behind element Cn.
						estruturaOriginal.AddField(tAtributo.InnerText, CType(CInt(atribuoTipo.InnerText), enuContainerDataType))
					Else
						AddField(tAtributo.InnerText, CType(CInt(atribuoTipo.InnerText), enuContainerDataType))
					End If

				Next

				If FieldCount = 0 Then
					Err.Raise(-2147221504, "clsContainer.zzzImportaDocumentoXML", "Não foram encontrados campos na estrutura informada.")
					Return
				End If

				For Each grupoNode In parXML.SelectNodes("/Recordset/Registros/*")

					For Each registroNode In grupoNode.ChildNodes

						Insert()

						For Each campoNode In registroNode.ChildNodes
							' The element name without its C gives the column position, e.g. C12
							' gives 12.
							cont = CShort(Replace(campoNode.Name, "C", ""))
							If encontrou Then
								conteudo = estruturaOriginal.Field(cont).Name
								If FieldExists(conteudo) Then
									FieldByName(conteudo).Value = campoNode.InnerText
								End If
							Else
								Me.Field(cont).Value = campoNode.InnerText
							End If
						Next

					Next

				Next
			Else
				Err.Raise(-2147221504, "clsContainer.zzzImportaDocumentoXML", "Não foi possível carregar a estrutura informada.")
			End If
			estruturaOriginal = Nothing
		Catch exp As Exception
			' Errors are raised again through Err with their number, source and description.
			Err.Raise(Err.Number, Err.Source, Err.Description)
		End Try
	End Sub

	''' <summary>
	''' Upper-cases the expression, rebuilds glfCamposWhere with the fields of parContainer whose
	''' names occur in it, and returns the text after zzzAjustaWhere. The same container has to be
	''' passed to zzzWhereIsTrue afterwards, because the Indx positions refer to it.
	''' </summary>
	Private Function zzzLoadAndFixWhere(ByVal parContainer As clsContainer, ByVal parWhere As String) As Object
		Dim cont As Integer

		parWhere = UCase(parWhere)
		glfCamposWhere = Nothing
		glfCamposWhere = New clsContainer
		With glfCamposWhere
			.AddField("Name", enuContainerDataType.enuString)
			.AddField("Indx", enuContainerDataType.enuLong)
			For cont = 1 To parContainer.FieldCount
				.Insert()
				.Field(FIELD_NAME).AsString = UCase(parContainer.Field(cont).Name)
				.Field(FIELD_INDX).AsInteger = cont
			Next
			.OrderBy("Name")
			.MoveLast()
			Do Until .BOF
				' A name is kept when it appears anywhere in the text, even inside a longer word,
				' while zzzRetornaWhere only replaces whole words. After Delete the cursor sits on
				' an already kept row, which is checked again before MovePrevious.
				If InStr(parWhere, .Field(FIELD_NAME).AsString) = 0 Then
					.Delete()
				Else
					.MovePrevious()
				End If
			Loop
		End With

		zzzLoadAndFixWhere = zzzAjustaWhere(parWhere)
	End Function

	''' <summary>
	''' Keeps every column's Index equal to glfIndex. It clears BOF and EOF whenever rows exist,
	''' which is why MoveNext and MovePrevious call it only when they have not just set one of them.
	''' </summary>
	Private Sub zzzNovoIndex(ByVal parIndex As Integer)
		Dim cam As Integer

		zzzControlaBofEof()
		glfIndex = parIndex
		For cam = 1 To FieldCount
			glfFields(cam).Index = glfIndex
		Next cam
	End Sub

	''' <summary>
	''' Slots start at 1; a name ending in DESC after trimming and upper-casing is marked descending
	''' and loses the suffix, so "VALOR DESC" sorts Valor from high to low.
	''' </summary>
	Private Sub zzzOrderBy_GetFieldsIndexes(ByVal parFields As String, ByRef parFieldsOrder() As Integer, ByRef parFieldsDesc() As Boolean)
		Dim fieldName As String = ""
		Dim i As Integer
		Dim nomesCampos() As String = VB6Methods.Split6(parFields, ",", -1, CompareMethod.Binary)
		ReDim parFieldsOrder(VB6ArrayMethods.UBound6(nomesCampos, 1) + 1)
		ReDim parFieldsDesc(VB6ArrayMethods.UBound6(nomesCampos, 1) + 1)
		For i = 0 To VB6ArrayMethods.UBound6(nomesCampos, 1)
			fieldName = UCase(Trim(nomesCampos(i)))
			If StrComp(Right(fieldName, 5), " DESC") = 0 Then
				parFieldsDesc(i + 1) = True
				fieldName = Trim(Left(fieldName, VB6Methods.Len6(fieldName) - 5))
			End If
			parFieldsOrder(i + 1) = FieldIndex(fieldName)
		Next
	End Sub

	''' <summary>
	''' Returns True when the held row in parSwap belongs before row parIndex: for an ascending key
	''' the held value must be smaller, for a descending one larger. Equal values move on to the
	''' next key and full equality returns False, which keeps equal rows in their original order.
	''' Strings compare without regard to case.
	''' </summary>
	Private Function zzzOrderBy_NeedSwap(ByVal parIndex As Integer, ByVal parSwap() As clsContainerField, ByVal parFieldsOrder() As Integer, ByVal parFieldsDesc() As Boolean) As Boolean
		Dim V1, V2 As clsContainerField
		Dim il, s2 As Boolean
		Dim s1 As Integer
		Dim i As Integer
		Dim idx As Integer

		For i = 1 To VB6ArrayMethods.UBound6(parFieldsOrder, 1)
			idx = parFieldsOrder(i)

			' Points this column at the compared row so the Value of V1 or V2 reads it; columns
			' stay out of step until OrderBy calls MoveFirst.
			Field(idx).Index = parIndex

			If parFieldsDesc(i) Then
				V1 = Field(idx)
				V2 = parSwap(idx)
			Else
				V1 = parSwap(idx)
				V2 = Field(idx)
			End If

			Select Case V1.DataType
				Case enuContainerDataType.enuString
					s1 = StrComp(CStr(V1.Value), CStr(V2.Value), CompareMethod.Text)
					s2 = (s1 < 0)
					il = (s1 = 0)
				Case enuContainerDataType.enuLong
					s2 = (CInt(V1.Value) < CInt(V2.Value))
					il = (CInt(V1.Value) = CInt(V2.Value))
				Case Else
					s2 = (V1.Value < V2.Value)
					il = (V1.Value = V2.Value)
			End Select

			If s2 Then Return True
			If Not il Then Return False
		Next

		Return False
	End Function

	''' <summary>
	''' Copies row parIndex-1 into row parIndex in every column, which moves the gap one row
	''' earlier.
	''' </summary>
	Private Sub zzzOrderBy_Swap(ByVal parIndex As Object)
		Dim i As Integer
		Dim V As clsContainerField

		For i = 1 To FieldCount
			V = Me.Field(i)
			V.SetValue(parIndex, V.GetValue(parIndex - 1))
			V = Nothing
		Next
	End Sub

	''' <summary>
	''' Replaces each field named in glfCamposWhere, as a whole word, with the current row's value
	''' of that field in parContainer in parentheses: strings use upper-cased SQLString, long and
	''' currency use SQLInteger and SQLCurrency, dates become CDate("..."), anything else the
	''' upper-cased value. So VALOR &gt; 10 becomes (x) &gt; 10, where x is Valor's SQLCurrency
	''' text.
	''' </summary>
	Private Function zzzRetornaWhere(ByVal parContainer As clsContainer, ByVal parWhere As String) As String
		Dim regEx As VB6RegExp
		Dim novoWhere, valorStr As String
		Dim campo As clsContainerField

		regEx = New VB6RegExp
		novoWhere = parWhere
		valorStr = ""
		regEx.Global = True

		With glfCamposWhere
			.MoveLast()
			Do Until .BOF
				campo = parContainer.Field(.Field(FIELD_INDX).AsInteger)
				Select Case campo.DataType
					Case enuContainerDataType.enuString : valorStr = UCase(campo.SQLString)
					Case enuContainerDataType.enuLong : valorStr = campo.SQLInteger
					Case enuContainerDataType.enuCurrency : valorStr = campo.SQLCurrency
					Case enuContainerDataType.enuDate : valorStr = "CDate(" & Chr(34) & campo.AsDate & Chr(34) & ")"
					Case Else : valorStr = UCase(campo.Value)
				End Select
				regEx.Pattern = "\b" & .Field(FIELD_NAME).AsString & "\b"
				novoWhere = regEx.Replace(novoWhere, "(" + valorStr + ")")
				.MovePrevious()
			Loop
		End With
		Return novoWhere
	End Function

	''' <summary>
	''' Maps DAO field types: text types to string, whole numbers and counters to long, floating,
	''' decimal and currency types to currency, dates to date, Boolean and time to their own types,
	''' and any other type to unknown.
	''' </summary>
	Private Function zzzTraduzTipoCampo(ByVal parTipoCampoSnapShot As DAOEnums.DataTypeEnum) As enuContainerDataType
		Select Case parTipoCampoSnapShot
			Case DAOEnums.DataTypeEnum.AC_CHAR, DAOEnums.DataTypeEnum.AC_TEXT, DAOEnums.DataTypeEnum.AC_MEMO : Return enuContainerDataType.enuString
			Case DAOEnums.DataTypeEnum.AC_BYTE, DAOEnums.DataTypeEnum.AC_INTEGER, DAOEnums.DataTypeEnum.AC_LONG, DAOEnums.DataTypeEnum.AC_COUNTER : Return enuContainerDataType.enuLong
			Case DAOEnums.DataTypeEnum.AC_SINGLE, DAOEnums.DataTypeEnum.AC_DOUBLE, DAOEnums.DataTypeEnum.AC_NUMERIC, DAOEnums.DataTypeEnum.dbDecimal, DAOEnums.DataTypeEnum.dbFloat, DAOEnums.DataTypeEnum.AC_CURRENCY, DAOEnums.DataTypeEnum.AC_BIGBINARY, DAOEnums.DataTypeEnum.AC_BIGBIT : Return enuContainerDataType.enuCurrency
			Case DAOEnums.DataTypeEnum.AC_DATE, DAOEnums.DataTypeEnum.AC_DATETIME : Return enuContainerDataType.enuDate
			Case DAOEnums.DataTypeEnum.AC_BOOLEAN : Return enuContainerDataType.enuBoolean
			Case DAOEnums.DataTypeEnum.AC_TIME : Return enuContainerDataType.enuTime
			Case Else : Return enuContainerDataType.enuUnknown
		End Select
	End Function

	''' <summary>
	''' Substitutes the current row's values into the prepared expression and evaluates it as a
	''' Boolean.
	''' </summary>
	Private Function zzzWhereIsTrue(ByVal parAnaExp As clsAnalisadorExpressoes, ByVal parContainer As clsContainer, ByVal parWhere As String) As Boolean
		Dim newWhere As String
		newWhere = zzzRetornaWhere(parContainer, parWhere)
		zzzWhereIsTrue = parAnaExp.AvaliaExpressao(newWhere, Nothing, Nothing)
	End Function

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	''' <summary>
	''' Only releases the column array; the disposing flag is not used.
	''' </summary>
	Protected Overridable Sub Dispose(disposing As Boolean)
		Class_Terminate_VB6()
	End Sub

	''' <summary>
	''' Lazily yields one new T per row, filling each public instance property whose name, or
	''' DataMember name when one is given, matches a field; unmatched properties keep their
	''' defaults. Values are read by row number, so the cursor does not move.
	''' </summary>
	Public Iterator Function AsEnumerable(Of T As New)() As IEnumerable(Of T)
		Dim items As List(Of Tuple(Of PropertyInfo, Integer))
		If Count = 0 Then Return
		items = New List(Of Tuple(Of PropertyInfo, Integer))
		For Each item As PropertyInfo In GetType(T).GetProperties(BindingFlags.Instance Or BindingFlags.Public)
			Dim nomeCampo As String = item.Name
			Dim attr As DataMemberAttribute = CType(Attribute.GetCustomAttribute(item, GetType(DataMemberAttribute)), DataMemberAttribute)
			If Not attr Is Nothing AndAlso Not String.IsNullOrEmpty(attr.Name) Then
				nomeCampo = attr.Name
			End If
			Dim idxCampo As Integer = FieldIndex(nomeCampo)
			If idxCampo > 0 Then
				items.Add(New Tuple(Of PropertyInfo, Integer)(item, idxCampo))
			End If
		Next
		For i As Integer = 1 To Count
			Dim element As New T
			For Each item In items
				Dim value As Object = Me.Field(item.Item2).GetValue(i)
				' Nothing and Null leave the property at its default; a Guid is parsed from text,
				' enums are assigned as stored, and other types, including the type under a
				' Nullable, go through Convert.ChangeType.
				If Not value Is Nothing AndAlso Not VB6VariantMethods.IsNull6(value) Then
					Dim tipo As Type = If(Nullable.GetUnderlyingType(item.Item1.PropertyType), item.Item1.PropertyType)
					If tipo Is GetType(Guid) Then
						value = Guid.Parse(value.ToString)
					ElseIf Not tipo.IsEnum Then
						value = Convert.ChangeType(value, tipo)
					End If
					item.Item1.SetValue(element, value)
				End If
			Next
			Yield element
		Next
	End Function

End Class
